Partial Public Class ControlParameters
    Inherits Calbezo.Hazop.ControlTreeviewBase

    Private treeNodeParameters As TreeNode
    Private treeNodeGuideWords As TreeNode

    Private OperationMode As Project.OperationModeOptions

    Public Sub New(ByVal Mode As Project.OperationModeOptions)

        ' This call is required by the Windows Form Designer.
        Me.OperationMode = Mode
        InitializeComponent()

        'Set the controls language.
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' Add any initialization after the InitializeComponent() call.

        AddHandler Me.lnkAddParameter.Click, AddressOf Me.lnk_Click
        AddHandler Me.lnkAddGuideWord.Click, AddressOf Me.lnk_Click
        AddHandler Me.lnkDelete.Click, AddressOf Me.lnkDelete_Click
        AddHandler Me.lnkRecordUp.Click, AddressOf Me.lnkRecord_Click
        AddHandler Me.lnkRecordDown.Click, AddressOf Me.lnkRecord_Click

        AddHandler Me.tvwTree.AfterSelect, AddressOf Me.tvw_AfterSelect
        AddHandler Me.tvwTree.BeforeSelect, AddressOf Me.tvw_BeforeSelect
        AddHandler Me.lnkSpelling.Click, AddressOf Me.lnkSpelling_Click
        AddHandler Me.ctlLibrary.AddSelection, AddressOf Me.AddLibraryClick
        AddHandler Me.lnkHelp.Click, AddressOf Me.lnkHelp_Click

        ' The library picker is hidden when editing the library itself.
        If Me.OperationMode = Project.OperationModeOptions.Library Then
            Me.splMain.Panel2Collapsed = True
        End If

        Me.BindAutocompleteMode(Me.ctlAutocompleteMode, Me.splSplit.Panel2)
        ' This replaces the splitter width of 9 set in the designer.
        Me.splSplit.SplitterWidth = CInt(AppUtilities.DefaultIndex)
        Me.splMain.SplitterWidth = CInt(AppUtilities.DefaultIndex)
    End Sub

    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop)
        'Load the user settings.
        AppUtilities.ApplySplitterState(Me.splMain, AppUserSettings.InstanceSettings.ParametersLibraryState)
        AppUtilities.ApplySplitterState(Me.splSplit, AppUserSettings.InstanceSettings.ParametersState)

        If Me.OperationMode = Project.OperationModeOptions.Project Then
            ' The library panel is only loaded in project mode; in library mode it is collapsed by
            ' the constructor.
            Me.ctlLibrary.LoadData(HazopData)
        End If

        MyBase.Initialise(HazopData, Me.tvwTree)
        ' The right panel is cleared before the tree is rebuilt, so no editor for an object from
        ' earlier data stays shown.
        AppUtilities.ClearSplitPanel2(Me.splSplit)

        ' Clear the tree.
        Me.tvwTree.Nodes.Clear()

        ' Create the root nodes.
        Me.treeNodeParameters = MyBase.CreateNode(Me.tvwTree, Nothing, Nothing, Translation.TranslateText("Parameters"), NodeItem.NodeType.Parameters, -1, True)

        ' Loop for all parameters creating a node for each parameter
        ' and adding guide word nodes to each of the parameter nodes
        ' as we go.
        For Each parameter As Data.Parameter In HazopData.Parameters
            'Create the node.
            Dim nodeParameter As TreeNode = MyBase.CreateNode(Me.tvwTree, Me.treeNodeParameters, parameter, parameter.Name, NodeItem.NodeType.Parameter, -1, True)

            'Add the child guideword nodes to the parameter node.
            MyBase.AddParameterGuideWords(Me.tvwTree, nodeParameter, parameter, False)
        Next

        Me.treeNodeGuideWords = MyBase.CreateNode(Me.tvwTree, Nothing, Nothing, Translation.TranslateText("Guide Words"), NodeItem.NodeType.GuideWords, -1, True)
        'Create the nodes for each of the guidewords types.
        For Each guideWord As Data.GuideWord In HazopData.GuideWords
            MyBase.CreateNode(Me.tvwTree, Me.treeNodeGuideWords, guideWord, guideWord.Name, NodeItem.NodeType.GuideWord, -1, True)
        Next

        ' Index 0 is the Parameters root and index 1 the Guide Words root, because they are
        ' created in that order above.
        Me.tvwTree.Nodes(0).Expand()
        Me.tvwTree.Nodes(1).Expand()

        ' Update additional control bits.
        Me.UpdateControls()

        'Set the cut state for controls here.
        Me.UpdateCutState()
    End Sub

    Private Function SaveSelectedData() As Boolean
        Return Me.SaveData(Me.tvwTree, Me.splSplit.Panel2)
    End Function

    Public Overrides Function SaveData() As Boolean
        ' If the shown editor fails to save, neither the splitter states nor the library are
        ' saved.
        If Me.SaveSelectedData() = True Then
            'Set the save state.
            AppUserSettings.InstanceSettings.ParametersLibraryState = New ControlState(Me.splMain.SplitterDistance, splMain.SplitterDistanceNormal, splMain.Minimised)
            AppUserSettings.InstanceSettings.ParametersState = New ControlState(Me.splSplit.SplitterDistance, splSplit.SplitterDistanceNormal, splSplit.Minimised)

            'Save the library.
            If HazopData._formMain.OperationMode = Project.OperationModeOptions.Project Then
                Me.ctlLibrary.SaveData()
            End If
            Return True
        Else
            Return False
        End If


    End Function

    Public Overrides Sub CreateCustomColumns(ByVal ReportDesign As Reporting.Reports.Design)
        'Add the custom fields of the parameter.
        Dim customFields As List(Of Data.CustomField) = HazopData.Setup.SetupCustomParameter.GetCustomFields
        For Each customField As Data.CustomField In customFields
            If customField.Visible = True Then
                ' Parameter columns are keyed "parameters.<label>". For example, a field labelled
                ' Units gives "parameters.Units". Hidden fields get no column.
                ColumnFactory.AddColumnHeading(ReportDesign, customField.Type, "parameters." & customField.Label, customField.Label)
            End If
        Next
        'Add the custom fields of the guide word.
        customFields = HazopData.Setup.SetupCustomGuideWord.GetCustomFields()
        For Each customField As Data.CustomField In customFields
            If customField.Visible = True Then
                ' The guide word table name has a space, so it is bracketed, e.g. "[guide
                ' words].Units".
                ColumnFactory.AddColumnHeading(ReportDesign, customField.Type, "[guide words]." & customField.Label, customField.Label)
            End If
        Next
    End Sub


