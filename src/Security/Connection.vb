Namespace Security

    ''' <summary>
    ''' Connection strings for file databases, in the form Reports.Database opens them.
    ''' </summary>
    Friend NotInheritable Class Connection
        Friend Shared Function ConnectionString(ByVal fileName As String) As String
            Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fileName
        End Function
    End Class

End Namespace
