''' <summary>
''' Pairs a find mode with its translated display name, and builds the list of find modes a study
''' offers from its setup.
''' </summary>
Public Class StudyRecordFindMode
    Public Mode As FindMode
    Public Name As String
    Public Sub New(ByVal Mode As FindMode, ByVal Name As String)
        Me.Mode = Mode
        Me.Name = Name
    End Sub

#Region "Functions"
    ''' <summary>
    ''' Nodes always comes first, then the deviation entries, then each optional column that is
    ''' shown. Every name passes through Translation.TranslateText, so labels follow the reporting
    ''' service's translation.
    ''' </summary>
    Public Shared Function FindModes(ByVal HazopData As Data.Hazop) As List(Of StudyRecordFindMode)
        Dim Result As New List(Of StudyRecordFindMode)
        Result.Add(New StudyRecordFindMode(FindMode.Nodes, Translation.TranslateText("Node")))
        ' The two deviation styles exclude each other: parameter/guide-word setup adds two
        ' entries, otherwise one Deviations entry is added, so the list always holds at least two
        ' items.
        If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
            Result.Add(New StudyRecordFindMode(FindMode.Parameters, Translation.TranslateText("Parameter")))
            Result.Add(New StudyRecordFindMode(FindMode.GuideWords, Translation.TranslateText("Guide Word")))
        Else
            Result.Add(New StudyRecordFindMode(FindMode.Deviations, Translation.TranslateText("Deviation")))
        End If
        With HazopData.Setup.SetupStudyGrid
            ' Grid columns are offered only when visible; e.g. with only causes and actions
            ' visible and every other optional check false, the list is Node, Deviation, Cause,
            ' Action.
            If .DeviationDetails.Visible Then Result.Add(New StudyRecordFindMode(FindMode.DeviationDetails, Translation.TranslateText("Deviation Detail")))
            If .Causes.Visible Then Result.Add(New StudyRecordFindMode(FindMode.Causes, Translation.TranslateText("Cause")))
            If .Consequences.Visible Then Result.Add(New StudyRecordFindMode(FindMode.Consequences, Translation.TranslateText("Consequence")))
            If .Safeguards.Visible Then Result.Add(New StudyRecordFindMode(FindMode.Safeguards, Translation.TranslateText("Safeguard")))
            If .Actions.Visible Then Result.Add(New StudyRecordFindMode(FindMode.Actions, Translation.TranslateText("Action")))
            ' Comments and the ranking modes depend on StudyRecord checks rather than on a grid
            ' column's Visible flag.
            If Data.StudyRecord.ShowComments(HazopData) Then Result.Add(New StudyRecordFindMode(FindMode.Comments, Translation.TranslateText("Comment")))
            If Data.StudyRecord.ShowLikelihood(HazopData) Then Result.Add(New StudyRecordFindMode(FindMode.Likelihood, Translation.TranslateText("Likelihood")))
            If Data.StudyRecord.ShowSeverity(HazopData) Then Result.Add(New StudyRecordFindMode(FindMode.Severity, Translation.TranslateText("Severity")))
            If Data.StudyRecord.ShowCostRanking(HazopData) Then Result.Add(New StudyRecordFindMode(FindMode.CostRanking, Translation.TranslateText("Cost Ranking")))
            If Data.StudyRecord.ShowSafetyRanking(HazopData) Then Result.Add(New StudyRecordFindMode(FindMode.SafetyRanking, Translation.TranslateText("Safety Ranking")))
        End With
        Return Result
    End Function
#End Region

#Region "Enumarators"
    ''' <summary>
    ''' FindModes adds Likelihood before Severity and CostRanking before SafetyRanking, the reverse
    ''' of their order here.
    ''' </summary>
    Enum FindMode
        Nodes
        Parameters
        GuideWords
        Deviations
        DeviationDetails
        Causes
        Consequences
        Safeguards
        Actions
        Comments
        Severity
        Likelihood
        SafetyRanking
        CostRanking
    End Enum
#End Region

End Class
