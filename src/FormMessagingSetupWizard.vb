' Runs a step-by-step dialog that edits a private copy of the messaging settings and writes them
' back only when the user finishes. The steps run from type selection to credentials, then to the
' Exchange or SMTP page depending on the provider type, and end on validation. Each step is one
' user control docked alone in pnlPanel. Button_Click moves currentStep only after that control's
' IsComplete returns True, then ShowPanel rebuilds the page and SetVisiblilityOfButtons updates
' the buttons. The Finish button is enabled only after the validation page reports a successful
' email test.
Imports Calbezo.Hazop.Messaging

Public Class FormMessagingSetupWizard

    ''' <summary>
    ''' NoStep matches no page and is what GetCurrentPanel returns for an empty panel, so the first
    ''' ShowPanel call always builds a page.
    ''' </summary>
    Private Enum WizardStep
        TypeSelection
        CredentialsStep
        ExchangeStep
        SmtpStep
        ValidationStep
        NoStep
    End Enum

    ''' <summary>
    ''' The caller's object; only Finish writes to it, so cancelling leaves it untouched.
    ''' </summary>
    Private originalSettings As Messaging.Settings
    ''' <summary>
    ''' Every page is loaded from sections of this copy.
    ''' </summary>
    Private workingSettings As Messaging.Settings
    Private currentStep As WizardStep = WizardStep.TypeSelection
    ''' <summary>
    ''' Gates the Finish button; set from the validation page's ValidateEmail event and cleared when
    ''' the user steps back from that page.
    ''' </summary>
    Private emailValidated As Boolean = False

    ''' <summary>
    ''' The copy is taken before any page exists, so pages only ever see workingSettings. ShowPanel
    ''' must run before SetVisiblilityOfButtons so the first page is on screen when the buttons are
    ''' set for TypeSelection.
    ''' </summary>
    Public Sub New(ByVal settings As Settings)
        Me.originalSettings = settings
        Me.workingSettings = New Settings
        Me.workingSettings.Copy(settings)
        Me.InitializeComponent()
        Reporting.Service.SetFormLanguage(Me, False)
        AddHandler btnNext.Click, New EventHandler(AddressOf Button_Click)
        AddHandler btnPrevious.Click, New EventHandler(AddressOf Button_Click)
        AddHandler btnFinish.Click, New EventHandler(AddressOf Button_Click)
        AddHandler btnCancel.Click, New EventHandler(AddressOf Button_Click)
        AddHandler HelpButtonClicked, New System.ComponentModel.CancelEventHandler(AddressOf FormMessagingSetupWizard_HelpButtonClicked)
        Me.ShowPanel()
        Me.SetVisiblilityOfButtons()
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If sender Is btnNext Then
                ' The docked page must implement IStatusReporter; a failed cast is caught below
                ' and shown as an error dialog. If IsComplete returns False, the step does not
                ' change.
                Dim obj As IStatusReporter = DirectCast(pnlPanel.Controls.Item(0), IStatusReporter)
                If obj.IsComplete() Then
                    If Me.currentStep = WizardStep.TypeSelection Then
                        Me.currentStep = WizardStep.CredentialsStep
                    ElseIf Me.currentStep = WizardStep.CredentialsStep Then
                        ' The branch reads ProviderType from workingSettings. Exchange leads to
                        ' ExchangeStep, and any other value leads to SmtpStep.
                        If Me.workingSettings.General.ProviderType = GeneralProviderSettings.ProviderTypeOptions.Exchange Then
                            Me.currentStep = WizardStep.ExchangeStep
                        Else
                            Me.currentStep = WizardStep.SmtpStep
                        End If
                    ElseIf Me.currentStep = WizardStep.ExchangeStep Or
                            Me.currentStep = WizardStep.SmtpStep Then
                        Me.currentStep = WizardStep.ValidationStep
                    End If
                    Me.ShowPanel()
                    Me.SetVisiblilityOfButtons()
                End If
            ElseIf sender Is btnPrevious Then
                Dim obj As IStatusReporter = DirectCast(pnlPanel.Controls.Item(0), IStatusReporter)
                ' Going back also needs the current page to report complete, so an unfinished page
                ' blocks both directions.
                If obj.IsComplete() Then
                    If Me.currentStep = WizardStep.ValidationStep Then
                        ' Leaving validation drops the earlier result, so a return to that page
                        ' needs a new successful test before Finish is enabled.
                        Me.emailValidated = False
                        If Me.workingSettings.General.ProviderType = GeneralProviderSettings.ProviderTypeOptions.Exchange Then
                            Me.currentStep = WizardStep.ExchangeStep
                        Else
                            Me.currentStep = WizardStep.SmtpStep
                        End If
                    ElseIf Me.currentStep = WizardStep.SmtpStep Or
                            Me.currentStep = WizardStep.ExchangeStep Then
                        Me.currentStep = WizardStep.CredentialsStep
                    ElseIf Me.currentStep = WizardStep.CredentialsStep Then
                        Me.currentStep = WizardStep.TypeSelection
                    End If
                    Me.ShowPanel()
                    Me.SetVisiblilityOfButtons()
                End If
            ElseIf sender Is btnFinish Then
                Me.Finish()
            ElseIf sender Is btnCancel Then
                ' Setting DialogResult closes a modally shown form; workingSettings is then
                ' dropped without being copied back.
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub SMTPSettings_OnValidated(ByVal sender As Object, ByVal e As ValidateEmailEventArgs)
        Try
            ' A failed test disables Finish again, because the flag is overwritten on every event.
            Me.emailValidated = e.Success
            Me.SetVisiblilityOfButtons()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub FormMessagingSetupWizard_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim args As New HelpEventArgs(New Point(0, 0))
            ' Cancelling the title-bar help click stops the default help-cursor mode; the
            ' OnHelpRequested override then opens the topic for the current step.
            e.Cancel = True
            Me.OnHelpRequested(args)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub ShowPanel()

        Dim t As WizardStep = Me.GetCurrentPanel()
        ' The panel is rebuilt only when the docked page's step differs from currentStep.
        If t <> Me.currentStep Then
            ' The controls are copied to an array first because Clear empties the collection, and
            ' each old page must still be disposed afterwards to free its resources.
            Dim oldPages(Me.pnlPanel.Controls.Count - 1) As System.Windows.Forms.Control
            Me.pnlPanel.Controls.CopyTo(oldPages, 0)
            Me.pnlPanel.Controls.Clear()
            For Each oldPage As System.Windows.Forms.Control In oldPages
                oldPage.Dispose()
            Next
            If Me.currentStep = WizardStep.TypeSelection Then
                Dim ui As New ControlMessagingSetupType
                ui.Dock = System.Windows.Forms.DockStyle.Fill
                With ui
                    ' Each page is filled from the matching section of workingSettings, so values
                    ' entered earlier show up again when the user steps back.
                    .Apply(Me.workingSettings.General)
                    pnlPanel.Controls.Add(ui)
                End With
            ElseIf Me.currentStep = WizardStep.SmtpStep Then
                Dim ui As New ControlMessagingSetupSMTP
                ui.Dock = System.Windows.Forms.DockStyle.Fill
                With ui
                    .Apply(Me.workingSettings.General, Me.workingSettings.SMTP)
                    pnlPanel.Controls.Add(ui)
                End With
            ElseIf Me.currentStep = WizardStep.ExchangeStep Then
                Dim ui As New ControlMessagingSetupExchange
                ui.Dock = System.Windows.Forms.DockStyle.Fill
                With ui
                    .LoadSettings(Me.workingSettings.General, Me.workingSettings.Exchange)
                    pnlPanel.Controls.Add(ui)
                End With
            ElseIf Me.currentStep = WizardStep.CredentialsStep Then
                Dim ui As New ControlMessagingSetupCredentials
                ui.Dock = System.Windows.Forms.DockStyle.Fill
                With ui
                    .Apply(Me.workingSettings.Credentials)
                    pnlPanel.Controls.Add(ui)
                End With
            ElseIf Me.currentStep = WizardStep.ValidationStep Then
                Dim ui As New ControlMessagingsSetupFinish
                ui.Dock = System.Windows.Forms.DockStyle.Fill
                With ui
                    .Apply(Me.workingSettings)
                    ' Only the validation page is subscribed to ValidateEmail; its result flows to
                    ' SMTPSettings_OnValidated.
                    AddHandler .ValidateEmail, New EventHandler(Of Messaging.ValidateEmailEventArgs)(AddressOf SMTPSettings_OnValidated)
                    pnlPanel.Controls.Add(ui)
                End With
            End If
        End If
    End Sub

    Private Sub SetVisiblilityOfButtons()
        ' Next is enabled on every step except validation, Previous on every step except type
        ' selection, and Finish only on validation once emailValidated is True.
        If Me.currentStep = WizardStep.TypeSelection Then
            Me.btnNext.Enabled = True
            Me.btnPrevious.Enabled = False
            Me.btnFinish.Enabled = False
        ElseIf Me.currentStep = WizardStep.ExchangeStep Or
                Me.currentStep = WizardStep.SmtpStep Then
            Me.btnNext.Enabled = True
            Me.btnPrevious.Enabled = True
            Me.btnFinish.Enabled = False
        ElseIf Me.currentStep = WizardStep.CredentialsStep Then
            Me.btnNext.Enabled = True
            Me.btnPrevious.Enabled = True
            Me.btnFinish.Enabled = False
        ElseIf Me.currentStep = WizardStep.ValidationStep Then
            Me.btnNext.Enabled = False
            Me.btnPrevious.Enabled = True
            Me.btnFinish.Enabled = Me.emailValidated
        End If
    End Sub

    Private Function GetCurrentPanel() As WizardStep
        ' An empty panel maps to NoStep, which never equals currentStep, so ShowPanel builds a
        ' page.
        If Me.pnlPanel.Controls.Count = 0 Then
            Return WizardStep.NoStep
        ElseIf TypeOf Me.pnlPanel.Controls.Item(0) Is ControlMessagingSetupType Then
            Return WizardStep.TypeSelection
        ElseIf TypeOf Me.pnlPanel.Controls.Item(0) Is ControlMessagingSetupExchange Then
            Return WizardStep.ExchangeStep
        ElseIf TypeOf Me.pnlPanel.Controls.Item(0) Is ControlMessagingSetupSMTP Then
            Return WizardStep.SmtpStep
        ElseIf TypeOf Me.pnlPanel.Controls.Item(0) Is ControlMessagingSetupCredentials Then
            Return WizardStep.CredentialsStep
        End If
        Return Nothing
    End Function

    Private Sub Finish()
        ' The panel and buttons are refreshed before the settings are copied back to the caller's
        ' object.
        Me.ShowPanel()
        Me.SetVisiblilityOfButtons()
        ' Copy pushes all edited sections into the caller's object, and RunSetupWizard is cleared
        ' on that object after the copy.
        Me.originalSettings.Copy(Me.workingSettings)
        Me.originalSettings.RunSetupWizard = False
        ' OK is set before Close so the caller can tell finishing apart from cancelling.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picks a help topic by currentStep, and a step with no listed topic opens nothing. Handled is
    ''' set afterwards so the request is not passed further.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            If Me.currentStep = WizardStep.TypeSelection Then
                Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/Messaging_Setup_wizard/UI_D_EMail_Provider_Type.htm")
            ElseIf Me.currentStep = WizardStep.CredentialsStep Then
                Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/Messaging_Setup_wizard/UI_D_Credentials.htm")
            ElseIf Me.currentStep = WizardStep.ExchangeStep Then
                Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/Messaging_Setup_wizard/UI_D_Exchange_Server.htm")
            ElseIf Me.currentStep = WizardStep.SmtpStep Then
                Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/Messaging_Setup_wizard/UI_D_SMTP_Server.htm")
            ElseIf Me.currentStep = WizardStep.ValidationStep Then
                Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/Messaging_Setup_wizard/UI_D_Validation.htm")
            End If
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class

