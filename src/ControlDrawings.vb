''' <summary>
''' A user control that lists the project's drawings in a tree, shows an editor for the selected
''' node in the right-hand split panel, and lets the user add, delete, reorder, copy, paste,
''' spell-check and import drawings from a library panel. Before the selection moves, the hosted
''' editor's record is saved; if that save fails, the selection change is cancelled. Each edit
''' updates HazopData.Drawings first, then records an undo step or updates the tree nodes to match.
''' The operation mode given to the constructor decides whether the library panel is shown and
''' loaded. The enabled state of the edit links comes from UpdateMenuState and is refreshed after
''' loading, selection and deletion.
''' </summary>
Public Class ControlDrawings
    Inherits ControlTreeviewBase
#Region "Constructor"
    ''' <summary>
    ''' Decides whether the library panel is shown. In Project mode LoadData also loads the library
    ''' control.
    ''' </summary>
    Private Mode As Project.OperationModeOptions

    Public Sub New(Mode As Project.OperationModeOptions)

        ' This call is required by the designer.
        Me.Mode = Mode
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' Handlers are attached here with AddHandler. The up and down links share one handler,
        ' which works out the direction from the sender.
        AddHandler Me.lnkAddDrawing.Click, AddressOf lnkAddDrawing_Click
        AddHandler Me.lnkDelete.Click, AddressOf lnkDelete_Click
        AddHandler Me.lnkRecordUp.Click, AddressOf LinkRecordUpDown_Click
        AddHandler Me.lnkRecordDown.Click, AddressOf LinkRecordUpDown_Click
        AddHandler Me.tvwTree.AfterSelect, AddressOf tvwTree_AfterSelect
        ' BeforeSelect is where the hosted editor is saved before the selection can move away from
        ' it.
        AddHandler Me.tvwTree.BeforeSelect, AddressOf tvwTree_BeforeSelect

        AddHandler Me.lnkSpelling.Click, AddressOf lnkSpelling_Click
        AddHandler Me.ctlLibrary.AddSelection, AddressOf ctlLibrary_AddSelection
        AddHandler Me.lnkHelp.Click, AddressOf lnkHelp_Click

        ' In Library mode, Panel2 of splMain, which holds the library control, is collapsed.
        If Mode = Project.OperationModeOptions.Library Then
            Me.splMain.Panel2Collapsed = True
        End If

        BindAutocompleteMode(Me.ctlAutocompleteMode, Me.splSplit.Panel2)

        ' Both splitters get the same width, taken from AppUtilities.DefaultIndex and converted to
        ' Integer.
        Me.splSplit.SplitterWidth = CInt(AppUtilities.DefaultIndex)
        Me.splMain.SplitterWidth = CInt(AppUtilities.DefaultIndex)
    End Sub
#End Region

#Region "Load"
    Public Overrides Sub LoadData(HazopData As Hazop.Data.Hazop)

        ' Splitter positions are restored from per-instance user settings. SaveData writes them
        ' back only after a successful save.
        AppUtilities.ApplySplitterState(Me.splMain, AppUserSettings.InstanceSettings.DrawingsLibraryState)
        AppUtilities.ApplySplitterState(Me.splSplit, AppUserSettings.InstanceSettings.DrawingsState)

        If Mode = Project.OperationModeOptions.Project Then

            Me.ctlLibrary.LoadData(HazopData, Data.Library.SelectionMode.Drawings)
        End If

        ' Hands the data and the tree to the base class before the tree is cleared and rebuilt.
        Initialise(HazopData, Me.tvwTree)

        ' Empties the editor panel, so no editor bound to earlier data stays visible while the
        ' tree is rebuilt.
        AppUtilities.ClearSplitPanel2(Me.splSplit)

        Me.tvwTree.Nodes.Clear()

        ' One node is added per drawing, in the order of the collection. That is the same order
        ' RecordUpDown changes and UpdateMenuState reads.
        For Each Drawing As Data.Drawing In HazopData.Drawings
            AddDrawingTree(Me.tvwTree, Drawing, Me.HazopData)
        Next

        Me.tvwTree.ExpandAll()
        ' After a rebuild nothing is selected yet, so UpdateMenuState leaves only Add enabled.
        UpdateEditMenus()
        UpdateCutState()
    End Sub
#End Region

