' Shows one project collection (causes, consequences, safeguards or deviation details) as a flat
' tree and hosts an editor for the selected entry in the second panel of splSplit. LoadData stores
' the chosen mode in CurrentMode, and every later handler, menu state, paste and report routine
' switches on that field. Before a selection change, add, move or library copy, Save writes the
' open editor back through the base class, and a False result stops the action. Items arrive from
' Unique, from library selections and from clipboard pastes. Adds and deletes record undo steps
' and refresh the library selector afterwards.
Option Explicit On
Option Strict On

Imports Calbezo.Hazop.Data

''' <summary>
''' User control for collection of Causes, Consequences, Safeguards and Deviation Details
''' </summary>
Public Class ControlCollections
    Inherits ControlTreeviewBase
#Region "Public Enums"
    ''' <summary>
    ''' Collection mode enumeration
    ''' </summary>
    Public Enum CollectionMode
        ''' <summary>
        ''' The four values correspond one to one to the collections, node types, library selection
        ''' modes, study record subset modes, help pages and report labels chosen in the Select Case
        ''' and If chains below, so a new value needs a branch in each of those places.
        ''' </summary>
        Cause
        Consequence
        Safeguard
        DeviationDetail
    End Enum
#End Region
#Region "Private Data"
    ''' <summary>
    ''' Collection mode - what collection object are we dealing with Cause, Consequence etc
    ''' </summary>
    Private CurrentMode As CollectionMode
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal Mode As Project.OperationModeOptions)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Calbezo.Reporting.Service.SetControlsLanguage(Controls, True)

        ' Event handlers
        AddHandler lnkAdd.Click, AddressOf lnkAdd_Click
        ' Each click handler wraps its work in Try, so a failure is shown in a dialog and does not
        ' escape the event.
        AddHandler lnkDelete.Click, AddressOf lnkDelete_Click
        ' Both move links share one handler, which tells up from down by comparing sender with
        ' lnkRecordUp.
        AddHandler lnkRecordUp.Click, AddressOf Move_Click
        AddHandler lnkRecordDown.Click, AddressOf Move_Click
        AddHandler tvwTree.AfterSelect, AddressOf tvwTree_AfterSelect
        ' BeforeSelect runs Save before the tree changes its selection, so an invalid edit can
        ' cancel the change before AfterSelect loads another editor.
        AddHandler tvwTree.BeforeSelect, AddressOf tvwTree_BeforeSelect
        AddHandler lnkSpelling.Click, AddressOf lnkSpelling_Click
        ' ctlLibrary raises AddSelection with the library objects the user picked;
        ' Library_AddSelection copies those that are not already in the project.
        AddHandler ctlLibrary.AddSelection, AddressOf Library_AddSelection
        AddHandler lnkHelp.Click, AddressOf lnkHelp_Click

        'Set the visibility of the splitter
        If Mode = Project.OperationModeOptions.Library Then
            ' The second panel of splMain is collapsed in library mode. LoadData and SaveData
            ' likewise touch ctlLibrary only when the operation mode is Project.
            splMain.Panel2Collapsed = True
        End If

        'Dont need the add menu item on the first menu
        mnuPopAdd2.Visible = False

        ' The base class receives the autocomplete selector together with the panel that hosts the
        ' editors; LoadListing later applies the stored autocomplete mode to each editor it loads.
        Me.BindAutocompleteMode(ctlAutocompleteMode, splSplit.Panel2)

        'Set the splitter widths
        splSplit.SplitterWidth = CInt(AppUtilities.DefaultIndex)
        ' Both splitters get the same width, converted from AppUtilities.DefaultIndex with CInt
        ' because Option Strict forbids an implicit narrowing.
        splMain.SplitterWidth = CInt(AppUtilities.DefaultIndex)
    End Sub
