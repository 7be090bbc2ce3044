' Stands in for Calbezo.ServerActivation (the FlexNet Publisher activation and licence-query library).
' No licensing service exists here: every checkout, activation, return, repair and borrow is refused,
' and no licence data is ever held.
Namespace Calbezo.ServerActivation

    Public Class Activation

        Public Enum TrustedStorageMode
            User = 0
            System = 1
        End Enum

        Friend Shared ReadOnly Property RefusalText As String
            Get
                Return "The FlexNet licensing service is not available on this computer, so the request was refused."
            End Get
        End Property

        ''' <summary>0 when no borrowed licence is held (always, here).</summary>
        Public Shared Function IsBorrowedLicense() As Integer
            Return 0
        End Function

        ''' <summary>Checks a feature out of trusted storage (licenseServer "") or from port@server.
        ''' Returns Nothing with the reason in message when no licence can be had (always, here).</summary>
        Public Shared Function Checkout(ByVal licenseServer As String, ByVal feature As String, ByRef message As String) As LicenseData
            message = RefusalText
            Return Nothing
        End Function

    End Class

    ''' <summary>The licences held or served, as the status and information dialogs query them.</summary>
    Public Class LicenseData

        Public Class UserCheckout
            Public Result As Integer
            Public CheckoutTime As Long
            Private _user As String = ""
            Private _host As String = ""

            Public Function GetUserName() As String
                Return _user
            End Function

            Public Function GetHostName() As String
                Return _host
            End Function
        End Class

        Public Class LicenseDetails
            Public Result As Integer
            Public LicenseType As Integer
            Public UserCount As Integer
            Private _version As String = ""
            Private _expiry As String = ""

            Public Function GetVersion() As String
                Return _version
            End Function

            Public Function GetExpiryDate() As String
                Return _expiry
            End Function
        End Class

        Private ReadOnly _server As String
        Public ReadOnly Entries As New List(Of LicenseEntry)

        Public Sub New(ByVal licenseServer As String)
            _server = licenseServer
        End Sub

        ''' <summary>True once a held licence was returned or altered outside this process.</summary>
        Public ReadOnly Property HasLicenseChanged As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>Counts the failed attempts to reach the licence server since the last good one.</summary>
        Public Function CheckServer() As Integer
            Return If(_server = "", 0, 1)
        End Function

        Public Sub Release()
        End Sub

        Public Function BeginUserQuery(ByVal featureId As Integer) As Boolean
            Return False
        End Function

        Public Sub NextUser()
        End Sub

        Public Sub GetUser(ByVal checkout As UserCheckout)
            checkout.Result = 0
        End Sub

        Public Function BeginFeatureQuery(ByVal featureId As Integer) As Boolean
            Return False
        End Function

        Public Sub NextFeature(ByVal featureId As Integer)
        End Sub

        Public Sub GetFeatureDetails(ByVal details As LicenseDetails)
            details.Result = 0
        End Sub
    End Class

    Public Class LicenseEntry
        Public Class FeatureInfo
            Public Id As Integer
            Public Name As String = ""
        End Class

        Public Class StatusInfo
            Private _enabled As Boolean
            Private _standalone As Boolean
            Private _server As String = ""

            Public Function IsEnabled() As Boolean
                Return _enabled
            End Function

            Public Function IsStandalone() As Boolean
                Return _standalone
            End Function

            Public Function GetServerName() As String
                Return _server
            End Function
        End Class

        Public ReadOnly Feature As New FeatureInfo
        Public ReadOnly Status As New StatusInfo
    End Class

End Namespace
