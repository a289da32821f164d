<?xml version="1.0" encoding="utf-8"?>
<!-- 2012 layout of the first-level BOM file: each BOM_ONE_LEVEL becomes a BOM element (file
     name, folder and configuration as attributes) holding the BOM's FIELD elements, its attached
     documents and a BOM_ITEMS_LIST of BOM_ITEM elements with the attributes (name, class,
     configuration, quantity, rank) and FIELD elements of each BOM line. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="xml" encoding="utf-8" indent="yes"/>

  <xsl:template match="/">
    <EPDM_GATEWAY>
      <EPDM_GATEWAY_ACTION name="Type" value="Export_BOM_Mononiveau"/>
      <TOTAL_BOM>
        <xsl:apply-templates select="//BOM_ONE_LEVEL"/>
      </TOTAL_BOM>
    </EPDM_GATEWAY>
  </xsl:template>

  <xsl:template match="BOM_ONE_LEVEL">
    <BOM name="{@name}" Folder="{@Folder}" Configuration="{@Configuration}">
      <xsl:copy-of select="FIELD | ATTACHED_DOCUMENTS"/>
      <BOM_ITEMS_LIST>
        <xsl:for-each select="BOM_ITEMS_LIST/*">
          <BOM_ITEM>
            <xsl:copy-of select="@*"/>
            <xsl:copy-of select="FIELD"/>
          </BOM_ITEM>
        </xsl:for-each>
      </BOM_ITEMS_LIST>
    </BOM>
  </xsl:template>
</xsl:stylesheet>
