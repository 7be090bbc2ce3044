<?xml version="1.0" encoding="utf-8"?>
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="text"/>
  <xsl:template match="/TaskNotification/Task">
    <xsl:text>You are responsible for the following Hazop+ task.&#10;&#10;Task: </xsl:text><xsl:value-of select="Name"/>
    <xsl:text>&#10;Description: </xsl:text><xsl:value-of select="Description"/>
    <xsl:text>&#10;Responsible person: </xsl:text><xsl:value-of select="concat(ResponsiblePerson/FirstName, ' ', ResponsiblePerson/Lastname)"/>
    <xsl:text>&#10;Status: </xsl:text><xsl:value-of select="FormattedStatus"/>
    <xsl:text>&#10;Start date: </xsl:text><xsl:value-of select="FormattedStartDate"/>
    <xsl:text>&#10;Completion date: </xsl:text><xsl:value-of select="FormattedCompletionDate"/>
    <xsl:text>&#10;Action: </xsl:text><xsl:value-of select="ParentAction/Name"/>
    <xsl:value-of select="'&#10;'"/>
  </xsl:template>
</xsl:stylesheet>
