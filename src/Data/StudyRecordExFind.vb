' Builds two enriched forms of a study record. StudyRecordEx copies a record and adds the ID lists
' of its linked deviation details, causes, safeguards, consequences and actions, so two such
' records can be compared with = and <>. StudyRecordExFind copies a record and turns its IDs into
' display text: session, node, parameter, guide word and deviation names, risk ranking names, and
' each linked list joined by "; ". Its shared Copy function uses that text to filter study
' records, keeping one only when every find criterion passes.
Option Strict On
Option Explicit On

Namespace Data
''' <summary>
''' A study record plus the link ID lists gathered from the hazop's link collections, compared as a
''' whole by its operators.
''' </summary>
Public Class StudyRecordEx
    Inherits StudyRecord
    'These GuidExs contain IDs that link to other objects, e.g. deviationDetailIDs contains the linked DeviationDetails
    Public deviationDetailIDs As GuidExs
    Public causeIDs As GuidExs
    Public safeguardIDs As GuidExs
    Public ActionIDs As GuidExs
    Public ConsequenceIDs As GuidExs 'PET-3102

    ''' <summary>
    ''' The lookups key on ID, which is set by the Copy call, so Copy must run first; each list
    ''' holds the linked IDs of one kind.
    ''' </summary>
    Public Sub New(ByVal StudyRecord As StudyRecord, ByVal HazopData As Hazop)
        Copy(StudyRecord)
        deviationDetailIDs = HazopData.StudyRecordDeviationDetails.GetSubsetIDs(StudyRecordDeviationDetails.Mode.ByStudyRecord, ID)
        causeIDs = HazopData.StudyRecordCauses.GetSubsetIDs(StudyRecordCauses.Mode.ByStudyRecord, ID)
        safeguardIDs = HazopData.StudyRecordSafeguards.GetSubsetIDs(StudyRecordSafeguards.Mode.ByStudyRecord, ID)
        ConsequenceIDs = HazopData.StudyRecordConsequences.GetSubsetIDs(StudyRecordConsequences.Mode.ByStudyRecord, ID) 'PET-3102
        ActionIDs = HazopData.StudyRecordActions.GetSubsetIDs(StudyRecordActions.Mode.ByStudyRecord, ID, False)
    End Sub
    ''' <summary>
    ''' Casting to StudyRecord makes the first test use the base type's &lt;&gt; on the copied
    ''' record fields instead of calling this operator again; the link lists are then compared, and
    ''' False is returned at the first difference.
    ''' </summary>
    Public Shared Overloads Operator =(ByVal Value1 As StudyRecordEx, ByVal Value2 As StudyRecordEx) As Boolean
        If CType(Value1, StudyRecord) <> CType(Value2, StudyRecord) Then Return False
        If Value1.deviationDetailIDs <> Value2.deviationDetailIDs Then Return False
        If Value1.causeIDs <> Value2.causeIDs Then Return False
        If Value1.ConsequenceIDs <> Value2.ConsequenceIDs Then Return False 'PET-3102
        If Value1.safeguardIDs <> Value2.safeguardIDs Then Return False
        If Value1.ActionIDs <> Value2.ActionIDs Then Return False
        Return True
    End Operator
    ''' <summary>
    ''' Defined as the negation of =, since Visual Basic requires these operators in pairs.
    ''' </summary>
    Public Shared Overloads Operator <>(ByVal Value1 As StudyRecordEx, ByVal Value2 As StudyRecordEx) As Boolean
        Return Not Value1 = Value2
    End Operator

