Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting.Service


Partial Public Class ControlAnalysisSummary
    Inherits ControlBase

    ''' <summary>
    ''' Raises no request itself; only the Help link and help requests open the page.
    ''' </summary>
    Public Sub New()
        ' Make sure the InitializeComponent() is the first statement of this function
        InitializeComponent()
        AddHandler lnkHelp.Click, AddressOf lnkHelp_Click
    End Sub

    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop)
        'Load data for the detailed control
        ctlDetail.LoadData(HazopData)
    End Sub

    Private Sub lnkHelp_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Redirect the user to the currect page in help for this tab.
            Me.RaiseHelpRequested()

            Return
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            ' The page path is relative to the "Hazop" help and points at this tab's page.
            ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Analysis_Summary_Tab.htm")
            ' Handled stops the request passing to the parent. MyBase is not called, so this
            ' control's HelpRequested subscribers are not notified.
            hevent.Handled = True

            Return
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
End Class
