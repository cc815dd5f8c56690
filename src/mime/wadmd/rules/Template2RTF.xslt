<?xml version="1.0"?>
<!-- The template's XML as RTF text: tags blue, attribute values red, text black. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="text"/>
  <xsl:template match="/">{\rtf1\ansi{\colortbl;\red0\green0\blue0;\red0\green0\blue255;\red192\green0\blue0;}<xsl:apply-templates/>}</xsl:template>
  <xsl:template match="*">\cf2 &lt;<xsl:value-of select="name()"/><xsl:for-each select="@*"><xsl:text> </xsl:text><xsl:value-of select="name()"/>="\cf3 <xsl:call-template name="esc"><xsl:with-param name="s" select="."/></xsl:call-template>\cf2 "</xsl:for-each><xsl:choose><xsl:when test="node()">&gt;\cf1 <xsl:apply-templates/>\cf2 &lt;/<xsl:value-of select="name()"/>&gt;\cf1 </xsl:when><xsl:otherwise>/&gt;\cf1 </xsl:otherwise></xsl:choose></xsl:template>
  <xsl:template match="text()"><xsl:call-template name="esc"><xsl:with-param name="s" select="."/></xsl:call-template></xsl:template>
  <xsl:template match="comment()">&lt;!--<xsl:value-of select="."/>--&gt;</xsl:template>
  <xsl:template name="esc">
    <xsl:param name="s"/>
    <xsl:choose>
      <xsl:when test="contains($s,'\')"><xsl:call-template name="esc"><xsl:with-param name="s" select="substring-before($s,'\')"/></xsl:call-template>\\<xsl:call-template name="esc"><xsl:with-param name="s" select="substring-after($s,'\')"/></xsl:call-template></xsl:when>
      <xsl:when test="contains($s,'{')"><xsl:call-template name="esc"><xsl:with-param name="s" select="substring-before($s,'{')"/></xsl:call-template>\{<xsl:call-template name="esc"><xsl:with-param name="s" select="substring-after($s,'{')"/></xsl:call-template></xsl:when>
      <xsl:when test="contains($s,'}')"><xsl:call-template name="esc"><xsl:with-param name="s" select="substring-before($s,'}')"/></xsl:call-template>\}<xsl:call-template name="esc"><xsl:with-param name="s" select="substring-after($s,'}')"/></xsl:call-template></xsl:when>
      <xsl:otherwise><xsl:value-of select="$s"/></xsl:otherwise>
    </xsl:choose>
  </xsl:template>
</xsl:stylesheet>
