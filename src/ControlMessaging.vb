Public Class ControlMessaging
    Inherits ControlBase
#Region "Enums"
    ''' <summary>
    ''' These values serve as item indexes, item keys and image indexes, so they must stay 0, 1, 2
    ''' in the order the items are added.
    ''' </summary>
    Private Enum MessagingSection As Integer
        Setup = 0
        Actions = 1
        Reports = 2
    End Enum
#End Region
#Region "Constructor Methods"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)
        'subscribe to olbControl Events
        AddHandler olbControl.BeforeSelect, AddressOf OlbControl_BeforeSelect
        AddHandler olbControl.AfterSelect, AddressOf OlbControl_AfterSelect
    End Sub
#End Region
#Region "Public Methods"
    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop)
        MyBase.LoadData(HazopData)

        'populate the olbControl which will auto select item 1
        Me.PopulateGroups()
    End Sub
    ''' <summary>
    ''' Always succeeds because each hosted page saves its own settings.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean
        'do not save any data here, the sub controls save their own data
        Return True
    End Function
#End Region
#Region "Private Methods"
    Private Sub PopulateGroups()
        Me.olbControl.ImageList = Me.imgImages
        ' Clearing first lets repeated LoadData calls rebuild exactly three items, so the enum
        ' values remain valid indexes.
        olbControl.Items.Clear()
        'Group 1 add Setup Messaging
        Me.olbControl.Items.Add(New OutlookBarItem())
        'Group 2 add Action Notifications
        Me.olbControl.Items.Add(New OutlookBarItem())
        'Group 3 add Report Notifications
        Me.olbControl.Items.Add(New OutlookBarItem())

        ' Image indexes follow the key order set on imgImages: setup, action, report.
        Me.olbControl.Items(MessagingSection.Setup).ImageIndex = 0
        Me.olbControl.Items(MessagingSection.Setup).Key = MessagingSection.Setup
        Me.olbControl.Items(MessagingSection.Setup).Text = Translation.TranslateText("Setup Messaging")
        Me.olbControl.Items(MessagingSection.Actions).ImageIndex = 1
        Me.olbControl.Items(MessagingSection.Actions).Key = MessagingSection.Actions
        Me.olbControl.Items(MessagingSection.Actions).Text = Translation.TranslateText("Action Notifications")
        Me.olbControl.Items(MessagingSection.Reports).ImageIndex = 2
        Me.olbControl.Items(MessagingSection.Reports).Key = MessagingSection.Reports
        Me.olbControl.Items(MessagingSection.Reports).Text = Translation.TranslateText("Report Notifications")
    End Sub
#Region "private OutlookBar"
    Private Sub OlbControl_BeforeSelect(ByVal sender As Object, ByVal e As ControlOutlookBar.OutlookBarEventArgs)
        Try
            ' Validation failure cancels the switch and keeps the current page shown. An exception
            ' leaves Cancel unset, so the switch still happens after the error dialog.
            If Not Me.CommitChanges() Then
                'set the cancel property to bubble the cancel up so the new item is not selected
                e.Cancel = True
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub OlbControl_AfterSelect(ByVal sender As Object, ByVal e As ControlOutlookBar.OutlookBarEventArgs)
        Try
            'groups
            Me.LoadSubControl(CType(e.Item.Key, MessagingSection))
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
#End Region
    Private Sub LoadSubControl(ByVal eControl As MessagingSection)
        ' The panel stays hidden until the new page has been given the hazop data and messaging
        ' settings.
        Me.pnlControls.Visible = False
        'figure out which menu node was selected and which corresponding control should be loaded
        Dim myControl As ISettingsPage
        If eControl = MessagingSection.Setup Then
            'load the sub control into the panel
            myControl = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlSetupMessaging", Project.OperationModeOptions.Project, False, False), ISettingsPage)
        ElseIf eControl = MessagingSection.Actions Then
            'load the sub control into the panel
            myControl = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlMessagingActions", Project.OperationModeOptions.Project, False, False), ISettingsPage)
        ElseIf eControl = MessagingSection.Reports Then
            'load the sub control into the panel
            myControl = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlMessagingReports", Project.OperationModeOptions.Project, False, False), ISettingsPage)
        End If

        'controls
        myControl.Initialize(Me.HazopData, AppUserSettings.InstanceSettings.MessagingSettings)

        Me.pnlControls.Visible = True
    End Sub
    Private Function CommitChanges() As Boolean
        Dim mySubControl As ISettingsPage
        'first call the commit function on the currently loaded control (if any)
        If Me.pnlControls.Controls.Count > 0 Then
            mySubControl = CType(Me.pnlControls.Controls.Item(0), ISettingsPage) 'pnlControls should only have 1 control occupying at a time
            Return mySubControl.Validate(True)
        End If
        Return True
    End Function
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            ' Help goes only to the hosted page at index 0; with no page loaded the request is
            ' ignored.
            If Me.pnlControls.Controls.Count > 0 Then
                Dim mySubControl As ISettingsPage
                mySubControl = CType(Me.pnlControls.Controls.Item(0), ISettingsPage)
                mySubControl.ShowHelp(hevent)
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
#End Region

End Class
