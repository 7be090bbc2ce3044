Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Calbezo.Hazop

''' <summary>
''' The editing screens as the main form hosts them: a new empty project, the outlook-bar item
''' selected, then the screen's own Edit menu commands and Undo. Each test runs on its own UI
''' thread, where a timer answers every dialog the program raises and keeps its text.
''' </summary>
Public Class ScreensTests

    ''' <summary>
    ''' One UI thread serves every test: under Mono the X11 clipboard answers only the thread that
    ''' first opened the display, as in the running program.
    ''' </summary>
    Private Shared ReadOnly Work As New Concurrent.BlockingCollection(Of Action)

    ''' <summary>
    ''' Shared fields are initialised in declaration order, so Work already exists when this starts
    ''' the consumer thread on the class's first use.
    ''' </summary>
    Private Shared ReadOnly UiThread As Thread = StartUiThread()

    Private Shared Function StartUiThread() As Thread
        ' The thread runs queued jobs one at a time, in order, blocking between jobs until the
        ' next one arrives.
        Dim thread As New Thread(Sub()
                                     For Each job As Action In Work.GetConsumingEnumerable()
                                         job()
                                     Next
                                 End Sub) With {.IsBackground = True}
        ' Windows Forms and the clipboard need a single-threaded apartment, which must be set
        ' before Start.
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        Return thread
    End Function

    ''' <summary>
    ''' Queues the test on the UI thread and blocks the calling thread until it finishes. Any
    ''' exception inside the job is caught there, so the consumer loop keeps running for later
    ''' tests. The failure is then rethrown here on the test runner's thread.
    ''' </summary>
    Private Shared Sub OnUiThread(ByVal test As Action(Of FormMain, List(Of String)))
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        Work.Add(
            Sub()
                Dim dialogs As New List(Of String)
                ' A Windows Forms timer ticks only while the UI thread pumps messages. That
                ' happens in DoEvents and in the message loop of any modal dialog, so an open
                ' dialog is still dismissed every 300 ms.
                Dim dismisser As New System.Windows.Forms.Timer With {.Interval = 300}
                AddHandler dismisser.Tick, Sub() CloseDialogs(dialogs)
                dismisser.Start()
                Dim main As FormMain = Nothing
                Try
                    ' The My.Forms default instance is used. Once it has been disposed at the end
                    ' of a test, the next access creates a new form.
                    main = Global.Calbezo.Hazop.My.MyProject.Forms.FormMain
                    main.Show()
                    Application.DoEvents()
                    ' Every test starts from a new, empty project.
                    main.mnuHazopFileNewProject.PerformClick()
                    test(main, dialogs)
                    ' Any dialog whose captured text mentions "Exception" fails the test even if
                    ' the steps themselves passed.
                    Assert.DoesNotContain(dialogs, Function(text) text.Contains("Exception"))
                Catch ex As Exception
                    ' The text of every dialog seen is attached to the message, since those texts
                    ' often explain the failure.
                    failure = New Exception(ex.Message & " | dialogs: " & String.Join(" / ", dialogs), ex)
                Finally
                    ' Answer is thread-static and every test shares this one thread, so it must be
                    ' cleared or the next test's dialogs would still be answered by it.
                    Answer = Nothing
                    dismisser.Dispose()
                    ' main is Nothing if creating the form failed, and it may already be disposed
                    ' if the test closed it.
                    If main IsNot Nothing AndAlso Not main.IsDisposed Then
                        ActiveStudy(main).Modified = False
                        main.Dispose()
                    End If
                    done.Set()
                End Try
            End Sub)
        done.Wait()
        ' Wrapping keeps the UI thread's exception, with its stack, as the inner exception.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Answers a dialog as a user would; returns False to leave it to the default answer.</summary>
    <ThreadStatic> Private Shared Answer As Func(Of Form, Boolean)

    ''' <summary>
    ''' The open forms are copied into an array first because closing a dialog changes
    ''' Application.OpenForms during the loop. A modal dialog is offered to Answer first, and one it
    ''' handles is skipped and not recorded. Otherwise each modal form, or message box form named
    ''' MessageBoxForm, is recorded with its caption and the values of its private string fields,
    ''' which hold the message text. It is then closed: Yes when that text contains "?", such as a
    ''' delete confirmation, and Cancel for anything else.
    ''' </summary>
    Private Shared Sub CloseDialogs(ByVal dialogs As List(Of String))
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If dialog.Modal AndAlso Answer IsNot Nothing AndAlso Answer(dialog) Then Continue For
            If dialog.Modal OrElse dialog.GetType().Name = "MessageBoxForm" Then
                Dim texts = From field In dialog.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                            Where field.FieldType Is GetType(String) Select CStr(field.GetValue(dialog))
                dialogs.Add(dialog.Text & ": " & String.Join(" ", texts))
                dialog.DialogResult = If(dialogs.Last.Contains("?"), DialogResult.Yes, DialogResult.Cancel)
                dialog.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the form's private ActiveHazop field. If that field were renamed, GetField would
    ''' return Nothing and this would throw NullReferenceException.
    ''' </summary>
    Private Shared Function ActiveStudy(ByVal main As FormMain) As Data.Hazop
        Return CType(GetType(FormMain).GetField("ActiveHazop", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), Data.Hazop)
    End Function

    ''' <summary>Clicks an outlook-bar item as the mouse does, and returns the hosted screen.</summary>
    Private Shared Function Show(Of T As Control)(ByVal main As FormMain, ByVal mode As FormMain.OutlookBarMode) As T
        Dim bar As ControlOutlookBar = main.olbControl
        Dim index As Integer = 0
        ' The item whose Key, read as an integer, equals the mode is found. A mode with no item
        ' runs the index past the end and throws.
        While CInt(bar.Items(index).Key) <> mode
            index += 1
        End While
        Const flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' LoadLocations is invoked first so that the private _locations list read next holds one
        ' rectangle per item for the current layout.
        GetType(ControlOutlookBar).GetMethod("LoadLocations", flags).Invoke(bar, Nothing)
        Dim hit = CType(GetType(ControlOutlookBar).GetField("_locations", flags).GetValue(bar), List(Of Drawing.Rectangle))(index)
        ' The mouse-down handler is called as the image panel would call it, at a point two pixels
        ' inside the item's top-left corner.
        GetType(ControlOutlookBar).GetMethod("MouseDown_Event", flags).Invoke(bar, {bar.pnlImages, New MouseEventArgs(MouseButtons.Left, 1, hit.X + 2, hit.Y + 2, 0)})
        Application.DoEvents()
        ' The screen for the mode is hosted as the first control of pnlControls. IsType fails the
        ' test if another screen is there.
        Return Assert.IsType(Of T)(main.pnlControls.Controls(0))
    End Function

    ''' <summary>Clicks a link or button as the mouse does.</summary>
    Private Shared Sub Click(ByVal target As Control)
        ' OnClick is protected, so it is invoked through reflection. This raises Click for link
        ' labels as well as buttons, unlike PerformClick, which only buttons have.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Private Shared Function Detail(ByVal panel As Control) As Control
        ' An empty panel yields a new bare Control instead of Nothing, so IsNotType checks also
        ' pass when the detail editor has been removed.
        Return If(panel.Controls.Cast(Of Control).FirstOrDefault, New Control)
    End Function

    ''' <summary>Picks an Edit menu item once the main form's timers have brought it up to date.</summary>
    Private Shared Sub Menu(ByVal main As FormMain, ByVal item As ToolStripMenuItem)
        Dim waited As Stopwatch = Stopwatch.StartNew
        ' The main form enables its Edit menu items from timers. Messages are pumped every 20 ms
        ' for up to 3 seconds so those timers can run, and after that the item must be enabled.
        While Not item.Enabled AndAlso waited.ElapsedMilliseconds < 3000
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Assert.True(item.Enabled, item.Text & " is disabled")
        item.PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Sub Undo(ByVal main As FormMain)
        ' Undo goes through the Edit menu so it takes the same path as a user's click.
        Menu(main, main.mnuHazopEditUndo)
    End Sub

    <Fact>
    Public Sub PersonnelAddsCompanyAndPersonDeletesAndUndoes()
        OnUiThread(
            Sub(main, dialogs)
                Dim screen = Show(Of ControlCompanies)(main, FormMain.OutlookBarMode.Personnel)
                Dim study = ActiveStudy(main)
                ' Add creates a company, and Add2 then creates a person under it. Both edits are
                ' needed before the detail panel shows ControlPerson.
                Menu(main, main.mnuHazopEditAdd)
                Menu(main, main.mnuHazopEditAdd2)
                Assert.Equal(1, study.Companies.Count)
                Assert.Equal(1, study.Persons.Count)
                Assert.IsType(Of ControlPerson)(screen.splSplit.Panel2.Controls(0))

                ' Deleting the selected person must also remove its editor from the detail panel.
                Menu(main, main.mnuHazopEditDelete)
                Assert.Equal(0, study.Persons.Count)
                Assert.IsNotType(Of ControlPerson)(Detail(screen.splSplit.Panel2))

                Undo(main)
                Assert.Equal(1, ActiveStudy(main).Persons.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub SessionsSelectParticipantsGiveRolesAndUndoTheDelete()
        OnUiThread(
            Sub(main, dialogs)
                Dim study = ActiveStudy(main)
                ' A company and person are created first so that the participant picker has a
                ' person to tick.
                Show(Of ControlCompanies)(main, FormMain.OutlookBarMode.Personnel)
                Menu(main, main.mnuHazopEditAdd)
                Menu(main, main.mnuHazopEditAdd2)
                Dim screen = Show(Of ControlSessions)(main, FormMain.OutlookBarMode.Sessions)
                Menu(main, main.mnuHazopEditAdd)
                ' The participant dialog: tick the person and press Select.
                Answer = Function(dialog)
                             Dim picker = TryCast(dialog, FormSelectCompany)
                             If picker Is Nothing Then Return False
                             picker.ctlCompanies.tvwTree.Nodes(0).Nodes(0).Checked = True
                             picker.btnSelect.PerformClick()
                             Return True
                         End Function
                Click(screen.lnkSelectParticipants)
                Assert.Equal(1, study.SessionParticipants.Count)

                ' Selecting the participant under the session brings up its role editor.
                screen.tvwTree.SelectedNode = screen.tvwTree.Nodes(0).Nodes(0)
                Dim participant = Assert.IsType(Of ControlSessionParticipant)(Detail(screen.splSplit.Panel2))
                ' The chairman role is located by its mode rather than by position. Index 2 is
                ' ticked as a second role.
                Dim chairman = study.Setup.SetupRoles.Cast(Of Data.Role).ToList.FindIndex(Function(role) role.Mode = Data.Role.ModeOptions.Chairman)
                participant.RolesCheckedListBox.SetItemChecked(chairman, True)
                participant.RolesCheckedListBox.SetItemChecked(2, True)
                ' Moving the selection off the participant is what stores the ticked roles.
                screen.tvwTree.SelectedNode = screen.tvwTree.Nodes(0)
                ' Only the plain role is held: the chairman follows the session's chairman.
                Assert.Equal(1, study.SessionParticipantRoles.Count)

                ' Deleting the session removes its participant roles as well. Undo brings back
                ' both the session and its participant.
                Menu(main, main.mnuHazopEditDelete)
                Assert.Equal(0, study.Sessions.Count)
                Assert.Equal(0, study.SessionParticipantRoles.Count)
                Undo(main)
                Assert.Equal(1, ActiveStudy(main).Sessions.Count)
                Assert.Equal(1, ActiveStudy(main).SessionParticipants.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub DrawingsCopyPasteDeleteAndUndo()
        OnUiThread(
            Sub(main, dialogs)
                Dim study = ActiveStudy(main)
                Dim screen = Show(Of ControlDrawings)(main, FormMain.OutlookBarMode.Drawings)
                Menu(main, main.mnuHazopEditAdd)
                Assert.IsType(Of ControlDrawing)(Detail(screen.splSplit.Panel2))
                ' Copy and then Paste of the selected drawing adds a second drawing, which must be
                ' given a different name.
                Menu(main, main.mnuHazopEditCopy)
                Menu(main, main.mnuHazopEditPaste)
                Assert.Equal(2, study.Drawings.Count)
                Assert.NotEqual(study.Drawings(0).Name, study.Drawings(1).Name)

                Menu(main, main.mnuHazopEditDelete)
                Assert.Equal(1, study.Drawings.Count)
                Undo(main)
                Assert.Equal(2, ActiveStudy(main).Drawings.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub NodesAddChildCutPasteToTheTopAndUndo()
        OnUiThread(
            Sub(main, dialogs)
                Dim study = ActiveStudy(main)
                Dim screen = Show(Of ControlNodes)(main, FormMain.OutlookBarMode.Nodes)
                Menu(main, main.mnuHazopEditAdd)
                ' Add2 adds a child of the first node, so the second node's ParentID is the first
                ' node's ID.
                Menu(main, main.mnuHazopEditAdd2)
                Dim child As Data.Node = study.Nodes(1)
                Assert.Equal(study.Nodes(0).ID, child.ParentID)

                ' Cut, then Paste with the top-level node selected, moves the child to the top
                ' level. The count stays at 2, and every ParentID becomes Guid.Empty.
                Menu(main, main.mnuHazopEditCut)
                screen.tvwTree.SelectedNode = screen.tvwTree.Nodes(0)
                Menu(main, main.mnuHazopEditPaste)
                Assert.Equal(2, study.Nodes.Count)
                Assert.True(study.Nodes.Cast(Of Data.Node).All(Function(node) node.ParentID = Guid.Empty))

                Undo(main)
                ' After Undo, at least one node has a parent again.
                Assert.Contains(ActiveStudy(main).Nodes.Cast(Of Data.Node), Function(node) node.ParentID <> Guid.Empty)
            End Sub)
    End Sub

    <Fact>
    Public Sub ParametersTakeNewGuideWordsAndDeletingClearsTheEditor()
        OnUiThread(
            Sub(main, dialogs)
                Dim study = ActiveStudy(main)
                ' The Deviations item shows ControlParameters only while parameter guide words are
                ' in use, which is the new project's setting.
                Assert.True(study.Setup.SetupDeviations.UseParameterGuideWords)
                Dim screen = Show(Of ControlParameters)(main, FormMain.OutlookBarMode.Deviations)
                ' Add creates a parameter, and Add2 gives it a guide word, which shows
                ' ControlGuideWord.
                Menu(main, main.mnuHazopEditAdd)
                Menu(main, main.mnuHazopEditAdd2)
                Assert.Equal(1, study.ParameterGuideWords.Count)
                Assert.IsType(Of ControlGuideWord)(Detail(screen.splSplit.Panel2))

                ' Deleting removes the guide word and its link to the parameter, and it clears the
                ' editor.
                Menu(main, main.mnuHazopEditDelete)
                Assert.Equal(0, study.GuideWords.Count)
                Assert.Equal(0, study.ParameterGuideWords.Count)
                Assert.IsNotType(Of ControlGuideWord)(Detail(screen.splSplit.Panel2))
                Undo(main)
                Assert.Equal(1, ActiveStudy(main).ParameterGuideWords.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub ParametersAddedFromALibraryFile()
        Dim file As String = WriteLibrary(Sub(l)
                                                   l.Parameters.Add(New Data.Parameter With {.Name = "Flow"})
                                                   l.Parameters.Add(New Data.Parameter With {.Name = "Level"})
                                               End Sub)
        Try
            OnUiThread(
                Sub(main, dialogs)
                    Dim study = ActiveStudy(main)
                    ' The library is registered and marked Selected so the screen's library panel
                    ' lists its contents.
                    study.Libraries.Add(New Data.Library(False, "Plant", file) With {.Selected = True})
                    Dim screen = Show(Of ControlParameters)(main, FormMain.OutlookBarMode.Deviations)
                    Click(screen.ctlLibrary.lnkSelectAllParameters)
                    Click(screen.ctlLibrary.lnkAddParameter)
                    ' The names are sorted before comparing, so the order in which they were added
                    ' does not matter.
                    Assert.Equal({"Flow", "Level"}, study.Parameters.Cast(Of Data.Parameter).Select(Function(p) p.Name).OrderBy(Function(n) n))
                    ' Removing the ticked library empties its list.
                    Dim tree = screen.ctlLibrary.ctlLibraryTree
                    ' The library's entry is taken as the first child of the last node under the
                    ' tree's root.
                    tree.tvwTree.SelectedNode = tree.tvwTree.Nodes(0).LastNode.Nodes(0)
                    Click(tree.lnkRemove)
                    Assert.Equal(0, screen.ctlLibrary.lvwParameters.Items.Count)
                    Undo(main)
                    Assert.Equal(0, ActiveStudy(main).Parameters.Count)
                End Sub)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub DeviationsAddDeleteAndUndo()
        OnUiThread(
            Sub(main, dialogs)
                Dim study = ActiveStudy(main)
                ' Turning parameter guide words off makes the Deviations item show
                ' ControlDeviations instead.
                study.Setup.SetupDeviations.UseParameterGuideWords = False
                Dim screen = Show(Of ControlDeviations)(main, FormMain.OutlookBarMode.Deviations)
                Menu(main, main.mnuHazopEditAdd)
                Menu(main, main.mnuHazopEditAdd)
                Assert.Equal(2, study.Deviations.Count)
                Menu(main, main.mnuHazopEditDelete)
                Assert.Equal(1, study.Deviations.Count)
                Undo(main)
                Assert.Equal(2, ActiveStudy(main).Deviations.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub ActionsAddTaskDeleteItAndUndo()
        OnUiThread(
            Sub(main, dialogs)
                Dim study = ActiveStudy(main)
                Dim screen = Show(Of ControlActions)(main, FormMain.OutlookBarMode.Actions)
                Menu(main, main.mnuHazopEditAdd)
                ' With the third child under the new action selected, Add2 creates a task there.
                screen.tvwTree.SelectedNode = screen.tvwTree.Nodes(0).Nodes(2)
                Menu(main, main.mnuHazopEditAdd2)
                Assert.Equal(1, study.Tasks.Count)
                Assert.IsType(Of ControlTask)(Detail(screen.splSplit.Panel2))
                Menu(main, main.mnuHazopEditDelete)
                Assert.Equal(0, study.Tasks.Count)
                Assert.IsNotType(Of ControlTask)(Detail(screen.splSplit.Panel2))
                Undo(main)
                Assert.Equal(1, ActiveStudy(main).Tasks.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub SummaryEditIsKeptWhenLeavingTheScreenAndUndone()
        OnUiThread(
            Sub(main, dialogs)
                Dim study = ActiveStudy(main)
                Dim screen = Show(Of ControlSummary)(main, FormMain.OutlookBarMode.Summary)
                screen.ctlDetail.DescriptionTextBox.Text = "Crude unit"
                ' Leaving the screen must write the edited description into Summary.Description.
                Show(Of ControlCompanies)(main, FormMain.OutlookBarMode.Personnel)
                Assert.Equal("Crude unit", study.Summary.Description)
                ' The summary screen is brought back before Undo.
                Show(Of ControlSummary)(main, FormMain.OutlookBarMode.Summary)
                Undo(main)
                Assert.NotEqual("Crude unit", ActiveStudy(main).Summary.Description)
            End Sub)
    End Sub

    <Fact>
    Public Sub SetupStudySheetHidesAColumn()
        OnUiThread(
            Sub(main, dialogs)
                Dim study = ActiveStudy(main)
                Dim screen = Show(Of ControlSetup)(main, FormMain.OutlookBarMode.Setup)
                ' The setup tree is found by name anywhere in the screen, and Study Sheet is
                ' searched among its second-level nodes.
                Dim tree = screen.Controls.Find("tvwTree", True).Cast(Of TreeView).Single
                Dim sheet = tree.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).First(Function(n) n.Text = "Study Sheet")
                tree.SelectedNode = sheet
                Dim detail = Assert.IsType(Of ControlSetupStudySheetDetail)(screen.Controls.Find("ControlSetupStudySheetDetail", True).FirstOrDefault)
                ' The box starts ticked. Unticking it and moving to the previous node stores the
                ' change in DisplayCauseNumbersInReports.
                Assert.True(detail.DisplayCauseNumbersCheckBox.Checked)
                detail.DisplayCauseNumbersCheckBox.Checked = False
                tree.SelectedNode = sheet.PrevNode
                Assert.False(study.Setup.SetupStudyGrid.DisplayCauseNumbersInReports)
                ' Resetting a cell format is an edit that can be undone.
                tree.SelectedNode = tree.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).First(Function(n) n.Text.StartsWith("Grid Cell Format")).Nodes(0)
                Click(screen.Controls.Find("btnReset", True).Single)
                tree.SelectedNode = sheet
                Assert.Equal("Edit study grid cell format", study._undo.Item(study._undo.Count - 1).Label)
            End Sub)
    End Sub

    ''' <summary>A library file as Project.Save writes one.</summary>
    Private Shared Function WriteLibrary(ByVal fill As Action(Of Data.Hazop)) As String
        ' A GUID-based file name keeps concurrent or leftover temporary files apart, and the
        ' .haz-libx extension is given to the library file.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".haz-libx")
        Dim library As New Data.Hazop
        library.PostRead(Nothing)
        ' The caller fills the new study's lists before it is serialised in the same XML form as a
        ' project.
        fill(library)
        Using writer As New Xml.XmlTextWriter(file, Text.Encoding.UTF8)
            Call New Xml.Serialization.XmlSerializer(GetType(Data.Hazop)).Serialize(writer, library)
        End Using
        Return file
    End Function

    <Fact>
    Public Sub LibraryOpenedFromTheRecentListEditsNodesAndParameters()
        Dim file As String = WriteLibrary(Sub(l) l.Parameters.Add(New Data.Parameter With {.Name = "Flow"}))
        Try
            OnUiThread(
                Sub(main, dialogs)
                    ' As the startup dialog's recent list hands a file over.
                    Dim opened As New ProjectSelectionEventArgs(ProjectSelectionEventArgs.SelectionMode.OpenProject, file, Project.ReadData(main, file))
                    GetType(FormMain).GetMethod("ProjectSelectionChanged", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {main, opened})
                    Dim library = ActiveStudy(main)
                    ' Opening this file is expected to put the main form into library mode.
                    Assert.Equal(Project.OperationModeOptions.Library, main.OperationMode)

                    ' In library mode, parameters have their own outlook-bar item, and the
                    ' library's "Flow" is its first entry.
                    Dim parameters = Show(Of ControlParameters)(main, FormMain.OutlookBarMode.Parameters)
                    Assert.Equal("Flow", parameters.tvwTree.Nodes(0).Nodes(0).Text)
                    Show(Of ControlNodes)(main, FormMain.OutlookBarMode.Nodes)
                    Menu(main, main.mnuHazopEditAdd)
                    Assert.Equal(1, library.Nodes.Count)
                    Menu(main, main.mnuHazopEditDelete)
                    Assert.Equal(0, library.Nodes.Count)
                    Undo(main)
                    Assert.Equal(1, ActiveStudy(main).Nodes.Count)
                End Sub)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub CompaniesMoveUpAndDown()
        OnUiThread(
            Sub(main, dialogs)
                Dim study = ActiveStudy(main)
                Dim screen = Show(Of ControlCompanies)(main, FormMain.OutlookBarMode.Personnel)
                Menu(main, main.mnuHazopEditAdd)
                Menu(main, main.mnuHazopEditAdd)
                ' RecordUp moves the second company to the top in both the study list and the
                ' tree, where the first node's tag holds the same object. RecordDown puts it back
                ' at index 1.
                Dim second As Data.Company = study.Companies(1)
                Menu(main, main.mnuHazopEditRecordUp)
                Assert.Same(second, study.Companies(0))
                Assert.Same(second, CType(screen.tvwTree.Nodes(0).Tag, NodeItem).ObjectData)
                Menu(main, main.mnuHazopEditRecordDown)
                Assert.Same(second, study.Companies(1))
            End Sub)
    End Sub

    <Fact>
    Public Sub DrawingsAddedFromALibraryFile()
        Dim file As String = WriteLibrary(Sub(l) l.Drawings.Add(New Data.Drawing With {.Name = "PID-001"}))
        Try
            OnUiThread(
                Sub(main, dialogs)
                    Dim study = ActiveStudy(main)
                    study.Libraries.Add(New Data.Library(False, "Plant", file) With {.Selected = True})
                    Dim screen = Show(Of ControlDrawings)(main, FormMain.OutlookBarMode.Drawings)
                    Click(screen.ctlLibrary.lnkSelectAll)
                    Click(screen.ctlLibrary.lnkAddSelection)
                    Assert.Equal("PID-001", study.Drawings.Cast(Of Data.Drawing).Single.Name)
                    Assert.Equal("PID-001", screen.tvwTree.Nodes(0).Text)
                    Undo(main)
                    Assert.Equal(0, ActiveStudy(main).Drawings.Count)
                End Sub)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub NodesAndActionsAddedFromALibraryFile()
        Dim file As String = WriteLibrary(Sub(l)
                                              l.Nodes.Add(New Data.Node("Reactor", l.Setup.SetupCustomNode))
                                              l.Actions.Add(New Data.Action With {.Name = "Fit a relief valve"})
                                          End Sub)
        Try
            OnUiThread(
                Sub(main, dialogs)
                    Dim study = ActiveStudy(main)
                    study.Libraries.Add(New Data.Library(False, "Plant", file) With {.Selected = True})
                    Dim nodes = Show(Of ControlNodes)(main, FormMain.OutlookBarMode.Nodes)
                    ' Select All followed by Add Selection copies every library entry into the
                    ' study. Each of the two screens has its own library panel.
                    Click(nodes.ctlLibrary.lnkSelectAll)
                    Click(nodes.ctlLibrary.lnkAddSelection)
                    Assert.Equal("Reactor", study.Nodes.Cast(Of Data.Node).Single.Name)
                    Dim actions = Show(Of ControlActions)(main, FormMain.OutlookBarMode.Actions)
                    Click(actions.ctlLibrary.lnkSelectAll)
                    Click(actions.ctlLibrary.lnkAddSelection)
                    Assert.Equal("Fit a relief valve", study.Actions.Cast(Of Data.Action).Single.Name)
                End Sub)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

End Class
