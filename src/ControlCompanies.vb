' Edits a Hazop study's companies and their personnel as a two-pane view: a tree of companies with
' each company's persons nested under it, and an editor for the selected record hosted in the
' right-hand split panel. Loading builds the tree from HazopData. DisplayMode limits what is
' shown, and in participant mode it adds checkboxes that mark a session's participants. Adding,
' deleting, moving and pasting change the HazopData collections first, and then add or remove
' matching tree nodes. Add, record moves and every selection change first call DataChanged, and
' they stop when it returns False.
Imports Calbezo.Reporting
Imports Calbezo.Reporting.Reports
Imports Calbezo.Hazop.Data

''' <summary>
''' Overrides the tree-view base behaviour for adding, deleting, reordering, clipboard, menu state
''' and help, so that each acts on companies and their persons.
''' </summary>
Public Class ControlCompanies
    Inherits ControlTreeviewBase

    ''' <summary>
    ''' Handlers are attached after InitializeComponent because the links and tree must exist first;
    ''' both record-move links share one handler, which works out the direction from the sender.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Service.SetControlsLanguage(Controls, True)
        AddHandler lnkAddCompany.Click, AddressOf lnkAddCompany_click
        AddHandler lnkDelete.Click, AddressOf lnkDelete_click
        AddHandler lnkAddPerson.Click, AddressOf lnkAddPerson_click
        AddHandler lnkRecordUp.Click, AddressOf RecordUpDown_click
        AddHandler lnkRecordDown.Click, AddressOf RecordUpDown_click
        AddHandler lnkSpelling.Click, AddressOf lnkSpelling_click
        AddHandler tvwTree.AfterSelect, AddressOf tvwTree_AfterSelect
        AddHandler tvwTree.BeforeSelect, AddressOf tvwTree_BeforeSelect
        AddHandler tvwTree.AfterCheck, AddressOf tvwTree_AfterCheck
        AddHandler tvwTree.BeforeCheck, AddressOf tvwTree_BeforeCheck
        AddHandler lnkHelp.Click, AddressOf lnkHelp_Click

        BindAutocompleteMode(ctlAutocompleteMode, splSplit.Panel2)

        ' Replaces the SplitterWidth of 9 set in InitializeComponent.
        splSplit.SplitterWidth = CInt(AppUtilities.DefaultIndex)
    End Sub

    ''' <summary>
    ''' Normal shows companies, persons and the persons' child nodes with every link. SelectCompany
    ''' shows companies only and hides add-person and delete. SelectPerson and SelectParticipant
    ''' show companies and persons and hide delete. SelectParticipant also turns on checkboxes.
    ''' </summary>
    Public Enum DisplayMode
        Normal
        SelectCompany
        SelectPerson
        SelectParticipant
    End Enum
    ''' <summary>
    ''' Set only by the mode overload of LoadData, so calling the single-argument LoadData reuses
    ''' whichever mode was set last.
    ''' </summary>
    Private eDisplayMode As DisplayMode = DisplayMode.Normal
    ''' <summary>
    ''' The mode must be stored before delegating, because the tree build reads it.
    ''' </summary>
    Public Overloads Sub LoadData(ByVal Mode As DisplayMode, ByVal HazopData As Data.Hazop)
        AppUtilities.ApplySplitterState(splSplit, AppUserSettings.InstanceSettings.CompaniesState)

        eDisplayMode = Mode
        LoadData(HazopData)
    End Sub
    ''' <summary>
    ''' Used only in participant mode to find which persons already take part in the session; it is
    ''' set only by the three-argument overload.
    ''' </summary>
    Private SessionID As Guid
    ''' <summary>
    ''' The overloads chain from three arguments to two to one, so the session ID and mode are both
    ''' in place before the tree is built.
    ''' </summary>
    Public Overloads Sub LoadData(ByVal Mode As DisplayMode, ByVal HazopData As Data.Hazop, ByVal SessionID As Guid)
        AppUtilities.ApplySplitterState(splSplit, AppUserSettings.InstanceSettings.CompaniesState)
        Me.SessionID = SessionID

        LoadData(Mode, HazopData)
    End Sub
    ''' <summary>
    ''' Rebuilds the whole tree. Companies are added in collection order, and for each company the
    ''' full Persons list is scanned for matching CompanyID. For example, 5 companies and 40 persons
    ''' make 200 comparisons. Each company node is expanded afterwards.
    ''' </summary>
    Overrides Sub LoadData(ByVal HazopData As Data.Hazop)
        AppUtilities.ApplySplitterState(splSplit, AppUserSettings.InstanceSettings.CompaniesState)

        Initialise(HazopData, tvwTree)
        AppUtilities.ClearSplitPanel2(splSplit)

        tvwTree.Nodes.Clear()

        ' Checkboxes are switched on here only for participant mode; nothing here switches them
        ' off again.
        If eDisplayMode = DisplayMode.SelectParticipant Then
            tvwTree.CheckBoxes = True
        End If

        For Each objCompany As Company In HazopData.Companies
            Dim objCompanyNode As TreeNode = CreateNode(tvwTree, Nothing, objCompany, objCompany.Name, NodeItem.NodeType.Company, -1, True)

            ' SelectCompany skips this block, so its tree has company nodes only.
            If eDisplayMode = DisplayMode.Normal Or eDisplayMode = DisplayMode.SelectPerson _
            Or eDisplayMode = DisplayMode.SelectParticipant Then
                For Each objPerson As Person In HazopData.Persons
                    If objPerson.CompanyID = objCompany.ID Then
                        Dim objPersonNode As TreeNode = CreateNode(tvwTree, objCompanyNode, objPerson, objPerson.Label, NodeItem.NodeType.Person, -1, True)

                        ' In participant mode a person starts checked when a participant record
                        ' exists for this session and person ID. In the other modes the person
                        ' node is collapsed instead.
                        If eDisplayMode = DisplayMode.SelectParticipant Then
                            If Me.HazopData.SessionParticipants.FindByID(SessionID, objPerson.ID) IsNot Nothing Then
                                objPersonNode.Checked = True
                            End If
                        Else
                            objPersonNode.Collapse()
                        End If

                        ' Only Normal mode adds child nodes under persons, so the selection modes
                        ' show at most two levels.
                        If eDisplayMode = DisplayMode.Normal Then
                            AddPersonChildren(tvwTree, objPersonNode, objPerson)
                        End If
                    End If
                Next
            End If

            objCompanyNode.Expand()
        Next

        ' In the selection modes the host is told the current selection straight after loading.
        ' With no selection it receives a NodeItem of kind None rather than Nothing, so handlers
        ' can always read NodeKind.
        If eDisplayMode <> DisplayMode.Normal Then
            If eDisplayMode = DisplayMode.SelectCompany Then
                lnkAddPerson.Visible = False
                lnkDelete.Visible = False
            ElseIf eDisplayMode = DisplayMode.SelectPerson Or eDisplayMode = DisplayMode.SelectParticipant Then
                lnkDelete.Visible = False
            End If

            If tvwTree.SelectedNode Is Nothing Then
                RaiseEvent Selected(Me, New NodeItem(NodeItem.NodeType.None, Nothing))
            Else
                RaiseEvent Selected(Me, CType(tvwTree.SelectedNode.Tag, NodeItem))
            End If
        End If


        ' The rebuild may have removed the selected node, so the link states and cut state are
        ' recomputed.
        UpdateMenus()
        UpdateCutState()
    End Sub


    ''' <summary>
    ''' Raised after loading in the selection modes, after every tree selection, and whenever a
    ''' person node is checked or unchecked in participant mode.
    ''' </summary>
    Public Event Selected(ByVal Sender As Object, ByVal nodeItem As NodeItem)
    ''' <summary>
    ''' Forwarded only in participant mode; the host can set e.Cancel to stop a node's check state
    ''' from changing.
    ''' </summary>
    Public Event BeforeCheck(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs)

    ''' <summary>
    ''' Works from tvwTree.SelectedNode rather than from its argument, so DeleteClick can pass
    ''' Nothing after the last node is gone. The editor type is chosen by the selected node's kind,
    ''' shown in the right panel, given the record and the current autocomplete setting. AddMode is
    ''' passed on so the editor knows a fresh record is being shown.
    ''' </summary>
    Private Sub DisplayPanel(ByVal treeNode As TreeNode)
        Try
            Dim objNode As New NodeItem(NodeItem.NodeType.None, Nothing)
            If tvwTree.SelectedNode IsNot Nothing Then
                objNode = CType(tvwTree.SelectedNode.Tag, NodeItem)
            End If

            Select Case objNode.NodeKind
                Case NodeItem.NodeType.Company
                    Dim ctlCompany As ControlCompany = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlCompany", Project.OperationModeOptions.Project, False, False), ControlCompany)
                    ctlCompany.AddMode = AddMode
                    ctlCompany.NodeName = tvwTree.SelectedNode.Text
                    ctlCompany.LoadData(HazopData, objNode.ObjectData)
                    ctlCompany.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)
                Case NodeItem.NodeType.Person
                    Dim ctlPerson As ControlPerson = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlPerson", Project.OperationModeOptions.Project, False, False), ControlPerson)
                    ctlPerson.AddMode = AddMode
                    ctlPerson.NodeName = tvwTree.SelectedNode.Text
                    ctlPerson.LoadData(HazopData, objNode.ObjectData)
                    ctlPerson.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)
                Case NodeItem.NodeType.Action
                    Dim cAction As ControlAction = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlAction", Project.OperationModeOptions.Project, False, False), ControlAction)
                    cAction.DisableResponsiblePerson = True
                    cAction.NodeName = tvwTree.SelectedNode.Text
                    cAction.LoadData(HazopData, objNode.ObjectData)
                    cAction.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)
                Case NodeItem.NodeType.Task
                    Dim ctlTask As ControlTask = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlTask", Project.OperationModeOptions.Project, False, False), ControlTask)
                    ctlTask.DisableResponsiblePerson = True
                    ctlTask.NodeName = tvwTree.SelectedNode.Text
                    ctlTask.LoadData(HazopData, objNode.ObjectData)
                    ctlTask.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)
                ' Kind None, and any kind not listed above, empties the editor panel.
                Case Else
                    AppUtilities.ClearSplitPanel2(splSplit)
            End Select

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns what DataChanged returns; the splitter layout is written to the user settings only
    ''' when that succeeds.
    ''' </summary>
    Overrides Function SaveData() As Boolean
        If DataChanged() Then
            AppUserSettings.InstanceSettings.CompaniesState = New ControlState(splSplit.SplitterDistance, splSplit.SplitterDistanceNormal, splSplit.Minimised)

            Return True
        Else
            Return False
        End If
    End Function

    ' Saves the current data
    Private Function DataChanged() As Boolean
        ' Delegates to the base overload with the tree and the editor panel. Callers treat False
        ' as a signal to stop: BeforeSelect cancels the selection change, while Add and
        ' RecordUpDownClick do nothing.
        Return SaveData(tvwTree, splSplit.Panel2)
    End Function

    ''' <summary>
    ''' Each link handler wraps a shared action so that an exception shows a dialog instead of
    ''' escaping the click event.
    ''' </summary>
    Private Sub lnkAddPerson_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Add(NodeItem.NodeType.Person)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkAddCompany_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Add(NodeItem.NodeType.Company)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub RecordUpDown_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' True for the up link and False for the down link.
            RecordUpDownClick(sender Is lnkRecordUp)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkDelete_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            DeleteClick()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkSpelling_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            SpellCheckClick()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the computed MenuState flags onto the links, then raises OnUpdateEditMenus so outer
    ''' menus can refresh from the same state.
    ''' </summary>
    Private Sub UpdateMenus()
        Dim eState As MenuState = UpdateMenuState

        lnkDelete.Enabled = eState.Delete
        lnkAddCompany.Enabled = eState.Add
        lnkAddPerson.Enabled = eState.Add2
        lnkSpelling.Enabled = eState.Spelling
        lnkRecordDown.Enabled = eState.RecordDown
        lnkRecordUp.Enabled = eState.RecordUp

        OnUpdateEditMenus(New System.EventArgs)
    End Sub

    ''' <summary>
    ''' The editor is shown first and the menus updated next, so Selected listeners see a control
    ''' that is already loaded for the new node.
    ''' </summary>
    Private Sub tvwTree_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs)
        Try
            DisplayPanel(e.Node)
            UpdateMenus()
            RaiseEvent Selected(Me, CType(e.Node.Tag, NodeItem))
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' If the current editor's data cannot be saved, the selection change is cancelled and the user
    ''' stays on the node. If DataChanged throws, the dialog is shown and the change goes ahead,
    ''' because Cancel stays False.
    ''' </summary>
    Private Sub tvwTree_BeforeSelect(sender As System.Object, e As System.Windows.Forms.TreeViewCancelEventArgs)
        Try
            If Not DataChanged() Then
                e.Cancel = True
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only participant mode reacts. Checking a person raises Selected. Checking a company copies
    ''' its state to each person node, and each such change fires AfterCheck again, which raises
    ''' Selected for that person. For example, checking a company with 3 persons, one already
    ''' checked, changes the other 2 and raises Selected twice. The inner checks skip nodes already
    ''' in the target state, so no events fire for them.
    ''' </summary>
    Private Sub tvwTree_AfterCheck(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs)
        Try
            If eDisplayMode <> DisplayMode.SelectParticipant Then Exit Sub

            Dim objNode As NodeItem = CType(e.Node.Tag, NodeItem)
            Dim objTreeNode As TreeNode = e.Node

            If objNode.NodeKind = NodeItem.NodeType.Person Then
                RaiseEvent Selected(Me, CType(e.Node.Tag, NodeItem))
            End If


            'Tract the company node
            If objNode.NodeKind = NodeItem.NodeType.Company Then
                For Each Personthis As TreeNode In objTreeNode.Nodes
                    ' Person treenodes here
                    If objTreeNode.Checked Then
                        If Not Personthis.Checked Then
                            Personthis.Checked = True
                        End If
                    Else
                        If Personthis.Checked Then
                            Personthis.Checked = False
                        End If
                    End If
                Next
            End If


        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' BeforeCheck also fires for each person changed by the company cascade, so the host may
    ''' cancel some of them.
    ''' </summary>
    Private Sub tvwTree_BeforeCheck(sender As System.Object, e As System.Windows.Forms.TreeViewCancelEventArgs)
        Try
            If eDisplayMode <> DisplayMode.SelectParticipant Then Exit Sub
            RaiseEvent BeforeCheck(Me, e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Walks only the first two levels, which are companies and their persons, and returns the IDs
    ''' of checked person nodes in tree order. A company's own check state is not included, and
    ''' nothing checked gives an empty list.
    ''' </summary>
    Public Function SelectedPersons() As List(Of Guid)
        Dim lstPersonsIDs As New List(Of Guid)

        For Each objCompanyTreeNode As TreeNode In tvwTree.Nodes
            For Each objPersonTreeNode As TreeNode In objCompanyTreeNode.Nodes
                If objPersonTreeNode.Checked = True Then
                    Dim objPerson As Person = DirectCast(DirectCast(objPersonTreeNode.Tag, NodeItem).ObjectData, Person)
                    lstPersonsIDs.Add(objPerson.ID)
                End If
            Next
        Next
        Return lstPersonsIDs
    End Function

    ''' <summary>
    ''' Headings are added only for visible custom fields, keyed as table name plus field label.
    ''' Person and company fields are always added. Action and task fields are added only when the
    ''' query text contains "actions" or "tasks" in any letter case, anywhere in the query.
    ''' </summary>
    Overrides Sub CreateCustomColumns(ByVal ReportDesign As Design)
        For Each Field As CustomField In HazopData.Setup.SetupCustomPerson.GetCustomFields()
            If Field.Visible = True Then ColumnFactory.AddColumnHeading(ReportDesign, Field.Type, "persons." & Field.Label, Field.Label)
        Next

        For Each Field As CustomField In HazopData.Setup.SetupCustomCompany.GetCustomFields()
            If Field.Visible = True Then ColumnFactory.AddColumnHeading(ReportDesign, Field.Type, "companies." & Field.Label, Field.Label)
        Next

        If ReportDesign.Query.SQLQuery.ToLower.Contains("actions") Then
            For Each Field As CustomField In HazopData.Setup.SetupCustomAction.GetCustomFields()
                If Field.Visible = True Then ColumnFactory.AddColumnHeading(ReportDesign, Field.Type, "actions." & Field.Label, Field.Label)
            Next
        End If

        If ReportDesign.Query.SQLQuery.ToLower.Contains("tasks") Then
            For Each Field As CustomField In HazopData.Setup.SetupCustomTask.GetCustomFields()
                If Field.Visible = True Then ColumnFactory.AddColumnHeading(ReportDesign, Field.Type, "tasks." & Field.Label, Field.Label)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The base DeleteClick runs first. A company that still has persons needs confirmation:
    ''' answering No aborts the whole delete, while Yes removes its persons by company ID before the
    ''' company itself. Each removal adds its own undo step. ApplicationException is shown as a
    ''' message; other exceptions reach the caller's handler.
    ''' </summary>
    Overrides Sub DeleteClick()
        Try
            MyBase.DeleteClick()

            Dim objNodeItem As NodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)
            If objNodeItem.NodeKind = NodeItem.NodeType.Company Then
                Dim objCompany As Company = CType(objNodeItem.ObjectData, Company)

                If HazopData.Persons.GetSubset(objCompany.ID).Count > 0 Then
                    If AppUtilities.ConfirmYesNoOwned(Me, Translation.TranslateText("Do you wish to continue and delete the associated personnel?")) = MsgBoxResult.Yes Then
                        HazopData.Persons.Delete(objCompany.ID)
                        HazopData._undo.AddStep(Translation.TranslateText("Delete personnel"))

                        tvwTree.SelectedNode.Nodes.Clear()
                    Else
                        Exit Sub
                    End If
                End If

                HazopData.Companies.Remove(objCompany)
                HazopData._undo.AddStep(Translation.TranslateText("Delete company"))
                tvwTree.SelectedNode.Remove()

                ' When the removal leaves nothing selected, DisplayPanel(Nothing) falls into the
                ' empty case and clears the editor.
                If tvwTree.SelectedNode Is Nothing Then DisplayPanel(Nothing)

            ElseIf objNodeItem.NodeKind = NodeItem.NodeType.Person Then
                Dim objPerson As Person = CType(objNodeItem.ObjectData, Person)
                HazopData.Persons.Remove(objPerson)
                HazopData._undo.AddStep(Translation.TranslateText("Delete person"))
                tvwTree.SelectedNode.Remove()
                If tvwTree.SelectedNode Is Nothing Then DisplayPanel(Nothing)
            End If

            UpdateMenus()
        Catch app As ApplicationException
            AppUtilities.ShowOwnedMessage(Me, app.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Saves first; a company node moves within Companies, and any other node is moved within
    ''' Persons.
    ''' </summary>
    Overrides Sub RecordUpDownClick(ByVal Up As Boolean)
        If DataChanged() Then
            Dim objNodeItem As NodeItem = DirectCast(tvwTree.SelectedNode.Tag, NodeItem)
            If objNodeItem.NodeKind = NodeItem.NodeType.Company Then
                RecordUpDown(HazopData.Companies, Up, True)
            Else
                RecordUpDown(HazopData.Persons, Up, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves first and does nothing if that fails. AddMode is True while the record is created and
    ''' selected, because setting SelectedNode runs the select handlers, which pass AddMode to the
    ''' new editor. Finally resets it even when creation throws. Selection is cleared before the new
    ''' node is selected.
    ''' </summary>
    Overrides Sub Add(ByVal Mode As Calbezo.Hazop.NodeItem.NodeType)
        If DataChanged() Then
            MyBase.Add(Mode)
            AddMode = True

            Try
                If Mode = NodeItem.NodeType.Company Then
                    Dim objCompany As Company = HazopData.Companies.Unique()
                    HazopData.Companies.Add(objCompany)
                    HazopData._undo.AddStep(Translation.TranslateText("Add company"))

                    tvwTree.SelectedNode = Nothing

                    tvwTree.SelectedNode = CreateNode(tvwTree, Nothing, objCompany, objCompany.Name, NodeItem.NodeType.Company, -1, True)
                Else
                    ' A new person goes under the selected company, or under the selected person's
                    ' parent company. A selection is needed; Add2 is enabled only when a node is
                    ' selected.
                    Dim objCompanyNode As TreeNode
                    Dim objSelectedItem As NodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)

                    If objSelectedItem.NodeKind = NodeItem.NodeType.Person Then
                        objCompanyNode = tvwTree.SelectedNode.Parent
                    Else
                        objCompanyNode = tvwTree.SelectedNode
                    End If

                    Dim objCompany As Company = DirectCast(DirectCast(objCompanyNode.Tag, NodeItem).ObjectData, Company)

                    Dim objPerson As Person = HazopData.Persons.Unique(objCompany.ID)
                    HazopData.Persons.Add(objPerson)
                    HazopData._undo.AddStep(Translation.TranslateText("Add person"))

                    tvwTree.SelectedNode = Nothing

                    tvwTree.SelectedNode = CreateNode(tvwTree, objCompanyNode, objPerson, objPerson.Label, NodeItem.NodeType.Person, -1, True)
                End If
            Finally
                AddMode = False
            End Try
        End If

    End Sub

    ''' <summary>
    ''' The menu entry points and the On*Click overrides below all route to the same Add and
    ''' DeleteClick logic as the links.
    ''' </summary>
    Overrides Sub AddClick()
        Add(NodeItem.NodeType.Company)
    End Sub

    Overrides Sub Add2Click()
        Add(NodeItem.NodeType.Person)
    End Sub


    Overrides Sub SpellCheckClick()
        ' The first control in the right panel is the hosted editor placed there by DisplayPanel.
        Dim objControl As ControlBase = DirectCast(splSplit.Panel2.Controls(0), ControlBase)
        objControl.SpellCheckClick()
    End Sub


    Public Overrides ReadOnly Property UpdateAddMenuState As AddMenuState
        Get
            ' Both add entries are always enabled; only their captions are set here.
            UpdateAddMenuState = New AddMenuState(True, True)
            UpdateAddMenuState.AddText = Translation.TranslateText("&Add Company")
            UpdateAddMenuState.Add2Text = Translation.TranslateText("&Add Person")
        End Get
    End Property

    ''' <summary>
    ''' Add is always on. With no selection, or with a node kind not listed, the other flags keep
    ''' the MenuState defaults. A company cannot be cut, but a person can.
    ''' </summary>
    Overrides ReadOnly Property UpdateMenuState() As MenuState
        Get
            Dim State As New MenuState
            State.Add = True

            If tvwTree.SelectedNode IsNot Nothing Then
                Dim objNode As NodeItem = DirectCast(tvwTree.SelectedNode.Tag, NodeItem)

                Select Case objNode.NodeKind
                    Case NodeItem.NodeType.Company
                        State.Cut = False
                        State.Copy = True
                        State.Delete = True
                        State.Add2 = True
                        State.Spelling = True

                        State.RecordUp = False
                        State.RecordDown = False

                        ' Company move states come from the position in Companies: with 3
                        ' companies, index 0 allows down only, index 2 allows up only, and a
                        ' single company allows neither.
                        If HazopData.Companies.IndexOf(DirectCast(objNode.ObjectData, Company)) < HazopData.Companies.Count - 1 Then
                            State.RecordDown = True
                        End If

                        If HazopData.Companies.IndexOf(DirectCast(objNode.ObjectData, Company)) > 0 Then
                            State.RecordUp = True
                        End If

                    Case NodeItem.NodeType.Person
                        State.Cut = True
                        State.Copy = True
                        State.Delete = True
                        State.Add2 = True
                        State.Spelling = True

                        State.RecordUp = False
                        State.RecordDown = False

                        ' Person order is checked within the subset for the parent company, so a
                        ' person who is second of two in that company can move up only, whatever
                        ' their place in the full Persons list.
                        Dim CompanyID As Guid = DirectCast(tvwTree.SelectedNode.Parent.Tag, NodeItem).ObjectData.ID

                        With HazopData.Persons.GetSubset(CompanyID)
                            If .IndexOf(DirectCast(objNode.ObjectData, Person)) < .Count - 1 Then
                                State.RecordDown = True
                            End If

                            If .IndexOf(DirectCast(objNode.ObjectData, Person)) > 0 Then
                                State.RecordUp = True
                            End If
                        End With

                End Select

            End If
            Return State
        End Get
    End Property

    ''' <summary>
    ''' Copying a company also copies every person whose CompanyID matches it. Copying a person
    ''' copies that person only. DataFormat records which of the two was copied.
    ''' </summary>
    Overrides Sub PrepareDataForClipboard(ByVal CopyMode As Clipboard.CopyMode, ByVal Clipboard As Clipboard)
        With Clipboard
            Dim NodeItem As NodeItem = DirectCast(tvwTree.SelectedNode.Tag, NodeItem)
            Select Case NodeItem.NodeKind
                Case NodeItem.NodeType.Company
                    .DataFormat = Calbezo.Hazop.Clipboard.FormatNameFor(Calbezo.Hazop.Clipboard.DataMode.Company)
                    Dim objCompany As Company = DirectCast(NodeItem.ObjectData, Company)
                    .Companies.Add(objCompany)
                    For Each Person As Data.Person In HazopData.Persons
                        If Person.CompanyID = objCompany.ID Then
                            .Persons.Add(Person)
                        End If
                    Next

                Case NodeItem.NodeType.Person
                    .DataFormat = Calbezo.Hazop.Clipboard.FormatNameFor(Calbezo.Hazop.Clipboard.DataMode.Person)
                    .Persons.Add(NodeItem.ObjectData)

            End Select


        End With
    End Sub

    ''' <summary>
    ''' For company data, each company is duplicated with a unique name, added and selected. The
    ''' clipboard persons are then duplicated under it, with their CompanyID set to the new
    ''' company's ID and a last name made unique within that company.
    ''' </summary>
    Overrides Sub ExtractDataFromClipboard(ByVal Clipboard As Clipboard)
        If Calbezo.Hazop.Clipboard.CurrentDataMode() = Calbezo.Hazop.Clipboard.DataMode.Company Then
            With Clipboard
                For Each objCompany As Company In Clipboard.Companies
                    Dim objNewCompany As New Company(objCompany)
                    objNewCompany.Name = HazopData.Companies.MakeUniqueName(objNewCompany.Name)
                    HazopData.Companies.Add(objNewCompany)

                    tvwTree.SelectedNode = Nothing

                    tvwTree.SelectedNode = CreateNode(tvwTree, Nothing, objNewCompany, objNewCompany.Name, _
                     NodeItem.NodeType.Company, -1, True)

                    For Each objPerson As Person In Clipboard.Persons
                        Dim objNewPerson As New Person(objPerson)
                        objNewPerson.CompanyID = objNewCompany.ID
                        objNewPerson.Lastname = HazopData.Persons.MakeUniqueLastName(objNewCompany.ID, _
                       objNewPerson.Lastname)
                        HazopData.Persons.Add(objNewPerson)
                        CreateNode(tvwTree, tvwTree.SelectedNode, objNewPerson, objNewPerson.Label, NodeItem.NodeType.Person, -1, True)
                    Next
                Next
            End With
        ElseIf Calbezo.Hazop.Clipboard.CurrentDataMode() = Calbezo.Hazop.Clipboard.DataMode.Person Then
            ' Pasted persons go to the selected company, or to the selected person's parent
            ' company. Each new person is selected in turn, so the last one pasted ends up
            ' selected.
            Dim Node As TreeNode
            Dim NodeItem As NodeItem = DirectCast(tvwTree.SelectedNode.Tag, NodeItem)
            If NodeItem.NodeKind = NodeItem.NodeType.Company Then
                Node = tvwTree.SelectedNode
            Else
                Node = tvwTree.SelectedNode.Parent
            End If
            Dim Company As Company = DirectCast(DirectCast(Node.Tag, NodeItem).ObjectData, Company)

            With Clipboard
                For Each Person As Person In Clipboard.Persons
                    Dim NewPerson As New Person(Person)
                    NewPerson.CompanyID = Company.ID
                    NewPerson.Lastname = HazopData.Persons.MakeUniqueLastName(Company.ID, _
                     NewPerson.Lastname)
                    HazopData.Persons.Add(NewPerson)

                    tvwTree.SelectedNode = Nothing

                    tvwTree.SelectedNode = CreateNode(tvwTree, Node, NewPerson, NewPerson.Label, NodeItem.NodeType.Person, -1, True)
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' With no selection or a None node, only company data can be pasted, since person data would
    ''' have no company to join. Company and person nodes accept either kind. The popup paste item
    ''' is kept in step with the result.
    ''' </summary>
    Overrides ReadOnly Property PasteEnabled() As Boolean
        Get
            Dim result As Boolean = False
            'If the new data is a company, we can add this to the root node or to an existing company node
            If tvwTree.SelectedNode IsNot Nothing Then
                Dim objNode As NodeItem = DirectCast(tvwTree.SelectedNode.Tag, NodeItem)
                If objNode.NodeKind = NodeItem.NodeType.None Then
                    result = (Calbezo.Hazop.Clipboard.CurrentDataMode() = Calbezo.Hazop.Clipboard.DataMode.Company)
                ElseIf objNode.NodeKind = NodeItem.NodeType.Company Then
                    If Calbezo.Hazop.Clipboard.CurrentDataMode() = Calbezo.Hazop.Clipboard.DataMode.Person Or _
                      Calbezo.Hazop.Clipboard.CurrentDataMode() = Calbezo.Hazop.Clipboard.DataMode.Company Then
                        result = True
                    End If
                ElseIf objNode.NodeKind = NodeItem.NodeType.Person Then
                    If Calbezo.Hazop.Clipboard.CurrentDataMode() = Calbezo.Hazop.Clipboard.DataMode.Person Or _
                     Calbezo.Hazop.Clipboard.CurrentDataMode() = Calbezo.Hazop.Clipboard.DataMode.Company Then
                        result = True
                    End If
                End If
            Else
                result = (Calbezo.Hazop.Clipboard.CurrentDataMode() = Calbezo.Hazop.Clipboard.DataMode.Company)
            End If
            Me.mnuPopPaste.Enabled = result
            Return result
        End Get
    End Property

    Protected Overrides Sub OnAddClick(ByVal eventArgs As System.EventArgs)
        Add(NodeItem.NodeType.Company)
    End Sub

    Protected Overrides Sub OnAdd2Click(ByVal eventArgs As System.EventArgs)
        Add(NodeItem.NodeType.Person)
    End Sub

    Protected Overrides Sub OnDeleteClick(ByVal eventArgs As System.EventArgs)
        DeleteClick()
    End Sub

    Private Sub lnkHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            RaiseHelpRequested()

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            ' Help is shown only outside wizard mode, with the topic chosen by the selected node's
            ' kind. Handled is set even for kinds with no topic here, so the request is not passed
            ' on.
            If WizardMode = False Then
                If tvwTree.SelectedNode IsNot Nothing Then
                    Dim objNodeItem As NodeItem = DirectCast(tvwTree.SelectedNode.Tag, NodeItem)
                    If objNodeItem.NodeKind = NodeItem.NodeType.None Then
                        Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_CompPersonnel.htm")
                    ElseIf objNodeItem.NodeKind = NodeItem.NodeType.Company Then
                        Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Companies.htm")
                    ElseIf objNodeItem.NodeKind = NodeItem.NodeType.Person Then
                        Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Personnel.htm")
                    End If
                Else
                    Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_CompPersonnel.htm")
                End If
                hevent.Handled = True
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

End Class
