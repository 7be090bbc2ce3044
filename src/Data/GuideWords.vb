' Keeps the study's guide words as a typed list and guards every change to it. Inserting enforces
' unique names, and when the main form is unlicensed it also enforces a limit of sixteen. Removing
' is refused while any study record still uses the guide word. Both paths keep the
' parameter-to-guide-word links in step once the collection has a parent study; without a parent,
' these checks and updates are skipped. Report export reads rows through three fixed columns plus
' custom fields, and import builds guide words from a name column.
Imports Calbezo.Hazop.Reports
Imports System.Xml.Serialization
Imports System.Drawing.Color
Imports System

Namespace Data
Public Class GuideWords
	Inherits ObjectBaseCollection

	Default Public Property Item(ByVal index As Integer) As GuideWord
		Get
			Item = CType(List(index), GuideWord)
		End Get
		Set(ByVal Value As GuideWord)
			List(index) = Value
		End Set
	End Property

	Public Function Add(ByVal value As GuideWord) As Integer
		Add = List.Add(value)
	End Function

	Public Overloads Function IndexOf(ByVal value As GuideWord) As Integer
		IndexOf = List.IndexOf(value)
	End Function

	Public Sub Insert(ByVal index As Integer, ByVal value As GuideWord)
		List.Insert(index, value)
	End Sub

	Public Sub Remove(ByVal value As GuideWord)
		List.Remove(value)
	End Sub

	''' <summary>
	''' Runs before the item leaves the list, so the exception below aborts the removal. All
	''' blocking study records are gathered first, so the message names every one of them.
	''' </summary>
	Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
		If ParentHazop IsNot Nothing Then
			Dim GuideWord As GuideWord = CType(value, GuideWord)

			' check there is no connections to records
			Dim ErrorMessage As String = ""
			Dim ErrorCount As Integer = 0
			For Each StudyRecord As StudyRecord In ParentHazop.StudyRecords
				If StudyRecord.GuideWordID = GuideWord.ID Then
					ErrorMessage = AppUtilities.AppendSummaryLine(ErrorMessage, Translation.TranslateText("Cannot delete guide word, in use by Study Record") + ": " + StudyRecord.Label(ParentHazop) + ".", ErrorCount)
				End If
			Next
			If ErrorMessage.Trim() <> "" Then Throw New ApplicationException(ErrorMessage)

			' Only reached when nothing blocks the removal; it drops the links this guide word had
			' to parameters.
			ParentHazop.ParameterGuideWords.Delete(ParameterGuideWords.Mode.ByGuideWord, GuideWord.ID)
		End If
		MyBase.OnRemove(index, value)
	End Sub

	Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
		' Count is taken before the new item is added, so an unlicensed study stops at sixteen
		' guide words and the seventeenth insert throws.
		If ParentHazop Is Nothing = False And Count >= 16 Then
			If ParentHazop._formMain.IsLicensed = False Then
				Throw New ApplicationException(Translation.TranslateText("Demonstration limit reached."))
			End If
		End If

		Dim GuideWord As GuideWord = CType(value, GuideWord)
		' Checked for every insert, including copies and imports, so a duplicate name aborts the
		' add before the base handler runs.
		If FindByName(GuideWord.Name) IsNot Nothing Then
			Throw New ApplicationException(Translation.TranslateText("Cannot add guide word") + " " + GuideWord.Name + ". " + Translation.TranslateText("The guide word already exists."))
		End If

		MyBase.OnInsert(index, value)

		' OnInsertCheck is cleared during Copy, so bulk copying does not update the parameter
		' links once per guide word.
		If ParentHazop Is Nothing = False And OnInsertCheck Then
			ParentHazop.ParameterGuideWords.Update(ParameterGuideWords.Mode.ByGuideWord, GuideWord.ID)
		End If
	End Sub

	Public Sub Copy(ByVal Source As GuideWords)
		Dim GuideWord As GuideWord

		Try
			' Restored in Finally, so a failed copy does not leave link updates switched off for
			' later inserts.
			OnInsertCheck = False

			DeleteAll(False)

			For Each GuideWord In Source
				' Each source item is copied into a new GuideWord, so the two collections do not
				' hold the same objects.
				Dim Document As New GuideWord
				Document.Copy(GuideWord)
				Add(Document)
			Next
		Finally
			OnInsertCheck = True
		End Try
	End Sub

	Public Function Unique() As GuideWord
		' Needs ParentHazop, because the custom field setup comes from the parent study.
		Unique = New GuideWord(MakeUniqueName(Translation.TranslateText("New Guide Word")), ParentHazop.Setup.SetupCustomGuideWord)
	End Function

	''' <summary>
	''' Produces three columns in the order that matches the field indexes SetDatabaseValue answers.
	''' </summary>
	Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As System.Collections.Generic.List(Of Column)
		ReportColumns.Clear()
		ReportColumns.Add(New Column("ID", translation.Translate("ID"), ReportColumnType.Guid, True))
		ReportColumns.Add(New Column("Name", translation.Translate("Name"), ReportColumnType.Text, False))
		ReportColumns.Add(New Column("Number", translation.Translate("Number"), ReportColumnType.Int, False))
		Return ReportColumns
	End Function
	Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of Global.Calbezo.Hazop.Import.ApplicationColumn))
		Columns.Add(New Import.ApplicationColumn("Name", Import.Column.ImportColumnType.Text, True))
	End Sub

	Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
		Select Case FieldIndex
			' The GUID is written in braces; the Number column is the 1-based row position, not a
			' stored value.
			Case 0 : Return "{" + Item(RowIndex).ID.ToString + "}"
			Case 1 : Return Item(RowIndex).Name
			Case 2 : Return RowIndex + 1

			Case Else
				' Custom fields start after the fixed columns: with three report columns, field
				' index 3 maps to custom field 1 and index 4 to custom field 2.
				Return Item(RowIndex).GetCustomFieldValue(FieldIndex - ReportColumns.Count + 1, SetupCustomFields.GetCustomFields(), HazopData, IncludeInvisibleFields)
		End Select
	End Function

	Protected Overrides Function ImportColumnValues(ByVal Data As ObjectBaseCustom, ByVal ColumnValues As System.Collections.Generic.List(Of Global.Calbezo.Hazop.Import.ColumnValue), ByRef StatusText As String) As Boolean
		Dim Default_GuideWord As GuideWord = New GuideWord()
		Dim GuideWord As GuideWord = CType(Data, GuideWord)
		For Each ColumnValue As Import.ColumnValue In ColumnValues
			' Column names match case-insensitively and any column other than name is ignored. A
			' null name falls back to the name a new guide word starts with.
			Select Case ColumnValue.ColumnName.ToLower()
				Case "name"
					If ColumnValue.Value IsNot Nothing Then
						GuideWord.Name = ColumnValue.Value.ToString()
					Else
						GuideWord.Name = Default_GuideWord.Name
					End If
			End Select
		Next

		Return True
	End Function
	Protected Overrides Function AddImport(ByVal ColumnValues As System.Collections.Generic.List(Of Global.Calbezo.Hazop.Import.ColumnValue), ByRef StatusText As String) As Boolean
		Dim GuideWord As GuideWord = New GuideWord()
		ImportColumnValues(GuideWord, ColumnValues, StatusText)

		' The name is the only imported value, so a blank one leaves nothing to add and is
		' reported through StatusText instead.
		If String.IsNullOrWhiteSpace(GuideWord.Name) Then
			StatusText = Translation.TranslateText("Cannot import a guide word with a blank name.")
			Return False
		End If

		' Add guide word
		Add(GuideWord)
		' Add runs OnInsert, so a duplicate name or the demonstration limit surfaces as an
		' exception rather than as a False result.
		Return True
	End Function
End Class
End Namespace
