''' <summary>
''' Holds eight Boolean menu-command flags. The parameterless constructor leaves every flag False.
''' The eight-argument constructor assigns the flags in the order the fields are declared, so
''' callers must pass the arguments in that same order.
''' </summary>
Public Class MenuState
    Public Copy As Boolean = False
    Public Cut As Boolean = False
    Public Delete As Boolean = False
    Public Add As Boolean = False
    Public Add2 As Boolean = False
    Public RecordUp As Boolean = False
    Public RecordDown As Boolean = False
    Public Spelling As Boolean = False

    Public Sub New()
    End Sub

    Public Sub New(ByVal Copy As Boolean, ByVal Cut As Boolean, ByVal Delete As Boolean, ByVal Add As Boolean, ByVal Add2 As Boolean, ByVal RecordUp As Boolean, ByVal RecordDown As Boolean, ByVal Spelling As Boolean)
        Me.Copy = Copy
        Me.Cut = Cut
        Me.Delete = Delete
        Me.Add = Add
        Me.Add2 = Add2
        Me.RecordUp = RecordUp
        Me.RecordDown = RecordDown
        Me.Spelling = Spelling
    End Sub
End Class
