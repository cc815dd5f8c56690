<?xml version="1.0"?>
<!-- Writes parameters short: bi:param name="WIDTH" value="300" becomes bi:WIDTH value="300". -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform" xmlns:bi="http://xml.sap.com/2005/01/bi/wad/bisp">
  <xsl:output omit-xml-declaration="yes"/>
  <xsl:param name="TAGLISTFILE"/>
  <xsl:template match="@*|node()">
    <xsl:copy><xsl:apply-templates select="@*|node()"/></xsl:copy>
  </xsl:template>
  <xsl:template match="bi:param[@name and translate(substring(@name,1,1),'0123456789','') != '']">
    <xsl:element name="bi:{@name}" namespace="http://xml.sap.com/2005/01/bi/wad/bisp">
      <xsl:apply-templates select="@*[name() != 'name']|node()"/>
    </xsl:element>
  </xsl:template>
</xsl:stylesheet>
