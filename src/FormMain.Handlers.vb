' Event handlers and helpers for the main window, all working on shared form state: ActiveHazop,
' _currentProject, OperationMode2 and _licenseContext. A project arrives through
' ProjectSelectionChanged, which assigns ActiveHazop and then calls SetOperationMode or
' InitialiseOpenedProject to rebuild the outlook bar, title and menu state. Undo, help and tools
' handlers work on that active hazop, and UpdateMenuState recomputes which commands are enabled
' from the project and license features. Timer handlers watch license changes and server
' connectivity, clear status text and write backups. Closing saves the project first, cancels if
' that fails, and then persists settings; FormClosed then deletes report databases and releases
' the license.
Imports System.ComponentModel
Imports System.IO
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting
Imports System.Security.Cryptography
Imports ProjectLibraryClient
Imports ProjectLibraryClient.Operations
Imports Calbezo.Hazop.License
Imports Calbezo.Hazop.AutoComplete

Partial Public Class FormMain
    Inherits Form

    Implements IPrintParent

    ''' <summary>
    ''' Runs before the form closes and can veto it. Open report designer windows are closed first;
    ''' if any refuses, the whole close is cancelled before any project save is tried.
    ''' </summary>
    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            If (Not _reportDesigner Is Nothing) AndAlso Not _reportDesigner.CloseAllReports Then
                e.Cancel = True
                Exit Sub
            End If

            If Not ActiveHazop Is Nothing Then
                Dim saved As Boolean = False
                ' AndAlso means the project is only written if the current editor control accepted
                ' its pending edits. If either step returns False, saved stays False and the close
                ' is cancelled below.
                If (Me.SaveCurrentControl() AndAlso _currentProject.Save(OperationMode2, ActiveHazop, False)) Then
                    saved = True
                    ' The recent-projects list is only updated when the hazop has no _project,
                    ' that is, when it was saved to _currentProject.Filename rather than through
                    ' the _project route used by AutoSaveTick.
                    If (ActiveHazop._project Is Nothing) Then
                        AppUserSettings.InstanceSettings.AddRecentProject(_currentProject.Filename)
                        Me.UpdateRecentProjectsList()
                    End If
                End If
                If Not saved Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' Toolstrip layout, window layout and user settings are only persisted when the close
            ' is going ahead.
            If Not e.Cancel Then
                ToolStripManager.SaveSettings(Me, "HazopToolstrip")
                Me.SaveUserLayout()
                AppUserSettings.Instance.SettingsKey = "HazopUser"
                AppUserSettings.Instance.Save()

                ' The autocomplete data is written only if the libraries directory exists.
                ' Otherwise the user is told where it was expected, and the completer data from
                ' this session is not saved.
                If (Directory.Exists(AppUtilities.GetLibrariesPath())) Then
                    Completer.Save()
                Else
                    AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("The Hazop+ libraries data directory cannot be found at the location") & vbNewLine & vbNewLine & AppUtilities.GetLibrariesPath() & "." & vbNewLine & vbNewLine & Translation.TranslateText("Please ensure that 'Update My Documents content on program startup' is checked in the Options dialog and then run Hazop+ in order to re-create the libraries data directory."))
                End If
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the designer reference once that window has closed, so a later FormClosing does not
    ''' call CloseAllReports on a disposed designer. The sender check ignores close events from any
    ''' other window wired to this handler.
    ''' </summary>
    Private Sub _reportDesigner_FormClosed(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If sender Is _reportDesigner Then
                _reportDesigner = Nothing
                ctlWinControl.UpdateApplicationWindows(Nothing, "Hazop+")
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Answers a request for hazop data with the current ActiveHazop, which is Nothing when no
    ''' project is open.
    ''' </summary>
    Private Sub HazopDataNeeded(ByVal sender As Object, ByVal e As HazopDataNeededEventArgs)
        Try
            e.HazopData = ActiveHazop
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a project picked from the selection dialog. EmptyProject has an empty Case, so
    ''' nothing is changed for it. Wizard and template projects are marked Modified because they
    ''' have never been saved. An opened project takes its filename and gets its mode read from the
    ''' file.
    ''' </summary>
    Private Sub ProjectSelectionChanged(ByVal sender As Object, ByVal e As ProjectSelectionEventArgs)

        Try
            Select Case e.Mode

                Case ProjectSelectionEventArgs.SelectionMode.EmptyProject
                Case ProjectSelectionEventArgs.SelectionMode.ProjectWizard
                    ActiveHazop = Nothing
                    ActiveHazop = e.Data
                    ActiveHazop._formMain = Me
                    ActiveHazop.Modified = True
                    ' Wizard and template results always start in Project mode, never Library
                    ' mode.
                    Me.SetOperationMode(Project.OperationModeOptions.Project)
                Case ProjectSelectionEventArgs.SelectionMode.ProjectTemplate
                    ActiveHazop = Nothing
                    ActiveHazop = e.Data
                    ActiveHazop._formMain = Me
                    ActiveHazop.Modified = True
                    Me.SetOperationMode(Project.OperationModeOptions.Project)
                Case ProjectSelectionEventArgs.SelectionMode.OpenProject
                    ActiveHazop = Nothing
                    ActiveHazop = e.Data
                    ActiveHazop._formMain = Me
                    _currentProject.Filename = e.Filename
                    _currentProject.ProjectOpen = True
                    _currentProject.Untitled = False
                    ' InitialiseOpenedProject clears Modified at its end, so a freshly opened
                    ' project starts unmodified.
                    Me.InitialiseOpenedProject(Project.GetOperationModeFromFile(e.Filename))
            End Select
        Catch ex As ApplicationException
            AppUtilities.ShowMessage(ex.Message)
        Catch ex As IOException
            AppUtilities.ShowMessage(ex.Message)
            AppUserSettings.InstanceSettings.RecentProjects.Remove(e.Filename)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both the toolbar buttons and the menu items, matched by sender. After the undo stack
    ''' moves, the view for the selected outlook bar item is rebuilt so it shows the restored data.
    ''' The item's Key is stored as an OutlookBarMode, which is why it is converted through Integer
    ''' here.
    ''' </summary>
    Private Sub UndoRedoClicked(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If ((sender Is tbrHazopUndo) Or (sender Is mnuHazopEditUndo)) Then
                ActiveHazop._undo.Undo()
            ElseIf (sender Is tbrHazopRedo) Or (sender Is mnuHazopEditRedo) Then
                ActiveHazop._undo.Redo()
            End If
            Me.ShowOutlookBarMode(CType(CType(Me.olbControl.Items.Item(Me.olbControl.SelectedIndex).Key, Integer), OutlookBarMode))
            Me.IsBusy = True

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles picking an entry in the undo drop-down list, jumping straight to that position in
    ''' the undo stack instead of stepping once. The current view is then rebuilt in the same way as
    ''' UndoRedoClicked.
    ''' </summary>
    Private Sub UndoPositionRestored(ByVal sender As Object, ByVal e As UndoEventArgs)
        Try
            ActiveHazop._undo.RestorePosition(e.Position)

            Me.ShowOutlookBarMode(CType(CType(Me.olbControl.Items.Item(Me.olbControl.SelectedIndex).Key, Integer), OutlookBarMode))
            Me.IsBusy = True

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the drop-down list just before it opens. The first drop-down item of each button must
    ''' be a ToolStripUndoBoxItem. True loads the undo entries and False the redo entries; any
    ''' sender other than tbrHazopUndo is treated as the redo button.
    ''' </summary>
    Private Sub UndoDropDownOpening(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim undoBoxItem As ToolStripUndoBoxItem
            If sender Is tbrHazopUndo Then
                undoBoxItem = CType(tbrHazopUndo.DropDown.Items.Item(0), ToolStripUndoBoxItem)
                undoBoxItem.UndoBox.LoadList(ActiveHazop._undo, True)
            Else
                undoBoxItem = CType(tbrHazopRedo.DropDown.Items.Item(0), ToolStripUndoBoxItem)
                undoBoxItem.UndoBox.LoadList(ActiveHazop._undo, False)
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Routes each help command to the "Hazop" help with the matching navigator. The About box is
    ''' shown modally and receives the license context.
    ''' </summary>
    Private Sub HelpMenuClicked(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If sender Is mnuHazopHelpIndex Then
                Service.ShowHelp(Me, "Hazop", HelpNavigator.Index)
            ElseIf sender Is mnuHazopHelpSearch Then
                Service.ShowHelp(Me, "Hazop", HelpNavigator.Find)
            ElseIf sender Is mnuHazopHelpContents Or sender Is tbrHazopHelpContents Then
                Service.ShowHelp(Me, "Hazop", HelpNavigator.TableOfContents)
            ElseIf sender Is mnuHazopHelpAbout Then
                Dim aboutForm As FormAbout = New FormAbout(_licenseContext)
                aboutForm.ShowDialog()
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' IsDirty is held True for the whole handler and reset in the Finally, so it is cleared even
    ''' on an early Return or an exception.
    ''' </summary>
    Private Sub ToolsMenuClicked(ByVal sender As Object, ByVal e As EventArgs)
        Me.IsDirty = True
        Try
            If sender Is mnuHazopToolsOptions Then
                Using optionsForm As FormOptions = New FormOptions(False, Completer)
                    ' Settings are applied only when the options dialog was not cancelled. Undo
                    ' size, backup, enterprise and autocomplete settings are each re-applied, then
                    ' the form is repainted.
                    If (optionsForm.ShowDialog <> DialogResult.Cancel) Then
                        Me.ApplyUndoBufferSize()
                        Me.ApplyBackupSettings()
                        Me.ConfigureEnterpriseProjects()
                        Me.ApplyAutoCompleteSettings()
                        Me.Refresh()
                    End If
                End Using

            ElseIf sender Is mnuHazopToolsResetOptions Then
                Dim result As MsgBoxResult = AppUtilities.ConfirmYesNoOwned(Me, Translation.TranslateText("This will reset all your user settings to their default values. Do you wish to continue?"))
                If result = MsgBoxResult.Yes Then
                    ' Resetting the settings also clears the stored recent projects, so the menu
                    ' list is rebuilt from the reset values.
                    AppUserSettings.Instance.Reset()
                    Me.UpdateRecentProjectsList()
                End If

            ElseIf sender Is mnuHazopToolsLicenseConfiguration Then
                Dim licenseConfigurationForm As New FormLicenseConfiguration(Me._licenseContext)
                licenseConfigurationForm.Owner = Me
                ' LicenseApproved starts the countdown timer in LicenseConfigurationChanged, which
                ' ends in the program exiting. The Return on OK still passes through the outer
                ' Finally.
                AddHandler licenseConfigurationForm.LicenseApproved, AddressOf Me.LicenseConfigurationChanged
                If licenseConfigurationForm.ShowDialog() = DialogResult.OK Then
                    Return
                End If

            ElseIf sender Is mnuHazopToolsLicenseStatus Then
                Try
                    ' The feature flags are captured before the dialog so a downgrade can be
                    ' detected after RefreshLicense.
                    Dim fullLicense As Boolean = Me._licenseContext.Features.Fulllicense
                    Dim enterprise As Boolean = Me._licenseContext.Features.Enterprise

                    Dim formLicenseStatus As New FormFlexnetLicenseStatus(Me._licenseContext)
                    If formLicenseStatus.ShowDialog() = DialogResult.OK Then
                        Me._licenseContext.RefreshLicense()
                        ' In Visual Basic And binds tighter than Or, so this reads (fullLicense
                        ' And Not now full) Or (enterprise And Not now enterprise). For example,
                        ' full True before and False after gives True, and the project is saved
                        ' before the features are lost.
                        If fullLicense And Not Me._licenseContext.Features.Fulllicense Or enterprise And Not Me._licenseContext.Features.Enterprise Then
                            Dim chkIn As String = Translation.TranslateText("You have checked in your license.") & " " & Translation.TranslateText("If you have made any changes you will be prompted to save your project before Hazop+ reverts to demonstration mode.")
                            AppUtilities.ShowOwnedMessage(Me, chkIn)
                            Me._currentProject.Save(Me.OperationMode2, Me.ActiveHazop, False)
                        End If

                    End If
                Finally
                    ' The license is refreshed and menus updated whatever the dialog returned or
                    ' threw, so menu state always matches the current license.
                    Me._licenseContext.RefreshLicense()
                    Me.UpdateMenuState()
                End Try

            ElseIf sender Is mnuHazopToolsSpellingOptions Then
                Spelling.OptionsDlg(Me.Handle)

            ElseIf sender Is mnuHazopToolsSpelling Then
                ' Spell checking goes to the editor currently shown, which must be the first
                ' control in pnlControls and derive from ControlBase.
                Dim contentsControl As ControlBase = CType(Me.pnlControls.Controls.Item(0), ControlBase)
                contentsControl.SpellCheckClick()

            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        Finally
            Me.IsDirty = False
        End Try
    End Sub

    ''' <summary>
    ''' Starts the license-modified countdown only if it is not already running, so repeated
    ''' approvals do not reset RecordCounter and delay the exit.
    ''' </summary>
    Private Sub LicenseConfigurationChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not Me.timLicenseModified.Enabled Then
                Me.timLicenseModified.Enabled = True
                Me.RecordCounter = 0
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' RecordCounter counts timer ticks since LicenseConfigurationChanged started the timer. Tick 4
    ''' shows the warning, and tick 5 refreshes the license, drops the active hazop and exits, so
    ''' exactly one timer interval separates the two.
    ''' </summary>
    Private Sub LicenseModificationTick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.RecordCounter = Me.RecordCounter + 1
            If Me.RecordCounter = 4 Then
                AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("Program will close in 1 minutes because of license modification."))
                Return
            ElseIf Me.RecordCounter >= 5 Then
                Me._licenseContext.RefreshLicense()
                Me.UpdateMenuState()
                Me.ActiveHazop = Nothing
                Application.Exit()
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' One-shot timer. It clears the status bar text and disables itself, so the timer has to be
    ''' re-enabled each time a message should be cleared later.
    ''' </summary>
    Private Sub StatusTextTick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.stbLabel.Text = ""
            Me.timStatusText.Enabled = False

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Periodic backup of the open project. A hazop without _project goes through BackupProject on
    ''' _currentProject. A writable _project is serialised to bytes and written to the local backup
    ''' folder. A read-only _project is not backed up.
    ''' </summary>
    Private Sub AutoSaveTick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If (Not ActiveHazop Is Nothing) Then
                Me.UpdateStatusText = Translation.TranslateText("Backup autosave in progress")

                If ActiveHazop._project Is Nothing Then
                    _currentProject.BackupProject(OperationMode2, ActiveHazop)
                ElseIf Not ActiveHazop._project.IsReadOnly Then
                    Dim projectBytes() As Byte = _currentProject.Save(ActiveHazop, False)
                    EnterpriseProjectCache.LocalOperations.Save(LocalOperations.TargetOptions.BackupFolder, ActiveHazop._project, projectBytes)
                End If
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Remembers the last window state that was not Minimized, so a restore can return to Normal or
    ''' Maximized.
    ''' </summary>
    Private Sub FormMain_SizeChanged(ByVal sender As Object, ByVal e As EventArgs)

        If WindowState <> FormWindowState.Minimized Then
            SavedWindowState = WindowState
        End If

    End Sub

    ''' <summary>
    ''' The Static LoadStep keeps its value between timer ticks and counts consecutive checks that
    ''' return a positive result. The first such result warns the user; results 2 to 10 do nothing;
    ''' the 11th in a row exits. Any result of zero or less resets the count, so the warning can
    ''' appear again after a later loss.
    ''' </summary>
    Private Sub LicenseServerCheck(ByVal sender As Object, ByVal e As EventArgs)

        Static LoadStep As Integer = 0

        Try
            If Me._licenseContext.CheckServerConnection() > 0 Then
                LoadStep = LoadStep + 1
                If LoadStep = 1 Then
                    AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("The connection to the licence server has been lost.") & vbNewLine & vbNewLine & Translation.TranslateText("Please save your project as the program will exit in 10 minutes."))
                    Return
                ElseIf LoadStep > 10 Then
                    Application.Exit()
                    Return
                End If
            Else
                LoadStep = 0
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub BackgroundWorkDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the close was allowed. It removes the report database and the reporting database,
    ''' and releases the license last.
    ''' </summary>
    Private Sub FormMain_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Try
            _reportDatabase.Delete()
            EnterpriseProjects.ReportingOperations.DeleteDatabase()
            Me._licenseContext.ReleaseLicense()

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks switching tabs while the current editor control cannot save its contents, so unsaved
    ''' edits are not left behind.
    ''' </summary>
    Private Sub TabSelecting(ByVal sender As Object, ByVal e As TabControlCancelEventArgs)
        Try
            If Not (Me.SaveCurrentControl()) Then
                e.Cancel = True
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes which file, enterprise and license commands are available. Save needs a full
    ''' license and no _project. Save As, template and library saves need only a full license.
    ''' Check-in needs an enterprise license and a writable _project. Everything is False when no
    ''' project is open.
    ''' </summary>
    Private Sub UpdateMenuState()
        Dim canSaveAs As Boolean = False
        Dim canSave As Boolean = False
        Dim hasProject As Boolean = False
        Dim canCheckIn As Boolean = False

        If Not Me.ActiveHazop Is Nothing Then
            If (Me._licenseContext.Features.Fulllicense And Not (Me.ActiveHazop Is Nothing)) Then
                canSaveAs = True
                If (Me.ActiveHazop._project Is Nothing) Then
                    canSave = True
                End If
            End If
            hasProject = True
            ' And binds tighter than AndAlso, so this is (Enterprise And _project not Nothing)
            ' AndAlso not read-only. IsReadOnly is therefore only read when a _project exists.
            If Me._licenseContext.Features.Enterprise And Not Me.ActiveHazop._project Is Nothing AndAlso (Not Me.ActiveHazop._project.IsReadOnly) Then
                canCheckIn = True
            End If
        End If
        Me.mnuHazopFileSave.Enabled = canSave
        Me.mnuHazopFileSaveAs.Enabled = canSaveAs
        Me.mnuHazopFileSaveAsTemplate.Enabled = canSaveAs
        Me.mnuHazopFileSaveAsLibrary.Enabled = canSaveAs
        Me.mnuHazopFileEnterpriseCheckinProject.Enabled = canCheckIn
        Me.mnuHazopFileEnterpriseSaveLocalProject.Enabled = canCheckIn
        Me.tbrHazopEnterpriseCheckinProject.Enabled = canCheckIn
        Me.tbrHazopEnterpriseSaveLocalProject.Enabled = canCheckIn
        Me.tbrHazopFileSave.Enabled = canSave
        Me.mnuHazopFileClose.Enabled = hasProject
        Me.mnuHazopFilePrint.Enabled = hasProject
        Me.mnuHazopFilePrintPreview.Enabled = hasProject
        Me.mnuHazopFileReportDesigner.Enabled = hasProject
        Me.tbrHazopFilePrint.Enabled = hasProject
        Me.tbrHazopFilePrintPreview.Enabled = hasProject
        Me.mnuHazopFileImport.Enabled = hasProject

        'hide enterprise if not an enterprise license
        Dim enterprise As Boolean = Me._licenseContext.Features.Enterprise
        ' Without an enterprise license the enterprise menu entries are hidden, but the matching
        ' toolbar buttons are only disabled.
        Me.mnuHazopFileEnterpriseAdministration.Visible = enterprise
        Me.sepEnterprise.Visible = enterprise
        Me.mnuHazopFileEnterpriseCheckinProject.Visible = enterprise
        Me.mnuHazopFileEnterpriseCheckOutProject.Visible = enterprise
        Me.mnuHazopFileEnterpriseOpenLocalProject.Visible = enterprise
        Me.mnuHazopFileEnterpriseViewProject.Visible = enterprise
        Me.sepHazopFileEnterpriseAdministration.Visible = enterprise
        Me.mnuHazopFileEnterprise.Visible = enterprise
        Me.tbrHazopEnterpriseAdmininstration.Enabled = enterprise
        Me.tbrHazopEnterpriseCheckoutProject.Enabled = enterprise
        Me.tbrHazopEnterpriseOpenLocalProject.Enabled = enterprise

        ' The license status command is enabled only for the three Flexnet license types. Every
        ' other license type disables it.
        If ((Me._licenseContext.GetLicenseConfig().Type = LicenseConfig.TypeOptions.FlexnetServer Or Me._licenseContext.GetLicenseConfig().Type = LicenseConfig.TypeOptions.FlexnetStandalone) _
            Or Me._licenseContext.GetLicenseConfig().Type = LicenseConfig.TypeOptions.FlexnetServerNoTrustedStorageService) Then
            mnuHazopToolsLicenseStatus.Enabled = True
        Else
            mnuHazopToolsLicenseStatus.Enabled = False
        End If

        Me.UpdateUndoRedoState()
        Me.UpdateEditMenuState()
    End Sub

    ''' <summary>
    ''' Builds the twelve-item project navigation bar. Each item's Key holds the OutlookBarMode that
    ''' the handlers read back, so the view shown depends on Key and not on the item's position.
    ''' Initialise must run after the items are filled in.
    ''' </summary>
    Private Sub SetupOutlookBar()
        Me.olbControl.ImageList = Me.imgImages
        Me.olbControl.Items.Clear()
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Item(0).ImageIndex = 0
        Me.olbControl.Items.Item(0).Key = FormMain.OutlookBarMode.Setup
        Me.olbControl.Items.Item(0).Text = Translation.TranslateText("Setup")
        Me.olbControl.Items.Item(1).ImageIndex = 1
        Me.olbControl.Items.Item(1).Key = FormMain.OutlookBarMode.Messaging
        Me.olbControl.Items.Item(1).Text = Translation.TranslateText("Messaging")
        Me.olbControl.Items.Item(2).ImageIndex = 2
        Me.olbControl.Items.Item(2).Key = FormMain.OutlookBarMode.Summary
        Me.olbControl.Items.Item(2).Text = Translation.TranslateText("Summary")
        Me.olbControl.Items.Item(3).ImageIndex = 3
        Me.olbControl.Items.Item(3).Key = FormMain.OutlookBarMode.Personnel
        Me.olbControl.Items.Item(3).Text = Translation.TranslateText("Personnel")
        Me.olbControl.Items.Item(4).ImageIndex = 4
        Me.olbControl.Items.Item(4).Key = FormMain.OutlookBarMode.Sessions
        Me.olbControl.Items.Item(4).Text = Translation.TranslateText("Sessions")
        Me.olbControl.Items.Item(5).ImageIndex = 5
        Me.olbControl.Items.Item(5).Key = FormMain.OutlookBarMode.Drawings
        Me.olbControl.Items.Item(5).Text = Translation.TranslateText("Drawings")
        Me.olbControl.Items.Item(6).ImageIndex = 6
        Me.olbControl.Items.Item(6).Key = FormMain.OutlookBarMode.Deviations
        Me.olbControl.Items.Item(6).Text = Translation.TranslateText("Deviations")
        Me.olbControl.Items.Item(7).ImageIndex = 7
        Me.olbControl.Items.Item(7).Key = FormMain.OutlookBarMode.Nodes
        Me.olbControl.Items.Item(7).Text = Translation.TranslateText("Nodes")
        Me.olbControl.Items.Item(8).ImageIndex = 8
        Me.olbControl.Items.Item(8).Key = FormMain.OutlookBarMode.RiskRanking
        Me.olbControl.Items.Item(8).Text = Translation.TranslateText("Risk Ranking")
        Me.olbControl.Items.Item(9).ImageIndex = 9
        Me.olbControl.Items.Item(9).Key = FormMain.OutlookBarMode.Study
        Me.olbControl.Items.Item(9).Text = Translation.TranslateText("Study")
        Me.olbControl.Items.Item(10).ImageIndex = 10
        Me.olbControl.Items.Item(10).Key = FormMain.OutlookBarMode.Analysis
        Me.olbControl.Items.Item(10).Text = Translation.TranslateText("Analysis")
        Me.olbControl.Items.Item(11).ImageIndex = 11
        Me.olbControl.Items.Item(11).Key = FormMain.OutlookBarMode.Actions
        Me.olbControl.Items.Item(11).Text = Translation.TranslateText("Actions")
        Me.olbControl.Initialise()
    End Sub

    ''' <summary>
    ''' Builds the six-item bar used in Library mode, which adds Parameters and leaves out the
    ''' project-only views. Positions and image indexes differ from SetupOutlookBar, for example
    ''' Drawings is item 0 with image 4 here but item 5 with image 5 there.
    ''' </summary>
    Private Sub LibraryOutlookBar()
        Me.olbControl.ImageList = Me.imgImages
        Me.olbControl.Items.Clear()
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Add(New OutlookBarItem())
        Me.olbControl.Items.Item(0).ImageIndex = 4
        Me.olbControl.Items.Item(0).Key = FormMain.OutlookBarMode.Drawings
        Me.olbControl.Items.Item(0).Text = Translation.TranslateText("Drawings")
        Me.olbControl.Items.Item(1).ImageIndex = 5
        Me.olbControl.Items.Item(1).Key = FormMain.OutlookBarMode.Deviations
        Me.olbControl.Items.Item(1).Text = Translation.TranslateText("Deviations")
        Me.olbControl.Items.Item(2).ImageIndex = 11
        Me.olbControl.Items.Item(2).Key = FormMain.OutlookBarMode.Parameters
        Me.olbControl.Items.Item(2).Text = Translation.TranslateText("Parameters")
        Me.olbControl.Items.Item(3).ImageIndex = 6
        Me.olbControl.Items.Item(3).Key = FormMain.OutlookBarMode.Nodes
        Me.olbControl.Items.Item(3).Text = Translation.TranslateText("Nodes")
        Me.olbControl.Items.Item(4).ImageIndex = 9
        Me.olbControl.Items.Item(4).Key = FormMain.OutlookBarMode.Analysis
        Me.olbControl.Items.Item(4).Text = Translation.TranslateText("Analysis")
        Me.olbControl.Items.Item(5).ImageIndex = 10
        Me.olbControl.Items.Item(5).Key = FormMain.OutlookBarMode.Actions
        Me.olbControl.Items.Item(5).Text = Translation.TranslateText("Actions")
        Me.olbControl.Initialise()
    End Sub

    ''' <summary>
    ''' Ticks the window menu entry whose Tag is windowForm and unticks every other entry. Items
    ''' that are not ToolStripMenuItem, such as separators, are skipped.
    ''' </summary>
    Private Sub CheckWindowMenuItems(ByVal windowForm As Form, ByVal windowMenu As ToolStripMenuItem)

        For Each obj As Object In windowMenu.DropDownItems
            Dim item As ToolStripItem = CType(obj, ToolStripItem)
            If TypeOf item Is ToolStripMenuItem Then
                Dim menuItem As ToolStripMenuItem = DirectCast(item, ToolStripMenuItem)
                If menuItem.Tag Is windowForm Then
                    menuItem.Checked = True
                Else
                    menuItem.Checked = False
                End If
            End If
        Next

    End Sub

    Private Sub SetOperationMode(ByVal mode As Project.OperationModeOptions)
        ' The mode is stored both on the form and on _currentProject, because saving is passed
        ' OperationMode2 while the project object keeps its own copy.
        Me.OperationMode2 = mode
        Me._currentProject.OperationMode = mode
        If mode <> Project.OperationModeOptions.Library Then
            Me.SetupOutlookBar()
        Else
            Me.LibraryOutlookBar()
        End If
        ' ActiveHazop must already be set before this call, since the undo-controls handler is
        ' attached to it here.
        AddHandler Me.ActiveHazop.UpdateUndoControls, New Data.Hazop.UpdateUndoControlsEventHandler(AddressOf Me.ActiveHazop_UpdateUndoControls)
        Me.ApplyUndoBufferSize()
        Me.UpdateWindowTitle()
        Me.UpdateMenuState()
        ' The previous editor is removed and the first bar item selected before ShowOutlookBar, so
        ' the new project always opens on the first view of the chosen layout.
        Me.pnlControls.Controls.Clear()
        Me.olbControl.SelectedIndex = 0
        Me.ShowOutlookBar()
    End Sub

    ''' <summary>
    ''' Finishes opening a project that ProjectSelectionChanged has already assigned to ActiveHazop.
    ''' Library references are resolved and report custom columns created after the mode is set.
    ''' Clearing Modified last discards any change flagged during these steps.
    ''' </summary>
    Private Sub InitialiseOpenedProject(ByVal mode As Project.OperationModeOptions)
        Me.SetOperationMode(mode)
        Me.ActiveHazop._formMain = Me
        Me.ActiveHazop.Libraries.Resolve()
        If Me.ActiveHazop._project Is Nothing Then
            AppUserSettings.InstanceSettings.AddRecentProject(Me._currentProject.Filename)
            Me.UpdateRecentProjectsList()
        End If
        Me._reportDatabase.CreateCustomColumns(Me.ActiveHazop)
        Me.ActiveHazop.Modified = False
    End Sub

End Class