#Region "GUI Events"

    Private Sub lnk_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Any sender other than lnkAddParameter adds a guide word.
            If sender Is Me.lnkAddParameter Then
                Me.Add(NodeItem.NodeType.Parameter)
            Else
                Me.Add(NodeItem.NodeType.GuideWord)
            End If
        Catch ex As ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkRecord_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ' The user has clicked a record link so move the selected record
            ' up or down.
            Me.RecordUpDownClick(sender Is lnkRecordUp)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkDelete_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try
            ' The user has clicked the delete link so call the public delete routine
            ' to do the work.
            Me.DeleteClick()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkSpelling_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.SpellCheckClick()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub UpdateControls()
        With UpdateMenuState
            Me.lnkDelete.Enabled = .Delete
            ' Add2 drives the guide word link and Add the parameter link.
            Me.lnkAddGuideWord.Enabled = .Add2
            Me.lnkAddParameter.Enabled = .Add
            Me.lnkSpelling.Enabled = .Spelling
            Me.lnkRecordDown.Enabled = .RecordDown
            Me.lnkRecordUp.Enabled = .RecordUp
        End With

        'Raise a change event to update the menu items on the menu and toolbar.
        Me.OnUpdateEditMenus(New EventArgs())
    End Sub

    Private Sub tvw_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

        Try
            ' The tree selection has changed so update the right hand side of the
            ' screen.
            Me.AddPanel(e.Node)

            ' Update additional control bits.
            Me.UpdateControls()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub tvw_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)

        Try

            ' If we can't save the current object to the project then cancel
            ' the tree selection change.
            If Me.SaveSelectedData() = False Then
                ' Cancelling does not end this handler; the refresh below still runs for the
                ' current node.
                e.Cancel = True
            End If

            ' If there is no seleted item then don't process and leave.
            If Me.tvwTree.SelectedNode Is Nothing Then
                Exit Sub
            End If

            ' This reads the node being left, not the one being selected, so the editor in the
            ' right panel still matches its kind. Controls(0) is assumed to be the
            ' ControlParameter or ControlGuideWord shown for that node.
            Dim nodeInfo As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
            Select Case nodeInfo.NodeKind
                Case NodeItem.NodeType.Parameter
                    If CType(Me.splSplit.Panel2.Controls(0), ControlParameter).IsModified = True Then
                        ' Only the guide word children of this parameter need restyling, since a
                        ' parameter edit changes which of its links are selected.
                        Me.TraverseNode(ControlTreeviewBase.TraverseDirection.Down, Me.tvwTree.SelectedNode, AddressOf Me.UpdateParameterTreeNode, nodeInfo.ObjectData)
                    End If
                Case NodeItem.NodeType.GuideWord
                    If CType(Me.splSplit.Panel2.Controls(0), ControlGuideWord).IsModified = True Then
                        ' Each parameter's child nodes are built from the guide word list, so a
                        ' changed guide word means rebuilding the children of every parameter, not
                        ' just one node.
                        Me.UpdateParameterObjects()
                    End If
            End Select

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub AddPanel(ByVal treeNodeParameter As TreeNode)

        Try
            ' Check if this is the root. If it is then clear the right hand side.
            Dim nodeInfo As NodeItem
            If treeNodeParameter Is Nothing Then
                nodeInfo = New NodeItem(NodeItem.NodeType.None, Nothing)
            Else
                nodeInfo = CType(treeNodeParameter.Tag, NodeItem)
            End If

            ' Switch on the type of node that has been selected and load the required
            ' details on the right hand side.
            Select Case nodeInfo.NodeKind

                Case NodeItem.NodeType.Parameter
                    treeNodeParameter.ExpandAll()
                    Dim parameterControl As ControlParameter
                    Dim alreadyCreated As Boolean = False

                    ' This is checked before ShowHostedControl. SelectionChanged is attached only
                    ' when no ControlParameter was already hosted, so a kept editor does not get
                    ' the handler twice.
                    If Me.splSplit.Panel2.Controls.Count > 0 AndAlso TypeOf Me.splSplit.Panel2.Controls(0) Is ControlParameter Then
                        alreadyCreated = True
                    End If

                    parameterControl = CType(AppUtilities.ShowHostedControl(Me.splSplit.Panel2.Controls, "Hazop.ControlParameter", Project.OperationModeOptions.Project, False, False), ControlParameter)
                    parameterControl.AddMode = Me.AddMode

                    If alreadyCreated = False Then
                        AddHandler parameterControl.SelectionChanged, AddressOf Me.SelectionChanged
                    End If

                    ' During AfterSelect the selected node and treeNodeParameter are the same
                    ' node.
                    parameterControl.NodeName = Me.tvwTree.SelectedNode.Text
                    parameterControl.LoadData(HazopData, nodeInfo.ObjectData)
                    parameterControl.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)

                Case NodeItem.NodeType.GuideWord
                    Dim guideWordControl As ControlGuideWord = CType(AppUtilities.ShowHostedControl(Me.splSplit.Panel2.Controls, "Hazop.ControlGuideWord", Project.OperationModeOptions.Project, False, False), ControlGuideWord)
                    guideWordControl.AddMode = Me.AddMode
                    guideWordControl.NodeName = Me.tvwTree.SelectedNode.Text
                    guideWordControl.LoadData(HazopData, nodeInfo.ObjectData)
                    guideWordControl.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)

                Case Else
                    ' Clear the right hand side of the screen.
                    AppUtilities.ClearSplitPanel2(Me.splSplit)

            End Select

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' This clears and rebuilds the guide word children of every parameter, so its cost grows with
    ''' parameters times guide words.
    ''' </summary>
    Private Sub UpdateParameterObjects()

        'Update the parameter objects.
        Dim parameterNode As TreeNode

        For Each parameterNode In treeNodeParameters.Nodes
            ' Remove the nodes under the parameter node.
            parameterNode.Nodes.Clear()

            'Finally reload the guidewords.
            Dim parameter As Data.Parameter = CType(CType(parameterNode.Tag, NodeItem).ObjectData, Data.Parameter)
            MyBase.AddParameterGuideWords(tvwTree, parameterNode, parameter, False)
        Next
    End Sub

    'The double click event.
    Private Sub AddLibraryClick(ByVal sender As Object, ByVal e As LibraryAddEventArgs)

        Try
            'Save the data.
            If Me.SaveSelectedData() = False Then
                Exit Sub
            End If

            Dim copyMessage As String = ""

            If e.Mode = LibraryAddEventArgs.AddMode.Parameters Then
                For Each parameter As Data.Parameter In e.Objects
                    ' Matching is by name only. A library parameter whose name already exists is
                    ' skipped, and only a message is kept.
                    If HazopData.Parameters.FindByName(parameter.Name) Is Nothing Then
                        'Copy the parameter.
                        Dim copy As New Data.Parameter
                        ' A new object is filled from the library item and added, so the project
                        ' list never holds the library instance itself.
                        copy.Copy(parameter)
                        HazopData.Parameters.Add(copy)

                        'Create the parameter node.
                        MyBase.CreateNode(Me.tvwTree, Me.treeNodeParameters, copy, copy.Name, NodeItem.NodeType.Parameter, -1, True)
                    Else
                        ' Only the last such message is kept; several skipped items give a single
                        ' status line.
                        copyMessage = Translation.TranslateText("Not all the parameters could be copied as they already exist in the project.")
                    End If
                Next
                'Record the parameter additions.
                HazopData._undo.AddStep(Translation.TranslateText("Add library parameters"))

                'Prep the parameter nodes.
                Me.treeNodeParameters.Expand()
            ElseIf e.Mode = LibraryAddEventArgs.AddMode.GuideWords Then
                For Each guideWord As Data.GuideWord In e.Objects
                    If HazopData.GuideWords.FindByName(guideWord.Name) Is Nothing Then
                        'Copy the guidewords.
                        Dim copy As New Data.GuideWord
                        copy.Copy(guideWord)
                        HazopData.GuideWords.Add(copy)

                        'Create the guideword node.
                        MyBase.CreateNode(Me.tvwTree, Me.treeNodeGuideWords, copy, copy.Name, NodeItem.NodeType.GuideWord, -1, True)
                    Else
                        copyMessage = Translation.TranslateText("Not all the guide words could be copied as they already exist in the project.")
                    End If
                Next
                'Record the guide word additions.
                HazopData._undo.AddStep(Translation.TranslateText("Add library guide words"))
                ' The new parameter nodes from the library have no guide word children yet;
                ' UpdateParameterObjects below adds them.
                Me.treeNodeGuideWords.Expand()
            End If

            'Report any copy message.
            If copyMessage <> "" Then
                ' The status text is set only when at least one item was skipped. The undo entry
                ' above is added even if every item was skipped.
                HazopData._formMain.UpdateStatusText = copyMessage
            End If

            'Update the parameter objects now that the library item has been added to the hazop.
            Me.UpdateParameterObjects()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)

        End Try
    End Sub
