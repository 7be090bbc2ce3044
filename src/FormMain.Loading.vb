' Keeps the main form's menus, toolbar and window state in step with the active project and the
' control hosted first in pnlControls, and prepares the form's data and services. The edit, add,
' paste and undo handlers read that hosted control or ActiveHazop._undo, then set the matching
' menu and toolbar items together. GetReportTypeOptions turns the current outlook bar mode, and
' for analysis the open tab, into a report list type. Settings in AppUserSettings.InstanceSettings
' are applied to the window bounds, the backup timer, the undo buffer and EnterpriseProjectCache,
' and SaveUserLayout writes the bounds back. The project methods always set ActiveHazop before
' switching the operation mode, because the rest of the form reads it.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting
Imports Calbezo.Hazop.Reports
Imports Calbezo.Hazop.ExportImport
Imports ProjectLibraryClient
Imports ProjectLibraryLocalization
Imports Microsoft.Exchange.WebServices.Data
Imports System.ComponentModel
Imports System.IO.Packaging
Imports System.IO
Imports Calbezo.Hazop.Undo

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form
    Implements IPrintParent

#Region " Class Members "

#End Region ' Class Members

#Region " Methods "

#Region " Form Loading "

    ''' <summary>
    ''' Gets the report list type options.
    ''' </summary>
    Private Function GetReportTypeOptions(ByVal mode As FormMain.OutlookBarMode) As ReportList.TypeOptions

        ' Most modes map straight to one report type; the data modes also depend on whether the
        ' setup uses parameter guide words. For example, Nodes gives NodeParameters when
        ' UseParameterGuideWords is true and NodeDeviations when it is false. Those branches read
        ' ActiveHazop.Setup, so an active Hazop must exist when they are reached.
        Select Case mode

            Case OutlookBarMode.Setup
                Return ReportList.TypeOptions.Setup

            Case OutlookBarMode.Actions
                If ActiveHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                    Return ReportList.TypeOptions.ActionsParameterGuideWords
                Else
                    Return ReportList.TypeOptions.ActionsDeviations
                End If

            Case OutlookBarMode.Deviations
                ' Outside project operation mode the guide-word setting is not read, and
                ' Deviations is always returned.
                If Me.OperationMode = Calbezo.Hazop.Project.OperationModeOptions.Project Then
                    If ActiveHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                        Return ReportList.TypeOptions.ParameterGuideWords
                    Else
                        Return ReportList.TypeOptions.Deviations
                    End If
                Else
                    Return ReportList.TypeOptions.Deviations
                End If

            Case OutlookBarMode.Parameters
                Return ReportList.TypeOptions.ParameterGuideWords

            Case OutlookBarMode.Drawings
                Return ReportList.TypeOptions.Drawings

            Case OutlookBarMode.Nodes
                If ActiveHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                    Return ReportList.TypeOptions.NodeParameters
                Else
                    Return ReportList.TypeOptions.NodeDeviations
                End If

            Case OutlookBarMode.Personnel
                Return ReportList.TypeOptions.Personnel

            Case OutlookBarMode.RiskRanking
                Return ReportList.TypeOptions.RiskRanking

            Case OutlookBarMode.Sessions
                Return ReportList.TypeOptions.Sessions

            Case OutlookBarMode.Setup
                Return ReportList.TypeOptions.Setup

            Case OutlookBarMode.Study
                If ActiveHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                    Return ReportList.TypeOptions.StudyParameterGuideWords
                Else
                    Return ReportList.TypeOptions.StudyDeviations
                End If

            Case OutlookBarMode.Analysis

                ' In Analysis mode the first hosted control is cast to ControlAnalysis, and the
                ' cast throws if it is another type. The report type follows the tab now showing.
                ' When the tab matches none of the five tested here, no Return runs and the
                ' function yields the enumeration's default value.
                Dim analysisControl As ControlAnalysis = CType(pnlControls.Controls(0), ControlAnalysis)
                If analysisControl.CurrentTab = ControlAnalysis.TabType.Summary Then
                    Return ReportList.TypeOptions.AnalysisSummary
                ElseIf analysisControl.CurrentTab = ControlAnalysis.TabType.DeviationDetails Then
                    If ActiveHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                        Return ReportList.TypeOptions.AnalysisDeviationDetailsParameterGuideWords
                    Else
                        Return ReportList.TypeOptions.AnalysisDeviationDetailsDeviations
                    End If
                ElseIf analysisControl.CurrentTab = ControlAnalysis.TabType.Causes Then
                    If ActiveHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                        Return ReportList.TypeOptions.AnalysisCausesParameterGuideWords
                    Else
                        Return ReportList.TypeOptions.AnalysisCausesDeviations
                    End If
                ElseIf analysisControl.CurrentTab = ControlAnalysis.TabType.Consequences Then
                    If ActiveHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                        Return ReportList.TypeOptions.AnalysisConsequencesParameterGuideWords
                    Else
                        Return ReportList.TypeOptions.AnalysisConsequencesDeviations
                    End If
                ElseIf analysisControl.CurrentTab = ControlAnalysis.TabType.Safeguards Then
                    If ActiveHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                        Return ReportList.TypeOptions.AnalysisSafeguardsParameterGuideWords
                    Else
                        Return ReportList.TypeOptions.AnalysisSafeguardsDeviations
                    End If
                End If

            Case OutlookBarMode.Summary
                Return ReportList.TypeOptions.Summary

            Case OutlookBarMode.Messaging
                Return ReportList.TypeOptions.Messaging

        End Select

    End Function

    ''' <summary>
    ''' Reads the values SaveUserLayout stores and then clamps them. A negative X or Y moves the
    ''' window to 0,0. A width below 640 or a height below 480 resets both dimensions, so a stored
    ''' 800 by 300 becomes 640 by 480.
    ''' </summary>
    Private Sub RestoreWindowBounds()
        ' Set the position and size.
        Location = AppUserSettings.InstanceSettings.FormMainLocation
        Size = AppUserSettings.InstanceSettings.FormMainSize
        WindowState = AppUserSettings.InstanceSettings.FormMainWindowState

        ' Check the form is within the visible screen area.
        If Location.X < 0 Or Location.Y < 0 Then
            Me.Location = New Point(0, 0)
        End If

        ' Check the form is not smaller than the minimum size.
        If Size.Width < 640 Or Size.Height < 480 Then
            Me.Size = New Size(640, 480)
        End If

        ' A stored minimised state becomes Normal, so the form never starts minimised.
        If WindowState = FormWindowState.Minimized Then
            WindowState = FormWindowState.Normal
        End If
    End Sub

    ''' <summary>
    ''' Stores the bounds RestoreWindowBounds reads; a maximised or minimised window keeps its
    ''' normal bounds.
    ''' </summary>
    Private Sub SaveUserLayout()
        ' RestoreBounds holds the normal-state bounds while the window is maximised or minimised.
        ' Storing Me.Bounds instead would save the maximised size or the minimised position.
        Dim bounds As Rectangle = If(WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        AppUserSettings.InstanceSettings.FormMainLocation = bounds.Location
        AppUserSettings.InstanceSettings.FormMainSize = bounds.Size
        ' The state itself is still stored, so a maximised window reopens maximised over its saved
        ' normal bounds.
        AppUserSettings.InstanceSettings.FormMainWindowState = WindowState
    End Sub

    ''' <summary>
    ''' Reflects only the Fulllicense flag of the license state held by _licenseContext.
    ''' </summary>
    Friend ReadOnly Property IsLicensed() As Boolean
        Get
            Return _licenseContext.LicenseState.Fulllicense
        End Get
    End Property

    ''' <summary>
    ''' A failure in any step is rethrown as an ApplicationException. Its message gives the My
    ''' Documents path and the original reason, for the caller to show.
    ''' </summary>
    Private Sub InitializeProjectData()
        Try
            Dim copier As New FileCopier
            ' Copy progress from FileCopier is forwarded to the splash screen status through
            ' RaiseSplashStatus.
            AddHandler copier.FileCopyProcess, AddressOf RaiseSplashStatus

            Dim fs As Microsoft.VisualBasic.MyServices.FileSystemProxy = My.Computer.FileSystem

            ' EnsureDirectories gets the same copier, so its copy progress is reported in the same
            ' way.
            EnsureDirectories(copier)

            ' The common dictionaries are copied only when the user lexicon folder is missing or
            ' has no userdic.tlx. When both exist, the copy is skipped.
            Dim copyUserLex As Boolean = True
            Dim userLexFolder As String = Spelling.UserLexPath
            If fs.DirectoryExists(userLexFolder) _
                AndAlso fs.FileExists(fs.CombinePath(userLexFolder, "userdic.tlx")) Then
                copyUserLex = False
            End If
            If copyUserLex Then
                fs.CopyDirectory(AppUtilities.GetCommonUserDictionariesPath(), userLexFolder)
            End If

            fs = Nothing

            ' Cleared only after every step has succeeded. An exception skips this line, so the
            ' first-run flag stays set.
            AppUserSettings.InstanceSettings.IsFirstRun61 = False

        Catch ex As Exception
            Throw New ApplicationException( _
                Translation.TranslateText("The Hazop+ project data directory cannot be created at the location") _
                & vbCrLf & vbCrLf & AppUtilities.GetMyDocumentsPath() & "." _
                & vbCrLf & vbCrLf & Translation.TranslateText("Reason:") _
                & " " & ex.Message _
                & vbCrLf & vbCrLf & Translation.TranslateText("Please re-install and then run Hazop+ in order to re-create the project data directory."))
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the active Hazop reports an undo change. Any failure goes to the exception dialog
    ''' rather than back to the code that raised the event.
    ''' </summary>
    Private Sub ActiveHazop_UpdateUndoControls(ByVal sender As Object, ByVal e As UndoUpdateEventArgs)

        Try
            UpdateUndoRedoState()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The library project is matched by ID against the project attached to the active Hazop. On a
    ''' match, e.Cancel is set, which vetoes the cancellation, and the user is told why. With no
    ''' active Hazop or no attached project nothing is vetoed.
    ''' </summary>
    Private Sub OnProjectCancelling(ByVal sender As Object, ByVal e As ProjectLibraryClient.CancelProjectEventArgs)

        Try
            ' Ensure that no project which is open gets cancelled from the project library
            If ActiveHazop IsNot Nothing AndAlso Not ActiveHazop._project Is Nothing AndAlso e.Project.ID = ActiveHazop._project.ID Then
                e.Cancel = True

                AppUtilities.ShowMessage(Translation.TranslateText("The project checkout for the selected project cannot be cancelled because it is open in Hazop+"))
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Releases the print control when the form is disposed; if it was never created, nothing
    ''' happens.
    ''' </summary>
    Private Sub FormMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If Not _printControl Is Nothing Then
                _printControl.Dispose()
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Undo is allowed when Position is above 0, and redo when Position is below Count - 1. With
    ''' Count 5 and Position 4, undo is enabled and redo disabled. With Position 0, only redo is
    ''' enabled. With no active Hazop both stay disabled.
    ''' </summary>
    Private Sub UpdateUndoRedoState()
        Try
            Dim undoAllowed As Boolean = False
            Dim redoAllowed As Boolean = False

            Dim undo As Undo.Undo

            If Not ActiveHazop Is Nothing Then
                undo = ActiveHazop._undo

                If undo.Position > 0 Then
                    undoAllowed = True
                End If

                If undo.Position < (undo.Count - 1) Then
                    redoAllowed = True
                End If

                undo = Nothing
            End If

            ' The toolbar buttons and menu items get the same values, so both always agree.
            tbrHazopUndo.Enabled = undoAllowed
            tbrHazopRedo.Enabled = redoAllowed
            mnuHazopEditUndo.Enabled = undoAllowed
            mnuHazopEditRedo.Enabled = redoAllowed

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Every item starts disabled and takes its flag from the MenuState the hosted control returns;
    ''' with no hosted control all stay disabled. Paste is not set here; UpdatePasteState sets it.
    ''' </summary>
    Private Sub UpdateEditMenuState()
        Dim copyEnabled As Boolean = False
        Dim cutEnabled As Boolean = False
        Dim deleteEnabled As Boolean = False
        Dim addEnabled As Boolean = False
        Dim add2Enabled As Boolean = False
        Dim recordUpEnabled As Boolean = False
        Dim recordDownEnabled As Boolean = False
        Dim spellingEnabled As Boolean = False

        If pnlControls.Controls.Count > 0 Then
            ' The first control in pnlControls is taken as the active view and must derive from
            ' ControlBase, or the cast throws.
            Dim control As ControlBase = CType(pnlControls.Controls(0), ControlBase)

            Dim menuState As Calbezo.Hazop.MenuState = control.UpdateMenuState
            copyEnabled = menuState.Copy
            cutEnabled = menuState.Cut
            deleteEnabled = menuState.Delete
            addEnabled = menuState.Add
            add2Enabled = menuState.Add2
            recordUpEnabled = menuState.RecordUp
            recordDownEnabled = menuState.RecordDown
            spellingEnabled = menuState.Spelling
        End If

        mnuHazopEditCopy.Enabled = copyEnabled
        tbrHazopEditCopy.Enabled = copyEnabled
        mnuHazopEditCut.Enabled = cutEnabled
        tbrHazopEditCut.Enabled = cutEnabled
        mnuHazopEditDelete.Enabled = deleteEnabled
        tbrHazopEditDelete.Enabled = deleteEnabled
        mnuHazopEditAdd.Enabled = addEnabled
        mnuHazopEditAdd2.Enabled = add2Enabled
        mnuHazopEditRecordUp.Enabled = recordUpEnabled
        mnuHazopEditRecordDown.Enabled = recordDownEnabled
        mnuHazopToolsSpelling.Enabled = spellingEnabled

    End Sub

    ''' <summary>
    ''' A fresh AddMenuState is used when no control is hosted. When both Add and Add2 are false,
    ''' the two items and their separator are hidden. Otherwise the separator shows, and each item
    ''' follows its own flag with the caption the control supplies.
    ''' </summary>
    Private Sub UpdateAddMenuState()
        Dim menuState As Calbezo.Hazop.AddMenuState = New Calbezo.Hazop.AddMenuState

        If pnlControls.Controls.Count > 0 Then
            Dim control As ControlBase = CType(pnlControls.Controls(0), ControlBase)

            ' The default instance is replaced by the state the hosted control returns.
            menuState = Nothing
            menuState = control.UpdateAddMenuState
        End If

        If (menuState.Add = False) And (menuState.Add2 = False) Then
            mnuHazopEditAdd.Visible = False
            mnuHazopEditAdd2.Visible = False
            mnuHazopEditAddSep.Visible = False
        Else
            mnuHazopEditAddSep.Visible = True
            mnuHazopEditAdd.Visible = menuState.Add
            mnuHazopEditAdd2.Visible = menuState.Add2
            mnuHazopEditAdd.Text = menuState.AddText
            mnuHazopEditAdd2.Text = menuState.Add2Text
        End If

    End Sub

#End Region ' Form Loading 

#Region " Event Handlers "

#Region " Menu Events "

    ''' <summary>
    ''' The state is rebuilt each time the menu opens, so it matches whichever control is hosted at
    ''' that moment.
    ''' </summary>
    Private Sub OnEditMenuDropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            UpdateEditMenuState()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub OnAddMenuDropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            UpdateAddMenuState()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region ' Menu Events 

#Region " Outlook Bar Click Event "

    ''' <summary>
    ''' The key of the selected outlook bar item chooses which report menus are built.
    ''' </summary>
    Private Sub OnOutlookBarSelectionChanged(ByVal sender As System.Object, ByVal e As EventArgs)

        ' Clicking straight away on control yields index of -1 which results in error
        ' if -1 is used as an array index.
        Try
            RefreshReportMenus(olbControl.Items(olbControl.SelectedIndex).Key)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

#End Region ' Outlook Bar Click Event 

    ''' <summary>
    ''' One handler serves every edit command from both menu and toolbar, and the sender identifies
    ''' the command. SaveCurrentControl runs first, and when it returns False no command runs. An
    ''' ApplicationException shows only its message, while any other exception goes to the exception
    ''' dialog.
    ''' </summary>
    Private Sub OnEditCommandClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            If Me.SaveCurrentControl Then
                Dim control As ControlBase = CType(pnlControls.Controls(0), ControlBase)

                ' Copy and Cut both call CopyClick and differ only in CopyMode. RecordUpDownClick
                ' takes True for up and False for down.
                If sender Is mnuHazopEditCopy Or sender Is tbrHazopEditCopy Then
                    ' Copy
                    control.CopyClick(Clipboard.CopyMode.Copy)
                ElseIf sender Is mnuHazopEditPaste Or sender Is tbrHazopEditPaste Then
                    ' Paste
                    control.PasteClick()
                ElseIf sender Is mnuHazopEditDelete Or sender Is tbrHazopEditDelete Then
                    ' Delete
                    control.DeleteClick()
                ElseIf sender Is mnuHazopEditCut Or sender Is tbrHazopEditCut Then
                    ' Cut
                    control.CopyClick(Clipboard.CopyMode.Cut)
                ElseIf sender Is mnuHazopEditAdd Then
                    ' Add
                    control.AddClick()
                ElseIf sender Is mnuHazopEditAdd2 Then
                    ' Add 2
                    control.Add2Click()
                ElseIf sender Is mnuHazopEditRecordUp Then
                    ' Record Up
                    control.RecordUpDownClick(True)
                ElseIf sender Is mnuHazopEditRecordDown Then
                    ' Record Down
                    control.RecordUpDownClick(False)
                End If
            End If

        Catch ex As ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' UpdatePasteState already catches and shows its own errors; this outer catch discards
    ''' anything that still escapes.
    ''' </summary>
    Private Sub OnPasteMenuOpening(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            UpdatePasteState()
        Catch
            ' Error is not important
        End Try

    End Sub

    ''' <summary>
    ''' Paste is enabled only when a control is hosted and its PasteEnabled is true, and the menu
    ''' and toolbar get the same value.
    ''' </summary>
    Private Sub UpdatePasteState()

        Try

            Dim pasteEnabled As Boolean = False

            If pnlControls.Controls.Count > 0 Then
                Dim control As ControlBase = CType(pnlControls.Controls(0), ControlBase)
                pasteEnabled = control.PasteEnabled
            End If

            mnuHazopEditPaste.Enabled = pasteEnabled
            tbrHazopEditPaste.Enabled = pasteEnabled

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' An unlimited setting is passed to the undo buffer as -1, otherwise the configured size is
    ''' passed. Without an active Hazop nothing changes.
    ''' </summary>
    Private Sub ApplyUndoBufferSize()

        If Not ActiveHazop Is Nothing Then
            Dim uSettings As Calbezo.Hazop.UserSettings = Calbezo.Hazop.AppUserSettings.InstanceSettings

            If uSettings.UndoBufferUnlimited = True Then
                ActiveHazop._undo.BufferSize = -1
            Else
                ActiveHazop._undo.BufferSize = uSettings.UndoBufferSize
            End If

            uSettings = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Copies the server and differencing settings from user settings into EnterpriseProjectCache.
    ''' When a stored scheme is blank or only spaces, it is inferred from the binding name. A name
    ''' containing "nettcp" in any letter case gives net.tcp and any other name gives http, so
    ''' "NetTcpBinding" yields net.tcp and "BasicHttpBinding" yields http.
    ''' </summary>
    Private Sub ConfigureEnterpriseProjects()

        EnterpriseProjectCache.OpenApplicationExtension = "hazx"
        EnterpriseProjectCache.ServerConfiguration.OverrideConfigFile = True
        EnterpriseProjectCache.DifferencingConfiguration.OverrideConfigFile = True
        EnterpriseProjectCache.BindingName = AppUserSettings.InstanceSettings.EnterpriseBindingName
        EnterpriseProjectCache.DifferencingBindingName = AppUserSettings.InstanceSettings.DifferencingBindingName
        EnterpriseProjectCache.ServerConfiguration.Host = AppUserSettings.InstanceSettings.EnterpriseHost
        EnterpriseProjectCache.ServerConfiguration.Port = AppUserSettings.InstanceSettings.EnterprisePort
        EnterpriseProjectCache.ServerConfiguration.UserPrincipalName = AppUserSettings.InstanceSettings.EnterpriseUserPrincipalName

        ' Handle previous versions of Hazop+ which had no scheme defined
        If AppUserSettings.InstanceSettings.EnterpriseScheme.Trim = "" Then
            ' Guess the scheme from the binding name
            If AppUserSettings.InstanceSettings.EnterpriseBindingName.ToLower.Contains("nettcp") Then
                EnterpriseProjectCache.ServerConfiguration.Scheme = "net.tcp"
            Else
                EnterpriseProjectCache.ServerConfiguration.Scheme = "http"
            End If
        Else
            EnterpriseProjectCache.ServerConfiguration.Scheme = AppUserSettings.InstanceSettings.EnterpriseScheme
        End If

        ' The differencing connection takes the same host, port and scheme treatment as the main
        ' server above, but from its own settings.
        EnterpriseProjectCache.DifferencingConfiguration.Host = AppUserSettings.InstanceSettings.DifferencingHost
        EnterpriseProjectCache.DifferencingConfiguration.Port = AppUserSettings.InstanceSettings.DifferencingPort

        ' Handle previous versions of Hazop+ which had no scheme defined
        If AppUserSettings.InstanceSettings.DifferencingScheme.Trim = "" Then
            ' Guess the scheme from the differencing binding name
            If AppUserSettings.InstanceSettings.DifferencingBindingName.ToLower.Contains("nettcp") Then
                EnterpriseProjectCache.DifferencingConfiguration.Scheme = "net.tcp"
            Else
                EnterpriseProjectCache.DifferencingConfiguration.Scheme = "http"
            End If
        Else
            EnterpriseProjectCache.DifferencingConfiguration.Scheme = AppUserSettings.InstanceSettings.DifferencingScheme
        End If

        ' Buffer sizes, the backup and drafts paths and the hazx extension are passed through
        ' unchanged.
        EnterpriseProjectCache.DownloadBufferSize = AppUserSettings.InstanceSettings.EnterpriseDownloadBufferSize
        EnterpriseProjectCache.UploadBufferSize = AppUserSettings.InstanceSettings.EnterpriseUploadBufferSize
        EnterpriseProjectCache.LocalOperations.BackupPath _
            = AppUtilities.GetBackupsPath
        EnterpriseProjectCache.LocalOperations.DraftsPath _
            = AppUtilities.GetDraftsPath
        EnterpriseProjectCache.AdministrationApplicationExtension = "hazx"
        EnterpriseProjectCache.ReportingOperations.InitialDirectory _
            = AppUtilities.GetLocaleUserPath
        EnterpriseProjectCache.ReportingOperations.InitialDirectory _
            = AppUtilities.GetLocaleEnterpriseReportsPath

    End Sub

#Region " ControlPrint Events "

    ''' <summary>
    ''' May be called from a thread other than the form's. When InvokeRequired is true,
    ''' GetScreenBounds is marshalled onto the form's thread with Invoke and its result is returned.
    ''' On error the dialog is shown and Nothing is returned, which for a Rectangle is the all-zero
    ''' value.
    ''' </summary>
    Public Function ScreenLocation() As Rectangle Implements IPrintParent.ScreenLocation

        Try

            ' See if the method needs to be called on the form's thread
            If Me.InvokeRequired Then
                ' The method was called from an events thread so
                ' we need to call this method on the form's thread
                Dim del As ScreenLocationDelegate = AddressOf GetScreenBounds
                Return Me.Invoke(del)
            Else
                ' The method was called from the form's thread
                ' so we can just call the method directly

                Return GetScreenBounds()
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' The form's Left, Top, Right and Bottom are passed through PointToScreen. Width and height
    ''' are the differences between the two converted corners. Corners mapping to 100,50 and 900,650
    ''' give a Rectangle at 100,50 that is 800 wide and 600 high.
    ''' </summary>
    Private Function GetScreenBounds() As Rectangle

        ' Return the appropriate values
        Dim topLeft As Point = PointToScreen(New Point(Left, Top))
        Dim bottomRight As Point = PointToScreen(New Point(Right, Bottom))

        Return New Rectangle(topLeft.X, topLeft.Y, bottomRight.X - topLeft.X, bottomRight.Y - topLeft.Y)

    End Function

#End Region ' ControlPrint Events 

#End Region ' Event Handlers 

    Private Sub ApplyBackupSettings()

        Dim uSettings As Calbezo.Hazop.UserSettings = Calbezo.Hazop.AppUserSettings.InstanceSettings

        If uSettings.ProjectBackup Then
            timBackup.Enabled = True
            ' The setting is in minutes and the timer counts milliseconds, so each minute is
            ' 60000; a 5-minute setting gives 300000.
            timBackup.Interval = uSettings.ProjectBackupInterval * 60000
        Else
            timBackup.Enabled = False
        End If

        uSettings = Nothing
    End Sub

    Private Sub ShowOutlookBar()
        ' If something goes wrong, ensure the control is visible - this at least allows
        ' the user to re-start the app
        olbControl.Visible = True
    End Sub

    ''' <summary>
    ''' The new project becomes ActiveHazop before SetOperationMode switches the form to project
    ''' mode.
    ''' </summary>
    Private Sub CreateNewProject()

        ActiveHazop = _currentProject.Create(Me, Calbezo.Hazop.Project.OperationModeOptions.Project)
        Me.SetOperationMode(Calbezo.Hazop.Project.OperationModeOptions.Project)

    End Sub

    ''' <summary>
    ''' The current project is closed and the form cleared first: active Hazop, hosted controls,
    ''' title, menus and outlook bar. A cancelled wizard therefore leaves no project open. On OK,
    ''' the wizard's data becomes active, CreateFromTemplate runs, and the form enters project mode.
    ''' </summary>
    Private Sub ShowProjectWizard()

        _currentProject.Close()
        ActiveHazop = Nothing
        pnlControls.Controls.Clear()
        UpdateWindowTitle()
        Me.UpdateMenuState()
        Me.ShowOutlookBar()

        Dim wizard As FormProjectWizard = New FormProjectWizard(Me)

        If wizard.ShowDialog = Windows.Forms.DialogResult.OK Then
            ActiveHazop = wizard.Data
            _currentProject.CreateFromTemplate()
            Me.SetOperationMode(Calbezo.Hazop.Project.OperationModeOptions.Project)
        End If

    End Sub

    ''' <summary>
    ''' When _currentProject.OpenEnterpriseProject returns Nothing, the current project and form are
    ''' left as they were. Otherwise the library project is attached through _project, which
    ''' OnProjectCancelling uses to block cancelling its checkout. The project is then initialised
    ''' in project mode.
    ''' </summary>
    Private Sub OpenEnterpriseProject(ByVal libraryProject As ProjectLibraryClient.ProjectLibraryServer.Project)

        Dim newHazop As Calbezo.Hazop.Data.Hazop = _currentProject.OpenEnterpriseProject(Me, libraryProject)
        If Not newHazop Is Nothing Then
            ActiveHazop = newHazop
            ActiveHazop._project = libraryProject
            Me.InitialiseOpenedProject(Calbezo.Hazop.Project.OperationModeOptions.Project)
        End If

    End Sub

#End Region ' Methods 

End Class
