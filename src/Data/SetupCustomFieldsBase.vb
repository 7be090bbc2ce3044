' Declares the source of custom field definitions that role report export reads.
Imports System
Imports System.Xml.Serialization

Namespace Data
    Public MustInherit Class SetupCustomFieldsBase
        Public MustOverride Function GetCustomFields() As List(Of CustomField)
    End Class
End Namespace
