<?xml version="1.0" encoding="utf-8"?>
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="text"/>
  <xsl:template match="/ReportNotification">
    <xsl:text>The following Hazop+ reports are attached.&#10;&#10;</xsl:text>
    <xsl:for-each select="Reports/Report">
      <xsl:value-of select="Category"/><xsl:text>: </xsl:text><xsl:value-of select="Name"/><xsl:value-of select="'&#10;'"/>
    </xsl:for-each>
  </xsl:template>
</xsl:stylesheet>
