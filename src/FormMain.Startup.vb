' Builds the main window and routes the File menu and toolbar commands. The constructor shows a
' splash form first. It then loads the language file and settings, creates the shared state
' objects (project, report database, report catalog, clipboard, autocomplete, enterprise cache)
' and wires every menu, toolbar, timer and form event. Its Finally block always calls
' CompleteStartup, so the splash closes even when startup throws. CompleteStartup and
' FormMain_UpdateSplashStatus share IsReady and SplashForm, which stop status messages once
' startup is done. HandleFileCommand picks its action by comparing the sender with each item. Most
' branches first call SaveCurrentControl and _currentProject.Save, and change ActiveHazop only
' when both succeed.
Imports System.IO
Imports Calbezo.Reporting
Imports ProjectLibraryClient
Imports Microsoft.Exchange.WebServices.Data
Imports Microsoft.Win32
Imports System.Security.Permissions
Imports System.Security.Cryptography

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form
    Implements IPrintParent

    ''' <summary>
    ''' Raised from elsewhere with a status and detail text. The constructor subscribes
    ''' FormMain_UpdateSplashStatus before any other step, so these messages reach the splash form
    ''' only until CompleteStartup runs.
    ''' </summary>
    Public Event UpdateSplashStatus As UpdateSplashStatusEventHandler

    ''' <summary>
    ''' Stays False for the whole constructor. CompleteStartup sets it to True, and after that
    ''' FormMain_UpdateSplashStatus drops incoming messages.
    ''' </summary>
    Private IsReady As Boolean = False
    ''' <summary>
    ''' Created by the field initialiser, which runs before the constructor body, so the constructor
    ''' can show it first. CompleteStartup sets it to Nothing after closing it, and the splash
    ''' handler checks for that.
    ''' </summary>
    Private SplashForm As New FormSplash()

    ''' <summary>
    ''' Reads OperationMode2. The constructor starts it at Project, and the file commands switch it
    ''' through SetOperationMode.
    ''' </summary>
    Friend ReadOnly Property OperationMode() As Project.OperationModeOptions
        Get
            Return Me.OperationMode2
        End Get
    End Property

    Friend ReadOnly Property Clipboard() As Clipboard
        Get
            Return Me.ClipboardItem
        End Get
    End Property

    Friend ReadOnly Property TreeImages() As ImageList
        Get
            Return Me.imgTreeImages
        End Get
    End Property

    Friend ReadOnly Property LargeTreeImages() As ImageList
        Get
            Return Me.imgLargeTreeImages
        End Get
    End Property

    ''' <summary>
    ''' Exposes _currentProject, which the constructor assigns once. The file commands then save,
    ''' open, close and re-create projects through this same instance.
    ''' </summary>
    Friend ReadOnly Property Project() As Project
        Get
            Return Me._currentProject
        End Get
    End Property

    Friend ReadOnly Property EnterpriseProjects() As EnterpriseProjects
        Get
            Return Me.EnterpriseProjectCache
        End Get
    End Property

    ''' <summary>
    ''' Returns ReportCatalog. If its Load throws an ApplicationException during startup, the object
    ''' is still assigned but may be only partly filled.
    ''' </summary>
    Friend ReadOnly Property ReportLists() As Reports.ReportLists
        Get
            Return Me.ReportCatalog
        End Get
    End Property

    ''' <summary>
    ''' The instance returned here is created in the constructor, and Create is then called on it
    ''' with PendingHazop.
    ''' </summary>
    Friend ReadOnly Property Database() As Reports.Database
        Get
            Return Me._reportDatabase
        End Get
    End Property

    Friend ReadOnly Property AutoComplete() As AutoComplete.AutoComplete
        Get
            Return Me.Completer
        End Get
    End Property

    ''' <summary>
    ''' Each step reports its progress to the splash form before it starts. A later step relies on
    ''' objects made by earlier ones, so keep the order when adding steps.
    ''' </summary>
    Sub New()
        ' Refresh right after Show makes the splash paint now, because the message loop isn't
        ' running yet while the constructor executes.
        SplashForm.Show()
        SplashForm.Refresh()
        ' Attached before anything else, so any status event raised while the components are built
        ' reaches the splash form.
        AddHandler UpdateSplashStatus, AddressOf FormMain_UpdateSplashStatus

        ' The language file is loaded outside the Try and before InitializeComponent, so it is in
        ' place when SetFormLanguage(Me, False) runs on the new controls.
        SplashForm.UpdateStatus("Initialising layout", "")

        ' Force load of language file..
        Call Service.LoadLanguageFile(Globalization.CultureInfo.CurrentCulture)

        ' Any exception not caught by an inner handler jumps from here to ShowExceptionMessage and
        ' skips every remaining setup step. The Finally still closes the splash and refreshes the
        ' menus, so the window can open half-initialised.
        Try
            IsDirty = False
            ' The cache and its CancelProjectCheckout handler must exist before
            ' ConfigureEnterpriseProjects and the later CreateDatabase call, both of which use it.
            Me.EnterpriseProjectCache = New EnterpriseProjects
            AddHandler EnterpriseProjectCache.CancelProjectCheckout, AddressOf OnProjectCancelling
            Me.OperationMode2 = Project.OperationModeOptions.Project
            Me._licenseContext = New LicenseContext
            ' PendingHazop is the object later passed to _reportDatabase.Create.
            Me.PendingHazop = New Data.Hazop
            Me.SavedWindowState = FormWindowState.Normal

            InitializeComponent()
            Service.SetFormLanguage(Me, False)

            ' Placed after InitializeComponent and SetFormLanguage because it works on the menu
            ' items those calls create and translate.
            Call UpdateMenuState()
            Call SetupOutlookBar()

            Me._currentProject = New Project
            Me._reportDatabase = New Reports.Database
            Me._reportDesigner = Nothing

            Me._printControl = Nothing
            Me.ExportControl = Nothing
            Me.IsBusy = False

            ' Initialise the settings.
            SplashForm.UpdateStatus("Loading settings", "")
            ' The key is set before Reload, so the reload reads the values stored under that key.
            ' The toolstrip layout is restored from its own key before Upgrade runs.
            AppUserSettings.Instance.SettingsKey = "HazopUser"
            AppUserSettings.Instance.Reload()
            ToolStripManager.LoadSettings(Me, "HazopToolstrip")
            AppUserSettings.Instance.Upgrade()

            Call ConfigureEnterpriseProjects()

            SplashForm.UpdateStatus("Creating My Documents", "")
            ' An ApplicationException here is shown and startup goes on. Any other exception type
            ' escapes to the outer Catch instead.
            Try
                Call InitializeProjectData()
            Catch ex As ApplicationException
                Call AppUtilities.ShowOwnedMessage(Nothing, ex.Message)
            End Try

            SplashForm.UpdateStatus("Creating report list", "")
            ' Same policy as above: an ApplicationException while building the report list is
            ' reported and startup goes on.
            Try
                Me.ReportCatalog = New Reports.ReportLists
                Me.ReportCatalog.Load()
            Catch ex As ApplicationException
                Call AppUtilities.ShowOwnedMessage(Nothing, ex.Message)
            End Try
            RecordCounter = 0

            Me.ClipboardItem = New Clipboard

            SplashForm.UpdateStatus("Loading autocomplete library", "")
            ' This load has no inner handler, so any failure aborts the rest of the constructor,
            ' including the event wiring below.
            Me.Completer = Calbezo.Hazop.AutoComplete.AutoComplete.Load()

            SplashForm.UpdateStatus("Creating event handlers", "")

            AddHandler Me.SizeChanged, New EventHandler(AddressOf Me.FormMain_SizeChanged)

            ' Every item below shares HandleFileCommand, which tells them apart only by object
            ' identity. A new file command needs both a line here and a matching branch there.
            AddHandler Me.mnuHazopFileNewProject.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileNewProjectFromTemplate.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileNewLibrary.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileOpenProject.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileOpenLibrary.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileOpenTemplate.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileProjectWizard.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileEnterpriseCheckOutProject.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileEnterpriseAdministration.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileEnterpriseCheckinProject.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileEnterpriseOpenLocalProject.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileEnterpriseSaveLocalProject.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileEnterpriseViewProject.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.tbrHazopEnterpriseAdmininstration.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.tbrHazopEnterpriseCheckoutProject.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.tbrHazopEnterpriseCheckinProject.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.tbrHazopEnterpriseOpenLocalProject.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.tbrHazopEnterpriseSaveLocalProject.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileClose.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileSaveAs.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileSave.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileExit.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileSaveAsTemplate.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.mnuHazopFileSaveAsLibrary.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.tbrHazopFileNew.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.tbrHazopFileOpen.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.tbrHazopFileSave.Click, New EventHandler(AddressOf Me.HandleFileCommand)
            AddHandler Me.tbrHazopFilePrint.Click, New EventHandler(AddressOf Me.PrintReport)
            AddHandler Me.mnuHazopFilePrint.Click, New EventHandler(AddressOf Me.PrintReport)
            AddHandler Me.mnuHazopFilePrintPreview.Click, New EventHandler(AddressOf Me.OpenReportPreview)
            AddHandler Me.tbrHazopFilePrintPreview.Click, New EventHandler(AddressOf Me.OpenReportPreview)
            AddHandler Me.mnuHazopFileReportDesigner.Click, New EventHandler(AddressOf Me.OpenReportDesigner)

            AddHandler Me.mnuHazopFileImport.Click, New EventHandler(AddressOf Me.ImportMenuClick)
            AddHandler Me.mnuHazopFileImportV2Project.Click, New EventHandler(AddressOf Me.ImportMenuClick)

            ' On the toolbar buttons, ButtonClick is used so that only the main button part undoes
            ' or redoes. The DropDownOpened handlers below fill the history list instead.
            AddHandler Me.tbrHazopUndo.ButtonClick, New EventHandler(AddressOf Me.UndoRedoClicked)
            AddHandler Me.tbrHazopRedo.ButtonClick, New EventHandler(AddressOf Me.UndoRedoClicked)
            AddHandler Me.mnuHazopEditUndo.Click, New EventHandler(AddressOf Me.UndoRedoClicked)
            AddHandler Me.mnuHazopEditRedo.Click, New EventHandler(AddressOf Me.UndoRedoClicked)

            AddHandler Me.tbrHazopUndo.DropDownOpened, New EventHandler(AddressOf Me.UndoDropDownOpening)
            AddHandler Me.tbrHazopRedo.DropDownOpened, New EventHandler(AddressOf Me.UndoDropDownOpening)

            AddHandler Me.mnuHazopToolsLicenseStatus.Click, New EventHandler(AddressOf Me.ToolsMenuClicked)
            AddHandler Me.mnuHazopToolsLicenseConfiguration.Click, New EventHandler(AddressOf Me.ToolsMenuClicked)
            AddHandler Me.mnuHazopToolsOptions.Click, New EventHandler(AddressOf Me.ToolsMenuClicked)
            AddHandler Me.mnuHazopToolsResetOptions.Click, New EventHandler(AddressOf Me.ToolsMenuClicked)
            AddHandler Me.mnuHazopToolsSpellingOptions.Click, New EventHandler(AddressOf Me.ToolsMenuClicked)
            AddHandler Me.mnuHazopToolsSpelling.Click, New EventHandler(AddressOf Me.ToolsMenuClicked)

            AddHandler Me.mnuHazopHelpAbout.Click, New EventHandler(AddressOf Me.HelpMenuClicked)
            AddHandler Me.mnuHazopHelpContents.Click, New EventHandler(AddressOf Me.HelpMenuClicked)
            AddHandler Me.mnuHazopHelpIndex.Click, New EventHandler(AddressOf Me.HelpMenuClicked)
            AddHandler Me.mnuHazopHelpSearch.Click, New EventHandler(AddressOf Me.HelpMenuClicked)
            AddHandler Me.tbrHazopHelpContents.Click, New EventHandler(AddressOf Me.HelpMenuClicked)

            AddHandler Me.Disposed, New EventHandler(AddressOf Me.FormMain_Disposed)

            ' Each toolbar button gets its own drop-down holding one undo box. Both boxes raise
            ' SelectUndo into the same UndoPositionRestored handler.
            Dim undoDropDown As New ToolStripDropDown
            Me.tbrHazopUndo.DropDown = undoDropDown
            Dim redoDropDown As New ToolStripDropDown
            Me.tbrHazopRedo.DropDown = redoDropDown

            Dim undoBox As New ToolStripUndoBoxItem
            undoDropDown.Items.Add(undoBox)
            AddHandler undoBox.SelectUndo, New ToolStripUndoBoxItem.SelectUndoEventHandler(AddressOf Me.UndoPositionRestored)

            Dim redoBox As New ToolStripUndoBoxItem
            redoDropDown.Items.Add(redoBox)
            AddHandler redoBox.SelectUndo, New ToolStripUndoBoxItem.SelectUndoEventHandler(AddressOf Me.UndoPositionRestored)


            AddHandler Me.mnuHazopEditCopy.Click, New EventHandler(AddressOf Me.OnEditCommandClick)
            AddHandler Me.mnuHazopEditCut.Click, New EventHandler(AddressOf Me.OnEditCommandClick)
            AddHandler Me.mnuHazopEditDelete.Click, New EventHandler(AddressOf Me.OnEditCommandClick)
            AddHandler Me.mnuHazopEditPaste.Click, New EventHandler(AddressOf Me.OnEditCommandClick)
            AddHandler Me.mnuHazopEditAdd.Click, New EventHandler(AddressOf Me.OnEditCommandClick)
            AddHandler Me.mnuHazopEditAdd2.Click, New EventHandler(AddressOf Me.OnEditCommandClick)
            AddHandler Me.tbrHazopEditCopy.Click, New EventHandler(AddressOf Me.OnEditCommandClick)
            AddHandler Me.tbrHazopEditCut.Click, New EventHandler(AddressOf Me.OnEditCommandClick)
            AddHandler Me.tbrHazopEditDelete.Click, New EventHandler(AddressOf Me.OnEditCommandClick)
            AddHandler Me.tbrHazopEditPaste.Click, New EventHandler(AddressOf Me.OnEditCommandClick)
            AddHandler Me.mnuHazopEditRecordDown.Click, New EventHandler(AddressOf Me.OnEditCommandClick)
            AddHandler Me.mnuHazopEditRecordUp.Click, New EventHandler(AddressOf Me.OnEditCommandClick)

            ' Each tick of timPasteCut calls OnPasteMenuOpening, so the paste and cut commands are
            ' refreshed on a timer as well as when a menu opens.
            AddHandler Me.timPasteCut.Tick, New EventHandler(AddressOf Me.OnPasteMenuOpening)
            AddHandler Me.olbControl.BeforeSelect, New ControlOutlookBar.BeforeSelectEventHandler(AddressOf Me.OutlookBarSelecting)
            AddHandler Me.olbControl.AfterSelect, New ControlOutlookBar.AfterSelectEventHandler(AddressOf Me.OutlookBarItemSelected)
            AddHandler Me.ctlWinControl.SelectWindow, New Calbezo.Reporting.ControlWindowControl.SelectWindowEventHandler(AddressOf Me.SelectReportWindow)

            AddHandler Me.FormClosed, New FormClosedEventHandler(AddressOf Me.FormMain_FormClosed)
            AddHandler Me.FormClosing, New FormClosingEventHandler(AddressOf Me.FormMain_FormClosing)
            AddHandler Me.Activated, New EventHandler(AddressOf Me.FormMain_Activated)
            ' Load fires only when the form is first shown, which comes after this constructor and
            ' its Finally have finished.
            AddHandler Me.Load, New EventHandler(AddressOf Me.FormMain_Load)

            ' The timers fire only once they are enabled. For example, UpdateStatusText enables
            ' timStatusText each time it sets the status text.
            AddHandler Me.timLicenseModified.Tick, New EventHandler(AddressOf Me.LicenseModificationTick)
            AddHandler Me.timStatusText.Tick, New EventHandler(AddressOf Me.StatusTextTick)
            AddHandler Me.timBackup.Tick, New EventHandler(AddressOf Me.AutoSaveTick)
            AddHandler Me.timLicenseServerDisconnect.Tick, New EventHandler(AddressOf Me.LicenseServerCheck)
            AddHandler Me.wrkDatabase.DoWork, AddressOf Me.BackgroundWorkDoWork
            SplashForm.UpdateStatus("Updating recent projects", "")
            Me.UpdateRecentProjectsList()
            SplashForm.UpdateStatus("Creating report database", "")
            ' Runs after the report catalog and autocomplete are ready. It fills the report
            ' database from PendingHazop, the empty Hazop created near the start.
            Me._reportDatabase.Create(Me.PendingHazop)

            ' Goes through the EnterpriseProjects property, which returns the same
            ' EnterpriseProjectCache object created at the top of the constructor.
            Me.EnterpriseProjects.ReportingOperations.CreateDatabase()


            ' Set only after the BeforeSelect and AfterSelect handlers are attached above, so any
            ' selection events this raises reach OutlookBarSelecting and OutlookBarItemSelected.
            olbControl.SelectedIndex = 0

            Me.UpdateWindowTitle()

        Catch ex As Exception
            ' Display the error message.

            AppUtilities.ShowExceptionMessage(ex)
        Finally
            ' In the Finally, so the splash always closes and IsReady becomes True, whether
            ' construction succeeded or failed.
            Me.CompleteStartup()
            Me.UpdateMenuState()
        End Try
    End Sub

    ''' <summary>
    ''' Forwards status text to the splash only while startup runs. After CompleteStartup, either
    ''' the Nothing check or IsReady makes this a no-op.
    ''' </summary>
    Private Sub FormMain_UpdateSplashStatus(ByVal sender As Object, ByVal status As String, ByVal detail As String)
        If SplashForm Is Nothing Then
            Exit Sub
        End If
        If Not IsReady Then
            SplashForm.UpdateStatus(status, detail)
        End If
    End Sub

    ''' <summary>
    ''' Marks startup finished, so later status updates are dropped, and closes the splash form.
    ''' </summary>
    Private Sub CompleteStartup()
        IsReady = True
        If SplashForm IsNot Nothing Then
            SplashForm.Close()
            SplashForm = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Reading returns the status bar label text. Setting it also restarts the status-text timer
    ''' and can play a sound.
    ''' </summary>
    Friend Property UpdateStatusText() As String
        Get
            Return stbLabel.Text
        End Get
        Set(ByVal value As String)
            ' Turning the timer off and on again resets its interval, so each new message gets the
            ' full display period before StatusTextTick fires.
            timStatusText.Enabled = False
            stbLabel.Text = value
            timStatusText.Enabled = True

            ' The exclamation sound plays only when the user setting is on and the new text is not
            ' blank. Setting the text to "   " clears the label silently.
            If AppUserSettings.InstanceSettings.PlaySound = True And value.Trim <> "" Then
                My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Exclamation)
            End If
        End Set
    End Property

    ' File menu...
    Private Sub HandleFileCommand(ByVal sender As Object, ByVal e As System.EventArgs)
        ' IsDirty stays True while a file command runs. The Finally resets it to False on every
        ' exit path, including early Returns and caught exceptions.
        IsDirty = True

        Try

            ' Clicked on the new project option...
            If sender Is mnuHazopFileNewProject OrElse sender Is tbrHazopFileNew Then
                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                ' Save the existing project...
                If _currentProject.Save(OperationMode2, ActiveHazop, False) = True Then
                    UpdateRecentProjectsList()
                    CreateNewProject()
                End If


                Exit Sub
                ' Clicked on the project wizard option...
            ElseIf sender Is mnuHazopFileProjectWizard Then
                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return


                ' Save the existing project...
                If _currentProject.Save(OperationMode2, ActiveHazop, False) = True Then
                    UpdateRecentProjectsList()
                    ShowProjectWizard()
                End If

                Exit Sub

                ' Clicked on the new project from template option...
            ElseIf sender Is mnuHazopFileNewProjectFromTemplate Then
                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                ' Save the existing project...
                If _currentProject.Save(OperationMode2, ActiveHazop, False) = True Then
                    ' SelectFile fills templateFile through its second argument and returns True
                    ' only when a file was chosen.
                    Dim templateFile As String = ""

                    'Get the name of the file..
                    If Hazop.Project.SelectFile(Project.OperationModeOptions.Template, templateFile) = True Then
                        ' Display the create form...
                        Using templateForm As FormSelectTemplateData = New FormSelectTemplateData(Me, templateFile)

                            ' Returning here disposes the template form through Using, leaves the
                            ' current project unchanged, and still runs the outer Finally.
                            If templateForm.ShowDialog() <> DialogResult.OK Then Return

                            ' The project is replaced with the template's data. The back-reference
                            ' to this form is set, and the project is marked Modified so it counts
                            ' as unsaved until the user saves it.
                            Me.ActiveHazop = Nothing
                            Me.ActiveHazop = templateForm.Data
                            Me.ActiveHazop._formMain = Me
                            Me.ActiveHazop.Modified = True
                            Me._currentProject.CreateFromTemplate()
                            Me.SetOperationMode(Project.OperationModeOptions.Project)
                            Exit Sub
                        End Using
                    End If
                End If
                Exit Sub
            End If

            ' Clicked on the new library option...
            If sender Is mnuHazopFileNewLibrary Then
                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                ' Save the existing project...
                If _currentProject.Save(OperationMode2, ActiveHazop, False) = True Then

                    ' Display the create form...
                    Me.ActiveHazop = Me._currentProject.Create(Me, Project.OperationModeOptions.Library)

                    Me.SetOperationMode(Project.OperationModeOptions.Library)
                    Exit Sub

                End If
                Exit Sub

            ElseIf sender Is mnuHazopFileClose Then

                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                ' Save the existing project...
                If _currentProject.Save(OperationMode2, ActiveHazop, False) = True Then

                    ' Only projects whose _project is Nothing are added to the recent list by file
                    ' name. The open-library branch sets _project to Nothing, so libraries count
                    ' here.
                    If ActiveHazop._project Is Nothing Then
                        AppUserSettings.InstanceSettings.AddRecentProject(_currentProject.Filename)
                        UpdateRecentProjectsList()
                    End If
                    Me._currentProject.Close()
                    Me.ActiveHazop = Nothing
                    Me.pnlControls.Controls.Clear()
                    Me.UpdateWindowTitle()
                    Me.UpdateMenuState()
                    Call ShowOutlookBar()

                End If
                Exit Sub


            ElseIf sender Is mnuHazopFileExit Then
                ' Closing the form goes through the FormClosing and FormClosed handlers wired in
                ' the constructor. This branch does no save step of its own.
                Me.Close()
                Exit Sub

            ElseIf sender Is mnuHazopFileSaveAs Then
                If Not SaveCurrentControl() Then Return

                ' The current project is saved first only when _project is set. Otherwise the flow
                ' goes straight to the Save As dialog.
                If ActiveHazop._project IsNot Nothing AndAlso _currentProject.Save(OperationMode2, ActiveHazop, False) = False Then Return

                If _currentProject.SaveAs(OperationMode2, ActiveHazop) = True Then
                    Me.UpdateWindowTitle()
                    Me.UpdateMenuState()

                    AppUserSettings.InstanceSettings.AddRecentProject(_currentProject.Filename)
                    UpdateRecentProjectsList()
                End If
                Exit Sub

            ElseIf sender Is mnuHazopFileSave OrElse sender Is tbrHazopFileSave Then
                If Not SaveCurrentControl() Then Return

                ' Unlike the other branches, Save is called here with True as its third argument.
                ' The window title and menus refresh only when it returns True.
                If _currentProject.Save(OperationMode2, ActiveHazop, True) = True Then
                    UpdateWindowTitle()
                    UpdateMenuState()

                    If ActiveHazop._project Is Nothing Then
                        AppUserSettings.InstanceSettings.AddRecentProject(_currentProject.Filename)
                        UpdateRecentProjectsList()
                    End If
                End If
                Exit Sub

            ElseIf sender Is mnuHazopFileSaveAsTemplate Then

                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                If ActiveHazop._project IsNot Nothing AndAlso _currentProject.Save(OperationMode2, ActiveHazop, False) = False Then Return

                ' Save as a template...
                If _currentProject.SaveAs(Project.OperationModeOptions.Template, ActiveHazop) = True Then
                    Me.SetOperationMode(Project.OperationModeOptions.Template)
                    AppUserSettings.InstanceSettings.AddRecentProject(_currentProject.Filename)
                    UpdateRecentProjectsList()
                End If

                Exit Sub

            ElseIf sender Is mnuHazopFileSaveAsLibrary Then

                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                If ActiveHazop._project IsNot Nothing AndAlso _currentProject.Save(OperationMode2, ActiveHazop, False) = False Then Return

                ' Save as a library...
                If _currentProject.SaveAs(Project.OperationModeOptions.Library, ActiveHazop) = True Then
                    Me.SetOperationMode(Project.OperationModeOptions.Library)
                    AppUserSettings.InstanceSettings.AddRecentProject(_currentProject.Filename)
                    UpdateRecentProjectsList()
                End If
                Exit Sub

            ElseIf sender Is mnuHazopFileOpenProject OrElse sender Is tbrHazopFileOpen Then
                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                ' Save the existing project...
                If _currentProject.Save(OperationMode2, ActiveHazop, False) = True Then
                    'Get the name of the file..
                    Dim openedHazop As Calbezo.Hazop.Data.Hazop = Me._currentProject.OpenStandardProject(Me, Project.OperationModeOptions.Project)

                    If openedHazop IsNot Nothing Then
                        ActiveHazop = openedHazop
                        Me.InitialiseOpenedProject(Project.OperationModeOptions.Project)
                        Exit Sub
                    End If

                End If
                Exit Sub

            ElseIf sender Is mnuHazopFileEnterpriseCheckOutProject OrElse sender Is tbrHazopEnterpriseCheckoutProject Then
                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                ' Open project from enterprise library...
                If _currentProject.Save(OperationMode2, ActiveHazop, False) = True Then

                    ' The form's window handle is passed to the enterprise operation. The returned
                    ' project is opened only when the result value is ProjectOpened.
                    Dim projectResult As Operations.ProjectResult = EnterpriseProjectCache.ProjectOperations.CheckoutProject(Me.Handle, False)

                    If projectResult.ResultValue = Operations.ProjectResult.ResultOptions.ProjectOpened Then
                        OpenEnterpriseProject(projectResult.Project)
                    End If

                End If

            ElseIf sender Is mnuHazopFileEnterpriseViewProject Then
                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                ' Open project from enterprise library...
                If _currentProject.Save(OperationMode2, ActiveHazop, False) = True Then

                    ' Viewing uses the same OpenEnterpriseProject path as checkout, but it accepts
                    ' only the ProjectView result value.
                    Dim projectResult As Operations.ProjectResult = EnterpriseProjectCache.ProjectOperations.ViewProject(Me.Handle, False)

                    If projectResult.ResultValue = Operations.ProjectResult.ResultOptions.ProjectView Then
                        OpenEnterpriseProject(projectResult.Project)
                    End If

                End If

            ElseIf sender Is mnuHazopFileEnterpriseCheckinProject OrElse sender Is tbrHazopEnterpriseCheckinProject Then
                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                ' Check-in needs two saves: first the normal save, then the overload that returns
                ' the project as bytes. If the bytes are Nothing, nothing is checked in. After a
                ' successful check-in, the workspace is replaced with a new project.
                If _currentProject.Save(OperationMode2, ActiveHazop, True) Then


                    Dim data As Byte() = _currentProject.Save(ActiveHazop, True)

                    If data IsNot Nothing Then
                        If EnterpriseProjectCache.ProjectOperations.CheckinProject(Me.Handle, ActiveHazop._project, "", data) = True Then

                            Me.CreateNewProject()
                        End If
                    End If

                End If


                ' Open project from enterprise library...
            ElseIf sender Is mnuHazopFileEnterpriseOpenLocalProject OrElse sender Is tbrHazopEnterpriseOpenLocalProject Then

                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                ' Now open the project...
                If _currentProject.Save(OperationMode2, ActiveHazop, False) = True Then

                    ' Open project from enterprise library...
                    Dim projectResult As Operations.ProjectResult = EnterpriseProjectCache.LocalOperations.Open(Me.Handle)

                    ' Only the LocalProjectOpen result opens a project. Any other result leaves
                    ' the current project in place.
                    If projectResult.ResultValue = Operations.ProjectResult.ResultOptions.LocalProjectOpen Then
                        OpenEnterpriseProject(projectResult.Project)
                    End If
                End If

            ElseIf sender Is mnuHazopFileEnterpriseSaveLocalProject OrElse sender Is tbrHazopEnterpriseSaveLocalProject Then
                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                ' Same steps as the Save command, including the check on _project before adding
                ' the file to the recent list.
                If _currentProject.Save(OperationMode2, ActiveHazop, True) = True Then
                    UpdateWindowTitle()
                    UpdateMenuState()

                    If ActiveHazop._project Is Nothing Then
                        AppUserSettings.InstanceSettings.AddRecentProject(_currentProject.Filename)
                        UpdateRecentProjectsList()
                    End If
                End If


            ElseIf sender Is mnuHazopFileEnterpriseAdministration OrElse sender Is tbrHazopEnterpriseAdmininstration Then
                ' Check if the entry is open.
                If Not EnsureEnterpriseSetup() Then Return

                EnterpriseProjectCache.ProjectOperations.Administration(Me.Handle)

            ElseIf sender Is mnuHazopFileOpenLibrary Then
                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                ' Save the existing project...
                If _currentProject.Save(OperationMode2, ActiveHazop, False) = True Then
                    'Get the name of the file..
                    Dim libraryHazop As Calbezo.Hazop.Data.Hazop = Me._currentProject.OpenStandardProject(Me, Project.OperationModeOptions.Library)

                    If libraryHazop IsNot Nothing Then
                        Me.ActiveHazop = libraryHazop
                        ' The opened library's _project is cleared, so the Close, Save and Save As
                        ' branches treat it as a local file.
                        ActiveHazop._project = Nothing
                        Me.InitialiseOpenedProject(Project.OperationModeOptions.Library)
                        Exit Sub
                    End If

                End If
                Exit Sub

            ElseIf sender Is mnuHazopFileOpenTemplate Then
                ' Check if the entry is open.
                If Not SaveCurrentControl() Then Return

                ' Save the existing project...
                If _currentProject.Save(OperationMode2, ActiveHazop, False) = True Then
                    'Get the name of the file..
                    Dim templateHazop As Calbezo.Hazop.Data.Hazop = Me._currentProject.OpenStandardProject(Me, Project.OperationModeOptions.Template)

                    If templateHazop IsNot Nothing Then
                        Me.ActiveHazop = templateHazop
                        Me.InitialiseOpenedProject(Project.OperationModeOptions.Template)
                        Exit Sub
                    End If
                End If
                Exit Sub
            End If

            ' Enterprise branches that don't Exit Sub also reach this loop, but their sender never
            ' matches a recent item. AndAlso means SaveCurrentControl and Save run only for the
            ' clicked item. For example, clicking the third entry skips indexes 0 and 1 on the
            ' identity test alone. If the save fails for the clicked item, nothing later matches
            ' and nothing opens.
            For itemIndex As Integer = 0 To mnuHazopFileRecentProjects.DropDownItems.Count - 1
                If sender Is mnuHazopFileRecentProjects.DropDownItems(itemIndex) AndAlso SaveCurrentControl() AndAlso _currentProject.Save(OperationMode2, ActiveHazop, False) = True Then
                    ' Each recent item's Tag holds the full file path that the item stands for.
                    Dim recentFileName As String = CType(mnuHazopFileRecentProjects.DropDownItems(itemIndex).Tag, String)
                    Dim recentFile As System.IO.FileInfo = New FileInfo(recentFileName)
                    If recentFile.Exists Then
                        ' The mode is read from the file itself, so a recent library or template
                        ' opens in its own mode rather than the current one.
                        Dim recentMode As Project.OperationModeOptions = Project.GetOperationModeFromFile(recentFileName)
                        ActiveHazop = Me._currentProject.OpenStandardProject(Me, recentFileName, recentMode)
                        Me.InitialiseOpenedProject(recentMode)
                    Else
                        ' The entry is removed from the menu only if the user confirms. Exit For
                        ' then stops the loop, whose upper bound was fixed before the collection
                        ' shrank.
                        If AppUtilities.ConfirmRemoveRecent(Me, recentFileName) Then
                            Me.mnuHazopFileRecentProjects.DropDownItems.Remove(mnuHazopFileRecentProjects.DropDownItems(itemIndex))
                        End If
                    End If
                    Exit For
                End If
            Next

        Catch ex As ApplicationException
            Call AppUtilities.ShowMessage(ex.Message)
            Return
        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)
            Return
        Finally
            IsDirty = False
        End Try

    End Sub


End Class
