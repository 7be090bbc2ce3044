Imports Calbezo.Hazop.Messaging

Friend Class EmailProviderFactory
    ''' <summary>
    ''' Every provider type other than Exchange falls back to SMTP. Both providers get the same
    ''' credentials.
    ''' </summary>
    Friend Shared Function CreateEmailProvider(ByVal messagingSettings As Settings) As IEMailProvider
        If (messagingSettings.General.ProviderType = GeneralProviderSettings.ProviderTypeOptions.Exchange) Then
            Return New ExchangeProvider(messagingSettings.Exchange, messagingSettings.Credentials)
        End If
        Return New SMTProvider(messagingSettings.SMTP, messagingSettings.Credentials)
    End Function
End Class
