''' <summary>
''' Dialog that lets the user choose between a cost ranking and a safety ranking, with both buttons
''' routed to one click handler. OK stores the choice in PredefinedType and closes with
''' DialogResult.OK. Cancel closes with DialogResult.Cancel and leaves PredefinedType untouched, so
''' callers should read it only after OK.
''' </summary>
Public Class FormSelectPredefinedRiskRanking

    Public PredefinedType As Data.RiskRanking.PredefinedType

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Reporting.Service.SetFormLanguage(Me, False)

        AddHandler Me.btnCancel.Click, AddressOf HandleClick
        AddHandler Me.btnOK.Click, AddressOf HandleClick

    End Sub

    Private Sub HandleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender Is Me.btnOK Then
                If rdbCostRanking.Checked Then
                    Me.PredefinedType = Data.RiskRanking.PredefinedType.CostRanking
                Else
                    Me.PredefinedType = Data.RiskRanking.PredefinedType.SafetyRanking
                End If
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Else
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
