' Keeps a study's parameters under unique names and ties them to the rest of ParentHazop. An
' insert checks the name and the unlicensed size limit, then adds guide word links and
' node-parameter rows. A removal is refused while any study record uses the parameter; otherwise
' those rows are deleted first. Copy switches the follow-up rows off through OnInsertCheck while
' it refills the list.
Namespace Data
Public Class Parameters

    Inherits ObjectBaseCollection

    Public Sub New()
        MyBase.New()
    End Sub

    Default Public Property Item(ByVal index As Integer) As Parameter
        Get
            Return CType(Me.List(index), Parameter)
        End Get
        Set(ByVal Value As Parameter)
            Me.List(index) = Value
        End Set
    End Property

    Public Overloads Function Add(ByVal value As Parameter) As Integer
        Return (Me.List.Add(value))
    End Function

    Public Overloads Function IndexOf(ByVal value As Parameter) As Integer
        Return (Me.List.IndexOf(value))
    End Function

    Public Overloads Sub Insert(ByVal index As Integer, ByVal value As Parameter)
        Me.List.Insert(index, value)
    End Sub

    Public Overloads Sub Remove(ByVal value As Parameter)
        Me.List.Remove(value)
    End Sub

    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
        If ParentHazop IsNot Nothing Then
            Dim P As Parameter = CType(value, Parameter)
            ' Collects one line per study record using the parameter, so the error names all of
            ' them and not only the first.
            Dim Data As String = ""
            Dim Indent As Integer = 0


            'No study record can use the parameter
            For Each StudyRecord As StudyRecord In ParentHazop.StudyRecords
                If (StudyRecord.ParameterID = P.ID) Then
                    Data = AppUtilities.AppendSummaryLine(Data, Translation.TranslateText("Cannot delete parameter, in use by Study Record") & ": " & StudyRecord.Label(ParentHazop) & ".", Indent)
                End If
            Next

            ' Throwing here leaves the parameter and its rows in place; the cascades below run
            ' only when no record uses it.
            If (Data.Trim <> "") Then Throw New ApplicationException(Data)

            ParentHazop.ParameterGuideWords.Delete(ParameterGuideWords.Mode.ByParameter, P.ID)
            ParentHazop.NodeParameters.Delete(NodeParameters.Mode.ByParameter, P.ID)
        End If
        MyBase.OnRemove(index, value)

    End Sub

    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
        ' With 16 or more parameters present and no license the insert is refused, so an
        ' unlicensed study stops at 16; without ParentHazop there is no limit.
        If Not ParentHazop Is Nothing And Count >= 16 Then
            If Not ParentHazop._formMain.IsLicensed Then
                Throw New ApplicationException(Translation.TranslateText("Demonstration limit reached"))
            End If
        End If

        Dim Pm As Parameter = CType(value, Parameter)
        If Me.FindByName(Pm.Name) IsNot Nothing Then Throw New ApplicationException(Translation.TranslateText("Cannot add parameter") & " " & Pm.Name & ". " & Translation.TranslateText("The parameter already exists."))
        MyBase.OnInsert(index, value)

        ' Rows are added after the base insert and only while OnInsertCheck is True, so Copy can
        ' refill the list without creating links.
        If ParentHazop IsNot Nothing And OnInsertCheck Then ParentHazop.ParameterGuideWords.Update(ParameterGuideWords.Mode.ByParameter, Pm.ID)
        If ParentHazop IsNot Nothing And OnInsertCheck Then ParentHazop.NodeParameters.Update(NodeParameters.Mode.ByParameter, Pm.ID)

    End Sub

    Public Sub Copy(ByVal Source As Parameters)
        Try
            ' Finally restores OnInsertCheck even when an Add throws, for example on a duplicate
            ' name.
            OnInsertCheck = False
            Me.DeleteAll(False)
            For Each Parameter As Parameter In Source
                Dim NewParameter As New Parameter
                NewParameter.Copy(Parameter)
                Me.Add(NewParameter)
            Next
        Finally
            OnInsertCheck = True
        End Try
    End Sub

    Public Function Unique() As Parameter
        ' Returns a new parameter with a unique name and the setup's custom-field defaults without
        ' adding it; ParentHazop must be set.
        Return New Parameter(Me.MakeUniqueName(Translation.TranslateText("New Parameter")), ParentHazop.Setup.SetupCustomParameter)
    End Function


    Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Calbezo.Hazop.Reports.Column)
        ReportColumns.Clear()
        ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
        ReportColumns.Add(New Reports.Column("Name", translation.Translate("Name"), Reports.ReportColumnType.Text))
        ReportColumns.Add(New Reports.Column("Number", translation.Translate("Number"), Reports.ReportColumnType.Int))
        Return ReportColumns
    End Function

    Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of Calbezo.Hazop.Import.ApplicationColumn))
        Columns.Add(New Import.ApplicationColumn("Name", Import.Column.ImportColumnType.Text, True))
    End Sub

    Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
        Select Case FieldIndex
            Case 0
                Return "{" & Me(RowIndex).ID.ToString & "}"
            Case 1
                Return AppUtilities.ToDbValueOrNull(Me(RowIndex).Name)
            Case 2
                Return RowIndex + 1
            Case Else
                ' Later fields map to custom fields counted from 1: with the three columns of
                ' CreateReportDatabaseColumns, FieldIndex 3 gives 1 and 4 gives 2.
                Return Me(RowIndex).GetCustomFieldValue(FieldIndex - ReportColumns.Count + 1, SetupCustomFields.GetCustomFields, HazopData, IncludeInvisibleFields)
        End Select
    End Function

    Protected Overrides Function ImportColumnValues(ByVal Data As ObjectBaseCustom, ByVal ColumnValues As List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
        Dim Template As New Parameter
        Dim NewData As Parameter = Data

        For Each ColumnValue As Import.ColumnValue In ColumnValues
            ' Names match regardless of case and only the name column is read; a null value falls
            ' back to a fresh Parameter's Name.
            Select Case ColumnValue.ColumnName.ToLower
                Case "name"
                    If ColumnValue.Value IsNot Nothing Then
                        NewData.Name = ColumnValue.Value.ToString()
                    Else
                        NewData.Name = Template.Name
                    End If
            End Select
        Next

        Return True

    End Function

    Protected Overrides Function AddImport(ByVal ColumnValues As List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean

        Dim data As New Parameter

        'Get properties
        ImportColumnValues(data, ColumnValues, StatusText)

        'Check for validity
        If String.IsNullOrWhiteSpace(data.Name) Then
            StatusText = Translation.TranslateText("Cannot import a parameter with a blank name")
            Return False
        End If

        'Add
        Me.Add(data)
        ' Add runs OnInsert, so a duplicate name or the unlicensed limit throws rather than
        ' returning False.
        Return True

    End Function


End Class
End Namespace
