<?xml version="1.0" encoding="utf-8"?>
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html"/>
  <xsl:template match="/ActionNotification/Action">
    <html><body>
      <p>You are responsible for the following Hazop+ action.</p>
      <table>
        <tr><td>Action:</td><td><xsl:value-of select="Name"/></td></tr>
        <tr><td>Responsible person:</td><td><xsl:value-of select="concat(ResponsiblePerson/FirstName, ' ', ResponsiblePerson/Lastname)"/></td></tr>
        <tr><td>Status:</td><td><xsl:value-of select="FormattedStatus"/></td></tr>
        <tr><td>Priority:</td><td><xsl:value-of select="FormattedPriority"/></td></tr>
        <tr><td>Completion date:</td><td><xsl:value-of select="FormattedCompletionDate"/></td></tr>
        <tr><td>Comments:</td><td><xsl:value-of select="Comments"/></td></tr>
      </table>
    </body></html>
  </xsl:template>
</xsl:stylesheet>
