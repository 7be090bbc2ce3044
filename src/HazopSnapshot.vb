''' <summary>
''' Holds a copy of a Hazop taken at construction, labelled by fulltext. ToString returns the label
''' for display, and a failed copy is reported in a dialog.
''' </summary>
Friend Class HazopSnapshot

    Friend Snapshot As Calbezo.Hazop.Data.Hazop
    Friend Label As String

    Public Sub New(ByVal sourceHazop As Calbezo.Hazop.Data.Hazop, ByVal fulltext As String)

        Try
            Label = fulltext

            Me.Snapshot = New Calbezo.Hazop.Data.Hazop
            Me.Snapshot.Copy(sourceHazop)

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Public Overrides Function ToString() As String
        Return Label

    End Function

End Class
