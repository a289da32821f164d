<?xml version="1.0" encoding="utf-8"?>
<!-- 2012 layout of one article: turns the PRODUCT element of the 2015 layout (versions holding
     configurations) into a PRODUCTS element with one flat PRODUCT per exported version and
     configuration. Each flat PRODUCT carries the file name, class, state, version and
     revision as attributes, the configuration's FIELD elements and its attached documents.
     The add-in appends the children of the result to the PRODUCTS element of its file. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="xml" encoding="utf-8" indent="yes"/>

  <xsl:template match="/">
    <PRODUCTS>
      <xsl:for-each select="//PRODUCT/VERSION/CONFIGURATION">
        <xsl:variable name="product" select="../.."/>
        <PRODUCT name="{$product/@name}" Class="{$product/@Class}" STATE="{$product/@STATE}"
                 Version="{../@Version}" Revision="{../@Revision}" Configuration="{@Name}"
                 Folder="{$product/FOLDER/@Name}">
          <xsl:copy-of select="FIELD | ATTACHED_DOCUMENTS"/>
        </PRODUCT>
      </xsl:for-each>
    </PRODUCTS>
  </xsl:template>
</xsl:stylesheet>
