' Holds the IDs of the session, node, parameter, guide word and deviation currently selected in a
' study. Each starts as Guid.Empty, meaning nothing is selected.
Namespace Data
    Public Class Settings

        Public StudySessionID As Guid
        Public StudyNodeID As Guid
        Public StudyParameterID As Guid
        Public StudyGuideWordID As Guid
        Public StudyDeviationID As Guid

        Public Sub New()

            Me.StudySessionID = Guid.Empty
            Me.StudyGuideWordID = Guid.Empty
            Me.StudyNodeID = Guid.Empty
            Me.StudyParameterID = Guid.Empty
            Me.StudyDeviationID = Guid.Empty

        End Sub

        ''' <summary>
        ''' Copies each ID by value, so later changes to either object do not affect the other.
        ''' </summary>
        Public Sub Copy(ByVal Source As Settings)
            StudySessionID = Source.StudySessionID
            StudyGuideWordID = Source.StudyGuideWordID
            StudyNodeID = Source.StudyNodeID
            StudyParameterID = Source.StudyParameterID
            StudyDeviationID = Source.StudyDeviationID
        End Sub

    End Class

End Namespace
