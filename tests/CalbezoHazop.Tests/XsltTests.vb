Imports System.IO
Imports System.Xml

Public Class XsltTests

    <Fact>
    Public Sub TransformToStringAppliesStylesheetFile()
        Dim xslt As String = Path.GetTempFileName()
        File.WriteAllText(xslt, "<xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform""><xsl:output method=""text""/><xsl:template match=""/"">Action <xsl:value-of select=""/a/@n""/></xsl:template></xsl:stylesheet>")
        Dim doc As New XmlDocument()
        doc.LoadXml("<a n=""7""/>")
        ' Text output emits the template's literal text plus /a/@n, so n=7 gives exactly Action 7.
        Assert.Equal("Action 7", Calbezo.Hazop.XSLT.TransformToString(doc, xslt))
        File.Delete(xslt)
    End Sub

End Class
