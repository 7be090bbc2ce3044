' Event data with one flag, Success, set through the constructor.
Namespace Messaging

    Public Class ValidateEmailEventArgs
        Inherits EventArgs

        Public Property Success As Boolean

        Public Sub New(ByVal success As Boolean)
            Me.Success = success
        End Sub

    End Class
End Namespace
