' A two-tab dialog whose controls both load the same license server when the form is built, with
' the constructor's mode choosing the opening tab. The title-bar help button is routed into the
' form's help request, which opens a fixed help topic; exceptions in either step are shown in a
' dialog.
Imports System.Windows.Forms
Imports Calbezo.Reporting
Imports Calbezo.ServerActivation
Imports Calbezo.ProjectLibraryClient
Imports Calbezo.ProjectlibraryLocalization

Public Class FormFlexnetBorrow


#Region "Class Declarations"

    Public Enum TabMode
        BorrowLicense = 0
        ReturnLicense = 1
    End Enum

#End Region

#Region "Constructors"
    Public Sub New(ByVal LicenseServer As String, ByVal TabMode As TabMode)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call Reporting.Service.SetFormLanguage(Me, False)

        AddHandler Me.HelpButtonClicked, AddressOf FormFlexnetBorrow_HelpButtonClicked

        Call ctlBorrow.LoadData(LicenseServer)
        Call ctlReturn.LoadData(LicenseServer)

        ' Any other mode value, including an undefined one, opens the borrow tab.
        If TabMode = TabMode.ReturnLicense Then
            Me.tbcTab.SelectedTab = Me.tbpReturn
        Else
            Me.tbcTab.SelectedTab = Me.tbpBorrow
        End If

    End Sub
#End Region

#Region "Help"
    Private Sub FormFlexnetBorrow_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim hlp = New HelpEventArgs(New Point(0, 0))
            ' Cancelling skips the default help-cursor mode, so one click opens help directly.
            e.Cancel = True
            OnHelpRequested(hlp)
        Catch ex As Exception
            'Display The Error Message
            Call AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            Call Reporting.Service.ShowHelp(Me, "Hazop", "getting_started/licensing/GS_L_License_Configuration.htm#Borrowing_a_Server_Licence")
            ' Marking it handled stops the request bubbling to parent controls.
            hevent.Handled = True
        Catch ex As Exception
            'Display The Error Message
            Call AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

End Class
