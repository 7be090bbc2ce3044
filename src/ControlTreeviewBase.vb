' Builds and manages a WinForms TreeView of hazop data, in which each node built by CreateNode
' carries a NodeItem tag with its kind, its data object and a selected flag. The Initialise
' overloads attach the tree, the shared context menu and an image list, and the Add... builders
' fill branches by calling CreateNode, which picks the icon, applies numbering and raises
' NodeCreated. A delegate-driven walk (TraverseNode and TraverseNext) is the basis of FindNode, of
' underlining cut nodes and of removing them after a paste. Context menu clicks are sent to
' overridable OnXxxClick hooks, and the expand and collapse items are re-enabled after every
' selection change and every menu command. An Initialise overload must run before anything that
' uses the tree or HazopData.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class ControlTreeviewBase
    Inherits ControlBase

	''' <summary>
	''' Carries the TreeNode that was just built to NodeCreated handlers. The node is already in its
	''' parent collection by then, so handlers can read its Parent and TreeView.
	''' </summary>
	Public Class CreateNodeEventArgs
        Public Node As TreeNode

		Public Sub New(ByVal Node As TreeNode)
			Me.Node = Node
		End Sub
	End Class
    ''' <summary>
    ''' Raised by CreateNode once for each node it builds, including group nodes such as "Actions"
    ''' or "Drawings".
    ''' </summary>
    Public Event NodeCreated(ByVal sender As Object, ByVal e As CreateNodeEventArgs)
    ''' <summary>
    ''' Raised at the start of OnUpdateEditMenus, before UpdateMenuState is read, so listeners can
    ''' change the state first.
    ''' </summary>
    Public Event UpdateEditMenus(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised at the start of OnUpdateAddMenus, before UpdateAddMenuState is read.
    ''' </summary>
    Public Event UpdateAddMenus(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' The tree this control drives, set only by the Initialise overloads. UpdateTreeMenu tests it
    ''' for Nothing, but the other members that use it assume it is set.
    ''' </summary>
    Private treeview1 As TreeView
    Private updating1 As Boolean
    ''' <summary>
    ''' Result slot for FindNode. It is cleared before each search and set by
    ''' TraverseTreeViewDelegate whenever a node matches.
    ''' </summary>
    Private mTreeNode As TreeNode

    ''' <summary>
    ''' Set by BindAutocompleteMode. While it is Nothing, ApplyAutocompleteMode does nothing.
    ''' </summary>
    Private pControlAutoCompleteMode As ControlAutocompleteMode = Nothing
    ''' <summary>
    ''' Panel whose first child control is given the autocomplete mode in OnAutoCompleteChanged. It
    ''' is set together with pControlAutoCompleteMode.
    ''' </summary>
    Private pPanel As Panel

    ''' <summary>
    ''' Sequential layout keeps the fields in their declared order when the structure is marshalled
    ''' to native code, so the field order must not change.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1, CharSet:=CharSet.Auto)>
    Private Structure TVITEM
        Public Mask As Integer
        Public ItemHandle As IntPtr
        Public State As Integer
        Public StateMask As Integer
        Public TextPointer As IntPtr
        Public TextMax As Integer
        Public ImageIndex As Integer
        Public SelectedImageIndex As Integer
        Public ChildCount As Integer
        Public LParam As IntPtr
    End Structure

    ''' <summary>
    ''' The lParam is passed ByRef, so the native side can read and fill the TVITEM in place.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByRef lParam As TVITEM) As Integer
    End Function

    ''' <summary>
    ''' All ten popup items share one Click handler, which tells them apart by sender identity, so a
    ''' new menu item needs both a handler line here and a branch in OnPopupMenuClick.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        AddHandler mnuPopExpandAll.Click, AddressOf OnPopupMenuClick
        AddHandler mnuPopCollapseAll.Click, AddressOf OnPopupMenuClick
        AddHandler mnuPopExpand.Click, AddressOf OnPopupMenuClick
        AddHandler mnuPopCollapse.Click, AddressOf OnPopupMenuClick
        AddHandler mnuPopAdd.Click, AddressOf OnPopupMenuClick
        AddHandler mnuPopAdd2.Click, AddressOf OnPopupMenuClick
        AddHandler mnuPopCopy.Click, AddressOf OnPopupMenuClick
        AddHandler mnuPopCut.Click, AddressOf OnPopupMenuClick
        AddHandler mnuPopPaste.Click, AddressOf OnPopupMenuClick
        AddHandler mnuPopDelete.Click, AddressOf OnPopupMenuClick

        ' Sets the visibility and text of the Add items before the menu is first shown. Because
        ' this call runs in the base constructor, an override in a derived class runs before that
        ' class's own constructor body.
        Me.OnUpdateAddMenus(New EventArgs)
    End Sub

    ''' <summary>
    ''' Stores the data, then sets the context menu, the small image list and 18-pixel rows,
    ''' refreshes expand/collapse enablement and subscribes to AfterSelect. When Tree is Nothing,
    ''' only the data is stored and autocomplete is applied.
    ''' </summary>
    Public Overloads Sub Initialise(ByVal HazopData As Data.Hazop, ByVal Tree As TreeView)
        Me.HazopData = HazopData
        If Tree IsNot Nothing Then
            treeview1 = Tree
            treeview1.ContextMenuStrip = popMenu
            treeview1.ImageList = HazopData._formMain.TreeImages
            treeview1.ItemHeight = 18
            UpdateTreeMenu()
            AddHandler treeview1.AfterSelect, AddressOf OnAfterTreeviewSelect
        End If
        ' Runs whether or not a tree was given. It only has an effect once BindAutocompleteMode
        ' has run, so binding must happen before this call.
        ApplyAutocompleteMode()
    End Sub
    ''' <summary>
    ''' Same as Initialise but uses the large image list and 50-pixel rows to fit it. Unlike
    ''' Initialise, it does not call ApplyAutocompleteMode.
    ''' </summary>
    Public Overloads Sub InitialiseLargeImages(ByVal HazopData As Data.Hazop, ByVal Tree As TreeView)
        Me.HazopData = HazopData
        If Tree IsNot Nothing Then
            treeview1 = Tree
            treeview1.ContextMenuStrip = popMenu
            treeview1.ImageList = HazopData._formMain.LargeTreeImages
            treeview1.ItemHeight = 50
            UpdateTreeMenu()
            AddHandler treeview1.AfterSelect, AddressOf OnAfterTreeviewSelect
        End If
    End Sub
    ''' <summary>
    ''' Minimal overload: it attaches only the context menu. HazopData is not set and AfterSelect is
    ''' not hooked, so expand/collapse enablement is refreshed only after menu commands. Tree must
    ''' not be Nothing here.
    ''' </summary>
    Public Overloads Sub Initialise(ByVal Tree As TreeView)
        treeview1 = Tree
        treeview1.ContextMenuStrip = popMenu
    End Sub


    ''' <summary>
    ''' Asks the editor held as the panel's first control to save. Only when that save succeeds does
    ''' its NodeName replace the selected node's text. It returns True when no node is selected or
    ''' the panel is empty. The first control must be a ControlBase, or the CType cast throws.
    ''' </summary>
    Public Overloads Function SaveData(ByVal Treeview As TreeView, ByVal Panel As SplitterPanel) As Boolean
        SaveData = True
        If Treeview.SelectedNode IsNot Nothing Then
            If Panel.Controls.Count > 0 Then
                Dim Control1 As ControlBase = CType(Panel.Controls.Item(0), ControlBase)
                If Control1.SaveData = False Then
                    SaveData = False
                ElseIf Control1.NodeName IsNot Nothing Then
                    ' For example, an editor whose NodeName is "Pump 2", shown under a node
                    ' labelled "Pump 1", renames the node to "Pump 2". A NodeName of Nothing
                    ' leaves the text unchanged.
                    If Control1.NodeName <> Treeview.SelectedNode.Text Then
                        'node name has changed, if no errors during save
                        Treeview.SelectedNode.Text = Control1.NodeName
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Same logic for a plain Panel. Because SplitterPanel derives from Panel, overload resolution
    ''' sends SplitterPanel arguments to the overload above.
    ''' </summary>
    Public Overloads Function SaveData(ByVal Treeview As TreeView, ByVal Panel As Panel) As Boolean
        SaveData = True
        If Treeview.SelectedNode IsNot Nothing Then
            If Panel.Controls.Count > 0 Then
                Dim Control1 As ControlBase = CType(Panel.Controls.Item(0), ControlBase)

                If Control1.SaveData = False Then
                    SaveData = False
                ElseIf Control1.NodeName IsNot Nothing Then
                    'node name has changed, if no errors during save
                    If Control1.NodeName <> Treeview.SelectedNode.Text Then
                        Treeview.SelectedNode.Text = Control1.NodeName
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Central node factory. It tags the node with a NodeItem, shows unselected items in grey
    ''' italics, picks the icon by kind, prefixes an optional number and adds the node to the tree
    ''' root or under ParentNode. The italic font comes from treeview1 rather than from the Treeview
    ''' argument, so treeview1 must be set even when building into another tree.
    ''' </summary>
    Friend Function CreateNode(ByVal Treeview As TreeView, ByVal ParentNode As TreeNode, ByVal ObjectData As Data.ObjectBase, ByVal Name As String, ByVal Type As NodeItem.NodeType, Optional ByVal Number As Integer = -1, Optional ByVal Selected As Boolean = True) As TreeNode
        Dim Node1 As New TreeNode
        Node1.Tag = New NodeItem(Type, ObjectData, Selected)
        If Selected = False Then
            Node1.NodeFont = New Font(Me.treeview1.Font, FontStyle.Italic)
            Node1.ForeColor = SystemColors.GrayText
        End If

        ' Index into the ImageList set by Initialise. The same index is used in small and large
        ' mode, so both lists must keep their images in the same order. A kind not listed below
        ' keeps the default 0, which is the Person icon.
        Dim ImageIndex As Integer
        Select Case Type
            Case NodeItem.NodeType.Company
                ImageIndex = 1
            Case NodeItem.NodeType.Person
                ImageIndex = 0
            Case NodeItem.NodeType.Session
                ImageIndex = 2
            Case NodeItem.NodeType.Participant
                ImageIndex = 3
            Case NodeItem.NodeType.Drawing
                ImageIndex = 23
            Case NodeItem.NodeType.Node
                ImageIndex = 8
            Case NodeItem.NodeType.Parameters
                ImageIndex = 4
            Case NodeItem.NodeType.Parameter
                ImageIndex = 6
            Case NodeItem.NodeType.GuideWords
                ImageIndex = 5
            ' Some kinds share an icon: GuideWord and ParameterGuideWord use 7, Deviation and
            ' DeviationDetail use 25, and LibraryStandard and LibraryBrowseAdded use 21.
            Case NodeItem.NodeType.GuideWord, NodeItem.NodeType.ParameterGuideWord
                ImageIndex = 7
            Case NodeItem.NodeType.Deviations
                ImageIndex = 26
            Case NodeItem.NodeType.AllNodes
                ImageIndex = 9
            Case NodeItem.NodeType.Cause
                ImageIndex = 19
            Case NodeItem.NodeType.Causes
                ImageIndex = 33
            Case NodeItem.NodeType.Consequence
                ImageIndex = 17
            Case NodeItem.NodeType.Safeguard
                ImageIndex = 18
            Case NodeItem.NodeType.Action
                ImageIndex = 12
            Case NodeItem.NodeType.StudyRecord
                ImageIndex = 14
            Case NodeItem.NodeType.StudyRecords
                ImageIndex = 16
            Case NodeItem.NodeType.Tasks
                ImageIndex = 13
            Case NodeItem.NodeType.Task
                ImageIndex = 15
            Case NodeItem.NodeType.RiskRanking
                ImageIndex = 10
            Case NodeItem.NodeType.RiskRankingMatrix
                ImageIndex = 11
            Case NodeItem.NodeType.LibraryRoot
                ImageIndex = 20
            Case NodeItem.NodeType.LibraryStandard
                ImageIndex = 21
            Case NodeItem.NodeType.LibraryBrowse
                ImageIndex = 22
            Case NodeItem.NodeType.LibraryBrowseAdded
                ImageIndex = 21
            Case NodeItem.NodeType.NodeDrawings
                ImageIndex = 24
            Case NodeItem.NodeType.Deviation, NodeItem.NodeType.DeviationDetail
                ImageIndex = 25
            Case NodeItem.NodeType.CustomField
                ImageIndex = 27
            Case NodeItem.NodeType.CustomFields
                ImageIndex = 28
            Case NodeItem.NodeType.CellFormat
                ImageIndex = 29
            Case NodeItem.NodeType.CellFormats
                ImageIndex = 30
            Case NodeItem.NodeType.Roles
                ImageIndex = 31
            Case NodeItem.NodeType.Actions
                ImageIndex = 32
        End Select
        Node1.ImageIndex = ImageIndex
        ' Setting the same index keeps the icon unchanged when the node is selected.
        Node1.SelectedImageIndex = ImageIndex
        ' -1 is the default and means no number. For example, Number 3 with Name "Pump" gives the
        ' text "3. Pump".
        If Number = -1 Then
            Node1.Text = Name
        Else
            Node1.Text = Number.ToString & ". " & Name
        End If

        ' A ParentNode of Nothing makes the node a root of Treeview.
        If ParentNode Is Nothing Then
            Treeview.Nodes.Add(Node1)
        Else
            ParentNode.Nodes.Add(Node1)
        End If

        ' Raised after the node is in its collection and its text and icon are final.
        RaiseEvent NodeCreated(Me, New CreateNodeEventArgs(Node1))

        Return Node1
    End Function

    ''' <summary>
    ''' Rebuilds a person's branch: it clears the existing children, then adds an "Actions" group
    ''' and a "Tasks" group, each filled with the items whose ResponsiblePersonID equals the
    ''' person's ID. Both groups are added even when empty, and their ObjectData is Nothing.
    ''' </summary>
    Friend Sub AddPersonChildren(ByVal Treeview As TreeView, ByVal TreeNode As TreeNode, ByVal Person As Data.Person)
        Dim ActionNode As TreeNode
        Dim TaskNode As TreeNode

        TreeNode.Nodes.Clear()
        ActionNode = CreateNode(Treeview, TreeNode, Nothing, Translation.TranslateText("Actions"), NodeItem.NodeType.Actions)
        ' Scans every action in the study, so the cost grows with the total number of actions, not
        ' with how many belong to this person.
        For Each Action1 As Data.Action In Me.HazopData.Actions
            If Action1.ResponsiblePersonID = Person.ID Then
                CreateNode(Treeview, ActionNode, Action1, Action1.Name, NodeItem.NodeType.Action)
            End If
        Next

        TaskNode = CreateNode(Treeview, TreeNode, Nothing, Translation.TranslateText("Tasks"), NodeItem.NodeType.Tasks)
        For Each Task1 As Data.Task In Me.HazopData.Tasks
            If Task1.ResponsiblePersonID = Person.ID Then
                CreateNode(Treeview, TaskNode, Task1, Task1.Name, NodeItem.NodeType.Task)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Lists the parameters linked to a node. bNumber doubles as the print switch: when True,
    ''' unselected parameters are skipped, the rest are numbered and their guide words are added
    ''' beneath. When False, unselected parameters are shown greyed and italic through the Selected
    ''' argument.
    ''' </summary>
    Friend Sub AddNodeParameters(ByVal Treeview As TreeView, ByVal TreeNode As TreeNode, ByVal Node As Data.Node, ByVal bNumber As Boolean)
        TreeNode.Nodes.Clear()

        Dim NodeParameters As Data.NodeParameters = Me.HazopData.NodeParameters.GetSubset(Data.NodeParameters.Mode.ByNode, Node.ID)
        For Each NodeParameter As Data.NodeParameter In NodeParameters
            'display all parameters if not Print or Print and parameter.Selected
            Dim bShow As Boolean = True
            If bNumber = True And NodeParameter.Selected = False Then bShow = False
            If bShow Then
                Dim Parameter1 As Data.Parameter = CType(Me.HazopData.Parameters.FindByID(NodeParameter.ParameterID), Data.Parameter)
                Dim Number As Integer = -1
                ' The number is the parameter's 1-based position in the full Parameters list, not
                ' within this node. A node using the 1st and 4th parameters shows 1 and 4.
                If bNumber Then Number = Me.HazopData.Parameters.IndexOf(Parameter1) + 1
                Dim TreeNode1 As TreeNode = CreateNode(Treeview, TreeNode, Parameter1, Parameter1.Name, NodeItem.NodeType.Parameter, Number, NodeParameter.Selected)
                If bNumber Then AddParameterGuideWords(Treeview, TreeNode1, Parameter1, True)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Deviation counterpart of AddNodeParameters. It clears the children first, skips unselected
    ''' deviations when printing, and numbers each deviation by its position in the full Deviations
    ''' list.
    ''' </summary>
    Friend Sub AddNodeDeviations(ByVal Treeview As TreeView, ByVal TreeNode As TreeNode, ByVal Node As Data.Node, ByVal bNumber As Boolean)
        TreeNode.Nodes.Clear()

        Dim NodeDeviations As Data.NodeDeviations = Me.HazopData.NodeDeviations.GetSubset(Data.NodeDeviations.Mode.ByNode, Node.ID)
        For Each NodeDeviation As Data.NodeDeviation In NodeDeviations
            'display all deviations if not Print or Print and deviation.Selected
            Dim bShow As Boolean = True
            If bNumber = True And NodeDeviation.Selected = False Then bShow = False
            If bShow Then
                Dim Deviation = CType(Me.HazopData.Deviations.FindByID(NodeDeviation.DeviationID), Data.Deviation)
                Dim Number As Integer = -1
                If bNumber Then Number = Me.HazopData.Deviations.IndexOf(Deviation) + 1
                CreateNode(Treeview, TreeNode, Deviation, Deviation.Name, NodeItem.NodeType.Deviation, Number, NodeDeviation.Selected)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds a "Drawings" group under TreeNode holding each drawing linked to the data node. The
    ''' group is added even when no drawings are linked. TreeNode's children are not cleared, so
    ''' each call adds another group.
    ''' </summary>
    Friend Sub AddNodeDrawings(ByVal Treeview As TreeView, ByVal TreeNode As TreeNode, ByVal Node As Data.Node)
        Dim NodeDrawingNodes As TreeNode

        NodeDrawingNodes = CreateNode(Treeview, TreeNode, Nothing, Translation.TranslateText("Drawings"), NodeItem.NodeType.NodeDrawings)
        Dim NodeDrawings As Data.NodeDrawings = Me.HazopData.NodeDrawings.GetSubset(Data.NodeDrawings.Mode.ByNode, Node.ID)
        For Each NodeDrawing As Data.NodeDrawing In NodeDrawings
            Dim Drawing1 As Data.Drawing = CType(Me.HazopData.Drawings.FindByID(NodeDrawing.DrawingID), Data.Drawing)
            CreateNode(Treeview, NodeDrawingNodes, Drawing1, Drawing1.Name, NodeItem.NodeType.Drawing)
        Next
    End Sub
    ''' <summary>
    ''' Recursively builds the node hierarchy. It creates this node, adds its parameter or deviation
    ''' children, adds drawings only when numbering, and then recurses into every data node whose
    ''' ParentID equals this node's ID. ParentID links must form a tree, or the recursion does not
    ''' end.
    ''' </summary>
    Friend Sub AddNodeTree(ByVal Treeview As TreeView, ByVal TreeNode As TreeNode, ByVal Nodes As Data.Nodes, ByVal Node As Data.Node, ByVal bNumber As Boolean)
        'Hazop --> nodes --> children
        Dim Number As Integer = -1
        ' When numbering, the data node's own Number is used, not a list position as for
        ' parameters.
        If bNumber Then Number = Node.Number
        Dim TreeNode1 As TreeNode = CreateNode(Treeview, TreeNode, Node, Node.Name, NodeItem.NodeType.Node, Number)
        ' The setup flag chooses between the parameter/guide-word model and a direct deviation
        ' list. These children are added before the sub-nodes, so they appear above them.
        If Me.HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
            AddNodeParameters(Treeview, TreeNode1, Node, bNumber)
        Else
            AddNodeDeviations(Treeview, TreeNode1, Node, bNumber)
        End If


        If bNumber Then
            AddNodeDrawings(Treeview, TreeNode1, Node)
        End If

        ' Each level scans the whole Nodes collection for children, so a deep tree rescans the
        ' collection once per node.
        For Each Node1 As Data.Node In Nodes
            If Node1.ParentID = Node.ID Then
                AddNodeTree(Treeview, TreeNode1, Nodes, Node1, bNumber)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Builds a root node for one action with three groups beneath it: Causes, Study records and
    ''' Tasks. Unlike the person groups, these groups carry the Action as ObjectData. With
    ''' ShowRecordNumber set, iIndex 0 and "Check valve" give "1: Check valve"; this prefix uses a
    ''' colon, not CreateNode's ". " numbering.
    ''' </summary>
    Friend Function AddActionTree(ByVal Treeview As TreeView, ByVal iIndex As Integer, ByVal Action As Data.Action, ByVal Hazop As Data.Hazop) As TreeNode
        Dim NodeAction As TreeNode = Nothing

        If Hazop.Setup.SetupActions.ShowRecordNumber Then
            NodeAction = Me.CreateNode(Treeview, Nothing, Action, CStr(iIndex + 1) & ": " & Action.Name, NodeItem.NodeType.Action)
        Else
            NodeAction = Me.CreateNode(Treeview, Nothing, Action, Action.Name, NodeItem.NodeType.Action)
        End If

        Dim Causes As TreeNode
        Causes = Me.CreateNode(Treeview, NodeAction, Action, Translation.TranslateText("Causes"), NodeItem.NodeType.Causes)

        'sessions
        Dim SessionsNode As TreeNode
        SessionsNode = Me.CreateNode(Treeview, NodeAction, Action, Translation.TranslateText("Study records"), NodeItem.NodeType.StudyRecords)

        'tasks
        Dim Tasks As TreeNode
        Tasks = Me.CreateNode(Treeview, NodeAction, Action, Translation.TranslateText("Tasks"), NodeItem.NodeType.Tasks)

        'get all action/study records list
        Dim ActionStudyRecordsIDs As Data.GuidExs
        ActionStudyRecordsIDs = Me.HazopData.StudyRecordActions.GetSubsetIDs(Data.StudyRecordActions.Mode.ByAction, Action.ID, False)

        ' Starts empty for each call and collects the study records already shown, so
        ' CreateNodeStudyRecord can skip others in the same group.
        Dim StudyRecordsToCheck As Data.StudyRecords = New Data.StudyRecords
        For Each StudyRecordID As Data.GuidEx In ActionStudyRecordsIDs
            Dim StudyRecord As Data.StudyRecord = CType(Me.HazopData.StudyRecords.FindByID(StudyRecordID.ID), Data.StudyRecord)
            CreateNodeStudyRecord(Treeview, SessionsNode, StudyRecord, StudyRecordsToCheck)
        Next

        'get all cause id records
        For Each Cause As Data.Cause In Me.HazopData.StudyRecordActions.GetSubset(Data.StudyRecordActions.Mode.ByAction, Action.ID).GetStudyRecords(Hazop).GetCauses(Hazop)
            Dim NodeCause As TreeNode = Me.CreateNode(Treeview, Causes, Cause, Cause.Label, NodeItem.NodeType.Cause)
        Next

        For Each Task1 As Data.Task In Hazop.Tasks.GetSubset(Action.ID)
            Dim NodeTask As TreeNode = Me.CreateNode(Treeview, Tasks, Task1, Task1.Label, NodeItem.NodeType.Task)
        Next

        Return NodeAction
    End Function
    ''' <summary>
    ''' Builds a root node for a Cause, Consequence, Safeguard or DeviationDetail and lists the
    ''' study records linked to it, one per group. Type must be one of these four cases; for any
    ''' other type, Node1 and ParentIDs stay Nothing.
    ''' </summary>
    Friend Function AddStudyRecordTree(ByVal Treeview As TreeView, ByVal Type As NodeItem.NodeType, ByVal ObjectData As Data.ObjectBase, ByVal Hazop As Data.Hazop) As TreeNode
        Dim Node1 As TreeNode = Nothing

        Dim ParentIDs As Data.GuidExs = Nothing
        Select Case Type
            Case NodeItem.NodeType.Cause
                Node1 = Me.CreateNode(Treeview, Nothing, ObjectData, ObjectData.Label, Type)
                ParentIDs = Me.HazopData.StudyRecordCauses.GetSubsetIDs(Data.StudyRecordCauses.Mode.ByCause, ObjectData.ID)
            Case NodeItem.NodeType.Consequence
                Node1 = Me.CreateNode(Treeview, Nothing, ObjectData, ObjectData.Label, Type)
                ParentIDs = Me.HazopData.StudyRecordConsequences.GetSubsetIDs(Data.StudyRecordConsequences.Mode.ByConsequence, ObjectData.ID)
            Case NodeItem.NodeType.Safeguard
                Node1 = Me.CreateNode(Treeview, Nothing, ObjectData, ObjectData.Label, Type)
                ParentIDs = Me.HazopData.StudyRecordSafeguards.GetSubsetIDs(Data.StudyRecordSafeguards.Mode.BySafeguard, ObjectData.ID)
            Case NodeItem.NodeType.DeviationDetail
                Node1 = Me.CreateNode(Treeview, Nothing, ObjectData, ObjectData.Label, Type)
                ParentIDs = Me.HazopData.StudyRecordDeviationDetails.GetSubsetIDs(Data.StudyRecordDeviationDetails.Mode.ByDeviationDetail, ObjectData.ID)
        End Select

        Dim StudyRecordsToCheck As Data.StudyRecords = New Data.StudyRecords
        For Each Record1 As Data.GuidEx In ParentIDs
            Dim StudyRecord As Data.StudyRecord = CType(Me.HazopData.StudyRecords.FindByID(Record1.ID), Data.StudyRecord)
            CreateNodeStudyRecord(Treeview, Node1, StudyRecord, StudyRecordsToCheck)
        Next

        Return Node1
    End Function


    ''' <summary>
    ''' Adds a study record only if no record already in StudyRecordsToCheck shares its grouping.
    ''' The grouping is node, parameter and guide word for parameter-guide-word records, and node
    ''' and deviation otherwise. For example, two records for node N, parameter Flow and guide word
    ''' More produce one tree node. The caller decides the scope by passing one collection across a
    ''' group.
    ''' </summary>
    Private Sub CreateNodeStudyRecord(ByVal Treeview As TreeView, ByVal TreeNode As TreeNode, ByVal StudyRecord1 As Data.StudyRecord, ByVal StudyRecordsToCheck As Data.StudyRecords)
        Dim StudyRecord As Data.StudyRecord = StudyRecord1

        If StudyRecord1.IsParameterGuideWordRecord Then
            ' The first record of a group found in the caller's order is the one shown and the one
            ' whose Label becomes the node text.
            If StudyRecordsToCheck.GetSubset(Guid.Empty, StudyRecord.NodeID, StudyRecord.ParameterID, StudyRecord.GuideWordID, Data.StudyRecords.SubsetMode.Normal).Count = 0 Then
                CreateNode(Treeview, TreeNode, StudyRecord1, StudyRecord1.Label(Me.HazopData), NodeItem.NodeType.StudyRecord)
                StudyRecordsToCheck.Add(StudyRecord1)
            End If
        Else
            If StudyRecordsToCheck.GetSubset(Guid.Empty, StudyRecord.NodeID, StudyRecord.DeviationID, Data.StudyRecords.SubsetMode.Normal).count = 0 Then
                CreateNode(Treeview, TreeNode, StudyRecord1, StudyRecord1.Label(Me.HazopData), NodeItem.NodeType.StudyRecord)
                StudyRecordsToCheck.Add(StudyRecord1)
            End If
        End If
        StudyRecord = Nothing
    End Sub

    ''' <summary>
    ''' Lists the guide words configured for a parameter, each numbered by its 1-based position in
    ''' the full GuideWords list when bNumber is True. Unselected guide words are skipped when
    ''' printing and greyed otherwise. TreeNode's children are not cleared first.
    ''' </summary>
    Friend Sub AddParameterGuideWords(ByVal Treeview As TreeView, ByVal TreeNode As TreeNode, ByVal Parameter As Data.Parameter, ByVal bNumber As Boolean)
        Dim ParameterGuideWords As Data.ParameterGuideWords = Me.HazopData.ParameterGuideWords.GetSubset(Data.ParameterGuideWords.Mode.ByParameter, Parameter.ID)
        'Hazop --> nodes --> children --> Parameters
        For Each ParameterGuideWord1 As Data.ParameterGuideWord In ParameterGuideWords
            'display all ParameterGuideWords if Print=false or all selected ParameterGuideWords if Print=true
            Dim bShow As Boolean = True
            If bNumber = True And ParameterGuideWord1.Selected = False Then bShow = False
            If bShow Then
                Dim GuideWord1 As Data.GuideWord = CType(Me.HazopData.GuideWords.FindByID(ParameterGuideWord1.GuideWordID), Data.GuideWord)
                'create parameter node
                Dim Number As Integer = -1
                If bNumber Then Number = Me.HazopData.GuideWords.IndexOf(GuideWord1) + 1
                CreateNode(Treeview, TreeNode, GuideWord1, GuideWord1.Name, NodeItem.NodeType.ParameterGuideWord, Number, ParameterGuideWord1.Selected)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a root node for a drawing, with a child for each data node linked to it. Under each
    ''' of those it lists that node's study records, one per group. Study records are fetched with a
    ''' parameter/guide-word filter or a deviation filter, depending on the same setup flag as
    ''' AddNodeTree.
    ''' </summary>
    Friend Function AddDrawingTree(ByVal Treeview As TreeView, ByVal Drawing1 As Data.Drawing, ByVal Hazop As Data.Hazop) As TreeNode
        'create node record
        Dim NodeDrawing As TreeNode = CreateNode(Treeview, Nothing, Drawing1, Drawing1.Name, NodeItem.NodeType.Drawing)
        Dim NodeDrawings As Data.NodeDrawings = Me.HazopData.NodeDrawings.GetSubset(Data.NodeDrawings.Mode.ByDrawing, Drawing1.ID)
        For Each NodeDrawing1 As Data.NodeDrawing In NodeDrawings
            Dim Node As Data.Node = CType(Me.HazopData.Nodes.FindByID(NodeDrawing1.NodeID), Data.Node)
            Dim NodeNode As TreeNode = CreateNode(Treeview, NodeDrawing, Node, Node.Label, NodeItem.NodeType.Node)

            Dim StudyRecords As Data.StudyRecords
            If Me.HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
                StudyRecords = Me.HazopData.StudyRecords.GetSubset(Guid.Empty, NodeDrawing1.NodeID, Guid.Empty, Guid.Empty, Data.StudyRecords.SubsetMode.Normal, Nothing)
            Else
                StudyRecords = Me.HazopData.StudyRecords.GetSubset(Guid.Empty, NodeDrawing1.NodeID, Guid.Empty, Data.StudyRecords.SubsetMode.Normal, Nothing)
            End If

            ' A new collection for each node keeps the one-per-group rule within a single node's
            ' branch.
            Dim StudyRecordsToCheck As Data.StudyRecords = New Data.StudyRecords
            For Each StudyRecord1 As Data.StudyRecord In StudyRecords
                CreateNodeStudyRecord(Treeview, NodeNode, StudyRecord1, StudyRecordsToCheck)
            Next
        Next
        Return NodeDrawing
    End Function

#Region "AutoComplete"
    ''' <summary>
    ''' Stores the mode control and the target panel and subscribes to mode changes. Both fields
    ''' must be set before OnAutoCompleteChanged can run, and this must be called before Initialise
    ''' for the saved mode to be applied there.
    ''' </summary>
    Friend Sub BindAutocompleteMode(ByVal controlAutoCompleteMode As ControlAutocompleteMode, ByVal panel As Panel)
        Me.pControlAutoCompleteMode = controlAutoCompleteMode
        Me.pPanel = panel
        AddHandler Me.pControlAutoCompleteMode.AutocompleteModeChanged, AddressOf AutocompleteModeChanged
    End Sub
    ''' <summary>
    ''' Applies the saved autocomplete setting to the autocomplete mode control
    ''' </summary>
    Friend Sub ApplyAutocompleteMode()
        If Me.pControlAutoCompleteMode IsNot Nothing Then
            ' The saved user setting is the source of the mode, and OnAutoCompleteChanged writes
            ' it back when the user changes it.
            Me.pControlAutoCompleteMode.AutocompleteMode = AppUserSettings.InstanceSettings.AutoCompleteMode
        End If
    End Sub
#End Region

#Region "Expand/collapse"
    ''' <summary>
    ''' Up walks a node's ancestors toward the root. Down walks a subtree depth-first, visiting each
    ''' node before its children.
    ''' </summary>
    Public Enum TraverseDirection
        Up
        Down
    End Enum
    ''' <summary>
    ''' The callback returns True to stop. Going Up, that ends the walk. Going Down, it skips only
    ''' that node's children, and siblings are still visited.
    ''' </summary>
    Public Delegate Function TraverseDelegate(ByVal Node As TreeNode, ByVal Data As Object) As Boolean
    ''' <summary>
    ''' Starts a walk at each root. A True from the callback under one root does not stop the walks
    ''' under later roots.
    ''' </summary>
    Friend Sub TraverseNodes(ByVal TraverseDirection As TraverseDirection, ByVal TraverseDelegate As TraverseDelegate, ByVal Data As Object)
        For Each TreeNode1 As TreeNode In Me.treeview1.Nodes
            Me.TraverseNode(TraverseDirection, TreeNode1, TraverseDelegate, Data)
        Next
    End Sub
    'recursively traverses tree from TreeNode until a TraverseDelegate returns True
    Friend Sub TraverseNode(ByVal TraverseDirection As TraverseDirection, ByVal TreeNode As TreeNode, ByVal TraverseDelegate As TraverseDelegate, ByVal Data As Object)
        'traverse up until TraverseDelegate returns true or until treenode = nothing
        'traverse down recursively through whole tree calling TraverseDelegate. If delegate returns true don't traverse any lower
        If TraverseDirection = TraverseDirection.Up Then
            Dim TreeNode1 As TreeNode = TreeNode
            Do While Not (TreeNode1 Is Nothing)
                ' Control.Invoke runs the callback on the control's UI thread and returns an
                ' Object, which CBool converts. Invoke needs the control's window handle to exist.
                If CBool(Me.Invoke(TraverseDelegate, TreeNode1, Data)) Then Exit Do
                TreeNode1 = TreeNode1.Parent
            Loop
        Else
            TraverseNext(TreeNode, TraverseDelegate, Data)
        End If
    End Sub
    ''' <summary>
    ''' Searches TreeNode and its subtree for a node of the given kind and ID, or returns Nothing. A
    ''' match only stops descent below that node, so if several nodes match, the one visited last
    ''' overwrites mTreeNode and is returned. The shared field means searches must not overlap.
    ''' </summary>
    Friend Function FindNode(ByVal TreeNode As TreeNode, ByVal NodeType As NodeItem.NodeType, ByVal ID As Guid) As TreeNode
        Me.mTreeNode = Nothing
        TraverseNode(TraverseDirection.Down, TreeNode, AddressOf TraverseTreeViewDelegate, New NodeItemFind(NodeType, ID))
        Return Me.mTreeNode
    End Function
    Private Sub TraverseNext(ByVal TreeNode As TreeNode, ByVal TraverseDelegate As TraverseDelegate, ByVal Data As Object)
        'don't traverse if this node found
        If Not Me.Invoke(TraverseDelegate, TreeNode, Data) Then
            'traverse down for child nodes
            Dim ChildNodes(TreeNode.Nodes.Count - 1) As TreeNode
            TreeNode.Nodes.CopyTo(ChildNodes, 0)
            For Each TreeNode1 As TreeNode In ChildNodes
                TraverseNext(TreeNode1, TraverseDelegate, Data)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on which menu item raised the click. BeginUpdate and EndUpdate stop repainting
    ''' while many nodes expand or collapse.
    ''' </summary>
    Private Sub OnPopupMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender Is Me.mnuPopExpandAll Then
                Me.treeview1.BeginUpdate()
                Me.treeview1.ExpandAll()
                Me.treeview1.EndUpdate()
            ElseIf sender Is Me.mnuPopCollapseAll Then
                Me.treeview1.BeginUpdate()
                Me.treeview1.CollapseAll()
                Me.treeview1.EndUpdate()
            ElseIf sender Is Me.mnuPopExpand Then
                Me.treeview1.BeginUpdate()

                ' Expand opens the selected node's whole subtree, while Collapse below acts on the
                ' selected node itself. Both need a selected node, which UpdateTreeMenu enforces
                ' by disabling them otherwise.
                Me.treeview1.SelectedNode.ExpandAll()
                Me.treeview1.EndUpdate()
            ElseIf sender Is Me.mnuPopCollapse Then
                Me.treeview1.SelectedNode.Collapse()
            ElseIf sender Is Me.mnuPopAdd Then
                Me.OnAddClick(New EventArgs)
            ElseIf sender Is Me.mnuPopAdd2 Then
                Me.OnAdd2Click(New EventArgs)
            ElseIf sender Is Me.mnuPopCopy Then
                Me.OnCopyClick(New EventArgs)
            ElseIf sender Is Me.mnuPopCut Then
                Me.OnCutClick(New EventArgs)
            ElseIf sender Is Me.mnuPopDelete Then
                Me.OnDeleteClick(New EventArgs)
            ElseIf sender Is Me.mnuPopPaste Then
                Me.OnPasteClick(New EventArgs)
            End If
            ' Refreshes enablement after each command, since commands such as delete or paste can
            ' change the selection.
            Me.UpdateTreeMenu()
        Catch ex As ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
#End Region

#Region "Tree menu"
    ''' <summary>
    ''' Keeps expand/collapse enablement in step with the selection. Errors are shown to the user
    ''' rather than passed back to the TreeView event.
    ''' </summary>
    Private Sub OnAfterTreeviewSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Try
            UpdateTreeMenu()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub OnAfterExpandNode(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Passes the change to the overridable hook, showing any error instead of letting it escape
    ''' the event.
    ''' </summary>
    Private Sub AutocompleteModeChanged(sender As Object, e As AutocompleteModeEventArgs)
        Try
            OnAutoCompleteChanged()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only Expand and Collapse depend on the selection. Expand All and Collapse All are not
    ''' changed here.
    ''' </summary>
    Private Sub UpdateTreeMenu()
        If Me.treeview1 IsNot Nothing Then
            'enable expand/collapse if a node is selected
            If Me.treeview1.SelectedNode IsNot Nothing Then
                Me.mnuPopExpand.Enabled = True
                Me.mnuPopCollapse.Enabled = True
            Else
                Me.mnuPopExpand.Enabled = False
                Me.mnuPopCollapse.Enabled = False
            End If
        End If
    End Sub
#End Region

#Region "Cutting and pasting"
    ''' <summary>
    ''' After a cut, the tree is re-marked at once so the newly cut items appear underlined.
    ''' </summary>
    Public Overrides Sub CopyClick(ByVal CopyMode As Clipboard.CopyMode)
        MyBase.CopyClick(CopyMode)

        If CopyMode = Clipboard.CopyMode.Cut Then UpdateCutState()
    End Sub
    ''' <summary>
    ''' The roots are copied first because the callback can remove a root node. The callback returns
    ''' False, so the walk goes through the whole tree.
    ''' </summary>
    Public Overrides Sub RemoveCutNodes(ByVal Clipboard As Clipboard)
        Dim RootNodes(Me.treeview1.Nodes.Count - 1) As TreeNode
        Me.treeview1.Nodes.CopyTo(RootNodes, 0)
        For Each treeNode1 As TreeNode In RootNodes
            TraverseNode(TraverseDirection.Down, treeNode1, AddressOf TraverseTreeViewRemoveCutNodes, Clipboard)
        Next
    End Sub
    ''' <summary>
    ''' Reads the system clipboard only when it holds data. The result is kept only if it is a cut
    ''' from this same project; otherwise it becomes Nothing, and the walk then resets every node's
    ''' font to its normal look.
    ''' </summary>
    Public Overrides Sub UpdateCutState()
        Dim clipboard1 As Clipboard = Nothing
        If Clipboard.CurrentDataMode() <> 0 Then
            clipboard1 = Clipboard.CopyFromClipboard(Nothing)
            If clipboard1.ProjectID = Me.HazopData.ProjectID And clipboard1.Mode = Clipboard.CopyMode.Cut Then

            Else
                clipboard1 = Nothing
            End If
        End If

        'traverse tree and underline cut nodes
        For Each treeNode1 As TreeNode In Me.treeview1.Nodes
            TraverseNode(TraverseDirection.Down, treeNode1, AddressOf TraverseTreeViewCutNodes, clipboard1)
        Next
    End Sub
    ''' <summary>
    ''' Underlines cut nodes. For other nodes it restores the look CreateNode gave them: the tree
    ''' font when selected, italic when unselected. Every node must have a NodeItem tag, since its
    ''' Selected flag is read. Returning False lets the walk cover every node.
    ''' </summary>
    Private Function TraverseTreeViewCutNodes(ByVal treeNode1 As TreeNode, ByVal objectData As Object) As Boolean
        Dim Found As Boolean = False
        If objectData IsNot Nothing Then
            If IsCut(treeNode1, CType(objectData, Clipboard)) Then
                ' The underline font replaces the italic one, so a cut unselected node loses its
                ' italic while it stays cut.
                treeNode1.NodeFont = New Font(Me.treeview1.Font, FontStyle.Underline)
                Found = True
            End If
        End If

        If Found = False Then
            'make node un-underlined 
            Dim NodeItem1 As NodeItem = CType(treeNode1.Tag, NodeItem)
            If NodeItem1.Selected Then
                treeNode1.NodeFont = Me.treeview1.Font
            ElseIf treeNode1.NodeFont Is Nothing OrElse treeNode1.NodeFont.Style <> FontStyle.Italic Then
                treeNode1.NodeFont = New Font(Me.treeview1.Font, FontStyle.Italic)
            End If
        End If
        'continue to check all nodes whether underlined or not
        Return False
    End Function
    ''' <summary>
    ''' Removes each node whose object is in the given cut clipboard. The clipboard must not be
    ''' Nothing, because IsCut reads its lists.
    ''' </summary>
    Private Function TraverseTreeViewRemoveCutNodes(ByVal treeNode1 As TreeNode, ByVal objectData As Object) As Boolean
        If IsCut(treeNode1, CType(objectData, Clipboard)) Then
            treeNode1.Remove()
        End If
        'continue to search for any other cut nodes
        Return False
    End Function
    ''' <summary>
    ''' Decides whether a node's object was cut by comparing its ID with the clipboard list for its
    ''' kind. Eleven kinds are checked; any other kind, including group nodes, gives False. Each
    ''' list is scanned to the end even after a match.
    ''' </summary>
    Private Function IsCut(ByVal treeNode1 As TreeNode, ByVal clipboard1 As Clipboard) As Boolean
        Dim NodeItem1 As NodeItem = CType(treeNode1.Tag, NodeItem)
        Dim bCut As Boolean = False

        If NodeItem1.NodeKind = NodeItem.NodeType.Company Then
            bCut = False
            For Each Company1 As Data.Company In clipboard1.Companies
                If NodeItem1.ObjectData.ID = Company1.ID Then bCut = True
            Next
        End If

        If NodeItem1.NodeKind = NodeItem.NodeType.Person Then
            For Each Person1 As Data.Person In clipboard1.Persons
                If NodeItem1.ObjectData.ID = Person1.ID Then bCut = True
            Next
        End If

        If NodeItem1.NodeKind = NodeItem.NodeType.Session Then
            For Each Session1 As Data.Session In clipboard1.Sessions
                If NodeItem1.ObjectData.ID = Session1.ID Then bCut = True
            Next
        End If

        If NodeItem1.NodeKind = NodeItem.NodeType.Participant Then
            For Each Participant1 As Data.SessionParticipant In clipboard1.SessionParticipants
                If NodeItem1.ObjectData.ID = Participant1.ID Then bCut = True
            Next
        End If

        If NodeItem1.NodeKind = NodeItem.NodeType.Drawing Then
            For Each Drawing1 As Data.Drawing In clipboard1.Drawings
                If NodeItem1.ObjectData.ID = Drawing1.ID Then bCut = True
            Next
        End If

        If NodeItem1.NodeKind = NodeItem.NodeType.Node Then
            For Each Node1 As Data.Node In clipboard1.Nodes
                If NodeItem1.ObjectData.ID = Node1.ID Then bCut = True
            Next
        End If


        If NodeItem1.NodeKind = NodeItem.NodeType.Action Then
            For Each Action1 As Data.Action In clipboard1.Actions
                If NodeItem1.ObjectData.ID = Action1.ID Then bCut = True
            Next
        End If
        If NodeItem1.NodeKind = NodeItem.NodeType.Task Then
            For Each Task1 As Data.Task In clipboard1.Tasks
                If NodeItem1.ObjectData.ID = Task1.ID Then bCut = True
            Next
        End If


        If NodeItem1.NodeKind = NodeItem.NodeType.Cause Then
            For Each Cause1 As Data.Cause In clipboard1.Causes
                If NodeItem1.ObjectData.ID = Cause1.ID Then bCut = True
            Next
        End If
        If NodeItem1.NodeKind = NodeItem.NodeType.Consequence Then
            For Each Consequence1 As Data.Consequence In clipboard1.Consequences
                If NodeItem1.ObjectData.ID = Consequence1.ID Then bCut = True
            Next
        End If
        If NodeItem1.NodeKind = NodeItem.NodeType.Safeguard Then
            For Each Safeguard1 As Data.Safeguard In clipboard1.Safeguards
                If NodeItem1.ObjectData.ID = Safeguard1.ID Then bCut = True
            Next
        End If

        Return bCut
    End Function
#End Region

#Region "keys"
    ''' <summary>
    ''' For Delete, Ctrl+C, Ctrl+V and Ctrl+X, the base handles the key only when the tree has
    ''' focus. Otherwise the method returns False, so the key reaches the focused control, for
    ''' example a text box being edited.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef message As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Delete Or AppUtilities.HasKeyFlag(keyData, Keys.Control Or Keys.C) Or AppUtilities.HasKeyFlag(keyData, Keys.Control Or Keys.V) Or AppUtilities.HasKeyFlag(keyData, Keys.Control Or Keys.X) Then
            'only process keys if tree has the focus
            Return Me.treeview1.Focused AndAlso MyBase.ProcessCmdKey(message, keyData)
        End If
        Return MyBase.ProcessCmdKey(message, keyData)
    End Function

    ''' <summary>
    ''' Empty hooks for Add, Add2 and Delete, to be filled by derived trees. Copy, cut and paste
    ''' have default behaviour below.
    ''' </summary>
    Protected Overridable Sub OnAddClick(ByVal e As EventArgs)
    End Sub

    Protected Overridable Sub OnAdd2Click(ByVal e As EventArgs)
    End Sub

    Protected Overridable Sub OnCopyClick(ByVal e As EventArgs)
        CopyClick(Clipboard.CopyMode.Copy)
    End Sub

    Protected Overridable Sub OnDeleteClick(ByVal e As EventArgs)
    End Sub

    Protected Overridable Sub OnPasteClick(ByVal e As EventArgs)
        PasteClick()
    End Sub

    ''' <summary>
    ''' Cut goes through the overridden CopyClick, which also refreshes the underlining of cut
    ''' nodes.
    ''' </summary>
    Protected Overridable Sub OnCutClick(ByVal e As EventArgs)
        CopyClick(Clipboard.CopyMode.Cut)
    End Sub
#End Region

#Region "Add/Edit menu"
    ''' <summary>
    ''' Hides both Add items and their separator when neither applies. Otherwise it shows the
    ''' separator and each applicable item with its text. For example, Add True and Add2 False shows
    ''' only mnuPopAdd, labelled with AddText. The e argument is ignored and a new EventArgs is
    ''' raised.
    ''' </summary>
    Protected Overridable Sub OnUpdateAddMenus(ByVal e As EventArgs)
        RaiseEvent UpdateAddMenus(Me, New EventArgs)

        'update add menu items
        Dim addState As AddMenuState = Me.UpdateAddMenuState
        If addState.Add = False And addState.Add2 = False Then
            'hide add menu
            Me.mnuPopAdd.Visible = False
            Me.mnuPopAdd2.Visible = False
            Me.mnuPopSepAdd.Visible = False
        Else
            'show the add menu items that apply and set their text
            Me.mnuPopAdd.Visible = addState.Add
            Me.mnuPopAdd2.Visible = addState.Add2
            Me.mnuPopSepAdd.Visible = True
            Me.mnuPopAdd.Text = addState.AddText
            Me.mnuPopAdd2.Text = addState.Add2Text
        End If
    End Sub
    ''' <summary>
    ''' Sets the enabled state, not the visibility, of Copy, Cut, Delete and both Add items from
    ''' UpdateMenuState. Paste is not changed here.
    ''' </summary>
    Protected Overridable Sub OnUpdateEditMenus(ByVal e As EventArgs)
        RaiseEvent UpdateEditMenus(Me, New EventArgs)

        'update menu items
        Dim editState As MenuState = Me.UpdateMenuState
        Me.mnuPopCopy.Enabled = editState.Copy
        Me.mnuPopCut.Enabled = editState.Cut
        Me.mnuPopDelete.Enabled = editState.Delete
        Me.mnuPopAdd.Enabled = editState.Add
        Me.mnuPopAdd2.Enabled = editState.Add2
    End Sub
    ''' <summary>
    ''' Saves the chosen mode to the user settings, then pushes it to the editor that is the first
    ''' control in pPanel. It relies on BindAutocompleteMode having set pPanel, and the first
    ''' control must be a ControlBase.
    ''' </summary>
    Protected Overridable Sub OnAutoCompleteChanged()
        AppUserSettings.InstanceSettings.AutoCompleteMode = Me.pControlAutoCompleteMode.AutocompleteMode
        If Me.pPanel.Controls.Count > 0 Then
            CType(Me.pPanel.Controls.Item(0), ControlBase).AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Empty hook that lets derived trees add their own columns to a report design.
    ''' </summary>
    Public Overridable Sub CreateCustomColumns(ByVal ReportDesign As Calbezo.Reporting.Reports.Design)
    End Sub

#Region "Record up/down"
    ''' <summary>
    ''' Moves the selected node's object one place within the collection and records an undo step.
    ''' If MoveTreeNode is True, it puts the tree node at the index returned by MoveUp or MoveDown.
    ''' This assumes siblings are listed in collection order: for example, a returned index of 1
    ''' places the node second under its parent. A node must be selected.
    ''' </summary>
    Public Sub RecordUpDown(ByVal ObjectCollection As Data.ObjectBaseCollection, ByVal Up As Boolean, Optional ByVal MoveTreeNode As Boolean = True)
        Dim treeNode1 As TreeNode = Me.treeview1.SelectedNode
        Dim NodeItem1 As NodeItem = CType(treeNode1.Tag, NodeItem)

        Dim Index As Integer
        If Up Then
            Index = ObjectCollection.MoveUp(NodeItem1.ObjectData)
        Else
            Index = ObjectCollection.MoveDown(NodeItem1.ObjectData)
        End If
        ' The undo step is added after the move, and is added whether or not the tree node is
        ' moved.
        If Up Then
            Me.HazopData._undo.AddStep(Translation.TranslateText("Move record up"))
        Else
            Me.HazopData._undo.AddStep(Translation.TranslateText("Move record down"))
        End If

        If MoveTreeNode Then
            If treeNode1.Parent Is Nothing Then
                Me.treeview1.Nodes.Remove(treeNode1)
                Me.treeview1.Nodes.Insert(Index, treeNode1)
            Else
                Dim ParentNode As TreeNode = treeNode1.Parent
                ParentNode.Nodes.Remove(treeNode1)
                ParentNode.Nodes.Insert(Index, treeNode1)
            End If
            ' The node is reselected because removing it from its collection drops the selection.
            Me.treeview1.SelectedNode = treeNode1
        End If
    End Sub
#End Region

#Region "predicate"
    ''' <summary>
    ''' Find node by tag type and id
    ''' </summary>
    Private Function TraverseTreeViewDelegate(ByVal node1 As TreeNode, ByVal objectData As Object) As Boolean
        ' Matches both kind and ID, and skips nodes with no tag. Returning True on a match stops
        ' the walk from going below that node.
        Dim itemFind As NodeItemFind = CType(objectData, NodeItemFind)
        If node1.Tag IsNot Nothing Then
            Dim nodeItem1 As NodeItem = CType(node1.Tag, NodeItem)
            If nodeItem1.NodeKind = itemFind.NodeKind And nodeItem1.ObjectData.ID = itemFind.ItemId Then
                Me.mTreeNode = node1
                Return True
            End If
        End If
        Return False
    End Function
#End Region
End Class