#End Region
#Region "Public Methods"
    ''' <summary>
    ''' Load the data
    ''' </summary>
    ''' <param name="HazopData">Data</param>
    ''' <param name="Mode">Collection mode</param>
    Public Overloads Sub LoadData(ByVal HazopData As Data.Hazop, ByVal Mode As ControlCollections.CollectionMode)
        'Define local variables
        Dim Collection As Data.ObjectBaseCollection 'List of causes etc
        Dim CollectionNodeType As NodeItem.NodeType 'Node type of the listed items
        Dim LibraryMode As Data.Library.SelectionMode 'Library selection mode

        'Mode
        CurrentMode = Mode

        'call this to ensure that add text appears correctly if a key is pressed at launch
        OnUpdateAddMenus(New EventArgs)

        ' This first Select Case sets only captions, menu text and the library selection mode. The
        ' collection itself is picked further down, after the base class has been initialised and
        ' the tree cleared.
        Select Case Mode
            Case ControlCollections.CollectionMode.Cause
                lblTitle.Text = Translation.TranslateText("Causes")
                lnkAdd.Text = Translation.TranslateText("&Add Cause")
                LibraryMode = Data.Library.SelectionMode.Causes
                ' The popup Add item gets the same text as the link. The second popup Add item
                ' stays hidden, as set in the constructor.
                mnuPopAdd.Text = Translation.TranslateText("&Add Cause")
            Case ControlCollections.CollectionMode.Consequence
                lblTitle.Text = Translation.TranslateText("Consequences")
                lnkAdd.Text = Translation.TranslateText("&Add Consequence")
                LibraryMode = Data.Library.SelectionMode.Consequences
                mnuPopAdd.Text = Translation.TranslateText("&Add Consequence")
            Case ControlCollections.CollectionMode.Safeguard
                lblTitle.Text = Translation.TranslateText("Safeguards")
                lnkAdd.Text = Translation.TranslateText("&Add Safeguard")
                LibraryMode = Data.Library.SelectionMode.Safeguards
                mnuPopAdd.Text = Translation.TranslateText("&Add Safeguard")
            Case ControlCollections.CollectionMode.DeviationDetail
                lblTitle.Text = Translation.TranslateText("Deviation Details")
                lnkAdd.Text = Translation.TranslateText("&Add Deviation Detail")
                LibraryMode = Data.Library.SelectionMode.DeviationDetails
                mnuPopAdd.Text = Translation.TranslateText("&Add Deviation Detail")
        End Select

        'What type of hazop ?
        If HazopData._formMain.OperationMode = Project.OperationModeOptions.Project Then
            'Load selection control
            ctlLibrary.LoadData(HazopData, LibraryMode)
        End If

        'Initialise
        MyBase.Initialise(HazopData, tvwTree)
        ' Row height is fixed at 20 pixels, after the base class has been handed the tree.
        tvwTree.ItemHeight = 20

        'Clear listing pane
        AppUtilities.ClearSplitPanel2(splSplit)

        'Clear tree
        tvwTree.Nodes.Clear()

        'Get selected object collection
        Collection = Nothing
        ' Collection starts as Nothing and is filled from Mode, along with the node type that each
        ' top-level node will carry.
        Select Case Mode
            Case ControlCollections.CollectionMode.Cause
                Collection = HazopData.Causes
                CollectionNodeType = NodeItem.NodeType.Cause

            Case ControlCollections.CollectionMode.Consequence
                Collection = HazopData.Consequences
                CollectionNodeType = NodeItem.NodeType.Consequence

            Case ControlCollections.CollectionMode.Safeguard
                Collection = HazopData.Safeguards
                CollectionNodeType = NodeItem.NodeType.Safeguard

            Case ControlCollections.CollectionMode.DeviationDetail
                Collection = HazopData.DeviationDetails
                CollectionNodeType = NodeItem.NodeType.DeviationDetail
        End Select

        'Add top level nodes
        For Each Item As Data.ObjectBase In Collection
            ' Entries whose name is empty or only spaces stay in the collection but get no node.
            ' For example, a name of three spaces trims to the empty string and is skipped.
            If Item.Name.Trim <> "" Then
                ' AddStudyRecordTree builds the item's node. The study record branch of
                ' LoadListing expects study record nodes to sit under a parent whose tag holds the
                ' collection item, because it reads that parent's ID.
                AddStudyRecordTree(tvwTree, CollectionNodeType, Item, HazopData)
            End If
        Next

        'Update menu states
        UpdateMenus()

        ' The cut state is refreshed by the base class. UpdateMenuState below reports Cut as False
        ' for every item node.
        UpdateCutState()
    End Sub

    ''' <summary>
    ''' Save the data
    ''' </summary>
    Public Overloads Function SaveData() As Boolean
        'See if data is valid
        If Save() Then
            ' Splitter positions are stored only after a successful save, so a rejected edit
            ' leaves the saved layout of both splitters unchanged. splMain's layout goes to the
            ' library state and splSplit's to the analysis state.
            AppUserSettings.InstanceSettings.AnalysisLibraryState = New ControlState(splMain.SplitterDistance, splMain.SplitterDistanceNormal, splMain.Minimised)
            AppUserSettings.InstanceSettings.AnalysisState = New ControlState(splSplit.SplitterDistance, splSplit.SplitterDistanceNormal, splSplit.Minimised)

            ' ctlLibrary is saved only in project mode, which matches the check in LoadData that
            ' decides whether it was loaded at all.
            If HazopData._formMain.OperationMode = Project.OperationModeOptions.Project Then
                ctlLibrary.SaveData()
            End If

            Return True
        Else
            ' False means the base SaveData rejected the open editor's content. Settings and the
            ' library are then left untouched, and the caller should keep the user on the current
            ' entry.
            Return False
        End If
    End Function
