' Edits the study's node hierarchy in a tree view: a fixed "All Nodes" root holds top-level nodes,
' nested child nodes, and each node's parameter or deviation entries, while the right-hand split
' panel hosts a ControlNode editor for the selected node. Almost every editing path (selection
' change, add, move, library import) first calls SaveDataLocal, and stops if the hosted editor
' fails to save, so invalid edits are never left behind. Changes go to HazopData.Nodes first, then
' an undo step is recorded, then the matching tree items are created, moved or removed. Cut, copy
' and paste work through a Clipboard object filled by a downward tree traversal. Tree lookups by
' node ID go through FindNodeID, which leaves its result in the shared m_returnValue field.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting.Reports
Imports Calbezo.Reporting

Public Class ControlNodes
    Inherits ControlTreeviewBase

    ''' <summary>
    ''' Fixed at construction. In Library mode the library pane is collapsed and never loaded; in
    ''' Project mode it is loaded and saved with the nodes.
    ''' </summary>
    Private m_ProjectMode As Project.OperationModeOptions
    ''' <summary>
    ''' Result slot for FindNodeID. Every caller sets it to Nothing before a traversal and reads it
    ''' afterwards, so a stale match from an earlier search is never reused.
    ''' </summary>
    Private m_returnValue As TreeNode

#Region "  Constructors  "

    ''' <summary>
    ''' With no mode given, the control opens in Project mode, library pane included.
    ''' </summary>
    Public Sub New()
        Me.New(Project.OperationModeOptions.Project)

    End Sub

    ''' <summary>
    ''' Translation and handler wiring happen after InitializeComponent, because the child controls
    ''' don't exist before it runs.
    ''' </summary>
    Public Sub New(Mode As Project.OperationModeOptions)
        MyBase.New()

        m_ProjectMode = Mode

        InitializeComponent()

        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' Both add links share one handler, which tells them apart by sender, so a sibling node
        ' and a child node are added by the same Add method.
        AddHandler lnkAddNode.Click, AddressOf lnkAdd_Click
        AddHandler lnkAddChildNode.Click, AddressOf lnkAdd_Click
        AddHandler lnkDelete.Click, AddressOf lnkDelete_Click
        AddHandler lnkRecordUp.Click, AddressOf lnkRecord_Click
        AddHandler lnkRecordDown.Click, AddressOf lnkRecord_Click
        AddHandler tvwTree.AfterSelect, AddressOf tvwTree_AfterSelect
        AddHandler tvwTree.BeforeSelect, AddressOf tvwTree_BeforeSelect
        AddHandler lnkSpelling.Click, AddressOf lnkSpelling_Click
        AddHandler ctlLibrary.AddSelection, AddressOf ctlLibrary_AddSelection
        AddHandler lnkHelp.Click, AddressOf lnkHelp_Click

        ' Library mode collapses Panel2 of splMain, which holds the library browser, so only the
        ' node tree and its editor remain.
        If m_ProjectMode = Project.OperationModeOptions.Library Then
            splMain.Panel2Collapsed = True
        End If

        BindAutocompleteMode(ctlAutocompleteMode, splSplit.Panel2)

        splSplit.SplitterWidth = CInt(AppUtilities.DefaultIndex)
        splMain.SplitterWidth = CInt(AppUtilities.DefaultIndex)
    End Sub


#End Region

#Region "  Methods  "

#Region "    Public  "

    ''' <summary>
    ''' Rebuilds the whole tree from HazopData, discarding any tree items and hosted editor left
    ''' from a previous load.
    ''' </summary>
    Public Overrides Sub LoadData(HazopData As Data.Hazop)
        ' Splitter layouts are restored before the null check, so the panes are laid out even when
        ' there is no data to show.
        AppUtilities.ApplySplitterState(splMain, AppUserSettings.InstanceSettings.NodesLibraryState)
        AppUtilities.ApplySplitterState(splSplit, AppUserSettings.InstanceSettings.NodesState)

        If HazopData Is Nothing Then
            Exit Sub
        End If

        If m_ProjectMode = Project.OperationModeOptions.Project Then
            ctlLibrary.LoadData(HazopData, Data.Library.SelectionMode.Nodes)
        End If

        ' The base class must be initialised with the data and tree before CreateNode and
        ' AddNodeTree are used below.
        MyBase.Initialise(HazopData, Me.tvwTree)

        AppUtilities.ClearSplitPanel2(splSplit)

        tvwTree.Nodes.Clear()

        Dim tn As TreeNode
        Dim node As Data.Node

        ' The root item has no data object and is of kind AllNodes. Code elsewhere checks for this
        ' kind to mean "top level" and maps it to Guid.Empty as the parent ID.
        tn = MyBase.CreateNode(tvwTree, Nothing, Nothing, Translation.TranslateText("All Nodes"), NodeItem.NodeType.AllNodes, -1, True)

        ' Only nodes with an empty ParentID start a branch here. The full collection is passed in
        ' so each branch's descendants can be found from it.
        For Each node In HazopData.Nodes
            If node.ParentID = Guid.Empty Then
                MyBase.AddNodeTree(tvwTree, tn, HazopData.Nodes, node, False)
            End If
        Next
        tn.Expand()

        SetMenu()
        MyBase.UpdateCutState()
    End Sub

    ''' <summary>
    ''' Delegates to the base save of whatever editor is hosted in the right panel. A False result
    ''' means the edit was rejected, and callers treat it as a reason not to go on.
    ''' </summary>
    Private Function SaveDataLocal() As Boolean
        Return MyBase.SaveData(tvwTree, splSplit.Panel2)
    End Function

    ''' <summary>
    ''' Splitter positions and the library are saved only when the node editor saved, so a failed
    ''' save leaves user settings untouched.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean
        If SaveDataLocal() Then
            AppUserSettings.InstanceSettings.NodesLibraryState = New ControlState(splMain.SplitterDistance, splMain.SplitterDistanceNormal, splMain.Minimised)
            AppUserSettings.InstanceSettings.NodesState = New ControlState(splSplit.SplitterDistance, splSplit.SplitterDistanceNormal, splSplit.Minimised)

            If HazopData._formMain.OperationMode = Project.OperationModeOptions.Project Then
                ctlLibrary.SaveData()
            End If

            Return True
        End If

        Return False
    End Function

