' Holds one row of the analysis summary: a fixed index number, a category heading, a description
' and its value as text, all set by the constructor.
Namespace Data

    Public Class AnalysisSummaryLine

        Public Index As Integer
        Public Category As String
        Public Description As String
        Public Value As String

        Public Sub New(ByVal index As Integer, ByVal Category As String, _
        ByVal Description As String, ByVal Value As String)

            Me.Category = Category
            Me.Description = Description
            Me.Value = Value
            Me.Index = index

        End Sub
    End Class

End Namespace
