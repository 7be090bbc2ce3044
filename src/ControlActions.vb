''' <summary>
''' Edits a project's actions and their tasks. A tree lists each action with its child nodes, and
''' the second panel of splSplit hosts an editor for the selected action, task or study record.
''' Before a selection change, move, add or library import, pending edits are saved through
''' InternalSaveData, and a failed save stops the operation. Adds, deletes and pastes change the
''' shared HazopData Actions and Tasks collections, record undo steps where shown, and then refresh
''' the tree, the edit links and the library panel. When record numbers are on, action labels are
''' rebuilt from collection positions after saves, moves and deletes.
''' </summary>
Public Class ControlActions
    Inherits ControlTreeviewBase

#Region " Constructor / Destructor "

    ''' <summary>
    ''' Wires the link, tree and library events, applies the operation mode, translates the popup
    ''' menu texts and sets the splitter widths.
    ''' </summary>
    Public Sub New(ByVal Mode As Project.OperationModeOptions)

        ' This call is required by the Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' Both add links share one handler, which tells them apart by comparing sender with
        ' lnkAddAction.
        AddHandler Me.lnkAddAction.Click, AddressOf OnAddLinkClick
        AddHandler Me.lnkAddTask.Click, AddressOf OnAddLinkClick
        AddHandler Me.lnkDelete.Click, AddressOf OnDeleteLinkClick
        ' Up and down share one handler too, which passes True only when sender is lnkRecordUp.
        AddHandler Me.lnkRecordUp.Click, AddressOf OnRecordUpDownClick
        AddHandler Me.lnkRecordDown.Click, AddressOf OnRecordUpDownClick
        AddHandler Me.lnkSpelling.Click, AddressOf OnSpellCheckClick

        AddHandler Me.tvwTree.AfterSelect, AddressOf tvwTree_AfterSelect
        ' BeforeSelect is hooked so that the current editor is saved before the selection moves,
        ' and the move can be cancelled if that save fails.
        AddHandler Me.tvwTree.BeforeSelect, AddressOf tvwTree_BeforeSelect

        AddHandler Me.ctlLibrary.AddSelection, AddressOf ctlLibrary_AddSelection
        AddHandler Me.lnkHelp.Click, AddressOf OnHelpClick

        ' In Library mode the second panel of splMain is collapsed, so only the tree and the
        ' editor are shown.
        If Mode = Project.OperationModeOptions.Library Then
            Me.splMain.Panel2Collapsed = True
        End If

        Me.mnuPopAdd.Text = Translation.TranslateText("&Add Action")
        Me.mnuPopAdd2.Text = Translation.TranslateText("&Add Task")
        Me.BindAutocompleteMode(Me.ctlAutocompleteMode, Me.splSplit.Panel2)

        ' Both splitters get the same width from AppUtilities.DefaultIndex.
        Me.splSplit.SplitterWidth = CInt(AppUtilities.DefaultIndex)
        Me.splMain.SplitterWidth = CInt(AppUtilities.DefaultIndex)

    End Sub

#End Region

#Region " Public Method "

    ''' <summary>
    ''' Restores both splitter positions from the user settings, loads the library panel only in
    ''' Project mode, and then rebuilds the tree from scratch from the actions collection.
    ''' </summary>
    Public Overloads Sub LoadData(ByVal HazopData As Data.Hazop)

        ' Set the size & splitter properties
        Call AppUtilities.ApplySplitterState(Me.splMain, AppUserSettings.InstanceSettings.ActionsLibraryState)
        Call AppUtilities.ApplySplitterState(Me.splSplit, AppUserSettings.InstanceSettings.ActionsState)

        If HazopData._formMain.OperationMode = Project.OperationModeOptions.Project Then
            Call Me.ctlLibrary.LoadData(HazopData, Data.Library.SelectionMode.Actions)
        End If

        Call Me.Initialise(HazopData, Me.tvwTree)
        Me.tvwTree.ItemHeight = 20

        ' The editor panel is emptied because clearing the tree leaves no node selected to edit.
        Call AppUtilities.ClearSplitPanel2(Me.splSplit)

        Call Me.tvwTree.Nodes.Clear()

        ' Fill treeview with action nodes
        For Each objAction As Data.Action In Me.HazopData.Actions
            ' Actions whose name is blank or only spaces get no node. The index passed is still
            ' the position in the full collection, so if the second of three actions is blank, the
            ' third is added with index 2.
            If objAction.Name.Trim <> "" Then
                Call Me.AddActionTree(Me.tvwTree, Me.HazopData.Actions.IndexOf(objAction), objAction, Me.HazopData)

            End If
        Next

        ' Links and cut state are recomputed because the rebuilt tree has no selection yet.
        Me.UpdateEditMenus()

        Me.UpdateCutState()

    End Sub

    ''' <summary> 
    ''' Save and format data into hazop data
    ''' </summary>
    Private Function InternalSaveData() As Boolean

        ' Writes the hosted editor back through the base SaveData and reports whether this
        ' succeeded. Every operation that changes the tree or the collections calls this first.
        Dim blnRetVal As Boolean
        Dim objNodeItem As NodeItem

        blnRetVal = Me.SaveData(Me.tvwTree, Me.splSplit.Panel2)

        If Not Me.tvwTree.SelectedNode Is Nothing Then

            objNodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)

            ' Renumbering runs only after a successful save, with numbering on and an action
            ' selected, because a saved action may have a new name that its numbered label must
            ' show.
            If blnRetVal And Me.HazopData.Setup.SetupActions.ShowRecordNumber And objNodeItem.NodeKind = NodeItem.NodeType.Action Then
                Call Me.UpdateActionNumberNames()
            End If

        End If

        Return blnRetVal

    End Function

    ''' <summary>
    ''' The splitter states and the library are saved only when the editor save succeeds. Otherwise
    ''' nothing else is saved and False is returned.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean

        If Me.InternalSaveData() Then

            ' Save the library splitter state
            AppUserSettings.InstanceSettings.ActionsLibraryState = New ControlState(Me.splMain.SplitterDistance, Me.splMain.SplitterDistanceNormal, Me.splMain.Minimised)

            ' Save the sheet mode splitter state
            AppUserSettings.InstanceSettings.ActionsState = New ControlState(Me.splSplit.SplitterDistance, Me.splSplit.SplitterDistanceNormal, Me.splSplit.Minimised)

            If Me.HazopData._formMain.OperationMode = Project.OperationModeOptions.Project Then
                Call Me.ctlLibrary.SaveData()
            End If

            Return True
        End If

        Return False

    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' An ApplicationException is shown as a plain message owned by this control, and any other
    ''' exception goes to the exception dialog.
    ''' </summary>
    Private Sub OnAddLinkClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If sender Is lnkAddAction Then
                Call Me.Add(NodeItem.NodeType.Action)
            Else
                Call Me.Add(NodeItem.NodeType.Task)
            End If

        Catch ex As ApplicationException
            Call AppUtilities.ShowOwnedMessage(Me, ex.Message)

        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)

        End Try
    End Sub

    Private Sub OnRecordUpDownClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Call Me.RecordUpDownClick((sender Is Me.lnkRecordUp))

        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Saves first and then reads the selected node's Tag, so a node must be selected. Actions move
    ''' within the whole Actions collection, and any other node kind moves within Tasks. Labels are
    ''' index plus one, so if the third action moves to index 1, its label becomes "2: " and its
    ''' name.
    ''' </summary>
    Public Overrides Sub RecordUpDownClick(ByVal Up As Boolean)

        Dim objNodeItem As NodeItem

        If Me.InternalSaveData Then

            objNodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
            If objNodeItem.NodeKind = NodeItem.NodeType.Action Then

                Call Me.RecordUpDown(Me.HazopData.Actions, Up, True)

                If Me.HazopData.Setup.SetupActions.ShowRecordNumber Then
                    Call Me.UpdateActionNumberNames()
                End If

            Else
                Call Me.RecordUpDown(Me.HazopData.Tasks, Up, True)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Saves first and does nothing if the save fails. AddMode stays True until the Finally block,
    ''' which resets it even on an exception. While it is True, SetControlAction copies it into the
    ''' editor that is loaded for the new node.
    ''' </summary>
    Public Overrides Sub Add(ByVal Mode As NodeItem.NodeType)

        Dim objAction As Data.Action
        Dim objNode As TreeNode
        Dim objNodeItem As NodeItem
        Dim objActionParent As Data.Action
        Dim objNodeParent As TreeNode
        Dim objTask As Data.Task
        Dim objTaskNode As TreeNode

        If Me.InternalSaveData Then

            MyBase.Add(Mode)
            Me.AddMode = True

            Try
                ' A task is added only when a node is selected. With no selection, Mode Task adds
                ' nothing, but the library is still refreshed.
                If Mode = NodeItem.NodeType.Action Then

                    ' Create new action object
                    objAction = Me.HazopData.Actions.Unique()

                    ' Add to collection
                    Call Me.HazopData.Actions.Add(objAction)
                    Me.HazopData._undo.AddStep(Translation.TranslateText("Add action"))

                    ' Create node
                    Me.tvwTree.SelectedNode = Nothing
                    objNode = Me.AddActionTree(Me.tvwTree, Me.HazopData.Actions.IndexOf(objAction), objAction, Me.HazopData)
                    Me.tvwTree.SelectedNode = objNode
                    objNode.Expand()

                ElseIf Mode = NodeItem.NodeType.Task AndAlso Me.tvwTree.SelectedNode IsNot Nothing Then

                    ' Get parent action node
                    objNodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
                    ' From a Tasks folder the action is its parent. From a Task it is the
                    ' grandparent: Action, then Tasks folder, then Task. From an Action it is the node
                    ' itself, and the task goes into its Tasks folder.
                    If objNodeItem.NodeKind = NodeItem.NodeType.Tasks Then
                        objActionParent = CType(CType(Me.tvwTree.SelectedNode.Parent.Tag, NodeItem).ObjectData, Data.Action)
                        objNodeParent = Me.tvwTree.SelectedNode
                    ElseIf objNodeItem.NodeKind = NodeItem.NodeType.Action Then
                        objActionParent = CType(objNodeItem.ObjectData, Data.Action)
                        objNodeParent = Me.tvwTree.SelectedNode.Nodes(2)
                    Else
                        objActionParent = CType(CType(Me.tvwTree.SelectedNode.Parent.Parent.Tag, NodeItem).ObjectData, Data.Action)
                        objNodeParent = Me.tvwTree.SelectedNode.Parent
                    End If

                    ' Create new task object
                    objTask = Me.HazopData.Tasks.Unique()
                    ' The task is tied to its action only through ActionID, which UpdateMenuState
                    ' and PrepareDataForClipboard later use to find an action's tasks.
                    objTask.ActionID = objActionParent.ID
                    Call Me.HazopData.Tasks.Add(objTask)
                    Me.HazopData._undo.AddStep(Translation.TranslateText("Add task"))

                    Me.tvwTree.SelectedNode = Nothing
                    objTaskNode = Me.CreateNode(Me.tvwTree, objNodeParent, objTask, objTask.Label, NodeItem.NodeType.Task, -1, True)
                    Me.tvwTree.SelectedNode = objTaskNode

                End If

                ' The library is refreshed after either kind of add.
                Call Me.ctlLibrary.UpdateLibraryItems()

            Finally
                Me.AddMode = False
            End Try

        End If

    End Sub

    Private Sub OnDeleteLinkClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Call Me.DeleteClick()

        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)

        End Try
    End Sub

    Private Sub OnSpellCheckClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Call Me.SpellCheckClick()

        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Only ApplicationException is caught here and shown as a message. Other exceptions go to the
    ''' caller, such as OnDeleteLinkClick, which shows the exception dialog. Reads the selected
    ''' node, so a node must be selected.
    ''' </summary>
    Public Overrides Sub DeleteClick()

        Dim objNodeItem As NodeItem
        Dim objAction As Data.Action
        Dim objTask As Data.Task

        Try

            MyBase.DeleteClick()

            objNodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
            ' Only Action and Task nodes are deleted. For a Tasks folder node nothing is removed,
            ' but the links and the library are still refreshed.
            Select Case objNodeItem.NodeKind

                Case NodeItem.NodeType.Action
                    objAction = CType(objNodeItem.ObjectData, Data.Action)
                    Me.HazopData.Actions.Remove(objAction)
                    Me.HazopData._undo.AddStep(Translation.TranslateText("Delete action"))
                    Me.tvwTree.SelectedNode.Remove()
                    ' Later actions shift down one index, so deleting the second of four actions
                    ' turns the old "3: " label into "2: ".
                    If Me.HazopData.Setup.SetupActions.ShowRecordNumber Then
                        Call Me.UpdateActionNumberNames()
                    End If

                    ' If the tree is left with no selection after the removal, the editor panel is
                    ' cleared here because no AfterSelect will load a new one.
                    If Me.tvwTree.SelectedNode Is Nothing Then
                        Call Me.SetControlAction(Nothing)
                    End If

                Case NodeItem.NodeType.Task
                    objTask = CType(objNodeItem.ObjectData, Data.Task)
                    Me.HazopData.Tasks.Remove(objTask)
                    Me.HazopData._undo.AddStep(Translation.TranslateText("Delete task"))
                    Me.tvwTree.SelectedNode.Remove()
                    If Me.tvwTree.SelectedNode Is Nothing Then Call Me.SetControlAction(Nothing)

            End Select

            Call Me.UpdateEditMenus()

            Call Me.ctlLibrary.UpdateLibraryItems()

        Catch ex As ApplicationException
            Call AppUtilities.ShowOwnedMessage(Me, ex.Message)

        End Try

    End Sub

    Public Overrides Sub CreateCustomColumns(ByVal ReportDesign As Reporting.Reports.Design)

    End Sub

#Region " Library Events "

    ''' <summary>
    ''' Copies each chosen library action into the project unless FindByName already finds one with
    ''' that name. For example, choosing three actions where one name exists adds two and sets one
    ''' status message. A single undo step covers the whole batch and is recorded even if nothing
    ''' was added.
    ''' </summary>
    Private Sub ctlLibrary_AddSelection(ByVal sender As Object, ByVal e As LibraryAddEventArgs)

        ' Add one or more items from the library

        Dim objAction As Data.Action
        Dim objActionNew As Data.Action
        Dim strAddMessage As String

        Try

            If Me.InternalSaveData Then

                ' Copy the selected actions to the project
                strAddMessage = ""
                For Each objAction In e.Objects
                    If Me.HazopData.Actions.FindByName(objAction.Name) Is Nothing Then
                        objActionNew = New Data.Action
                        ' The project gets a new Action object filled by Copy, not the library
                        ' instance itself.
                        Call objActionNew.Copy(objAction)

                        ' Create action node
                        Call Me.HazopData.Actions.Add(objActionNew)
                        Call Me.AddActionTree(Me.tvwTree, Me.HazopData.Actions.IndexOf(objActionNew), objActionNew, Me.HazopData)

                    Else
                        strAddMessage = Translation.TranslateText("Not all the actions could be copied as they already exist in the project.")
                    End If

                Next

                Me.HazopData._undo.AddStep(Translation.TranslateText("Add library actions"))

                If strAddMessage <> "" Then
                    Me.HazopData._formMain.UpdateStatusText = strAddMessage
                End If

            End If

        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Moves the computed MenuState onto the links, then raises OnUpdateEditMenus so that listeners
    ''' can update their own menus from the same state.
    ''' </summary>
    Private Sub UpdateEditMenus()

        Dim objMenuState As MenuState
        objMenuState = Me.UpdateMenuState

        Me.lnkDelete.Enabled = objMenuState.Delete
        Me.lnkAddAction.Enabled = objMenuState.Add
        Me.lnkAddTask.Enabled = objMenuState.Add2
        Me.lnkSpelling.Enabled = objMenuState.Spelling
        Me.lnkRecordDown.Enabled = objMenuState.RecordDown
        Me.lnkRecordUp.Enabled = objMenuState.RecordUp

        ' Raise the edit menu event
        Call Me.OnUpdateEditMenus(New EventArgs)

    End Sub

    ''' <summary>
    ''' Loads the editor for the newly selected node first, then recomputes which links apply to it.
    ''' </summary>
    Private Sub tvwTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

        Try
            ' Update the menu state
            Call Me.SetControlAction(e.Node)
            Call Me.UpdateEditMenus()

        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

    ''' <summary>
    ''' A failed save cancels the selection change, so the user stays on the record being edited. If
    ''' the save throws, the dialog is shown but the change is not cancelled.
    ''' </summary>
    Private Sub tvwTree_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)

        Try
            ' Save the current data
            If Not Me.InternalSaveData Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Chooses the editor from the NodeKind of the tree's current SelectedNode. With no selection,
    ''' a NodeItem of kind None is used, which clears the panel.
    ''' </summary>
    Private Sub SetControlAction(ByVal objTreeNode As System.Windows.Forms.TreeNode)

        Dim objNodeItem As NodeItem
        Dim ctlActionSelection As ControlAction
        Dim ctlStudyRecords As ControlStudyRecords
        Dim blnNew As Boolean
        Dim ctlTask As ControlTask

        Try
            objNodeItem = New NodeItem(NodeItem.NodeType.None, Nothing)
            If Not Me.tvwTree.SelectedNode Is Nothing Then
                objNodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
            End If

            Select Case objNodeItem.NodeKind

                Case NodeItem.NodeType.Action
                    ' ShowHostedControl places the named control type into Panel2 and returns it.
                    ' The editor then gets the add flag, the node label and the data object.
                    ctlActionSelection = CType(AppUtilities.ShowHostedControl(Me.splSplit.Panel2.Controls, "Hazop.ControlAction", Project.OperationModeOptions.Project, False, False), ControlAction)
                    ctlActionSelection.AddMode = Me.AddMode
                    ctlActionSelection.NodeName = Me.tvwTree.SelectedNode.Text
                    ctlActionSelection.LoadData(Me.HazopData, objNodeItem.ObjectData)
                    ctlActionSelection.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)

                Case NodeItem.NodeType.StudyRecord
                    blnNew = False
                    ctlStudyRecords = CType(AppUtilities.ShowHostedControl(Me.splSplit.Panel2.Controls, "Hazop.ControlStudyRecords", Project.OperationModeOptions.Project, blnNew, False), ControlStudyRecords)
                    If blnNew Then
                        AddHandler ctlStudyRecords.Maximise, AddressOf ctlStudyRecords_Maximise
                    End If
                    Dim objStudyRecord As Data.StudyRecord = CType(objNodeItem.ObjectData, Data.StudyRecord)
                    ' A study record node sits two levels below its action, so the grandparent's
                    ' ID limits the loaded study records to that action in SubsetMode.Action.
                    Dim guidActionID As Guid = CType(Me.tvwTree.SelectedNode.Parent.Parent.Tag, NodeItem).ObjectData.ID
                    ctlStudyRecords.MaximiseButtonVisible = False
                    ctlStudyRecords.NodeName = Me.tvwTree.SelectedNode.Text
                    ctlStudyRecords.LoadData(Me.HazopData, objStudyRecord.SessionID, objStudyRecord.NodeID, objStudyRecord.ParameterID, objStudyRecord.GuideWordID, objStudyRecord.DeviationID, True, objStudyRecord.IsParameterGuideWordRecord, Data.StudyRecords.SubsetMode.Action, New Data.GuidEx(guidActionID))

                Case NodeItem.NodeType.Task
                    ctlTask = CType(AppUtilities.ShowHostedControl(Me.splSplit.Panel2.Controls, "Hazop.ControlTask", Project.OperationModeOptions.Project, False, False), ControlTask)
                    ctlTask.AddMode = Me.AddMode
                    ctlTask.NodeName = Me.tvwTree.SelectedNode.Text
                    ctlTask.LoadData(Me.HazopData, objNodeItem.ObjectData)
                    ctlTask.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)

                ' Tasks folder nodes, and any kind not handled above, leave the editor panel
                ' empty.
                Case Else

                    Call AppUtilities.ClearSplitPanel2(Me.splSplit)

            End Select

        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Both add commands are always offered, with translated labels that match the popup menu texts
    ''' set in the constructor.
    ''' </summary>
    Public Overrides ReadOnly Property UpdateAddMenuState() As AddMenuState
        Get
            Dim objMenuState As New AddMenuState(True, True)
            objMenuState.AddText = Translation.TranslateText("&Add Action")
            objMenuState.Add2Text = Translation.TranslateText("&Add Task")
            Return objMenuState

        End Get
    End Property

    ''' <summary>
    ''' Add is always allowed, and everything else depends on the selected node. Cut is enabled for
    ''' tasks but not actions, and a Tasks folder allows only adding a task.
    ''' </summary>
    Public Overrides ReadOnly Property UpdateMenuState() As MenuState
        Get
            Dim objMenuState As New MenuState
            Dim objNodeItem As NodeItem
            Dim objTasks As Data.Tasks
            Dim guidActionID As Guid

            ' Update the add item
            objMenuState.Add = True

            If Not Me.tvwTree.SelectedNode Is Nothing Then

                objNodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)

                Select Case objNodeItem.NodeKind

                    Case NodeItem.NodeType.Action
                        objMenuState.Copy = True
                        objMenuState.Cut = False
                        objMenuState.Delete = True
                        objMenuState.Spelling = True
                        ' Action moves are judged against the whole Actions list. With four
                        ' actions, the last one is at index 3, and 3 < 3 is false, so RecordDown
                        ' stays off.
                        If Me.HazopData.Actions.IndexOf(CType(objNodeItem.ObjectData, Data.Action)) < Me.HazopData.Actions.Count - 1 Then
                            objMenuState.RecordDown = True
                        End If
                        If Me.HazopData.Actions.IndexOf(CType(objNodeItem.ObjectData, Data.Action)) > 0 Then
                            objMenuState.RecordUp = True
                        End If

                    Case NodeItem.NodeType.Tasks
                        ' Add only task operation
                        objMenuState.Add2 = True

                    Case NodeItem.NodeType.Task
                        objMenuState.Copy = True
                        objMenuState.Cut = True
                        objMenuState.Delete = True
                        objMenuState.Add2 = True
                        objMenuState.Spelling = True
                        ' Task moves are judged only within the tasks of the owning grandparent
                        ' action. For example, with three tasks and the first selected, index 0
                        ' enables RecordDown but not RecordUp.
                        guidActionID = CType(Me.tvwTree.SelectedNode.Parent.Parent.Tag, NodeItem).ObjectData.ID
                        objTasks = Me.HazopData.Tasks.GetSubset(guidActionID)

                        If objTasks.IndexOf(CType(objNodeItem.ObjectData, Data.Task)) < objTasks.Count - 1 Then
                            objMenuState.RecordDown = True
                        End If

                        If objTasks.IndexOf(CType(objNodeItem.ObjectData, Data.Task)) > 0 Then
                            objMenuState.RecordUp = True
                        End If

                End Select
            End If

            Return objMenuState
        End Get
    End Property

    ''' <summary>
    ''' Actions can be pasted whenever a node is selected. Tasks can be pasted only onto a Tasks
    ''' folder or a task node. The result is also applied to the popup Paste item.
    ''' </summary>
    Public Overrides ReadOnly Property PasteEnabled() As Boolean
        Get
            Dim blnReturn As Boolean

            blnReturn = False
            If Not Me.tvwTree.SelectedNode Is Nothing Then

                If Clipboard.CurrentDataMode() = Clipboard.DataMode.Action Then
                    blnReturn = True

                ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.Task Then
                    Select Case CType(Me.tvwTree.SelectedNode.Tag, NodeItem).NodeKind
                        Case NodeItem.NodeType.Tasks, NodeItem.NodeType.Task
                            blnReturn = True
                    End Select
                End If
            End If

            Me.mnuPopPaste.Enabled = blnReturn
            Return blnReturn
        End Get
    End Property

    ''' <summary>
    ''' Reads the selected node, so one must be selected. A copied action carries every task whose
    ''' ActionID matches its ID, so a paste can rebuild it with its tasks. A copied task goes alone.
    ''' </summary>
    Public Overrides Sub PrepareDataForClipboard(ByVal CopyMode As Clipboard.CopyMode, ByVal Clipboard As Clipboard)

        Dim objTask As Data.Task
        Dim objAction As Data.Action
        Dim objNodeItem As NodeItem

        With Clipboard
            objNodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
            Select Case objNodeItem.NodeKind

                Case NodeItem.NodeType.Action
                    .DataFormat = Calbezo.Hazop.Clipboard.FormatNameFor(Calbezo.Hazop.Clipboard.DataMode.Action)
                    objAction = CType(objNodeItem.ObjectData, Data.Action)
                    .Actions.Add(objAction)
                    ' Add in action tasks
                    For Each objTask In Me.HazopData.Tasks
                        If objTask.ActionID = objAction.ID Then
                            .Tasks.Add(objTask)
                        End If
                    Next

                Case NodeItem.NodeType.Task
                    .DataFormat = Calbezo.Hazop.Clipboard.FormatNameFor(Calbezo.Hazop.Clipboard.DataMode.Task)
                    .Tasks.Add(objNodeItem.ObjectData)

            End Select
        End With

    End Sub

    ''' <summary>
    ''' Each pasted action or task is built by its copy constructor from the clipboard object, gets
    ''' a name that MakeUniqueName returns for the target collection, and gets a tree node.
    ''' </summary>
    Public Overrides Sub ExtractDataFromClipboard(ByVal Clipboard As Clipboard)

        Dim objTaskNew As Data.Task
        Dim objTask As Data.Task
        Dim objAction As Data.Action
        Dim objActionNew As Data.Action
        Dim objNodeParent As TreeNode
        Dim objNodeItem As NodeItem


        If Calbezo.Hazop.Clipboard.CurrentDataMode() = Calbezo.Hazop.Clipboard.DataMode.Action Then

            For Each objAction In Clipboard.Actions

                ' Copy the action
                objActionNew = New Data.Action(objAction)
                objActionNew.Name = Me.HazopData.Actions.MakeUniqueName(objActionNew.Name)
                Me.HazopData.Actions.Add(objActionNew)

                ' Selection is cleared and reset so that the new action node becomes selected, and
                ' its child nodes are then used as the parent for its tasks.
                Me.tvwTree.SelectedNode = Nothing
                Me.tvwTree.SelectedNode = Me.AddActionTree(Me.tvwTree, Me.HazopData.Actions.IndexOf(objActionNew), objActionNew, Me.HazopData)

                ' Copy the action tasks
                For Each objTask In Clipboard.Tasks
                    objTaskNew = New Data.Task(objTask)
                    ' Each copied task is tied to the new action's ID, not to the ID of the action
                    ' it was copied from.
                    objTaskNew.ActionID = objActionNew.ID
                    objTaskNew.Name = Me.HazopData.Tasks.MakeUniqueName(objTaskNew.Name)

                    Me.HazopData.Tasks.Add(objTaskNew)
                    Call Me.CreateNode(Me.tvwTree, Me.tvwTree.SelectedNode.Nodes(1), objTaskNew, objTaskNew.Label, NodeItem.NodeType.Task, -1, True)
                Next


            Next

        ElseIf Calbezo.Hazop.Clipboard.CurrentDataMode() = Calbezo.Hazop.Clipboard.DataMode.Task Then
            ' Get parent action node
            objNodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
            If objNodeItem.NodeKind = NodeItem.NodeType.Tasks Then
                objNodeParent = Me.tvwTree.SelectedNode
            Else
                objNodeParent = Me.tvwTree.SelectedNode.Parent
            End If
            Dim objActionParent As Data.Action = CType(CType(objNodeParent.Tag, NodeItem).ObjectData, Data.Action)


            For Each objTask In Clipboard.Tasks
                objTaskNew = New Data.Task(objTask)
                objTaskNew.ActionID = objActionParent.ID
                objTaskNew.Name = Me.HazopData.Tasks.MakeUniqueName(objTaskNew.Name)
                Me.HazopData.Tasks.Add(objTaskNew)
                ' Each pasted task is selected in turn, so the last one pasted ends up selected.
                Me.tvwTree.SelectedNode = Nothing
                Me.tvwTree.SelectedNode = Me.CreateNode(Me.tvwTree, objNodeParent, objTaskNew, objTaskNew.Label, NodeItem.NodeType.Task, -1, True)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Add maps to a new action and Add2 to a new task, matching the labels from
    ''' UpdateAddMenuState.
    ''' </summary>
    Protected Overrides Sub OnAddClick(ByVal e As System.EventArgs)

        Me.Add(NodeItem.NodeType.Action)

    End Sub

    Protected Overrides Sub OnAdd2Click(ByVal e As System.EventArgs)

        Me.Add(NodeItem.NodeType.Task)

    End Sub

    Protected Overrides Sub OnDeleteClick(ByVal e As System.EventArgs)

        Me.DeleteClick()

    End Sub

    Public Overrides Sub AddClick()

        Me.Add(NodeItem.NodeType.Action)

    End Sub

    Public Overrides Sub Add2Click()

        Me.Add(NodeItem.NodeType.Task)

    End Sub

    ''' <summary>
    ''' Forwards to the editor hosted first in Panel2, so an editor must be shown. The Spelling link
    ''' is enabled only for Action and Task nodes, which load one.
    ''' </summary>
    Public Overrides Sub SpellCheckClick()

        ' Execute the custom control spell check
        Dim ctlBase As ControlBase = CType(Me.splSplit.Panel2.Controls(0), ControlBase)
        Call ctlBase.SpellCheckClick()

    End Sub
    ''' <summary>
    ''' Maximising hides the tree, the library pane, the first table row (absolute height 0) and
    ''' olbControl. Restoring returns that row to AutoSize. The main form's layout is suspended so
    ''' all of these changes apply in one pass.
    ''' </summary>
    Private Sub ctlStudyRecords_Maximise(ByVal sender As Object, ByVal e As MaximiseEventArgs)

        Try
            Me.HazopData._formMain.SuspendLayout()

            If e.Maximised Then
                Me.splSplit.Panel1Collapsed = True
                Me.splMain.Panel2Collapsed = True
                Me.TableLayoutPanel1.RowStyles(0).SizeType = SizeType.Absolute
                Me.TableLayoutPanel1.RowStyles(0).Height = 0
                Me.HazopData._formMain.olbControl.Visible = False
            Else
                Me.splSplit.Panel1Collapsed = False
                Me.splMain.Panel2Collapsed = False
                Me.TableLayoutPanel1.RowStyles(0).SizeType = SizeType.AutoSize
                Me.HazopData._formMain.olbControl.Visible = True
            End If
            Me.HazopData._formMain.ResumeLayout(True)
        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

    Private Sub OnHelpClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Me.RaiseHelpRequested()
        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)

        End Try


    End Sub

    ''' <summary>
    ''' Labels each top-level node as its collection index plus one, a colon and a space, then the
    ''' name, so index 0 named "Pump check" shows "1: Pump check". The selected node's new text is
    ''' then copied into the editor hosted first in Panel2, cast as ControlAction.
    ''' </summary>
    Private Sub UpdateActionNumberNames()

        Dim nodeAction As TreeNode
        Dim objAction As Data.Action
        Dim lngActionNumber As Integer
        Dim ctlActionSelection As ControlAction

        For Each nodeAction In Me.tvwTree.Nodes
            objAction = CType(CType(nodeAction.Tag, NodeItem).ObjectData, Data.Action)
            lngActionNumber = Me.HazopData.Actions.IndexOf(objAction)
            nodeAction.Text = (lngActionNumber + 1).ToString & ": " & objAction.Name
        Next

        If Not Me.tvwTree.SelectedNode Is Nothing Then
            ctlActionSelection = CType(Me.splSplit.Panel2.Controls(0), ControlAction)
            ctlActionSelection.NodeName = Me.tvwTree.SelectedNode.Text
        End If

    End Sub

    ''' <summary>
    ''' Picks the help page from the selected node's kind. With no selection or kind None it shows
    ''' the actions list page, for an action the single action page, and for a task or Tasks folder
    ''' the tasks page. Other kinds show no page, but the event is still marked handled.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)

        Try
            If Not Me.tvwTree.SelectedNode Is Nothing Then
                Dim objNodeItem As NodeItem = DirectCast(Me.tvwTree.SelectedNode.Tag, NodeItem)
                If objNodeItem.NodeKind = NodeItem.NodeType.None Then
                    Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Actions.htm")
                ElseIf objNodeItem.NodeKind = NodeItem.NodeType.Action Then
                    Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Action.htm")
                ElseIf objNodeItem.NodeKind = NodeItem.NodeType.Task Or objNodeItem.NodeKind = NodeItem.NodeType.Tasks Then
                    Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Tasks.htm")
                End If
            Else
                Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Actions.htm")
            End If
            hevent.Handled = True
        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)

        End Try


    End Sub

#End Region

End Class