#Region "      Events  "

    ''' <summary>
    ''' ApplicationException is shown as a plain owned message, while any other exception gets the
    ''' full exception dialog. This split is repeated in DeleteClick.
    ''' </summary>
    Private Sub lnkAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender Is lnkAddChildNode Then
                Me.Add(NodeItem.NodeType.NodeChild)
            Else
                Me.Add(NodeItem.NodeType.Node)
            End If
        Catch ex As ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkRecord_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The sender decides the direction: True when the up link was clicked, otherwise down.
            RecordUpDownClick(sender Is lnkRecordUp)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.DeleteClick()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkSpelling_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.SpellCheckClick()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each flag of UpdateMenuState onto the matching link, then raises the base
    ''' notification so the edit menus elsewhere refresh from the same state.
    ''' </summary>
    Private Sub SetMenu()

        With Me.UpdateMenuState
            lnkDelete.Enabled = .Delete
            lnkAddNode.Enabled = .Add
            lnkAddChildNode.Enabled = .Add2
            lnkSpelling.Enabled = .Spelling
            lnkRecordDown.Enabled = .RecordDown
            lnkRecordUp.Enabled = .RecordUp
        End With

        MyBase.OnUpdateEditMenus(New System.EventArgs)
    End Sub

    Private Sub tvwTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Try
            DisplayNodeItemDetails(e.Node)

            SetMenu()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the tree selection moves. If the hosted editor won't save, e.Cancel keeps the
    ''' current node selected.
    ''' </summary>
    Private Sub tvwTree_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
        Try
            ' Validate changes before navigating elsewhere.

            If SaveDataLocal() = False Then
                e.Cancel = True
            End If

            ' When the node being left was a Node whose editor reports changes, its parameter or
            ' deviation children are restyled by ValidateChildren. This keeps their grey or normal
            ' look matching the saved selection flags.
            If tvwTree.SelectedNode Is Nothing = False Then

                Dim NodeParent As NodeItem
                NodeParent = CType(tvwTree.SelectedNode.Tag, NodeItem)
                If NodeParent.NodeKind = NodeItem.NodeType.Node Then
                    With CType(splSplit.Panel2.Controls.Item(0), ControlNode)
                        If .IsModified Then
                            TraverseNode(TraverseDirection.Down, tvwTree.SelectedNode, AddressOf ValidateChildren, NodeParent.ObjectData)
                        End If
                    End With
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a ControlNode editor for Node items and empties the right panel for any other kind,
    ''' such as the root or a parameter or deviation entry.
    ''' </summary>
    Private Sub DisplayNodeItemDetails(ByVal tn As TreeNode)
        Try

            Dim nodeItem As NodeItem
            Dim control As ControlNode

            nodeItem = CType(tn.Tag, NodeItem)

            If nodeItem.NodeKind = NodeItem.NodeType.Node Then

                ' Updating is True when the panel already held a ControlNode before the call. The
                ' SelectionChanged handler is then added only for a newly shown editor, not on
                ' each selection.
                Dim Updating As Boolean = False
                If splSplit.Panel2.Controls.Count > 0 Then
                    If TypeOf (splSplit.Panel2.Controls.Item(0)) Is ControlNode Then
                        Updating = True
                    End If
                End If

                control = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlNode", Project.OperationModeOptions.Project, False, False), ControlNode)

                If Updating = False Then
                    AddHandler control.SelectionChanged, AddressOf Me.SelectionChanged
                End If

                ' AddMode is copied before LoadData, so an editor opened for a just-created node
                ' knows it is in add mode. Add sets this flag before selecting the new item.
                control.AddMode = MyBase.AddMode

                With control
                    .NodeName = tvwTree.SelectedNode.Text
                    .LoadData(HazopData, nodeItem.ObjectData)
                    .ctlGeneral.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)
                End With

            Else
                AppUtilities.ClearSplitPanel2(splSplit)
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#Region "        Libraries  "

    ''' <summary>
    ''' Imports the nodes picked in the library as top-level project nodes, after the current editor
    ''' has saved.
    ''' </summary>
    Private Sub ctlLibrary_AddSelection(ByVal sender As Object, ByVal e As LibraryAddEventArgs)
        Try
            Dim errorMessage As String

            If SaveDataLocal() Then
                errorMessage = ""
                For Each node As Data.Node In e.Objects
                    ' Names must be unique in the project. A library node whose name already
                    ' exists is skipped, and the user is told through the status text.
                    If HazopData.Nodes.FindByName(node.Name) Is Nothing Then
                        Dim newNode As New Data.Node

                        ' COPY LIBRARY ITEM TO PROJECT

                        newNode.Copy(node)
                        ' Library nodes are always brought in at the top level, under the All
                        ' Nodes root, whatever their parent was in the library.
                        newNode.ParentID = Guid.Empty

                        HazopData.Nodes.Add(newNode)

                        CreateNode(tvwTree, tvwTree.Nodes(0), newNode, newNode.Name, NodeItem.NodeType.Node, -1, True)
                    Else
                        ' A library node already exists
                        errorMessage = Translation.TranslateText("Not all the nodes could be copied as they already exist in the project.")
                    End If
                Next

                ' One undo step covers the whole batch. It is recorded even when every selected
                ' node was skipped as a duplicate.
                HazopData._undo.AddStep(Translation.TranslateText("Add library nodes"))

                If errorMessage <> "" Then
                    HazopData._formMain.UpdateStatusText = errorMessage
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

