<?xml version="1.0"?>
<!-- Writes short parameters as bi:param: bi:WIDTH value="300" inside an item, data provider,
     command or parameter becomes bi:param name="WIDTH" value="300". An instruction in a
     parameter (a button's ACTION) is no short parameter and stays. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform" xmlns:bi="http://xml.sap.com/2005/01/bi/wad/bisp">
  <xsl:output omit-xml-declaration="yes"/>
  <xsl:template match="@*|node()">
    <xsl:copy><xsl:apply-templates select="@*|node()"/></xsl:copy>
  </xsl:template>
  <xsl:template match="bi:*[parent::bi:item or parent::bi:data_provider or parent::bi:command or parent::bi:param]
                           [not(self::bi:item or self::bi:data_provider or self::bi:command or self::bi:param or self::bi:instruction)]">
    <bi:param name="{local-name()}">
      <xsl:apply-templates select="@*|node()"/>
    </bi:param>
  </xsl:template>
</xsl:stylesheet>
