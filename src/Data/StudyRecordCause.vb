' Links one study record to one cause and also carries a Number, which starts at 1 and is carried
' over by Copy. The two-argument constructor chains to the parameterless one, so Number gets that
' starting value there too.
Namespace Data

    Public Class StudyRecordCause
        Inherits ObjectBaseSimple

        Public StudyRecordID As Guid
        Public CauseID As Guid
        Public Number As Integer

        Public Overrides Function Label() As String
            Return ""
        End Function

        Public Sub New()
            StudyRecordID = Guid.Empty
            CauseID = Guid.Empty
            Number = 1
        End Sub

        Public Sub New(ByVal StudyRecordID As Guid, ByVal CauseID As Guid)
            Me.New()
            Me.CauseID = CauseID
            Me.StudyRecordID = StudyRecordID
        End Sub

        Public Overloads Sub Copy(ByVal Source As StudyRecordCause)
            MyBase.Copy(Source)
            StudyRecordID = Source.StudyRecordID
            CauseID = Source.CauseID
            Number = Source.Number
        End Sub

    End Class


End Namespace
