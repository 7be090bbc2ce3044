' Applies an XSLT stylesheet loaded from a file to an in-memory XML document and returns the
' transformed output as a string.
Imports System.Xml
Imports System.IO
Imports System.Xml.XPath
Imports System.Xml.Xsl

Public Class XSLT

    Friend Shared Function TransformToString(ByVal document As XmlDocument, ByVal xsltFilename As String) As String
        Dim writer As StringWriter = New StringWriter()
        Dim compiledTransform As XslCompiledTransform = New XslCompiledTransform
        Dim xsltDocument As XmlDocument = New XmlDocument
        ' With no resolver set, loading the stylesheet does not fetch external DTDs or entities.
        xsltDocument.XmlResolver = Nothing
        xsltDocument.Load(xsltFilename)
        compiledTransform.Load(xsltDocument)
        compiledTransform.Transform(document, Nothing, writer)
        Return writer.ToString
    End Function

End Class