#End Region

#End Region

    ''' <summary>
    ''' Moves the selected node one place among its siblings. For a top-level node, RecordUpDown is
    ''' called with True and the method returns without rebuilding the tree. For a nested node it is
    ''' called with False, the tree is reloaded, and the moved node is found again by ID and
    ''' reselected.
    ''' </summary>
    Public Overrides Sub RecordUpDownClick(Up As System.Boolean)

        If Me.SaveDataLocal Then
            ' Assumes a selected item with a parent. The up/down links are enabled only for Node
            ' items, which always sit under the root or another node.
            Dim nodeItem As NodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)
            Dim nodeItemParent As NodeItem = CType(tvwTree.SelectedNode.Parent.Tag, NodeItem)

            If (nodeItem.NodeKind = NodeItem.NodeType.Node) Then

                If nodeItemParent.NodeKind = NodeItem.NodeType.AllNodes Then
                    RecordUpDown(HazopData.Nodes, Up, True)
                    Exit Sub
                End If

                RecordUpDown(HazopData.Nodes, Up, False)
                LoadData(HazopData)
                m_returnValue = Nothing
                MyBase.TraverseNodes(TraverseDirection.Down, AddressOf FindNodeID, nodeItem.ObjectData.ID)

                If m_returnValue IsNot Nothing Then
                    tvwTree.SelectedNode = m_returnValue
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates a node with a unique name, either at the top level or as a child of the selected
    ''' node, then selects it and builds its parameter or deviation entries.
    ''' </summary>
    Public Overrides Sub Add(ByVal Mode As NodeItem.NodeType)
        If SaveDataLocal() Then
            MyBase.Add(Mode)
            ' AddMode is set before the new item is selected, so the editor shown by the
            ' AfterSelect handler picks it up. The Finally block clears it even if creation
            ' throws.
            MyBase.AddMode = True
            Try
                Dim newNode As Data.Node = HazopData.Nodes.Unique

                Dim nodeParent As TreeNode

                ' For NodeChild the new node's parent is the selected node's data object.
                ' Otherwise it goes under the root with an empty ParentID.
                If Mode = NodeItem.NodeType.NodeChild Then
                    nodeParent = tvwTree.SelectedNode
                    newNode.ParentID = CType(CType(tvwTree.SelectedNode.Tag, NodeItem).ObjectData, Data.Node).ID
                Else
                    newNode.ParentID = Guid.Empty
                    nodeParent = tvwTree.Nodes(0)
                End If

                HazopData.Nodes.Add(newNode)

                HazopData._undo.AddStep(Translation.TranslateText("Add node"))

                tvwTree.SelectedNode = Nothing

                tvwTree.SelectedNode = CreateNode(tvwTree, nodeParent, newNode, newNode.Name, NodeItem.NodeType.Node, -1, True)

                ' The study setup decides the children a node gets: parameter entries when
                ' parameter/guide-word mode is on, deviation entries otherwise.
                If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
                    MyBase.AddNodeParameters(tvwTree, tvwTree.SelectedNode, newNode, False)
                Else
                    MyBase.AddNodeDeviations(tvwTree, tvwTree.SelectedNode, newNode, False)
                End If

                tvwTree.SelectedNode.ExpandAll()

                ' The library list is refreshed because the set of project nodes changed, just as
                ' after a delete.
                ctlLibrary.UpdateLibraryItems()

            Finally
                MyBase.AddMode = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds report columns for the visible custom fields that fit the report's query. The query
    ''' text is matched in lower case against "parameters", then "deviations", then "drawings", and
    ''' the first match wins. For example, a query naming both parameters and deviations gets the
    ''' parameters set.
    ''' </summary>
    Public Overrides Sub CreateCustomColumns(ReportDesign As Design)

        With ReportDesign

            If .Query.SQLQuery.ToLower.Contains("parameters") Then
                Dim collection As List(Of Data.CustomField) = HazopData.Setup.SetupCustomNode.GetCustomFields
                For Each custom As Data.CustomField In collection
                    If custom.Visible Then
                        ' Column keys take the form table-prefix-dot-label, such as "nodes.Area"
                        ' for a node field labelled Area. Hidden fields get no column.
                        ColumnFactory.AddColumnHeading(ReportDesign, custom.Type, "nodes." & custom.Label, custom.Label)
                    End If
                Next

                collection = HazopData.Setup.SetupCustomParameter.GetCustomFields
                For Each custom As Data.CustomField In collection
                    If custom.Visible Then
                        ColumnFactory.AddColumnHeading(ReportDesign, custom.Type, "parameters." & custom.Label, custom.Label)
                    End If
                Next

                collection = HazopData.Setup.SetupCustomGuideWord.GetCustomFields
                For Each custom As Data.CustomField In collection
                    If custom.Visible Then
                        ' The guide-word table name contains a space, so its prefix is bracketed
                        ' to stay a single identifier in the column key.
                        ColumnFactory.AddColumnHeading(ReportDesign, custom.Type, "[guide words]." & custom.Label, custom.Label)
                    End If
                Next
            ElseIf .Query.SQLQuery.ToLower.Contains("deviations") Then

                Dim collection As List(Of Data.CustomField) = HazopData.Setup.SetupCustomNode.GetCustomFields
                For Each custom As Data.CustomField In collection
                    If custom.Visible Then
                        ColumnFactory.AddColumnHeading(ReportDesign, custom.Type, "nodes." & custom.Label, custom.Label)
                    End If
                Next

                collection = HazopData.Setup.SetupCustomDeviation.GetCustomFields
                For Each custom As Data.CustomField In collection
                    If custom.Visible Then
                        ColumnFactory.AddColumnHeading(ReportDesign, custom.Type, "deviations." & custom.Label, custom.Label)
                    End If
                Next

            ElseIf .Query.SQLQuery.ToLower.Contains("drawings") Then
                Dim collection As List(Of Data.CustomField) = HazopData.Setup.SetupCustomNode.GetCustomFields()

                For Each custom As Data.CustomField In collection
                    If custom.Visible Then
                        ColumnFactory.AddColumnHeading(ReportDesign, custom.Type, "node." & custom.Label, custom.Label)
                    End If

                Next

                collection = HazopData.Setup.SetupCustomDrawing.GetCustomFields
                For Each custom As Data.CustomField In collection
                    If custom.Visible Then
                        ColumnFactory.AddColumnHeading(ReportDesign, custom.Type, "drawings." & custom.Label, custom.Label)
                    End If
                Next

            Else
                ' No known table is named in the query, so node fields are added with their bare
                ' label as the key, without a table prefix.
                Dim collection As List(Of Data.CustomField) = HazopData.Setup.SetupCustomNode.GetCustomFields
                For Each custom As Data.CustomField In collection
                    If custom.Visible Then
                        ColumnFactory.AddColumnHeading(ReportDesign, custom.Type, custom.Label, custom.Label)
                    End If
                Next
            End If
        End With


    End Sub

    ''' <summary>
    ''' The base DeleteClick runs first. An ApplicationException from it is shown as a message and
    ''' nothing is removed. Other exceptions reach lnkDelete_Click.
    ''' </summary>
    Public Overrides Sub DeleteClick()
        Try
            MyBase.DeleteClick()

            Dim nodeItem As NodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)

            If nodeItem.NodeKind = NodeItem.NodeType.Node Then
                Dim node As Data.Node = CType(nodeItem.ObjectData, Data.Node)

                ' The data node is removed and an undo step recorded before the tree item goes, so
                ' the undo history includes the deletion.
                HazopData.Nodes.Remove(node)

                HazopData._undo.AddStep(Translation.TranslateText("Delete node"))

                tvwTree.SelectedNode.Remove()
                ' If removing the item left nothing selected, the editor panel is cleared and the
                ' links are refreshed here, since no AfterSelect will do it.
                If tvwTree.SelectedNode Is Nothing Then AppUtilities.ClearSplitPanel2(splSplit) : SetMenu()

                ctlLibrary.UpdateLibraryItems()
            End If
        Catch ex As ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Both add commands are always available, labelled for sibling and child nodes. The ampersand
    ''' marks the menu access key.
    ''' </summary>
    Public Overrides ReadOnly Property UpdateAddMenuState As AddMenuState
        Get
            Dim state As New AddMenuState(True, True)
            state.AddText = Translation.TranslateText("&Add Node")
            state.Add2Text = Translation.TranslateText("&Add Child Node")
            Return state
        End Get
    End Property

    ''' <summary>
    ''' Add is always allowed. Cut, copy, delete, child add and spelling need a Node selected. Up
    ''' and down depend on the node's position among its siblings.
    ''' </summary>
    Public Overrides ReadOnly Property UpdateMenuState As MenuState
        Get
            Dim state As New MenuState

            state.Add = True

            If tvwTree.SelectedNode IsNot Nothing Then
                Dim nodeItem As NodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)

                If nodeItem.NodeKind = NodeItem.NodeType.Node Then
                    state.Cut = True
                    state.Copy = True
                    state.Delete = True
                    state.Add2 = True

                    Dim parentID As Guid
                    ' Siblings are found by parent ID, and a node directly under the root counts
                    ' as having an empty parent, the same value LoadData tests.
                    If CType(tvwTree.SelectedNode.Parent.Tag, NodeItem).NodeKind = NodeItem.NodeType.AllNodes Then
                        parentID = Guid.Empty
                    Else
                        parentID = CType(tvwTree.SelectedNode.Parent.Tag, NodeItem).ObjectData.ID
                    End If

                    Dim nodes As Data.Nodes = HazopData.Nodes.GetSubset(parentID)
                    ' With three siblings, index 0 gives down only, index 1 gives both, and index
                    ' 2 gives up only. A node with no siblings gets neither.
                    If nodes.IndexOf(CType(nodeItem.ObjectData, Data.Node)) < nodes.Count - 1 Then
                        state.RecordDown = True
                    End If

                    If nodes.IndexOf(CType(nodeItem.ObjectData, Data.Node)) > 0 Then
                        state.RecordUp = True
                    End If

                    state.Spelling = True
                End If
            End If

            Return state
        End Get
    End Property

