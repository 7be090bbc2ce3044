Namespace Data
''' <summary>
''' One row of per-node totals; every count starts at zero, so a node with no study records, or one
''' not found, reports zeros.
''' </summary>
Public Class NodeSummaryLine
    Public NodeID As Guid
    Public NodeName As String
    ''' <summary>
    ''' What counts as a deviation depends on the setup flag checked in the second constructor:
    ''' either distinct parameter/guide word pairs or distinct deviation IDs.
    ''' </summary>
    Public DeviationCount As Integer = 0
    Public DeviationDetailCount As Integer = 0
    Public CauseCount As Integer = 0
    Public ConsequenceCount As Integer = 0
    Public SafeguardCount As Integer = 0
    Public ActionCount As Integer = 0

    ''' <summary>
    ''' Leaves NodeID as an empty Guid and NodeName as Nothing; the second constructor chains here
    ''' before filling fields.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Builds one summary row for a node by counting what its study records cover.
    ''' </summary>
    Public Sub New(ByVal HazopData As Hazop, ByVal NodeID As Guid)
        Me.New()

        Me.NodeID = NodeID

        ' An unknown NodeID skips all counting, so the row keeps zero counts and gets only the
        ' error marker as its name.
        If HazopData.Nodes.FindByID(NodeID) IsNot Nothing Then

            Me.NodeName = HazopData.Nodes.FindByID(NodeID).Name

            'Get lists of used ids 
            Dim studyRecordsForNode As New StudyRecords
            ' Every count below is taken only over these records, selected by matching NodeID, so
            ' records belonging to other nodes never contribute.
            For Each StudyRecordToTest As StudyRecord In HazopData.StudyRecords
                If StudyRecordToTest.NodeID = NodeID Then
                    studyRecordsForNode.Add(StudyRecordToTest)
                End If
            Next

            ' With parameter guide words on, a deviation is a distinct parameter/guide word pair,
            ' so two records on the same pair count once.
            If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
                Dim ParameterGuideWords As New ParameterGuideWords
                For Each StudyRecord As StudyRecord In studyRecordsForNode
                    ' Checked before adding because this collection throws on a duplicate pair
                    ' instead of ignoring it.
                    If ParameterGuideWords.FindByID(StudyRecord.ParameterID, StudyRecord.GuideWordID) Is Nothing Then
                        ParameterGuideWords.Add(New ParameterGuideWord(StudyRecord.ParameterID, StudyRecord.GuideWordID))
                    End If
                Next
                Me.DeviationCount = ParameterGuideWords.Count
            Else
                ' Without parameter guide words, deviations are identified by DeviationID alone;
                ' for example, records with deviation IDs A, A, B give DeviationCount 2.
                Dim distinctDeviations As New GuidExs
                For Each StudyRecord As StudyRecord In studyRecordsForNode
                    If distinctDeviations.FindByID(StudyRecord.DeviationID) Is Nothing Then
                        distinctDeviations.Add(New GuidEx(StudyRecord.DeviationID))
                    End If
                Next
                Me.DeviationCount = distinctDeviations.Count
            End If

            ' Details are deduplicated across the whole node, not per record, so one detail linked
            ' to two records of this node counts once.
            Dim distinctDeviationDetails As New GuidExs
            For Each StudyRecord As StudyRecord In studyRecordsForNode
                ' GetSubset in ByStudyRecord mode supplies the detail links of one study record,
                ' and it is called once for each record of the node.
                For Each detail As StudyRecordDeviationDetail In HazopData.StudyRecordDeviationDetails.GetSubset(StudyRecordDeviationDetails.Mode.ByStudyRecord, StudyRecord.ID)
                    If (distinctDeviationDetails.FindByID(detail.DeviationDetailID)) Is Nothing Then
                        distinctDeviationDetails.Add(detail.DeviationDetailID)
                    End If
                Next
            Next
            Me.DeviationDetailCount = distinctDeviationDetails.Count


            ' The same per-node deduplication applies here; for example, record 1 linking causes
            ' C1 and C2 and record 2 linking C2 gives CauseCount 2.
            Dim distinctCauses As New GuidExs
            For Each StudyRecord As StudyRecord In studyRecordsForNode
                For Each cause As StudyRecordCause In HazopData.StudyRecordCauses.GetSubset(StudyRecordCauses.Mode.ByStudyRecord, StudyRecord.ID)
                    If (distinctCauses.FindByID(cause.CauseID)) Is Nothing Then
                        distinctCauses.Add(cause.CauseID)
                    End If
                Next
            Next
            Me.CauseCount = distinctCauses.Count

            ' Consequences are counted by ConsequenceID, so repeated links from several records of
            ' this node collapse to one.
            Dim distinctConsequences As New GuidExs
            For Each StudyRecord As StudyRecord In studyRecordsForNode
                For Each consequenceEx As StudyRecordConsequence In HazopData.StudyRecordConsequences.GetSubset(StudyRecordConsequences.Mode.ByStudyRecord, StudyRecord.ID)
                    If (distinctConsequences.FindByID(consequenceEx.ConsequenceID)) Is Nothing Then
                        distinctConsequences.Add(consequenceEx.ConsequenceID)
                    End If
                Next
            Next
            Me.ConsequenceCount = distinctConsequences.Count

            ' Safeguards follow the same rule and are counted once per distinct SafeguardID across
            ' the node's records.
            Dim distinctSafeguards As New GuidExs
            For Each StudyRecord As StudyRecord In studyRecordsForNode
                For Each safeguard As StudyRecordSafeguard In HazopData.StudyRecordSafeguards.GetSubset(StudyRecordSafeguards.Mode.ByStudyRecord, StudyRecord.ID)
                    If (distinctSafeguards.FindByID(safeguard.SafeguardID)) Is Nothing Then
                        distinctSafeguards.Add(safeguard.SafeguardID)
                    End If
                Next
            Next
            Me.SafeguardCount = distinctSafeguards.Count

            ' Actions are counted by distinct ActionID over the node's records, like the counts
            ' above.
            Dim distinctActions As New GuidExs
            For Each StudyRecord As StudyRecord In studyRecordsForNode
                For Each action As StudyRecordAction In HazopData.StudyRecordActions.GetSubset(StudyRecordActions.Mode.ByStudyRecord, StudyRecord.ID)
                    If distinctActions.FindByID(action.ActionID) Is Nothing Then
                        distinctActions.Add(action.ActionID)
                    End If
                Next
            Next
            Me.ActionCount = distinctActions.Count

        Else
            ' This marker is the only sign of a missing node; callers cannot tell its zero counts
            ' from those of a real node with no records.
            Me.NodeName = "<ERROR!>"
        End If

    End Sub

End Class
End Namespace
