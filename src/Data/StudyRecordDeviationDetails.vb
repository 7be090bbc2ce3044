' Keeps the links between study records and deviation details, each with a display Number, and
' keeps those numbers current. Inserting or removing through the collection's hooks calls
' UpdateNumbers for the affected study record whenever ParentHazop is set. UpdateNumbers,
' GetAsReportText and GetNumber rely on GetSubset, which returns a new collection holding the same
' link objects, so setting Number on a subset item changes it here too. Update matches one
' record's links to a chosen ID list, and the report members expose the links as four columns.
Option Strict On
Option Explicit On

Namespace Data
Public Class StudyRecordDeviationDetails
    Inherits ObjectBaseCollection
    Public Overloads Default Property Item(ByVal index As Integer) As StudyRecordDeviationDetail
        Get
            Return CType(List(index), StudyRecordDeviationDetail)
        End Get
        Set(ByVal Value As StudyRecordDeviationDetail)
            List(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' Goes through List, so OnInsertComplete renumbers the new link's study record when
    ''' ParentHazop is set; returns the new item's index.
    ''' </summary>
    Public Function Add(ByVal Value As StudyRecordDeviationDetail) As Integer
        Return List.Add(Value)
    End Function
    Public Overloads Function IndexOf(ByVal Value As StudyRecordDeviationDetail) As Integer
        Return List.IndexOf(Value)
    End Function
    Public Sub Insert(ByVal index As Integer, ByVal Value As StudyRecordDeviationDetail)
        List.Insert(index, Value)
    End Sub
    Public Sub Remove(ByVal Value As StudyRecordDeviationDetail)
        List.Remove(Value)
    End Sub

    ''' <summary>
    ''' Renumbers the removed link's study record so the remaining links close the gap: links
    ''' numbered 1, 2, 3 that lose the second become 1, 2.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal Index As Integer, ByVal value As Object)
        If ParentHazop Is Nothing = False Then
            Dim oStudyRecordDeviationDetail As StudyRecordDeviationDetail
            oStudyRecordDeviationDetail = CType(value, StudyRecordDeviationDetail)
            UpdateNumbers(oStudyRecordDeviationDetail.StudyRecordID)
        End If
        MyBase.OnRemoveComplete(Index, value)
    End Sub
    Protected Overrides Sub OnInsert(ByVal Index As Integer, ByVal value As Object)
        MyBase.OnInsert(Index, value)
    End Sub
    ''' <summary>
    ''' Renumbers after each insertion, so a link appended to a record that already has two links
    ''' gets 3 under per-record numbering.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal Index As Integer, ByVal value As Object)
        If ParentHazop Is Nothing = False Then
            Dim oStudyRecordDeviationDetail As StudyRecordDeviationDetail
            oStudyRecordDeviationDetail = CType(value, StudyRecordDeviationDetail)
            UpdateNumbers(oStudyRecordDeviationDetail.StudyRecordID)
        End If
        MyBase.OnInsertComplete(Index, value)
    End Sub

    'STR-351
    Public Sub Copy(ByVal Source As StudyRecordDeviationDetails)
        ' Fills the collection with new link objects copied from Source, so it never shares item
        ' objects with Source; each Add renumbers as it goes.
        Dim Vae As StudyRecordDeviationDetail
        Dim Val As StudyRecordDeviationDetail
        DeleteAll(False)
        For Each Vae In Source
            Val = New StudyRecordDeviationDetail
            Val.Copy(Vae)
            Add(Val)
        Next
    End Sub
    ' find a StudyRecordDeviationDetail by its ID
    Public Overloads Function FindByID(ByVal StudyRecordID As Guid, ByVal DeviationDetailID As Guid) As StudyRecordDeviationDetail
        ' Linear scan that returns the first link matching both IDs, or Nothing; Update relies on
        ' the Nothing result to spot IDs that have no link yet.
        For Each FindByIDStudyRecordDeviationDetail As StudyRecordDeviationDetail In Me
            If FindByIDStudyRecordDeviationDetail.StudyRecordID = StudyRecordID And FindByIDStudyRecordDeviationDetail.DeviationDetailID = DeviationDetailID Then
                ' return the StudyRecordDeviationDetail
                Return FindByIDStudyRecordDeviationDetail
            End If
        Next
        ' ID not found
        Return Nothing
    End Function

    Public Enum Mode
        ByStudyRecord
        ByDeviationDetail
    End Enum

    Public Sub Delete(ByVal DeleteMode As StudyRecordDeviationDetails.Mode, ByVal ID As Guid)
        Dim Count As Integer
        ' Walks from the end because RemoveAt shifts later items down; a forward loop would skip
        ' the item after each removed one.
        For Count = Me.Count - 1 To 0 Step -1
            If DeleteMode = StudyRecordDeviationDetails.Mode.ByDeviationDetail Then
                If Item(Count).DeviationDetailID = ID Then
                    RemoveAt(Count)
                End If
            Else
                If Item(Count).StudyRecordID = ID Then
                    RemoveAt(Count)
                End If
            End If
        Next
    End Sub

    Public Function GetSubset(ByVal Mode As StudyRecordDeviationDetails.Mode, ByVal ID As Guid) As StudyRecordDeviationDetails
        ' The subset is a new collection but keeps this collection's order and holds the same
        ' objects, so numbers assigned through it land on the items stored here.
        Dim Subset As New StudyRecordDeviationDetails
        For Each DeviationDetail As StudyRecordDeviationDetail In Me
            If Mode = StudyRecordDeviationDetails.Mode.ByDeviationDetail Then
                If DeviationDetail.DeviationDetailID = ID Then
                    Subset.Add(DeviationDetail)
                End If
            Else
                If DeviationDetail.StudyRecordID = ID Then
                    Subset.Add(DeviationDetail)
                End If
            End If
        Next
        Return Subset
    End Function

    ''' <summary>
    ''' Returns the IDs at the other end of each link: for ByStudyRecord, the deviation detail IDs
    ''' of one study record; for any other mode, the study record IDs linked to one deviation
    ''' detail.
    ''' </summary>
    Public Function GetSubsetIDs(ByVal Mode As StudyRecordDeviationDetails.Mode, ByVal ID As Guid) As GuidExs
        Dim Subset As New GuidExs
        If Mode = StudyRecordDeviationDetails.Mode.ByStudyRecord Then
            For Each DeviationDetail As StudyRecordDeviationDetail In Me
                If DeviationDetail.StudyRecordID = ID Then
                    Subset.Add(DeviationDetail.DeviationDetailID)
                End If
            Next
        Else
            For Each DeviationDetail As StudyRecordDeviationDetail In Me
                If DeviationDetail.DeviationDetailID = ID Then
                    Subset.Add(DeviationDetail.StudyRecordID)
                End If
            Next
        End If
        Return Subset
    End Function

    Public Sub Update(ByVal StudyRecordID As Guid, ByVal IDs As GuidExs)
        'STR-351
        Dim Count As Long
        Dim StudyRecordDeviationDetail As StudyRecordDeviationDetail

        ' First pass drops this record's links whose detail ID is no longer in IDs, walking
        ' backwards so that removals skip nothing; other records' links are left alone.
        For Count = Me.Count - 1 To 0 Step -1
            StudyRecordDeviationDetail = Me(CInt(Count))

            'StudyRecordID matches and the DeviationDetail isnt selected anymore in the passed IDs list
            If StudyRecordDeviationDetail.StudyRecordID = StudyRecordID AndAlso IDs.FindByID(StudyRecordDeviationDetail.DeviationDetailID) Is Nothing Then
                RemoveAt(CInt(Count))
            End If
        Next

        'Check for newly added deviationdetails
        Dim ID As GuidEx
        ' Second pass links each ID not linked yet. Example: links A, B with IDs B, C remove A,
        ' keep B and append C, giving B 1 and C 2 under per-record numbering. An ID repeated in
        ' IDs is found after its first Add, so it is not linked twice.
        For Each ID In IDs
            If FindByID(StudyRecordID, ID.ID) Is Nothing Then
                StudyRecordDeviationDetail = New StudyRecordDeviationDetail(StudyRecordID, ID.ID)
                Add(StudyRecordDeviationDetail)
            End If
        Next

    End Sub

    Public Function GetAsReportText(ByVal StudyRecordID As Guid, ByVal Separator As String, ByVal displayNumbers As Boolean) As String
        Dim GuidEx As StudyRecordDeviationDetails
        GuidEx = GetSubset(StudyRecordDeviationDetails.Mode.ByStudyRecord, StudyRecordID)
        ' Joins the record's detail names in collection order, looked up through ParentHazop, with
        ' Separator only between items: X and Y numbered 1 and 2 with "; " give "1. X; 2. Y", and
        ' no links give "".
        GetAsReportText = ""
        For Each StudyRecordDeviationDetail As StudyRecordDeviationDetail In GuidEx
            If displayNumbers Then
                GetAsReportText = GetAsReportText & StudyRecordDeviationDetail.Number.ToString() & ". "
            End If
            GetAsReportText = GetAsReportText & ParentHazop.DeviationDetails.FindByID(StudyRecordDeviationDetail.DeviationDetailID).Name
            If Not StudyRecordDeviationDetail Is GuidEx(GuidEx.Count - 1) Then
                GetAsReportText = GetAsReportText & Separator
            End If
        Next
    End Function

    Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Calbezo.Hazop.Reports.Column)
        ' Rebuilt on each call; the column order must match SetDatabaseValue's FieldIndex cases (0
        ' ID, 1 StudyRecordID, 2 DeviationDetailID, 3 Number).
        ReportColumns.Clear()
        ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
        ReportColumns.Add(New Reports.Column("StudyRecordID", translation.Translate("Study Record"), Reports.ReportColumnType.Guid, True, "Study Records", "ID"))
        ReportColumns.Add(New Reports.Column("DeviationDetailID", translation.Translate("DeviationDetail"), Reports.ReportColumnType.Guid, True, "DeviationDetails", "ID"))
        ReportColumns.Add(New Reports.Column("Number", translation.Translate("Number"), Reports.ReportColumnType.Int, False))
        Return ReportColumns
    End Function
    Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of Import.ApplicationColumn))
    End Sub
    Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
        ' GUIDs are returned as text inside braces and Number as an integer; any other field index
        ' yields an empty string.
        Select Case FieldIndex
            Case 0
                Return "{" & Item(RowIndex).ID.ToString() & "}"
            Case 1
                Return "{" & Item(RowIndex).StudyRecordID.ToString() & "}"
            Case 2
                Return "{" & Item(RowIndex).DeviationDetailID.ToString() & "}"
            Case 3
                Return Me(RowIndex).Number
            Case Else
                Return ""
        End Select
    End Function

    Public Sub UpdateNumbers(ByVal StudyRecordID As Guid)
        ' Deviation numbering counts links across all records in this record's group; otherwise
        ' each record's links are numbered alone. Example: R1 with links a, b and R2 with c in one
        ' group give a 1, b 2, c 3 in Deviation mode, but a 1, b 2, c 1 otherwise.
        If ParentHazop.Setup.SetupStudyGrid.DeviationDetailNumberingMode = SetupStudyGrid.NumberingModeOptions.Deviation Then
            Dim Number As Integer
            Dim StudyRecord As StudyRecord
            Dim SubsetStudyRecords As StudyRecords
            Dim DeviationDetail As StudyRecordDeviationDetail
            'As the deviation is the same for all SubsetStudyRecords, we can take the first.
            StudyRecord = CType(ParentHazop.StudyRecords.FindByID(StudyRecordID), StudyRecord)
            ' The group is the records sharing the node plus either the parameter and guide word
            ' or the deviation, matching the deviation setup; the record looked up above must
            ' exist for its fields to be read.
            If ParentHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                SubsetStudyRecords = ParentHazop.StudyRecords.GetSubset(Guid.Empty, StudyRecord.NodeID, StudyRecord.ParameterID, StudyRecord.GuideWordID, StudyRecords.SubsetMode.Normal, Nothing)
            Else
                SubsetStudyRecords = ParentHazop.StudyRecords.GetSubset(Guid.Empty, StudyRecord.NodeID, StudyRecord.DeviationID, StudyRecords.SubsetMode.Normal, Nothing)
            End If
            StudyRecord = Nothing

            Dim SrdClDeviationDetailsSub As StudyRecordDeviationDetails
            ' Collects the group's links record by record, then numbers them consecutively from 1.
            SrdClDeviationDetailsSub = New StudyRecordDeviationDetails
            For Each StudyRecord In SubsetStudyRecords
                For Each DeviationDetail In GetSubset(StudyRecordDeviationDetails.Mode.ByStudyRecord, StudyRecord.ID)
                    SrdClDeviationDetailsSub.Add(DeviationDetail)
                Next
            Next

            Number = 1
            For Each DeviationDetail In SrdClDeviationDetailsSub
                DeviationDetail.Number = Number
                Number = Number + 1
            Next
        Else
            Dim Number As Integer
            Dim DeviationDetail As StudyRecordDeviationDetail

            Number = 1
            For Each DeviationDetail In GetSubset(StudyRecordDeviationDetails.Mode.ByStudyRecord, StudyRecordID)
                DeviationDetail.Number = Number
                Number = Number + 1
            Next
        End If
    End Sub

    Public Sub UpdateNumbers()
        ' In Deviation mode, each group is renumbered once for every member record, and each pass
        ' gives the same numbers.
        For Each StudyRecord As StudyRecord In ParentHazop.StudyRecords
            UpdateNumbers(StudyRecord.ID)
        Next
    End Sub

    Public Function GetNumber(ByVal StudyRecord As StudyRecord, ByVal DeviationDetailID As Guid) As Object
        ' Returns -1 both for a missing study record and for an unlinked pair, so -1 does not tell
        ' these apart; otherwise returns the stored Number, boxed as Object.
        If StudyRecord Is Nothing Then
            Return -1
        End If
        For Each SrDeviationDetail As StudyRecordDeviationDetail In Me
            If SrDeviationDetail.StudyRecordID = StudyRecord.ID And SrDeviationDetail.DeviationDetailID = DeviationDetailID Then
                Return SrDeviationDetail.Number
            End If
        Next
        Return -1
    End Function
End Class
End Namespace
