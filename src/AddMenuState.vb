''' <summary>
''' Holds two Boolean flags, False by default, each paired with a text field.
''' </summary>
Public Class AddMenuState
    Public Add As Boolean = False
    Public Add2 As Boolean = False
    Public AddText As String
    Public Add2Text As String

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets only the flags; both text fields stay Nothing.
    ''' </summary>
    Public Sub New(ByVal Add As Boolean, ByVal Add2 As Boolean)
        Me.Add = Add
        Me.Add2 = Add2
    End Sub
End Class
