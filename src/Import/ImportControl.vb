Imports Calbezo.Hazop.Data
Imports Calbezo.Hazop.Import

Namespace Import
    ''' <summary>
    ''' Holds the settings for one import, namely the application data, the source, the table
    ''' mappings and the mode, all as public fields that callers may replace after construction.
    ''' </summary>
    Public Class ImportControl
        Inherits Data.ObjectBase
        Public ApplicationData As ApplicationData
        Public SourceData As SourceData
        Public Mappings As TableMappings
        Public Enum ImportMode
            ReplaceAndAppend
            Replace
            Append
        End Enum
        Public Mode As ImportMode
        ''' <summary>
        ''' Defaults are an Access source, an empty mapping list and ReplaceAndAppend mode.
        ''' </summary>
        Sub New(ByVal HazopData As Data.Hazop)
            Me.ApplicationData = New ApplicationData(HazopData)
            ' Any other SourceData subtype can be assigned to this field later.
            Me.SourceData = New AccessMdbSourceData
            Me.Mappings = New TableMappings
            Me.Mode = ImportMode.ReplaceAndAppend
        End Sub
        Public Overrides Function Label() As String
            ' Every instance gets an empty string as its label.
            Return ""
        End Function
    End Class
End Namespace
