Namespace Data
''' <summary>
''' Links between study nodes and parameters. OnInsert allows at most one entry per node/parameter
''' pair, and the SingleOrDefault lookups in GetSubset rely on that.
''' </summary>
Public Class NodeParameters

	Inherits ObjectBaseCollection

	Default Public Property Item(ByVal index As Integer) As NodeParameter
		Get
			Return Me.List(index)
		End Get
		Set(Value As NodeParameter)
			Me.List(index) = Value
		End Set
	End Property

	Public Function Add(value As NodeParameter) As Integer
		Return MyBase.List.Add(value)
	End Function

	Public Overloads Function IndexOf(value As NodeParameter) As Integer
		Return MyBase.List.IndexOf(value)
	End Function

	Public Sub Insert(index As Integer, value As NodeParameter)
		MyBase.List.Insert(index, value)
	End Sub

	Public Sub Remove(value As NodeParameter)
		MyBase.List.Remove(value)
	End Sub

	Protected Overrides Sub OnRemove(index As Integer, value As Object)

		If Not ParentHazop Is Nothing Then

			Dim MessageText As String = ""

			If MessageText.Trim <> "" Then
				Throw New System.ApplicationException(MessageText)
			End If

		End If

		MyBase.OnRemove(index, value)

	End Sub

	Protected Overrides Sub OnInsert(index As Integer, value As Object)

		Dim CurrentNodeParameter As NodeParameter = value
		' Throwing before the base call aborts the insert, so a second link for the same pair
		' never enters the list.
		If FindByID(CurrentNodeParameter.NodeID, CurrentNodeParameter.ParameterID) IsNot Nothing Then
			Throw New System.ApplicationException("Node/parameter combination already exists in the Node Parameters collection")
		End If


		MyBase.OnInsert(index, value)

	End Sub

	Public Sub Copy(Source As NodeParameters)

		' Every copied link goes through OnInsert, so a pair that appears twice in Source stops
		' the copy part-way with an ApplicationException.
		Me.DeleteAll(False)
		For Each CurrentNodeParameter As NodeParameter In Source

			Dim NewNodeParameter As New NodeParameter
			NewNodeParameter.Copy(CurrentNodeParameter)
			Me.Add(NewNodeParameter)

		Next

	End Sub

	Public Overloads Function FindByID(NodeID As Guid, ParameterID As Guid) As NodeParameter

		For Each CurrentNodeParameter As NodeParameter In Me
			If CurrentNodeParameter.ParameterID = ParameterID And CurrentNodeParameter.NodeID = NodeID Then
				Return CurrentNodeParameter
			End If
		Next

		Return Nothing

	End Function

	Public Enum Mode
		ByParameter
		ByNode
	End Enum

	Public Sub Delete(DeleteMode As Mode, ID As Guid)

		' Walks backwards because RemoveAt shifts later items down; a forward loop would skip the
		' item after each removal.
		For Index As Integer = Me.Count - 1 To 0 Step -1

			If DeleteMode = Mode.ByNode Then
				If Me(Index).NodeID = ID Then Me.RemoveAt(Index)
			Else
				If Me(Index).ParameterID = ID Then Me.RemoveAt(Index)
			End If

		Next

	End Sub

	''' <summary>
	''' Adds node parameters to the collection. If InsertMode is ByNode, the specified node ID is linked to all parameters.
	''' If InsertMode is ByParameter, the specified parameter ID is linked to all nodes.
	''' </summary>
	''' <param name="InsertMode">Mode by which links between parameters and nodes are added during the processing. (ByNode, ByParameter)</param><param name="ID">Node ID or Parameter ID, to which links are added.</param>
	Public Sub Update(InsertMode As Mode, ID As Guid)

		' If we are adding a node, link the new node to all existing parameters in the system.
		' If we are adding a parameter, link the new parameter with all existing nodes in the system.

		If InsertMode = Mode.ByNode Then

			' Each Add runs the duplicate check. If a link for this ID already exists, the loop
			' throws and the links added before it stay. ParentHazop must be set.
			For Each CurrentParameter As Parameter In ParentHazop.Parameters
				Dim NewNodeParameter As New NodeParameter(ID, CurrentParameter.ID)
				Me.Add(NewNodeParameter)
			Next

		Else

			For Each CurrentNode As Node In ParentHazop.Nodes
				Dim NewNodeParameter As New NodeParameter(CurrentNode.ID, ID)
				Me.Add(NewNodeParameter)
			Next

		End If

	End Sub

	''' <summary>
	''' Selects nodeParameters from the collection, depending on the mode. In Node mode, a list is returned
	''' containing one or zero nodeParameters for each instanced node in the study, for the parameter nominated by nodeParameterID.
	''' In parameter mode, a list is returned
	''' containing one or zero NodeParameters for each instanced parameter in the study, for the node nominated by nodeParameterID.
	''' </summary>
	''' <param name="nodeParameterID"> In node mode - the parameter Id. In parameter mode - the node ID.</param>
	Public Function GetSubset(Mode As Mode, nodeParameterID As Guid) As NodeParameters

		' This filter matches on NodeID and is used only by the ByNode branch; the other branch
		' filters again by ParameterID.
		Dim NodeParameters As List(Of NodeParameter) = Me.Cast(Of NodeParameter).Where(Function(nodeParameter) nodeParameter.NodeID = nodeParameterID).ToList
		' The subset holds the same NodeParameter objects, not copies, so changes made through it
		' show up in this collection.
		Dim subset As New NodeParameters

		If Mode = Mode.ByNode Then

			Dim Parameters = ParentHazop.Parameters.Cast(Of Parameter).ToList

			For Each parameter In Parameters
				' SingleOrDefault throws if two links match, which the pair check in OnInsert
				' prevents. Links whose parameter is not in ParentHazop.Parameters are left out.
				Dim NodeParameter As NodeParameter = NodeParameters.SingleOrDefault(Function(thisNodeParameter) thisNodeParameter.ParameterID = parameter.ID)
				If NodeParameter IsNot Nothing Then subset.Add(NodeParameter)
			Next

		Else

			NodeParameters = Me.Cast(Of NodeParameter).Where(Function(nodeparameter) nodeparameter.ParameterID = nodeParameterID).ToList

			Dim nodes = ParentHazop.Nodes.Cast(Of Node).ToList

			For Each node In nodes
				Dim nodeparameter As NodeParameter = NodeParameters.SingleOrDefault(Function(thisNodeParameter) thisNodeParameter.NodeID = node.ID)
				If nodeparameter IsNot Nothing Then subset.Add(nodeparameter)
			Next

		End If

		Return subset

	End Function

	Public Overrides Function CreateReportDatabaseColumns(translation As Translation) As List(Of Reports.Column)

		ReportColumns.Clear()
		' The order here sets the FieldIndex used by SetDatabaseValue: 0 ID, 1 NodeID, 2
		' ParameterID, 3 Selected.
		ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
		ReportColumns.Add(New Reports.Column("NodeID", translation.Translate("Node"), Reports.ReportColumnType.Guid, True, "Nodes", "ID"))
		ReportColumns.Add(New Reports.Column("ParameterID", translation.Translate("Parameter"), Reports.ReportColumnType.Guid, True, "Parameters", "ID"))
		ReportColumns.Add(New Reports.Column("Selected", translation.Translate("Selected"), Reports.ReportColumnType.Bool, False))

		Return ReportColumns

	End Function

	Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of Import.ApplicationColumn))


	End Sub

	Public Overloads Function SetDatabaseValue(translation As Translation, RowIndex As Integer, FieldIndex As Integer, HazopData As Hazop, SetupCustomFields As SetupCustomFieldsBase, IncludeInvisibleFields As Boolean) As Object

		Select Case FieldIndex
			Case 0
				' IDs are written in braces, 38 characters in all: the 36-character Guid text plus
				' "{" and "}".
				Return "{" + Me(RowIndex).ID.ToString + "}"
			Case 1
				Return "{" + Me(RowIndex).NodeID.ToString + "}"
			Case 2
				Return "{" + Me(RowIndex).ParameterID.ToString + "}"
			Case 3
				Return Me(RowIndex).Selected
		End Select

		' Any FieldIndex other than 0 to 3 gives an empty string.
		Return ""

	End Function

	''' <summary>
	''' Number of links marked as selected; 0 for an empty collection.
	''' </summary>
	Public Function Selected() As Integer

		Dim Count As Integer = 0
		For Each Node As NodeParameter In Me
			If Node.Selected Then
				Count += 1
			End If
		Next
		Return Count

	End Function

End Class


End Namespace
