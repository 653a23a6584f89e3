<?xml version="1.0"?>
<!-- Makes the HTML page of the project printout. clsXsl writes the stored print settings into the params
     and the captions from the language into the $(...) placeholders. Flags are stored as " 1" and " 0". -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
<xsl:output method="html" indent="yes"/>
<xsl:param name="parParsView">table</xsl:param>
<xsl:param name="parGridLines">1</xsl:param>
<xsl:param name="parGraphics">1</xsl:param>
<xsl:param name="parAttrNames">1</xsl:param>
<xsl:param name="parDepthIndent">20</xsl:param>
<xsl:param name="parDeviceTag">1</xsl:param>
<xsl:param name="parAddress">1</xsl:param>
<xsl:param name="parChannel">1</xsl:param>
<xsl:param name="parDeviceType">1</xsl:param>
<xsl:param name="parDevice">0</xsl:param>
<xsl:param name="parManufacturer">1</xsl:param>
<xsl:param name="parGenerated">0</xsl:param>
<xsl:param name="parLastChanged">0</xsl:param>
<xsl:param name="parComment">0</xsl:param>

<xsl:template match="/">
<html>
<body>
<link rel="stylesheet" type="text/css" href="QuaneVelSTYLE.css"/>
<h1><xsl:value-of select="QuaneVelDocumentation/Title"/></h1>
<xsl:choose>
<xsl:when test="$parParsView = 'attrlist'">
<xsl:for-each select="QuaneVelDocumentation/Nodes/Node">
<xsl:if test="$parGridLines = 1"><hr/></xsl:if>
<div class="node" style="margin-left:{Depth * $parDepthIndent}px">
<xsl:call-template name="icon"/>
<xsl:call-template name="fields"/>
</div>
</xsl:for-each>
</xsl:when>
<xsl:otherwise>
<table cellspacing="0" cellpadding="2">
<xsl:if test="$parGridLines = 1"><xsl:attribute name="border">1</xsl:attribute></xsl:if>
<xsl:if test="$parAttrNames = 1">
<tr>
<xsl:if test="$parGraphics = 1"><th/></xsl:if>
<xsl:call-template name="fields"><xsl:with-param name="head" select="true()"/></xsl:call-template>
</tr>
</xsl:if>
<xsl:for-each select="QuaneVelDocumentation/Nodes/Node">
<tr>
<xsl:if test="$parGraphics = 1"><td><xsl:call-template name="icon"/></td></xsl:if>
<xsl:call-template name="fields"/>
</tr>
</xsl:for-each>
</table>
</xsl:otherwise>
</xsl:choose>
</body>
</html>
</xsl:template>

<xsl:template name="icon">
<xsl:if test="$parGraphics = 1 and IconPath != ''"><img src="{IconPath}"/></xsl:if>
</xsl:template>

<!-- The attributes of the current node in their order, or their captions when head is true. -->
<xsl:template name="fields">
<xsl:param name="head" select="false()"/>
<xsl:call-template name="field"><xsl:with-param name="head" select="$head"/><xsl:with-param name="caption">$(ProjectPath)</xsl:with-param><xsl:with-param name="value" select="FullPath"/><xsl:with-param name="indent" select="Depth * $parDepthIndent"/></xsl:call-template>
<xsl:if test="$parDeviceTag = 1"><xsl:call-template name="field"><xsl:with-param name="head" select="$head"/><xsl:with-param name="caption">$(DeviceTag)</xsl:with-param><xsl:with-param name="value" select="Tag"/></xsl:call-template></xsl:if>
<xsl:if test="$parAddress = 1"><xsl:call-template name="field"><xsl:with-param name="head" select="$head"/><xsl:with-param name="caption">$(Address)</xsl:with-param><xsl:with-param name="value" select="Address"/></xsl:call-template></xsl:if>
<xsl:if test="$parChannel = 1"><xsl:call-template name="field"><xsl:with-param name="head" select="$head"/><xsl:with-param name="caption">$(Channel)</xsl:with-param><xsl:with-param name="value" select="Channel"/></xsl:call-template></xsl:if>
<xsl:if test="$parDeviceType = 1"><xsl:call-template name="field"><xsl:with-param name="head" select="$head"/><xsl:with-param name="caption">$(DeviceType)</xsl:with-param><xsl:with-param name="value" select="DeviceType"/></xsl:call-template></xsl:if>
<xsl:if test="$parDevice = 1"><xsl:call-template name="field"><xsl:with-param name="head" select="$head"/><xsl:with-param name="caption">$(Device)</xsl:with-param><xsl:with-param name="value" select="NodeName"/></xsl:call-template></xsl:if>
<xsl:if test="$parManufacturer = 1"><xsl:call-template name="field"><xsl:with-param name="head" select="$head"/><xsl:with-param name="caption">$(Manufacturer)</xsl:with-param><xsl:with-param name="value" select="Vendor"/></xsl:call-template></xsl:if>
<xsl:if test="$parGenerated = 1"><xsl:call-template name="field"><xsl:with-param name="head" select="$head"/><xsl:with-param name="caption">$(Generated)</xsl:with-param><xsl:with-param name="value" select="Generated"/></xsl:call-template></xsl:if>
<xsl:if test="$parLastChanged = 1"><xsl:call-template name="field"><xsl:with-param name="head" select="$head"/><xsl:with-param name="caption">$(LastChanged)</xsl:with-param><xsl:with-param name="value" select="LastChanged"/></xsl:call-template></xsl:if>
<xsl:if test="$parComment = 1"><xsl:call-template name="field"><xsl:with-param name="head" select="$head"/><xsl:with-param name="caption">$(Comment)</xsl:with-param><xsl:with-param name="value" select="Comment"/></xsl:call-template></xsl:if>
</xsl:template>

<!-- One attribute: a heading or a cell in a table, a line of the node in an attribute list. -->
<xsl:template name="field">
<xsl:param name="head"/>
<xsl:param name="caption"/>
<xsl:param name="value"/>
<xsl:param name="indent" select="0"/>
<xsl:choose>
<xsl:when test="$parParsView = 'attrlist'"><div><xsl:if test="$parAttrNames = 1"><b><xsl:value-of select="$caption"/>: </b></xsl:if><xsl:value-of select="$value"/></div></xsl:when>
<xsl:when test="$head"><th><xsl:value-of select="$caption"/></th></xsl:when>
<xsl:otherwise><td style="padding-left:{$indent}px"><xsl:value-of select="$value"/></td></xsl:otherwise>
</xsl:choose>
</xsl:template>
</xsl:stylesheet>
