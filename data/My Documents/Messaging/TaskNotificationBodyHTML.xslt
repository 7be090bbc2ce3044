<?xml version="1.0" encoding="utf-8"?>
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html"/>
  <xsl:template match="/TaskNotification/Task">
    <html><body>
      <p>You are responsible for the following Hazop+ task.</p>
      <table>
        <tr><td>Task:</td><td><xsl:value-of select="Name"/></td></tr>
        <tr><td>Description:</td><td><xsl:value-of select="Description"/></td></tr>
        <tr><td>Responsible person:</td><td><xsl:value-of select="concat(ResponsiblePerson/FirstName, ' ', ResponsiblePerson/Lastname)"/></td></tr>
        <tr><td>Status:</td><td><xsl:value-of select="FormattedStatus"/></td></tr>
        <tr><td>Start date:</td><td><xsl:value-of select="FormattedStartDate"/></td></tr>
        <tr><td>Completion date:</td><td><xsl:value-of select="FormattedCompletionDate"/></td></tr>
        <tr><td>Action:</td><td><xsl:value-of select="ParentAction/Name"/></td></tr>
      </table>
    </body></html>
  </xsl:template>
</xsl:stylesheet>
