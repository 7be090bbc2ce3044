' Keeps the study's list of causes and guards each change made through the list. Insertion is
' refused past sixteen causes on an unlicensed copy, and for a name already present; removal is
' refused while a study record still points at the cause. Report export builds the ID and Name
' columns, and SetDatabaseValue reads values row by row against ReportColumns. Import enters
' through ImportRowValue in the base class, which calls AddImport and ImportColumnValues here. The
' relation and license checks run only when ParentHazop is set, while the duplicate-name check
' runs in every case.
Imports Calbezo.Hazop.Reports
Imports Calbezo.Hazop.Import

Namespace Data

    Public Class Causes
        Inherits ObjectBaseCollection

#Region "Collection Loading"

        ''' <summary>
        ''' Setting through this indexer goes down CollectionBase's OnSet path, not OnInsert, so the
        ''' license limit and duplicate-name check do not run when an item is replaced by index.
        ''' </summary>
        Default Public Overloads Property Item(ByVal index As Integer) As Cause
            Get
                Return DirectCast(List(index), Cause)
            End Get
            Set(ByVal value As Cause)
                List(index) = value
            End Set
        End Property

        Public Overloads Function Add(ByVal value As Cause) As Integer
            Return List.Add(value)
        End Function

        Public Overloads Function IndexOf(ByVal value As Cause) As Integer
            Return List.IndexOf(value)
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal value As Cause)
            List.Insert(index, value)
        End Sub

        Public Sub Remove(ByVal value As Cause)
            List.Remove(value)
        End Sub

#End Region

#Region "Collection Control"

        ''' <summary>
        ''' Runs before CollectionBase removes the item; throwing here cancels the removal and also
        ''' skips the base hook that marks the study modified.
        ''' </summary>
        Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
            If ParentHazop IsNot Nothing Then
                Dim Cause As Cause = value
                Dim Description As String = ""
                Dim ListNumber As Integer = 0
                'check study records with this cause
                For Each StudyRecordCause As StudyRecordCause In ParentHazop.StudyRecordCauses
                    If StudyRecordCause.CauseID = Cause.ID Then
                        Description = AppUtilities.AppendSummaryLine(Description, Translation.TranslateText("Cannot delete cause, in use by Study Record") & ": " & ParentHazop.StudyRecords.FindByID(StudyRecordCause.StudyRecordID).Label(ParentHazop) & ".", ListNumber)
                    End If
                Next
                ' Description stays empty when no link was found, and only then does the removal
                ' go ahead.
                If Description.Trim <> "" Then Throw New ApplicationException(Description)
            End If
            MyBase.OnRemove(index, value)

        End Sub

        Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)

            ' Count is taken before the new item is added, so an unlicensed study accepts sixteen
            ' causes and the seventeenth insert throws.
            If (Not (ParentHazop Is Nothing)) And (Me.Count >= 16) Then
                If Not ParentHazop._formMain.IsLicensed Then
                    Throw New ApplicationException(Translation.TranslateText("Demonstration limit reached"))
                End If
            End If
            Dim Cause As Cause = value
            ' FindByName trims and ignores case, so ' Pump ' is rejected when 'pump' exists; this
            ' check runs even without a ParentHazop.
            If FindByName(Cause.Name) IsNot Nothing Then
                Throw New ApplicationException(Translation.TranslateText("Cannot add cause") & " " & Cause.Name & ". " & Translation.TranslateText("The cause already exists."))
            End If
            ' Reached only after both checks pass; the base hook then marks the study modified.
            MyBase.OnInsert(index, value)

        End Sub

        Public Sub Copy(ByVal Source As Causes)

            ' Clearing with False skips the per-item relation check, so existing causes are
            ' dropped even when study records still use them.
            DeleteAll(False)
            For Each Cause As Cause In Source
                Dim NewCause As Cause = New Cause()
                NewCause.Copy(Cause)
                ' Add goes through OnInsert, so the license limit and duplicate-name check apply
                ' to every copied cause and can throw part way through, leaving only the causes
                ' added so far.
                Add(NewCause)
            Next

        End Sub

#End Region

#Region " Other Public Methods "

        Public Function Unique() As Cause

            ' Needs ParentHazop set. MakeUniqueName appends '.1', '.2' and so on to the translated
            ' base name until no cause has it, and the new cause takes its defaults from the
            ' setup's cause custom fields.
            Return New Cause(MakeUniqueName(Translation.TranslateText("New Cause")), ParentHazop.Setup.SetupCustomCause)

        End Function

#End Region

#Region "Database Report Column Additions"

        Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Reports.Column)

            ' Rebuilds the shared ReportColumns list with only the two fixed columns;
            ' SetDatabaseValue's offset for custom fields depends on what this list holds when it
            ' is called.
            ReportColumns.Clear()
            ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), ReportColumnType.Guid, True))
            ReportColumns.Add(New Reports.Column("Name", translation.Translate("Name"), ReportColumnType.Text, False))
            Return ReportColumns

        End Function

        Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of ApplicationColumn))

            Columns.Add(New ApplicationColumn("Name", Import.Column.ImportColumnType.Text, True))

        End Sub

        Public Function SetDatabaseValue(ByVal translation As Translation, _
        ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, _
        ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object

            ' FieldIndex 0 and 1 map to the fixed ID and Name columns and anything higher is a
            ' custom field. With ReportColumns holding only ID and Name, FieldIndex 2 becomes 2 -
            ' 2 + 1 = 1 and FieldIndex 3 becomes 2.
            Select Case FieldIndex
                Case Is = 0
                    'ID
                    Return "{" & Item(RowIndex).ID.ToString & "}"
                Case Is = 1
                    'Name
                    Return Item(RowIndex).Name
                Case Else
                    Dim NewFieldIndex As Integer = FieldIndex - ReportColumns.Count + 1
                    Return Item(RowIndex).GetCustomFieldValue(NewFieldIndex, SetupCustomFields.GetCustomFields, HazopData, IncludeInvisibleFields)
            End Select

        End Function

        Protected Overrides Function ImportColumnValues(ByVal Data As ObjectBaseCustom, ByVal ColumnValues As List(Of ColumnValue), _
             ByRef StatusText As String) As Boolean

            ' A freshly constructed Cause supplies the default name used when the imported value
            ' is Nothing.
            Dim Cause As New Cause
            Dim CauseImport As Cause = Data
            ' Only the column named 'name', in any case, is read; every other column is ignored,
            ' and the result is True whatever the values were.
            For Each ColumnValue As ColumnValue In ColumnValues
                Dim ColumnName As String = ColumnValue.ColumnName.ToLower
                If ColumnName = "name" Then
                    If ColumnValue.Value IsNot Nothing Then
                        CauseImport.Name = ColumnValue.Value.ToString
                    Else
                        CauseImport.Name = Cause.Name
                    End If
                End If
            Next 'Column

            Return True
        End Function

        Protected Overrides Function AddImport(ByVal ColumnValues As List(Of ColumnValue), ByRef StatusText As String) As Boolean

            ' Builds a new cause from the row, rejects a blank or whitespace name, and adds it.
            ' Add runs OnInsert, whose ApplicationException for a duplicate or the license limit
            ' is caught by ImportRowValue and turned into status text.
            Dim CauseImport As New Cause 'Set Defaults
            ImportColumnValues(CauseImport, ColumnValues, StatusText)
            If String.IsNullOrWhiteSpace(CauseImport.Name) Then
                StatusText = Translation.TranslateText("Cannot import a cause with a blank name.")
                Return False
            End If
            Me.Add(CauseImport)
            Return True

        End Function

#End Region

    End Class

End Namespace
