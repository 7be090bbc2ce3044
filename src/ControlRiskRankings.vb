' Lists the project's risk rankings in a tree, where each ranking node has one child node for its
' matrix, and hosts an editor for the selected node in the right-hand split panel. Before a
' selection changes, BeforeSelect saves the hosted editor and cancels the change if that save
' fails. AfterSelect then loads the editor that fits the new node and refreshes the menus. Add and
' delete change the HazopData collections, record an undo step and rebuild the affected tree
' nodes. LoadData hands the data and tree to the base class, and the other members read HazopData
' after that.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting

Public Class ControlRiskRankings
    Inherits ControlTreeviewBase

#Region "Constructors"

    ''' <summary>
    ''' Both add links share one click handler, which picks the kind of ranking by comparing the
    ''' sender.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Set the language
        Service.SetControlsLanguage(Me.Controls, True)

        ' ********************************
        ' * Add handlers
        ' ********************************

        AddHandler lnkAddPreDefinedRiskRanking.Click, AddressOf lnkAdd_Click
        AddHandler lnkAddEmptyRiskRanking.Click, AddressOf lnkAdd_Click

        AddHandler lnkDelete.Click, AddressOf lnkDelete_Click

        AddHandler tvwTree.AfterSelect, AddressOf tvwTree_AfterSelect
        ' BeforeSelect saves the current editor so that invalid data can block leaving the node.
        AddHandler tvwTree.BeforeSelect, AddressOf tvwTree_BeforeSelect

        AddHandler lnkHelp.Click, AddressOf lnkHelp_Click

        Me.splSplit.SplitterWidth = CInt(AppUtilities.DefaultIndex)

    End Sub

#End Region

#Region "Public methods"

    ''' <summary>
    ''' Rebuilds the whole tree from HazopData.RiskRankings and restores the saved splitter layout.
    ''' </summary>
    Public Overloads Sub LoadData(ByVal HazopData As Data.Hazop)

        ' Set the splitter state
        AppUtilities.ApplySplitterState(splSplit, AppUserSettings.InstanceSettings.RiskRankingState)

        ' Call the base class
        MyBase.Initialise(HazopData, tvwTree)

        ' The hosted editor is cleared before the nodes are rebuilt, so no editor is left showing
        ' a node that no longer exists.
        AppUtilities.ClearSplitPanel2(splSplit)

        tvwTree.Nodes.Clear()

        For Each RiskRanking As Data.RiskRanking In Me.HazopData.RiskRankings
            ' The ranking node and its matrix child are both tagged with the same RiskRanking
            ' object, so either editor receives the ranking itself.
            Dim Node As TreeNode = CreateNode(tvwTree, Nothing, RiskRanking, RiskRanking.Label(), NodeItem.NodeType.RiskRanking, -1, True)

            ' Sub nodes
            CreateNode(tvwTree, Node, RiskRanking, Translation.TranslateText("Risk Ranking Matrix"), NodeItem.NodeType.RiskRankingMatrix, -1, True)

            ' Expanding the node keeps the matrix child visible without an extra click.
            Node.Expand()
        Next

        UpdateMenus()

    End Sub

    ''' <summary>
    ''' Saves whichever child editor is in Panel2 through the base class; BeforeSelect, Add and
    ''' SaveData all call it first.
    ''' </summary>
    Private Function SaveDataPrivate() As Boolean

        Return SaveData(tvwTree, splSplit.Panel2)

    End Function

    ''' <summary>
    ''' Determines whether the data on the screen is valid or if there are missing mandatory field values.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean

        ' Save the child pages
        If SaveDataPrivate() = False Then
            ' A failed child save stops here, before the splitter state is stored or the matrices
            ' are checked.
            Return False
        End If

        ' The splitter layout is kept in instance settings so that LoadData can reapply it next
        ' time.
        Dim ControlState As New ControlState(splSplit.SplitterDistance, splSplit.SplitterDistanceNormal, splSplit.Minimised)
        AppUserSettings.InstanceSettings.RiskRankingState = ControlState

        ' Messages build up across all rankings, so one dialog names every incomplete ranking
        ' rather than only the first.
        Dim sValue As String = ""

        ' Check for empty matrix values
        For Each RiskRanking As RiskRanking In HazopData.RiskRankings
            Dim bComplete As Boolean = True
            Dim RiskRankingMatrixValues As Data.RiskRankingMatrixValues
            ' A ranking counts as incomplete if any matrix value in its subset still has
            ' Guid.Empty as its output, for example one empty cell out of nine.
            RiskRankingMatrixValues = HazopData.RiskRankingMatrixValues.GetSubset(RiskRanking.ID)

            For Each RiskRankingMatrixValue As RiskRankingMatrixValue In RiskRankingMatrixValues
                If RiskRankingMatrixValue.OutputFieldValueID = Guid.Empty Then
                    bComplete = False
                End If
            Next

            If Not bComplete Then
                sValue &= Translation.TranslateText("The risk ranking matrix must be completed for risk ranking") & " " & RiskRanking.Name & "."
            End If
        Next
        ' Study records are tidied only after every matrix passes this check.
        If sValue <> "" Then
            AppUtilities.ShowOwnedMessage(Me, sValue)
            Return False
        End If

        ' Tidy up study records if necessary
        HazopData.StudyRecords.ValidateRiskRankings()

        Return True

    End Function

    ''' <summary>
    ''' An ApplicationException is shown as a plain message and any other exception as the exception
    ''' dialog.
    ''' </summary>
    Private Sub lnkAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If sender Is lnkAddEmptyRiskRanking Then
                Add(NodeItem.NodeType.RiskRankingEmpty)
            ElseIf sender Is lnkAddPreDefinedRiskRanking Then
                Add(NodeItem.NodeType.RiskRankingPredefined)
            End If
        Catch ex As ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Private Sub lnkDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            DeleteClick()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

