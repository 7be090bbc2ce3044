' Holds Value items, each tied to a parent by ParentID, as a typed list with helpers to take a
' subset, copy and join names. CreateReportDatabaseColumns fixes three report columns, and
' SetDatabaseValue answers them by the same index. No import columns are defined.
Namespace Data
Public Class Values
    Inherits ObjectBaseCollection

	Default Public Property Item( ByVal index As Integer ) As Value
		Get
			Return CType(List(index), Value)
		End Get
		Set
			List(index) = value
		End Set
	End Property

	Public Function Add( ByVal value As Value ) As Integer
		Return List.Add(value)
	End Function

	Public Overloads Function IndexOf( ByVal value As Value ) As Integer
		Return List.IndexOf(value)
	End Function

	Public Sub Insert( ByVal index As Integer, ByVal value As Value )
		List.Insert(index, value)
	End Sub

	Public Sub Remove( ByVal value As Value )
		List.Remove(value)
	End Sub

	Protected Overrides Sub OnRemove( ByVal index As Integer, ByVal value As Object )
		If Not ParentHazop Is Nothing Then
			Dim RiskRankingInputValueInUseText As String = ""

			If RiskRankingInputValueInUseText.Trim <> "" Then
				Throw New ApplicationException(RiskRankingInputValueInUseText)
			End If
		End If

		MyBase.OnRemove(index, value)
	End Sub

	Protected Overrides Sub OnInsert( ByVal index As Integer, ByVal value As Object )
		MyBase.OnInsert(index, value)
	End Sub

	''' <summary>
	''' Returns a new collection holding the same Value objects whose ParentID equals the given ID,
	''' in order. An unmatched ID gives an empty collection.
	''' </summary>
	Public Function GetSubset(ByVal ParentID As Guid) As Values
		Dim Result As Values = New Values

		For Each Value As Value In Me
			If Value.ParentID = ParentID Then
				Result.Add(Value)
			End If
		Next

		Return Result
	End Function

	''' <summary>
	''' Rebuilds ReportColumns on every call, so ID, ParentID and Name become FieldIndex 0, 1 and 2
	''' in SetDatabaseValue. ParentID also names the "Risk Ranking Input Fields" table and its ID
	''' column.
	''' </summary>
	Public Overrides Function CreateReportDatabaseColumns(translation As Translation) As List(Of Reports.Column)
		ReportColumns.Clear()

		'Define the database table columns

		ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
		ReportColumns.Add(New Reports.Column("ParentID", translation.Translate("Parent"), Reports.ReportColumnType.Guid, True, "Risk Ranking Input Fields", "ID"))
		ReportColumns.Add(New Reports.Column("Name", translation.Translate("Name"), Reports.ReportColumnType.Text, False))

		Return ReportColumns
	End Function

	Public Overrides Sub CreateImportColumns(Columns As List(Of Import.ApplicationColumn))
	End Sub

	Public Function SetDatabaseValue(translation As Translation, RowIndex As Integer, FieldIndex As Integer, HazopData As Hazop, SetupCustomFields As SetupCustomFieldsBase, IncludeInvisibleFields As Boolean) As Object
		Select Case FieldIndex
			Case 0
				Return "{" + Me(RowIndex).ID.ToString + "}"

			Case 1
				Return "{" + Me(RowIndex).ParentID.ToString + "}"

			Case 2
				Return AppUtilities.ToDbValueOrNull(Me(RowIndex).Name)

			Case Else
				' Any index past the three columns yields an empty string.
				Return ""
		End Select
	End Function

	''' <summary>
	''' Copy the source values to this values
	''' </summary>
	Public Sub Copy(ByVal Source As Values)
		' The collection ends up holding new Value objects filled by Value.Copy, not the source's
		' own items.
		Me.DeleteAll(False)

		For Each SourceValue As Value In Source
			Dim NewValue As Value = New Value
			NewValue.Copy(SourceValue)
			Me.Add(NewValue)
		Next
	End Sub

	''' <summary>
	''' Joins names with commas and no spaces: "Low" and "High" give "Low,High". One item gives its
	''' name alone, and an empty collection gives "".
	''' </summary>
	Friend Function JoinNames() As String
		Dim names As String = ""

		For i As Integer = 0 To Me.Count - 1
			If i < Me.Count - 1 Then
				names = names + Me(i).Name + ","
			Else
				names = names + Me(i).Name
			End If
		Next

		Return names
	End Function
End Class
End Namespace