#End Region

#Region "Button handling"

    ''' <summary>
    ''' A selected node is required. Nothing moves if saving fails or the selection is a root node.
    ''' </summary>
    Public Overrides Sub RecordUpDownClick(ByVal Up As Boolean)
        If SaveSelectedData() = True Then
            Dim item As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
            If item.NodeKind = NodeItem.NodeType.GuideWord Then
                MyBase.RecordUpDown(Me.HazopData.GuideWords, Up, True)
            ElseIf item.NodeKind = NodeItem.NodeType.Parameter Then
                MyBase.RecordUpDown(Me.HazopData.Parameters, Up, True)
            End If
        End If
    End Sub

    Public Overrides Sub Add(ByVal Mode As NodeItem.NodeType)

        ' The current editor must save first; if it can't, nothing is added and the selection
        ' stays where it was.
        If SaveSelectedData() = False Then
            Exit Sub
        End If

        'Add the base added object.
        MyBase.Add(Mode)
        Me.AddMode = True

        Try

            If Mode = NodeItem.NodeType.Parameter Then
                ' First add a new parameter object.
                Dim parameter As Data.Parameter = HazopData.Parameters.Unique()
                ' The object goes into the list before its node is made, so the node's tag refers
                ' to the stored instance that UpdateParameterObjects and the menus look up.
                HazopData.Parameters.Add(parameter)

                'Record the parameter addition.
                HazopData._undo.AddStep(Translation.TranslateText("Add parameter"))

                ' Second create a new tree node for it.
                Me.tvwTree.SelectedNode = Nothing

                ' The new node is selected while AddMode is True, so the editor that AfterSelect
                ' loads for it sees add mode.
                Me.tvwTree.SelectedNode = MyBase.CreateNode(Me.tvwTree, treeNodeParameters, parameter, parameter.Name, NodeItem.NodeType.Parameter, -1, True)

                'Next go through all the records for the parameter and add them to the treeview.
                Me.UpdateParameterObjects()

                ' Finally expand all the top level buts.
                Me.tvwTree.SelectedNode.ExpandAll()
            ElseIf Mode = NodeItem.NodeType.GuideWord Then
                Dim guideWord As Data.GuideWord = HazopData.GuideWords.Unique()

                'Add to the guideword list the new item. The bound grid will automatically add to the binding list.
                HazopData.GuideWords.Add(guideWord)

                'Record the guidewords addition.
                HazopData._undo.AddStep(Translation.TranslateText("Add guide word"))

                Me.tvwTree.SelectedNode = Nothing
                Me.tvwTree.SelectedNode = MyBase.CreateNode(Me.tvwTree, treeNodeGuideWords, guideWord, guideWord.Name, NodeItem.NodeType.GuideWord, -1, True)
                'Next go through all the records for the parameter and add them to the treeview.
                Me.UpdateParameterObjects()
            End If

            'Update the library.
            Me.ctlLibrary.UpdateLibraryItems()
        Finally
            ' AddMode is reset even when adding throws, so later selections do not load editors in
            ' add mode.
            Me.AddMode = False
        End Try

    End Sub

    Public Overrides Sub DeleteClick()

        Try

            ' If the base call throws an ApplicationException, nothing is deleted and the message
            ' is shown. Other exceptions go to the caller.
            MyBase.DeleteClick()
            ' Fetch the selected object from the tree node.
            Dim nodeInfo As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
            If nodeInfo.NodeKind = NodeItem.NodeType.Parameter Then
                Dim parameter As Data.Parameter = CType(nodeInfo.ObjectData, Data.Parameter)

                'Delete the parameter from the hazop.
                HazopData.Parameters.Remove(parameter)

                'Record the parameter deletion.
                HazopData._undo.AddStep(Translation.TranslateText("Delete parameter"))

                'Delete from the tree.
                Me.tvwTree.SelectedNode.Remove()
            ElseIf nodeInfo.NodeKind = NodeItem.NodeType.GuideWord Then
                Dim guideWord As Data.GuideWord = CType(nodeInfo.ObjectData, Data.GuideWord)

                'Delete the guidewords.
                HazopData.GuideWords.Remove(guideWord)

                'Record the guidewords deletion.
                HazopData._undo.AddStep(Translation.TranslateText("Delete guide word"))

                'Update the tree.
                Me.tvwTree.SelectedNode.Remove()

                'Update the parameter objects.
                Me.UpdateParameterObjects()
            End If
            If Me.tvwTree.SelectedNode Is Nothing Then Me.AddPanel(Nothing) : Me.UpdateControls()

            'Update the library.
            Me.ctlLibrary.UpdateLibraryItems()
        Catch ex As ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        End Try
    End Sub

    Public Overrides ReadOnly Property UpdateAddMenuState As AddMenuState
        Get
            ' Add is the parameter item and Add2 the guide word item, matching OnAddClick and
            ' OnAdd2Click.
            Return New AddMenuState(True, True) With _
                    {.AddText = Translation.TranslateText("&Add Parameter"), .Add2Text = Translation.TranslateText("&Add Guide Word")}
        End Get
    End Property

    Public Overrides ReadOnly Property UpdateMenuState() As MenuState
        Get
            Dim state As New MenuState
            'The add menu state is set by the calling form.
            state.Add = True
            state.Add2 = True

            ' Fetch the selected object from the tree node.
            If Me.tvwTree.SelectedNode IsNot Nothing Then
                Dim nodeInfo As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
                If nodeInfo.NodeKind = NodeItem.NodeType.Parameter Or nodeInfo.NodeKind = NodeItem.NodeType.GuideWord Then
                    ' Cut is always off here. Root nodes get only the two add items.
                    state.Cut = False
                    state.Copy = True
                    state.Delete = True
                    state.RecordUp = False
                    state.RecordDown = False
                    If nodeInfo.NodeKind = NodeItem.NodeType.GuideWord Then
                        ' Example: with three guide words, index 2 gives only Record Up and index
                        ' 0 only Record Down. A single item gives neither.
                        If HazopData.GuideWords.IndexOf(DirectCast(nodeInfo.ObjectData, Data.GuideWord)) < HazopData.GuideWords.Count - 1 Then
                            state.RecordDown = True
                        End If
                        If HazopData.GuideWords.IndexOf(DirectCast(nodeInfo.ObjectData, Data.GuideWord)) > 0 Then
                            state.RecordUp = True
                        End If
                    Else
                        If HazopData.Parameters.IndexOf(DirectCast(nodeInfo.ObjectData, Data.Parameter)) < HazopData.Parameters.Count - 1 Then
                            state.RecordDown = True
                        End If
                        If HazopData.Parameters.IndexOf(DirectCast(nodeInfo.ObjectData, Data.Parameter)) > 0 Then
                            state.RecordUp = True
                        End If
                    End If
                    state.Spelling = True

                End If
            End If

            Return state
        End Get
    End Property

    Public Overrides Sub PrepareDataForClipboard(ByVal CopyMode As Clipboard.CopyMode, ByVal Clipboard As Clipboard)
        With Clipboard
            Dim item As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
            Select Case item.NodeKind
                'If it's a parameter node being copied, copy the parameter and its guide word links to the clipboard.
                Case NodeItem.NodeType.Parameter
                    .DataFormat = Clipboard.FormatNameFor(Clipboard.DataMode.Parameter)

                    'Add the parameter to the clipboard.
                    Dim parameter As Data.Parameter = CType(item.ObjectData, Data.Parameter)
                    .Parameters.Add(parameter)

                    'Add all the parameterguidewords associated with the parameter.
                    For Each parameterGuideWord As Data.ParameterGuideWord In Me.HazopData.ParameterGuideWords
                        If parameterGuideWord.ParameterID = parameter.ID Then
                            .Dependencies.ParameterGuidewords.Add(parameterGuideWord)
                        End If
                    Next

                    'Add all the guide words.
                    For Each guideWord As Data.GuideWord In HazopData.GuideWords
                        .Dependencies.Guidewords.Add(guideWord)
                    Next


                Case NodeItem.NodeType.GuideWord
                    .DataFormat = Clipboard.FormatNameFor(Clipboard.DataMode.GuideWord)
                    Dim guideWord As Data.GuideWord = CType(item.ObjectData, Data.GuideWord)
                    ' A guide word is copied alone, with no links.
                    .GuideWords.Add(guideWord)
            End Select
        End With
    End Sub

    Public Overrides Sub ExtractDataFromClipboard(ByVal Clipboard As Clipboard)

        'Paste the parameter data.
        With Clipboard
            If Clipboard.CurrentDataMode() = Clipboard.DataMode.Parameter Then
                'Go through all parameters in the clipboard adding them to the hazop.
                For Each parameter As Data.Parameter In .Parameters
                    Dim newParameter As New Data.Parameter(parameter)
                    ' The pasted name is made unique, so pasting into the same project gives a
                    ' second parameter, not a clash.
                    newParameter.Name = HazopData.Parameters.MakeUniqueName(newParameter.Name)
                    HazopData.Parameters.Add(newParameter)

                    'Add all the parameterguidewords associated with the parameter.
                    If .ProjectID = HazopData.ProjectID Then
                        Dim parameterGuideWords As Data.ParameterGuideWords = HazopData.ParameterGuideWords.GetSubset(Data.ParameterGuideWords.Mode.ByParameter, newParameter.ID)
                        For Each parameterGuideWord As Data.ParameterGuideWord In parameterGuideWords
                            ' Each existing link of the new parameter is matched to a source link
                            ' through the guide word name. Its Selected flag is then taken from
                            ' that source link.
                            Dim guideWordName As String = HazopData.GuideWords.FindByID(parameterGuideWord.GuideWordID).Name
                            Dim sourceParameterGuideWords As Data.ParameterGuideWords = .Dependencies.ParameterGuidewords.GetSubset(Data.ParameterGuideWords.Mode.ByParameter, parameter.ID)

                            Dim sourceGuideWord As Data.GuideWord = CType(.Dependencies.Guidewords.FindByName(guideWordName), Data.GuideWord)
                            ' A guide word with no same-named source guide word keeps its current
                            ' Selected value.
                            If sourceGuideWord IsNot Nothing Then
                                Dim sourceParameterGuideWord As Data.ParameterGuideWords = sourceParameterGuideWords.GetSubset(Data.ParameterGuideWords.Mode.ByGuideWord, sourceGuideWord.ID)
                                parameterGuideWord.Selected = sourceParameterGuideWord.Item(0).Selected
                            End If

                        Next

                    End If


                    'Create a node for the parameter
                    Me.tvwTree.SelectedNode = Nothing
                    ' Each pasted item is selected in turn, so after a paste of several the last
                    ' one is selected.
                    Me.tvwTree.SelectedNode = MyBase.CreateNode(Me.tvwTree, Me.treeNodeParameters, newParameter, newParameter.Name, NodeItem.NodeType.Parameter, -1, True)

                    'Go through all the guidewords associated with the parameter adding them to the node.
                    Me.UpdateParameterObjects()

                Next


            ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.GuideWord Then
                For Each guideWord As Data.GuideWord In .GuideWords
                    Dim newGuideWord As New Data.GuideWord(guideWord)
                    newGuideWord.Name = HazopData.GuideWords.MakeUniqueName(newGuideWord.Name)
                    HazopData.GuideWords.Add(newGuideWord)
                    Me.tvwTree.SelectedNode = Nothing
                    'Create a node for the guide word
                    Me.tvwTree.SelectedNode = MyBase.CreateNode(Me.tvwTree, Me.treeNodeGuideWords, newGuideWord, newGuideWord.Name, NodeItem.NodeType.GuideWord, -1, True)

                    'Reload the guide words under each parameter node.
                    Me.UpdateParameterObjects()
                Next
            End If
        End With
    End Sub

    Public Overrides ReadOnly Property PasteEnabled() As Boolean
        Get
            Dim enabled As Boolean = False
            If Me.tvwTree.SelectedNode IsNot Nothing Then
                ' If there is a selected node.
                Dim nodeCategory As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
                ' A guide word can be pasted onto a guide word or the Guide Words root, and a
                ' parameter onto a parameter or the Parameters root; other cases are off.
                If Clipboard.CurrentDataMode() = Clipboard.DataMode.GuideWord Then
                    'Can only add guide word.
                    If nodeCategory.NodeKind = NodeItem.NodeType.GuideWord Or nodeCategory.NodeKind = NodeItem.NodeType.GuideWords Then
                        enabled = True
                    End If
                ElseIf Clipboard.CurrentDataMode() = Clipboard.DataMode.Parameter Then
                    'Can only add a parameter.
                    If (nodeCategory.NodeKind = NodeItem.NodeType.Parameter) Or (nodeCategory.NodeKind = NodeItem.NodeType.Parameters) Then
                        enabled = True
                    End If

                End If
            End If
            ' Reading this property also sets the popup Paste item, so the menu follows whatever
            ' state was last asked for.
            Me.mnuPopPaste.Enabled = enabled
            Return enabled
        End Get
    End Property

#End Region

    Protected Overrides Sub OnAddClick(ByVal e As System.EventArgs)
        Me.Add(NodeItem.NodeType.Parameter)
    End Sub

    Protected Overrides Sub OnAdd2Click(ByVal e As System.EventArgs)
        Me.Add(NodeItem.NodeType.GuideWord)
    End Sub

    Protected Overrides Sub OnDeleteClick(ByVal e As System.EventArgs)
        Me.DeleteClick()
    End Sub

    Public Overrides Sub AddClick()
        'Add a parameter.
        Me.Add(NodeItem.NodeType.Parameter)
    End Sub

    Public Overrides Sub Add2Click()
        'Add a guide word.
        Me.Add(NodeItem.NodeType.GuideWord)
    End Sub

    Public Overrides Sub SpellCheckClick()
        ' The hosted editor does the spell check; spelling is only enabled when a parameter or
        ' guide word editor is shown.
        CType(Me.splSplit.Panel2.Controls(0), ControlBase).SpellCheckClick()
    End Sub

    ''' <summary>
    ''' Selected links are drawn normally, and unselected ones in grey italic. Nodes that are not
    ''' links are left as they are.
    ''' </summary>
    Private Function UpdateParameterTreeNode(ByVal node As TreeNode, ByVal obj As Object) As Boolean

        If (CType(node.Tag, NodeItem)).NodeKind = NodeItem.NodeType.ParameterGuideWord Then
            Dim parameter As Data.Parameter = CType(CType(node.Parent.Tag, NodeItem).ObjectData, Data.Parameter)
            Dim guideWord As Data.GuideWord = CType(CType(node.Tag, NodeItem).ObjectData, Data.GuideWord)
            If HazopData.ParameterGuideWords.FindByID(parameter.ID, guideWord.ID).Selected = True Then
                node.ForeColor = SystemColors.WindowText
                node.NodeFont = Nothing
            Else
                node.ForeColor = SystemColors.GrayText
                node.NodeFont = New Font(Me.tvwTree.Font, FontStyle.Italic)
            End If
        End If

    End Function

    Private Sub SelectionChanged(ByVal sender As Object, ByVal e As SelectedChangedEventArgs)

        Try
            ' The search starts from the selected parameter node and looks for the link node with
            ' the ID from the editor.
            Dim treeNodeCanditate As TreeNode = Me.FindNode(Me.tvwTree.SelectedNode, NodeItem.NodeType.ParameterGuideWord, e.ID)

            If treeNodeCanditate IsNot Nothing Then
                If e.Selected = True Then
                    ' Unlike UpdateParameterTreeNode, this uses the tree's own fore colour for a
                    ' selected link.
                    treeNodeCanditate.ForeColor = Me.tvwTree.ForeColor
                    treeNodeCanditate.NodeFont = Nothing
                Else
                    treeNodeCanditate.ForeColor = SystemColors.GrayText
                    treeNodeCanditate.NodeFont = New Font(Me.tvwTree.Font, FontStyle.Italic)
                End If
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Private Sub lnkHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Me.RaiseHelpRequested()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            ' In wizard mode the event is left unhandled; otherwise setting Handled keeps it from
            ' going up to parent controls.
            If WizardMode = False Then
                'Show the help for the currently selected control.
                Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_GuideWords_and_Parameters.htm")
                hevent.Handled = True
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
