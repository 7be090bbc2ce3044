' Produces a per-node statistics table for reports, with one NodeSummaryLine for each node in the
' parent Hazop holding its name and its counts of deviations, deviation details, causes,
' consequences, safeguards and actions. The lines are not kept up to date as the study changes.
' GetRowLimit rebuilds them through ReloadLines, so the report gets fresh counts each time it asks
' for its row count. SetDatabaseValue then reads the rebuilt lines by row and field index, in the
' column order that CreateReportDatabaseColumns sets up.
Imports Calbezo.Hazop.Import

Namespace Data
Public Class NodeSummary

	Inherits ObjectBaseCollection

	Private Delegate Sub UpdateNumbersDelegate(nodeList As Nodes, ByRef index As Integer)

	Default Public Property Item(ByVal index As Integer) As NodeSummaryLine
		Get
			Return Me.List(index)
		End Get
		Set(Value As NodeSummaryLine)
			Me.List(index) = Value
		End Set
	End Property

	Public Function Add(value As NodeSummaryLine) As Integer
		Return MyBase.List.Add(value)
	End Function

	Public Overloads Function IndexOf(value As NodeSummaryLine) As Integer
		Return MyBase.List.IndexOf(value)
	End Function

	Protected Overrides Sub OnInsert(index As Integer, value As Object)


	End Sub

	Public Sub Insert(index As Integer, value As NodeSummaryLine)
		MyBase.List.Insert(index, value)
	End Sub

	Public Sub Remove(value As NodeSummaryLine)
		MyBase.List.Remove(value)
	End Sub

	''' <summary>
	''' The order of these columns fixes the field indexes used by SetDatabaseValue, so a column
	''' added here needs a matching case there.
	''' </summary>
	Public Overrides Function CreateReportDatabaseColumns(translation As Translation) As List(Of Reports.Column)

		ReportColumns.Clear()
		ReportColumns.Add(New Reports.Column("Index", translation.Translate("Index"), Reports.ReportColumnType.Int, True))
		ReportColumns.Add(New Reports.Column("Node Name", translation.Translate("Node Name"), Reports.ReportColumnType.Text, False))
		ReportColumns.Add(New Reports.Column("Number of Deviations", translation.Translate("Number of Deviations"), Reports.ReportColumnType.Int, False))
		ReportColumns.Add(New Reports.Column("Number of Deviation Details", translation.Translate("Number of Deviation Details"), Reports.ReportColumnType.Int, False))
		ReportColumns.Add(New Reports.Column("Number of Causes", translation.Translate("Number of Causes"), Reports.ReportColumnType.Int, False))
		ReportColumns.Add(New Reports.Column("Number of Consequences", translation.Translate("Number of Consequences"), Reports.ReportColumnType.Int, False))
		ReportColumns.Add(New Reports.Column("Number of Safeguards", translation.Translate("Number of Safeguards"), Reports.ReportColumnType.Int, False))
		ReportColumns.Add(New Reports.Column("Number of Actions", translation.Translate("Number of Actions"), Reports.ReportColumnType.Int, False))

		Return ReportColumns

	End Function

	Public Overloads Function SetDatabaseValue(translation As Translation, RowIndex As Integer, FieldIndex As Integer, HazopData As Hazop, SetupCustomFields As SetupCustomFieldsBase, IncludeInvisibleFields As Boolean) As Object

		Select Case FieldIndex
			Case 0
				' The Index column is the row's position in the rebuilt list, starting at 0, not a
				' stored value.
				Return RowIndex
			Case 1
				Return AppUtilities.ToDbValueOrNull(Me(RowIndex).NodeName)
			Case 2
				Return Me(RowIndex).DeviationCount
			Case 3
				Return Me(RowIndex).DeviationDetailCount
			Case 4
				Return Me(RowIndex).CauseCount
			Case 5
				Return Me(RowIndex).ConsequenceCount
			Case 6
				Return Me(RowIndex).SafeguardCount
			Case 7
				Return Me(RowIndex).ActionCount

		End Select

	End Function

	Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of Import.ApplicationColumn))


	End Sub

	''' <summary>
	''' Returns the last valid row index, not the count: with three nodes this yields 2, and with no
	''' nodes it yields -1.
	''' </summary>
	Friend Overrides Function GetRowLimit(translation As Translation) As Integer
		ReloadLines()
		Return Me.Count - 1
	End Function

	''' <summary>
	''' Clearing first means each call starts from scratch, and the lines follow the order of the
	''' Hazop's Nodes collection.
	''' </summary>
	Friend Sub ReloadLines()

		Dim CurrentHazop As Hazop = ParentHazop

		Me.Clear()

		For Each Node As Node In CurrentHazop.Nodes

			Me.Add(New NodeSummaryLine(ParentHazop, Node.ID))

		Next

	End Sub

End Class
End Namespace
