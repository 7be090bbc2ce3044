' Shows a dialog explaining the limits of demonstration mode. Its text is built from separately
' translated sentences after the form language is applied. A click on the title-bar help button is
' routed into OnHelpRequested, which opens the demonstration-mode help page.
Imports Calbezo.Hazop.Translation
Public Class FormDemoMode
    Sub New()
        InitializeComponent()

        Calbezo.Reporting.Service.SetFormLanguage(Me, False)

        ' Each paragraph is translated on its own and joined with blank lines, while the trailing
        ' contact text is appended untranslated.
        rtfInfo.Text = TranslateText("Hazop+ will run in demonstration mode unless you are licensed to run an unrestricted version of the software.") & vbCrLf & vbCrLf & _
                            TranslateText("When running in demonstration mode the user is limited in the number of study records in a project (see Help, About) and users are prevented from saving or exporting data.") & vbCrLf & vbCrLf & _
                        TranslateText("However, if you have purchased a Hazop+ license you should proceed to the License Manager Dialog by selecting the License Button below. Once you are licensed for Hazop+ these restrictions will be removed.") & vbCrLf & vbCrLf & _
                       TranslateText("If the demonstration mode is too restrictive for you to evaluate the software sufficiently, you may apply for a time-limited evaluation license through") & " sales@ " & "vendor.example"
        AddHandler HelpButtonClicked, AddressOf FormDemoMode_HelpButtonClicked
    End Sub

     Private Sub FormDemoMode_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim hevent As System.Windows.Forms.HelpEventArgs
            hevent = New System.Windows.Forms.HelpEventArgs(New Drawing.Point)
            ' Cancelling stops the form from entering its pointer-based help mode, so the help
            ' page opens at once through the override below.
            e.Cancel = True
            Me.OnHelpRequested(hevent)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

 Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            Reporting.Service.ShowHelp(Me, "Hazop", "getting_started/licensing/GS_L_Demonstration_Mode.htm")
            ' Marking the event handled signals that no further help processing is needed for this
            ' request.
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
End Class
