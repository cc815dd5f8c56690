<?xml version="1.0"?>
<!-- A 3.x Web template (HTML whose <object> tags of owner SAP_BW carry <param name value> pairs) to
     BISP: SET_DATA_PROVIDER becomes a bi:data_provider and SET_PROPERTIES the TEMPLATE_PARAMETERS
     item, both at the start of the body; GET_ITEM becomes a bi:item in its place. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform"
    xmlns:bi="http://xml.sap.com/2005/01/bi/wad/bisp" xmlns="http://www.w3.org/TR/REC-html40">
  <xsl:output method="xml" indent="yes" omit-xml-declaration="yes"/>
  <xsl:key name="cmd" match="object[param[@name='OWNER']/@value='SAP_BW']" use="param[@name='CMD']/@value"/>
  <xsl:key name="dp" match="object[param[@name='OWNER']/@value='SAP_BW'][param[@name='CMD']/@value='SET_DATA_PROVIDER']" use="param[@name='NAME']/@value"/>

  <xsl:template match="/">
    <bi:bisp><xsl:apply-templates/></bi:bisp>
  </xsl:template>

  <xsl:template match="*">
    <xsl:element name="{local-name()}"><xsl:apply-templates select="@*|node()"/></xsl:element>
  </xsl:template>

  <xsl:template match="@*|text()|comment()">
    <xsl:copy/>
  </xsl:template>

  <xsl:template match="body">
    <body>
      <xsl:apply-templates select="@*"/>
      <xsl:apply-templates select="key('cmd', 'SET_PROPERTIES')|key('cmd', 'SET_DATA_PROVIDER')" mode="moved"/>
      <xsl:apply-templates/>
    </body>
  </xsl:template>

  <xsl:template match="object[param[@name='OWNER']/@value='SAP_BW']">
    <xsl:variable name="cmd" select="param[@name='CMD']/@value"/>
    <xsl:choose>
      <xsl:when test="$cmd='SET_PROPERTIES'"/>
      <xsl:when test="not(param[@name='NAME']/@value!='')">
        <xsl:message>An object with the command <xsl:value-of select="$cmd"/> has no NAME and is not converted.</xsl:message>
      </xsl:when>
      <xsl:when test="$cmd='SET_DATA_PROVIDER'"/>
      <xsl:when test="$cmd='GET_ITEM'">
        <xsl:variable name="class" select="substring-after(param[@name='ITEM_CLASS']/@value, 'CL_RSR_WWW_ITEM_')"/>
        <xsl:if test="param[@name='DATA_PROVIDER'] and not(key('dp', param[@name='DATA_PROVIDER']/@value))">
          <xsl:message>Web item <xsl:value-of select="param[@name='NAME']/@value"/> refers to data provider <xsl:value-of select="param[@name='DATA_PROVIDER']/@value"/>, which the template does not set.</xsl:message>
        </xsl:if>
        <bi:item name="{param[@name='NAME']/@value}">
          <xsl:attribute name="type">
            <xsl:choose>
              <xsl:when test="$class='GRID'">ANALYSIS_ITEM</xsl:when>
              <xsl:otherwise><xsl:value-of select="concat($class, '_ITEM')"/></xsl:otherwise>
            </xsl:choose>
          </xsl:attribute>
          <xsl:apply-templates select="param[not(@name='OWNER' or @name='CMD' or @name='NAME' or @name='ITEM_CLASS')]" mode="param"/>
        </bi:item>
      </xsl:when>
      <xsl:otherwise>
        <xsl:message>The command <xsl:value-of select="$cmd"/> is not converted.</xsl:message>
      </xsl:otherwise>
    </xsl:choose>
  </xsl:template>

  <xsl:template match="object" mode="moved">
    <xsl:choose>
      <xsl:when test="param[@name='CMD']/@value='SET_PROPERTIES'">
        <bi:item name="TEMPLATE_PARAMETERS" type="TEMPLATE_PARAMETERS">
          <xsl:apply-templates select="param[not(@name='OWNER' or @name='CMD')]" mode="param"/>
        </bi:item>
      </xsl:when>
      <xsl:when test="param[@name='NAME']/@value!=''">
        <bi:data_provider name="{param[@name='NAME']/@value}" type="QUERY_VIEW_DATA_PROVIDER">
          <xsl:apply-templates select="param[not(@name='OWNER' or @name='CMD' or @name='NAME')]" mode="param"/>
        </bi:data_provider>
      </xsl:when>
    </xsl:choose>
  </xsl:template>

  <!-- The data provider's source: a query view, a query, else the InfoProvider. -->
  <xsl:template match="param" mode="param">
    <xsl:variable name="name">
      <xsl:choose>
        <xsl:when test="@name='DATA_PROVIDER'">DATA_PROVIDER_REF</xsl:when>
        <xsl:when test="@name='VIEWID'">QUERY_VIEW</xsl:when>
        <xsl:when test="@name='INFOCUBE' and not(../param[@name='QUERY' or @name='VIEWID'])">INFOPROVIDER</xsl:when>
        <xsl:when test="@name='INFOCUBE'"/>
        <xsl:otherwise><xsl:value-of select="@name"/></xsl:otherwise>
      </xsl:choose>
    </xsl:variable>
    <xsl:if test="$name!=''">
      <bi:param name="{$name}" value="{@value}"/>
    </xsl:if>
  </xsl:template>

</xsl:stylesheet>
