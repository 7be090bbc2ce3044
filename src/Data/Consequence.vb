' Holds the consequences of a study, each of which is a name plus custom fields. Deleting one is
' refused while any study-record link points at its ID. Adding one is refused for a duplicate
' name, or when the main form reports no licence and sixteen entries already exist. Reporting
' exposes ID and Name through CreateReportDatabaseColumns and SetDatabaseValue, and import creates
' consequences from a Name column via AddImport.
Namespace Data

    Public Class Consequences
        Inherits Data.ObjectBaseCollection

        Default Public Property Item(ByVal index As Integer) As Consequence
            Get
                Return CType(List(index), Consequence)
            End Get
            Set(ByVal value As Consequence)
                List(index) = value
            End Set
        End Property

        Function Add(ByVal value As Consequence) As Integer
            Return (List.Add(value))
        End Function

        Overloads Function IndexOf(ByVal value As Consequence) As Integer
            Return (List.IndexOf(value))
        End Function

        Sub Insert(ByVal index As Integer, ByVal value As Consequence)
            List.Insert(index, value)
        End Sub

        Sub Remove(ByVal value As Consequence)
            List.Remove(value)
        End Sub

        ''' <summary>
        ''' Scans every study-record/consequence link in the study. Each link that uses this
        ''' consequence adds a line naming the owning study record by its Label, and the remove
        ''' throws with all the lines if any were found.
        ''' </summary>
        Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
            If ParentHazop IsNot Nothing Then
                Dim Consequence = CType(value, Consequence)
                Dim Message = ""
                Dim IntCount As Integer = 0

                For Each StudyRecordConsequence As Data.StudyRecordConsequence In ParentHazop.StudyRecordConsequences
                    If StudyRecordConsequence.ConsequenceID = Consequence.ID Then
                        Message = AppUtilities.AppendSummaryLine(Message, Translation.TranslateText("Cannot delete consequence, in use by Study Record") & " " & ParentHazop.StudyRecords.FindByID(StudyRecordConsequence.StudyRecordID).Label(ParentHazop) & ".", IntCount)
                    End If
                Next

                If Message.Trim <> "" Then Throw New System.ApplicationException(Message)
            End If

            MyBase.OnRemove(index, value)
        End Sub

        Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
            ' The limit counts the items already present. With 16 in the list, the next insert
            ' throws when the main form reports no licence, so an unlicensed study holds at most
            ' 16. With no ParentHazop the check is skipped.
            If ParentHazop IsNot Nothing And Count >= 16 Then
                If Not ParentHazop._formMain.IsLicensed Then
                    Throw New System.ApplicationException(Translation.TranslateText("Demonstration limit reached"))
                End If
            End If

            Dim Consequence As Consequence = CType(value, Consequence)

            ' Same duplicate-name rule as for companies; it runs only after the licence check has
            ' passed.
            If FindByName(Consequence.Name) IsNot Nothing Then
                Throw New System.ApplicationException(Translation.TranslateText("Cannot add consequence") & " " & Consequence.Name & ". " & Translation.TranslateText("The consequence already exists."))
            End If

            MyBase.OnInsert(index, value)
        End Sub

        ''' <summary>
        ''' Replaces the contents with copies. Each Add passes through OnInsert, so the 16-item
        ''' limit and the duplicate-name check apply to the copies too.
        ''' </summary>
        Sub Copy(ByVal Source As Consequences)
            DeleteAll(False)
            Dim Consequence As Consequence

            For Each Obj As Data.Consequence In Source
                Consequence = New Consequence()
                Consequence.Copy(Obj)
                Add(Consequence)
            Next
        End Sub

        Function Unique() As Consequence
            Return New Consequence(MakeUniqueName(Translation.TranslateText("New Consequence")), ParentHazop.Setup.SetupCustomConsequence)
        End Function

        ''' <summary>
        ''' Puts ID at 0 and Name at 1; SetDatabaseValue depends on this order.
        ''' </summary>
        Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As System.Collections.Generic.List(Of Calbezo.Hazop.Reports.Column)
            ReportColumns.Clear()
            ReportColumns.Add(New Calbezo.Hazop.Reports.Column("ID", translation.Translate("ID"), Calbezo.Hazop.Reports.ReportColumnType.Guid, True))
            ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Name", translation.Translate("Name"), Calbezo.Hazop.Reports.ReportColumnType.Text, False))
            Return ReportColumns
        End Function

        Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of Calbezo.Hazop.Import.ApplicationColumn))
            Columns.Add(New Calbezo.Hazop.Import.ApplicationColumn("Name", Calbezo.Hazop.Import.Column.ImportColumnType.Text, True))
        End Sub

        Function SetDatabaseValue(ByVal translation As Calbezo.Hazop.Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Data.Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
            Select Case FieldIndex
                Case 0 : Return "{" & Item(RowIndex).ID.ToString & "}"
                Case 1 : Return Item(RowIndex).Name
                ' With the two fixed columns, FieldIndex 2 maps to custom field 2 - 2 + 1 = 1.
                Case Else : Return Item(RowIndex).GetCustomFieldValue(FieldIndex - ReportColumns.Count + 1, SetupCustomFields.GetCustomFields, HazopData, IncludeInvisibleFields)
            End Select
        End Function

        ''' <summary>
        ''' Only the name column is read. A Nothing value restores the name of a fresh Consequence,
        ''' and the function returns True in every case.
        ''' </summary>
        Protected Overrides Function ImportColumnValues(ByVal Data As ObjectBaseCustom, ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
            Dim DefaultConsequence As New Consequence
            Dim Consequence As Consequence = CType(Data, Consequence)

            For Each ColumnValue As Import.ColumnValue In ColumnValues

                Select Case ColumnValue.ColumnName.ToLower
                    Case "name"
                        If ColumnValue.Value IsNot Nothing Then
                            Consequence.Name = ColumnValue.Value.ToString
                        Else
                            Consequence.Name = DefaultConsequence.Name
                        End If
                End Select
            Next

            Return True
        End Function

        ''' <summary>
        ''' A blank name is refused with a status message. A duplicate name or the demonstration
        ''' limit surfaces instead as an exception from Add.
        ''' </summary>
        Protected Overrides Function AddImport(ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
            Dim obj As New Data.Consequence

            ImportColumnValues(obj, ColumnValues, StatusText)

            If String.IsNullOrWhiteSpace(obj.Name) Then
                StatusText = Translation.TranslateText("Cannot import a consequence with a blank name.")
                Return False
            End If

            Add(obj)

            Return True
        End Function

    End Class

    Public Class Consequence
        Inherits Data.ObjectBaseCustom

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal name As String)
            MyBase.New()

            Me.Name = name
        End Sub

        ''' <summary>
        ''' Keeps its own ID across Copy by saving it first and restoring it afterwards.
        ''' </summary>
        Public Sub New(ByVal Source As Consequence)
            Dim lngID As System.Guid = ID
            Copy(Source)
            ID = lngID
        End Sub

        Public Sub New(ByVal Name As String, ByVal CustomFields As SetupCustomFields)
            Me.Name = Name
            SetDefaultValues(CustomFields.GetCustomFields)
        End Sub

        Public Overrides Function Label() As String
            Return Name
        End Function

    End Class

End Namespace
