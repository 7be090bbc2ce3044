' Holds two collections, deviation details and deviations, that check their contents on insert and
' removal and feed reports and spreadsheet import. An insert is refused when the name already
' exists, or when ParentHazop's main form is unlicensed and the collection has reached its cap. A
' removal throws while any study record still refers to the item, so the base removal never runs.
' Deviations also keep ParentHazop.NodeDeviations in step: links are deleted on removal and
' updated after an insert unless OnInsertCheck is off, as it is during Copy.
Namespace Data

Public Class DeviationDetails
  Inherits ObjectBaseCollection

  Default Public Overloads Property Item(ByVal Index As Integer) As DeviationDetail
    Get
      Return CType(List.Item(Index), DeviationDetail)
    End Get
    Set(ByVal Value As DeviationDetail)
      List.Item(Index) = Value
    End Set
  End Property

  ''' <summary>
  ''' Goes through List, which calls the OnInsert override below before storing the value, so a
  ''' duplicate name or the demonstration cap throws here; on success the new index is returned.
  ''' </summary>
  Public Overloads Function Add(ByVal value As DeviationDetail) As Integer
    Return List.Add(value)
  End Function

  Public Overloads Function IndexOf(ByVal value As DeviationDetail) As Integer
    Return List.IndexOf(value)
  End Function

  Public Overloads Sub Insert(ByVal index As Integer, ByVal value As DeviationDetail)
    List.Insert(index, value)
  End Sub

  Public Overloads Sub Remove(ByVal value As DeviationDetail)
    List.Remove(value)
  End Sub

  ''' <summary>
  ''' Runs before the item leaves the list. Each StudyRecordDeviationDetail that points at this
  ''' detail adds one line naming its study record, and the gathered text is thrown in one
  ''' exception, so MyBase.OnRemove and the removal never happen. For example, two referencing
  ''' records give two lines. No check is made when ParentHazop is Nothing.
  ''' </summary>
  Protected Overrides Sub OnRemove(ByVal Index As Integer, ByVal Value As Object)
    ' Check whether the value being removed is referenced from parent objects.
    Dim DeviationDetail As DeviationDetail, StudyRecordDeviationDetail As StudyRecordDeviationDetail
    Dim Message As String, CountError As Integer

    If Not Me.ParentHazop Is Nothing Then
      DeviationDetail = CType(Value, DeviationDetail)

      Message = ""
      CountError = 0
      For Each StudyRecordDeviationDetail In Me.ParentHazop.StudyRecordDeviationDetails
        If StudyRecordDeviationDetail.DeviationDetailID = DeviationDetail.ID Then
          ' FindByID is used only to turn the link's StudyRecordID into a readable label for the
          ' message.
          Message = AppUtilities.AppendSummaryLine(Message, Translation.TranslateText("Cannot delete Deviation Detail, in use by Study Record") & " " & Me.ParentHazop.StudyRecords.FindByID(StudyRecordDeviationDetail.StudyRecordID).Label(Me.ParentHazop) & ".", CountError)
        End If
      Next

      If Message.Trim <> "" Then
        Throw New ApplicationException(Message)
      End If
    End If

    MyBase.OnRemove(Index, Value)

  End Sub

  Protected Overrides Sub OnInsert(ByVal Index As Integer, ByVal Value As Object)

    ' Cap check: with ParentHazop set and 16 details already held, an unlicensed form makes the
    ' 17th insert throw. This check comes before the name test, so at the cap the limit message
    ' wins even for a duplicate.
    If Not Me.ParentHazop Is Nothing And Me.Count >= 16 Then
      If Not Me.ParentHazop._formMain.IsLicensed Then Throw New ApplicationException(Translation.TranslateText("Demonstration limit reached"))
    End If

    Dim DeviationDetail As DeviationDetail = DirectCast(Value, DeviationDetail)
    ' The search covers only items already stored, because the new value is not yet in the list at
    ' this point.
    If Me.FindByName(DeviationDetail.Name) IsNot Nothing Then
      Throw New ApplicationException(Translation.TranslateText("Cannot add deviation detail") & " " & DeviationDetail.Name & ". " & Translation.TranslateText("The Deviation Detail already exists."))
    End If

    MyBase.OnInsert(Index, Value)
  End Sub

  ''' <summary>
  ''' Each copy goes through Add, so OnInsert's name and cap checks apply to every item. If one
  ''' throws, the collection is left holding only the items added before it.
  ''' </summary>
  Public Sub Copy(ByVal Source As DeviationDetails)
    Dim Old As DeviationDetail, New2 As DeviationDetail

    ' Delete all existing entries then add a new entry for each old entry.
    Me.DeleteAll(False)
    For Each Old In Source
      New2 = New DeviationDetail
      New2.Copy(Old)
      Me.Add(New2)
    Next
  End Sub

  ''' <summary>
  ''' Builds but does not add a detail named from MakeUniqueName on the translated base text, with
  ''' custom-field defaults from ParentHazop's setup, so ParentHazop must be set.
  ''' </summary>
  Public Function Unique() As DeviationDetail

    Unique = New DeviationDetail(Me.MakeUniqueName(Translation.TranslateText("New DeviationDetail")), Me.ParentHazop.Setup.SetupCustomDeviationDetail)

  End Function

  ''' <summary>
  ''' The list is rebuilt on every call. SetDatabaseValue's fixed cases and its custom-field offset
  ''' depend on these two columns and their order.
  ''' </summary>
  Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As System.Collections.Generic.List(Of Calbezo.Hazop.Reports.Column)

    ' Populate the available columns.
    Me.ReportColumns.Clear()
    Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
    Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Name", translation.Translate("Name"), Reports.ReportColumnType.Text, False))

    Return Me.ReportColumns

  End Function

  ''' <summary>
  ''' Returns one report cell. RowIndex picks the item, FieldIndex 0 and 1 are the fixed columns,
  ''' and higher indexes map to custom fields.
  ''' </summary>
  Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
    Dim DeviationDetail As DeviationDetail

    DeviationDetail = Me.Item(RowIndex)

    Select Case FieldIndex
      Case 0 'ID
        ' Guid.ToString gives the hyphenated form, so the cell reads as the GUID in braces.
        Return "{" & DeviationDetail.ID.ToString & "}"
      Case 1 'Name
        Return DeviationDetail.Name

      Case Else
        ' ReportColumns must already hold the two fixed columns, so FieldIndex 2 gives 2 - 2 + 1 =
        ' 1 for the first custom field.
        Return DeviationDetail.GetCustomFieldValue(FieldIndex - Me.ReportColumns.Count + 1, SetupCustomFields.GetCustomFields, HazopData, IncludeInvisibleFields)
    End Select

  End Function

  Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of Calbezo.Hazop.Import.ApplicationColumn))
    Columns.Add(New Import.ApplicationColumn("Name", Import.Column.ImportColumnType.Text, True))
  End Sub

  ''' <summary>
  ''' Copies recognised column values onto Data. Names match case-insensitively through ToLower, and
  ''' other columns are ignored. A Nothing value falls back to the Name of a newly constructed
  ''' DeviationDetail. The result is always True, and StatusText is left as it was.
  ''' </summary>
  Protected Overrides Function ImportColumnValues(ByVal Data As Data.ObjectBaseCustom, ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
    Dim UnassignedComponent As New DeviationDetail
    ' Implicit narrowing: Data must really be a DeviationDetail, or this assignment throws
    ' InvalidCastException.
    Dim Index As DeviationDetail = Data

    For Each ColumnValue As Import.ColumnValue In ColumnValues
      Select Case ColumnValue.ColumnName.ToLower
        Case "name"
          If ColumnValue.Value IsNot Nothing Then
            Index.Name = ColumnValue.Value.ToString
          Else
            Index.Name = UnassignedComponent.Name
          End If
      End Select
    Next
    Return True
  End Function

  ''' <summary>
  ''' A blank or whitespace name sets StatusText and returns False without adding. Otherwise Add
  ''' runs OnInsert, whose duplicate-name or cap exception passes out of this method.
  ''' </summary>
  Protected Overrides Function AddImport(ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
    Dim NewParam As New DeviationDetail
    ImportColumnValues(NewParam, ColumnValues, StatusText)
    If String.IsNullOrWhiteSpace(NewParam.Name) Then
      StatusText = Translation.TranslateText("Cannot import a Deviation Detail with a blank name.")
      Return False
    End If
    Me.Add(NewParam)
    Return True
  End Function
End Class

''' <summary>
''' Follows the DeviationDetails pattern but checks StudyRecord.DeviationID, maintains
''' NodeDeviations, and reports a position-based Number.
''' </summary>
Public Class Deviations
  Inherits ObjectBaseCollection

  Default Public Overloads Property Item(ByVal Index As Integer) As Deviation
    Get
      Return CType(MyBase.List.Item(Index), Deviation)
    End Get
    Set(ByVal Value As Deviation)
      MyBase.List.Item(Index) = Value
    End Set
  End Property

  Public Overloads Function Add(ByVal Value As Deviation) As Integer
    Return MyBase.List.Add(Value)
  End Function

  Public Overloads Function IndexOf(ByVal Value As Deviation) As Integer
    Return MyBase.List.IndexOf(Value)
  End Function

  Public Overloads Sub Insert(ByVal Index As Integer, ByVal Value As Deviation)
    MyBase.List.Insert(Index, Value)
  End Sub

  Public Overloads Sub Remove(ByVal Value As Deviation)
    MyBase.List.Remove(Value)
  End Sub

  ''' <summary>
  ''' NodeDeviations entries are deleted only after the reference check passes. A refused removal
  ''' therefore leaves both the deviation and its links in place.
  ''' </summary>
  Protected Overrides Sub OnRemove(ByVal Index As Integer, ByVal Value As Object)
    ' Delete the NodeDeviation
    Dim Deviation As Deviation
    Dim StudyRecord As StudyRecord
    Dim Message As String, CountError As Integer

    If Not Me.ParentHazop Is Nothing Then
      Deviation = CType(Value, Deviation)

      ' Check whether the value being removed is referenced from parent objects.
      Message = ""
      CountError = 0
      For Each StudyRecord In Me.ParentHazop.StudyRecords
        If StudyRecord.DeviationID = Deviation.ID Then
          Message = AppUtilities.AppendSummaryLine(Message, Translation.TranslateText("Cannot delete Deviation, in use by Study Record") & ": " & StudyRecord.Label(Me.ParentHazop) & ".", CountError)
        End If
      Next

      If Message.Trim <> "" Then
        Throw New ApplicationException(Message)
      End If

      Me.ParentHazop.NodeDeviations.Delete(NodeDeviations.Mode.ByDeviation, Deviation.ID)
    End If

    MyBase.OnRemove(Index, Value)
  End Sub

  Protected Overrides Sub OnInsert(ByVal Index As Integer, ByVal Value As Object)

    ' Deviations cap at 40: with 40 already held and an unlicensed form, the 41st insert throws.
    If Not Me.ParentHazop Is Nothing And Me.Count >= 40 Then
      If Not Me.ParentHazop._formMain.IsLicensed Then Throw New ApplicationException(Translation.TranslateText("Demonstration limit reached"))
    End If

    Dim Deviation As Deviation = DirectCast(Value, Deviation)

    If Me.FindByName(Deviation.Name) IsNot Nothing Then
      Throw New ApplicationException(Translation.TranslateText("Cannot add deviation") & " " & Deviation.Name & ". " & Translation.TranslateText("The deviation already exists."))
    End If

    MyBase.OnInsert(Index, Value)

    ' Insert the NodeDeviation
    If Not Me.ParentHazop Is Nothing And Me.OnInsertCheck Then
      ' Runs only after the name check and MyBase.OnInsert succeed, and is skipped while
      ' OnInsertCheck is False.
      Me.ParentHazop.NodeDeviations.Update(NodeDeviations.Mode.ByDeviation, Deviation.ID)
    End If

  End Sub

  ''' <summary>
  ''' OnInsertCheck is turned off so the re-added deviations skip NodeDeviations.Update. The Finally
  ''' block restores it even when DeleteAll or an Add throws; otherwise later inserts would silently
  ''' skip the update.
  ''' </summary>
  Public Sub Copy(ByVal Source As Deviations)
    Dim Old As Deviation, New2 As Deviation

    Try
      Me.OnInsertCheck = False
      Me.DeleteAll(False)
      For Each Old In Source
        New2 = New Deviation()
        New2.Copy(Old)
        Me.Add(New2)
      Next
    Finally
      Me.OnInsertCheck = True
    End Try

  End Sub

  Public Function Unique() As Deviation

    ' Creates without adding; requires ParentHazop for the setup's custom-field defaults.
    Unique = New Deviation(Me.MakeUniqueName(Translation.TranslateText("New Deviation")), Me.ParentHazop.Setup.SetupCustomDeviation)

  End Function

  ''' <summary>
  ''' Three fixed columns; SetDatabaseValue cases 0 to 2 and its offset assume this order.
  ''' </summary>
  Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As System.Collections.Generic.List(Of Calbezo.Hazop.Reports.Column)

    ' Populate the available columns.
    Me.ReportColumns.Clear()
    Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
    Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Name", translation.Translate("Name"), Reports.ReportColumnType.Text, False))
    Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Number", translation.Translate("Number"), Reports.ReportColumnType.Int, False))

    Return Me.ReportColumns

  End Function

  Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of Calbezo.Hazop.Import.ApplicationColumn))
    Columns.Add(New Import.ApplicationColumn("Name", Import.Column.ImportColumnType.Text, True))
  End Sub

  Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
    Dim DeviationRow As Deviation

    DeviationRow = Me.Item(RowIndex)

    Select Case FieldIndex
      Case 0 'ID
        Return "{" & DeviationRow.ID.ToString & "}"
      Case 1 'Name
        Return AppUtilities.ToDbValueOrNull(DeviationRow.Name)
      Case 2 'Number
        ' Number is the 1-based list position, not stored data. Row 0 reports 1, and reordering or
        ' removing items renumbers later rows.
        Return RowIndex + 1

      Case Else
        ' With three fixed columns, FieldIndex 3 maps to 3 - 3 + 1 = 1.
        Return DeviationRow.GetCustomFieldValue(FieldIndex - Me.ReportColumns.Count + 1, SetupCustomFields.GetCustomFields, HazopData, IncludeInvisibleFields)
    End Select

  End Function

  ''' <summary>
  ''' Same rules as the DeviationDetails import: case-insensitive match on Name only, Nothing falls
  ''' back to a new Deviation's Name, and the result is always True.
  ''' </summary>
  Protected Overrides Function ImportColumnValues(ByVal Data As Data.ObjectBaseCustom, ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
    Dim UnassignedComponent As New Deviation
    Dim Index As Deviation = Data

    For Each ColumnValue As Import.ColumnValue In ColumnValues
      Select Case ColumnValue.ColumnName.ToLower
        Case "name"
          If ColumnValue.Value IsNot Nothing Then
            Index.Name = ColumnValue.Value.ToString
          Else
            Index.Name = UnassignedComponent.Name
          End If
      End Select
    Next
    Return True
  End Function

  ''' <summary>
  ''' Blank names are refused with StatusText set. Add can still throw from OnInsert on a duplicate
  ''' name or the 40-item cap.
  ''' </summary>
  Protected Overrides Function AddImport(ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
    Dim NewParam As New Deviation
    ImportColumnValues(NewParam, ColumnValues, StatusText)
    If String.IsNullOrWhiteSpace(NewParam.Name) Then
      StatusText = Translation.TranslateText("Cannot import a deviation with a blank name.")
      Return False
    End If
    Me.Add(NewParam)
    Return True
  End Function
End Class

End Namespace
