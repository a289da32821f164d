<?xml version="1.0" encoding="utf-8"?>
<!-- 2012 layout of the multi-level BOM file: the tree is flattened into one BOM element per
     assembly and configuration met anywhere in it (the first occurrence wins): the head BOM_MULTI
     elements and every BOM line that holds lines of its own. Each BOM holds its FIELD elements,
     its attached documents and a BOM_ITEMS_LIST of BOM_ITEM elements with the attributes (name,
     class, configuration, quantity, rank) and FIELD elements of its direct lines. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="xml" encoding="utf-8" indent="yes"/>
  <xsl:key name="bom" match="BOM_MULTI | BOM_ITEM[BOM_ITEMS_LIST/*]" use="concat(@name, '|', @Configuration)"/>

  <xsl:template match="/">
    <EPDM_GATEWAY>
      <EPDM_GATEWAY_ACTION name="Type" value="Export_BOM_Multiniveaux"/>
      <TOTAL_BOM>
        <xsl:for-each select="//BOM_MULTI[BOM_ITEMS_LIST/*] | //BOM_ITEM[BOM_ITEMS_LIST/*]">
          <xsl:if test="generate-id() = generate-id(key('bom', concat(@name, '|', @Configuration))[1])">
            <BOM name="{@name}" Configuration="{@Configuration}" Level="{count(ancestor-or-self::BOM_ITEM)}">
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
          </xsl:if>
        </xsl:for-each>
      </TOTAL_BOM>
    </EPDM_GATEWAY>
  </xsl:template>
</xsl:stylesheet>
