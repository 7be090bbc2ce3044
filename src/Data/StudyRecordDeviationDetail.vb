' Holds one link between a study record and a deviation detail, carrying its display Number.
Imports Calbezo.Hazop.Data

Namespace Data

Public Class StudyRecordDeviationDetail
    Inherits ObjectBaseSimple

    Public StudyRecordID As Guid
    Public DeviationDetailID As Guid
    Public Number As Integer

    Public Overrides Function Label() As String
        Return ""
    End Function

    Public Sub New()
        MyBase.New()
        StudyRecordID = Guid.Empty
        DeviationDetailID = Guid.Empty
        ' Starts at 1 until something assigns a number.
        Number = 1
    End Sub

    Public Sub New(ByVal StudyRecordID As Guid, ByVal DeviationDetailID As Guid)
        ' Runs the parameterless constructor first, so Number keeps its default of 1 while both
        ' IDs are overwritten.
        Me.New()
        Me.DeviationDetailID = DeviationDetailID
        Me.StudyRecordID = StudyRecordID
    End Sub

    ''' <summary>
    ''' Copies base fields first, then the two IDs and Number.
    ''' </summary>
    Public Overloads Sub Copy(ByVal Source As Calbezo.Hazop.Data.StudyRecordDeviationDetail)
        MyBase.Copy(Source)
        StudyRecordID = Source.StudyRecordID
        DeviationDetailID = Source.DeviationDetailID
        Number = Source.Number
    End Sub

End Class
End Namespace
