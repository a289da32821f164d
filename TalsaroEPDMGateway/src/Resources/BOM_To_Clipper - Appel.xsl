<?xml version="1.0" encoding="utf-8"?>
<!-- Clipper BOM file from the first-level BOM file (Export_BOM_Mononiveau_2015). Each BOM gives
     a PIECE line (PIECE, then the values of the BOM's exported variables, the FIELD elements
     other than Name and CONFIG), followed by one APPEL line per BOM line (APPEL, the Name value
     of the BOM, the line's quantity, then the values of the line's FIELD elements). Every value is followed by the
     separator. With the header option, the first line holds the column names of the BOM lines.
     The add-in fills the Encoding, Separator and HeaderExport markers before use. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="text" encoding="[Encoding]"/>
  <xsl:variable name="sep">[Separator]</xsl:variable>
  <xsl:variable name="header" select="'[HeaderExport]'"/>
  <xsl:variable name="nl" select="'&#13;&#10;'"/>

  <xsl:template match="/">
    <xsl:variable name="boms" select="//BOM_ONE_LEVEL | /*/BOM_MULTI"/>
    <xsl:if test="$header = 'TRUE' and $boms/BOM_ITEMS_LIST/*">
      <xsl:value-of select="concat('TYPE', $sep, 'PARENT', $sep, 'QUANTITY', $sep)"/>
      <xsl:for-each select="($boms/BOM_ITEMS_LIST/*)[1]/FIELD">
        <xsl:value-of select="concat(@name, $sep)"/>
      </xsl:for-each>
      <xsl:value-of select="$nl"/>
    </xsl:if>
    <xsl:for-each select="$boms">
      <xsl:value-of select="concat('PIECE', $sep)"/>
      <xsl:for-each select="FIELD[@name != 'Name' and @name != 'CONFIG']">
        <xsl:value-of select="concat(@value, $sep)"/>
      </xsl:for-each>
      <xsl:value-of select="$nl"/>
      <xsl:variable name="parent" select="FIELD[@name='Name']/@value"/>
      <xsl:for-each select="BOM_ITEMS_LIST/*">
        <xsl:value-of select="concat('APPEL', $sep, $parent, $sep, @Quantity, $sep)"/>
        <xsl:for-each select="FIELD">
          <xsl:value-of select="concat(@value, $sep)"/>
        </xsl:for-each>
        <xsl:value-of select="$nl"/>
      </xsl:for-each>
    </xsl:for-each>
  </xsl:template>
</xsl:stylesheet>
