' Defines a drawing record with revision, description and file details, plus the collection that
' holds drawings for ParentHazop. New drawings start at revision 1, dated at construction, with no
' stretching. The copy constructor keeps the new object's ID while taking everything else from the
' source. The collection refuses to remove a drawing any NodeDrawing still links, rejects
' duplicate names and an unlicensed 17th drawing, and places six fixed report columns ahead of
' custom fields. Import reads five named columns into a new drawing and adds it only when its name
' is not blank.
Namespace Data

Public Class Drawing
  Inherits ObjectBaseCustom

  ' Properties
  Public Property Description As String
  Public Property RevisionNumber As Integer
  Public Property RevisionDate As DateTime
  Public Property DrawingFile As String
  Public Property StretchImageToFit As Boolean

  ''' <summary>
  ''' These defaults also act as import fallbacks, because ImportColumnValues reads a new Drawing's
  ''' values whenever a column value is Nothing.
  ''' </summary>
  Public Sub New()
    Me.RevisionDate = Date.Now
    Me.RevisionNumber = 1
    Me.StretchImageToFit = False
  End Sub

  ''' <summary>
  ''' The ID held before Copy is saved and put back afterwards, so the new object never takes
  ''' Source's ID.
  ''' </summary>
  Public Sub New(ByVal Source As Drawing)
    Dim ID As Guid

    ' Create a new Drawing by copying an existing Drawing.
    ' The ID is retained.
    ID = Me.ID
    Me.Copy(Source)
    Me.ID = ID

  End Sub

  Public Sub New(ByVal Name As String, ByVal CustomFields As SetupCustomFields)
    ' Chaining to New() first sets the revision defaults before the name and custom-field defaults
    ' are applied.
    Me.New()
    ' Create a new unique Drawing.  Name cannot be blank.
    Me.Name = Name
    Me.SetDefaultValues(CustomFields.GetCustomFields)
  End Sub

  Public Overloads Sub Copy(ByVal Source As Drawing)

    ' Base fields come from MyBase.Copy, and the lines below add the Drawing-only properties. A
    ' new property must be added here too, or copies will drop it.
    MyBase.Copy(Source)

    ' Overwrite everything with the Source except the ID.
    Me.StretchImageToFit = Source.StretchImageToFit
    Me.RevisionNumber = Source.RevisionNumber
    Me.RevisionDate = Source.RevisionDate
    Me.Description = Source.Description
    Me.DrawingFile = Source.DrawingFile

  End Sub

  Public Overrides Function Label() As String
    Return Me.Name
  End Function

End Class

