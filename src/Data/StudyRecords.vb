' A typed, ordered collection of StudyRecord objects that belongs to a parent Hazop and keeps that
' Hazop's linked deviation-detail, cause, consequence, safeguard and action rows consistent with
' it. Inserts pass through OnInsert, which can refuse new records, and removals pass through
' OnRemove, which deletes the linked rows unless boolMovingRecord is set by MoveUp or MoveDown.
' Filtered views are built by GetSubset and counted by GetCount, with Guid.Empty acting as a
' wildcard for every filter argument. For reports, CreateReportDatabaseColumns fixes the column
' order and SetDatabaseValue must return values in that same order. The Risk Rankings region finds
' records whose ranking outputs do not point at a valid matrix value, then fills in missing inputs
' and recomputes the outputs.
Imports Calbezo.Hazop.Reports
Imports Calbezo.Hazop.Import
Imports System.Windows.Forms
Imports Calbezo.Hazop.Exports

Namespace Data

Public Class StudyRecords : Inherits ObjectBaseCollection

#Region "  Properties  "

    ''' <summary>
    ''' Typed indexer over the underlying list; the DirectCast throws if a slot holds anything other
    ''' than a StudyRecord.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As StudyRecord
      Get
        Return DirectCast(List(index), StudyRecord)
      End Get

      Set(ByVal value As StudyRecord)

        ' Assigning through List runs the base collection's set hooks, not OnInsert, so the record
        ' limit below is not checked on replacement.
        List(index) = value

      End Set

    End Property

#End Region

#Region "   Methods   "

    Public Function Add(ByVal value As StudyRecord) As Integer

      ' Returns the zero-based position at which the record was appended; OnInsert runs first and
      ' can throw instead.
      Return (List.Add(value))

    End Function

    Public Overloads Function IndexOf(ByVal value As StudyRecord) As Integer

      Return (List.IndexOf(value))

    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As StudyRecord)

      ' Goes through OnInsert, so inserting is subject to the same record limit as Add.
      List.Insert(index, value)

    End Sub

    Public Sub Remove(ByVal value As StudyRecord)

      ' Goes through OnRemove, which deletes the record's linked rows unless a move is in
      ' progress.
      List.Remove(value)

    End Sub

    ''' <summary>
    ''' Set only for the duration of MoveUp or MoveDown, so that the Remove and Insert calls they
    ''' use to reorder records do not cascade-delete linked rows.
    ''' </summary>
    Private boolMovingRecord As Boolean = False

    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)

      ' And binds tighter than AndAlso, so the licence is only consulted when a parent exists and
      ' the collection already holds 16 or more records; the 17th insert into an unlicensed study
      ' throws before the item is stored.
      If Not ParentHazop Is Nothing And Me.Count >= 16 AndAlso Not ParentHazop._formMain.IsLicensed Then
        Throw New ApplicationException(Translation.TranslateText("Demonstration limit reached"))
      End If

      MyBase.OnInsert(index, value)

    End Sub

    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)

      ' Cascade deletes run only for a collection owned by a Hazop and only outside a move.
      If Not ParentHazop Is Nothing And boolMovingRecord = False Then

        Dim record As StudyRecord = CType(value, StudyRecord)

        Dim strError As String = ""

        If strError.Trim <> "" Then
          Throw New ApplicationException(strError)
        End If

        ' Each linked collection drops every row keyed to this record's ID, so removing a record
        ' leaves no orphaned child rows.
        ParentHazop.StudyRecordDeviationDetails.Delete(StudyRecordDeviationDetails.Mode.ByStudyRecord, record.ID)
        ParentHazop.StudyRecordCauses.Delete(StudyRecordCauses.Mode.ByStudyRecord, record.ID)
        ParentHazop.StudyRecordConsequences.Delete(StudyRecordConsequences.Mode.ByStudyRecord, record.ID)
        ParentHazop.StudyRecordSafeguards.Delete(StudyRecordSafeguards.Mode.ByStudyRecord, record.ID)
        ParentHazop.StudyRecordActions.Delete(StudyRecordActions.Mode.ByStudyRecord, record.ID)
      End If

      ' The base removal runs after the linked rows are gone; an exception thrown by any Delete
      ' call above stops the record itself from being removed.
      MyBase.OnRemove(index, value)

    End Sub

    Public Sub Copy(ByVal Source As StudyRecords)

      ' Existing content is cleared before copying, so the result mirrors Source rather than
      ' merging with it.
      DeleteAll(False)

      For Each record As StudyRecord In Source
        ' Each source record is copied into a new StudyRecord object, so the two collections do
        ' not share record instances; each Add still goes through OnInsert and its limit.
        Dim NewRecord As New StudyRecord
        NewRecord.Copy(record)
        Add(NewRecord)
      Next

    End Sub

    ''' <summary>
    ''' Chooses which linking collection GetSubset consults to restrict records to those tied to a
    ''' single action, cause, consequence, safeguard or deviation detail; Normal applies no such
    ''' restriction.
    ''' </summary>
    Public Enum SubsetMode
      Normal
      Action
      Cause
      Consequence
      Safeguard
      DeviationDetail
    End Enum

    ''' <summary>
    ''' Filters for parameter and guide-word records; records carrying a DeviationID are excluded
    ''' outright, and each Guid.Empty argument matches any value. The returned collection holds the
    ''' same record objects, not copies.
    ''' </summary>
    Public Function GetSubset(ByVal SessionID As Guid, ByVal NodeID As Guid, ByVal ParameterID As Guid, ByVal GuideWordID As Guid, Optional ByVal SubsetMode As SubsetMode = SubsetMode.Normal, Optional ByVal SubsetID As GuidEx = Nothing) As StudyRecords

      Dim subset As New StudyRecords

      For Each record As StudyRecord In Me
        If record.DeviationID <> Guid.Empty Then Continue For
        If SessionID <> Guid.Empty AndAlso record.SessionID <> SessionID Then Continue For
        If NodeID <> Guid.Empty AndAlso record.NodeID <> NodeID Then Continue For
        If ParameterID <> Guid.Empty AndAlso record.ParameterID <> ParameterID Then Continue For
        If GuideWordID <> Guid.Empty AndAlso record.GuideWordID <> GuideWordID Then Continue For
        Dim SubsetIDs As GuidExs

        Dim add As Boolean = True

        ' In a linked mode, SubsetID identifies one linked item. The linking collection returns
        ' the IDs of every study record tied to it, and the current record is kept only if its ID
        ' appears in that set. For example, with Cause mode and SubsetID naming cause C, only
        ' records linked to C survive the filter.
        If SubsetMode <> SubsetMode.Normal Then
          SubsetIDs = Nothing
          Select Case SubsetMode
            Case Data.StudyRecords.SubsetMode.Action
              ' The trailing False is passed only to the actions lookup; the other linking
              ' collections take two arguments.
              SubsetIDs = ParentHazop.StudyRecordActions.GetSubsetIDs(StudyRecordActions.Mode.ByAction, SubsetID.ID, False)
            Case Data.StudyRecords.SubsetMode.Cause
              SubsetIDs = ParentHazop.StudyRecordCauses.GetSubsetIDs(StudyRecordCauses.Mode.ByCause, SubsetID.ID)
            Case Data.StudyRecords.SubsetMode.Consequence
              SubsetIDs = ParentHazop.StudyRecordConsequences.GetSubsetIDs(StudyRecordConsequences.Mode.ByConsequence, SubsetID.ID)
            Case Data.StudyRecords.SubsetMode.Safeguard
              SubsetIDs = ParentHazop.StudyRecordSafeguards.GetSubsetIDs(StudyRecordSafeguards.Mode.BySafeguard, SubsetID.ID)
            Case Data.StudyRecords.SubsetMode.DeviationDetail
              SubsetIDs = ParentHazop.StudyRecordDeviationDetails.GetSubsetIDs(StudyRecordDeviationDetails.Mode.ByDeviationDetail, SubsetID.ID)
          End Select
          If SubsetIDs.FindByID(record.ID) Is Nothing Then
            add = False
          End If
        End If

        If add Then subset.Add(record)

      Next

      Return subset

    End Function

    ''' <summary>
    ''' Counterpart of the overload above for deviation-based records: any record that carries a
    ''' ParameterID is skipped, and the remaining records are matched on session, node and
    ''' deviation, with Guid.Empty again matching anything.
    ''' </summary>
    Public Function GetSubset(ByVal SessionID As Guid, ByVal NodeID As Guid, ByVal DeviationID As Guid, Optional ByVal SubsetMode As SubsetMode = SubsetMode.Normal, Optional ByVal SubsetID As GuidEx = Nothing) As StudyRecords

      'returns a collection which is a subset of the full collection
      Dim subset As New StudyRecords
      For Each record As StudyRecord In Me
        If record.ParameterID <> Guid.Empty Then Continue For
        If SessionID <> Guid.Empty AndAlso record.SessionID <> SessionID Then Continue For
        If NodeID <> Guid.Empty AndAlso record.NodeID <> NodeID Then Continue For
        If DeviationID <> Guid.Empty AndAlso record.DeviationID <> DeviationID Then Continue For
        Dim SubsetIDs As GuidExs

        Dim add As Boolean = True

        ' The linked-mode filtering works the same way as in the parameter-based overload, and the
        ' linked IDs are fetched again for every record that passes the basic filters.
        If SubsetMode <> SubsetMode.Normal Then
          SubsetIDs = Nothing
          Select Case SubsetMode
            Case Data.StudyRecords.SubsetMode.Action
              SubsetIDs = ParentHazop.StudyRecordActions.GetSubsetIDs(StudyRecordActions.Mode.ByAction, SubsetID.ID, False)
            Case Data.StudyRecords.SubsetMode.Cause
              SubsetIDs = ParentHazop.StudyRecordCauses.GetSubsetIDs(StudyRecordCauses.Mode.ByCause, SubsetID.ID)
            Case Data.StudyRecords.SubsetMode.Consequence
              SubsetIDs = ParentHazop.StudyRecordConsequences.GetSubsetIDs(StudyRecordConsequences.Mode.ByConsequence, SubsetID.ID)
            Case Data.StudyRecords.SubsetMode.Safeguard
              SubsetIDs = ParentHazop.StudyRecordSafeguards.GetSubsetIDs(StudyRecordSafeguards.Mode.BySafeguard, SubsetID.ID)
            Case Data.StudyRecords.SubsetMode.DeviationDetail
              SubsetIDs = ParentHazop.StudyRecordDeviationDetails.GetSubsetIDs(StudyRecordDeviationDetails.Mode.ByDeviationDetail, SubsetID.ID)
          End Select
          If SubsetIDs.FindByID(record.ID) Is Nothing Then
            add = False
          End If
        End If

        If add Then subset.Add(record)

      Next

      Return subset
    End Function

    Public Function GetCount(ByVal SessionID As Guid, ByVal NodeID As Guid, ByVal ParameterID As Guid, ByVal GuideWordID As Guid) As Long

      '-----------------------------------------------------------------------------
      ' Procedure:   GetCount
      ' Purpose:     Returns a count for records that match the specified details.
      '-----------------------------------------------------------------------------

      Dim intCount As Long = 0

      ' Unlike GetSubset, this count does not exclude deviation-based records, so a record with a
      ' DeviationID but matching the other non-empty filters is counted too.
      For Each record As StudyRecord In Me
        If SessionID <> Guid.Empty AndAlso record.SessionID <> SessionID Then Continue For
        If NodeID <> Guid.Empty AndAlso record.NodeID <> NodeID Then Continue For
        If ParameterID <> Guid.Empty AndAlso record.ParameterID <> ParameterID Then Continue For
        If GuideWordID <> Guid.Empty AndAlso record.GuideWordID <> GuideWordID Then Continue For
        intCount = intCount + 1
      Next

      Return intCount

    End Function

    Public Function GetCount(ByVal SessionID As Guid, ByVal NodeID As Guid, ByVal DeviationID As Guid) As Long
      Dim intCount As Long = 0

      ' This count likewise does not exclude records that carry a ParameterID.
      For Each record As StudyRecord In Me
        If SessionID <> Guid.Empty AndAlso record.SessionID <> SessionID Then Continue For
        If NodeID <> Guid.Empty AndAlso record.NodeID <> NodeID Then Continue For
        If DeviationID <> Guid.Empty AndAlso record.DeviationID <> DeviationID Then Continue For
        intCount = intCount + 1
      Next

      Return intCount
    End Function

    ''' <summary>
    ''' Rebuilds the shared ReportColumns list. The 19 fixed columns added here define field indexes
    ''' 0 to 18 in SetDatabaseValue, so adding, removing or reordering a column here means changing
    ''' the Select Case there as well.
    ''' </summary>
    Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As System.Collections.Generic.List(Of Reports.Column)

      ReportColumns.Clear()

      ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), ReportColumnType.Guid, True))
      ' The trailing table and field names link each foreign-key Guid column to the ID column of
      ' the named report table.
      ReportColumns.Add(New Reports.Column("SessionID", translation.Translate("Session"), ReportColumnType.Guid, True, "Sessions", "ID"))
      ReportColumns.Add(New Reports.Column("NodeID", translation.Translate("Node"), ReportColumnType.Guid, True, "Nodes", "ID"))
      ReportColumns.Add(New Reports.Column("ParameterID", translation.Translate("Parameter"), ReportColumnType.Guid, True, "Parameters", "ID"))
      ReportColumns.Add(New Reports.Column("GuideWordID", translation.Translate("Guide Word"), ReportColumnType.Guid, True, "Guide Words", "ID"))
      ReportColumns.Add(New Reports.Column("DeviationID", translation.Translate("Deviation"), ReportColumnType.Guid, True, "Deviations", "ID"))
      ReportColumns.Add(New Reports.Column("Number", translation.Translate("Number"), ReportColumnType.Int, False))
      ReportColumns.Add(New Reports.Column("Severity", translation.Translate("Severity"), ReportColumnType.Text, False))
      ReportColumns.Add(New Reports.Column("Likelihood", translation.Translate("Likelihood"), ReportColumnType.Text, False))
      ReportColumns.Add(New Reports.Column("Comments", translation.Translate("Comments"), ReportColumnType.Memo, False))
      ReportColumns.Add(New Reports.Column("Safety Ranking", translation.Translate("Safety Ranking"), ReportColumnType.Text, False))
      ReportColumns.Add(New Reports.Column("Cost Ranking", translation.Translate("Cost Ranking"), ReportColumnType.Text, False))
      ReportColumns.Add(New Reports.Column("Deviation Details", translation.Translate("Deviation Details"), ReportColumnType.Memo, False))
      ReportColumns.Add(New Reports.Column("Causes", translation.Translate("Causes"), ReportColumnType.Memo, False))
      ReportColumns.Add(New Reports.Column("Consequences", translation.Translate("Consequences"), ReportColumnType.Memo, False))
      ReportColumns.Add(New Reports.Column("Safeguards", translation.Translate("Safeguards"), ReportColumnType.Memo, False))
      ReportColumns.Add(New Reports.Column("Actions", translation.Translate("Actions"), ReportColumnType.Memo, False))
      ReportColumns.Add(New Reports.Column("Actions (Numbered)", translation.Translate("Actions (Numbered)"), ReportColumnType.Memo, False))
      ReportColumns.Add(New Reports.Column("Record Number", translation.Translate("Record Number"), ReportColumnType.Int, False))

      Return ReportColumns

    End Function

    'not used for studyrecords
    Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of ApplicationColumn))

    End Sub

    ''' <summary>
    ''' Returns one report cell for the record at RowIndex and the column at FieldIndex. Any
    ''' exception raised while building the value is swallowed by the empty Catch, and the function
    ''' then returns Nothing.
    ''' </summary>
    Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal hazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object

      Try

        Dim strBreak As String = String.Empty
        ' The separator placed between entries in the multi-line memo columns (indexes 12 to 16)
        ' is one CRLF for single-line spacing and two CRLFs otherwise.
        If hazopData.Setup.SetupStudyGrid.ReportLineSpacing = SetupStudyGrid.ReportLineSpacingOptions.SingleLine Then
          strBreak = ChrW(13) & ChrW(10)
        Else
          strBreak = ChrW(13) & ChrW(10) & ChrW(13) & ChrW(10)
        End If

        Select Case FieldIndex

          Case 0

            ' Guid columns are emitted in braced form, for example
            ' {xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx}.
            Return "{" & Me(RowIndex).ID.ToString & "}"

          Case 1

            Return "{" & Me(RowIndex).SessionID.ToString & "}"

          Case 2

            Return "{" & Me(RowIndex).NodeID.ToString & "}"

          Case 3

            Return "{" & Me(RowIndex).ParameterID.ToString & "}"

          Case 4

            Return "{" & Me(RowIndex).GuideWordID.ToString & "}"

          Case 5

            Return "{" & Me(RowIndex).DeviationID.ToString & "}"

          Case 6

            ' The Number column is the record's zero-based position in this collection. Record
            ' Number at index 18 is instead RowIndex plus one.
            Return Me.IndexOf(Me(RowIndex))

          Case 7

            ' When Severity is a risk-ranking input field, the record stores a value ID and the
            ' report shows that value's name; otherwise the stored text is emitted, or a null
            ' value via ToDbValueOrNull.
            If Not hazopData.RiskRankings.IsInputField("Severity") Is Nothing Then
              Return ParentHazop.RiskRankingInputFieldValues.GetName(CType(Me(RowIndex).Severity, Guid))
            Else
              Return AppUtilities.ToDbValueOrNull(CStr(Me(RowIndex).Severity))
            End If

          Case 8

            If Not ParentHazop.RiskRankings.IsInputField("Likelihood") Is Nothing Then
              Return ParentHazop.RiskRankingInputFieldValues.GetName(CType(Me(RowIndex).Likelihood, Guid))
            Else
              Return AppUtilities.ToDbValueOrNull(CStr(Me(RowIndex).Likelihood))
            End If

          Case 9

            If Not ParentHazop.RiskRankings.IsInputField("Comments") Is Nothing Then
              Return ParentHazop.RiskRankingInputFieldValues.GetName(CType(Me(RowIndex).Comments, Guid))
            Else
              Return AppUtilities.ToDbValueOrNull(CStr(Me(RowIndex).Comments))
            End If

          Case 10

            ' Ranking outputs store a matrix value ID. The matrix value is looked up first, and
            ' its output field value ID is then turned into a display name.
            If Not ParentHazop.RiskRankings.IsOutputField("Safety Ranking") Is Nothing Then

              Dim matrixValue As RiskRankingMatrixValue = CType(ParentHazop.RiskRankingMatrixValues.FindByID(CType(Me(RowIndex).SafetyRanking, Guid)), RiskRankingMatrixValue)

              Return ParentHazop.RiskRankingOutputFieldValues.GetName(matrixValue.OutputFieldValueID)

            Else
              Return AppUtilities.ToDbValueOrNull(CStr(Me(RowIndex).SafetyRanking))
            End If

          Case 11

            If Not ParentHazop.RiskRankings.IsOutputField("Cost Ranking") Is Nothing Then

              Dim matrixValue As RiskRankingMatrixValue = CType(ParentHazop.RiskRankingMatrixValues.FindByID(CType(Me(RowIndex).CostRanking, Guid)), RiskRankingMatrixValue)
              Return ParentHazop.RiskRankingOutputFieldValues.GetName(matrixValue.OutputFieldValueID)

            Else
              Return AppUtilities.ToDbValueOrNull(CStr(Me(RowIndex).CostRanking))
            End If

          Case 12

            ' The last argument comes from the study grid setup and decides whether each entry is
            ' shown with its number.
            Return ParentHazop.StudyRecordDeviationDetails.GetAsReportText(Me(RowIndex).ID, strBreak, hazopData.Setup.SetupStudyGrid.DisplayDeviationDetailNumbersInReports)

          Case 13

            Return ParentHazop.StudyRecordCauses.GetAsReportText(Me(RowIndex).ID, strBreak, hazopData.Setup.SetupStudyGrid.DisplayCauseNumbersInReports)

          Case 14

            Return ParentHazop.StudyRecordConsequences.GetAsReportText(Me(RowIndex).ID, strBreak, hazopData.Setup.SetupStudyGrid.DisplayConsequenceNumbersInReports)

          Case 15

            Return ParentHazop.StudyRecordSafeguards.GetAsReportText(Me(RowIndex).ID, strBreak, hazopData.Setup.SetupStudyGrid.DisplaySafeguardNumbersInReports)

          Case 16

            Return ParentHazop.StudyRecordActions.GetAsReportText(Me(RowIndex).ID, strBreak, hazopData.Setup.SetupStudyGrid.DisplayActionNumbersInReports)

          Case 17

            ' Produces only the action numbers joined by ", ", for example "1, 4, 7", rather than
            ' the action text.
            Return ParentHazop.StudyRecordActions.GetAsReportNumbers(Me(RowIndex).ID, ", ")

          Case 18

            'Record Number
            Return RowIndex + 1

          Case Else

            ' Custom columns follow the fixed ones. When ReportColumns holds the 19 columns built
            ' above, FieldIndex 19 maps to custom field 1, 20 to custom field 2, and so on.
            Return Me(RowIndex).GetCustomFieldValue(FieldIndex - ReportColumns.Count() + 1, ParentHazop.Setup.SetupStudyGrid.CustomColumns.GetCustomFields(), hazopData, IncludeInvisibleFields)

        End Select
      Catch

      End Try

    End Function

    ''' <summary>
    ''' Swaps StudyRecord with the record just before it in selectedStudyRecords, a filtered view of
    ''' this collection. The swap happens both here, at the two records' own positions, and in the
    ''' view. The record must not be first in the view; otherwise the lookup at index -1 throws.
    ''' Returns the record's view index before the move.
    ''' </summary>
    Public Overloads Function MoveUp(ByVal StudyRecord As StudyRecord, ByVal selectedStudyRecords As StudyRecords) As Integer

      Dim parentIndex As Integer = IndexOf(StudyRecord)
      Dim childIndex As Integer

      Try

        ' Suppresses the cascade delete in OnRemove while the records are taken out and put back.
        boolMovingRecord = True

        Dim previousRecord As StudyRecord = selectedStudyRecords(selectedStudyRecords.IndexOf(StudyRecord) - 1)
        Dim previousRecordParentIndex As Integer = IndexOf(previousRecord)

        ' Trace with this collection [A, X, B] and view [A, B], moving B up. parentIndex is 2 and
        ' previousRecordParentIndex is 0. Removing A and inserting it at 2 gives [X, B, A].
        ' Removing B and inserting it at 0 gives [B, X, A]. Records between the two, such as X,
        ' keep their places.
        Me.Remove(previousRecord)
        Me.Insert(parentIndex, previousRecord)

        Me.Remove(StudyRecord)
        Me.Insert(previousRecordParentIndex, StudyRecord)

        childIndex = selectedStudyRecords.IndexOf(StudyRecord)

        ' The view is reordered by removing and reinserting the record one slot earlier.
        selectedStudyRecords.RemoveAt(childIndex)
        selectedStudyRecords.Insert(childIndex - 1, StudyRecord)

      Finally
        ' Reset in Finally so that a failed move cannot leave cascade deletes disabled for later
        ' removals.
        boolMovingRecord = False
      End Try

      If Not ParentHazop Is Nothing Then
        ' The moved record's linked deviation details, causes, consequences and safeguards are
        ' renumbered after the reorder.
        ParentHazop.StudyRecordDeviationDetails.UpdateNumbers(StudyRecord.ID)
        ParentHazop.StudyRecordCauses.UpdateNumbers(StudyRecord.ID)
        ParentHazop.StudyRecordConsequences.UpdateNumbers(StudyRecord.ID)
        ParentHazop.StudyRecordSafeguards.UpdateNumbers(StudyRecord.ID)
      End If

      Return childIndex

    End Function

    ''' <summary>
    ''' Mirror of MoveUp that swaps with the next record in the view. The record must not be last in
    ''' the view, and the method returns the record's view index before the move.
    ''' </summary>
    Public Overloads Function MoveDown(ByVal StudyRecord As StudyRecord, ByVal selectedStudyRecords As StudyRecords) As Integer

      Dim parentIndex As Integer = IndexOf(StudyRecord)
      Dim childIndex As Integer
      Try

        boolMovingRecord = True

        ' The neighbour is taken from the filtered view, so in this collection it may lie several
        ' positions away.
        Dim nextRecord As StudyRecord = selectedStudyRecords(selectedStudyRecords.IndexOf(StudyRecord) + 1)
        Dim nextRecordParentIndex As Integer = IndexOf(nextRecord)

        Me.Remove(nextRecord)
        Me.Insert(parentIndex, nextRecord)

        Me.Remove(StudyRecord)
        Me.Insert(nextRecordParentIndex, StudyRecord)

        childIndex = selectedStudyRecords.IndexOf(StudyRecord)

        selectedStudyRecords.RemoveAt(childIndex)
        selectedStudyRecords.Insert(childIndex + 1, StudyRecord)

      Finally
        boolMovingRecord = False
      End Try

      If Not ParentHazop Is Nothing Then
        ParentHazop.StudyRecordDeviationDetails.UpdateNumbers(StudyRecord.ID)
        ParentHazop.StudyRecordCauses.UpdateNumbers(StudyRecord.ID)
        ParentHazop.StudyRecordConsequences.UpdateNumbers(StudyRecord.ID)
        ParentHazop.StudyRecordSafeguards.UpdateNumbers(StudyRecord.ID)
      End If

      Return childIndex

    End Function

    Public Function GetDeviationDetails(ByVal HazopData As Hazop) As DeviationDetails

      ' The four Get methods that follow all build a distinct union: each linked item is added
      ' once, in the order it is first met while walking the records and their links. The FindByID
      ' check on the result is what prevents duplicates.
      Dim details As New DeviationDetails

      For Each record As StudyRecord In Me
        Dim subset As StudyRecordDeviationDetails = HazopData.StudyRecordDeviationDetails.GetSubset(StudyRecordDeviationDetails.Mode.ByStudyRecord, record.ID)
        For Each subsetRecord As StudyRecordDeviationDetail In subset
          If details.FindByID(subsetRecord.DeviationDetailID) Is Nothing Then
            ' The linking row holds only the ID, so the full object is resolved from the Hazop's
            ' master list.
            Dim detail As DeviationDetail = CType(HazopData.DeviationDetails.FindByID(subsetRecord.DeviationDetailID), DeviationDetail)
            details.Add(detail)
          End If
        Next
      Next

      Return details
    End Function

    Public Function GetCauses(ByVal HazopData As Hazop) As Causes

      Dim details As New Causes

      For Each record As StudyRecord In Me
        Dim subset As StudyRecordCauses = HazopData.StudyRecordCauses.GetSubset(StudyRecordCauses.Mode.ByStudyRecord, record.ID)
        For Each subsetRecord As StudyRecordCause In subset
          If details.FindByID(subsetRecord.CauseID) Is Nothing Then
            Dim detail As Cause = CType(HazopData.Causes.FindByID(subsetRecord.CauseID), Cause)
            details.Add(detail)
          End If
        Next
      Next

      Return details

    End Function

    Public Function GetConsequences(ByVal HazopData As Hazop) As Consequences

      Dim details As New Consequences

      For Each record As StudyRecord In Me
        Dim subset As StudyRecordConsequences = HazopData.StudyRecordConsequences.GetSubset(StudyRecordConsequences.Mode.ByStudyRecord, record.ID)
        For Each subsetRecord As StudyRecordConsequence In subset
          If details.FindByID(subsetRecord.ConsequenceID) Is Nothing Then
            Dim detail As Consequence = CType(HazopData.Consequences.FindByID(subsetRecord.ConsequenceID), Consequence)
            details.Add(detail)
          End If
        Next
      Next

      Return details

    End Function

    Public Function GetSafeguards(ByVal HazopData As Hazop) As Safeguards

      Dim details As New Safeguards

      For Each record As StudyRecord In Me
        Dim subset As StudyRecordSafeguards = HazopData.StudyRecordSafeguards.GetSubset(StudyRecordSafeguards.Mode.ByStudyRecord, record.ID)
        For Each subsetRecord As StudyRecordSafeguard In subset
          If details.FindByID(subsetRecord.SafeguardID) Is Nothing Then
            Dim detail As Safeguard = CType(HazopData.Safeguards.FindByID(subsetRecord.SafeguardID), Safeguard)
            details.Add(detail)
          End If
        Next
      Next

      Return details

    End Function

