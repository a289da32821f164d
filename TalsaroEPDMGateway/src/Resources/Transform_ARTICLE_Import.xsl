<?xml version="1.0" encoding="utf-8"?>
<!-- Default transformation of an ERP CSV answer file read as XML (PRODUCTS/PRODUCT rows, one
     child element per column named after the column header) into the import layout: each row
     becomes a PRODUCT whose Name column (the first column when none is so named) gives
     FIND name="Name", whose CONFIG or Configuration column gives FIND name="CONFIG", and whose
     other columns give FIELD elements (name = column, value = cell) with the values to write. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="xml" encoding="utf-8" indent="yes"/>
  <xsl:variable name="upper" select="'ABCDEFGHIJKLMNOPQRSTUVWXYZ'"/>
  <xsl:variable name="lower" select="'abcdefghijklmnopqrstuvwxyz'"/>

  <xsl:template match="/">
    <PRODUCTS>
      <xsl:for-each select="/*/*">
        <xsl:variable name="name" select="*[translate(local-name(), $upper, $lower) = 'name']"/>
        <xsl:variable name="ident" select="$name[1] | *[1][not($name)]"/>
        <xsl:variable name="config" select="*[translate(local-name(), $upper, $lower) = 'config' or translate(local-name(), $upper, $lower) = 'configuration'][1]"/>
        <PRODUCT>
          <FIND name="Name" value="{$ident}"/>
          <xsl:if test="$config">
            <FIND name="CONFIG" value="{$config}"/>
          </xsl:if>
          <xsl:for-each select="*[generate-id() != generate-id($ident) and generate-id() != generate-id($config)]">
            <FIELD name="{local-name()}" value="{.}"/>
          </xsl:for-each>
        </PRODUCT>
      </xsl:for-each>
    </PRODUCTS>
  </xsl:template>
</xsl:stylesheet>