#Region "Save"
    ''' <summary>
    ''' Returns False when the record in the hosted editor cannot be saved. Selection changes, adds,
    ''' moves and library imports all stop on False.
    ''' </summary>
    Private Function SaveSelectedRecord() As Boolean
        Return SaveData(Me.tvwTree, Me.splSplit.Panel2)
    End Function

    ''' <summary>
    ''' Splitter state and the library are saved only when the selected record was saved. Otherwise
    ''' nothing is persisted and False is returned.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean

        'Can the data be validated
        If SaveSelectedRecord() Then
            ' Each ControlState keeps the current distance, the normal distance and the minimised
            ' flag, which ApplySplitterState reapplies in LoadData.
            AppUserSettings.InstanceSettings.DrawingsLibraryState = New ControlState(Me.splMain.SplitterDistance, Me.splMain.SplitterDistanceNormal, Me.splMain.Minimised)
            AppUserSettings.InstanceSettings.DrawingsState = New ControlState(Me.splSplit.SplitterDistance, Me.splSplit.SplitterDistanceNormal, Me.splSplit.Minimised)

            If HazopData._formMain.OperationMode = Project.OperationModeOptions.Project Then

                Me.ctlLibrary.SaveData()
            End If

            Return True
        Else
            Return False
        End If

    End Function
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' An ApplicationException is shown as a plain owned message; any other exception opens the
    ''' exception dialog.
    ''' </summary>
    Private Sub lnkAddDrawing_Click(sender As System.Object, e As System.EventArgs)
        Try
            Me.Add(NodeItem.NodeType.Node)
        Catch ex As ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub LinkRecordUpDown_Click(sender As System.Object, e As System.EventArgs)
        Try
            ' Compares the sender with lnkRecordUp: the up link passes True, the down link passes
            ' False.
            Me.RecordUpDownClick((sender Is lnkRecordUp))
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkDelete_Click(sender As System.Object, e As System.EventArgs)
        Try
            Me.DeleteClick()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkSpelling_Click(sender As System.Object, e As System.EventArgs)
        Try
            Me.SpellCheckClick()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the link states from one MenuState snapshot, then calls OnUpdateEditMenus to announce
    ''' the change.
    ''' </summary>
    Private Sub UpdateEditMenus()
        With Me.UpdateMenuState
            Me.lnkDelete.Enabled = .Delete
            Me.lnkSpelling.Enabled = .Spelling
            Me.lnkRecordDown.Enabled = .RecordDown
            Me.lnkRecordUp.Enabled = .RecordUp
        End With
        Me.OnUpdateEditMenus(New System.EventArgs)
    End Sub

    Private Sub tvwTree_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs)
        Try
            Me.tvwTree_AfterSelect(e.Node)
            UpdateEditMenus()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' If the current record fails to save, setting e.Cancel keeps the old node selected, so the
    ''' editor holding the unsaved edits is not replaced.
    ''' </summary>
    Private Sub tvwTree_BeforeSelect(sender As System.Object, e As System.Windows.Forms.TreeViewCancelEventArgs)
        Try

            If Not SaveSelectedRecord() Then
                e.Cancel = True
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads tvwTree.SelectedNode rather than its argument. Calling it with Nothing, as DeleteClick
    ''' does, still shows the editor for the current selection, or clears the panel when nothing is
    ''' selected.
    ''' </summary>
    Private Sub tvwTree_AfterSelect(SelectedTreeNode As System.Windows.Forms.TreeNode)

        Try
            ' The tag is used to hold a NodeItem class that stores the type and the 
            ' corresponding class from the foundation object model.

            ' ExtractType is used to get the type of item and the actual object from
            ' the NodeItem class.
            Dim NodeItem As New NodeItem(NodeItem.NodeType.None, Nothing)
            ' With no selection the NodeItem stays of type None, which falls to Case Else and
            ' clears the editor panel.
            If Me.tvwTree.SelectedNode IsNot Nothing Then
                NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
            End If

            ' Passed to ShowHostedControl and tested afterwards: for study records, the Maximise
            ' handler is attached only when it is True.
            Dim MustSaveRecord As Boolean
            Select Case NodeItem.NodeKind
                Case Hazop.NodeItem.NodeType.Drawing
                Dim ctlDrawing As ControlDrawing = _
                    CType(AppUtilities.ShowHostedControl(Me.splSplit.Panel2.Controls, _
                                             "Hazop.ControlDrawing", _
                                             Project.OperationModeOptions.Project, _
                                             MustSaveRecord, _
                                             False), _
                          Hazop.ControlDrawing)

                ' AddMode is True only while Add runs, so the editor can tell that it is showing a
                ' drawing that was just created.
                ctlDrawing.AddMode = Me.AddMode
                ctlDrawing.NodeName = Me.tvwTree.SelectedNode.Text
                ctlDrawing.LoadData(Me.HazopData, NodeItem.ObjectData)
                ctlDrawing.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)

                ' For a study record node, the hosted ControlStudyRecords is loaded with the
                ' record's session, node, parameter, guide word and deviation IDs.
                Case Hazop.NodeItem.NodeType.StudyRecord

                    Dim ctlStudyRecords As ControlStudyRecords = _
                        CType(AppUtilities.ShowHostedControl(Me.splSplit.Panel2.Controls, "Hazop.ControlStudyRecords", Project.OperationModeOptions.Project, MustSaveRecord, False), Hazop.ControlStudyRecords)

                    If MustSaveRecord Then
                        AddHandler ctlStudyRecords.Maximise, AddressOf ControlStudyRecord_Maximise
                    End If

                Dim Record As Data.StudyRecord = CType(NodeItem.ObjectData, Data.StudyRecord)

                ' The hosted control's own maximise button is hidden; maximising is handled
                ' through ControlStudyRecord_Maximise.
                ctlStudyRecords.MaximiseButtonVisible = False
                ctlStudyRecords.NodeName = Me.tvwTree.SelectedNode.Text
                ctlStudyRecords.LoadData(Me.HazopData, _
                                         Record.SessionID, _
                                         Record.NodeID, _
                                         Record.ParameterID, _
                                         Record.GuideWordID, _
                                         Record.DeviationID, _
                                         True, _
                                         Record.IsParameterGuideWordRecord(), _
                                         Data.StudyRecords.SubsetMode.Normal, _
                                         Nothing)
                Case Else
                    AppUtilities.ClearSplitPanel2(Me.splSplit)
            End Select
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Imports the drawings chosen in the library panel after saving the current record. A drawing
    ''' whose name is not yet in the project is copied into a new Drawing and given a tree node. A
    ''' name that already exists is skipped. For example, importing A and B when B already exists
    ''' adds only A and sets a status message.
    ''' </summary>
    Private Sub ctlLibrary_AddSelection(sender As Object, e As Calbezo.Hazop.LibraryAddEventArgs)
        Try

            If Not SaveSelectedRecord() Then
                Exit Sub
            End If

            Dim StatusText As String = ""

            For Each Drawing As Data.Drawing In e.Objects

                Dim Item As Data.Drawing = Me.HazopData.Drawings.FindByName(Drawing.Name)
                If Item Is Nothing Then

                    Dim NewDrawing As Data.Drawing = New Data.Drawing
                    NewDrawing.Copy(Drawing)

                    Me.HazopData.Drawings.Add(NewDrawing)

                    CreateNode(Me.tvwTree, Nothing, NewDrawing, NewDrawing.Name, Hazop.NodeItem.NodeType.Drawing, -1, True)

                Else
                    ' The message is the same however many drawings were skipped, so it is only
                    ' set, never added to.
                    StatusText = Translation.TranslateText("Not all the drawings could be copied as they already exist in the project.")

                End If
            Next

            ' One undo step covers the whole import. It is recorded even when every drawing was
            ' skipped.
            HazopData._undo.AddStep(Translation.TranslateText("Add library drawings"))

            If StatusText <> "" Then
                Me.HazopData._formMain.UpdateStatusText = StatusText
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current record first, then moves the selected drawing one place within
    ''' HazopData.Drawings using the base class RecordUpDown.
    ''' </summary>
    Public Overrides Sub RecordUpDownClick(Up As Boolean)

        If Not SaveSelectedRecord() Then
            Exit Sub
        End If

        RecordUpDown(Me.HazopData.Drawings, Up, True)

    End Sub

    ''' <summary>
    ''' Sets AddMode to True from after the base Add until the end, so the AfterSelect raised for
    ''' the new node passes it to the editor. Finally resets the flag even if an exception is
    ''' thrown.
    ''' </summary>
    Public Overrides Sub Add(Mode As Hazop.NodeItem.NodeType)

        If Not SaveSelectedRecord() Then
            Exit Sub
        End If

        MyBase.Add(Mode)

        Me.AddMode = True

        Try

            Dim Drawing As Data.Drawing = Me.HazopData.Drawings.Unique()
            Me.HazopData.Drawings.Add(Drawing)
            HazopData._undo.AddStep(Translation.TranslateText("Add drawing"))
            ' Clearing the selection and then selecting the new node makes the tree raise
            ' AfterSelect for it, which loads its editor while AddMode is True.
            Me.tvwTree.SelectedNode = Nothing
            Me.tvwTree.SelectedNode = CreateNode(Me.tvwTree, Nothing, Drawing, Drawing.Name, Hazop.NodeItem.NodeType.Drawing, -1, True)

            ' The library's item list is refreshed whenever the project's set of drawings changes;
            ' delete does the same.
            Me.ctlLibrary.UpdateLibraryItems()
        Finally
            Me.AddMode = False

        End Try
    End Sub

    ''' <summary>
    ''' Adds report columns for visible custom fields: drawing fields first, then node fields, keyed
    ''' by prefix plus label. For example, a visible drawing field labelled Rev gets the key
    ''' "drawings.Rev" and the heading Rev. Hidden fields are skipped.
    ''' </summary>
    Public Overrides Sub CreateCustomColumns(ReportDesign As Calbezo.Reporting.Reports.Design)


        Dim CustomFields As List(Of Data.CustomField) = _
              Me.HazopData.Setup.SetupCustomDrawing.GetCustomFields()


        For Each CustomField As Data.CustomField In CustomFields
            If CustomField.Visible Then

                ColumnFactory.AddColumnHeading(ReportDesign, CustomField.Type, "drawings." & CustomField.Label, CustomField.Label)
            End If
        Next

        CustomFields = Me.HazopData.Setup.SetupCustomNode.GetCustomFields()

        For Each CustomField As Data.CustomField In CustomFields
            If CustomField.Visible Then

                ColumnFactory.AddColumnHeading(ReportDesign, CustomField.Type, "nodes." & CustomField.Label, CustomField.Label)
            End If
        Next

    End Sub

    Public Overrides Sub DeleteClick()

        Try
            ' Runs the base delete first. An ApplicationException from it stops the delete before
            ' any data is removed, and the catch shows it as a message. Other exceptions reach the
            ' caller.
            MyBase.DeleteClick()

            Dim NodeItem As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
            Dim Node As Data.Drawing = CType(NodeItem.ObjectData, Data.Drawing)

            ' The drawing is removed from the data and an undo step is recorded before the tree
            ' node is removed.
            Me.HazopData.Drawings.Remove(Node)

            HazopData._undo.AddStep(Translation.TranslateText("Delete drawing"))

            Me.tvwTree.SelectedNode.Remove()
            ' If removing the node leaves no selection, the editor panel is cleared through the
            ' None case.
            If Me.tvwTree.SelectedNode Is Nothing Then
                Me.tvwTree_AfterSelect(Nothing)
            End If

            UpdateEditMenus()

            Me.ctlLibrary.UpdateLibraryItems()
        Catch ex As ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        End Try
    End Sub