#End Region

#Region "Protected Methods - Overrides base class"

    ''' <summary>
    ''' Reading this property also disables the popup Paste item as a side effect.
    ''' </summary>
    Public Overrides ReadOnly Property PasteEnabled() As Boolean
        Get
            ' Risk rankings cannot be pasted
            mnuPopPaste.Enabled = False
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Both add entries are always enabled; the first is for pre-defined matrices and the second
    ''' for empty ones.
    ''' </summary>
    Public Overrides ReadOnly Property UpdateAddMenuState() As AddMenuState
        Get
            Dim AddMenuState As New AddMenuState(True, True)
            AddMenuState.AddText = Translation.TranslateText("&Add Pre-Defined Risk Ranking Matrix")
            AddMenuState.Add2Text = Translation.TranslateText("&Add Empty Risk Ranking Matrix")
            Return AddMenuState
        End Get
    End Property

    ''' <summary>
    ''' Add and Add2 stay on for any selection, and with no selection the rest of MenuState is
    ''' returned unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property UpdateMenuState() As MenuState
        Get
            Dim MenuState As New MenuState
            MenuState.Add = True
            MenuState.Add2 = True

            If tvwTree.SelectedNode Is Nothing Then
                Return MenuState
            End If

            Dim NodeItem As NodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)

            ' Menu configuration      Cut          Copy         Del           Ins   Obs   Stk   New
            ' Risk ranking              disable      disable      if edit       n/a   n/a   n/a   n/a
            ' Risk ranking matrix       disable      disable      disable       n/a   n/a   n/a   n/a
            Select Case NodeItem.NodeKind
                Case NodeItem.NodeType.RiskRanking
                    Dim RiskRanking As RiskRanking = CType(NodeItem.ObjectData, RiskRanking)

                    MenuState.Copy = False
                    MenuState.Cut = False
                    ' Only an unlocked ranking node can be deleted; matrix nodes keep the
                    ' MenuState values for Delete, Cut and Copy.
                    MenuState.Delete = Not RiskRanking.Locked

            End Select

            Return MenuState
        End Get
    End Property

    ''' <summary>
    ''' Pushes the menu state to the link labels and raises OnUpdateEditMenus so the host can
    ''' refresh its own menus.
    ''' </summary>
    Private Sub UpdateMenus()
        Dim MenuState As MenuState = Me.UpdateMenuState
        Me.lnkDelete.Enabled = MenuState.Delete

        lnkAddPreDefinedRiskRanking.Enabled = MenuState.Add
        lnkAddEmptyRiskRanking.Enabled = MenuState.Add2
        OnUpdateEditMenus(New EventArgs)
    End Sub