End Class
''' <summary>
''' Text form of a study record for searching; the inherited risk ranking fields are overwritten
''' with names when the risk ranking defines them.
''' </summary>
Public Class StudyRecordExFind
    Inherits StudyRecord
    Public Session As String
    Public Node As String
    Public Parameter As String
    Public GuideWord As String
    Public Deviation As String
    Public DeviationDetails As String
    Public Causes As String
    Public Consequences As String
    Public Safeguards As String
    Public Actions As String
    ''' <summary>
    ''' Starts the name fields at "" so that a record with no parameter, guide word or deviation
    ''' still has empty text for the find filters to test.
    ''' </summary>
    Public Sub New()
        Me.Node = ""
        Me.Session = ""
        Me.Parameter = ""
        Me.GuideWord = ""
        Me.Deviation = ""
    End Sub
    ''' <summary>
    ''' Names are resolved after Copy because the lookups use the copied IDs; session and node are
    ''' always looked up, while parameter, guide word and deviation are looked up only for non-empty
    ''' IDs.
    ''' </summary>
    Public Sub New(ByVal HazopData As Hazop, ByVal Source As StudyRecord)
        Me.New()
        Dim CustomFieldValue As RiskRankingMatrixValue
        Dim OutputFieldValue As RiskRankingMatrixValue

        Copy(Source)
        Session = HazopData.Sessions.FindByID(Me.SessionID).Name
        Node = HazopData.Nodes.FindByID(Me.NodeID).Name
        If Not ParameterID = Guid.Empty Then
            Parameter = HazopData.Parameters.FindByID(ParameterID).Name
        End If
        If Not GuideWordID = Guid.Empty Then
            GuideWord = HazopData.GuideWords.FindByID(GuideWordID).Name
        End If
        If Not DeviationID = Guid.Empty Then
            Deviation = HazopData.Deviations.FindByID(DeviationID).Name
        End If
        'custom fields
        If Not HazopData.RiskRankings.IsInputField("Severity") Is Nothing Then
            ' When the risk ranking defines Severity, the stored input field value ID is replaced
            ' by that value's name, or by "" when unset; if the field is not defined, the copied
            ' value stays. Likelihood and Comments follow the same rule.
            If Not Severity Is Nothing Then
                Severity = HazopData.RiskRankingInputFieldValues.FindByID(CType(Severity, Guid)).Name
            Else
                Severity = ""
            End If
        End If
        If Not HazopData.RiskRankings.IsInputField("Likelihood") Is Nothing Then
            If Not Likelihood Is Nothing Then
                Likelihood = HazopData.RiskRankingInputFieldValues.FindByID(CType(Likelihood, Guid)).Name
            Else
                Likelihood = ""
            End If
        End If
        If Not HazopData.RiskRankings.IsInputField("Comments") Is Nothing Then
            If Not Comments Is Nothing Then
                Comments = HazopData.RiskRankingInputFieldValues.FindByID(CType(Comments, Guid)).Name
            Else
                Comments = ""
            End If
        End If
        'output fields
        If Not HazopData.RiskRankings.IsOutputField("Safety Ranking") Is Nothing Then
            ' Guid.Empty, stored when the inputs match no matrix cell, finds no cell and reads as "".
            CustomFieldValue = If(SafetyRanking Is Nothing, Nothing, CType(HazopData.RiskRankingMatrixValues.FindByID(CType(SafetyRanking, Guid)), RiskRankingMatrixValue))
            ' Output fields store a matrix cell ID, so the name takes two lookups: the cell's
            ' output field value, then that value's name.
            If CustomFieldValue IsNot Nothing Then
                SafetyRanking = HazopData.RiskRankingOutputFieldValues.FindByID(CustomFieldValue.OutputFieldValueID).Name
            Else
                SafetyRanking = ""
            End If
        End If

        If Not HazopData.RiskRankings.IsOutputField("Cost Ranking") Is Nothing Then
            OutputFieldValue = If(CostRanking Is Nothing, Nothing, CType(HazopData.RiskRankingMatrixValues.FindByID(CType(CostRanking, Guid)), RiskRankingMatrixValue))
            If OutputFieldValue IsNot Nothing Then
                CostRanking = HazopData.RiskRankingOutputFieldValues.FindByID(OutputFieldValue.OutputFieldValueID).Name
            Else
                CostRanking = ""
            End If
        End If

        ' Each kind of linked item becomes one unnumbered string, so a single text test covers all
        ' of a record's linked items of that kind.
        DeviationDetails = HazopData.StudyRecordDeviationDetails.GetAsReportText(ID, "; ", False)
        Me.Causes = HazopData.StudyRecordCauses.GetAsReportText(ID, "; ", False)
        Me.Consequences = HazopData.StudyRecordConsequences.GetAsReportText(ID, "; ", False)
        Me.Safeguards = HazopData.StudyRecordSafeguards.GetAsReportText(ID, "; ", False)
        Me.Actions = HazopData.StudyRecordActions.GetAsReportText(ID, "; ", False)

    End Sub
    ''' <summary>
    ''' Returns the records of Source that match the current deviation style and pass every
    ''' criterion; an empty FindModes keeps every record of that style.
    ''' </summary>
    Public Shared Overloads Function Copy(ByVal HazopData As Hazop, ByVal Source As StudyRecords, ByVal FindModes As List(Of StudyRecordFind)) As List(Of StudyRecordExFind)
        Dim DoAdd As Boolean
        Dim Value As StudyRecord
        Dim Result As List(Of StudyRecordExFind)
        Dim ToAdd As StudyRecordExFind
        Dim FindMode As StudyRecordFind

        DoAdd = True
        Result = New List(Of StudyRecordExFind)
        For Each Value In Source
            DoAdd = True
            ' With parameter guide words in use, only parameter-guide-word records are searched;
            ' otherwise only the other records are.
            If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
                If Not Value.IsParameterGuideWordRecord Then
                    DoAdd = False
                End If
            Else
                If Value.IsParameterGuideWordRecord Then
                    DoAdd = False
                End If
            End If
            If DoAdd Then
                ToAdd = New StudyRecordExFind(HazopData, Value)
                ' Criteria combine with AND: the first failing one clears DoAdd, and Exit For
                ' leaves the criteria loop. Example: Node "pump" with Causes "leak" keeps a record
                ' only if both its node text and its joined cause text pass. A mode the Select
                ' does not handle leaves DoAdd unchanged.
                For Each FindMode In FindModes
                    Select Case FindMode.Mode
                        Case StudyRecordFindMode.FindMode.Nodes
                            If Not AppUtilities.ContainsIgnoreCase(ToAdd.Node, FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                        Case StudyRecordFindMode.FindMode.Parameters
                            If Not AppUtilities.ContainsIgnoreCase(ToAdd.Parameter, FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                        Case StudyRecordFindMode.FindMode.GuideWords
                            If Not AppUtilities.ContainsIgnoreCase(ToAdd.GuideWord, FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                        Case StudyRecordFindMode.FindMode.Deviations
                            If Not AppUtilities.ContainsIgnoreCase(ToAdd.Deviation, FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                        Case StudyRecordFindMode.FindMode.DeviationDetails
                            If Not AppUtilities.ContainsIgnoreCase(ToAdd.DeviationDetails, FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                        Case StudyRecordFindMode.FindMode.Causes
                            If Not AppUtilities.ContainsIgnoreCase(ToAdd.Causes, FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                        Case StudyRecordFindMode.FindMode.Consequences
                            If Not AppUtilities.ContainsIgnoreCase(ToAdd.Consequences, FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                        Case StudyRecordFindMode.FindMode.Safeguards
                            If Not AppUtilities.ContainsIgnoreCase(ToAdd.Safeguards, FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                        Case StudyRecordFindMode.FindMode.Actions
                            If Not AppUtilities.ContainsIgnoreCase(ToAdd.Actions, FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                        Case StudyRecordFindMode.FindMode.Comments
                            ' Comments and the ranking fields are not String-typed, hence CStr
                            ' before the text test.
                            If Not AppUtilities.ContainsIgnoreCase(CStr(ToAdd.Comments), FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                        Case StudyRecordFindMode.FindMode.Severity
                            If Not AppUtilities.ContainsIgnoreCase(CStr(ToAdd.Severity), FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                        Case StudyRecordFindMode.FindMode.Likelihood
                            If Not AppUtilities.ContainsIgnoreCase(CStr(ToAdd.Likelihood), FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                        Case StudyRecordFindMode.FindMode.SafetyRanking
                            If Not AppUtilities.ContainsIgnoreCase(CStr(ToAdd.SafetyRanking), FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                        Case StudyRecordFindMode.FindMode.CostRanking
                            If Not AppUtilities.ContainsIgnoreCase(CStr(ToAdd.CostRanking), FindMode.Value) Then
                                DoAdd = False
                                Exit For
                            End If
                    End Select
                Next
                If DoAdd Then
                    Result.Add(ToAdd)
                End If
            End If
        Next
        Return Result
    End Function

End Class
End Namespace
