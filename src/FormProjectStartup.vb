' A startup dialog that fills a project-selection control from the main form and passes the
' control's Selected event on to its own listeners, then closes. The close button instead raises
' Selected with a NoOperation mode, an empty string and Nothing. The checkbox writes the
' show-at-startup flag straight into the user settings. The title-bar help button and any help
' request both open one help page.
Imports Calbezo.Reporting


Public Class FormProjectStartup

    Public Event Selected(sender As Object, _
                          e As ProjectSelectionEventArgs)


    Dim m_mainForm As FormMain

    Sub New(mainForm As FormMain)

        m_mainForm = mainForm

        ' This call is required by the designer.
        InitializeComponent()

        Service.SetFormLanguage(Me, False)

        ' Add any initialization after the InitializeComponent() call.
        AddHandler ctlProjectSelection.Selected, AddressOf ctlProjectSelection_Selected
        AddHandler btnClose.Click, AddressOf btnClose_Click
        AddHandler chkShowAtStartup.CheckedChanged, AddressOf chkShowAtStartup_CheckedChanged
        AddHandler HelpButtonClicked, AddressOf FormProjectStartup_HelpButtonClicked

        ctlProjectSelection.LoadData(m_mainForm)

        ' The handlers are attached first, so if the saved value differs from the designer
        ' default, this assignment fires CheckedChanged, which writes the same value back.
        chkShowAtStartup.Checked = AppUserSettings.InstanceSettings.ShowProjectSelectionDialog

    End Sub

    Private Sub ctlProjectSelection_Selected(sender As Object, e As ProjectSelectionEventArgs)

        Try

            ' Listeners run before the dialog hides and closes, while it is still on screen.
            RaiseEvent Selected(Me, e)
            Me.Hide()
            Me.Close()

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs)

        Try

            RaiseEvent Selected(Me, New ProjectSelectionEventArgs(ProjectSelectionEventArgs.SelectionMode.NoOperation, "", Nothing))
            Me.Close()

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub chkShowAtStartup_CheckedChanged(sender As Object, e As EventArgs)

        Try

            AppUserSettings.InstanceSettings.ShowProjectSelectionDialog = chkShowAtStartup.Checked

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Private Sub FormProjectStartup_HelpButtonClicked(sender As Object, e As ComponentModel.CancelEventArgs)

        Try
            Dim ev As New HelpEventArgs(New Drawing.Point(0, 0))
            ' Cancelling stops the default help-cursor mode; the point (0,0) is a placeholder
            ' because the override never reads the mouse position.
            e.Cancel = True
            OnHelpRequested(ev)

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)

        Try

            Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/UI_D_Project_Selection.htm")
            ' The base method is not called, so HelpRequested subscribers are never notified.
            hevent.Handled = True

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

End Class