Public Class Drawings
  Inherits ObjectBaseCollection

  Default Public Overloads Property Item(ByVal Index As Integer) As Drawing
    Get
      Return CType(MyBase.List.Item(Index), Drawing)
    End Get
    Set(ByVal Value As Drawing)
      MyBase.List.Item(Index) = Value
    End Set
  End Property

  Public Overloads Function Add(ByVal Value As Drawing) As Integer
    Return MyBase.List.Add(Value)
  End Function

  Public Overloads Function IndexOf(ByVal Value As Drawing) As Integer
    Return MyBase.List.IndexOf(Value)
  End Function

  Public Overloads Sub Insert(ByVal Index As Integer, ByVal Value As Drawing)
    MyBase.List.Insert(Index, Value)
  End Sub

  Public Overloads Sub Remove(ByVal Value As Drawing)
    MyBase.List.Remove(Value)
  End Sub

  ''' <summary>
  ''' Each NodeDrawing that links this drawing adds a line naming its Node, found through FindByID.
  ''' Any message is thrown before MyBase.OnRemove, so the drawing stays in the list.
  ''' </summary>
  Protected Overrides Sub OnRemove(ByVal Index As Integer, ByVal Value As Object)
    ' Check whether the value being removed is referenced from parent objects.
    Dim Drawing As Drawing, NodeDrawing As NodeDrawing
    Dim Message As String, CountError As Integer

    If Not Me.ParentHazop Is Nothing Then
      Drawing = CType(Value, Drawing)

      Message = ""
      CountError = 0
      For Each NodeDrawing In Me.ParentHazop.NodeDrawings
        If NodeDrawing.DrawingID = Drawing.ID Then
          Message = AppUtilities.AppendSummaryLine(Message, Translation.TranslateText("Cannot delete drawing, in use by Node") & ": " & Me.ParentHazop.Nodes.FindByID(NodeDrawing.NodeID).Name & ".", CountError)
        End If
      Next

      If Message.Trim <> "" Then
        Throw New ApplicationException(Message)
      End If

    End If

    MyBase.OnRemove(Index, Value)

  End Sub

  Protected Overrides Sub OnInsert(ByVal Index As Integer, ByVal Value As Object)

    ' With 16 drawings held and an unlicensed form, the 17th insert throws before the name check.
    If Not Me.ParentHazop Is Nothing And Me.Count >= 16 Then
      If Not Me.ParentHazop._formMain.IsLicensed Then Throw New ApplicationException(Translation.TranslateText("Demonstration limit reached"))
    End If

    Dim Drawing As Drawing = DirectCast(Value, Drawing)
    If Me.FindByName(Drawing.Name) IsNot Nothing Then
      Throw New ApplicationException(Translation.TranslateText("Cannot add drawing") & " " & Drawing.Name & ". " & Translation.TranslateText("The drawing already exists."))
    End If

    MyBase.OnInsert(Index, Value)
  End Sub

  ''' <summary>
  ''' Items go through Add, so insert checks still apply. OnInsertCheck is cleared for the reload
  ''' and restored in Finally whatever happens.
  ''' </summary>
  Public Sub Copy(ByVal Source As Drawings)
    Dim Old As Drawing, New2 As Drawing

    ' Delete all existing entries then add a new entry for each old entry.
    Try
      Me.OnInsertCheck = False
      Me.DeleteAll(False)
      For Each Old In Source
        New2 = New Drawing
        New2.Copy(Old)
        Me.Add(New2)
      Next
    Finally
      Me.OnInsertCheck = True
    End Try

  End Sub

  Public Function Unique() As Drawing

    ' Creates without adding; requires ParentHazop for the setup's custom-field defaults.
    Unique = New Drawing(Me.MakeUniqueName(Translation.TranslateText("New Drawing")), Me.ParentHazop.Setup.SetupCustomDrawing)

  End Function

  Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As System.Collections.Generic.List(Of Calbezo.Hazop.Reports.Column)

    ' Populate the available columns.
    Me.ReportColumns.Clear()
    ' Six fixed columns. SetDatabaseValue cases 0 to 5 follow this exact order, so both must
    ' change together.
    Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
    Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Name", translation.Translate("Name"), Reports.ReportColumnType.Text, False))
    Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Revision Number", translation.Translate("Revision Number"), Reports.ReportColumnType.Int, False))
    Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Revision Date", translation.Translate("Revision Date"), Reports.ReportColumnType.DateTime, False))
    Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Description", translation.Translate("Description"), Reports.ReportColumnType.Memo, False))
    Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Drawing File", translation.Translate("Drawing File"), Reports.ReportColumnType.Text, False))

    Return Me.ReportColumns

  End Function

  Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of Calbezo.Hazop.Import.ApplicationColumn))
    Columns.Add(New Import.ApplicationColumn("Name", Import.Column.ImportColumnType.Text, True))
    Columns.Add(New Import.ApplicationColumn("Revision Number", Import.Column.ImportColumnType.Int))
    Columns.Add(New Import.ApplicationColumn("Revision Date", Import.Column.ImportColumnType.DateTime))
    Columns.Add(New Import.ApplicationColumn("Description", Import.Column.ImportColumnType.Memo))
    Columns.Add(New Import.ApplicationColumn("Drawing File", Import.Column.ImportColumnType.Text))
  End Sub

  Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
    Dim DrawingRow As Drawing

    DrawingRow = Me.Item(RowIndex)

    Select Case FieldIndex
      Case 0 'ID
        Return "{" & DrawingRow.ID.ToString & "}"
      Case 1 'Name
        Return AppUtilities.ToDbValueOrNull(DrawingRow.Name)
      Case 2 'Revision Number
        ' RevisionNumber and RevisionDate are returned as they are, while the text fields pass
        ' through ToDbValueOrNull.
        Return DrawingRow.RevisionNumber
      Case 3 'Revision Date
        Return DrawingRow.RevisionDate
      Case 4 'Description
        Return AppUtilities.ToDbValueOrNull(DrawingRow.Description)
      Case 5 'Drawing File
        Return AppUtilities.ToDbValueOrNull(DrawingRow.DrawingFile)

      Case Else
        ' With six fixed columns, FieldIndex 6 maps to 6 - 6 + 1 = 1.
        Return DrawingRow.GetCustomFieldValue(FieldIndex - Me.ReportColumns.Count + 1, SetupCustomFields.GetCustomFields, HazopData, IncludeInvisibleFields)
    End Select

  End Function

  ''' <summary>
  ''' Matches the five import columns case-insensitively. A Nothing value copies the field from a
  ''' newly constructed Drawing, so a missing revision number becomes 1.
  ''' </summary>
  Protected Overrides Function ImportColumnValues(ByVal Data As Data.ObjectBaseCustom, ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
    Dim UnassignedComponent As New Drawing
    Dim Index As Drawing = Data

    For Each ColumnValue As Import.ColumnValue In ColumnValues
      Select Case ColumnValue.ColumnName.ToLower
        Case "name"
          If ColumnValue.Value IsNot Nothing Then
            Index.Name = ColumnValue.Value.ToString
          Else
            Index.Name = UnassignedComponent.Name
          End If
        Case "revision number"
          If ColumnValue.Value IsNot Nothing Then
            ' CInt follows VB conversion rules: text "2.5" becomes 2 by banker's rounding, and
            ' text that cannot convert throws InvalidCastException out of the import.
            Index.RevisionNumber = CInt(ColumnValue.Value)
          Else
            Index.RevisionNumber = UnassignedComponent.RevisionNumber
          End If
        Case "revision date"
          If ColumnValue.Value IsNot Nothing Then
            Index.RevisionDate = CDate(ColumnValue.Value)
          Else
            ' The fallback date is the time the fallback Drawing was constructed, which is the
            ' moment this import call ran.
            Index.RevisionDate = UnassignedComponent.RevisionDate
          End If
        Case "description"
          If ColumnValue.Value IsNot Nothing Then
            Index.Description = ColumnValue.Value.ToString
          Else
            Index.Description = UnassignedComponent.Description
          End If
        Case "drawing file"
          If ColumnValue.Value IsNot Nothing Then
            Index.DrawingFile = ColumnValue.Value.ToString
          Else
            Index.DrawingFile = UnassignedComponent.DrawingFile
          End If
      End Select
    Next
    Return True
  End Function

  ''' <summary>
  ''' Blank names are refused with StatusText set. Otherwise Add can still throw on a duplicate name
  ''' or the cap.
  ''' </summary>
  Protected Overrides Function AddImport(ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
    Dim NewParam As New Drawing
    ImportColumnValues(NewParam, ColumnValues, StatusText)
    If String.IsNullOrWhiteSpace(NewParam.Name) Then
      StatusText = Translation.TranslateText("Cannot import a drawing with a blank name.")
      Return False
    End If
    Me.Add(NewParam)
    Return True
  End Function

End Class

End Namespace
