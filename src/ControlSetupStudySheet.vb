''' <summary>
''' Wizard page around the study sheet editor: a title, a help link and the detail control.
''' </summary>
Public Class ControlSetupStudySheet
    Inherits Calbezo.Hazop.ControlBase

    Public Sub New()
        InitializeComponent()

        Reporting.Service.SetControlsLanguage(Me.Controls, True)
        AddHandler lnkHelp.Click, AddressOf OnHelpClick
    End Sub

    Public Overloads Sub LoadData(ByVal HazopData As Data.Hazop, ByVal Data As Data.SetupStudyGrid)
        ' Loading goes straight to the detail control, which binds and loads the study sheet
        ' setup; this page keeps no data of its own.
        ctlDetail.LoadData(HazopData, Data)
    End Sub

    Public Overrides Function SaveData() As Boolean

        ' Its result is returned unchanged.
        Return ctlDetail.SaveData

    End Function

    Private Sub OnHelpClick(sender As Object, e As EventArgs)
        Try
            ' Raises the control's help request, so the link ends up in OnHelpRequested below.
            RaiseHelpRequested()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Try
            ' In wizard mode the request is left unhandled, so it passes on to the parent
            ' controls.
            If Not WizardMode Then
                Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup_Study_Sheet.htm")

                ' Marking it handled stops the request from going on to the parent controls.
                hevent.Handled = True
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
