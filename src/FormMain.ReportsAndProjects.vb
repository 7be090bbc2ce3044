' Runs the main form's report printing, print preview, report designer and report-window events,
' and swaps the editor control hosted in pnlControls when the user picks a navigation bar item.
' Before any report action, import or navigation change, SaveCurrentControl asks the hosted
' control to save, and the action goes ahead only when that returns True. ShowOutlookBarMode loads
' the editor for a mode and then calls RefreshReportMenus, which fills the print and preview menus
' from ReportCatalog and stores a ReportInfo in each item's Tag. The click handlers read that Tag
' to build a ReportDefinition, and the report list type travels in the definition's Tag so
' controlExport_DynamicReport can pick a column provider. Form loading opens a command-line
' project or shows the startup dialog, then selects the first navigation item.
Imports Calbezo.Reporting
Imports Calbezo.Hazop.Project
Imports Calbezo.Hazop.Data
Imports Calbezo.Hazop.Reports

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form
    Implements Reporting.IPrintParent

    'Project

    'Other

#Region " Print Preview "

    ''' <summary>
    ''' Previews the report whose ReportInfo is stored in the Tag of the clicked toolbar button or
    ''' menu item, after the current editor's data has been saved.
    ''' </summary>
    Private Sub OpenReportPreview(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim info As ReportInfo

            ' The sender is either the toolbar drop-down button itself, when one report is
            ' available, or one of its drop-down menu items, so the cast depends on its type.
            If TypeOf (sender) Is ToolStripDropDownButton Then
                info = CType(CType(sender, ToolStripDropDownButton).Tag, ReportInfo)
            Else
                info = CType(CType(sender, ToolStripMenuItem).Tag, ReportInfo)
            End If
            ' RefreshReportMenus sets the parent buttons' Tag to Nothing when several reports
            ' exist, so clicking the button rather than one of its items ends here without doing
            ' anything.
            If info Is Nothing Then
                Exit Sub
            End If

            ' If the hosted control refuses to save, the preview is abandoned silently and the
            ' cursor is never changed.
            If SaveCurrentControl() Then
                Me.Cursor = Cursors.WaitCursor

                ' The definition opens an existing report file read-only in preview, and keeps it
                ' off the designer's recent-file list.
                Dim definition As New ReportDefinition
                With definition
                    .AddToRecentFiles = False
                    .Dynamic = info.Dynamic
                    .InPreview = True
                    .OriginalName = info.Name
                    .OriginalPath = info.Path
                    .ReadWrite = False
                    .NewReport = False
                    ' The report list type stored in Tag is read back in
                    ' controlExport_DynamicReport to choose the column provider for the report.
                    definition.Tag = info.Parent.Type
                End With

                ' The report designer from GetReportDesigner takes the definition and opens it.
                ' The dynamic column layout is applied later through controlExport_DynamicReport.
                Me.GetReportDesigner().AddReport(definition)

                Me.Cursor = Cursors.Default
            End If

        Catch ex As System.Exception

            Me.Cursor = Cursors.Default
            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

#End Region
#Region " Print "

    ''' <summary>
    ''' Prints the report whose ReportInfo is in the sender's Tag, using the same sender rules and
    ''' save check as OpenReportPreview.
    ''' </summary>
    Private Sub PrintReport(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim info As ReportInfo

            If TypeOf (sender) Is ToolStripDropDownButton Then
                info = CType(CType(sender, ToolStripDropDownButton).Tag, ReportInfo)
            Else
                info = CType(CType(sender, ToolStripMenuItem).Tag, ReportInfo)
            End If
            If info Is Nothing Then
                Exit Sub
            End If

            If SaveCurrentControl() Then
                Dim definition As New ReportDefinition
                With definition
                    .OriginalName = info.Name
                    .OriginalPath = info.Path
                    .NewReport = False
                    .Dynamic = info.Dynamic
                    ' Without the list type in Tag, controlExport_DynamicReport cannot choose the
                    ' column provider for dynamic reports.
                    .Tag = info.Parent.Type
                End With

                ' The form is passed as the print parent, a role it fills through IPrintParent.
                Me.GetPrintControl().Print(Me, definition)
            End If

        Catch ex As Calbezo.Reporting.ReportingException

            ' ReportingException messages go into a plain owned message box. Every other exception
            ' goes to the full exception dialog.
            Me.Cursor = Cursors.Default
            AppUtilities.ShowOwnedMessage(Me, ex.Message)

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub


    Private Sub _printControl_PrintUpdate(ByVal sender As Object, ByVal e As Reporting.PrinterControllerStatus.PrintStatusEventArgs)

    End Sub

#End Region

    ''' <summary>
    ''' The wait cursor is reset in both the Catch and the Finally. The Catch resets it so the
    ''' exception dialog is not shown with a wait cursor.
    ''' </summary>
    Private Sub OpenReportDesigner(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Me.Cursor = Cursors.WaitCursor

            Me.GetReportDesigner().OpenInDesignMode()

        Catch ex As Exception

            Me.Cursor = Cursors.Default
            AppUtilities.ShowExceptionDialog(ex)

        Finally

            Me.Cursor = Cursors.Default

        End Try

    End Sub
    ''' <summary>
    ''' Raised before the navigation bar changes selection. Cancelling it when the save fails keeps
    ''' the user on the control with the unsaved edits. If SaveCurrentControl throws, the exception
    ''' is shown and the selection is not cancelled.
    ''' </summary>
    Private Sub OutlookBarSelecting(ByVal sender As Object, ByVal e As ControlOutlookBar.OutlookBarEventArgs)

        Try
            If SaveCurrentControl() = False Then
                e.Cancel = True
            End If

        Catch ex As Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub
    Private Sub ImportMenuClick(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If SaveCurrentControl() Then
                ' A plain import runs FormImport modally against the active project, then reloads
                ' the currently selected navigation mode so the hosted editor shows the imported
                ' data.
                If sender Is mnuHazopFileImport Then
                    Dim importForm As New FormImport(ActiveHazop)
                    importForm.ShowDialog()
                    ' Navigation item keys hold the integer value of an OutlookBarMode, so the key
                    ' is parsed and cast back.
                    ShowOutlookBarMode(CType(CInt(olbControl.Items(olbControl.SelectedIndex).Key), OutlookBarMode))
                ElseIf sender Is mnuHazopFileImportV2Project Then

                    ' A version 2 import first saves the open project. If the save returns False,
                    ' nothing else happens and the current project stays open.
                    If _currentProject.Save(OperationMode2, ActiveHazop, False) Then
                        ' Only a project with no _project link goes onto the recent list.
                        If ActiveHazop IsNot Nothing AndAlso ActiveHazop._project Is Nothing Then
                            AppUserSettings.InstanceSettings.AddRecentProject(_currentProject.Filename)
                            UpdateRecentProjectsList()
                        End If

                        ' The current project is closed and every hosted control is removed before
                        ' the import, so no editor keeps working on the old ActiveHazop.
                        _currentProject.Close()
                        ActiveHazop = Nothing
                        pnlControls.Controls.Clear()

                        UpdateWindowTitle()
                        UpdateMenuState()
                        ShowOutlookBar()

                        ' If ImportVersion2 returns Nothing, the application stays with no project
                        ' open, because the previous one was already closed above.
                        Dim importV2Hazop As Data.Hazop = _currentProject.ImportVersion2(Me)

                        If Not importV2Hazop Is Nothing Then
                            ActiveHazop = importV2Hazop
                            ' Clearing _project makes the imported data count as a standalone
                            ' project, which UpdateWindowTitle shows as "Project".
                            ActiveHazop._project = Nothing

                            InitialiseOpenedProject(OperationModeOptions.Project)
                        End If
                    End If
                End If
            End If

        Catch ex As System.ApplicationException

            ' ApplicationException messages are shown as plain messages, not in the exception
            ' dialog.
            AppUtilities.ShowMessage(ex.Message)

        Catch ex As Exception

            AppUtilities.ShowExceptionDialog(ex)

        Finally

            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ' Browse Menu
    Private Sub OutlookBarItemSelected(ByVal sender As Object, ByVal e As ControlOutlookBar.OutlookBarEventArgs)

        Try
            ' Loads the editor for the chosen item. The item key is the integer value of an
            ' OutlookBarMode.
            ShowOutlookBarMode(CType(CInt(e.Item.Key), OutlookBarMode))

        Catch ex As Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

#Region " Window Control "

    Private Sub _reportDesigner_UpdateWindowList(ByVal sender As Object, ByVal e As Reporting.UpdateWindowListEventArgs)

        Try
            ' Passes the designer's current window list to ctlWinControl, along with the text used
            ' for this application.
            ctlWinControl.UpdateApplicationWindows(e.Windows, "Hazop+")

        Catch ex As Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub
    Private Sub SelectReportWindow(ByVal sender As Object, ByVal e As Reporting.SelectWindowEventArgs)

        Try
            ' Choosing a design-report window brings that report forward in the designer. Choosing
            ' the main program window passes Nothing to the designer. Other window types are
            ' ignored.
            If e.Window.Type = Reporting.Window.WindowType.DesignReport Then
                _reportDesigner.SelectReport(e.Window.Report)
            ElseIf e.Window.Type = Reporting.Window.WindowType.MainProgram Then
                _reportDesigner.SelectReport(Nothing)
            End If

        Catch ex As Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub
    Private Sub _reportDesigner_SelectApplication(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' After returning to the main window, the form is activated and given
            ' SavedWindowState, not a fixed state.
            ctlWinControl.SelectApplication()

            Me.Activate()
            Me.WindowState = SavedWindowState

        Catch ex As Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

#End Region

#Region " Database "

    ''' <summary>
    ''' Called by the reporting engine when it needs data. Setting e.Cancel stops report generation
    ''' when there is no project to read from.
    ''' </summary>
    Private Sub controlExport_WriteDatabase(ByVal sender As Object, ByVal e As WriteDatabaseEventArgs)

        Try
            If ActiveHazop Is Nothing Then
                e.Cancel = True
                AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("Unable to generate data for the report as there is no project open."))

            Else
                ' Runs on every write event, not only on table events, and always before any table
                ' is filled.
                CreatePendingCustomColumns()

                ' Only report-table events fill data, one named table per event. Other event types
                ' pass with nothing written.
                If e.Type = WriteDatabaseEventArgs.EventType.EventReportTable Then
                    ' A new Translation instance is created for each table fill.
                    _reportDatabase.Populate(New Calbezo.Hazop.Translation(), ActiveHazop, e.TableName)
                End If
            End If

        Catch ex As Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

#End Region

#Region " Dynamic Report "

    ''' <summary>
    ''' Adjusts the columns of a dynamic report after it opens, choosing a column provider from the
    ''' report list type that OpenReportPreview and PrintReport stored in the definition's Tag.
    ''' </summary>
    Private Sub controlExport_DynamicReport(ByVal sender As Object, ByVal e As Calbezo.Reporting.DynamicReportEventArgs)

        Try
            Dim dynamicReportEventArgs As New DynamicReportEventArgs(e.ReportDesigner, e.ReportDefinition.OriginalName, e.Path)

            ' Where two list types appear in one Case, the parameter/guide-word and deviation
            ' variants of that list share a provider.
            Select Case CType(e.ReportDefinition.Tag, ReportList.TypeOptions)
                Case ReportList.TypeOptions.ActionsParameterGuideWords, ReportList.TypeOptions.ActionsDeviations
                    ' Every provider gets the same inputs: the report file path, the open designer
                    ' and the active project.
                    ColumnFactory.BuildReport(New ActionColumnVisibility(), e.Path, e.ReportDesigner, ActiveHazop)
                Case ReportList.TypeOptions.Deviations
                    ColumnFactory.BuildReport(New DeviationColumnVisibility(), e.Path, e.ReportDesigner, ActiveHazop)
                Case ReportList.TypeOptions.ParameterGuideWords
                    ColumnFactory.BuildReport(New ParameterColumnsProvider(), e.Path, e.ReportDesigner, ActiveHazop)
                Case ReportList.TypeOptions.Drawings
                    ColumnFactory.BuildReport(New DrawingNodeColumnVisibility(), e.Path, e.ReportDesigner, ActiveHazop)
                Case ReportList.TypeOptions.NodeDeviations, ReportList.TypeOptions.NodeParameters
                    ColumnFactory.BuildReport(New CustomFieldColumnsProvider(), e.Path, e.ReportDesigner, ActiveHazop)
                Case ReportList.TypeOptions.Personnel
                    ColumnFactory.BuildReport(New PersonColumnsProvider(), e.Path, e.ReportDesigner, ActiveHazop)
                Case ReportList.TypeOptions.Sessions
                    ColumnFactory.BuildReport(New SessionColumnsProvider(), e.Path, e.ReportDesigner, ActiveHazop)
                Case ReportList.TypeOptions.StudyParameterGuideWords, ReportList.TypeOptions.StudyDeviations
                    ' Study reports whose name contains "visible" in any letter case get
                    ' ColumnLayoutProvider. For example, "Study Visible Columns" lowercases to
                    ' "study visible columns" and matches, while any other study report name gets
                    ' ColumnWidthAdjuster.
                    If e.ReportDefinition.OriginalName.ToLower().Contains("visible") Then
                        ColumnFactory.BuildReport(New ColumnLayoutProvider(), e.Path, e.ReportDesigner, ActiveHazop)
                    Else
                        ColumnFactory.BuildReport(New ColumnWidthAdjuster(), e.Path, e.ReportDesigner, ActiveHazop)
                    End If
                ' These two types, and any type not listed in this Select, are left as the
                ' designer opened them.
                Case ReportList.TypeOptions.RiskRanking, ReportList.TypeOptions.AnalysisSummary
                    ' do nothing
                Case ReportList.TypeOptions.AnalysisCausesParameterGuideWords, ReportList.TypeOptions.AnalysisCausesDeviations
                    ColumnFactory.BuildReport(New CauseColumnVisibility(), e.Path, e.ReportDesigner, ActiveHazop)
                Case ReportList.TypeOptions.AnalysisConsequencesParameterGuideWords, ReportList.TypeOptions.AnalysisConsequencesDeviations
                    ColumnFactory.BuildReport(New ConsequenceColumnVisibility(), e.Path, e.ReportDesigner, ActiveHazop)
                Case ReportList.TypeOptions.AnalysisDeviationDetailsParameterGuideWords, ReportList.TypeOptions.AnalysisDeviationDetailsDeviations
                    ColumnFactory.BuildReport(New DeviationDetailColumnVisibility(), e.Path, e.ReportDesigner, ActiveHazop)
                Case ReportList.TypeOptions.AnalysisSafeguardsParameterGuideWords, ReportList.TypeOptions.AnalysisSafeguardsDeviations
                    ColumnFactory.BuildReport(New SafeguardColumnsProvider(), e.Path, e.ReportDesigner, ActiveHazop)
            End Select

        Catch ex As Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Raises UpdateSplashStatus with a fixed heading and a detail line built from the file name.
    ''' For example, "a.rpt" gives "Creating a.rpt".
    ''' </summary>
    Private Sub RaiseSplashStatus(ByVal sender As Object, ByVal fileName As String)

        Try
            RaiseEvent UpdateSplashStatus(Me, "Updating My Documents", "Creating " & fileName)

        Catch ex As System.Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

#Region "Open"

    ''' <summary>
    ''' Asks the single hosted editor to save and returns its result. An empty panel counts as
    ''' success and returns True.
    ''' </summary>
    Private Function SaveCurrentControl() As Boolean

        Dim result As Boolean = True

        If (pnlControls.Controls.Count > 0) Then

            ' Only the first control in pnlControls is considered. It must derive from ControlBase
            ' or the cast throws.
            Dim current As ControlBase = CType(pnlControls.Controls(0), ControlBase)
            ' Focus moves to the navigation bar before SaveData and back to the editor afterwards.
            ' Moving it lets the focused field's leave and validation handling run before the
            ' save.
            olbControl.Select()

            result = current.SaveData()
            ' Both TypeOf checks are evaluated because Or does not short-circuit. IsBusy is set
            ' only after a successful save from the setup or risk-ranking editor.
            If result AndAlso (TypeOf current Is ControlSetup Or TypeOf current Is ControlRiskRankings) Then
                IsBusy = True
            End If

            ' Focus goes back to the editor whether or not the save succeeded.
            current.Select()

        End If

        Return result

    End Function

    ''' <summary>
    ''' Replaces the hosted editor with the one for the given mode, loads it from ActiveHazop, hooks
    ''' its menu events and refreshes the report menus.
    ''' </summary>
    Private Sub ShowOutlookBarMode(ByVal mode As OutlookBarMode)

        ' These two calls come before the project check, so they run even when no project is open.
        _licenseContext.method_7()
        UpdateMenuState()

        If ActiveHazop Is Nothing Then Exit Sub

        ' The panel is hidden while the editor is swapped and shown again only at the end of this
        ' method.
        pnlControls.Visible = False

        If mode = OutlookBarMode.Setup Then

            ' Setup cannot be shown while a report designer exists. The panel is cleared so no
            ' editor remains, and the user is told why.
            If Not _reportDesigner Is Nothing Then
                pnlControls.Controls.Clear()
                AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("The project setup cannot be modified whilst reports are open."))
            Else
                ' Editors are created from a type name string. Setup, Messaging, Summary,
                ' Personnel, Sessions, RiskRanking and Study always get
                ' OperationModeOptions.Project, while Drawings, Nodes, Deviations, Parameters,
                ' Analysis and Actions get OperationMode2.
                Dim setup As ControlSetup = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlSetup", OperationModeOptions.Project, False, False), ControlSetup)
                setup.LoadData(ActiveHazop)
            End If

        ElseIf mode = OutlookBarMode.Messaging Then
            Dim messaging As ControlMessaging = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlMessaging", OperationModeOptions.Project, False, False), ControlMessaging)
            messaging.LoadData(ActiveHazop)

        ElseIf mode = OutlookBarMode.Summary Then

            Dim summary As ControlSummary = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlSummary", OperationModeOptions.Project, False, False), ControlSummary)
            summary.LoadData(ActiveHazop, ActiveHazop.Summary)

        ElseIf mode = OutlookBarMode.Personnel Then
            Dim companies As ControlCompanies = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlCompanies", OperationModeOptions.Project, False, False), ControlCompanies)
            companies.LoadData(ActiveHazop)

            ' Subscribing to UpdateEditMenus lets the editor refresh the Edit menu when its
            ' selection changes.
            AddHandler companies.UpdateEditMenus, AddressOf OnEditMenuDropDownOpening

        ElseIf mode = OutlookBarMode.Sessions Then
            Dim sessions As ControlSessions = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlSessions", OperationModeOptions.Project, False, False), ControlSessions)
            sessions.LoadData(ActiveHazop)
            AddHandler sessions.UpdateEditMenus, AddressOf OnEditMenuDropDownOpening

        ElseIf mode = OutlookBarMode.Drawings Then
            Dim drawings As ControlDrawings = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlDrawings", OperationMode2, False, False), ControlDrawings)
            drawings.LoadData(ActiveHazop)
            AddHandler drawings.UpdateEditMenus, AddressOf OnEditMenuDropDownOpening

        ElseIf mode = OutlookBarMode.Nodes Then
            Dim nodes As ControlNodes = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlNodes", OperationMode2, False, False), ControlNodes)

            nodes.LoadData(ActiveHazop)
            AddHandler nodes.UpdateEditMenus, AddressOf OnEditMenuDropDownOpening

        ElseIf mode = OutlookBarMode.Deviations Then

            ' In project mode, a setup that uses parameter guide words shows the parameters editor
            ' under Deviations. In every other operation mode, the deviations editor is used.
            If OperationMode = OperationModeOptions.Project Then

                If ActiveHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                    Dim parameters As ControlParameters = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlParameters", OperationMode2, False, False), ControlParameters)
                    parameters.LoadData(ActiveHazop)
                    AddHandler parameters.UpdateEditMenus, AddressOf OnEditMenuDropDownOpening
                Else
                    Dim deviations As ControlDeviations = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlDeviations", OperationMode2, False, False), ControlDeviations)
                    deviations.LoadData(ActiveHazop)
                    AddHandler deviations.UpdateEditMenus, AddressOf OnEditMenuDropDownOpening
                End If
            Else
                Dim deviations As ControlDeviations = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlDeviations", OperationMode2, False, False), ControlDeviations)
                deviations.LoadData(ActiveHazop)
                AddHandler deviations.UpdateEditMenus, AddressOf OnEditMenuDropDownOpening
            End If

        ElseIf mode = OutlookBarMode.Parameters Then
            Dim parameters As ControlParameters = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlParameters", OperationMode2, False, False), ControlParameters)
            parameters.LoadData(ActiveHazop)
            AddHandler parameters.UpdateEditMenus, AddressOf OnEditMenuDropDownOpening

        ElseIf mode = OutlookBarMode.RiskRanking Then
            Dim riskRankings As ControlRiskRankings = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlRiskRankings", OperationModeOptions.Project, False, False), ControlRiskRankings)
            riskRankings.LoadData(ActiveHazop)
            AddHandler riskRankings.UpdateEditMenus, AddressOf OnEditMenuDropDownOpening

        ElseIf mode = OutlookBarMode.Study Then
            Dim study As ControlStudy = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlStudy", OperationModeOptions.Project, False, False), ControlStudy)
            study.LoadData(ActiveHazop)
            AddHandler study.UpdateEditMenus, AddressOf OnEditMenuDropDownOpening

        ElseIf mode = OutlookBarMode.Analysis Then
            Dim analysis As ControlAnalysis = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlAnalysis", OperationMode2, False, False), ControlAnalysis)
            analysis.LoadData(ActiveHazop)

            ' Analysis is the only editor that also drives the Add menu and asks for the report
            ' list to be rebuilt, through OnOutlookBarSelectionChanged.
            AddHandler analysis.UpdateEditMenus, AddressOf OnEditMenuDropDownOpening
            AddHandler analysis.UpdateAddMenus, AddressOf OnAddMenuDropDownOpening
            AddHandler analysis.UpdateReportList, AddressOf OnOutlookBarSelectionChanged

        ElseIf mode = OutlookBarMode.Actions Then
            Dim actions As ControlActions = CType(AppUtilities.ShowHostedControl(pnlControls.Controls, "Hazop.ControlActions", OperationMode2, False, False), ControlActions)
            actions.LoadData(ActiveHazop)
            AddHandler actions.UpdateEditMenus, AddressOf OnEditMenuDropDownOpening

        End If

        ' Menu states are updated after the new editor has loaded, so they reflect that editor.
        UpdateAddMenuState()
        UpdateEditMenuState()

        ' Rebuilds the print menus for this mode, whether or not an editor was shown.
        RefreshReportMenus(mode)

        pnlControls.Visible = True

    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the print and preview entries on the File menu and the toolbar from the
    ''' ReportCatalog list whose type matches the mode. A single report goes straight into the
    ''' buttons' Tag, and several reports each get their own drop-down items.
    ''' </summary>
    Friend Sub RefreshReportMenus(ByVal mode As OutlookBarMode)

        mnuHazopFilePrint.DropDownItems.Clear()
        mnuHazopFilePrintPreview.DropDownItems.Clear()
        tbrHazopFilePrint.DropDownItems.Clear()
        tbrHazopFilePrintPreview.DropDownItems.Clear()

        ' Drop-down arrows are hidden unless the multiple-report branch shows them again.
        tbrHazopFilePrint.ShowDropDownArrow = False
        tbrHazopFilePrintPreview.ShowDropDownArrow = False

        Dim addedUnsaved As Boolean = False
        ' Gives Nothing when no catalog list matches the mode, and throws if more than one list
        ' has the same type.
        Dim list As ReportList = (From rl As ReportList In ReportCatalog Where rl.Type = GetReportTypeOptions(mode)).SingleOrDefault()

        If Not list Is Nothing Then

            ' With exactly one report, the buttons and menu entries carry it directly in Tag.
            ' Clicking them prints or previews it, and no drop-down items are added.
            If list.Reports.Count = 1 Then

                addedUnsaved = True
                tbrHazopFilePrint.Tag = list.Reports(0)
                tbrHazopFilePrintPreview.Tag = list.Reports(0)

                mnuHazopFilePrint.Tag = list.Reports(0)
                mnuHazopFilePrintPreview.Tag = list.Reports(0)
            ElseIf list.Reports.Count > 1 Then

                tbrHazopFilePrint.ShowDropDownArrow = True
                tbrHazopFilePrintPreview.ShowDropDownArrow = True

                ' With several reports, the parent Tags are cleared so clicking a parent does
                ' nothing, and only the drop-down items carry a ReportInfo.
                tbrHazopFilePrint.Tag = Nothing
                tbrHazopFilePrintPreview.Tag = Nothing
                mnuHazopFilePrint.Tag = Nothing
                mnuHazopFilePrintPreview.Tag = Nothing

                addedUnsaved = True

                ' Each report adds four items: print and preview entries on both the toolbar and
                ' the File menu. Three reports therefore give three items in each of the four
                ' menus.
                For Each thisReportInfo As ReportInfo In list.Reports
                    Dim menuItemPrint As ToolStripMenuItem = CType(Me.AddReportMenuItem(tbrHazopFilePrint.DropDownItems, thisReportInfo), ToolStripMenuItem)
                    AddHandler menuItemPrint.Click, AddressOf PrintReport

                    Dim menuItemPrintPreview As ToolStripMenuItem = CType(Me.AddReportMenuItem(tbrHazopFilePrintPreview.DropDownItems, thisReportInfo), ToolStripMenuItem)
                    AddHandler menuItemPrintPreview.Click, AddressOf OpenReportPreview

                    Dim mnuItemPrint As ToolStripMenuItem = CType(Me.AddReportMenuItem(mnuHazopFilePrint.DropDownItems, thisReportInfo), ToolStripMenuItem)
                    AddHandler mnuItemPrint.Click, AddressOf PrintReport

                    Dim mnuItemPrintPreview As ToolStripMenuItem = CType(Me.AddReportMenuItem(mnuHazopFilePrintPreview.DropDownItems, thisReportInfo), ToolStripMenuItem)
                    AddHandler mnuItemPrintPreview.Click, AddressOf OpenReportPreview
                Next
            End If
        End If

        ' With no matching list or an empty one, addedUnsaved stays False and all four entries are
        ' disabled. Any old Tag is left in place but cannot be clicked.
        mnuHazopFilePrint.Enabled = addedUnsaved
        mnuHazopFilePrintPreview.Enabled = addedUnsaved
        tbrHazopFilePrint.Enabled = addedUnsaved
        tbrHazopFilePrintPreview.Enabled = addedUnsaved

    End Sub

    ''' <summary>
    ''' Creates a menu item titled with the report title and holding the ReportInfo in Tag, which
    ''' the print and preview handlers read back. It is returned as Object, so callers cast it.
    ''' </summary>
    Private Function AddReportMenuItem(ByVal items As ToolStripItemCollection, ByVal info As ReportInfo) As Object

        Dim mnu As New ToolStripMenuItem
        mnu.Text = info.Title
        mnu.Tag = info
        items.Add(mnu)

        Return mnu

    End Function

#Region " Project Menu "

    ''' <summary>
    ''' Sets the caption as "&lt;kind&gt;: &lt;project title&gt; - &lt;product caption&gt;", or the
    ''' product caption alone when no project is open.
    ''' </summary>
    Private Sub UpdateWindowTitle()

        Dim str As String = ""

        If _currentProject.ProjectOpen Then
            Select Case _currentProject.OperationMode

                Case OperationModeOptions.Project
                    ' A linked _project marks an enterprise project. Read-only enterprise projects
                    ' add "(View)" to the title.
                    If ActiveHazop._project Is Nothing Then
                        str = Translation.TranslateText("Project")
                    Else
                        If Not ActiveHazop._project.IsReadOnly Then
                            str = Translation.TranslateText("Enterprise Project")
                        Else
                            str = Translation.TranslateText("Enterprise Project (View)")
                        End If
                    End If

                Case OperationModeOptions.Library
                    str = Translation.TranslateText("Library")

                Case OperationModeOptions.Template
                    str = Translation.TranslateText("Template")

            End Select
            Me.Text = str & ": " & _currentProject.Title & " - " & AppUtilities.ProductCaption

        Else
            Me.Text = AppUtilities.ProductCaption

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Part of IPrintParent. It clears the recent-projects submenu and rebuilds it from user
    ''' settings, and leaves the submenu disabled when the list is missing or empty.
    ''' </summary>
    Public Sub UpdateRecentProjectsList() Implements Reporting.IPrintParent.UpdateRecentProjectsList

        mnuHazopFileRecentProjects.DropDownItems.Clear()
        mnuHazopFileRecentProjects.Enabled = False

        If Not AppUserSettings.InstanceSettings.RecentProjects Is Nothing AndAlso AppUserSettings.InstanceSettings.RecentProjects.Count > 0 Then
            mnuHazopFileRecentProjects.Enabled = True

            For i As Integer = 0 To AppUserSettings.InstanceSettings.RecentProjects.Count - 1
                Dim fileName As String = AppUserSettings.InstanceSettings.RecentProjects.Item(i)

                ' The "&" before the number makes it the access key, so the third entry can be
                ' chosen with 3. The shown name comes from Reporting.Service.RecentFilename with a
                ' limit argument of 64.
                mnuHazopFileRecentProjects.DropDownItems.Add("&" & (i + 1).ToString() & " " & Reporting.Service.RecentFilename(fileName, 64))
                ' The submenu was cleared first, so the item just added is at index i. Its Tag
                ' keeps the full path for HandleFileCommand.
                mnuHazopFileRecentProjects.DropDownItems(i).Tag = fileName
                AddHandler mnuHazopFileRecentProjects.DropDownItems(i).Click, AddressOf HandleFileCommand
            Next
        End If

    End Sub

#Region " Startup "

    Private Sub FormMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

        Catch ex As Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

    ''' <summary>
    ''' The order matters: window bounds are restored and a new empty project is created before any
    ''' project is opened from the command line or the startup dialog.
    ''' </summary>
    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            RestoreWindowBounds()

            Me.Refresh()

            Me.CreateNewProject()

            _licenseContext.method_6()

            Dim showProjectDialog As Boolean = False

            ' Only the first command-line argument is checked. If the file is missing, the user
            ' gets a message and startup falls through to the normal dialog logic.
            If My.Application.CommandLineArgs.Count > 0 Then

                If My.Computer.FileSystem.FileExists(My.Application.CommandLineArgs(0)) Then
                    showProjectDialog = True
                Else
                    AppUtilities.ShowMessage(Translation.TranslateText("Command line file" & vbCrLf & vbCrLf & My.Application.CommandLineArgs(0) & vbCrLf & vbCrLf & "does not exist"))
                End If
            End If

            If showProjectDialog Then
                ' The operation mode is read from the file before opening, and the same mode then
                ' initialises the opened project.
                Dim fileMode As OperationModeOptions = Calbezo.Hazop.Project.GetOperationModeFromFile(My.Application.CommandLineArgs(0))

                ActiveHazop = _currentProject.OpenStandardProject(Me, My.Application.CommandLineArgs(0), fileMode)

                InitialiseOpenedProject(fileMode)
            Else
                If AppUserSettings.InstanceSettings.ShowProjectSelectionDialog Then
                    Dim startupForm As New FormProjectStartup(Me)
                    ' The startup dialog reports its choice through its Selected event, which
                    ' ProjectSelectionChanged handles while the dialog is modal.
                    AddHandler startupForm.Selected, AddressOf ProjectSelectionChanged

                    startupForm.ShowDialog()
                End If
            End If

            UpdateWindowTitle()
            UpdateMenuState()

            'outlook bar control
            olbControl.SelectedIndex = 0

            ' Runs after the first navigation item is selected, so the bar starts on the first
            ' item.
            ShowOutlookBar()
            ApplyBackupSettings()

        Catch ex As Exception

            ' The menu state is refreshed on failure as well, so the menus match however far
            ' loading got.
            UpdateMenuState()
            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

#End Region

End Class
