Imports Calbezo.Reporting


Public Partial Class ControlDeviations
    Inherits ControlTreeviewBase

    Private _operationMode As Project.OperationModeOptions

    '********************************************************************************
    'Description: The constructor for the deviations user control
    '
    'Parameters: Mode - The mode the data sheet will work for.
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Sub New(ByVal Mode As Project.OperationModeOptions)

        Me._operationMode = Mode

        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        Service.SetControlsLanguage(Me.Controls, True)

        AddHandler Me.lnkAddDeviation.Click, AddressOf Me.lnkAddDeviation_Click
        AddHandler Me.lnkDelete.Click, AddressOf lnkDelete_Click
        AddHandler Me.lnkRecordUp.Click, AddressOf lnkRecordUp_Click
        ' Both record links share one handler, which tells the direction from the sender, so this
        ' handler must stay in step with the check inside it.
        AddHandler Me.lnkRecordDown.Click, AddressOf lnkRecordUp_Click
        AddHandler Me.tvwTree.AfterSelect, AddressOf tvwTree_AfterSelect
        AddHandler Me.tvwTree.BeforeSelect, AddressOf tvwTree_BeforeSelect
        AddHandler lnkSpelling.Click, AddressOf lnkSpelling_Click

        AddHandler Me.ctlLibrary.AddSelection, AddressOf ctlLibrary_AddSelection

        AddHandler Me.lnkHelp.Click, AddressOf lnkHelp_Click

        If Me._operationMode = Project.OperationModeOptions.Library Then
            ' In library mode the library pane is collapsed and never loaded.
            Me.splMain.Panel2Collapsed = True
        End If

        Me.BindAutocompleteMode(Me.ctlAutocompleteMode, Me.splSplit.Panel2)

        'This is a nasty hack in order to reduce the splitter size of splSplit on high resolution screens.
        Me.splSplit.SplitterWidth = CInt(AppUtilities.DefaultIndex)
        Me.splMain.SplitterWidth = CInt(AppUtilities.DefaultIndex)
    End Sub

    '********************************************************************************
    'Description: Loads the control with data
    '
    'Parameters: Data - The data to be loaded
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Public Overloads Overrides Sub LoadData(ByVal HazopData As Data.Hazop)

        ' Splitter positions saved by SaveData are restored before the data is loaded.
        AppUtilities.ApplySplitterState(Me.splMain, AppUserSettings.InstanceSettings.DeviationsLibraryState)
        AppUtilities.ApplySplitterState(Me.splSplit, AppUserSettings.InstanceSettings.DeviationsState)

        ' Only load the library control is we are in project mode.
        If Me._operationMode = Project.OperationModeOptions.Project Then
            Me.ctlLibrary.LoadData(HazopData, Data.Library.SelectionMode.Deviations)
        End If

        Me.Initialise(HazopData, Me.tvwTree)

        ' Details from any earlier load are removed because no node is selected after the rebuild.
        AppUtilities.ClearSplitPanel2(Me.splSplit)

        ' The tree is rebuilt in the order of HazopData.Deviations, which the up and down checks
        ' rely on when they compare list indexes.
        Me.tvwTree.Nodes.Clear()

        For Each deviation As Data.Deviation In HazopData.Deviations
            Me.CreateNode(Me.tvwTree, Nothing, deviation, deviation.Name, NodeItem.NodeType.Deviation, -1, True)
        Next

        Me.tvwTree.ExpandAll()

        Me.UpdateMenus()
        Me.UpdateCutState()
    End Sub


    '********************************************************************************
    'Description: Saves the current deviations details
    '
    'Parameters:
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Private Function SaveDetails() As Boolean
        Return Me.SaveData(Me.tvwTree, Me.splSplit.Panel2)
    End Function

    '********************************************************************************
    'Description: Saves the current data
    '
    'Parameters:
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Public Overrides Function SaveData() As Boolean

        ' When the details fail to save, the splitter positions and the library are not saved
        ' either, and False is returned.
        If Me.SaveDetails() Then

            AppUserSettings.InstanceSettings.DeviationsLibraryState = _
               New ControlState(Me.splMain.SplitterDistance, Me.splMain.SplitterDistanceNormal, Me.splMain.Minimised)

            AppUserSettings.InstanceSettings.DeviationsState = _
                New ControlState(Me.splSplit.SplitterDistance, Me.splSplit.SplitterDistanceNormal, Me.splSplit.Minimised)

            'Only save if in Project mode as the library control is read only in project
            If Me.HazopData._formMain.OperationMode = Project.OperationModeOptions.Project Then
                Me.ctlLibrary.SaveData()
            End If
            Return True
        Else
            Return False
        End If

    End Function

    '********************************************************************************
    'Description: Creates a column for each visible custom field.
    '
    'Parameters: ReportDesign - the design to create the columns for
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Public Overrides Sub CreateCustomColumns(ByVal ReportDesign As Reporting.Reports.Design)

        Dim customFields As List(Of Data.CustomField) = HazopData.Setup.SetupCustomDeviation.GetCustomFields()

        ' Only visible custom fields become report columns, and each uses its label for both
        ' heading values.
        For Each field As Data.CustomField In customFields
            If field.Visible Then
                ColumnFactory.AddColumnHeading(ReportDesign, field.Type, field.Label, field.Label)
            End If
        Next

    End Sub

    '********************************************************************************
    'Description: Handles the add action.
    '
    'Parameters: sender - the control raising the event.
    '            e - The arguments for the event
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Private Sub lnkAddDeviation_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' The link passes None while the menu paths pass Deviation; this override hands Mode
            ' only to the base class and always adds a deviation.
            Me.Add(NodeItem.NodeType.None)
        Catch appEx As System.ApplicationException
            AppUtilities.ShowOwnedMessage(Me, appEx.Message)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''Description:record Up and Down click event for deviation *************************************************************
    'Parameters: sender,eventArgs
    '*********************************************************************************************************************
    Private Sub lnkRecordUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' True only for the Record Up link; any other sender, including Record Down, moves the
            ' record down.
            Me.RecordUpDownClick(sender Is lnkRecordUp)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    '********************************************************************************
    'Description:Delete click event for deviation.
    '
    'Parameters: sender,eventArgs
    '
    'Modifications:
    '********************************************************************************
    Private Sub lnkDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Me.DeleteClick()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub


    '********************************************************************************
    'Description:spell check click event for deviation.
    '
    'Parameters: sender,eventArgs
    '
    'Modifications:
    '********************************************************************************
    Private Sub lnkSpelling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Me.SpellCheckClick()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub


    '********************************************************************************
    'Description: Updates the edit menu
    '
    'Parameters:
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Private Sub UpdateMenus()

        Dim state As MenuState = Me.UpdateMenuState

        'Add
        Me.lnkDelete.Enabled = state.Delete
        Me.lnkAddDeviation.Enabled = state.Add
        Me.lnkSpelling.Enabled = state.Spelling
        Me.lnkRecordDown.Enabled = state.RecordDown
        Me.lnkRecordUp.Enabled = state.RecordUp

        ' Lets the outer edit menus follow the same state as the links.
        Me.OnUpdateEditMenus(New EventArgs())
    End Sub

    Private Sub tvwTree_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

        Try
            Me.ShowDetails(e.Node)
            Me.UpdateMenus()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub tvwTree_BeforeSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)

        Try
            If Not Me.SaveDetails() Then
                ' Cancelling keeps the current node selected when its details fail to save, so the
                ' user cannot leave an unsaved record.
                e.Cancel = True
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    '********************************************************************************
    'Description: Displays the details for a node
    '
    'Parameters: node - the tree node to display
    '
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Private Sub ShowDetails(ByVal node As TreeNode)

        Try

            ' Details come from the tree's selected node, not the argument, so passing Nothing
            ' clears the panel only when nothing is selected.
            Dim item As New NodeItem(NodeItem.NodeType.None, Nothing)

            If Me.tvwTree.SelectedNode IsNot Nothing Then
                item = DirectCast(Me.tvwTree.SelectedNode.Tag, NodeItem)
            End If

            'The item selected will be a deviation.
            If item.NodeKind = NodeItem.NodeType.Deviation Then

                ' The details control is always hosted in project mode, whatever mode this sheet
                ' runs in.
                Dim deviation As ControlDeviation = DirectCast(AppUtilities.ShowHostedControl(Me.splSplit.Panel2.Controls, "Hazop.ControlDeviation", Project.OperationModeOptions.Project, False, False), ControlDeviation)
                deviation.AddMode = Me.AddMode
                deviation.NodeName = Me.tvwTree.SelectedNode.Text
                deviation.LoadData(Me.HazopData, item.ObjectData)

                ' The saved autocomplete setting is applied to every details control as it is
                ' shown.
                deviation.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)

            Else
                AppUtilities.ClearSplitPanel2(Me.splSplit)
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    '********************************************************************************
    'Description: Handles the library add event.
    '
    'Parameters:
    '   sender - the class raising the event.
    '   e - the event args.
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Private Sub ctlLibrary_AddSelection(ByVal sender As Object, ByVal e As LibraryAddEventArgs)

        Try

            If Me.SaveDetails() Then

                ' Left empty unless at least one library deviation was skipped, and then a single
                ' message covers every skipped one.
                Dim copiedDeviationsMessage As String = ""

                For Each libDeviation As Data.Deviation In e.Objects

                    ' Names already in the project are skipped rather than renamed, unlike paste,
                    ' which makes a unique name.
                    If Me.HazopData.Deviations.FindByName(libDeviation.Name) Is Nothing Then
                        'copy has begun here
                        Dim newCopy As New Data.Deviation()
                        newCopy.Copy(libDeviation)

                        Me.HazopData.Deviations.Add(newCopy)

                        Me.CreateNode(Me.tvwTree, Nothing, newCopy, newCopy.Name, NodeItem.NodeType.Deviation, -1, True)
                    Else
                        'if sharing not allowed between project and library deviations, display following message :
                        copiedDeviationsMessage = Translation.TranslateText("Not all the deviations could be copied as they already exist in the project.")
                    End If
                Next

                ' One undo entry covers the whole batch and is recorded even when every selected
                ' deviation was skipped.
                Me.HazopData._undo.AddStep(Translation.TranslateText("Add library deviations"))

                If copiedDeviationsMessage <> "" Then
                    Me.HazopData._formMain.UpdateStatusText = copiedDeviationsMessage
                End If

            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    '********************************************************************************
    'Description:Handles the Record Up/DownClick button
    '
    'Parameters:Up - True if moving up
    '
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Public Overrides Sub RecordUpDownClick(ByVal Up As Boolean)
        If Me.SaveDetails() Then
            ' The current details are saved first, and a failed save leaves the order unchanged.
            Me.RecordUpDown(Me.HazopData.Deviations, Up, True)
        End If
    End Sub

    '********************************************************************************
    'Description: Add a new deviation
    '
    'Parameters: Mode - The mode of the add.  Used for derived classes
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Public Overrides Sub Add(ByVal Mode As NodeItem.NodeType)

        ' Nothing is added if the current details fail to save.
        If Me.SaveDetails() Then

            MyBase.Add(Mode)

            Me.AddMode = True

            Try

                Dim newDeviation As Data.Deviation = Me.HazopData.Deviations.Unique()

                Me.HazopData.Deviations.Add(newDeviation)

                Me.HazopData._undo.AddStep(Translation.TranslateText("Add deviation"))

                'Deselect current selection and then select tree
                Me.tvwTree.SelectedNode = Nothing
                ' AddMode is still True here, so the selection event this raises passes add mode
                ' on to the details control it opens.
                Me.tvwTree.SelectedNode = Me.CreateNode(Me.tvwTree, Nothing, newDeviation, newDeviation.Name, NodeItem.NodeType.Deviation, -1, True)

                Me.ctlLibrary.UpdateLibraryItems()

            Finally
                ' Reset even when the add throws, so later selections never open their details in
                ' add mode.
                Me.AddMode = False
            End Try
        End If

    End Sub

    '********************************************************************************
    'Description: Delete the currently selected deviation
    '
    'Parameters:
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Public Overrides Sub DeleteClick()
        Try

            MyBase.DeleteClick()

            ' Requires a selected node; only an ApplicationException is caught below and shown as
            ' a message, and other exceptions reach the caller.
            Dim item As NodeItem = DirectCast(Me.tvwTree.SelectedNode.Tag, NodeItem)

            If item.NodeKind = NodeItem.NodeType.Deviation Then
                Dim deviation As Data.Deviation = DirectCast(item.ObjectData, Data.Deviation)

                ' The deviation is removed from the data and the undo is recorded before the tree
                ' node goes, so the undo reflects the data after the delete.
                Me.HazopData.Deviations.Remove(deviation)
                Me.HazopData._undo.AddStep(Translation.TranslateText("Delete deviation"))
                Me.tvwTree.SelectedNode.Remove()

                ' When no node is left selected, such as after removing the last one, no selection
                ' event refreshes the details, so they are cleared here.
                If Me.tvwTree.SelectedNode Is Nothing Then
                    Me.ShowDetails(Nothing)
                End If

                Me.UpdateMenus()

                Me.ctlLibrary.UpdateLibraryItems()
            End If

        Catch appEx As System.ApplicationException
            AppUtilities.ShowOwnedMessage(Me, appEx.Message)
        End Try


    End Sub


    '********************************************************************************
    'Description: Determine the add menu state from the current selection.  The text will
    '             often describe the object that will be added to the tree.
    '
    'Parameters:
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Public Overrides ReadOnly Property UpdateAddMenuState() As AddMenuState
        Get
            Dim state As New AddMenuState(True, False)
            state.AddText = Translation.TranslateText("&Add Deviation")
            Return state
        End Get
    End Property

    '********************************************************************************
    'Description: Determine the menu state from the current selection
    '
    'Parameters:
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Public Overrides ReadOnly Property UpdateMenuState() As MenuState
        Get
            Dim state As New MenuState()

            state.Add = True

            If Me.tvwTree.SelectedNode IsNot Nothing Then

                Dim item As NodeItem = DirectCast(Me.tvwTree.SelectedNode.Tag, NodeItem)

                'Can do all actions
                state.Cut = False
                state.Copy = True
                state.Delete = True

                'Next one down?
                If Me.HazopData.Deviations.IndexOf(DirectCast(item.ObjectData, Data.Deviation)) < Me.HazopData.Deviations.Count - 1 Then
                    state.RecordDown = True
                End If

                'Up one?
                If Me.HazopData.Deviations.IndexOf(DirectCast(item.ObjectData, Data.Deviation)) > 0 Then
                    state.RecordUp = True
                End If

                state.Spelling = True

            End If
            Return state
        End Get
    End Property

    '********************************************************************************
    'Description: Prepare data for the clipboard
    '
    'Parameters: Clipboard - the clipboard to write to.
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Public Overrides Sub PrepareDataForClipboard(ByVal CopyMode As Clipboard.CopyMode, ByVal Clipboard As Clipboard)
        ' Requires a selected node; only that one deviation is put on the clipboard.
        Dim item As NodeItem = DirectCast(Me.tvwTree.SelectedNode.Tag, NodeItem)
        With Clipboard
            .DataFormat = Calbezo.Hazop.Clipboard.FormatNameFor(Calbezo.Hazop.Clipboard.DataMode.Deviation)

            Dim deviation As Data.Deviation = DirectCast(item.ObjectData, Data.Deviation)

            .Deviations.Add(deviation)
        End With
    End Sub

    '********************************************************************************
    'Description: Extract data from the clipboard
    '
    'Parameters: Clipboard - the clipboard to read from.
    'Modification history:
    '
    'Date      By      Reason
    '********************************************************************************
    Public Overrides Sub ExtractDataFromClipboard(ByVal Clipboard As Clipboard)
        With Clipboard
            For Each deviation As Data.Deviation In .Deviations
                Dim newDeviation As New Data.Deviation(deviation)

                ' The pasted copy gets a unique name, so pasting into the same project never
                ' duplicates a name.
                newDeviation.Name = Me.HazopData.Deviations.MakeUniqueName(newDeviation.Name)

                Me.HazopData.Deviations.Add(newDeviation)

                'Deselect current selection and then select cut item
                Me.tvwTree.SelectedNode = Nothing
                ' Each pasted deviation is selected in turn, so the last one pasted ends up
                ' selected and its details are shown.
                Me.tvwTree.SelectedNode = Me.CreateNode(Me.tvwTree, Nothing, newDeviation, newDeviation.Name, NodeItem.NodeType.Deviation, -1, True)
            Next
        End With
    End Sub

    Public Overrides ReadOnly Property PasteEnabled() As Boolean
        Get
            Dim isEnabled As Boolean = (Calbezo.Hazop.Clipboard.CurrentDataMode() = Calbezo.Hazop.Clipboard.DataMode.Deviation)
            ' Reading this property also enables or disables the popup Paste item.
            Me.mnuPopPaste.Enabled = isEnabled

            Return isEnabled
        End Get
    End Property


    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("deviations")
        End Get
    End Property


    Protected Overrides Sub OnAddClick(ByVal e As System.EventArgs)

        'Add the deviation
        Me.Add(NodeItem.NodeType.Deviation)

    End Sub

    Protected Overrides Sub OnDeleteClick(ByVal e As System.EventArgs)
        Me.DeleteClick()
    End Sub

    Public Overrides Sub AddClick()
        Me.Add(NodeItem.NodeType.Deviation)
    End Sub

    Public Overrides Sub SpellCheckClick()

        ' Assumes the details control is the first control in Panel2; with no node selected the
        ' panel is empty and this throws, which is why Spelling is enabled only for a selection.
        Dim detailsControl As ControlBase = DirectCast(Me.splSplit.Panel2.Controls(0), ControlBase)

        detailsControl.SpellCheckClick()
    End Sub

    Private Sub lnkHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.RaiseHelpRequested()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)

        Try

            'Not in wizard mode
            If Not Me.WizardMode Then
                Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Deviations.htm")
                ' In wizard mode the request is left unhandled and no help page is opened here.
                hevent.Handled = True
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
End Class