#End Region

#Region "Treeview"

    Private Sub tvwTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Try
            ' Load child pages
            tvwTree_AfterSelect(e.Node)

            UpdateMenus()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling keeps the previous node selected, with its invalid data still in the editor; an
    ''' exception shows a dialog and does not cancel.
    ''' </summary>
    Private Sub tvwTree_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
        Try
            ' Save child pages
            If SaveDataPrivate() = False Then
                e.Cancel = True
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The treeNode argument is not used; the method reads tvwTree.SelectedNode, so DeleteClick can
    ''' pass Nothing.
    ''' </summary>
    Private Sub tvwTree_AfterSelect(ByVal treeNode As TreeNode)
        Try
            ' With nothing selected this default NodeType.None reaches Case Else, which clears the
            ' panel.
            Dim NewNodeItem As New NodeItem(NodeItem.NodeType.None, Nothing)

            If tvwTree.SelectedNode IsNot Nothing Then
                NewNodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)
            End If

            Select Case NewNodeItem.NodeKind
                Case NodeItem.NodeType.RiskRanking
                    ' AddMode is passed on so the ranking editor knows it is showing a ranking
                    ' that was just created.
                    Dim ControlRiskRanking As ControlRiskRanking = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlRiskRanking", Project.OperationModeOptions.Project, False, False), ControlRiskRanking)
                    ControlRiskRanking.AddMode = Me.AddMode
                    ControlRiskRanking.NodeName = Me.tvwTree.SelectedNode.Text
                    ControlRiskRanking.LoadData(Me.HazopData, NewNodeItem.ObjectData)

                Case NodeItem.NodeType.RiskRankingMatrix
                    Dim ControlRiskRankingMatrix As ControlRiskRankingMatrix = CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlRiskRankingMatrix", Project.OperationModeOptions.Project, False, False), ControlRiskRankingMatrix)
                    ControlRiskRankingMatrix.NodeName = Me.tvwTree.SelectedNode.Text
                    ControlRiskRankingMatrix.LoadData(Me.HazopData, NewNodeItem.ObjectData)

                Case Else
                    ' Clean up
                    AppUtilities.ClearSplitPanel2(splSplit)

            End Select

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