#Region "Menu States"

    Public Overrides ReadOnly Property UpdateAddMenuState() As AddMenuState
        Get
            ' Add is always offered, with the translated "&Add Drawing" text.
            Dim MenuState As New AddMenuState(True, False)
            MenuState.AddText = Translation.TranslateText("&Add Drawing")
            Return MenuState
        End Get
    End Property

    ''' <summary>
    ''' Updates controls like menus, shortcut buttons, etc
    ''' </summary>
    Public Overrides ReadOnly Property UpdateMenuState() As MenuState
        Get
            Dim State As New MenuState

            ' Add is always allowed. The other flags are set only when a drawing node is selected,
            ' and Cut stays False even then.
            State.Add = True

            If Me.tvwTree.SelectedNode IsNot Nothing Then

                Dim NodeItem As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)

                If NodeItem.NodeKind = Hazop.NodeItem.NodeType.Drawing Then

                    State.Cut = False
                    State.Copy = True
                    State.Delete = True

                    State.RecordUp = False
                    State.RecordDown = False

                    ' Down is enabled unless the drawing is last, and Up unless it is first. With
                    ' three drawings, index 0 enables only Down, index 2 only Up; a single drawing
                    ' enables neither.
                    If Me.HazopData.Drawings.IndexOf(CType(NodeItem.ObjectData, Data.Drawing)) < Me.HazopData.Drawings.Count - 1 Then
                        State.RecordDown = True
                    End If

                    If Me.HazopData.Drawings.IndexOf(CType(NodeItem.ObjectData, Data.Drawing)) > 0 Then
                        State.RecordUp = True
                    End If

                    ' Spelling is enabled only for drawing nodes. SpellCheckClick depends on this,
                    ' because it takes the first control in the editor panel.
                    State.Spelling = True

                End If

            End If

            Return State
        End Get
    End Property

#End Region

#Region "Clipboard"

    ''' <summary>
    ''' Moves the required data from the project into the clipboard structure based on the users choice of insert, 
    ''' copy or cut.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub PrepareDataForClipboard(CopyMode As Hazop.Clipboard.CopyMode, Clipboard As Hazop.Clipboard)

        ' Expects the selected node to be a drawing node. The format name marks the clipboard as
        ' drawing data, which PasteEnabled checks.
        With Clipboard

            Dim NodeItem As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)

            .DataFormat = Hazop.Clipboard.FormatNameFor(Hazop.Clipboard.DataMode.Drawing)
            Dim Drawing As Data.Drawing = CType(NodeItem.ObjectData, Data.Drawing)
            .Drawings.Add(Drawing)

        End With

    End Sub

    ''' <summary>
    ''' Moves the required data from the clipboard into the project. The data may be inserted from any other 
    ''' section of the project database.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub ExtractDataFromClipboard(Clipboard As Hazop.Clipboard)

        With Clipboard

            ' Each drawing is copied through the Drawing constructor and renamed by MakeUniqueName
            ' if its name clashes. It is then added and selected, so the last pasted drawing ends
            ' up selected.
            For Each Drawing As Data.Drawing In .Drawings

                Dim NewDrawing As New Data.Drawing(Drawing)

                NewDrawing.Name = Me.HazopData.Drawings.MakeUniqueName(NewDrawing.Name)

                Me.HazopData.Drawings.Add(NewDrawing)

                Me.tvwTree.SelectedNode = Nothing
                Me.tvwTree.SelectedNode = CreateNode(Me.tvwTree, Nothing, NewDrawing, NewDrawing.Name, Hazop.NodeItem.NodeType.Drawing, -1, True)
            Next

        End With

    End Sub


    Public Overrides ReadOnly Property PasteEnabled As Boolean
        Get
            ' Paste is allowed only when the clipboard holds drawing data. The getter also sets
            ' the popup Paste item's enabled state to match.
            Dim Enabled As Boolean = Hazop.Clipboard.CurrentDataMode() = Hazop.Clipboard.DataMode.Drawing

            Me.mnuPopPaste.Enabled = Enabled

            Return Enabled

        End Get

    End Property

    ''' <summary>
    ''' On a double-click of a required item the cursor will move to the selection box and focus on the first
    ''' item. The user can then press Enter to insert the item and then drop the cursor to the treeview.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnAddClick(eventArgs As System.EventArgs)

        Me.Add(NodeItem.NodeType.Drawing)

    End Sub

    ''' <summary>
    ''' This occurs when the node is deleted from the node tree, usually by using the right-click menu item or 
    ''' clicking on the delete button.
    ''' </summary>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnDeleteClick(eventArgs As System.EventArgs)
        Me.DeleteClick()
    End Sub

    Public Overrides Sub AddClick()

        Me.Add(Hazop.NodeItem.NodeType.Drawing)

    End Sub

#End Region

    Public Overrides Sub SpellCheckClick()

        ' Forwards the spell check to the first control hosted in the editor panel.
        Dim ctl As ControlBase = CType(Me.splSplit.Panel2.Controls(0), ControlBase)
        ctl.SpellCheckClick()

    End Sub

#Region "Maximise"

    ''' <summary>
    ''' Maximising collapses the tree and library panels, sets the top table row to zero height and
    ''' hides the main form's olbControl. Restoring undoes these changes, with the row going back to
    ''' AutoSize.
    ''' </summary>
    Private Sub ControlStudyRecord_Maximise(sender As Object, e As MaximiseEventArgs)
        Try

            ' Layout is suspended on the main form so that all the panel and row changes are
            ' applied in one pass.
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
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region


    Private Sub lnkHelp_Click(sender As System.Object, e As System.EventArgs)

        Try
            RaiseHelpRequested()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub


    Protected Overrides Sub OnHelpRequested(hevent As System.Windows.Forms.HelpEventArgs)
        Try
            ' Help is shown only outside wizard mode. Handled is set only when help is shown, so
            ' in wizard mode the event is left unhandled.
            If Not Me.WizardMode Then
                Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Drawings.htm")
                hevent.Handled = True

            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
