<?xml version="1.0" encoding="utf-8"?>
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="text"/>
  <xsl:template match="/">Hazop+ report notification: <xsl:for-each select="ReportNotification/Reports/Report"><xsl:if test="position() &gt; 1">, </xsl:if><xsl:value-of select="normalize-space(Name)"/></xsl:for-each></xsl:template>
</xsl:stylesheet>
