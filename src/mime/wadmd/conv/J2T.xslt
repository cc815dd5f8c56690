<?xml version="1.0"?>
<!-- A JSP template in XML form (jsp:root with jsp:directive.X, jsp:scriptlet, jsp:expression, HTML
     and bi: tags) to BISP. Directives are dropped, JSP code is reported and dropped; bi: tags
     written short (bi:TYPE name="..." with bi:PARAMETER value="..." children) become bi:item,
     bi:data_provider and bi:param. Without an html element the content goes into one. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform"
    xmlns:bi="http://xml.sap.com/2005/01/bi/wad/bisp" xmlns:jsp="http://java.sun.com/JSP/Page"
    xmlns="http://www.w3.org/TR/REC-html40" exclude-result-prefixes="jsp">
  <xsl:output method="xml" indent="yes" omit-xml-declaration="yes"/>

  <xsl:template match="/">
    <xsl:apply-templates select="//jsp:scriptlet[not(ancestor::*[local-name()='html'])]|//jsp:expression[not(ancestor::*[local-name()='html'])]"/>
    <bi:bisp>
      <xsl:choose>
        <xsl:when test="//*[local-name()='html']"><xsl:apply-templates select="//*[local-name()='html'][1]"/></xsl:when>
        <xsl:otherwise><html><body><xsl:apply-templates select="jsp:root/node()"/></body></html></xsl:otherwise>
      </xsl:choose>
    </bi:bisp>
  </xsl:template>

  <xsl:template match="*">
    <xsl:element name="{local-name()}"><xsl:apply-templates select="@*|node()"/></xsl:element>
  </xsl:template>

  <xsl:template match="@*|text()|comment()">
    <xsl:copy/>
  </xsl:template>

  <xsl:template match="jsp:*"/>

  <xsl:template match="jsp:scriptlet|jsp:expression">
    <xsl:message>JSP code is not converted: <xsl:value-of select="normalize-space()"/></xsl:message>
  </xsl:template>

  <xsl:template match="bi:item|bi:data_provider|bi:param" priority="3">
    <xsl:element name="bi:{local-name()}"><xsl:apply-templates select="@*|node()"/></xsl:element>
  </xsl:template>

  <xsl:template match="bi:*[parent::bi:*]" priority="2">
    <bi:param name="{local-name()}"><xsl:apply-templates select="@*|node()"/></bi:param>
  </xsl:template>

  <xsl:template match="bi:*[contains(local-name(), 'DATA_PROVIDER')]" priority="1">
    <xsl:call-template name="name-check"/>
    <bi:data_provider type="{local-name()}"><xsl:apply-templates select="@*|node()"/></bi:data_provider>
  </xsl:template>

  <xsl:template match="bi:*">
    <xsl:call-template name="name-check"/>
    <bi:item type="{local-name()}"><xsl:apply-templates select="@*|node()"/></bi:item>
  </xsl:template>

  <xsl:template name="name-check">
    <xsl:if test="not(@name!='')">
      <xsl:message>The tag bi:<xsl:value-of select="local-name()"/> has no name.</xsl:message>
    </xsl:if>
  </xsl:template>

</xsl:stylesheet>
