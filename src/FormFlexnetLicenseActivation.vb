' A dialog for activating, returning and repairing a license, plus a status view, each reached
' through nested tab pages. The constructor sends the status events of every child control into
' one shared status text box, and the tab selection events of the outer and three inner tab
' controls into one handler. That handler loads data only into the child control whose page has
' just been selected, always in user storage mode, so each page's data is fetched when it is shown
' rather than when the form opens. The title-bar help button and a normal help request both reach
' the same help topic.
Imports Calbezo.Reporting
Imports Calbezo.ServerActivation.Activation

Public Class FormFlexnetLicenseActivation
    ''' <summary>
    ''' Chooses which outer tab page is selected when the form opens.
    ''' </summary>
    Public Enum TabMode
        Status = 0
        ActivateLicense = 1
        ReturnLicense = 2
        RepairLicense = 3
    End Enum
    Sub New(ByVal TabMode As TabMode)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Service.SetFormLanguage(Me, False)

        ' Each operation has three child controls (web, file, short code), and all nine report to
        ' the same two handlers, so any of them can append to or clear the one status box.
        AddHandler ctlWebActivate.UpdateStatus, AddressOf UpdateStatus
        AddHandler ctlWebActivate.ClearStatus, AddressOf ClearStatus

        AddHandler ctlFileActivate.UpdateStatus, AddressOf UpdateStatus
        AddHandler ctlFileActivate.ClearStatus, AddressOf ClearStatus

        AddHandler ctlShortCodeActivate.UpdateStatus, AddressOf UpdateStatus
        AddHandler ctlShortCodeActivate.ClearStatus, AddressOf ClearStatus

        AddHandler ctlWebRepair.UpdateStatus, AddressOf UpdateStatus
        AddHandler ctlWebRepair.ClearStatus, AddressOf ClearStatus
        AddHandler ctlFileRepair.UpdateStatus, AddressOf UpdateStatus
        AddHandler ctlFileRepair.ClearStatus, AddressOf ClearStatus
        AddHandler ctlShortCodeRepair.UpdateStatus, AddressOf UpdateStatus
        AddHandler ctlShortCodeRepair.ClearStatus, AddressOf ClearStatus

        AddHandler ctlWebReturn.UpdateStatus, AddressOf UpdateStatus
        AddHandler ctlWebReturn.ClearStatus, AddressOf ClearStatus
        AddHandler ctlFileReturn.UpdateStatus, AddressOf UpdateStatus
        AddHandler ctlFileReturn.ClearStatus, AddressOf ClearStatus
        AddHandler ctlShortCodeReturn.UpdateStatus, AddressOf UpdateStatus
        AddHandler ctlShortCodeReturn.ClearStatus, AddressOf ClearStatus

        ' The inner tab controls are wired too, so switching between the web, file and short-code
        ' pages of an operation reloads that page's control.
        AddHandler tbcActivate.Selected, AddressOf TabSelectionChanged
        AddHandler tbcRepair.Selected, AddressOf TabSelectionChanged
        AddHandler tbcReturn.Selected, AddressOf TabSelectionChanged
        AddHandler tbcTab.Selected, AddressOf TabSelectionChanged

        AddHandler HelpButtonClicked, AddressOf FormFlexnetLicenseActivation_HelpButtonClicked

        ' At most one of these checks matches. A value outside the enum leaves the designer's
        ' default page selected.
        If TabMode = FormFlexnetLicenseActivation.TabMode.Status Then tbcTab.SelectedTab = tbpStatus
        If TabMode = FormFlexnetLicenseActivation.TabMode.ActivateLicense Then tbcTab.SelectedTab = tbpActivate
        If TabMode = FormFlexnetLicenseActivation.TabMode.RepairLicense Then tbcTab.SelectedTab = tbpRepair
        If TabMode = FormFlexnetLicenseActivation.TabMode.ReturnLicense Then tbcTab.SelectedTab = tbpReturn

        ' Called directly because setting SelectedTab raises no Selected event when that page is
        ' already selected, as with the designer default. Without this call, the first visible
        ' page would stay empty.
        TabSelectionChanged(tbcTab, New TabControlEventArgs(tbcTab.SelectedTab, 0, TabControlAction.Selected))

    End Sub

    ''' <summary>
    ''' Appends with no separator, so callers must supply their own line breaks. Refresh repaints
    ''' the box at once. Moving the caret to the end makes ScrollToCaret show the newest text.
    ''' </summary>
    Private Sub UpdateStatus(ByVal Message As String)
        Try
            txtStatus.Text += Message
            txtStatus.Refresh()
            txtStatus.SelectionStart = txtStatus.TextLength + 1
            txtStatus.ScrollToCaret()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub ClearStatus()
        txtStatus.Text = ""
        txtStatus.Refresh()
    End Sub

    ''' <summary>
    ''' An outer page and each of its inner pages lead to the same loader, which checks the inner
    ''' tab control's current page. For example, choosing the Return outer page while its Web inner
    ''' page is selected runs LoadReturnData, which loads ctlWebReturn. Deselect events are ignored.
    ''' </summary>
    Private Sub TabSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs)
        If e.Action = TabControlAction.Selected Then
            If e.TabPage Is tbpStatus Then
                ctlStatus.LoadData(TrustedStorageMode.User)
            ElseIf e.TabPage Is tbpActivate Then
                LoadActivateData()
            ElseIf e.TabPage Is tbpActivateFile Then
                LoadActivateData()
            ElseIf e.TabPage Is tbpActivateShortCode Then
                LoadActivateData()
            ElseIf e.TabPage Is tbpActivateWeb Then
                LoadActivateData()
            ElseIf e.TabPage Is tbpReturn Then
                LoadReturnData()
            ElseIf e.TabPage Is tbpReturnFile Then
                LoadReturnData()
            ElseIf e.TabPage Is tbpReturnWeb Then
                LoadReturnData()
            ElseIf e.TabPage Is tbpReturnShortCode Then
                LoadReturnData()
            ElseIf e.TabPage Is tbpRepair Then
                LoadRepairData()
            ElseIf e.TabPage Is tbpRepairWeb Then
                LoadRepairData()
            ElseIf e.TabPage Is tbpRepairFile Then
                LoadRepairData()
            ElseIf e.TabPage Is tbpRepairShortCode Then
                LoadRepairData()
            End If
        End If
    End Sub

    Private Sub LoadActivateData()
        If tbcActivate.SelectedTab Is tbpActivateFile Then
            ctlFileActivate.LoadData(TrustedStorageMode.User)
        ElseIf tbcActivate.SelectedTab Is tbpActivateWeb Then
            ctlWebActivate.LoadData(TrustedStorageMode.User)
        ElseIf tbcActivate.SelectedTab Is tbpActivateShortCode Then
            ctlShortCodeActivate.LoadData(TrustedStorageMode.User)
        End If
    End Sub

    Private Sub LoadReturnData()
        If tbcReturn.SelectedTab Is tbpReturnFile Then
            ctlFileReturn.LoadData(TrustedStorageMode.User)
        ElseIf tbcReturn.SelectedTab Is tbpReturnWeb Then
            ctlWebReturn.LoadData(TrustedStorageMode.User)
        ElseIf tbcReturn.SelectedTab Is tbpReturnShortCode Then
            ' The short-code controls take an extra flag, False here for return and True in
            ' LoadRepairData for repair.
            ctlShortCodeReturn.LoadData(False, TrustedStorageMode.User)
        End If
    End Sub

    Private Sub LoadRepairData()
        If tbcRepair.SelectedTab Is tbpRepairFile Then
            ctlFileRepair.LoadData(TrustedStorageMode.User)
        ElseIf tbcRepair.SelectedTab Is tbpRepairWeb Then
            ctlWebRepair.LoadData(TrustedStorageMode.User)
        ElseIf tbcRepair.SelectedTab Is tbpRepairShortCode Then
            ctlShortCodeRepair.LoadData(True, TrustedStorageMode.User)
        End If
    End Sub

    ''' <summary>
    ''' Cancelling stops the form from entering its usual help-cursor mode. The help event is then
    ''' raised by hand, so the button and other help requests share one path.
    ''' </summary>
    Private Sub FormFlexnetLicenseActivation_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim ctlEvent As New HelpEventArgs(New Point(0, 0))
            e.Cancel = True
            OnHelpRequested(ctlEvent)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Marking the event as handled ends its processing here. Any failure is shown in a dialog
    ''' instead of being passed on.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            Service.ShowHelp(Me, "Hazop", "getting_started/licensing/GS_L_License_Server_Activation.htm")
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
