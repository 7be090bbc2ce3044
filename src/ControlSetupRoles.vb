''' <summary>
''' Wraps a detail control for setup roles, passing only the Hazop data to ctlDetail on load and
''' returning its save result. A help-link click raises a help request that opens the roles help
''' page outside wizard mode. Any exception is shown in a dialog.
''' </summary>
Public Class ControlSetupRoles
    Inherits Calbezo.Hazop.ControlBase

    Public Sub New()
        InitializeComponent()

        AddHandler HelpLink.Click, AddressOf OnHelpClick
    End Sub

    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop)
        ctlDetail.LoadData(HazopData)
    End Sub

    Public Overrides Function SaveData() As Boolean

        Return ctlDetail.SaveData

    End Function


    Private Sub OnHelpClick(sender As Object, e As EventArgs)
        Try
            RaiseHelpRequested()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Try
            ' In wizard mode no page opens and Handled is left unchanged.
            If Not WizardMode Then
                Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup_Roles.htm")

                ' Marks the request as dealt with once the page is shown.
                hevent.Handled = True
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
