''' <summary>
''' Pairs a find mode with the text to search for; the constructor just stores both.
''' </summary>
Public Class StudyRecordFind
    Public Mode As StudyRecordFindMode.FindMode
    Public Value As String
    Public Sub New(ByVal Mode As StudyRecordFindMode.FindMode, ByVal Value As String)
        Me.Mode = Mode
        Me.Value = Value
    End Sub
End Class
