' Stands in for the exception classes of Microsoft.Exchange.WebServices.dll that the program catches
' (namespaces Microsoft.Exchange.WebServices.Data and .Autodiscover).
Namespace Global.Microsoft.Exchange.WebServices.Data

    ''' <summary>
    ''' The request could not reach the server (connection, timeout).
    ''' </summary>
    Public Class ServiceRequestException
        Inherits Exception
        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

    ''' <summary>
    ''' The server refused the request.
    ''' </summary>
    Public Class ServiceResponseException
        Inherits Exception
        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

    Public Class AutodiscoverLocalException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class AutodiscoverResponseException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class AutodiscoverRemoteException
        Inherits Exception

        Public ReadOnly Property [Error] As Autodiscover.AutodiscoverError

        Public Sub New(ByVal message As String, ByVal [error] As Autodiscover.AutodiscoverError)
            MyBase.New(message)
            Me.Error = [error]
        End Sub
    End Class

End Namespace

Namespace Global.Microsoft.Exchange.WebServices.Autodiscover

    ''' <summary>
    ''' The error an Autodiscover server returned.
    ''' </summary>
    Public Class AutodiscoverError
        Public Property Message As String
    End Class

End Namespace
