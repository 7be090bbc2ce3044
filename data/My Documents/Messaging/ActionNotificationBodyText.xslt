<?xml version="1.0" encoding="utf-8"?>
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="text"/>
  <xsl:template match="/ActionNotification/Action">
    <xsl:text>You are responsible for the following Hazop+ action.&#10;&#10;Action: </xsl:text><xsl:value-of select="Name"/>
    <xsl:text>&#10;Responsible person: </xsl:text><xsl:value-of select="concat(ResponsiblePerson/FirstName, ' ', ResponsiblePerson/Lastname)"/>
    <xsl:text>&#10;Status: </xsl:text><xsl:value-of select="FormattedStatus"/>
    <xsl:text>&#10;Priority: </xsl:text><xsl:value-of select="FormattedPriority"/>
    <xsl:text>&#10;Completion date: </xsl:text><xsl:value-of select="FormattedCompletionDate"/>
    <xsl:text>&#10;Comments: </xsl:text><xsl:value-of select="Comments"/>
    <xsl:value-of select="'&#10;'"/>
  </xsl:template>
</xsl:stylesheet>
