Option Explicit On 

Imports Calbezo.Reporting
Imports ProjectLibrary

Public Class ControlStudy

    Inherits Calbezo.Hazop.ControlTreeviewBase

	Public Sub New()
		MyBase.New()
		InitializeComponent()
        ' Set the language font, size, etc to the os language
        SetControlsLanguage(Controls, True)

		' BeforeSelect can cancel a change of entry when unsaved records are kept. AfterSelect
		' loads the records for the new entry.
		AddHandler tvwTree.AfterSelect, AddressOf tvwTree_AfterSelect
		AddHandler tvwTree.BeforeSelect, AddressOf tvwTree_BeforeSelect
		' Each entry is shaded by its record count as it is created.
		AddHandler NodeCreated, AddressOf Me.ControlStudy_NodeCreated

		AddHandler lnkDelete.Click, AddressOf LinkLabelEx_Click
		AddHandler lnkAutoColumns.Click, AddressOf LinkLabelEx_Click
		AddHandler lnkAutofitRows.Click, AddressOf LinkLabelEx_Click
		AddHandler lnkResetColumnLayout.Click, AddressOf LinkLabelEx_Click
		AddHandler lnkRecordUp.Click, AddressOf LinkLabelEx_Click
		AddHandler lnkRecordDown.Click, AddressOf LinkLabelEx_Click
		AddHandler lnkSpelling.Click, AddressOf LinkLabelEx_Click

		AddHandler ctlStudyTool.StudySelected, AddressOf Me.ctlStudyTool_StudySelected
		AddHandler ctlStudyTool.StudyEditAllSessionsChanged, AddressOf Me.ctlStudyTool_StudyEditAllSessionsChanged
		AddHandler ctlStudyTool.StudyEditOnCellEntry, AddressOf Me.ctlStudyTool_StudyEditOnCellEntry
		AddHandler ctlStudyTool.StudyFontSizeIncrease, AddressOf Me.ctlStudyTool_StudyFontSizeIncrease
		AddHandler ctlStudyTool.VisibleChanged, AddressOf Me.ctlStudyTool_VisibleChanged

		AddHandler ctlFind.Selected, AddressOf Me.ctlFind_Selected

		AddHandler lnkHelp.Click, AddressOf OnHelp_Click

        ' Use the minimising state stored in the global registry
        If AppUserSettings.InstanceSettings.StudyToolExpanded = True Then
            ctlMinimiser.Minimised = False
        Else
            ctlMinimiser.Minimised = True
        End If

		' These tree edit items are hidden, so the tree cannot be edited from this panel.
		mnuPopAdd.Visible = False
		mnuPopAdd2.Visible = False
		mnuPopSepAdd.Visible = False
		mnuPopCopy.Visible = False
		mnuPopCut.Visible = False
		mnuPopDelete.Visible = False
		mnuPopPaste.Visible = False
		mnuPopSepExpand.Visible = False

	End Sub

	Public Overrides Sub LoadData(HazopData As Data.Hazop)

		Dim rootNode As TreeNode

		AppUtilities.ApplySplitterState(splFind, AppUserSettings.InstanceSettings.StudyFindState)
		AppUtilities.ApplySplitterState(splSplit, AppUserSettings.InstanceSettings.StudyState)

		MyBase.Initialise(HazopData, tvwTree)

		lnkAutoColumns.Enabled = False
		lnkAutofitRows.Enabled = False
		lnkDelete.Enabled = False
		lnkRecordDown.Enabled = False
		lnkRecordUp.Enabled = False
		lnkSpelling.Enabled = False

		' The Finally re-enables the study tool even if loading it throws.
		Try
			ctlStudyTool.Enabled = False
			' The study tool starts on the latest session.
			ctlStudyTool.LoadData(HazopData, HazopData.Sessions.LatestSessionID)
			ctlStudyTool.Refresh()
		Finally
			ctlStudyTool.Enabled = True
		End Try

		ctlFind.LoadData(HazopData)
		' Empties the right pane so the next selection creates a new records control for this
		' data.
		AppUtilities.ClearSplitPanel2(splSplit)

		Try
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

			tvwTree.BeginUpdate()

			tvwTree.Nodes.Clear()

			' Objects are added to item controls in the following order:
			'  Nodes
			'  Session
			'   Study Record
			rootNode = CreateNode(tvwTree, Nothing, Nothing, Translation.TranslateText("All Nodes"), NodeItem.NodeType.AllNodes, -1, True)

			' Add nodes to the tree
			For Each node As Calbezo.Hazop.Data.Node In HazopData.Nodes

				' Only top-level nodes are added here. AddNodeTree adds their sub-nodes, so no
				' node is added twice.
				If node.ParentID = Guid.Empty Then
					' Add main nodes
					AddNodeTree(tvwTree, rootNode, HazopData.Nodes, node, True)		' Always add sub-nodes
				End If

			Next

			rootNode.Expand()

		Finally
            ' EndUpdate comes before selection so the selected entry is drawn. Being in the
            ' Finally, the saved selection is restored even if building the tree fails.
            tvwTree.EndUpdate()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Selected the chosen session|node|parameter|etc in a thread safe manner
            With Me.HazopData.Settings
                SelectTreeSettings(.StudySessionID, .StudyNodeID, .StudyParameterID, .StudyGuideWordID, .StudyDeviationID)
            End With

        End Try

        UpdatePane1MenuState()

	End Sub


	Private Sub ShowNodeStudyRecords(tvNode As TreeNode)

		Dim ctlRecords As ControlStudyRecords
		Dim NodeID As Guid, ParameterID As Guid, GuideWordID As Guid, DeviationID As Guid
		Dim SessionID As Guid

		' A new node has been selected
		' Show appropriate study tool and study records control
		Try
			Dim item As NodeItem

			item = CType(tvNode.Tag, NodeItem)

			Select Case item.NodeKind

				Case NodeItem.NodeType.Drawing
					Dim created As Boolean = False
					With CType(AppUtilities.ShowHostedControl(splSplit.Panel2.Controls, "Hazop.ControlDrawingViewer", Nothing, created, False), ControlDrawingViewer)
						.LoadData(Me.HazopData, item.ObjectData)
					End With

				' These entries show study records. Drawing entries host a viewer, and any other
				' entry clears the right pane.
				Case NodeItem.NodeType.Node, NodeItem.NodeType.Parameter, NodeItem.NodeType.ParameterGuideWord, NodeItem.NodeType.Deviation, NodeItem.NodeType.AllNodes

					' Set default record values
					NodeID = Guid.Empty
					ParameterID = Guid.Empty
					GuideWordID = Guid.Empty
					DeviationID = Guid.Empty

					' Get the current session id
					SessionID = Me.ctlStudyTool.SessionID

					' Get the node items related to the selected tree view node
					GetStudyTreeNodeItems(tvNode, NodeID, ParameterID, GuideWordID, DeviationID)

					' Update the study tool control
					Try
						ctlStudyTool.Enabled = False
						ctlStudyTool.SelectCombos(NodeID, ParameterID, GuideWordID, DeviationID)
					Finally
						ctlStudyTool.Enabled = True
					End Try

					' Add the study record control if it doesn't already exist
					ctlRecords = GetStudyRecordsControl()

					' Update/load the study record control
                    ctlRecords.NodeName = tvNode.Text
                    ctlRecords.LoadData(Me.HazopData, SessionID, NodeID, ParameterID, GuideWordID, DeviationID, False, Me.HazopData.Setup.SetupDeviations.UseParameterGuideWords, Data.StudyRecords.SubsetMode.Normal, Nothing)

				Case Else
					' Remove drawing viewer if necessary
					AppUtilities.ClearSplitPanel2(splSplit)

			End Select

		Catch ex As System.Exception
			AppUtilities.ShowExceptionDialog(ex)

		End Try

	End Sub

	''' <summary>
	''' True when no records control is shown. Otherwise it returns the result of saving the records
	''' pane, and False means the user chose to stay.
	''' </summary>
	Private Function CheckCurrentNodeSaved() As Boolean

		Return (Not (StudyRecordsVisible) OrElse SaveData(tvwTree, splSplit.Panel2))

	End Function

	''' <summary>
	''' The splitter layout is stored only when the records were saved. A False return tells the
	''' caller to abort.
	''' </summary>
	Public Overrides Function SaveData() As Boolean

		If CheckCurrentNodeSaved Then

			AppUserSettings.InstanceSettings.StudyFindState = New ControlState(splFind.SplitterDistance, splFind.SplitterDistanceNormal, splFind.Minimised)

			AppUserSettings.InstanceSettings.StudyState = New ControlState(splSplit.SplitterDistance, splSplit.SplitterDistanceNormal, splSplit.Minimised)

			Return True

		End If

		' The user trying to eacape from a modified node and answered yes to cancel
		Return False

	End Function

    Private Sub tvwTree_AfterSelect(sender As Object, e As TreeViewEventArgs)

        ' The selected node has changed from the treeview control or a then call 
        ' from this app to select a node from the drawing viewer
        Try
            ShowNodeStudyRecords(e.Node)
            UpdatePane1MenuState()

        Catch ex As System.Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Private Sub tvwTree_BeforeSelect(sender As Object, e As TreeViewCancelEventArgs)

        Try
            ' Ask the user to save entries and return true if the user cancels
            ' Don't want to go to another node in the main control window
            If Not CheckCurrentNodeSaved() Then
                ' Cancelling keeps the current entry selected, so unsaved edits are not lost.
                e.Cancel = True
            End If

        Catch ex As System.Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub


	''' <summary>
	''' One handler serves all grid links, and the sender picks the command.
	''' </summary>
	Private Sub LinkLabelEx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

		Try
			With CType(splSplit.Panel2.Controls(0), ControlStudyRecords)
				If sender Is lnkDelete Then
					.Command(ControlStudyGrid.CommandType.Delete)
				ElseIf sender Is lnkAutoColumns Then
					.Command(ControlStudyGrid.CommandType.AutofitColumns)
				ElseIf sender Is lnkAutofitRows Then
					.Command(ControlStudyGrid.CommandType.AutofitRows)
				ElseIf sender Is lnkResetColumnLayout Then
					.Command(ControlStudyGrid.CommandType.ResetColumnLayout)
				ElseIf sender Is lnkRecordDown Then
					.Command(ControlStudyGrid.CommandType.Down)
				ElseIf sender Is lnkRecordUp Then
					.Command(ControlStudyGrid.CommandType.Up)
				ElseIf sender Is lnkSpelling Then
					.Command(ControlStudyGrid.CommandType.Spelling)
				End If
			End With
		Catch ex As System.Exception
			AppUtilities.ShowExceptionDialog(ex)
		End Try

	End Sub

	''' <summary>
	''' Adding or removing records changes the counts that decide how tree entries are shaded. When
	''' records were added to all nodes, the whole tree is reshaded from the root. Otherwise only
	''' the selected entry's ancestors and descendants are reshaded.
	''' </summary>
	Private Sub ctlStudyRecords_StudyUpdated(sender As Object, e As StudyUpdatedEventArgs)

		' The currently selected node in the tree view control have been updated.
		' This affects the record count for that node

		' Update the study records when deviations added to more than one node
		Try
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

			' Refresh the ok, cancel display
			UpdatePane1MenuState()

			tvwTree.BeginUpdate()

			If e.AllNodes Then
				' Deviation most probably added to all nodes
				TraverseNode(ControlTreeviewBase.TraverseDirection.Down, tvwTree.Nodes(0), AddressOf UpdateNodeStudyRecords, Nothing)
			Else
				' Traverse up the tree from the selected node
				TraverseNode(ControlTreeviewBase.TraverseDirection.Up, tvwTree.SelectedNode, AddressOf UpdateNodeStudyRecords, Nothing)

				' Traverse down the tree from the selected node
				TraverseNode(ControlTreeviewBase.TraverseDirection.Down, tvwTree.SelectedNode, AddressOf UpdateNodeStudyRecords, Nothing)
			End If

		Catch ex As InvalidOperationException

			' Ignore invalid operation exceptions
		Catch ex As System.Exception
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			AppUtilities.ShowExceptionDialog(ex)
		Finally
            tvwTree.EndUpdate()
		End Try

	End Sub

	Private Sub ctlStudyRecords_Maximise(sender As Object, e As MaximiseEventArgs)

		Try
			' Layout is suspended so the many visibility changes are applied in one pass by
			' ResumeLayout(True).
			HazopData._formMain.SuspendLayout()

			If e.Maximised Then
				' Hide minimised tool control
				ctlMinimiser.Visible = False

				' Collapse the outer panel containing the tree and minimised ctltool windows
				splSplit.Panel1Collapsed = True
				' An absolute height of 0 hides the header row. Restoring it to AutoSize matches
				' the designer's default RowStyle.
				TableLayoutPanel1.RowStyles(0).SizeType = SizeType.Absolute
				TableLayoutPanel1.RowStyles(0).Height = 0.0

				' Hide replica menu items
				HazopData._formMain.olbControl.Visible = False

                ' Hide the find record control
                splFind.Panel2Collapsed = True

			Else
				' Reinstate the minimised tool control
				ctlMinimiser.Visible = True

				' Reinstate the outer panel collapsed state
				splSplit.Panel1Collapsed = False
				TableLayoutPanel1.RowStyles(0).SizeType = SizeType.AutoSize

				' Show replica menu items
				HazopData._formMain.olbControl.Visible = True

                ' Show the find record control
                ctlFind.Visible = True
                splFind.Panel2Collapsed = False
			End If

			HazopData._formMain.ResumeLayout(True)

		Catch ex As System.Exception
			AppUtilities.ShowExceptionDialog(ex)
		End Try

	End Sub

	Private Sub ctlStudyRecords_UpdateEditMenus(sender As Object, e As StudyUpdateEditMenusEventArgs)

		Try
			OnUpdateEditMenus(e)

			' Both autofit links are enabled whenever the records control reports its menu state.
			' Up, down and delete follow that state.
			lnkAutoColumns.Enabled = True
			lnkAutofitRows.Enabled = True
			lnkRecordDown.Enabled = e.MenuState.RecordDown
			lnkRecordUp.Enabled = e.MenuState.RecordUp
			lnkDelete.Enabled = e.MenuState.Delete
		Catch ex As System.Exception
			AppUtilities.ShowExceptionDialog(ex)
		End Try

	End Sub

	Private Sub ControlStudy_NodeCreated(sender As Object, e As ControlTreeviewBase.CreateNodeEventArgs)

		' If the node has changed hazops, session ID is obsolete
		Try
			UpdateNodeStudyRecords(e.Node, Nothing)

		Catch ex As System.Exception
			AppUtilities.ShowExceptionDialog(ex)
		End Try

	End Sub

	''' <summary>
	''' TraverseNode callback. It returns True on the tree entry that matches obj, which must be a
	''' StudyRecordSelect. The tree levels it relies on are Node &gt; Parameter &gt; GuideWord, or
	''' Node &gt; Deviation, so parents are read through tvNode.Parent.
	''' </summary>
	Private Function SelectStudyRecordNode(tvNode As TreeNode, obj As Object) As Boolean

		' Select the node relating to the record identified by obj
		Dim recordSelect As StudyRecordSelect
		Dim item As NodeItem
		Dim selected As Boolean

		recordSelect = CType(obj, StudyRecordSelect)

		item = CType(tvNode.Tag, NodeItem)

		selected = False

		Select Case recordSelect.Type

			Case StudyRecordSelect.EventType.Node
				If recordSelect.NodeID = Guid.Empty Then
					If item.NodeKind = NodeItem.NodeType.AllNodes Then
						selected = True
					End If
				Else
					' Returning before the cast keeps non-node entries from failing the cast to
					' Data.Node.
					If item.NodeKind <> NodeItem.NodeType.Node Then Return False
					If recordSelect.NodeID = CType(item.ObjectData, Data.Node).ID Then

						selected = True
					End If
				End If

			Case StudyRecordSelect.EventType.Parameter
				' The kind and ObjectData checks come before the casts below, so an entry of
				' another kind returns False instead of throwing.
				If item.ObjectData Is Nothing Then Return False
				If item.NodeKind <> NodeItem.NodeType.Parameter Then Return False
				Dim nodeID As Guid = CType(CType(tvNode.Parent.Tag, NodeItem).ObjectData, Data.Node).ID
				If (recordSelect.NodeID = nodeID) And (CType(item.ObjectData, Data.Parameter).ID = recordSelect.ParameterID) Then
					selected = True
				End If

			Case StudyRecordSelect.EventType.GuideWord
				If item.ObjectData Is Nothing Then Return False
				If item.NodeKind <> NodeItem.NodeType.ParameterGuideWord Then Return False
				Dim nodeID As Guid = CType(CType(tvNode.Parent.Parent.Tag, NodeItem).ObjectData, Data.Node).ID
				Dim parameterID As Guid = CType(CType(tvNode.Parent.Tag, NodeItem).ObjectData, Data.Parameter).ID
				If (recordSelect.NodeID = nodeID) And (recordSelect.ParameterID = parameterID) And (CType(item.ObjectData, Data.GuideWord).ID = recordSelect.GuideWordID) Then
					selected = True
				End If

			Case StudyRecordSelect.EventType.Deviation
				If item.ObjectData Is Nothing Then Return False
				If item.NodeKind <> NodeItem.NodeType.Deviation Then Return False
				Dim nodeID As Guid = CType(CType(tvNode.Parent.Tag, NodeItem).ObjectData, Data.Node).ID
				If (recordSelect.NodeID = nodeID) And (CType(item.ObjectData, Data.Deviation).ID = recordSelect.DeviationID) Then
					selected = True
				End If

		End Select

		If selected Then
			' Found the correct node
			Try
				' Ignore after select events
				ctlStudyTool.Enabled = False

				' Select the treeview node
				tvwTree.SelectedNode = tvNode
			Finally
                ctlStudyTool.Enabled = True
			End Try

			' Runs after AfterSelect, so GetStudyRecordsControl returns the control just loaded
			' for this entry.
			If recordSelect.StudyRecordID <> Guid.Empty Then

				' Select the study record
				With GetStudyRecordsControl()
					.SelectStudyRecord(recordSelect.StudyRecordID)
				End With
			End If

			Return True

		Else
			Return False

		End If

	End Function


	''' <summary>
	''' TraverseNode callback that shades an entry grey and italic when it has no study records, and
	''' regular otherwise. It always returns False, so it never reports a match.
	''' </summary>
	Private Function UpdateNodeStudyRecords(tvNode As TreeNode, obj As Object) As Boolean

		' Update the node display text with study record count
		' Colour text red if no record exist for the node

		' obj is ignored
        Dim node As Calbezo.Hazop.Data.Node
		Dim item As NodeItem


		' With parameter guide words the tree holds parameter and guide word entries. Otherwise it
		' holds deviation entries, and the three-ID GetCount overload is used.
		If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then

			' Using parameters and guide words
			item = CType(tvNode.Tag, NodeItem)

			Select Case item.NodeKind

				Case NodeItem.NodeType.Node

                    node = CType(item.ObjectData, Data.Node)
                    If HazopData.StudyRecords.GetCount(Guid.Empty, node.ID, Guid.Empty, Guid.Empty) > 0 Then
                        ' Make text black if records exist for this node
                        tvNode.ForeColor = SystemColors.WindowText
                        tvNode.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Regular)
                    Else
                        ' Make text red if no study records exist for this node
                        tvNode.ForeColor = SystemColors.GrayText
                        tvNode.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Italic)
                    End If

				Case NodeItem.NodeType.Parameter

					Dim nodeID As Guid = CType(CType(tvNode.Parent.Tag, NodeItem).ObjectData, Data.Node).ID
                    If HazopData.StudyRecords.GetCount(Guid.Empty, nodeID, CType(item.ObjectData, Data.Parameter).ID, Guid.Empty) > 0 Then
                        ' Make text black if records exist for this node
                        tvNode.ForeColor = SystemColors.WindowText
                        tvNode.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Regular)
                    Else
                        ' Make text red if no study records exist for this node
                        tvNode.ForeColor = SystemColors.GrayText
                        tvNode.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Italic)
                    End If

				Case NodeItem.NodeType.ParameterGuideWord
					Dim nodeID As Guid = CType(CType(tvNode.Parent.Parent.Tag, NodeItem).ObjectData, Data.Node).ID
					Dim parameterID As Guid = CType(CType(tvNode.Parent.Tag, NodeItem).ObjectData, Data.Parameter).ID

                    If HazopData.StudyRecords.GetCount(Guid.Empty, nodeID, parameterID, CType(item.ObjectData, Data.GuideWord).ID) > 0 Then
                        ' Make text black if records exist for this node
                        tvNode.ForeColor = SystemColors.WindowText
                        tvNode.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Regular)
                    Else
                        ' Make text red if no study records exist for this node
                        tvNode.ForeColor = SystemColors.GrayText
                        tvNode.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Italic)
                    End If

			End Select


		Else
			item = CType(tvNode.Tag, NodeItem)

			Select Case item.NodeKind

                Case NodeItem.NodeType.Node
                    node = CType(item.ObjectData, Data.Node)
                    If HazopData.StudyRecords.GetCount(Guid.Empty, node.ID, Guid.Empty) > 0 Then
                        ' Make text black if records exist for this node
                        tvNode.ForeColor = SystemColors.WindowText
                        tvNode.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Regular)
                    Else
                        ' Make text red if no study records exist for this node
                        tvNode.ForeColor = SystemColors.GrayText
                        tvNode.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Italic)
                    End If

				Case NodeItem.NodeType.Deviation
					Dim nodeID As Guid = CType(CType(tvNode.Parent.Tag, NodeItem).ObjectData, Data.Node).ID
                    If HazopData.StudyRecords.GetCount(Guid.Empty, nodeID, CType(item.ObjectData, Data.Deviation).ID) > 0 Then
                        ' Make text black if records exist for this node
                        tvNode.ForeColor = SystemColors.WindowText
                        tvNode.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Regular)
                    Else
                        ' Make text red if no study records exist for this node
                        tvNode.ForeColor = SystemColors.GrayText
                        tvNode.NodeFont = New System.Drawing.Font(tvwTree.Font, FontStyle.Italic)
                    End If

			End Select

		End If

		Return False

	End Function

	Private Sub ctlFind_Selected(ByVal sender As Object, ByVal e As StudyRecordFindEventArgs)
		Try
			SelectStudyRecord(e.ID)

		Catch ex As System.Exception
			AppUtilities.ShowExceptionDialog(ex)
		End Try

	End Sub

	''' <summary>
	''' Selecting a found record sets the study tool's session to the record's session before the
	''' tree is walked. ShowNodeStudyRecords reads ctlStudyTool.SessionID, so the records are loaded
	''' for that session and not for the one shown before. If no record is found, the All Nodes
	''' entry is selected instead.
	''' </summary>
	Private Sub SelectStudyRecord(studyRecordID As Guid)

		Dim record As Calbezo.Hazop.Data.StudyRecord
        record = HazopData.StudyRecords.FindByID(studyRecordID)

		Dim recordSelect As New StudyRecordSelect
		If record IsNot Nothing Then
			ctlStudyTool.SessionID = record.SessionID
			recordSelect.NodeID = record.NodeID
			recordSelect.ParameterID = record.ParameterID
			recordSelect.GuideWordID = record.GuideWordID
			recordSelect.DeviationID = record.DeviationID
			recordSelect.StudyRecordID = studyRecordID
			' A found record is located at guide word level or deviation level, matching the tree
			' layout in use.
			If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
				recordSelect.Type = StudyRecordSelect.EventType.GuideWord
			Else
				recordSelect.Type = StudyRecordSelect.EventType.Deviation
			End If
		Else
			' No study record found. This can be due to all the records being hidded or the 
			' record no longer exists
			recordSelect.SessionID = Guid.Empty
			recordSelect.NodeID = Guid.Empty
			recordSelect.Type = StudyRecordSelect.EventType.Node
		End If

		' Select the tree node and the study record
		TraverseNode(ControlTreeviewBase.TraverseDirection.Down, tvwTree.Nodes(0), AddressOf SelectStudyRecordNode, recordSelect)

	End Sub

	''' <summary>
	''' The most specific non-empty ID sets the level to select. For example, an empty guide word
	''' with a set parameter selects the Parameter entry, and all empty IDs select at Node level.
	''' </summary>
	Private Sub SelectTreeSettings(sessionID As Guid, nodeID As Guid, paramID As Guid, guideword As Guid, deviationID As Guid)
		Dim recordSelect As New StudyRecordSelect

		recordSelect.SessionID = sessionID
		recordSelect.NodeID = nodeID
		If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
			recordSelect.ParameterID = paramID
			recordSelect.GuideWordID = guideword
			If guideword <> Guid.Empty Then
				recordSelect.Type = StudyRecordSelect.EventType.GuideWord
			ElseIf paramID <> Guid.Empty Then
				recordSelect.Type = StudyRecordSelect.EventType.Parameter
			Else
				recordSelect.Type = StudyRecordSelect.EventType.Node
			End If
		Else
			recordSelect.DeviationID = deviationID
			If deviationID <> Guid.Empty Then
				recordSelect.Type = StudyRecordSelect.EventType.Deviation
			Else
				recordSelect.Type = StudyRecordSelect.EventType.Node
			End If
		End If
        TraverseNode(ControlTreeviewBase.TraverseDirection.Down, tvwTree.Nodes(0), AddressOf SelectStudyRecordNode, recordSelect)
	End Sub

	Private Sub ctlStudyTool_StudyEditAllSessionsChanged(ByVal sender As Object, ByVal e As StudyEditAllSessionsEventArgs)

		Try
			' Only update the settings flag if a study record is visible
			If StudyRecordsVisible Then
				GetStudyRecordsControl.EditAllSessions = e.Allowed
			End If

		Catch ex As System.Exception
			AppUtilities.ShowExceptionDialog(ex)
		End Try

	End Sub

	Private Sub ctlStudyTool_StudyEditOnCellEntry(ByVal sender As Object, ByVal e As StudyEditOnCellEntryEventArgs)

		Try
			' Only update the settings flag if a study record is visible
			If StudyRecordsVisible Then
				GetStudyRecordsControl.EditOnCellEntry = e.EditOnCellEntry
			End If

		Catch ex As System.Exception
			AppUtilities.ShowExceptionDialog(ex)
		End Try

	End Sub

	Private Sub ctlStudyTool_StudyFontSizeIncrease(ByVal sender As Object, ByVal e As StudyFontSizeIncreaseEventArgs)

		Try
			' Only update the settings flag if a study record is visible
			If StudyRecordsVisible Then
				GetStudyRecordsControl.IncreaseFontSize(e.FontSizeIncrease)
			End If

		Catch ex As System.Exception
			AppUtilities.ShowExceptionDialog(ex)
		End Try

	End Sub

	''' <summary>
	''' Choosing a session saves first, then reloads records for the current tree entry under the
	''' new session. Any other selection type only moves the tree selection.
	''' </summary>
	Private Sub ctlStudyTool_StudySelected(ByVal sender As Object, ByVal recordSelect As StudyRecordSelect)

		Dim NodeID As Guid = Guid.Empty
		Dim ParameterID As Guid = Guid.Empty
		Dim GuideWordID As Guid = Guid.Empty
		Dim DeviationID As Guid = Guid.Empty
		Dim studySessionID As Guid = recordSelect.SessionID

		Dim ctlRecords As ControlStudyRecords

		Try
			' A new session has been chosen so display its records
			If recordSelect.Type = StudyRecordSelect.EventType.Session Then

				' Check to see if the node can be saved before changdding the selection
                If SaveData() Then
					' With no selected entry the IDs stay Guid.Empty and no records are loaded.
					GetStudyTreeNodeItems(tvwTree.SelectedNode, NodeID, ParameterID, GuideWordID, DeviationID)

                    ' Update the study records
                    If tvwTree.SelectedNode IsNot Nothing Then
                        ctlRecords = GetStudyRecordsControl()
                        ctlRecords.NodeName = tvwTree.SelectedNode.Text
                        ctlRecords.LoadData(Me.HazopData, studySessionID, NodeID, ParameterID, GuideWordID, DeviationID, False, Me.HazopData.Setup.SetupDeviations.UseParameterGuideWords, Data.StudyRecords.SubsetMode.Normal, Nothing)
                    End If
                End If
			Else
				TraverseNode(ControlTreeviewBase.TraverseDirection.Down, tvwTree.Nodes(0), AddressOf SelectStudyRecordNode, recordSelect)
			End If

		Catch ex As System.Exception
			AppUtilities.ShowExceptionDialog(ex)
		End Try

	End Sub

	''' <summary>
	''' Only the IDs for the selected level are assigned. Callers must set all four to Guid.Empty
	''' first, or values from an earlier call remain. A Nothing node or All Nodes leaves every ID
	''' unchanged.
	''' </summary>
	Private Sub GetStudyTreeNodeItems(tvNode As TreeNode, ByRef NodeID As Guid, ByRef ParameterID As Guid, ByRef GuideWordID As Guid, ByRef DeviationID As Guid)

		' Get all the record IDs from the selected tree node
		' If node is all nodes or a study record node then node ID will be non existent

		Dim item As NodeItem


		If tvNode Is Nothing Then Exit Sub

		item = CType(tvNode.Tag, NodeItem)

		Select Case item.NodeKind
			Case NodeItem.NodeType.Node
                NodeID = CType(item.ObjectData, Data.Node).ID

			Case NodeItem.NodeType.Parameter
                ParameterID = CType(item.ObjectData, Data.Parameter).ID
				item = CType(tvNode.Parent.Tag, NodeItem)
                NodeID = CType(item.ObjectData, Data.Node).ID

			Case NodeItem.NodeType.ParameterGuideWord
                GuideWordID = CType(item.ObjectData, Data.GuideWord).ID
				item = CType(tvNode.Parent.Tag, NodeItem)
                ParameterID = CType(item.ObjectData, Data.Parameter).ID
				item = CType(tvNode.Parent.Parent.Tag, NodeItem)
                NodeID = CType(item.ObjectData, Data.Node).ID

			Case NodeItem.NodeType.Deviation
                DeviationID = CType(item.ObjectData, Data.Deviation).ID
				item = CType(tvNode.Parent.Tag, NodeItem)
                NodeID = CType(item.ObjectData, Data.Node).ID

            Case NodeItem.NodeType.AllNodes

		End Select


	End Sub

	''' <summary>
	''' Reuses the records control when it is the first control in the right pane. Otherwise the
	''' pane is cleared, for example of a drawing viewer, and a new records control is created. Its
	''' three handlers are wired only at creation, so each control is subscribed once.
	''' </summary>
	Private Function GetStudyRecordsControl() As ControlStudyRecords

		Dim ctlRecords As ControlStudyRecords

		If Not StudyRecordsVisible() Then

			AppUtilities.ClearSplitPanel2(splSplit)
			' Add a new study record control to the right pane
			ctlRecords = New ControlStudyRecords
			ctlRecords.Dock = DockStyle.Fill

			AddHandler ctlRecords.StudyUpdated, New ControlStudyRecords.StudyUpdatedEventHandler(AddressOf ctlStudyRecords_StudyUpdated)
			AddHandler ctlRecords.Maximise, AddressOf ctlStudyRecords_Maximise
			AddHandler ctlRecords.UpdateEditMenus, AddressOf ctlStudyRecords_UpdateEditMenus

			splSplit.Panel2.Controls.Add(ctlRecords)
		Else

			' Get the existing control
			ctlRecords = CType(splSplit.Panel2.Controls(0), ControlStudyRecords)

		End If

		Return ctlRecords

	End Function

	''' <summary>
	''' The minimiser state is stored whenever the tool's visibility changes.
	''' </summary>
	Private Sub ctlStudyTool_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)

		' Save the minimising state to the global registry
		If ctlMinimiser.Minimised Then
			AppUserSettings.InstanceSettings.StudyToolExpanded = False
		Else
			AppUserSettings.InstanceSettings.StudyToolExpanded = True
		End If

	End Sub

