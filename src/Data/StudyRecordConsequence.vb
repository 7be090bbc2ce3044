' Holds one link between a study record and a consequence, with its display Number.
Imports Calbezo.Hazop.Data

Namespace Data

Public Class StudyRecordConsequence
    Inherits ObjectBaseSimple

    Public StudyRecordID As Guid
    Public ConsequenceID As Guid
    Public Number As Integer

    Public Overrides Function Label() As String
        Return ""
    End Function

    Public Sub New()
        MyBase.New()
        StudyRecordID = Guid.Empty
        ConsequenceID = Guid.Empty
        ' Stays 1 until the owning collection renumbers the record's links.
        Number = 1
    End Sub

    Public Sub New(ByVal StudyRecordID As Guid, ByVal ConsequenceID As Guid)
        Me.New()
        Me.ConsequenceID = ConsequenceID
        Me.StudyRecordID = StudyRecordID
    End Sub

    ''' <summary>
    ''' Base fields are copied first, then both IDs and Number.
    ''' </summary>
    Public Overloads Sub Copy(ByVal Source As Calbezo.Hazop.Data.StudyRecordConsequence)
        MyBase.Copy(Source)
        StudyRecordID = Source.StudyRecordID
        ConsequenceID = Source.ConsequenceID
        Number = Source.Number
    End Sub

End Class
End Namespace
