<?xml version="1.0" encoding="utf-8"?>
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html"/>
  <xsl:template match="/ReportNotification">
    <html><body>
      <p>The following Hazop+ reports are attached.</p>
      <table>
        <xsl:for-each select="Reports/Report">
          <tr><td><xsl:value-of select="Category"/></td><td><xsl:value-of select="Name"/></td></tr>
        </xsl:for-each>
      </table>
    </body></html>
  </xsl:template>
</xsl:stylesheet>