#Region " Edit Functions "


	Public Overrides Sub DeleteClick()

		Dim ctlRecords As ControlStudyRecords

		If StudyRecordsVisible Then
			ctlRecords = CType(splSplit.Panel2.Controls(0), ControlStudyRecords)
			ctlRecords.DeleteClick()
		End If

	End Sub

	Public Overrides Sub RecordUpDownClick(Up As Boolean)

		Dim ctlRecords As ControlStudyRecords

		If StudyRecordsVisible Then
			ctlRecords = CType(splSplit.Panel2.Controls(0), ControlStudyRecords)
			If Up Then
				ctlRecords.Command(ControlStudyGrid.CommandType.Up)
			Else
				ctlRecords.Command(ControlStudyGrid.CommandType.Down)
			End If
		End If
	End Sub

	Public Overrides Sub Add(Mode As NodeItem.NodeType)

		Dim ctlRecords As ControlStudyRecords
		If StudyRecordsVisible Then
			ctlRecords = CType(splSplit.Panel2.Controls(0), ControlStudyRecords)
			' Mode is ignored, and a study record is always added.
			ctlRecords.Add(NodeItem.NodeType.StudyRecord)
		End If
	End Sub

	Public Overrides ReadOnly Property UpdateMenuState As MenuState

		Get
			Dim ctlRecords As ControlStudyRecords
			If StudyRecordsVisible Then
				ctlRecords = CType(splSplit.Panel2.Controls(0), ControlStudyRecords)
				Return ctlRecords.UpdateMenuState
			End If
            ' When no records control is shown, an empty menu state is returned.
            Return New MenuState
        End Get

	End Property

	Public Overrides ReadOnly Property PasteEnabled As Boolean

		Get
			Dim ctlRecords As ControlStudyRecords
			If StudyRecordsVisible Then
				ctlRecords = CType(splSplit.Panel2.Controls(0), ControlStudyRecords)
				Return ctlRecords.PasteEnabled
			End If
			Return False
		End Get

	End Property

	Public Overrides Sub PrepareDataForClipboard(CopyMode As Clipboard.CopyMode, Clipboard As Clipboard)

		Dim ctlRecords As ControlStudyRecords
		If StudyRecordsVisible Then
			ctlRecords = CType(splSplit.Panel2.Controls(0), ControlStudyRecords)
			ctlRecords.PrepareDataForClipboard(CopyMode, Clipboard)
		End If

	End Sub

	Public Overrides Sub ExtractDataFromClipboard(Clipboard As Clipboard)

		Dim ctlRecords As ControlStudyRecords
		If StudyRecordsVisible Then
			ctlRecords = CType(splSplit.Panel2.Controls(0), ControlStudyRecords)
			ctlRecords.ExtractDataFromClipboard(Clipboard)
		End If

	End Sub

	Private Function StudyRecordsVisible() As Boolean

		' Only the first control in the right pane is checked.
		If splSplit.Panel2.Controls.Count > 0 AndAlso TypeOf splSplit.Panel2.Controls(0) Is ControlStudyRecords Then
			Return True
		End If
		Return False

	End Function


	''' <summary>
	''' Pane 1 is hidden
	''' Just update the hide heading menu items and the edit menu items that are always active
	''' </summary>
	''' <remarks></remarks>
	Private Sub UpdatePane1MenuState()

		Dim state As MenuState

		' The spelling link follows the records control's state, or is disabled when none is
		' shown.
		state = UpdateMenuState
		lnkSpelling.Enabled = state.Spelling

		' Update edit menu
		OnUpdateEditMenus(New EventArgs)
	End Sub

#End Region

	Public Overrides Sub SpellCheckClick()

		Dim ctlBase As ControlBase

		ctlBase = CType(splSplit.Panel2.Controls(0), ControlBase)

		ctlBase.SpellCheckClick()

	End Sub

	Private Sub OnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)

		Try
			RaiseHelpRequested()

		Catch ex As System.Exception
			AppUtilities.ShowExceptionDialog(ex)
		End Try

	End Sub

	''' <summary>
	''' Opens the help form to the help page relating to the Hazop List control
	''' </summary>
	''' <param name="hevent"></param>
	''' <remarks></remarks>
	Protected Overrides Sub OnHelpRequested(hevent As System.Windows.Forms.HelpEventArgs)

		Try

			' An entry of any kind other than None opens the study records page.
			If Me.tvwTree.SelectedNode IsNot Nothing Then
				If CType(Me.tvwTree.SelectedNode.Tag, NodeItem).NodeKind <> NodeItem.NodeType.None Then
					ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Study_Study_Records.htm")
				Else
					ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Study.htm")
				End If
			Else
				ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Study.htm")
			End If

			hevent.Handled = True

		Catch ex As System.Exception

			AppUtilities.ShowExceptionDialog(ex)

		End Try

	End Sub

	''' <summary>
	''' Opens the help form to the help page relating to the Hazop List control
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub tvwTree_HelpRequested(sender As System.Object, e As System.Windows.Forms.HelpEventArgs) Handles tvwTree.HelpRequested

		Try

			ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Study_Tree_Control.htm")
			e.Handled = True

		Catch ex As System.Exception

			AppUtilities.ShowExceptionDialog(ex)

		End Try

	End Sub

End Class
