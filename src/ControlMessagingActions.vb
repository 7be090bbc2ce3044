''' <summary>
''' User controle used to set settings
''' </summary>
''' <remarks></remarks>
Public Class ControlMessagingActions
    Implements ISettingsPage

#Region "Enumerations"
    ''' <summary>
    ''' Values double as step identities; None is only returned by GetCurrentUIType for an empty
    ''' panel, so the first LoadHazopControl call always differs from currentStep and builds a page.
    ''' </summary>
    Private Enum WizardStep
        [Select] = 0
        Delivery = 1
        None = 2
    End Enum
#End Region

#Region "Fields"
    Dim currentStep As WizardStep
    Private currentHazop As Data.Hazop
    Private currentSettings As Messaging.Settings
    ''' <summary>
    ''' One instance is passed to both step pages, so choices made on the Select page are still held
    ''' when the Delivery page loads.
    ''' </summary>
    Private notificationSettings As NotificationSettings
#End Region

#Region "Methods"
    ''' <summary>
    ''' Creates an instance of the <see cref="ControlMessagingActions" />.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Sets the form language.
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

        Me.currentStep = WizardStep.[Select]
        Me.notificationSettings = New NotificationSettings()

        ' All three links share one handler, which branches on which link raised the click.
        AddHandler Me.lnkNext.Click, AddressOf HandleEvent_NextPrevious
        AddHandler Me.lnkPrevious.Click, AddressOf HandleEvent_NextPrevious
        AddHandler Me.lnkHelp.Click, AddressOf HandleEvent_NextPrevious
    End Sub

    ''' <summary>
    ''' Must run before SaveData, HelpRequest or any link click, because those cast
    ''' pnlPanel.Controls(0), which exists only after LoadHazopControl has added a page.
    ''' </summary>
    Friend Sub LoadData(ByVal hazop As Data.Hazop, ByVal settings As Messaging.Settings)
        Me.currentHazop = hazop
        Me.currentSettings = settings

        If Me.currentSettings.RunSetupWizard Then
            NotificationHelper.ShowMessagingSetupReminder(Me)
        End If


        LoadHazopControl()
        Me.SetNextPrevious()
    End Sub

    Private Sub ISettingsPage_Initialize(ByVal hazop As Data.Hazop, ByVal settings As Messaging.Settings) Implements ISettingsPage.Initialize
        Me.LoadData(hazop, settings)
    End Sub


    ''' <summary>
    ''' Writes the data back to the database
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function SaveData(ByVal allowExitOnError As Boolean) As Boolean
        ' Saving and validation go to whichever step page is shown, and that page's ApplyChanges
        ' result is returned unchanged.
        Dim control As IHazopDialog = CType(Me.pnlPanel.Controls(0), IHazopDialog)
        Return control.ApplyChanges(allowExitOnError)
    End Function

    Private Function ISettingsPage_Validate(ByVal allowExitOnError As Boolean) As Boolean Implements ISettingsPage.Validate
        Return Me.SaveData(allowExitOnError)
    End Function
    Friend Sub HelpRequest(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Dim control As IHazopDialog = CType(Me.pnlPanel.Controls(0), IHazopDialog)
        control.ShowHelp(hevent)
    End Sub

    Private Sub ISettingsPage_ShowHelp(ByVal hevent As System.Windows.Forms.HelpEventArgs) Implements ISettingsPage.ShowHelp
        Me.HelpRequest(hevent)
    End Sub

    ''' <summary>
    ''' Handles the next\previous Event
    ''' </summary>
    ''' <param name="sender">data initialized in sender</param>
    ''' <param name="e">initialized data as well</param>
    ''' <remarks></remarks>
    Private Sub HandleEvent_NextPrevious(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (sender Is lnkNext) Then
                Dim hazopDialog As IHazopDialog = CType(Me.pnlPanel.Controls(0), IHazopDialog)
                ' Passing False means a page that fails to apply keeps the user on the current
                ' step; the step changes only after a successful apply.
                If (hazopDialog.ApplyChanges(False)) Then
                    ' On Delivery the step is left as is, so LoadHazopControl finds the same page
                    ' type and rebuilds nothing.
                    If Me.currentStep = WizardStep.[Select] Then
                        Me.currentStep = WizardStep.Delivery
                    End If
                    Me.LoadHazopControl()
                    Me.SetNextPrevious()
                End If
            ElseIf (sender Is lnkPrevious) Then
                Dim hazopDialog As IHazopDialog = CType(Me.pnlPanel.Controls(0), IHazopDialog)
                If (hazopDialog.ApplyChanges(False)) Then
                    If Me.currentStep = WizardStep.Delivery Then
                        Me.currentStep = WizardStep.[Select]
                    End If
                    Me.LoadHazopControl()
                    Me.SetNextPrevious()
                End If
            ElseIf (sender Is lnkHelp) Then
                ' A link click has no mouse position, so the help request carries the point (0,0).
                Dim point As New Point(0, 0)
                Dim helpRequestEventArgs As New HelpEventArgs(point)
                Me.HelpRequest(helpRequestEventArgs)
            End If
        Catch exception As Exception
            ' Failures from any branch, including a step page's ApplyChanges, are shown in a
            ' dialog instead of escaping the click event.
            AppUtilities.ShowExceptionDialog(exception)
        End Try
    End Sub

    ''' <summary>
    '''  Displays the selected Hazop control.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadHazopControl()
        ' Rebuilding happens only when the shown page type differs from currentStep, so returning
        ' to the same step keeps the existing page and its unsaved state.
        If Me.GetCurrentUIType <> Me.currentStep Then
            ' The old page is removed first so that Controls(0) is always the active step page,
            ' which SaveData, HelpRequest and the click handler rely on.
            AppUtilities.ClearControls(Me.pnlPanel.Controls)
            If (Me.currentStep = WizardStep.[Select]) Then
                Dim controlMessagingActionsSelect As New ControlMessagingActionsSelect
                controlMessagingActionsSelect.Dock = DockStyle.Fill
                With controlMessagingActionsSelect
                    ' Data is loaded before the page is added to the panel, so it appears already
                    ' filled.
                    .LoadData(Me.currentHazop, Me.currentSettings, Me.notificationSettings)
                    Me.pnlPanel.Controls.Add(controlMessagingActionsSelect)
                End With
            ElseIf (Me.currentStep = WizardStep.Delivery) Then
                Dim controlMessagingActionsDelivery As New ControlMessagingActionsDelivery
                controlMessagingActionsDelivery.Dock = DockStyle.Fill
                With controlMessagingActionsDelivery
                    .LoadData(Me.currentHazop, Me.currentSettings, Me.notificationSettings)
                    Me.pnlPanel.Controls.Add(controlMessagingActionsDelivery)
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Zets the correct values for next\previous based on the 
    ''' current control that's loaded
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNextPrevious()
        ' Select offers only Next and Delivery offers only Previous, matching the two-step order;
        ' any other value leaves both links as they were.
        If (Me.currentStep = WizardStep.[Select]) Then
            Me.lnkNext.Enabled = True
            Me.lnkPrevious.Enabled = False
        ElseIf (Me.currentStep = WizardStep.Delivery) Then
            Me.lnkNext.Enabled = False
            Me.lnkPrevious.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Gets the currently enabled UI.
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetCurrentUIType() As WizardStep
        ' An empty panel maps to None, which never equals a real step and so forces a load.
        If (Me.pnlPanel.Controls.Count = 0) Then
            Return WizardStep.None
        End If
        If TypeOf (Me.pnlPanel.Controls(0)) Is ControlMessagingActionsSelect Then
            Return WizardStep.[Select]
        End If
        ' A first control of any other type reaches End Function and yields the enum's default
        ' value, Select (0).
        If TypeOf (Me.pnlPanel.Controls(0)) Is ControlMessagingActionsDelivery Then
            Return WizardStep.Delivery
        End If
    End Function

#End Region

End Class
