<?xml version="1.0" encoding="utf-8"?>
<!-- Clipper article file from the article file (Export_Articles_2015): one line per exported
     version and configuration holding the values of the exported variables (the FIELD elements
     other than Name and CONFIG), each followed by the separator. With the header option, the
     first line holds the variable names. The add-in fills the Encoding, Separator and
     HeaderExport markers before use. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="text" encoding="[Encoding]"/>
  <xsl:variable name="sep">[Separator]</xsl:variable>
  <xsl:variable name="header" select="'[HeaderExport]'"/>
  <xsl:variable name="nl" select="'&#13;&#10;'"/>

  <xsl:template match="/">
    <xsl:variable name="lines" select="//PRODUCT/VERSION/CONFIGURATION"/>
    <xsl:if test="$header = 'TRUE' and $lines">
      <xsl:for-each select="$lines[1]/FIELD[@name != 'Name' and @name != 'CONFIG']">
        <xsl:value-of select="concat(@name, $sep)"/>
      </xsl:for-each>
      <xsl:value-of select="$nl"/>
    </xsl:if>
    <xsl:for-each select="$lines">
      <xsl:for-each select="FIELD[@name != 'Name' and @name != 'CONFIG']">
        <xsl:value-of select="concat(@value, $sep)"/>
      </xsl:for-each>
      <xsl:value-of select="$nl"/>
    </xsl:for-each>
  </xsl:template>
</xsl:stylesheet>