#Region "    Cut/Copy/Paste  "

    ''' <summary>
    ''' Fills the clipboard with the selected node and every Node beneath it, walking downward with
    ''' treeNodeNodes.
    ''' </summary>
    Public Overrides Sub PrepareDataForClipboard(CopyMode As Clipboard.CopyMode, Clipboard As Clipboard)

        With Clipboard
            .DataFormat = Calbezo.Hazop.Clipboard.FormatNameFor(Calbezo.Hazop.Clipboard.DataMode.Node)

            ' Node...
            MyBase.TraverseNode(TraverseDirection.Down, tvwTree.SelectedNode, AddressOf treeNodeNodes, Clipboard)

        End With

    End Sub

    ''' <summary>
    ''' Pastes copied nodes as new nodes with fresh IDs and unique names. Each copy is hooked under
    ''' the new copy of its original parent, or under the selected item when its parent wasn't
    ''' copied.
    ''' </summary>
    Public Overrides Sub ExtractDataFromClipboard(Clipboard As Clipboard)

        With Clipboard

            Dim treeNode As TreeNode = Nothing

            ' Clear all temporary ids

            For Each node As Data.Node In HazopData.Nodes
                node.Tag = Nothing
            Next

            For Each nodeCopied As Data.Node In .Nodes
                Dim newNode As New Data.Node(nodeCopied)
                Dim nodeParent As Data.Node
                Dim nodeSame As Data.Node

                newNode.Name = HazopData.Nodes.MakeUniqueName(newNode.Name)
                newNode.Tag = nodeCopied.ID ' Original ID

                ' A copied node whose parent was also copied gets that parent's new copy as its
                ' parent. The parent must come earlier in .Nodes, or FindByTag finds nothing.
                ' Example: copying A with child B, A goes under the selection, then B's parent is
                ' looked up as the project node tagged with A's old ID.
                nodeParent = CType(.Nodes.FindByID(nodeCopied.ParentID), Data.Node)

                If nodeParent Is Nothing Then

                    ' With nothing selected or the root selected, top-level copies go to the root
                    ' with an empty ParentID. Otherwise they become children of the selected node.
                    If tvwTree.SelectedNode Is Nothing = True Or tvwTree.SelectedNode Is tvwTree.Nodes(0) = True Then
                        treeNode = tvwTree.Nodes(0)
                        newNode.ParentID = Guid.Empty
                    Else
                        treeNode = tvwTree.SelectedNode
                        newNode.ParentID = CType(CType(tvwTree.SelectedNode.Tag, NodeItem).ObjectData, Data.Node).ID
                    End If
                Else
                    nodeSame = CType(HazopData.Nodes.FindByTag(nodeParent.ID), Data.Node)
                    newNode.ParentID = nodeSame.ID

                    m_returnValue = Nothing
                    MyBase.TraverseNodes(TraverseDirection.Down, AddressOf FindNodeID, newNode.ParentID)

                    treeNode = CType(m_returnValue, TreeNode)
                End If

                HazopData.Nodes.Add(newNode)

                ' No tree parent was found, so the item is created with no parent and then
                ' selected.
                If treeNode Is Nothing Then
                    tvwTree.SelectedNode = Nothing
                    treeNode = MyBase.CreateNode(tvwTree, treeNode, newNode, newNode.Name, NodeItem.NodeType.Node, -1, True)
                    tvwTree.SelectedNode = treeNode
                Else
                    treeNode = MyBase.CreateNode(tvwTree, treeNode, newNode, newNode.Name, NodeItem.NodeType.Node, -1, True)
                End If

                If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
                    MyBase.AddNodeParameters(tvwTree, treeNode, newNode, False)
                Else
                    MyBase.AddNodeDeviations(tvwTree, treeNode, newNode, False)
                End If

            Next

        End With

    End Sub

    ''' <summary>
    ''' Moves a cut node under the selected item, or to the top level when the root is selected,
    ''' changing both its ParentID and its tree position. Returns False for other item kinds.
    ''' </summary>
    Public Overrides Function CutAndPaste(clipboard As Clipboard) As Boolean

        Dim nodeItem As NodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)

        If nodeItem.NodeKind = NodeItem.NodeType.Node Or nodeItem.NodeKind = NodeItem.NodeType.NodeChild Or nodeItem.NodeKind = NodeItem.NodeType.AllNodes Then
            Dim node As Data.Node = CType(nodeItem.ObjectData, Data.Node)

            ' The first clipboard node is looked up in the project by ID. Single throws unless
            ' exactly one node has that ID.
            Dim item As Data.Node = (From a In HazopData.Nodes Where a.ID = clipboard.Nodes(0).ID).Single

            If nodeItem.NodeKind = NodeItem.NodeType.AllNodes Then
                item.ParentID = Guid.Empty
            Else
                item.ParentID = node.ID
            End If

            m_returnValue = Nothing
            MyBase.TraverseNodes(TraverseDirection.Down, AddressOf FindNodeID, item.ID)

            If m_returnValue Is Nothing = False Then
                ' The tree item is detached and then re-added under the selected item, so its
                ' whole subtree moves with it without being rebuilt.
                CType(m_returnValue, TreeNode).Remove()

                tvwTree.SelectedNode.Nodes.Add(m_returnValue)
                tvwTree.SelectedNode.Expand()
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Paste is on only when the clipboard holds nodes. For a clipboard from this same project, it
    ''' is turned off if the first copied node is found on the path upward from the selected item.
    ''' This stops a node being pasted into its own branch.
    ''' </summary>
    Public Overrides ReadOnly Property PasteEnabled As Boolean
        Get
            Dim enabled As Boolean = False

            If Clipboard.CurrentDataMode = Clipboard.DataMode.Node Then

                enabled = True
                Dim clipboardData As Clipboard = Clipboard.CopyFromClipboard(Nothing)

                If clipboardData.ProjectID = HazopData._formMain.Clipboard.ProjectID Then
                    Dim node As Data.Node = clipboardData.Nodes(0)
                    m_returnValue = Nothing
                    MyBase.TraverseNode(TraverseDirection.Up, tvwTree.SelectedNode, AddressOf FindNodeID, node.ID)

                    If m_returnValue IsNot Nothing Then
                        enabled = False
                    End If
                End If
            End If

            ' The popup paste item is updated as a side effect each time this property is read.
            mnuPopPaste.Enabled = enabled

            Return enabled
        End Get
    End Property

    ''' <summary>
    ''' Callback for PrepareDataForClipboard. Only Node items are collected, so parameter and
    ''' deviation entries below a node are skipped. It returns False for every item.
    ''' </summary>
    Private Function treeNodeNodes(tnLoop As TreeNode, clipboard As Object) As Boolean
        Dim nodeItem As NodeItem = CType(tnLoop.Tag, NodeItem)

        If nodeItem.NodeKind = NodeItem.NodeType.Node Then
            Dim clipboardData As Clipboard = CType(clipboard, Clipboard)
            Dim node As Data.Node = CType(CType(tnLoop.Tag, NodeItem).ObjectData, Data.Node)
            clipboardData.Nodes.Add(node)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Matches only Node items whose data ID equals the Guid passed as id, stores the match in
    ''' m_returnValue and returns True. Every other item returns False.
    ''' </summary>
    Private Function FindNodeID(tnLoop As TreeNode, id As Object) As Boolean
        Dim nodeID As Guid = CType(id, Guid)
        Dim nodeItem As NodeItem = CType(tnLoop.Tag, NodeItem)

        If nodeItem.NodeKind = NodeItem.NodeType.Node AndAlso nodeItem.ObjectData.ID = nodeID Then
            m_returnValue = tnLoop
            Return True
        End If
        Return False
    End Function

