' Provides the setup screen: a tree of setup areas on the left of a split container, and an editor
' for the selected area on the right. LoadData restores the splitter and hands the data and tree
' to Initialise, then AddTextNode builds the tree from HazopData. Each node's Tag holds a
' TreeNodeData that records its kind, the record kind its custom fields belong to, a 1-based field
' index and, on group nodes only, the collection delegates that the custom field editor needs.
' Changing the selection first saves the open editor in BeforeSelect and cancels the change if the
' save fails. AfterSelect then hosts the editor for the new node through LoadDetailControl. F1
' help picks a page from the kind of the selected node.
Option Explicit On
Option Infer On

Public Class ControlSetup
    Inherits ControlTreeviewBase


#Region "Definitions"

    ''' <summary>
    ''' Class to hold tree structures node values
    ''' </summary>
    Friend Class TreeNodeData
        ''' <summary>
        ''' One enum serves both as a node's own kind and as the record kind its custom fields
        ''' belong to. Values 1 to 16 name record kinds and the custom columns group, the 100s mark
        ''' custom field items, the 200s the sheet settings and the 300s personnel.
        ''' </summary>
        Public Enum TreeItemKind
            Summary = 1
            Company = 2
            Person = 3
            Session = 4
            Drawing = 5
            Node = 6
            Parameter = 7
            GuideWord = 8
            Deviation = 9
            DeviationDetail = 10
            Cause = 11
            Consequence = 12
            Safeguard = 13
            Action = 14
            Task = 15
            CustomColumns = 16
            CustomField = 100
            CustomFields = 101
            StudyAndActionSheets = 200
            Deviations = 201
            StudySheet = 202
            StudyNumberingModes = 203
            ActionsSheet = 204
            DefaultCellFormat = 205
            DefaultColumnHeadingFormat = 206
            GridCellFormats = 207
            Personnel = 300
            Roles = 301
            Unknown = 9999
        End Enum

        ''' <summary>
        ''' TreeNodeType picks the editor and help page, and ListItem picks the custom field
        ''' definitions. For a custom field child they differ: for example TreeNodeType is
        ''' CustomField while ListItem is Cause, the kind of its group.
        ''' </summary>
        Friend TreeNodeType As TreeItemKind
        Friend ListItem As TreeItemKind
        ''' <summary>
        ''' 1-based position of a custom field within its definitions list, and 0 for every other
        ''' node. GetCustomField and the label lookup subtract 1 before indexing.
        ''' </summary>
        Friend Index As Integer
        ''' <summary>
        ''' These four delegates are filled only on custom field group nodes. Child field nodes get
        ''' Nothing, so LoadDetailControl reads the delegates from the parent node's Tag.
        ''' </summary>
        Friend CheckColumnNameHandler As Data.ObjectBaseCollection.DelegateCheckColumnName
        Friend GetRowLimitHandler As Data.ObjectBaseCollection.DelegateGetRowLimit
        Friend SetDefaultValueHandler As Data.ObjectBaseCollection.DelegateSetDefaultValue
        Friend CheckLimitsHandler As Data.ObjectBaseCollection.DelegateChecklimits

        ' this will let us store a reference to whatever we need
        Friend Payload As Object

        ''' <summary>
        ''' The list item comes before the node type in the argument list, although the fields are
        ''' declared the other way round. Callers must keep this order, because a swap compiles
        ''' silently since both have the same enum type.
        ''' </summary>
        Public Sub New(ByVal eAddObjectListItem As TreeItemKind, _
                       ByVal eAddObjectTreeNodeType As TreeItemKind, _
                       ByVal lAddObjectListIndex As Integer, _
                       ByVal NewCheckColumnNameDelegate As Data.ObjectBaseCollection.DelegateCheckColumnName, _
                       ByVal NewRowLimitDelegate As Data.ObjectBaseCollection.DelegateGetRowLimit, _
                       ByVal NewSetDefaultValueDelegate As Data.ObjectBaseCollection.DelegateSetDefaultValue, _
                       ByVal NewCheckLimitsDelegate As Data.ObjectBaseCollection.DelegateChecklimits, _
                       ByVal AddReference As Object)

            TreeNodeType = eAddObjectTreeNodeType
            ListItem = eAddObjectListItem
            Index = lAddObjectListIndex
            CheckColumnNameHandler = NewCheckColumnNameDelegate
            GetRowLimitHandler = NewRowLimitDelegate
            SetDefaultValueHandler = NewSetDefaultValueDelegate
            CheckLimitsHandler = NewCheckLimitsDelegate

            ' store a reference
            Payload = AddReference

        End Sub

    End Class

