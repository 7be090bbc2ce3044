Imports Calbezo.Hazop.Data
Imports Calbezo.Hazop.Messaging

Public Class ControlMessagingReports
    Implements ISettingsPage

#Region "Enums"
    Private Enum WizardStep
        [Select] = 0
        Delivery = 1
        ''' <summary>
        ''' Not a real step; marks an empty panel.
        ''' </summary>
        None = 2
    End Enum
#End Region

#Region "Member Variables"
    Private m_wizard As WizardStep
    Private m_hazop As Data.Hazop
    Private m_settings As Messaging.Settings
    ''' <summary>
    ''' One instance is created and handed to both pages, so state set on the Select page carries
    ''' over to the Delivery page.
    ''' </summary>
    Private m_reportNotificationControl As Messaging.ReportNotificationControl
#End Region

#Region "Constructor"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Translates the WinForms
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' Starts in the Select Screen
        m_wizard = WizardStep.[Select]
        m_reportNotificationControl = New Messaging.ReportNotificationControl

        AddHandler lnkNext.Click, AddressOf Me.link_Click
        AddHandler lnkPrevious.Click, AddressOf Me.link_Click
        AddHandler lnkHelp.Click, AddressOf Me.link_Click

    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Refreshes the UI taking the parameters specified
    ''' </summary>
    ''' <param name="hazop">Hazop</param>
    ''' <param name="settings">Messaging settings</param>
    Public Sub LoadData(ByVal hazop As Data.Hazop, _
        ByVal settings As Messaging.Settings) Implements ISettingsPage.Initialize
        m_hazop = hazop
        m_settings = settings

        ' The setup wizard runs before the first page is built, so that page is created after the
        ' wizard has finished.
        If m_settings.RunSetupWizard Then
            ' Update the settings.RunSetupWizard 
            NotificationHelper.ShowMessagingSetupReminder(Me)
        End If

        ' Updates the Screen according to the m_wizard parameter
        SetWizard()

        SetUI()
    End Sub

    ''' <summary>
    '''  Returns whether the control can be closed.
    ''' </summary>
    ''' <param name="allowExitOnError">if set to <c>true</c> allowes to exit regardless of the error status of the wizard.</param>
    ''' <returns>always true</returns>
    Public Function CanClose(ByVal allowExitOnError As Boolean) As Boolean Implements ISettingsPage.Validate
        ' allowExitOnError is ignored.
        Return True
    End Function

    Friend Sub HelpRequest(ByVal hevent As HelpEventArgs)
        ' Needs a page in the panel; before LoadData, Controls(0) throws.
        DirectCast(pnlPanel.Controls(0), IReportNotificationDialog).ShowHelp(hevent)
    End Sub

    Private Sub ShowHelp(ByVal hevent As HelpEventArgs) Implements ISettingsPage.ShowHelp
        HelpRequest(hevent)
    End Sub

    Private Sub link_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If sender Is lnkNext Then
                ' The step changes only if the current page accepts its changes; on False the user
                ' stays on the same page.
                If DirectCast(pnlPanel.Controls(0), IReportNotificationDialog).ApplyChanges(False) Then
                    If m_wizard = WizardStep.[Select] Then
                        ' Moves to the Wizard 2
                        m_wizard = WizardStep.Delivery
                    End If

                    ' Updates the UI
                    SetWizard()
                    SetUI()

                End If

            ElseIf sender Is lnkPrevious Then
                If DirectCast(pnlPanel.Controls(0), IReportNotificationDialog).ApplyChanges(False) Then
                    If m_wizard = WizardStep.Delivery Then
                        ' Moves to the Wizard 1
                        m_wizard = WizardStep.[Select]
                    End If

                    ' Updates the UI
                    SetWizard()
                    SetUI()

                End If

            ElseIf sender Is lnkHelp Then
                ' Shows the Help on that Wizard
                Dim p As New Point(0, 0)
                Dim h As New HelpEventArgs(p)
                HelpRequest(h)

            End If

        Catch ex As Exception
            ' Handles the Exception
            AppUtilities.ShowExceptionDialog(ex)

        End Try
    End Sub

    Private Sub SetWizard()
        ' The page is rebuilt only when the shown type differs from m_wizard. Next on Delivery or
        ' Previous on Select leaves the current page in place.
        If CurrentWizard() <> m_wizard Then
            AppUtilities.ClearControls(pnlPanel.Controls)

            If m_wizard = WizardStep.[Select] Then
                ' Display Wizard 1
                Dim selectWizard As New ControlMessagingReportsSelect
                selectWizard.Dock = DockStyle.Fill
                With selectWizard
                    .Initialize(m_hazop, m_settings, m_reportNotificationControl)
                    pnlPanel.Controls.Add(selectWizard)
                End With

            ElseIf m_wizard = WizardStep.Delivery Then
                ' Display Wizard 2
                Dim specifyDetailWizard As New ControlMessagingReportsDelivery
                specifyDetailWizard.Dock = DockStyle.Fill
                With specifyDetailWizard
                    .LoadData(m_hazop, m_settings, m_reportNotificationControl)
                    pnlPanel.Controls.Add(specifyDetailWizard)
                End With
            End If

        End If
    End Sub

    Private Sub SetUI()
        ' Next is enabled only on Select and Previous only on Delivery.
        If m_wizard = WizardStep.[Select] Then
            lnkNext.Enabled = True
            lnkPrevious.Enabled = False

        ElseIf m_wizard = WizardStep.Delivery Then
            lnkNext.Enabled = False
            lnkPrevious.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Current selection wizard
    ''' </summary>
    ''' <returns>Shows the current displayed wizard</returns>
    Private Function CurrentWizard() As WizardStep
        ' With an empty panel this returns None, which never equals m_wizard, so SetWizard always
        ' builds the first page.
        If pnlPanel.Controls.Count = 0 Then
            Return WizardStep.None
        End If

        ' If the first control is neither page type, the function ends without a Return and yields
        ' the default, WizardStep.Select (0).
        If TypeOf pnlPanel.Controls(0) Is ControlMessagingReportsSelect Then
            Return WizardStep.[Select]

        ElseIf TypeOf pnlPanel.Controls(0) Is ControlMessagingReportsDelivery Then
            Return WizardStep.Delivery

        End If
    End Function

#End Region

End Class
