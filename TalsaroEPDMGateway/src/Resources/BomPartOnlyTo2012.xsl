<?xml version="1.0" encoding="utf-8"?>
<!-- 2012 layout of the part-only BOM file: each head BOM_MULTI becomes a BOM element holding its
     FIELD elements, its attached documents and a BOM_ITEMS_LIST of BOM_ITEM elements with the
     attributes (name, class, configuration, quantity, rank) and FIELD elements of every line of
     its tree that has no lines of its own (the parts). -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="xml" encoding="utf-8" indent="yes"/>

  <xsl:template match="/">
    <EPDM_GATEWAY>
      <EPDM_GATEWAY_ACTION name="Type" value="Export_BOM_PartOnly"/>
      <TOTAL_BOM>
        <xsl:for-each select="/*/BOM_MULTI | /*/TOTAL_BOM/BOM_MULTI">
          <BOM name="{@name}" Folder="{@Folder}" Configuration="{@Configuration}">
            <xsl:copy-of select="FIELD | ATTACHED_DOCUMENTS"/>
            <BOM_ITEMS_LIST>
              <xsl:for-each select=".//BOM_ITEMS_LIST/*[not((. | *)/BOM_ITEMS_LIST/*)]">
                <BOM_ITEM>
                  <xsl:copy-of select="@*"/>
                  <xsl:copy-of select="FIELD"/>
                </BOM_ITEM>
              </xsl:for-each>
            </BOM_ITEMS_LIST>
          </BOM>
        </xsl:for-each>
      </TOTAL_BOM>
    </EPDM_GATEWAY>
  </xsl:template>
</xsl:stylesheet>