#End Region

    ''' <summary>
    ''' The handlers are attached here rather than with Handles clauses. As a result, selection,
    ''' save and help behaviour only exist once this constructor has run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' note that only controls on the current control is translated
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' These two handlers form the edit cycle. BeforeSelect saves the editor of the node being
        ' left, and AfterSelect then shows the editor of the node arriving.
        AddHandler tvwTree.AfterSelect, AddressOf TreeView_AfterSelect
        AddHandler tvwTree.BeforeSelect, AddressOf TreeView_BeforeSelect

        ' catch the click event to launch the help
        AddHandler lnkHelp.Click, AddressOf lnkHelp_Click

        ' get splitter width
        splSplit.SplitterWidth = CInt(AppUtilities.DefaultIndex)

    End Sub


#Region "Messages from owner"

    ''' <summary>
    ''' The order matters here. Initialise must run before AddTextNode, which reads HazopData to
    ''' count custom fields and fetch cell formats. The detail panel is cleared so that no editor
    ''' stays on screen while the tree is rebuilt with nothing selected.
    ''' </summary>
    Public Overloads Overrides Sub LoadData(ByVal HazopData As Data.Hazop)


        ' restore the splitter state
        AppUtilities.ApplySplitterState(splSplit, AppUserSettings.InstanceSettings.SetupState)

        ' Passes the data and the tree to the inherited setup; from here on HazopData is what
        ' every lookup in this control reads.
        Initialise(HazopData, tvwTree)

        ' clear the detail panel
        AppUtilities.ClearSplitPanel2(splSplit)

        ' Rebuilds the whole tree from the data just loaded.
        AddTextNode()

    End Sub