''' <summary>
''' A page of the messaging setup wizard: IsComplete checks and stores the page's entries, Finish
''' brings the page's controls up to date.
''' </summary>
Public Interface IStatusReporter
    ''' <summary>
    ''' The wizard calls this before every Next or Previous move and changes steps only on True.
    ''' </summary>
    Function IsComplete() As Boolean
    Sub Finish()
End Interface

Public Interface IGeneralSettingsApplier
    ''' <summary>
    ''' The type page's Apply takes this same section of the settings.
    ''' </summary>
    Sub Apply(ByVal settings As Messaging.GeneralProviderSettings)
End Interface

Public Interface ICredentialSettingsApplier
    ''' <summary>
    ''' The credentials page's Apply takes the Credentials section.
    ''' </summary>
    Sub Apply(ByVal settings As Messaging.CredentialSettings)
End Interface

Public Interface ISmtpSettingsApplier
    ''' <summary>
    ''' The SMTP page is given both the general and SMTP sections. SaveSettings reports success as a
    ''' Boolean.
    ''' </summary>
    Sub Apply(ByVal generalSettings As Messaging.GeneralProviderSettings, ByVal settings As Messaging.SMTPProviderSettings)
    Function SaveSettings() As Boolean
End Interface

Public Interface IProviderSettingsPanel
    ''' <summary>
    ''' Takes the general and Exchange sections; the wizard loads the Exchange page through
    ''' LoadSettings with the same two arguments.
    ''' </summary>
    Sub Apply(ByVal generalSettings As Messaging.GeneralProviderSettings, ByVal settings As Messaging.ExchangeProviderSettings)
End Interface

Public Interface ISettingsApplier
    ''' <summary>
    ''' The validation page's Apply takes the whole Settings object rather than one section.
    ''' </summary>
    Sub Apply(ByVal settings As Messaging.Settings)
End Interface