#Region "Add/Delete/Change"

    ''' <summary>
    ''' Adds a risk ranking of the given kind
    ''' </summary>
    Public Overrides Sub Add(ByVal Mode As NodeItem.NodeType)

        Try

            ' Add an item.
            '   Save the previous page
            '   Add the new item, and associated data
            '   Make new selection

            If SaveDataPrivate() = False Then
                ' If the current page cannot be saved, nothing is added.
                Exit Sub
            End If

            ' AddMode stays True while the new node is selected below, and the Finally block
            ' resets it even when an early Exit Sub runs.
            Me.AddMode = True

            Try
                Dim RiskRanking As RiskRanking = Nothing

                ' The warning appears only when study records exist, because those records will
                ' later need input and output values for the new matrix.
                If HazopData.StudyRecords.Count > 0 Then
                    If AppUtilities.ConfirmYesNoOwned(Me, Translation.TranslateText("The project contains one or or more study records. After creating the risk ranking matrix you will be prompted to select the input and output values for the existing records.") & vbCrLf & vbCrLf & Translation.TranslateText("Do you wish to proceed?")) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                If Mode = NodeItem.NodeType.RiskRankingEmpty Then
                    ' In the empty branch the ranking from Unique is added to the collection here;
                    ' the pre-defined branch makes no Add call in this method.
                    RiskRanking = HazopData.RiskRankings.Unique()
                    HazopData.RiskRankings.Add(RiskRanking)
                    HazopData._undo.AddStep(Translation.TranslateText("Add risk ranking"))
                ElseIf Mode = NodeItem.NodeType.RiskRankingPredefined Then
                    Using FormSelectPredefinedRiskRanking As New FormSelectPredefinedRiskRanking

                        ' Cancelling the dialog leaves without a ranking or an undo step, and
                        ' AddMode is still reset by the Finally block.
                        If FormSelectPredefinedRiskRanking.ShowDialog = DialogResult.Cancel Then
                            Exit Sub
                        End If

                        RiskRanking = RiskRanking.CreatePredefinedType(FormSelectPredefinedRiskRanking.PredefinedType, HazopData)
                    End Using
                    HazopData._undo.AddStep(Translation.TranslateText("Add pre-defined risk ranking"))
                End If

                ' Clearing the selection first makes the later assignment of the new node a real
                ' selection change, so AfterSelect loads its editor while AddMode is True.
                tvwTree.SelectedNode = Nothing

                Dim Node As TreeNode = CreateNode(tvwTree, Nothing, RiskRanking, RiskRanking.Label(), NodeItem.NodeType.RiskRanking, -1, True)

                ' Sub nodes
                CreateNode(tvwTree, Node, RiskRanking, Translation.TranslateText("Risk Ranking Matrix"), NodeItem.NodeType.RiskRankingMatrix, -1, True)

                Node.Expand()

                ' Select new item
                tvwTree.SelectedNode = Node
            Finally
                Me.AddMode = False
            End Try

        Catch ex As System.ApplicationException
            ' The message refers to pre-defined creation, yet it is shown for any
            ' ApplicationException raised during Add.
            AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("Unable to create the pre-defined risk ranking matrix for the following reason") & ":" & vbCrLf & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected risk ranking
    ''' </summary>
    Public Overrides Sub DeleteClick()

        ' Expects the selected node to be tagged with a RiskRanking; a matrix node would make the
        ' cast fail.
        Try
            ' Remove the risk ranking

            Dim NodeItem As NodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)
            Dim RiskRanking As Data.RiskRanking = CType(NodeItem.ObjectData, Data.RiskRanking)

            HazopData.RiskRankings.Remove(RiskRanking)
            HazopData._undo.AddStep(Translation.TranslateText("Delete risk ranking"))
            tvwTree.SelectedNode.Remove()

            ' If removing the node leaves no selection, AfterSelect is called directly so the
            ' panel is cleared and no editor still shows the deleted ranking.
            If tvwTree.SelectedNode Is Nothing Then
                tvwTree_AfterSelect(Nothing)
            End If

            UpdateMenus()
        Catch ex As System.ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Add maps to pre-defined and Add2 to empty, matching the texts set in UpdateAddMenuState.
    ''' </summary>
    Protected Overrides Sub OnAddClick(ByVal eventArgs As System.EventArgs)

        Add(NodeItem.NodeType.RiskRankingPredefined)

    End Sub

    Protected Overrides Sub OnAdd2Click(ByVal eventArgs As System.EventArgs)

        Add(NodeItem.NodeType.RiskRankingEmpty)

    End Sub

    Protected Overrides Sub OnDeleteClick(ByVal eventArgs As System.EventArgs)

        DeleteClick()

    End Sub

    ''' <summary>
    ''' Uses the same mapping as OnAddClick for calls made through the public API.
    ''' </summary>
    Public Overrides Sub AddClick()

        Add(NodeItem.NodeType.RiskRankingPredefined)

    End Sub

    Public Overrides Sub Add2Click()

        Add(NodeItem.NodeType.RiskRankingEmpty)

    End Sub

#End Region

#Region "Help"

    Private Sub lnkHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            RaiseHelpRequested()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Chooses a help page from the kind of the selected node and falls back to the overview page
    ''' when nothing specific applies.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)

        Try
            If Me.tvwTree.SelectedNode IsNot Nothing Then
                Select Case CType(tvwTree.SelectedNode.Tag, NodeItem).NodeKind
                    Case NodeItem.NodeType.RiskRanking
                        Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Risk_Ranking_Fields.htm")
                    Case NodeItem.NodeType.RiskRankingMatrix
                        Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Risk_Ranking_Matrix.htm")
                    Case Else
                        Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_RiskRankings.htm")
                End Select
            Else
                Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_RiskRankings.htm")
            End If
            ' Marking the event handled stops any further default help handling.
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

#End Region

End Class
