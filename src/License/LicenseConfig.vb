' Holds the chosen license mode and its Flexnet settings, and derives a server string used only by
' the two server modes.
Namespace License
Public Class LicenseConfig
    Public Enum TypeOptions
        Demo = 0
        FlexnetStandalone = 1
        FlexnetServer = 2
        FlexnetServerNoTrustedStorageService = 3
        HASPKey = 4
    End Enum
    Public Type As TypeOptions
    Public Flexnet As New LicenseFlexnet
    Public ReadOnly Property LicenseServer() As String
        Get
            If Type = TypeOptions.FlexnetServer Or Type = TypeOptions.FlexnetServerNoTrustedStorageService Then
                If Flexnet.UseDefaultPort Then
                    Return "@" + Flexnet.Server
                Else
                    Return Flexnet.Port.ToString + "@" + Flexnet.Server
                End If
            Else
                Return ""
            End If
        End Get
    End Property

    Public Sub New()
        Me.Type = TypeOptions.FlexnetStandalone
    End Sub
    ''' <summary>
    ''' Values are copied into the existing Flexnet object rather than sharing the source's, so
    ''' later changes to either stay separate.
    ''' </summary>
    Public Sub Copy(ByVal Source As LicenseConfig)
        Type = Source.Type
        Me.Flexnet.Port = Source.Flexnet.Port
        Me.Flexnet.Server = Source.Flexnet.Server
        Me.Flexnet.UseDefaultPort = Source.Flexnet.UseDefaultPort
    End Sub
End Class
End Namespace
