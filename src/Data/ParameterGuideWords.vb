' Keeps a study's parameter and guide word links, one per pair, in step as parameters and guide
' words come and go. OnInsert blocks a second link for the same pair. Update links a new parameter
' or guide word to each guide word or parameter of ParentHazop, and Delete removes every link that
' names a removed one. GetSubset, Selected and the report methods only read the links.
Namespace Data
Public Class ParameterGuideWords

    Inherits ObjectBaseCollection

    ''' <summary>
    ''' Says which side of a link an ID refers to in Delete, Update and GetSubset: ByParameter
    ''' matches ParameterID and ByGuideWord matches GuideWordID.
    ''' </summary>
    Public Enum Mode
        ByParameter
        ByGuideWord
    End Enum

    Public Sub New()
        MyBase.New()
    End Sub

    Default Public Property Item(ByVal index As Integer) As ParameterGuideWord
        Get
            Return CType(Me.List(index), ParameterGuideWord)
        End Get
        Set(ByVal Value As ParameterGuideWord)
            Me.List(index) = Value
        End Set
    End Property

    Public Overloads Function Add(ByVal value As ParameterGuideWord) As Integer
        Return (Me.List.Add(value))
    End Function

    Public Overloads Function IndexOf(ByVal value As ParameterGuideWord) As Integer
        Return (Me.List.IndexOf(value))
    End Function

    Public Overloads Sub Insert(ByVal index As Integer, ByVal value As ParameterGuideWord)
        Me.List.Insert(index, value)
    End Sub

    Public Overloads Sub Remove(ByVal value As ParameterGuideWord)
        Me.List.Remove(value)
    End Sub

    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
        If ParentHazop IsNot Nothing Then
            Dim msg As String = ""
            If (msg.Trim <> "") Then Throw New ApplicationException(msg)
        End If
        MyBase.OnRemove(index, value)
    End Sub

    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
        Dim Pgw As ParameterGuideWord = CType(value, ParameterGuideWord)
        ' Rejects a second link for the same ParameterID and GuideWordID pair; a duplicate met
        ' during Copy or Update aborts that call and leaves the remaining items unadded.
        If FindByID(Pgw.ParameterID, Pgw.GuideWordID) IsNot Nothing Then Throw New ApplicationException("Parameter/guide word combination already exists in parameter guide word collection")
        MyBase.OnInsert(index, value)
    End Sub

    Public Sub Copy(ByVal Source As ParameterGuideWords)
        Me.DeleteAll(False)
        ' Each item is cloned into a new ParameterGuideWord, so the two collections share no link
        ' objects.
        For Each ParameterGuideWord As ParameterGuideWord In Source
            Dim NewParameterGuideWord As New ParameterGuideWord
            NewParameterGuideWord.Copy(ParameterGuideWord)
            Me.Add(NewParameterGuideWord)
        Next

    End Sub

    Public Overloads Function FindByID(ByVal ParameterID As Guid, ByVal GuideWordID As Guid) As ParameterGuideWord
        Dim GuideWord As ParameterGuideWord
        For Each GuideWord In Me
            If (GuideWord.ParameterID = ParameterID And GuideWord.GuideWordID = GuideWordID) Then Return GuideWord
        Next
        Return Nothing
    End Function

    Public Sub Delete(ByVal DeleteMode As Mode, ByVal ID As Guid)
        ' Walks from the end so RemoveAt only shifts items already checked; if links 0 and 1 both
        ' match, removing 1 then 0 removes both, where a forward loop would skip the item moved
        ' into index 0.
        For i As Integer = Count - 1 To 0 Step -1
            If DeleteMode = Mode.ByGuideWord Then
                If Me.Item(i).GuideWordID = ID Then
                    RemoveAt(i)
                End If
            Else
                If Me.Item(i).ParameterID = ID Then
                    RemoveAt(i)
                End If
            End If
        Next
    End Sub

    Public Sub Update(ByVal InsertMode As Mode, ByVal ID As Guid)
        If InsertMode = Mode.ByGuideWord Then
            ' Needs ParentHazop: a new guide word ID gets one link to each parameter, and a new
            ' parameter ID gets one link to each guide word, all selected.
            For Each Parameter As Parameter In ParentHazop.Parameters
                Dim NewParameterGuideWord As New ParameterGuideWord(Parameter.ID, ID)
                Add(NewParameterGuideWord)
            Next
        Else
            For Each GuideWord As GuideWord In ParentHazop.GuideWords
                Dim NewParameterGuideWord As New ParameterGuideWord(ID, GuideWord.ID)
                Add(NewParameterGuideWord)
            Next
        End If
    End Sub

    Public Function GetSubset(ByVal Mode As Mode, ByVal ID As Guid) As ParameterGuideWords
        ' The subset holds the same link objects, not copies, so setting Selected through it also
        ' changes the link here.
        Dim Subset As New ParameterGuideWords()

        For Each ParameterGuideWord As ParameterGuideWord In Me
            If Mode = Mode.ByGuideWord Then
                If ParameterGuideWord.GuideWordID = ID Then
                    Subset.Add(ParameterGuideWord)
                End If
            Else
                If ParameterGuideWord.ParameterID = ID Then
                    Subset.Add(ParameterGuideWord)
                End If
            End If
        Next

        Return Subset
    End Function

    Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Calbezo.Hazop.Reports.Column)
        ReportColumns.Clear()
        ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
        ReportColumns.Add(New Reports.Column("ParameterID", translation.Translate("Parameter"), Reports.ReportColumnType.Reference, True, "Parameters", "ID"))
        ReportColumns.Add(New Reports.Column("GuideWordID", translation.Translate("Guide Word"), Reports.ReportColumnType.Reference, True, "Guide Words", "ID"))
        ReportColumns.Add(New Reports.Column("Selected", translation.Translate("Selected"), Reports.ReportColumnType.Bool, False))
        Return ReportColumns
    End Function

    Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of Import.ApplicationColumn))
        'No implementation
    End Sub

    Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
        ' Indexes follow the column order of CreateReportDatabaseColumns: IDs become braced GUID
        ' strings, Selected a Boolean, and any other index an empty string.
        Select Case FieldIndex
            Case 0
                Return "{" & Me(RowIndex).ID.ToString & "}"
            Case 1
                Return "{" & Me(RowIndex).ParameterID.ToString & "}"
            Case 2
                Return "{" & Me(RowIndex).GuideWordID.ToString & "}"
            Case 3
                Return Me(RowIndex).Selected
        End Select
        Return ""
    End Function

    Public Function Selected() As Integer
        ' Counts selected links; five links with two cleared give 3.
        Dim i As Integer = 0
        For Each PGW As ParameterGuideWord In Me
            If PGW.Selected() Then i += 1
        Next
        Return i
    End Function

End Class
End Namespace
