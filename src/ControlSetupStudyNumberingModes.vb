' Hosts the ctlDetail control, passing study data to it and returning its save result, and handles
' requests for help. WizardMode must be set before LoadData, because LoadData copies it into
' ctlDetail. Clicking the help link raises the help event, and a help page is shown only when
' WizardMode is off.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting

Public Class ControlSetupStudyNumberingModes

    Private m_WizardMode As Boolean
    Friend Property WizardMode() As Boolean
        Get
            Return Me.m_WizardMode
        End Get
        Set(ByVal value As Boolean)
            Me.m_WizardMode = value
        End Set
    End Property


    Public Sub New()
        Me.WizardMode = False
        ' Cet appel est requis par le concepteur.
        Me.InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        AddHandler Me.lnkHelp.Click, AddressOf Me.lnkHelp_Click

    End Sub

    Public Overloads Sub LoadData(ByVal HazopData As Calbezo.Hazop.Data.Hazop, ByVal Data As SetupStudyGrid)
        ' The flag is copied on each load, so a later WizardMode change reaches ctlDetail only at
        ' the next LoadData call.
        Me.ctlDetail.WizardMode = Me.WizardMode
        Me.ctlDetail.LoadData(HazopData, Data)
    End Sub

    Public Overrides Function SaveData() As Boolean
        Return Me.ctlDetail.SaveData()
    End Function

    Private Sub lnkHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.RaiseHelpRequested()
        Catch ex As System.Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As HelpEventArgs)
        Try
            ' In wizard mode the event is left unhandled, so no help page opens from this control.
            If Not Me.WizardMode Then
                Service.ShowHelp(CType(Me, System.Windows.Forms.Control), "Hazop", "User_interface/data_sheets/UI_DS_Setup_Study_Sheet.htm")
                hevent.Handled = True
                Exit Sub
            End If

        Catch ex As System.Exception
            ' Errors from showing help appear in a dialog instead of propagating to the caller.
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

End Class
