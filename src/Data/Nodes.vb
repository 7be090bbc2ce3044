' Holds the study's nodes as a flat list that encodes a tree through each node's ParentID, and
' keeps related data in step with it. An insert rejects duplicate names and, past the
' demonstration limit, unlicensed use, then links the new node to the study's parameters and
' deviations. A removal is refused while the node has children or study records; otherwise it
' deletes the node's parameter, deviation and drawing links. After every insert, remove or move,
' UpdateNumbers renumbers the whole tree depth-first from list order, and import and report
' methods map node fields to and from named columns.
Namespace Data
Public Class Nodes
	Inherits ObjectBaseCollection

	Default Public Property Item(ByVal index As Integer) As Node
		Get
			Return Me.List(index)
		End Get
		Set(Value As Node)
			Me.List(index) = Value
		End Set
	End Property

	Public Function Add(value As Node) As Integer
		Return MyBase.List.Add(value)
	End Function

	Public Overloads Function IndexOf(value As Node) As Integer
		Return MyBase.List.IndexOf(value)
	End Function

	Public Sub Insert(index As Integer, value As Node)
		MyBase.List.Insert(index, value)
	End Sub

	Public Sub Remove(value As Node)
		MyBase.List.Remove(value)
	End Sub

	Protected Overrides Sub OnRemove(index As Integer, value As Object)

		' Problems with children and with study records are gathered into one message and thrown
		' before any cascading delete, so a refused removal leaves the node's links intact.
		If Not ParentHazop Is Nothing Then

			Dim ThisNode As Node = value

			Dim MessageText As String = ""
			For Each ThisNodeLoop As Node In Me
				If ThisNodeLoop.ParentID = ThisNode.ID Then
					MessageText = Translation.TranslateText("Node cannot be deleted as it has children." + vbCrLf + vbCrLf)
					Exit For
				End If
			Next

			Dim MessageCount As Integer = 0
			For Each CurrentStudyRecord As StudyRecord In ParentHazop.StudyRecords
				If CurrentStudyRecord.NodeID = ThisNode.ID Then
					' Each referencing study record adds its own line, so the message lists every
					' record that blocks the delete.
					MessageText = AppUtilities.AppendSummaryLine(MessageText, Translation.TranslateText("Cannot delete node, in use by Study Record") + ": " + CurrentStudyRecord.Label(ParentHazop) + ".", MessageCount)
				End If
			Next

			If MessageText.Trim <> "" Then
				Throw New System.ApplicationException(MessageText)
			End If

			' Only reached when no check failed; removes the node's links to parameters,
			' deviations and drawings before the node itself goes.
			ParentHazop.NodeParameters.Delete(NodeParameters.Mode.ByNode, ThisNode.ID)
			ParentHazop.NodeDeviations.Delete(NodeDeviations.Mode.ByNode, ThisNode.ID)
			ParentHazop.NodeDrawings.Delete(NodeDrawings.Mode.ByNode, ThisNode.ID)

		End If

		MyBase.OnRemove(index, value)

	End Sub

	Protected Overrides Sub OnRemoveComplete(index As Integer, value As Object)

		If Not ParentHazop Is Nothing Then
			' Renumbering starts at 1 from the top level, so numbers stay contiguous after the
			' list changes.
			UpdateNumbers(Guid.Empty, 1)
		End If

		MyBase.OnRemoveComplete(index, value)

	End Sub

	Protected Overrides Sub OnInsert(index As Integer, value As Object)

		' Count is taken before the new node is added, so an unlicensed study can hold 16 nodes
		' and the 17th insert throws.
		If Not ParentHazop Is Nothing And Me.Count >= 16 Then
			If Not ParentHazop._formMain.IsLicensed Then Throw New System.ApplicationException(Translation.TranslateText("Demonstration limit reached"))
		End If

		Dim ThisNode As Node = value
		' The duplicate check runs before the base insert, so a name clash throws and the node is
		' never added.
		If FindByName(ThisNode.Name) IsNot Nothing Then
			Throw New System.ApplicationException(Translation.TranslateText("Cannot add node") + " " + ThisNode.Name + ". " + Translation.TranslateText("The node already exists."))
		End If

		MyBase.OnInsert(index, value)

		' Copy clears OnInsertCheck so copied nodes gain no links here; a normal insert links the
		' node through NodeParameters.Update, which adds one entry per study parameter.
		If Not ParentHazop Is Nothing And OnInsertCheck Then
			ParentHazop.NodeParameters.Update(NodeParameters.Mode.ByNode, ThisNode.ID)
			ParentHazop.NodeDeviations.Update(NodeDeviations.Mode.ByNode, ThisNode.ID)
		End If

	End Sub

	Protected Overrides Sub OnInsertComplete(index As Integer, value As Object)

		If Not ParentHazop Is Nothing Then
			UpdateNumbers(Guid.Empty, 1)
		End If

		MyBase.OnInsertComplete(index, value)

	End Sub

	Public Sub Copy(Source As Nodes)

		Try
			' The Finally block restores the flag even if an Add fails partway, so later inserts
			' link their nodes again.
			OnInsertCheck = False
			DeleteAll(False)

			For Each CurrentNode As Node In Source
				Dim NewNode As New Node
				NewNode.Copy(CurrentNode)
				Me.Add(NewNode)
			Next

		Finally
			OnInsertCheck = True
		End Try
	End Sub

	''' <summary>
	''' Returns a new node with a unique default name and the setup's custom node fields; it is not
	''' added to the collection.
	''' </summary>
	Public Function Unique() As Node

		Return New Node(MakeUniqueName(Translation.TranslateText("New Node")), ParentHazop.Setup.SetupCustomNode)

	End Function


	''' <summary>
	''' Selects nodes from the collection depending on the node ID.
	''' </summary>
	Public Function GetSubset(ByVal NodeID As Guid) As Nodes

		' Only direct children match; passing Guid.Empty gives the top-level nodes that
		' UpdateNumbers starts from.
		Dim subset = New Nodes
		For Each node As Node In Me
			If node.ParentID = NodeID Then subset.Add(node)
		Next
		Return subset

	End Function


	Public Overrides Function CreateReportDatabaseColumns(translation As Translation) As List(Of Reports.Column)

		ReportColumns.Clear()
		ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
		ReportColumns.Add(New Reports.Column("ParentID", translation.Translate("Parent"), Reports.ReportColumnType.Guid, True, "Nodes", "ID"))
		ReportColumns.Add(New Reports.Column("Name", translation.Translate("Name"), Reports.ReportColumnType.Text, False))
		ReportColumns.Add(New Reports.Column("Description", translation.Translate("Description"), Reports.ReportColumnType.Memo, False))
		ReportColumns.Add(New Reports.Column("Design Intent", translation.Translate("Design Intent"), Reports.ReportColumnType.Memo, False))
		ReportColumns.Add(New Reports.Column("Number", translation.Translate("Number"), Reports.ReportColumnType.Int, False))
		ReportColumns.Add(New Reports.Column("Drawings", translation.Translate("Drawings"), Reports.ReportColumnType.Memo, False))

		Return ReportColumns

	End Function

	Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of Import.ApplicationColumn))

		Columns.Add(New Import.ApplicationColumn("Name", Import.Column.ImportColumnType.Text, True))
		Columns.Add(New Import.ApplicationColumn("Description", Import.Column.ImportColumnType.Memo))
		Columns.Add(New Import.ApplicationColumn("Design Intent", Import.Column.ImportColumnType.Memo))

	End Sub

	Public Overloads Function SetDatabaseValue(translation As Translation, RowIndex As Integer, FieldIndex As Integer, HazopData As Hazop, SetupCustomFields As SetupCustomFieldsBase, IncludeInvisibleFields As Boolean) As Object

		Select Case FieldIndex
			Case 0
				Return "{" + Me(RowIndex).ID.ToString + "}"
			Case 1
				Return "{" + Me(RowIndex).ParentID.ToString + "}"
			Case 2
				Return AppUtilities.ToDbValueOrNull(Me(RowIndex).Name)
			Case 3
				Return AppUtilities.ToDbValueOrNull(Me(RowIndex).Description)
			Case 4
				Return AppUtilities.ToDbValueOrNull(Me(RowIndex).DesignIntent)
			Case 5
				Return Me(RowIndex).Number
			Case 6
				Return ParentHazop.NodeDrawings.BuildDrawingSummary(translation, Me(RowIndex).ID)
			Case Else
				' Field indexes past the seven fixed columns select custom fields: with seven
				' entries in ReportColumns, field 7 becomes custom field 1. This depends on
				' CreateReportDatabaseColumns having filled ReportColumns first.
				Return Me(RowIndex).GetCustomFieldValue(FieldIndex - ReportColumns.Count + 1, SetupCustomFields.GetCustomFields(), HazopData, IncludeInvisibleFields)
		End Select

	End Function

	Protected Overrides Function ImportColumnValues(data As ObjectBaseCustom, ColumnValues As List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
		Dim defaultValues As New Node
		Dim Node As Node = data

		For Each currentColumnValue As Import.ColumnValue In ColumnValues

			' Column names are matched case-insensitively, a null value resets the field to a new
			' Node's default, and unknown columns are ignored.
			Select Case currentColumnValue.ColumnName.ToLower
				Case "name"
					If currentColumnValue.Value IsNot Nothing Then
						Node.Name = currentColumnValue.Value.ToString
					Else
						Node.Name = defaultValues.Name
					End If

				Case "description"
					If currentColumnValue.Value IsNot Nothing Then
						Node.Description = currentColumnValue.Value.ToString
					Else
						Node.Description = defaultValues.Description
					End If

				Case "design intent"
					If currentColumnValue.Value IsNot Nothing Then
						Node.DesignIntent = currentColumnValue.Value.ToString
					Else
						Node.DesignIntent = defaultValues.DesignIntent
					End If

			End Select

		Next

		Return True

	End Function

	Protected Overrides Function AddImport(ColumnValues As List(Of Calbezo.Hazop.Import.ColumnValue), ByRef StatusText As String) As Boolean
		Dim Data As New Node

		Me.ImportColumnValues(Data, ColumnValues, StatusText)
		' Rows with a blank name are rejected with a status message; Add can still throw for a
		' duplicate name or the demonstration limit.
		If String.IsNullOrWhiteSpace(Data.Name) Then
			StatusText = Translation.TranslateText("Cannot import a node with a blank name.")
			Return False
		End If

		Me.Add(Data)
		Return True

	End Function

	''' <summary>
	''' Set the number property for all the nodes depending on order in list, ensuring children are "parented" under their immediate parents
	''' </summary>
	''' <param name="Index"></param>
	Public Sub UpdateNumbers(ParentID As Guid, ByRef Index As Integer)

		' Numbering is depth-first: each node takes the next number, then its children are
		' numbered before its next sibling. Example: top-level A with child A1, then top-level B,
		' gives A=1, A1=2, B=3. Index is ByRef so the count carries across the recursive calls.
		For Each CurrentNode As Node In Me

			If CurrentNode.ParentID = ParentID Then
				CurrentNode.Number = Index
				Index += 1
				UpdateNumbers(CurrentNode.ID, Index)
			End If

		Next

	End Sub

	Public Overrides Function MoveUp(ByVal Item As Data.ObjectBase) As Integer

		Dim ThisItem As Node = Item
		' Working on InnerList bypasses OnRemove and OnInsert, so moving a node does not trigger
		' the delete checks, the cascading deletes or the duplicate-name check.
		Dim OriginalIndex As Integer = InnerList.IndexOf(ThisItem)
		InnerList.Remove(Item)
		Dim NewIndex As Integer = 0

		' Searches backwards for the previous sibling and takes its place, pushing it one down;
		' with siblings A, B, C, moving C gives A, C, B. If there is no earlier sibling the node
		' goes to index 0.
		For Index As Integer = (OriginalIndex - 1) To 0 Step -1
			If ThisItem.ParentID = Me(Index).ParentID Then
				NewIndex = Index
				Exit For
			End If
		Next

		InnerList.Insert(NewIndex, Item)

		UpdateNumbers(Guid.Empty, 1)

		' The return value is the node's position among its siblings, not its position in the
		' whole list.
		Return GetSubset(ThisItem.ParentID).IndexOf(ThisItem)

	End Function

	Public Overrides Function MoveDown(ByVal Item As Data.ObjectBase) As Integer

		Dim ThisItem As Node = Item
		Dim OriginalIndex As Integer = InnerList.IndexOf(ThisItem)
		InnerList.Remove(Item)
		Dim NewIndex As Integer = Me.Count()

		' Remove shifts later items down one, so the search starts at the gap. The item goes
		' in after the first sibling found, or at the end. Example: siblings A, B, C with A moved
		' give B, A, C.
		For Index As Integer = OriginalIndex To (Me.Count - 1)
			If ThisItem.ParentID = Me(Index).ParentID Then
				NewIndex = Index + 1
				Exit For
			End If
		Next

		InnerList.Insert(NewIndex, Item)

		UpdateNumbers(Guid.Empty, 1)

		Return GetSubset(ThisItem.ParentID).IndexOf(ThisItem)

	End Function

End Class
End Namespace