#End Region
#Region "Private Methods"
    ''' <summary>
    ''' Save the data
    ''' </summary>
    Private Function Save() As Boolean
        ' This is the single save gate used by Add, moves, library copies and selection changes.
        ' The base SaveData is given the tree and the panel holding the current editor, and each
        ' caller stops when it returns False.
        Return SaveData(tvwTree, splSplit.Panel2)
    End Function
#End Region
#Region "Event Handlers"
    ''' <summary>
    ''' Add child
    ''' </summary>
    Private Sub lnkAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Add picks what to create from CurrentMode. The node type argument only reaches the
            ' base Add.
            Add(NodeItem.NodeType.None)
        Catch AppExp As ApplicationException
            ' An ApplicationException carries a message meant for the user, so it appears as a
            ' plain owned message. Any other exception goes to the exception dialog.
            AppUtilities.ShowOwnedMessage(Me, AppExp.Message)
        Catch exp As Exception
            AppUtilities.ShowExceptionDialog(exp)
        End Try
    End Sub
    ''' <summary>
    ''' Record up/down click
    ''' </summary>
    Private Sub Move_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The argument is True when the up link raised the click and False for the down link.
            RecordUpDownClick(sender Is lnkRecordUp)
        Catch exp As Exception
            AppUtilities.ShowExceptionDialog(exp)
        End Try
    End Sub

    ''' <summary>
    ''' Delete selected collection item
    ''' </summary>
    Private Sub lnkDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' DeleteClick handles ApplicationException itself. Any other exception ends up in this
            ' handler.
            DeleteClick()

        Catch exp As Exception
            AppUtilities.ShowExceptionDialog(exp)
        End Try
    End Sub

    ''' <summary>
    ''' Perform spelling check
    ''' </summary>
    Private Sub lnkSpelling_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The spelling check is forwarded to whichever control sits first in the listing
            ' panel.
            SpellCheckClick()
        Catch exp As Exception
            AppUtilities.ShowExceptionDialog(exp)
        End Try
    End Sub

    ''' <summary>
    ''' Library add requested
    ''' </summary>
    Private Sub Library_AddSelection(ByVal sender As Object, ByVal e As LibraryAddEventArgs)
        Try
            'Save data
            If Save() = False Then
                ' When the current editor fails to save, none of the selected library items are
                ' copied.
                Exit Sub
            End If

            'Message
            Dim Message As String = ""

            'Copy object
            Select Case CurrentMode
                ' Every branch follows the same shape. It skips items whose name already exists in
                ' the project, copies the rest into new objects, adds them to the collection with
                ' a top-level node, and records one undo step for the whole batch.
                Case ControlCollections.CollectionMode.DeviationDetail
                    For Each DeviationDetail As DeviationDetail In e.Objects
                        'report no errors
                        If HazopData.DeviationDetails.FindByName(DeviationDetail.Name) Is Nothing Then
                            Dim NewDeviationDetail As New DeviationDetail
                            ' A fresh object receives the library item's content, and that fresh
                            ' object, not the library instance, is what goes into the project
                            ' collection.
                            NewDeviationDetail.Copy(DeviationDetail)
                            HazopData.DeviationDetails.Add(NewDeviationDetail)
                            ' A parent of Nothing makes this a top-level node, added the same way
                            ' as the nodes created by Add and by paste.
                            CreateNode(tvwTree, Nothing, NewDeviationDetail, NewDeviationDetail.Name, NodeItem.NodeType.DeviationDetail, -1, True)
                        Else
                            ' Message is overwritten, not accumulated, so one duplicate or many
                            ' give the same single status line. For example, if 2 of 5 chosen
                            ' deviation details already exist, 3 are copied and one notice is
                            ' shown.
                            Message = Translation.TranslateText("Not all the deviation details could be copied as they already exist in the project.")
                        End If
                    Next

                    'Undo
                    HazopData._undo.AddStep(Translation.TranslateText("Add library DeviationDetails"))

                Case ControlCollections.CollectionMode.Cause
                    For Each Cause As Data.Cause In e.Objects
                        'report no errors
                        If HazopData.Causes.FindByName(Cause.Name) Is Nothing Then
                            Dim NewCause As New Data.Cause
                            NewCause.Copy(Cause)
                            HazopData.Causes.Add(NewCause)
                            CreateNode(tvwTree, Nothing, NewCause, NewCause.Name, NodeItem.NodeType.Cause, -1, True)
                        Else
                            Message = Translation.TranslateText("Not all the causes could be copied as they already exist in the project.")
                        End If
                    Next

                    'Undo
                    HazopData._undo.AddStep(Translation.TranslateText("Add library causes"))

                Case ControlCollections.CollectionMode.Consequence
                    For Each Consequence As Data.Consequence In e.Objects
                        'report no errors
                        If HazopData.Consequences.FindByName(Consequence.Name) Is Nothing Then
                            Dim NewConsequence As New Data.Consequence
                            NewConsequence.Copy(Consequence)
                            HazopData.Consequences.Add(NewConsequence)
                            CreateNode(tvwTree, Nothing, NewConsequence, NewConsequence.Name, NodeItem.NodeType.Consequence, -1, True)
                        Else
                            Message = Translation.TranslateText("Not all the consequences could be copied as they already exist in the project.")
                        End If
                    Next

                    'Undo
                    HazopData._undo.AddStep(Translation.TranslateText("Add library consequences"))

                Case ControlCollections.CollectionMode.Safeguard
                    For Each Safeguard As Data.Safeguard In e.Objects
                        'report no errors
                        If HazopData.Safeguards.FindByName(Safeguard.Name) Is Nothing Then
                            Dim NewSafeguard As New Data.Safeguard
                            NewSafeguard.Copy(Safeguard)
                            HazopData.Safeguards.Add(NewSafeguard)
                            CreateNode(tvwTree, Nothing, NewSafeguard, NewSafeguard.Name, NodeItem.NodeType.Safeguard, -1, True)
                        Else
                            Message = Translation.TranslateText("Not all the safeguards could be copied as they already exist in the project.")
                        End If
                    Next

                    'Undo
                    HazopData._undo.AddStep(Translation.TranslateText("Add library safeguards"))
            End Select

            ' Status text is set only when at least one item was skipped as a duplicate. A copy
            ' with no duplicates leaves the status bar as it was.
            If Message <> "" Then
                HazopData._formMain.UpdateStatusText = Message
            End If
        Catch exp As Exception
            AppUtilities.ShowExceptionDialog(exp)
        End Try
    End Sub

    ''' <summary>
    ''' Update menu states
    ''' </summary>
    Private Sub UpdateMenus()
        'Get menu state
        Dim CurrentState As MenuState = Me.UpdateMenuState

        'Update buttons
        lnkAdd.Enabled = CurrentState.Add
        ' Each link follows the flag of the same name in the MenuState built by UpdateMenuState.
        ' OnUpdateEditMenus is raised last, so anything it triggers sees the links already
        ' updated.
        lnkDelete.Enabled = CurrentState.Delete
        lnkSpelling.Enabled = CurrentState.Spelling
        lnkRecordDown.Enabled = CurrentState.RecordDown
        lnkRecordUp.Enabled = CurrentState.RecordUp

        OnUpdateEditMenus(New EventArgs)
    End Sub

    ''' <summary>
    ''' Item selection
    ''' </summary>
    Private Sub tvwTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        ' The editor is loaded first and the buttons refreshed after, because the move flags
        ' depend on where the newly selected item sits in its collection.
        Try
            'Load listing pane
            LoadListing(e.Node)

            'Update buttons
            UpdateMenus()

        Catch exp As Exception
            AppUtilities.ShowExceptionDialog(exp)
        End Try
    End Sub

    ''' <summary>
    ''' Node about to be selected
    ''' Will save new details
    ''' </summary>
    Private Sub tvwTree_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
        Try
            'If invalid data - cancel
            If Save() = False Then
                ' Cancelling keeps the old node selected and its editor open so the entry can be
                ' corrected. The tree then raises no AfterSelect, so LoadListing does not run.
                e.Cancel = True
            End If
        Catch exp As Exception
            AppUtilities.ShowExceptionDialog(exp)
        End Try
    End Sub

    ''' <summary>
    ''' Load listing pane
    ''' </summary>
    ''' <param name="Node">Selected node</param>
    Private Sub LoadListing(ByVal Node As TreeNode)
        Try
            'Get active node
            Dim NodeItem As NodeItem = New NodeItem(NodeItem.NodeType.None, CType(Nothing, Data.ObjectBase))
            ' With no selection, the placeholder NodeItem of kind None falls to Case Else and
            ' clears the pane. DeleteClick relies on this after removing the last node.
            If tvwTree.SelectedNode IsNot Nothing Then
                NodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)
            End If

            'What type of node ?
            Select Case NodeItem.NodeKind
                Case NodeItem.NodeType.StudyRecord 'Display study record listing
                    ' ShowHostedControl is asked by name for a study records control in the
                    ' listing panel, and the result is cast back to that type before loading.
                    Dim ControlStudyRecords As ControlStudyRecords = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlStudyRecords", Project.OperationModeOptions.Project, False, False), ControlStudyRecords)
                    Dim StudyRecord As StudyRecord = CType(NodeItem.ObjectData, StudyRecord)

                    'Get node id
                    Dim NodeID As Guid = CType(CType(tvwTree.SelectedNode.Parent.Tag, NodeItem).ObjectData.ID, Guid)

                    'Determine subset mode
                    Dim Subset As StudyRecords.SubsetMode
                    ' The subset mode tells the study records editor which kind of item NodeID
                    ' names. In Cause mode, a study record under a cause passes SubsetMode.Cause
                    ' together with that cause's ID.
                    Select Case CurrentMode
                        Case ControlCollections.CollectionMode.Cause
                            Subset = Hazop.Data.StudyRecords.SubsetMode.Cause

                        Case ControlCollections.CollectionMode.Consequence
                            Subset = Hazop.Data.StudyRecords.SubsetMode.Consequence

                        Case ControlCollections.CollectionMode.Safeguard
                            Subset = Hazop.Data.StudyRecords.SubsetMode.Safeguard

                        Case ControlCollections.CollectionMode.DeviationDetail
                            Subset = Hazop.Data.StudyRecords.SubsetMode.DeviationDetail
                    End Select

                    'No maximise button
                    ControlStudyRecords.MaximiseButtonVisible = False

                    'Load data
                    ControlStudyRecords.NodeName = tvwTree.SelectedNode.Text
                    ' Session, node, parameter, guide word and deviation IDs all come from the
                    ' selected study record. The parent item's ID is wrapped in GuidEx as the
                    ' subset key.
                    ControlStudyRecords.LoadData(HazopData, StudyRecord.SessionID, StudyRecord.NodeID, StudyRecord.ParameterID, StudyRecord.GuideWordID, StudyRecord.DeviationID, True, StudyRecord.IsParameterGuideWordRecord, Subset, New GuidEx(NodeID))

                    'Set the autocomplete mode
                    ControlStudyRecords.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)

                ' All four item kinds share one editor. AddMode is copied across, and it is True
                ' only while Add selects the node it has just created, so the editor can tell a
                ' fresh entry from an existing one.
                Case NodeItem.NodeType.Cause, NodeItem.NodeType.Consequence, NodeItem.NodeType.Safeguard, NodeItem.NodeType.DeviationDetail
                    Dim ControlCollection As Calbezo.Hazop.ControlCollection = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlCollection", Project.OperationModeOptions.Project, False, False), Calbezo.Hazop.ControlCollection)

                    'Add mode
                    ControlCollection.AddMode = AddMode

                    'Load data
                    ControlCollection.NodeName = tvwTree.SelectedNode.Text
                    ControlCollection.LoadData(HazopData, NodeItem.ObjectData)

                    'Set the autocomplete mode
                    ControlCollection.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)

                Case Else
                    ' Any other kind, including None when nothing is selected, empties the listing
                    ' pane.
                    AppUtilities.ClearSplitPanel2(splSplit)
            End Select
        Catch exp As Exception
            AppUtilities.ShowExceptionDialog(exp)
        End Try
    End Sub

    ''' <summary>
    ''' Record up/down click
    ''' </summary>
    Public Overrides Sub RecordUpDownClick(ByVal Up As Boolean)
        ' A move is tried only after a successful save. RecordUpDown is given the whole project
        ' collection for the current mode, the same collections whose positions UpdateMenuState
        ' uses to offer up and down.
        If Save() Then
            Select Case CurrentMode
                Case ControlCollections.CollectionMode.Cause
                    RecordUpDown(HazopData.Causes, Up, True)

                Case ControlCollections.CollectionMode.Consequence
                    RecordUpDown(HazopData.Consequences, Up, True)

                Case ControlCollections.CollectionMode.Safeguard
                    RecordUpDown(HazopData.Safeguards, Up, True)

                Case ControlCollections.CollectionMode.DeviationDetail
                    RecordUpDown(HazopData.DeviationDetails, Up, True)

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Add item
    ''' </summary>
    ''' <param name="Mode">Node type to add</param>
    Public Overrides Sub Add(ByVal Mode As NodeItem.NodeType)
        'Save ?
        If Save() = False Then
            ' Nothing is created when the open editor fails to save, so an invalid entry cannot be
            ' left behind by adding another.
            Exit Sub
        End If
        MyBase.Add(Mode)

        Try
            ' AddMode stays True while the new node is selected below, so the selection events
            ' load its editor in add mode. Finally clears the flag even if creation throws.
            AddMode = True
            Dim NewObject As ObjectBase = Nothing
            Dim NewNodeType As NodeItem.NodeType

            Select Case CurrentMode
                Case ControlCollections.CollectionMode.Cause
                    ' Each branch gets a new object from the collection's Unique, adds it, and
                    ' only then records the undo step, so the step covers the added entry.
                    Dim NewCause As Cause = HazopData.Causes.Unique
                    HazopData.Causes.Add(NewCause)
                    HazopData._undo.AddStep(Translation.TranslateText("Add cause"))
                    NewObject = NewCause
                    NewNodeType = NodeItem.NodeType.Cause

                Case ControlCollections.CollectionMode.Consequence
                    Dim NewConsequence As Consequence = HazopData.Consequences.Unique
                    HazopData.Consequences.Add(NewConsequence)
                    HazopData._undo.AddStep(Translation.TranslateText("Add consequence"))
                    NewObject = NewConsequence
                    NewNodeType = NodeItem.NodeType.Consequence

                Case ControlCollections.CollectionMode.Safeguard
                    Dim NewSafeguard As Data.Safeguard = HazopData.Safeguards.Unique
                    HazopData.Safeguards.Add(NewSafeguard)
                    HazopData._undo.AddStep(Translation.TranslateText("Add safeguard"))
                    NewObject = NewSafeguard
                    NewNodeType = NodeItem.NodeType.Safeguard


                Case ControlCollections.CollectionMode.DeviationDetail
                    Dim DeviationDetail As DeviationDetail = HazopData.DeviationDetails.Unique
                    HazopData.DeviationDetails.Add(DeviationDetail)
                    HazopData._undo.AddStep(Translation.TranslateText("Add deviation detail"))
                    NewObject = DeviationDetail
                    NewNodeType = NodeItem.NodeType.DeviationDetail
            End Select

            'Add and select the new node
            tvwTree.SelectedNode = Nothing
            ' Assigning the new node as the selection raises BeforeSelect and AfterSelect, which
            ' save, load the new entry's editor and refresh the buttons while AddMode is still
            ' set.
            tvwTree.SelectedNode = CreateNode(tvwTree, Nothing, NewObject, NewObject.Name, NewNodeType, -1, True)

            'Update library
            ctlLibrary.UpdateLibraryItems()
        Finally
            ' Resetting here keeps later selections from opening their editor in add mode.
            AddMode = False
        End Try
    End Sub

    ''' <summary>
    ''' Delete selected item
    ''' </summary>
    Public Overrides Sub DeleteClick()
        ' The base DeleteClick runs before anything is removed. An ApplicationException from it is
        ' shown as a message and stops the delete.
        Try
            'Delete 
            MyBase.DeleteClick()

            'Get selected node
            Dim Item As NodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)

            'Get deviation detail
            If Item.NodeKind = NodeItem.NodeType.DeviationDetail Then
                ' Each branch removes the item from its project collection, records the undo step
                ' and then removes the node. A study record node matches no branch and is left as
                ' it is.
                Dim DeviationDetail As DeviationDetail = CType(Item.ObjectData, DeviationDetail)
                HazopData.DeviationDetails.Remove(DeviationDetail)

                HazopData._undo.AddStep(Translation.TranslateText("Delete deviation detail"))
                tvwTree.SelectedNode.Remove()

            ElseIf Item.NodeKind = NodeItem.NodeType.Cause Then
                Dim Cause As Cause = CType(Item.ObjectData, Cause)
                HazopData.Causes.Remove(Cause)

                HazopData._undo.AddStep(Translation.TranslateText("Delete cause"))
                tvwTree.SelectedNode.Remove()

            ElseIf Item.NodeKind = NodeItem.NodeType.Consequence Then
                Dim Consequence As Consequence = CType(Item.ObjectData, Consequence)
                HazopData.Consequences.Remove(Consequence)

                HazopData._undo.AddStep(Translation.TranslateText("Delete consequence"))
                tvwTree.SelectedNode.Remove()

            ElseIf Item.NodeKind = NodeItem.NodeType.Safeguard Then
                Dim Safeguard As Safeguard = CType(Item.ObjectData, Safeguard)
                HazopData.Safeguards.Remove(Safeguard)

                HazopData._undo.AddStep(Translation.TranslateText("Delete safeguard"))
                tvwTree.SelectedNode.Remove()
            End If

            'Reload listing pane
            If tvwTree.SelectedNode Is Nothing Then
                ' After the node is gone the tree may have no selection. LoadListing then falls to
                ' its Case Else and clears the listing pane.
                LoadListing(Nothing)
            End If

            UpdateMenus()

            ' The library selector is refreshed, because the project collection it is compared
            ' with has changed.
            ctlLibrary.UpdateLibraryItems()

        Catch AppExp As ApplicationException
            ' Only ApplicationException is handled here. Other exceptions propagate to the caller,
            ' such as lnkDelete_Click's general handler.
            AppUtilities.ShowOwnedMessage(Me, AppExp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Update add menu
    ''' </summary>
    Public Overrides ReadOnly Property UpdateAddMenuState() As AddMenuState
        Get
            'Get menu state
            Dim State As New AddMenuState(True, False)

            ' LoadData calls OnUpdateAddMenus right after setting CurrentMode, so this text
            ' already follows the new mode, matching the link text LoadData sets.
            If CurrentMode = ControlCollections.CollectionMode.DeviationDetail Then
                State.AddText = Translation.TranslateText("&Add Deviation Detail")
            ElseIf CurrentMode = ControlCollections.CollectionMode.Cause Then
                State.AddText = Translation.TranslateText("&Add Cause")
            ElseIf CurrentMode = ControlCollections.CollectionMode.Consequence Then
                State.AddText = Translation.TranslateText("&Add Consequence")
            ElseIf CurrentMode = ControlCollections.CollectionMode.Safeguard Then
                State.AddText = Translation.TranslateText("&Add Safeguard")
            End If

            Return State
        End Get
    End Property

    ''' <summary>
    ''' Determine whether we can add/delete etc
    ''' </summary>
    Public Overrides ReadOnly Property UpdateMenuState() As MenuState
        Get
            ' Add is always offered. Every other flag stays as the new MenuState leaves it unless
            ' an item node of one of the four kinds is selected.
            Dim State As New MenuState

            'Set defaults
            State.Add = True

            If tvwTree.SelectedNode IsNot Nothing Then
                'Get selected node
                Dim Item As NodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)

                ' Study record nodes fail this test, so copy, delete, moves and spelling stay at
                ' their defaults for them.
                If Item.NodeKind = NodeItem.NodeType.Cause OrElse Item.NodeKind = NodeItem.NodeType.Consequence OrElse Item.NodeKind = NodeItem.NodeType.Safeguard OrElse Item.NodeKind = NodeItem.NodeType.DeviationDetail Then
                    State.Copy = True
                    State.Cut = False 'always false 
                    State.Delete = True

                    'Record up down
                    If Item.NodeKind = NodeItem.NodeType.DeviationDetail Then
                        ' Down is offered unless the item is last, and up unless it is first. In a
                        ' collection of 3, index 0 allows down only, index 1 allows both and index
                        ' 2 allows up only.
                        If HazopData.DeviationDetails.IndexOf(CType(Item.ObjectData, Data.DeviationDetail)) < (HazopData.DeviationDetails.Count - 1) Then
                            State.RecordDown = True
                        End If

                        If HazopData.DeviationDetails.IndexOf(CType(Item.ObjectData, Data.DeviationDetail)) > 0 Then
                            State.RecordUp = True
                        End If
                    ElseIf Item.NodeKind = NodeItem.NodeType.Cause Then
                        If HazopData.Causes.IndexOf(CType(Item.ObjectData, Data.Cause)) < (HazopData.Causes.Count - 1) Then
                            State.RecordDown = True
                        End If

                        If HazopData.Causes.IndexOf(CType(Item.ObjectData, Data.Cause)) > 0 Then
                            State.RecordUp = True
                        End If
                    ElseIf Item.NodeKind = NodeItem.NodeType.Safeguard Then
                        If HazopData.Safeguards.IndexOf(CType(Item.ObjectData, Data.Safeguard)) < (HazopData.Safeguards.Count - 1) Then
                            State.RecordDown = True
                        End If

                        If HazopData.Safeguards.IndexOf(CType(Item.ObjectData, Data.Safeguard)) > 0 Then
                            State.RecordUp = True
                        End If
                    ElseIf Item.NodeKind = NodeItem.NodeType.Consequence Then
                        If HazopData.Consequences.IndexOf(CType(Item.ObjectData, Data.Consequence)) < (HazopData.Consequences.Count - 1) Then
                            State.RecordDown = True
                        End If

                        If HazopData.Consequences.IndexOf(CType(Item.ObjectData, Data.Consequence)) > 0 Then
                            State.RecordUp = True
                        End If
                    End If

                    'Spelling
                    State.Spelling = True
                End If
            End If

            Return State
        End Get
    End Property

    ''' <summary>
    ''' Override test for paste - details need to be checked
    ''' </summary>
    Public Overrides ReadOnly Property PasteEnabled() As Boolean
        Get
            Dim Enabled As Boolean = False

            'Get selected node
            If Me.tvwTree.SelectedNode IsNot Nothing Then
                Dim Item As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)

                ' Paste is enabled only when the clipboard's data mode matches the kind of the
                ' selected node, so causes paste only while a cause node is selected.
                If Clipboard.CurrentDataMode = Clipboard.DataMode.DeviationDetail And Item.NodeKind = NodeItem.NodeType.DeviationDetail Then
                    Enabled = True

                ElseIf Clipboard.CurrentDataMode = Clipboard.DataMode.Cause And Item.NodeKind = NodeItem.NodeType.Cause Then
                    Enabled = True

                ElseIf Clipboard.CurrentDataMode = Clipboard.DataMode.Consequence And Item.NodeKind = NodeItem.NodeType.Consequence Then
                    Enabled = True

                ElseIf Clipboard.CurrentDataMode = Clipboard.DataMode.Safeguard And Item.NodeKind = NodeItem.NodeType.Safeguard Then
                    Enabled = True
                End If
            End If

            ' Reading the property also sets the popup Paste item, so every check refreshes that
            ' menu entry.
            Me.mnuPopPaste.Enabled = Enabled

            Return Enabled
        End Get
    End Property

    ''' <summary>
    ''' Get data to be copied onto the clipboard
    ''' </summary>
    Public Overrides Sub PrepareDataForClipboard(ByVal CopyMode As Clipboard.CopyMode, ByVal Clipboard As Clipboard)
        ' Expects a selected node; the Copy flag is set only for item nodes. The entry goes into
        ' the clipboard list for its kind, and the data format is set from that kind so that paste
        ' can recognise it.
        With Clipboard
            'Get selected node
            Dim Item As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)

            If Item.NodeKind = NodeItem.NodeType.Cause Then
                .DataFormat = Calbezo.Hazop.Clipboard.FormatNameFor(Calbezo.Hazop.Clipboard.DataMode.Cause)
                Dim Cause As Cause = CType(Item.ObjectData, Cause)
                .Causes.Add(Cause)

            ElseIf Item.NodeKind = NodeItem.NodeType.Consequence Then
                .DataFormat = Calbezo.Hazop.Clipboard.FormatNameFor(Calbezo.Hazop.Clipboard.DataMode.Consequence)
                Dim Consequence As Consequence = CType(Item.ObjectData, Consequence)
                .Consequences.Add(Consequence)

            ElseIf Item.NodeKind = NodeItem.NodeType.Safeguard Then
                .DataFormat = Calbezo.Hazop.Clipboard.FormatNameFor(Calbezo.Hazop.Clipboard.DataMode.Safeguard)
                Dim Safeguard As Safeguard = CType(Item.ObjectData, Safeguard)
                .Safeguards.Add(Safeguard)

            ElseIf Item.NodeKind = NodeItem.NodeType.DeviationDetail Then
                .DataFormat = Calbezo.Hazop.Clipboard.FormatNameFor(Calbezo.Hazop.Clipboard.DataMode.DeviationDetail)
                Dim DeviationDetail As DeviationDetail = CType(Item.ObjectData, DeviationDetail)
                .DeviationDetails.Add(DeviationDetail)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Paste data on the clipboard
    ''' </summary>
    Public Overrides Sub ExtractDataFromClipboard(ByVal Clipboard As Clipboard)
        ' The shared CurrentDataMode decides which list is read. Each entry becomes a new object
        ' whose name is made unique within the project collection before it is added, so pasting a
        ' cause into its own project keeps both entries.
        If Calbezo.Hazop.Clipboard.CurrentDataMode = Calbezo.Hazop.Clipboard.DataMode.DeviationDetail Then
            For Each DeviationDetail As DeviationDetail In Clipboard.DeviationDetails
                'Copy entry - change name as required
                Dim NewDeviationDetail As New DeviationDetail(DeviationDetail)
                NewDeviationDetail.Name = HazopData.DeviationDetails.MakeUniqueName(NewDeviationDetail.Name)
                HazopData.DeviationDetails.Add(NewDeviationDetail)

                'Add node
                tvwTree.SelectedNode = Nothing
                ' Each pasted node becomes the selection in turn, so after a paste of several
                ' entries the last one is selected and its editor is loaded.
                tvwTree.SelectedNode = CreateNode(tvwTree, Nothing, NewDeviationDetail, NewDeviationDetail.Name, NodeItem.NodeType.DeviationDetail, -1, True)
            Next

        ElseIf Calbezo.Hazop.Clipboard.CurrentDataMode = Calbezo.Hazop.Clipboard.DataMode.Cause Then
            For Each Cause As Cause In Clipboard.Causes
                'Copy entry - change name as required
                Dim NewCause As New Cause(Cause)
                NewCause.Name = HazopData.Causes.MakeUniqueName(NewCause.Name)
                HazopData.Causes.Add(NewCause)

                'Add node
                tvwTree.SelectedNode = Nothing
                tvwTree.SelectedNode = CreateNode(tvwTree, Nothing, NewCause, NewCause.Name, NodeItem.NodeType.Cause, -1, True)
            Next

        ElseIf Calbezo.Hazop.Clipboard.CurrentDataMode = Calbezo.Hazop.Clipboard.DataMode.Consequence Then
            For Each Consequence As Consequence In Clipboard.Consequences
                'Copy entry - change name as required
                Dim NewConsequence As New Consequence(Consequence)
                NewConsequence.Name = HazopData.Consequences.MakeUniqueName(NewConsequence.Name)
                HazopData.Consequences.Add(NewConsequence)

                'Add node
                tvwTree.SelectedNode = Nothing
                tvwTree.SelectedNode = CreateNode(tvwTree, Nothing, NewConsequence, NewConsequence.Name, NodeItem.NodeType.Consequence, -1, True)
            Next

        ElseIf Calbezo.Hazop.Clipboard.CurrentDataMode = Calbezo.Hazop.Clipboard.DataMode.Safeguard Then
            For Each Safeguard As Safeguard In Clipboard.Safeguards
                'Copy entry - change name as required
                Dim NewSafeguard As New Safeguard(Safeguard)
                NewSafeguard.Name = HazopData.Safeguards.MakeUniqueName(NewSafeguard.Name)
                HazopData.Safeguards.Add(NewSafeguard)

                'Add node
                tvwTree.SelectedNode = Nothing
                tvwTree.SelectedNode = CreateNode(tvwTree, Nothing, NewSafeguard, NewSafeguard.Name, NodeItem.NodeType.Safeguard, -1, True)
            Next
        End If
    End Sub
#End Region
#Region "Overrides"
    ''' <summary>
    ''' Overload add click
    ''' </summary>
    Protected Overrides Sub OnAddClick(ByVal e As EventArgs)
        ' Add chooses what to create from CurrentMode. The node type given here only reaches the
        ' base Add.
        If CurrentMode = ControlCollections.CollectionMode.DeviationDetail Then
            Me.Add(NodeItem.NodeType.DeviationDetail)
        ElseIf CurrentMode = ControlCollections.CollectionMode.Cause Then
            Me.Add(NodeItem.NodeType.Cause)
        ElseIf CurrentMode = ControlCollections.CollectionMode.Consequence Then
            Me.Add(NodeItem.NodeType.Consequence)
        ElseIf CurrentMode = ControlCollections.CollectionMode.Safeguard Then
            Me.Add(NodeItem.NodeType.Safeguard)
        End If
    End Sub

    ''' <summary>
    ''' Overload the delete click event
    ''' </summary>
    Protected Overrides Sub OnDeleteClick(ByVal e As EventArgs)
        ' Delete from the event goes through the same path as the delete link, including the
        ' ApplicationException message.
        Me.DeleteClick()
    End Sub

    ''' <summary>
    ''' Add child
    ''' </summary>
    Public Overrides Sub AddClick()
        ' Uses the same mapping as OnAddClick, for callers that invoke the add directly rather
        ' than through the event.
        If Me.CurrentMode = ControlCollections.CollectionMode.DeviationDetail Then
            Me.Add(NodeItem.NodeType.DeviationDetail)
        ElseIf Me.CurrentMode = ControlCollections.CollectionMode.Cause Then
            Me.Add(NodeItem.NodeType.Cause)
        ElseIf Me.CurrentMode = ControlCollections.CollectionMode.Consequence Then
            Me.Add(NodeItem.NodeType.Consequence)
        ElseIf Me.CurrentMode = ControlCollections.CollectionMode.Safeguard Then
            Me.Add(NodeItem.NodeType.Safeguard)
        End If
    End Sub

    ''' <summary>
    ''' Fire event to process spelling checker
    ''' </summary>
    Public Overrides Sub SpellCheckClick()
        'Get control
        Dim ListingControl As ControlBase = CType(Me.splSplit.Panel2.Controls(0), ControlBase)

        'Do spelling
        ListingControl.SpellCheckClick()
    End Sub

    ''' <summary>
    ''' Insert custom columns into report template
    ''' </summary>
    ''' <param name="ReportDesign">Report template</param>
    Public Overrides Sub CreateCustomColumns(ByVal ReportDesign As Calbezo.Reporting.Reports.Design)
        ' Each flag starts True. It is cleared when the report is about this control's own
        ' collection, or when the study grid hides that column.
        Dim blnDisplayCauses As Boolean = True
        Dim blnDisplayConsequences As Boolean = True
        Dim blnDisplaySafeguards As Boolean = True
        Dim blnDisplayActions As Boolean = True

        Dim Label As String
        Dim CustomFields As List(Of CustomField)

        'What mode ?
        CustomFields = New List(Of CustomField)
        ' In DeviationDetail mode no branch below matches, so only study record custom columns are
        ' added and no collection column is hidden because of the mode.
        Label = ""

        If CurrentMode = ControlCollections.CollectionMode.Cause Then
            'Get custom properites collection
            CustomFields = HazopData.Setup.SetupCustomCause.GetCustomFields
            ' Label is the field name prefix. A visible custom cause field labelled Severity
            ' becomes the column causes.Severity with the heading Severity.
            Label = "causes"

            blnDisplayCauses = False

        ElseIf CurrentMode = ControlCollections.CollectionMode.Consequence Then
            CustomFields = HazopData.Setup.SetupCustomConsequence.GetCustomFields
            Label = "consequences"

            blnDisplayConsequences = False

        ElseIf CurrentMode = ControlCollections.CollectionMode.Safeguard Then
            CustomFields = HazopData.Setup.SetupCustomSafeguard.GetCustomFields
            Label = "safeguards"

            blnDisplaySafeguards = False
        End If

        'Add all the causes/consequences/safeguards custom columns
        For Each CustomCollection As CustomField In CustomFields
            'Initialise
            If CustomCollection.Visible Then
                ' Only visible custom fields become columns. The column name is the prefix, a dot
                ' and the label, and the heading is the label alone.
                ColumnFactory.AddColumnHeading(ReportDesign, CustomCollection.Type, Label & "." & CustomCollection.Label, CustomCollection.Label)
            End If
        Next

        'Add all the study record custom columns by default (check for visibility)
        CustomFields = HazopData.Setup.SetupStudyGrid.CustomColumns.GetCustomFields
        For Each CustomColumn As CustomField In CustomFields
            If CustomColumn.Visible Then
                ' Study record custom columns are added in every mode, with the prefix study
                ' records.
                ColumnFactory.AddColumnHeading(ReportDesign, CustomColumn.Type, "study records" & "." & CustomColumn.Label, CustomColumn.Label)
            End If
        Next

        'Check column listing visibility
        If HazopData.Setup.SetupStudyGrid.Causes.Visible = False Then blnDisplayCauses = False
        ' Grid visibility can only clear a flag and never set one back, so a column hidden because
        ' of the mode stays hidden.
        If HazopData.Setup.SetupStudyGrid.Consequences.Visible = False Then blnDisplayConsequences = False
        If HazopData.Setup.SetupStudyGrid.Safeguards.Visible = False Then blnDisplaySafeguards = False
        If HazopData.Setup.SetupStudyGrid.Actions.Visible = False Then blnDisplayActions = False

        'Now set the locations
        CType(ReportDesign.ColumnHeadings.FindByColumnName("Causes"), Calbezo.Reporting.Location).Visible = blnDisplayCauses
        ' Each of the four headings must exist in the template, because the lookup result is cast
        ' and its visibility written directly.
        CType(ReportDesign.ColumnHeadings.FindByColumnName("Consequences"), Calbezo.Reporting.Location).Visible = blnDisplayConsequences
        CType(ReportDesign.ColumnHeadings.FindByColumnName("Safeguards"), Calbezo.Reporting.Location).Visible = blnDisplaySafeguards
        CType(ReportDesign.ColumnHeadings.FindByColumnName("Actions"), Calbezo.Reporting.Location).Visible = blnDisplayActions
    End Sub

    ''' <summary>
    ''' Display help
    ''' </summary>
    Private Sub lnkHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RaiseHelpRequested()
        Catch exp As Exception
            AppUtilities.ShowExceptionDialog(exp)
        End Try
    End Sub

    ''' <summary>
    ''' Help request
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            ' Each mode opens its own page in the Hazop help. Handled is set even when no branch
            ' matched, so the request does not pass to the parent.
            If CurrentMode = ControlCollections.CollectionMode.DeviationDetail Then
                Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Analysis_Deviation_Details_Tab.htm")
            ElseIf CurrentMode = ControlCollections.CollectionMode.Cause Then
                Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Analysis_Causes_Tab.htm")
            ElseIf CurrentMode = ControlCollections.CollectionMode.Consequence Then
                Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Analysis_Consequences_Tab.htm")
            ElseIf CurrentMode = ControlCollections.CollectionMode.Safeguard Then
                Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Analysis_Safeguards_Tab.htm")
            End If

            hevent.Handled = True
        Catch exp As Exception
            AppUtilities.ShowExceptionDialog(exp)
        End Try
    End Sub
#End Region


End Class