#End Region

#Region " Risk Rankings "

    Friend Sub UpdateAllRiskRankingValues()

    End Sub

    Friend Function ValidateRiskRankings() As Boolean

      Dim valid As Boolean = True

      Dim missingRiskRankings As New RiskRankings

      For Each record As StudyRecord In Me

        ' Every record is checked for the two fixed ranking fields and for custom fields 1 to
        ' DefaultCount. Checking continues after a failure, so every ranking with a missing value
        ' is collected.
        If CheckField("safety ranking", record.SafetyRanking, missingRiskRankings) = False Then
          valid = False
        End If

        If CheckField("cost ranking", record.CostRanking, missingRiskRankings) = False Then
          valid = False
        End If

        For i = 1 To AppUtilities.DefaultCount
          If CheckField("customfield" & i.ToString, record(i), missingRiskRankings) = False Then
            valid = False
          End If
        Next
      Next

      If valid = False Then

        ' The user is told which rankings have missing values and asked whether to supply defaults
        ' for their inputs.
        Dim response As MsgBoxResult = AppUtilities.ConfirmYesNo(Translation.TranslateText("Values are missing in the study for the following risk ranking matrices:") & vbCrLf & vbCrLf & missingRiskRankings.GetVisibleNameList & vbCrLf & vbCrLf & Translation.TranslateText("You must select the default values for each associated risk ranking matrix input. These will be used to set any incomplete study risk ranking input values.") & vbCrLf & vbCrLf & Translation.TranslateText("Missing study risk ranking output values will be updated using the specified default risk ranking input values.") & vbCrLf & vbCrLf & Translation.TranslateText("Select Yes to set the values or No to exit without changing the values."))

        If response = Microsoft.VisualBasic.MsgBoxResult.Yes Then

          'open default selection form...
          Dim formUpdateRiskRankingValues As New FormUpdateStudyRiskRankingValues(Me.ParentHazop, missingRiskRankings)
          ' The dialog is modal. It receives the list of incomplete rankings and is where the user
          ' picks default input values.
          formUpdateRiskRankingValues.ShowDialog()

        End If

      End If

      ' Reports the state found before the dialog opened, so the result is False whenever values
      ' were missing, whatever the user chose.
      Return valid

    End Function

    ''' <summary>
    ''' Only a field that is the output of some risk ranking is checked; any other field is treated
    ''' as valid. The stored value must be a Guid naming a matrix value that belongs to that same
    ''' ranking. A value that cannot be cast to Guid, an unknown ID, or an ID from another ranking's
    ''' matrix all make the field invalid.
    ''' </summary>
    Private Function CheckField(ByVal fieldName As String, ByVal value As Object, ByVal missingRiskRankings As RiskRankings) As Boolean

      Dim valid As Boolean = True

      'get the risk ranking
      Dim riskRankingOutputField As RiskRanking = Me.ParentHazop.RiskRankings.IsOutputField(fieldName)

      If riskRankingOutputField IsNot Nothing Then

        'get the risk ranking matrix value
        Try
          Dim guidSafetyRanking As Guid = CType(value, Guid)

          Dim matrixValue As RiskRankingMatrixValue = CType(Me.ParentHazop.RiskRankingMatrixValues.FindByID(guidSafetyRanking), RiskRankingMatrixValue)

          If matrixValue Is Nothing Then
            valid = False
          Else
            If matrixValue.RiskRankingID <> riskRankingOutputField.ID Then
              valid = False
            End If
          End If
        Catch
          valid = False
        End Try

      End If

      If valid = False Then
        ' Each failing ranking is recorded once, however many records or fields fail for it. This
        ' branch is reached only when riskRankingOutputField was found.
        If missingRiskRankings.FindByID(riskRankingOutputField.ID) Is Nothing Then
          missingRiskRankings.Add(riskRankingOutputField)
        End If
      End If

      Return valid

    End Function

    ''' <summary>
    ''' Applies default inputs to every record for each selected ranking. If DefaultValues throws,
    ''' the loop stops: records already processed keep their new values and Modified is not set.
    ''' </summary>
    Friend Sub ApplyRiskRankings(ByVal selectedRankings As RiskRankings, ByVal inputFields As RiskRankingInputFields, ByVal defaultValueIDs As GuidExs)

      For Each record As StudyRecord In Me

        For Each ranking As RiskRanking In selectedRankings
          DefaultValues(ranking, record, inputFields, defaultValueIDs)
        Next

      Next

      ParentHazop.Modified = True

    End Sub

    ''' <summary>
    ''' Inputs that already hold a valid value ID are kept, and only empty or invalid ones are
    ''' replaced with the chosen default. The output field is always recomputed from the resulting
    ''' pair of inputs.
    ''' </summary>
    Private Sub DefaultValues(ByVal ranking As RiskRanking, ByVal record As StudyRecord, ByVal inputFields As RiskRankingInputFields, ByVal defaultValueIDs As GuidExs)

      Dim outputField As RiskRankingOutputField = CType(Me.ParentHazop.RiskRankingOutputFields.FindByID(ranking.OutputFieldID), RiskRankingOutputField)

      Dim inputField1 As RiskRankingInputField = CType(Me.ParentHazop.RiskRankingInputFields.FindByID(ranking.Inputfield1ID), RiskRankingInputField)
      Dim inputField2 As RiskRankingInputField = CType(Me.ParentHazop.RiskRankingInputFields.FindByID(ranking.InputField2ID), RiskRankingInputField)

      ' The input field's name and custom field index select which record value is read; the same
      ' pair is used to write the value back.
      Dim value1 As Object = record.GetValueByName(inputField1.Name, inputField1.CustomFieldIndex)
      Dim value2 As Object = record.GetValueByName(inputField2.Name, inputField2.CustomFieldIndex)

      Dim guidInput1 As Guid = GetRiskRankingInputFieldValueID(inputField1, value1)
      Dim guidInput2 As Guid = GetRiskRankingInputFieldValueID(inputField2, value2)

      If guidInput1 = Guid.Empty Then
        guidInput1 = FindBestInputFieldValueMatch(inputField1, inputFields, defaultValueIDs)
        ' The default is written back to the record before the output lookup, so the stored inputs
        ' agree with the recomputed output.
        record.SetValueByName(inputField1.Name, inputField1.CustomFieldIndex, guidInput1)
      End If

      ' An input still empty here had no default supplied for its field, and the whole apply
      ' operation is aborted with this exception.
      If guidInput1 = Guid.Empty Then
        Throw New ApplicationException(Translation.TranslateText("Unable to set risk ranking input value 1 for") & " " & outputField.Name)
      End If

      If guidInput2 = Guid.Empty Then
        guidInput2 = FindBestInputFieldValueMatch(inputField2, inputFields, defaultValueIDs)
        record.SetValueByName(inputField2.Name, inputField2.CustomFieldIndex, guidInput2)
      End If

      If guidInput2 = Guid.Empty Then
        Throw New ApplicationException(Translation.TranslateText("Unable to set risk ranking input value 2 for") & " " & outputField.Name)
      End If

      'find risk ranking value using input values
      record.SetValueByName(outputField.Name, outputField.CustomFieldIndex, ParentHazop.RiskRankingMatrixValues.FindByInputIDs(ranking.ID, guidInput1, guidInput2).ID)

    End Sub

    ''' <summary>
    ''' Returns the value's ID only if it is a Guid that belongs to this input field's own set of
    ''' values. A Guid from another field's values, or any value that cannot be cast, returns
    ''' Guid.Empty.
    ''' </summary>
    Private Function GetRiskRankingInputFieldValueID(ByVal inputField As RiskRankingInputField, ByVal value As Object) As Guid

      Dim riskRankingInputValues As Values = Me.ParentHazop.RiskRankingInputFieldValues.GetSubset(inputField.ID)

      Try
        Dim valueID As Guid = CType(value, Guid)
        Dim riskRankingInputValue As Value = CType(riskRankingInputValues.FindByID(valueID), Value)
        If riskRankingInputValue Is Nothing Then
          Return Guid.Empty
        Else
          Return riskRankingInputValue.ID
        End If
      Catch
        Return Guid.Empty
      End Try

    End Function

    ''' <summary>
    ''' defaultValueIDs runs parallel to inputFields by position, and the default for an input field
    ''' is the entry at the same index. For example, with inputFields [F0, F1, F2] and inputField
    ''' F1, the loop exits at 1 and defaultValueIDs(1) is returned.
    ''' </summary>
    Private Function FindBestInputFieldValueMatch(ByVal inputField As RiskRankingInputField, ByVal inputFields As RiskRankingInputFields, ByVal defaultValueIDs As GuidExs) As Guid

      Dim i As Integer

      For i = 0 To inputFields.Count - 1
        If inputFields(i).ID = inputField.ID Then
          Exit For
        End If
      Next

      ' If no field matches, the For loop ends with i equal to Count, so this branch returns
      ' Guid.Empty. For an empty inputFields, i is 0, which exceeds -1, so the result is also
      ' Guid.Empty.
      If i > inputFields.Count - 1 Then
        Return Guid.Empty
      Else
        Return defaultValueIDs(i).ID
      End If

    End Function

#End Region

End Class

End Namespace