#End Region

#End Region

#Region "  Subroutines  "

    Public Overrides Sub AddClick()
        Me.Add(NodeItem.NodeType.Node)
    End Sub

    Public Overrides Sub Add2Click()
        Me.Add(NodeItem.NodeType.NodeChild)
    End Sub

    ''' <summary>
    ''' Passes spell checking to the editor at index 0 of the right panel. Spelling is enabled only
    ''' while a Node is selected, which is when that editor is shown.
    ''' </summary>
    Public Overrides Sub SpellCheckClick()
        Dim control As ControlBase = CType(splSplit.Panel2.Controls(0), ControlBase)
        control.SpellCheckClick()
    End Sub

    ''' <summary>
    ''' Traversal callback. For each parameter or deviation item under node n, it looks up whether n
    ''' has that entry selected and shows it in normal text if so, or grey italic if not. It has no
    ''' Return statement, so it returns False.
    ''' </summary>
    Private Function ValidateChildren(ByVal tnLoop As TreeNode, ByVal node As Object) As Boolean
        Dim deviation As Data.Deviation
        Dim parameter As Data.Parameter
        Dim n As Data.Node = CType(node, Data.Node)

        If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
            If (CType(tnLoop.Tag, NodeItem).NodeKind = NodeItem.NodeType.Parameter) Then
                parameter = CType(CType(tnLoop.Tag, NodeItem).ObjectData, Data.Parameter)
                If HazopData.NodeParameters.FindByID(n.ID, parameter.ID).Selected Then
                    tnLoop.ForeColor = SystemColors.WindowText
                    tnLoop.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Regular)
                Else
                    tnLoop.ForeColor = SystemColors.GrayText
                    tnLoop.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Italic)
                End If
            End If
        Else
            If (CType(tnLoop.Tag, NodeItem).NodeKind = NodeItem.NodeType.Deviation) Then
                deviation = CType(CType(tnLoop.Tag, NodeItem).ObjectData, Data.Deviation)
                If HazopData.NodeDeviations.FindByID(n.ID, deviation.ID).Selected Then
                    tnLoop.ForeColor = SystemColors.WindowText
                    tnLoop.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Regular)
                Else
                    tnLoop.ForeColor = SystemColors.GrayText
                    tnLoop.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Italic)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Handles the editor's SelectionChanged event. It restyles just the matching parameter or
    ''' deviation item under the selected node, without a full traversal.
    ''' </summary>
    Private Sub SelectionChanged(ByVal sender As System.Object, ByVal e As SelectedChangedEventArgs)
        Try
            Dim tn As TreeNode
            If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
                tn = MyBase.FindNode(tvwTree.SelectedNode, NodeItem.NodeType.Parameter, e.ID)
            Else
                tn = MyBase.FindNode(tvwTree.SelectedNode, NodeItem.NodeType.Deviation, e.ID)
            End If

            If tn Is Nothing = False Then
                If e.Selected Then
                    ' Selected entries take the tree's own fore colour and regular font. Cleared
                    ' entries go grey and italic, matching ValidateChildren.
                    tn.ForeColor = tvwTree.ForeColor
                    tn.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Regular)
                Else
                    tn.ForeColor = SystemColors.GrayText
                    tn.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Italic)
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

    Private Sub lnkHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RaiseHelpRequested()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Menu routes for add, add-child and delete run through the same methods as the links, so the
    ''' save-first checks apply to both.
    ''' </summary>
    Protected Overrides Sub OnAddClick(eventArgs As System.EventArgs)
        Me.Add(NodeItem.NodeType.Node)
    End Sub

    Protected Overrides Sub OnAdd2Click(eventArgs As System.EventArgs)
        Me.Add(NodeItem.NodeType.NodeChild)
    End Sub

    Protected Overrides Sub OnDeleteClick(eventArgs As System.EventArgs)
        Me.DeleteClick()
    End Sub

    ''' <summary>
    ''' Pushes the new autocomplete setting to the hosted editor, if one is shown. The first panel
    ''' control is assumed to be a ControlNode.
    ''' </summary>
    Protected Overrides Sub OnAutoCompleteChanged()
        MyBase.OnAutoCompleteChanged()

        If splSplit.Panel2.Controls.Count > 0 Then
            Dim control As ControlNode = CType(splSplit.Panel2.Controls(0), ControlNode)
            control.ctlGeneral.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)
        End If

    End Sub

    ''' <summary>
    ''' Outside wizard mode, opens the node data sheet help when a Node is selected and the general
    ''' nodes help otherwise. Marking the event handled stops it being passed on.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(hevent As System.Windows.Forms.HelpEventArgs)

        Try

            If Me.WizardMode = False Then
                ' Dependant upon the selected node, change the behaviour
                ' of the help text.

                Dim nodeSelected As Boolean = False

                If Me.tvwTree.SelectedNode IsNot Nothing Then
                    If CType(tvwTree.SelectedNode.Tag, NodeItem).NodeKind = NodeItem.NodeType.Node Then
                        nodeSelected = True
                    End If
                End If

                If nodeSelected Then
                    Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Nodes_Data.htm")
                Else
                    Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Nodes.htm")
                End If

                hevent.Handled = True

            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

End Class
