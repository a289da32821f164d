<?xml version="1.0" encoding="utf-8"?>
<!-- Generic CSV of the first-level BOM file (Export_BOM_Mononiveau_2015): one line per BOM line,
     the Name and CONFIG values of its BOM, the line's quantity, then the values of the line's
     FIELD elements, each followed by the separator. With the header option, the first line holds the column
     names. The add-in fills the Encoding, Separator and HeaderExport markers before use. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="text" encoding="[Encoding]"/>
  <xsl:variable name="sep">[Separator]</xsl:variable>
  <xsl:variable name="header" select="'[HeaderExport]'"/>
  <xsl:variable name="nl" select="'&#13;&#10;'"/>

  <xsl:template match="/">
    <xsl:variable name="items" select="//BOM_ONE_LEVEL/BOM_ITEMS_LIST/*"/>
    <xsl:if test="$header = 'TRUE' and $items">
      <xsl:value-of select="concat('PARENT', $sep, 'PARENT_CONFIG', $sep, 'QUANTITY', $sep)"/>
      <xsl:for-each select="$items[1]/FIELD">
        <xsl:value-of select="concat(@name, $sep)"/>
      </xsl:for-each>
      <xsl:value-of select="$nl"/>
    </xsl:if>
    <xsl:for-each select="$items">
      <xsl:variable name="bom" select="ancestor::BOM_ONE_LEVEL[1]"/>
      <xsl:value-of select="concat($bom/FIELD[@name='Name']/@value, $sep, $bom/FIELD[@name='CONFIG']/@value, $sep, @Quantity, $sep)"/>
      <xsl:for-each select="FIELD">
        <xsl:value-of select="concat(@value, $sep)"/>
      </xsl:for-each>
      <xsl:value-of select="$nl"/>
    </xsl:for-each>
  </xsl:template>
</xsl:stylesheet>