#End Region

    
    ''' <summary>
    ''' Dispatches on TreeNodeType. Each supported kind gets its editor from ShowHostedControl by
    ''' type name, receives the node text as NodeName, and is loaded from the part of
    ''' HazopData.Setup it edits. Group and record kind nodes reach the final Else, which leaves the
    ''' panel empty. For example, the second field under Cause has TreeNodeType CustomField,
    ''' ListItem Cause and Index 2. It is loaded with element 1 of SetupCustomCause's field list and
    ''' with the delegates of the Causes collection.
    ''' </summary>
    Private Sub LoadDetailControl(ByVal node As TreeNode)

        Try

            Dim EnumSelected As TreeNodeData = CType(node.Tag, TreeNodeData)

            ' Custom field nodes need three inputs: the field, its definitions object and the
            ' group's delegates.
            If EnumSelected.TreeNodeType = TreeNodeData.TreeItemKind.CustomField Then

                ' custom field node selected
                Dim CustomField As Data.CustomField = GetCustomField(node)
                Dim SetupData As Data.SetupCustomFieldsBase = GetDefinitionProvider(node)

                Dim SetupCustomFields As ControlSetupCustomFields = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlSetupCustomFields", Nothing, False, False), Hazop.ControlSetupCustomFields)
                ' Lets the editor report visibility changes back, so VisibleUpdated can restyle
                ' the selected node.
                AddHandler SetupCustomFields.VisibleUpdated, AddressOf VisibleUpdated

                ' store tag details
                Dim ParentEnumSelected As TreeNodeData = CType(node.Parent.Tag, TreeNodeData)
                ' The editor keeps the group's TreeNodeData in its Tag, not the field's.
                SetupCustomFields.Tag = ParentEnumSelected
                SetupCustomFields.NodeName = node.Text
                SetupCustomFields.LoadCustomField(HazopData, CustomField, SetupData, EnumSelected.ListItem, ParentEnumSelected.CheckColumnNameHandler, ParentEnumSelected.GetRowLimitHandler, ParentEnumSelected.SetDefaultValueHandler, ParentEnumSelected.CheckLimitsHandler)

            ElseIf EnumSelected.TreeNodeType = TreeNodeData.TreeItemKind.Deviations Then

                Dim SetupDeviations As ControlSetupDeviationsDetail = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlSetupDeviationsDetail", Nothing, False, False), Hazop.ControlSetupDeviationsDetail)
                SetupDeviations.NodeName = node.Text
                ' The Deviations sheet settings are edited directly on
                ' HazopData.Setup.SetupDeviations.
                SetupDeviations.LoadData(HazopData, HazopData.Setup.SetupDeviations)

            ElseIf EnumSelected.TreeNodeType = TreeNodeData.TreeItemKind.StudySheet Then

                Dim StudySheet As ControlSetupStudySheetDetail = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlSetupStudySheetDetail", Nothing, False, False), Hazop.ControlSetupStudySheetDetail)
                StudySheet.NodeName = node.Text
                ' The study sheet and numbering modes editors both work on the same SetupStudyGrid
                ' object, so their changes land in one place.
                StudySheet.LoadData(HazopData, HazopData.Setup.SetupStudyGrid)

            ElseIf EnumSelected.TreeNodeType = TreeNodeData.TreeItemKind.StudyNumberingModes Then

                Dim StudySheet As ControlSetupStudyNumberingModesDetail = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlSetupStudyNumberingModesDetail", Nothing, False, False), Hazop.ControlSetupStudyNumberingModesDetail)
                StudySheet.NodeName = node.Text
                StudySheet.LoadData(HazopData, HazopData.Setup.SetupStudyGrid)

            ElseIf EnumSelected.TreeNodeType = TreeNodeData.TreeItemKind.ActionsSheet Then

                ' The actions sheet editor edits HazopData.Setup.SetupActions.
                Dim ActionsSheet As ControlSetupActionSheetDetail = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlSetupActionSheetDetail", Nothing, False, False), Hazop.ControlSetupActionSheetDetail)
                ActionsSheet.NodeName = node.Text
                ActionsSheet.LoadData(HazopData, HazopData.Setup.SetupActions)

            ElseIf EnumSelected.TreeNodeType = TreeNodeData.TreeItemKind.DefaultCellFormat Or EnumSelected.TreeNodeType = TreeNodeData.TreeItemKind.DefaultColumnHeadingFormat Then

                ' Both default format nodes share one editor. What differs is the Payload, the
                ' format object stored when AddTextNode built the node, so the editor changes that
                ' object directly.
                Dim DefaultCellFormat As ControlGridCellFormat = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlGridCellFormat", Nothing, False, False), Hazop.ControlGridCellFormat)
                DefaultCellFormat.NodeName = node.Text
                DefaultCellFormat.LoadData(HazopData, EnumSelected.Payload)

            ElseIf EnumSelected.TreeNodeType = TreeNodeData.TreeItemKind.Roles Then

                ' The roles editor takes only the data; it needs no setup object passed in.
                Dim SetupRoles As ControlSetupRolesDetail = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlSetupRolesDetail", Nothing, False, False), Hazop.ControlSetupRolesDetail)
                SetupRoles.NodeName = node.Text
                SetupRoles.LoadData(HazopData)

            Else

                ' there is no support for this node
                AppUtilities.ClearSplitPanel2(splSplit)

            End If

            ' Runs after every branch, including the cleared panel, so the owner can refresh its
            ' edit menus for the new editor.
            OnUpdateEditMenus(New EventArgs)

        Catch Ex As Exception

            ' Any failure while loading an editor is shown to the user instead of being thrown out
            ' of the selection event.
            AppUtilities.ShowExceptionDialog(Ex)

        End Try

    End Sub

    ''' <summary>
    ''' The splitter layout is stored in the user settings before the save. The result is the result
    ''' of the inherited save of whatever editor sits in the detail panel, and False means the save
    ''' failed.
    ''' </summary>
    Public Overloads Overrides Function SaveData() As Boolean

        ' store control state
        Dim UserSettings As UserSettings = AppUserSettings.InstanceSettings
        ' Captures the current distance, the distance used when not minimised, and the minimised
        ' flag, so LoadData can restore them through ApplySplitterState.
        Dim State As New ControlState(splSplit.SplitterDistance, splSplit.SplitterDistanceNormal, splSplit.Minimised)
        UserSettings.SetupState = State

        ' save data
        Return SaveData(tvwTree, splSplit.Panel2)

    End Function

#Region "Tree view"

#Region "Form events"

    Private Sub TreeView_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs)

        ' a different node is selected - update the screen
        Try

            ' e.Node is the newly selected node, since AfterSelect fires after the change.
            LoadDetailControl(e.Node)

        Catch Ex As Exception

            AppUtilities.ShowExceptionDialog(Ex)

        End Try

    End Sub

    ''' <summary>
    ''' While this event runs, tvwTree.SelectedNode is still the node being left. That node is saved
    ''' first, and then its look is refreshed from the saved visibility.
    ''' </summary>
    Private Sub TreeView_BeforeSelect(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs)

        ' a different node is being selected save existing details
        Try

            ' If the save fails the change is cancelled, so the user stays on the node whose
            ' editor holds the rejected input.
            If SaveData(tvwTree, splSplit.Panel2) = False Then

                ' there was an error updating the data a message should have been output
                ' so cancel the selection
                e.Cancel = True
                Exit Sub

            End If

            ' handle the newly selected node
            With tvwTree

                ' if nothing selected just return
                If .SelectedNode Is Nothing Then
                    ' Happens on the first selection after the tree is built, when nothing was
                    ' selected before.
                    Exit Sub
                End If

                Dim EnumSelectedObject As TreeNodeData
                EnumSelectedObject = CType(.SelectedNode.Tag, TreeNodeData)

                ' Custom Fields and Custom Columns may not be visible
                If EnumSelectedObject.TreeNodeType = TreeNodeData.TreeItemKind.CustomField Then

                    If GetCustomFieldIsVisible(.SelectedNode) = True Then

                        .SelectedNode.ForeColor = SystemColors.WindowText

                    Else

                        ' A hidden field loses its label and shows a numbered placeholder; for
                        ' example Index 3 gives the translated prefix followed by " 3". A visible
                        ' field keeps its current text and only gets the normal colour back.
                        .SelectedNode.Text = Translation.TranslateText("Custom Field") & " " & EnumSelectedObject.Index.ToString
                        .SelectedNode.ForeColor = SystemColors.GrayText
                        .SelectedNode.NodeFont = New Font(tvwTree.Font, FontStyle.Italic)

                    End If

                End If

            End With

        Catch Ex As Exception

            AppUtilities.ShowExceptionDialog(Ex)

        End Try

    End Sub

    ''' <summary>
    ''' The link delegates to RaiseHelpRequested instead of opening a page itself.
    ''' </summary>
    Private Sub lnkHelp_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try

            ' show help contents for this control
            RaiseHelpRequested()

        Catch ex As Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub

#End Region

#Region "Tree node"

    ''' <summary>
    ''' Creates a node, stores a new TreeNodeData in its Tag, and sets text and image by kind.
    ''' Record kinds from Summary to Task keep the default image 27, while headers and sheet nodes
    ''' get their own. The node goes under parentNode, or at the root when parentNode is Nothing. It
    ''' is returned so callers can add children.
    ''' </summary>
    Private Function AddDataNode(ByVal parentNode As TreeNode, ByVal eAddObjectListItem As TreeNodeData.TreeItemKind, ByVal eAddObjectTreeNodeType As TreeNodeData.TreeItemKind, ByVal lAddObjectListIndex As Integer, ByVal NewCheckColumnNameDelegate As Data.ObjectBaseCollection.DelegateCheckColumnName, ByVal NewRowLimitDelegate As Data.ObjectBaseCollection.DelegateGetRowLimit, ByVal NewSetDefaultValueDelegate As Data.ObjectBaseCollection.DelegateSetDefaultValue, ByVal NewCheckLimitsDelegate As Data.ObjectBaseCollection.DelegateChecklimits, Optional ByVal AddReference As Object = Nothing) As TreeNode

        ' The Tag is set before the Select below, because the CustomField case reads it through
        ' GetCustomFieldIsVisible and GetDefinitionProvider.
        Dim addTreeNode As New TreeNode

        ' add a tree node - store reference in tag
        addTreeNode.Tag = New TreeNodeData(eAddObjectListItem, eAddObjectTreeNodeType, lAddObjectListIndex, NewCheckColumnNameDelegate, NewRowLimitDelegate, NewSetDefaultValueDelegate, NewCheckLimitsDelegate, AddReference)
        addTreeNode.ImageIndex = 27
        addTreeNode.SelectedImageIndex = 27

        ' set text
        Select Case eAddObjectTreeNodeType
            Case TreeNodeData.TreeItemKind.Company
                addTreeNode.Text = Translation.TranslateText("Company")

            Case TreeNodeData.TreeItemKind.Person
                addTreeNode.Text = Translation.TranslateText("Person")

            Case TreeNodeData.TreeItemKind.Summary
                addTreeNode.Text = Translation.TranslateText("Summary")

            Case TreeNodeData.TreeItemKind.Session
                addTreeNode.Text = Translation.TranslateText("Session")

            Case TreeNodeData.TreeItemKind.Node
                addTreeNode.Text = Translation.TranslateText("Node")

            Case TreeNodeData.TreeItemKind.Parameter
                addTreeNode.Text = Translation.TranslateText("Parameter")

            Case TreeNodeData.TreeItemKind.GuideWord
                addTreeNode.Text = Translation.TranslateText("Guide Word")

            Case TreeNodeData.TreeItemKind.Deviation
                addTreeNode.Text = Translation.TranslateText("Deviation")

            Case TreeNodeData.TreeItemKind.DeviationDetail
                addTreeNode.Text = Translation.TranslateText("Deviation Detail")

            Case TreeNodeData.TreeItemKind.Cause
                addTreeNode.Text = Translation.TranslateText("Cause")

            Case TreeNodeData.TreeItemKind.Consequence
                addTreeNode.Text = Translation.TranslateText("Consequence")

            Case TreeNodeData.TreeItemKind.Safeguard
                addTreeNode.Text = Translation.TranslateText("Safeguard")

            Case TreeNodeData.TreeItemKind.Action
                addTreeNode.Text = Translation.TranslateText("Action")

            Case TreeNodeData.TreeItemKind.Task
                addTreeNode.Text = Translation.TranslateText("Task")

            Case TreeNodeData.TreeItemKind.Drawing
                addTreeNode.Text = Translation.TranslateText("Drawing")
            Case TreeNodeData.TreeItemKind.CustomColumns
                addTreeNode.Text = Translation.TranslateText("Custom Columns")
                addTreeNode.ImageIndex = 28
                addTreeNode.SelectedImageIndex = 28

            Case TreeNodeData.TreeItemKind.CustomFields
                addTreeNode.Text = Translation.TranslateText("Custom Fields")
                addTreeNode.ImageIndex = 28
                addTreeNode.SelectedImageIndex = 28

            Case TreeNodeData.TreeItemKind.CustomField
                ' A visible field is labelled from its definition, and a hidden one gets a gray
                ' italic placeholder. For example, the second Cause field shows element 1 of
                ' SetupCustomCause's field list.
                If GetCustomFieldIsVisible(addTreeNode) = True Then
                    addTreeNode.Text = GetDefinitionProvider(addTreeNode).GetCustomFields()(lAddObjectListIndex - 1).Label
                Else
                    addTreeNode.Text = Translation.TranslateText("Custom Field") & " " & lAddObjectListIndex.ToString
                    addTreeNode.ForeColor = SystemColors.GrayText
                    addTreeNode.NodeFont = New Font(tvwTree.Font, FontStyle.Italic)
                End If

            Case TreeNodeData.TreeItemKind.StudyAndActionSheets
                addTreeNode.Text = Translation.TranslateText("Study and Action Sheets")
                addTreeNode.ImageIndex = 16
                addTreeNode.SelectedImageIndex = 16

            Case TreeNodeData.TreeItemKind.Deviations
                addTreeNode.Text = Translation.TranslateText("Deviations")
                addTreeNode.ImageIndex = 25
                addTreeNode.SelectedImageIndex = 25

            Case TreeNodeData.TreeItemKind.StudySheet
                addTreeNode.Text = Translation.TranslateText("Study Sheet")
                addTreeNode.ImageIndex = 14
                addTreeNode.SelectedImageIndex = 14

            Case TreeNodeData.TreeItemKind.StudyNumberingModes
                addTreeNode.Text = Translation.TranslateText("Study Numbering Modes")
                addTreeNode.ImageIndex = 14
                addTreeNode.SelectedImageIndex = 14

            Case TreeNodeData.TreeItemKind.ActionsSheet
                addTreeNode.Text = Translation.TranslateText("Actions Sheet")
                addTreeNode.ImageIndex = 12
                addTreeNode.SelectedImageIndex = 12

            Case TreeNodeData.TreeItemKind.DefaultCellFormat
                addTreeNode.Text = Translation.TranslateText("Default Cell Format")
                addTreeNode.ImageIndex = 29
                addTreeNode.SelectedImageIndex = 29

            Case TreeNodeData.TreeItemKind.DefaultColumnHeadingFormat
                addTreeNode.Text = Translation.TranslateText("Default Column Heading Format")
                addTreeNode.ImageIndex = 29
                addTreeNode.SelectedImageIndex = 29

            Case TreeNodeData.TreeItemKind.GridCellFormats
                addTreeNode.Text = Translation.TranslateText("Grid Cell Formats")
                addTreeNode.ImageIndex = 30
                addTreeNode.SelectedImageIndex = 30

            Case TreeNodeData.TreeItemKind.Personnel
                addTreeNode.Text = Translation.TranslateText("Personnel")
                addTreeNode.ImageIndex = 1
                addTreeNode.SelectedImageIndex = 1

            Case TreeNodeData.TreeItemKind.Roles
                addTreeNode.Text = Translation.TranslateText("Roles")
                addTreeNode.ImageIndex = 31
                addTreeNode.SelectedImageIndex = 31

        End Select

        ' if no treenode added then added to the top
        If parentNode Is Nothing Then
            ' Root nodes appear in the order they are added.
            tvwTree.Nodes.Add(addTreeNode)
        Else
            parentNode.Nodes.Add(addTreeNode)
        End If

        ' Callers use the returned node as the parent for nested nodes, for example the grid cell
        ' formats group.
        Return addTreeNode

    End Function

    ''' <summary>
    ''' Builds the setup tree: a custom field group for every record kind and for the study custom
    ''' columns, the study and action sheet settings with the default cell formats, and the
    ''' personnel roles. The delegates of each group come from the collection holding its records.
    ''' </summary>
    Private Sub AddTextNode()

        ' BeginUpdate and EndUpdate stop repainting during the rebuild. Clear removes the nodes of
        ' an earlier load, so calling LoadData again does not duplicate them.
        tvwTree.BeginUpdate()
        tvwTree.Nodes.Clear()

        ' The three root headers carry no delegates; selecting one clears the detail panel.
        Dim CustomFieldsNode As TreeNode = AddDataNode(Nothing, TreeNodeData.TreeItemKind.CustomFields, TreeNodeData.TreeItemKind.CustomFields, 0, Nothing, Nothing, Nothing, Nothing)
        Dim SheetsNode As TreeNode = AddDataNode(Nothing, TreeNodeData.TreeItemKind.StudyAndActionSheets, TreeNodeData.TreeItemKind.StudyAndActionSheets, 0, Nothing, Nothing, Nothing, Nothing)
        Dim PersonnelNode As TreeNode = AddDataNode(Nothing, TreeNodeData.TreeItemKind.Personnel, TreeNodeData.TreeItemKind.Personnel, 0, Nothing, Nothing, Nothing, Nothing)

        With HazopData
            ' Summary is not passed as a collection, so its own methods are given as delegates
            ' through the explicit overload. The record kinds below use the collection overload.
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.Summary, AddressOf .Summary.CheckColumnName, AddressOf .Summary.GetRowLimit, AddressOf .Summary.SetDefaultValue, AddressOf .Summary.ReadCustomField)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.Company, .Companies)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.Person, .Persons)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.Session, .Sessions)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.Drawing, .Drawings)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.Node, .Nodes)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.Parameter, .Parameters)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.GuideWord, .GuideWords)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.Deviation, .Deviations)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.DeviationDetail, .DeviationDetails)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.Cause, .Causes)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.Consequence, .Consequences)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.Safeguard, .Safeguards)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.Action, .Actions)
            AddCustomFieldNodes(CustomFieldsNode, TreeNodeData.TreeItemKind.Task, .Tasks)

            ' Children appear in the order added: Deviations, Study Sheet, Numbering Modes, Custom
            ' Columns, Actions Sheet, then Grid Cell Formats.
            AddDataNode(SheetsNode, TreeNodeData.TreeItemKind.Deviations, TreeNodeData.TreeItemKind.Deviations, 0, Nothing, Nothing, Nothing, Nothing)
            AddDataNode(SheetsNode, TreeNodeData.TreeItemKind.StudySheet, TreeNodeData.TreeItemKind.StudySheet, 0, Nothing, Nothing, Nothing, Nothing)
            AddDataNode(SheetsNode, TreeNodeData.TreeItemKind.StudyNumberingModes, TreeNodeData.TreeItemKind.StudyNumberingModes, 0, Nothing, Nothing, Nothing, Nothing)
            ' Custom columns use the study records collection for their delegates and
            ' SetupStudyGrid.CustomColumns for their definitions, as mapped in
            ' GetDefinitionProvider.
            AddCustomFieldNodes(SheetsNode, TreeNodeData.TreeItemKind.CustomColumns, .StudyRecords)
            AddDataNode(SheetsNode, TreeNodeData.TreeItemKind.ActionsSheet, TreeNodeData.TreeItemKind.ActionsSheet, 0, Nothing, Nothing, Nothing, Nothing)
            Dim FormatsNode As TreeNode = AddDataNode(SheetsNode, TreeNodeData.TreeItemKind.GridCellFormats, TreeNodeData.TreeItemKind.GridCellFormats, 0, Nothing, Nothing, Nothing, Nothing)
            ' The format object is fetched once here and kept as Payload. The editor later edits
            ' that same object and does not look it up again.
            AddDataNode(FormatsNode, TreeNodeData.TreeItemKind.DefaultCellFormat, TreeNodeData.TreeItemKind.DefaultCellFormat, 0, Nothing, Nothing, Nothing, Nothing, .Setup.SetupStudyGrid.CellFormats.GetDefaultCellFormat())
            AddDataNode(FormatsNode, TreeNodeData.TreeItemKind.DefaultColumnHeadingFormat, TreeNodeData.TreeItemKind.DefaultColumnHeadingFormat, 0, Nothing, Nothing, Nothing, Nothing, .Setup.SetupStudyGrid.CellFormats.GetDefaultColumnHeadingFormat())
        End With

        AddDataNode(PersonnelNode, TreeNodeData.TreeItemKind.Roles, TreeNodeData.TreeItemKind.Roles, 0, Nothing, Nothing, Nothing, Nothing)

        ' The roots are expanded before EndUpdate so that all groups appear open after a single
        ' repaint.
        CustomFieldsNode.Expand()
        SheetsNode.Expand()
        PersonnelNode.Expand()
        tvwTree.EndUpdate()

    End Sub

    Private Sub AddCustomFieldNodes(ByVal parentNode As TreeNode, ByVal eListItem As TreeNodeData.TreeItemKind, ByVal Collection As Data.ObjectBaseCollection)

        ' Maps the collection's four methods onto the four delegate types that group nodes carry.
        AddCustomFieldNodes(parentNode, eListItem, AddressOf Collection.ColumnNameExists, AddressOf Collection.GetRowLimit, AddressOf Collection.SetCustomValueForAll, AddressOf Collection.ValidateCustomFieldValues)

    End Sub

    ''' <summary>
    ''' The group node carries the delegates; one child node per custom field, numbered from 1.
    ''' </summary>
    Private Sub AddCustomFieldNodes(ByVal parentNode As TreeNode, ByVal eListItem As TreeNodeData.TreeItemKind, ByVal NewCheckColumnNameDelegate As Data.ObjectBaseCollection.DelegateCheckColumnName, ByVal NewRowLimitDelegate As Data.ObjectBaseCollection.DelegateGetRowLimit, ByVal NewSetDefaultValueDelegate As Data.ObjectBaseCollection.DelegateSetDefaultValue, ByVal NewCheckLimitsDelegate As Data.ObjectBaseCollection.DelegateChecklimits)

        ' A group node uses eListItem as both its kind and its list item, so GetDefinitionProvider
        ' can resolve the group's definitions right away.
        Dim GroupNode As TreeNode = AddDataNode(parentNode, eListItem, eListItem, 0, NewCheckColumnNameDelegate, NewRowLimitDelegate, NewSetDefaultValueDelegate, NewCheckLimitsDelegate)

        ' One child is added per definition. For example three definitions give children with
        ' Index 1, 2 and 3, and none gives an empty group.
        For Index As Integer = 1 To GetDefinitionProvider(GroupNode).GetCustomFields().Count
            AddDataNode(GroupNode, eListItem, TreeNodeData.TreeItemKind.CustomField, Index, Nothing, Nothing, Nothing, Nothing)
        Next

    End Sub

    ''' <summary>
    ''' Resolves the definitions object from ListItem, using the same mapping as
    ''' GetDefinitionProvider, and then takes the field at Index. Callers pass only custom field
    ''' nodes, whose ListItem is always one of the kinds listed below.
    ''' </summary>
    Private Function GetCustomField(ByVal node As TreeNode) As Data.CustomField

        ' returns custom field assoicated with the tree node
        Dim EnumSelectedObject As TreeNodeData = CType(node.Tag, TreeNodeData)

        ' default to none found
        Dim CustomField As Data.CustomField = Nothing
        Dim CustomFields As Data.SetupCustomFieldsBase = Nothing

        Select Case EnumSelectedObject.ListItem
            Case TreeNodeData.TreeItemKind.Summary
                CustomFields = HazopData.Setup.SetupCustomSummary

            Case TreeNodeData.TreeItemKind.Company
                CustomFields = HazopData.Setup.SetupCustomCompany

            Case TreeNodeData.TreeItemKind.Person
                CustomFields = HazopData.Setup.SetupCustomPerson

            Case TreeNodeData.TreeItemKind.Session
                CustomFields = HazopData.Setup.SetupCustomSession

            Case TreeNodeData.TreeItemKind.Drawing
                CustomFields = HazopData.Setup.SetupCustomDrawing

            Case TreeNodeData.TreeItemKind.Node
                CustomFields = HazopData.Setup.SetupCustomNode

            Case TreeNodeData.TreeItemKind.Parameter
                CustomFields = HazopData.Setup.SetupCustomParameter

            Case TreeNodeData.TreeItemKind.GuideWord
                CustomFields = HazopData.Setup.SetupCustomGuideWord

            Case TreeNodeData.TreeItemKind.Deviation
                CustomFields = HazopData.Setup.SetupCustomDeviation

            Case TreeNodeData.TreeItemKind.DeviationDetail
                CustomFields = HazopData.Setup.SetupCustomDeviationDetail

            Case TreeNodeData.TreeItemKind.Cause
                CustomFields = HazopData.Setup.SetupCustomCause

            Case TreeNodeData.TreeItemKind.Consequence
                CustomFields = HazopData.Setup.SetupCustomConsequence

            Case TreeNodeData.TreeItemKind.Safeguard
                CustomFields = HazopData.Setup.SetupCustomSafeguard

            Case TreeNodeData.TreeItemKind.Action
                CustomFields = HazopData.Setup.SetupCustomAction

            Case TreeNodeData.TreeItemKind.Task
                CustomFields = HazopData.Setup.SetupCustomTask

            Case TreeNodeData.TreeItemKind.CustomColumns
                CustomFields = HazopData.Setup.SetupStudyGrid.CustomColumns

        End Select

        ' Index is 1-based, so Index 1 reads element 0.
        CustomField = CustomFields.GetCustomFields()(EnumSelectedObject.Index - 1)

        Return CustomField

    End Function

    ''' <summary>
    ''' A field counts as visible when its Visible flag is set. For custom columns it also counts as
    ''' visible when risk ranking uses it as an input or output field, named "customfield" plus the
    ''' field's own Index; for example Index 4 is looked up as "customfield4".
    ''' </summary>
    Private Function GetCustomFieldIsVisible(ByVal node As TreeNode) As Boolean

        Dim Result As Boolean = False

        ' returns custom field assoicated with the tree node
        Dim EnumSelectedObject As TreeNodeData = CType(node.Tag, TreeNodeData)

        Dim CustomField As Data.CustomField = GetCustomField(node)

        If EnumSelectedObject.ListItem = TreeNodeData.TreeItemKind.CustomColumns Then

            If HazopData.RiskRankings.IsInputField("customfield" & CustomField.Index.ToString) IsNot Nothing Or HazopData.RiskRankings.IsOutputField("customfield" & CustomField.Index.ToString) IsNot Nothing Then
                Result = True
            Else
                If CustomField.Visible = True Then
                    Result = True
                End If
            End If
        Else

            If CustomField.Visible = True Then
                Result = True
            End If

        End If

        Return Result

    End Function

    ''' <summary>
    ''' Returns Nothing for kinds outside this list, such as Deviations or Roles. It is called for
    ''' custom field groups and their child nodes.
    ''' </summary>
    Private Function GetDefinitionProvider(ByVal node As TreeNode) As Data.SetupCustomFieldsBase

        ' returns the custom field definitions associated with the tree node
        Dim EnumSelectedObject As TreeNodeData = CType(node.Tag, TreeNodeData)

        Dim Result As Data.SetupCustomFieldsBase = Nothing

        Select Case EnumSelectedObject.ListItem
            Case TreeNodeData.TreeItemKind.Summary
                Result = HazopData.Setup.SetupCustomSummary

            Case TreeNodeData.TreeItemKind.Company
                Result = HazopData.Setup.SetupCustomCompany

            Case TreeNodeData.TreeItemKind.Person
                Result = HazopData.Setup.SetupCustomPerson

            Case TreeNodeData.TreeItemKind.Session
                Result = HazopData.Setup.SetupCustomSession

            Case TreeNodeData.TreeItemKind.Drawing
                Result = HazopData.Setup.SetupCustomDrawing

            Case TreeNodeData.TreeItemKind.Node
                Result = HazopData.Setup.SetupCustomNode

            Case TreeNodeData.TreeItemKind.Parameter
                Result = HazopData.Setup.SetupCustomParameter

            Case TreeNodeData.TreeItemKind.GuideWord
                Result = HazopData.Setup.SetupCustomGuideWord

            Case TreeNodeData.TreeItemKind.Deviation
                Result = HazopData.Setup.SetupCustomDeviation

            Case TreeNodeData.TreeItemKind.DeviationDetail
                Result = HazopData.Setup.SetupCustomDeviationDetail

            Case TreeNodeData.TreeItemKind.Cause
                Result = HazopData.Setup.SetupCustomCause

            Case TreeNodeData.TreeItemKind.Consequence
                Result = HazopData.Setup.SetupCustomConsequence

            Case TreeNodeData.TreeItemKind.Safeguard
                Result = HazopData.Setup.SetupCustomSafeguard

            Case TreeNodeData.TreeItemKind.Action
                Result = HazopData.Setup.SetupCustomAction

            Case TreeNodeData.TreeItemKind.Task
                Result = HazopData.Setup.SetupCustomTask

            Case TreeNodeData.TreeItemKind.CustomColumns
                Result = HazopData.Setup.SetupStudyGrid.CustomColumns

        End Select
        Return Result

    End Function

    ''' <summary>
    ''' Raised by the custom field editor, which always belongs to the selected node, so only that
    ''' node is restyled. The text is left as it is, and BeforeSelect updates it when the user moves
    ''' away.
    ''' </summary>
    Private Sub VisibleUpdated(ByVal sender As Object, ByVal e As VisibleUpdatedEventArgs)

        Try

            With tvwTree

                If e.Visible = True Then
                    .SelectedNode.ForeColor = SystemColors.WindowText
                    .SelectedNode.NodeFont = New Font(tvwTree.Font, FontStyle.Regular)
                Else
                    .SelectedNode.ForeColor = SystemColors.GrayText
                    .SelectedNode.NodeFont = New Font(tvwTree.Font, FontStyle.Italic)
                End If

            End With

        Catch Ex As Exception

            AppUtilities.ShowExceptionDialog(Ex)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Paste never applies on this screen, and reading the property also disables the popup paste
    ''' item.
    ''' </summary>
    Public Overrides ReadOnly Property PasteEnabled() As Boolean
        Get

            mnuPopPaste.Enabled = False
            Return False

        End Get
    End Property

#End Region

    ''' <summary>
    ''' Opens a help page chosen by the kind of the selected node. Record kind groups and any kind
    ''' not listed fall to the custom fields page, and with no selection the general setup page is
    ''' shown.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)

        Try

            ' show the help page for the selected setup node
            If tvwTree.SelectedNode IsNot Nothing Then

                ' Every node's Tag is a TreeNodeData, because AddDataNode is the only place nodes
                ' are created.
                With CType(tvwTree.SelectedNode.Tag, TreeNodeData)

                    Select Case .TreeNodeType

                        Case TreeNodeData.TreeItemKind.CustomField
                            Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup_Setting_up_Custom_Fields.htm")

                        Case TreeNodeData.TreeItemKind.Deviations
                            Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup_Deviations.htm")

                        Case TreeNodeData.TreeItemKind.StudySheet
                            Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup_Study_Sheet.htm")

                        Case TreeNodeData.TreeItemKind.StudyNumberingModes
                            Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup_Study_Numbering_Modes.htm")

                        Case TreeNodeData.TreeItemKind.DefaultCellFormat, TreeNodeData.TreeItemKind.DefaultColumnHeadingFormat, TreeNodeData.TreeItemKind.GridCellFormats
                            Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup_Grid_cell_formats.htm")

                        Case TreeNodeData.TreeItemKind.CustomFields
                            Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup_Custom_Fields.htm")

                        Case TreeNodeData.TreeItemKind.StudyAndActionSheets
                            Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup_Study_And_Actions_Sheets.htm")

                        Case TreeNodeData.TreeItemKind.CustomColumns
                            Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup_Custom_Columns.htm")

                        Case TreeNodeData.TreeItemKind.ActionsSheet
                            Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup_Actions_Sheet.htm")

                        Case TreeNodeData.TreeItemKind.Personnel, TreeNodeData.TreeItemKind.Roles
                            Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup_Roles.htm")

                        Case Else
                            Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup_Custom_Fields.htm")

                    End Select

                End With

            Else
                Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup.htm")

            End If

            ' Marks the request handled so it is not passed on for further handling.
            hevent.Handled = True

        Catch ex As Exception

            AppUtilities.ShowExceptionDialog(ex)

        End Try

    End Sub
End Class
