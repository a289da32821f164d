<?xml version="1.0" encoding="utf-8"?>
<!-- Generic CSV of the multi-level or part-only BOM file (Export_BOM_Multiniveaux_2015,
     Export_BOM_PartOnly_2015): the tree of each BOM_MULTI is walked depth first, one line per
     BOM line: its level (1 under the head), the Name and CONFIG values of its parent, its
     quantity, then the values of its FIELD elements, each followed by the separator. A line's own sub-BOM follows
     it. With the header option, the first line holds the column names. The add-in fills the
     Encoding, Separator and HeaderExport markers before use. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="text" encoding="[Encoding]"/>
  <xsl:variable name="sep">[Separator]</xsl:variable>
  <xsl:variable name="header" select="'[HeaderExport]'"/>
  <xsl:variable name="nl" select="'&#13;&#10;'"/>

  <xsl:template match="/">
    <xsl:variable name="heads" select="/*/BOM_MULTI | /*/TOTAL_BOM/BOM_MULTI"/>
    <xsl:if test="$header = 'TRUE' and $heads/BOM_ITEMS_LIST/*">
      <xsl:value-of select="concat('LEVEL', $sep, 'PARENT', $sep, 'PARENT_CONFIG', $sep, 'QUANTITY', $sep)"/>
      <xsl:for-each select="($heads/BOM_ITEMS_LIST/*)[1]/FIELD">
        <xsl:value-of select="concat(@name, $sep)"/>
      </xsl:for-each>
      <xsl:value-of select="$nl"/>
    </xsl:if>
    <xsl:for-each select="$heads">
      <xsl:call-template name="lines">
        <xsl:with-param name="parent" select="."/>
        <xsl:with-param name="level" select="1"/>
      </xsl:call-template>
    </xsl:for-each>
  </xsl:template>

  <!-- The lines of one BOM; a line's sub-BOM is its own BOM_ITEMS_LIST (or that of a BOM element
       it holds). -->
  <xsl:template name="lines">
    <xsl:param name="parent"/>
    <xsl:param name="level"/>
    <xsl:for-each select="$parent/BOM_ITEMS_LIST/*">
      <xsl:value-of select="concat($level, $sep, $parent/FIELD[@name='Name']/@value, $sep, $parent/FIELD[@name='CONFIG']/@value, $sep, @Quantity, $sep)"/>
      <xsl:for-each select="FIELD">
        <xsl:value-of select="concat(@value, $sep)"/>
      </xsl:for-each>
      <xsl:value-of select="$nl"/>
      <xsl:for-each select="(. | *)[BOM_ITEMS_LIST]">
        <xsl:call-template name="lines">
          <xsl:with-param name="parent" select="."/>
          <xsl:with-param name="level" select="$level + 1"/>
        </xsl:call-template>
      </xsl:for-each>
    </xsl:for-each>
  </xsl:template>
</xsl:stylesheet>
