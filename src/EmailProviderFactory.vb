Imports Calbezo.Hazop.Messaging
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports EWS = Microsoft.Exchange.WebServices.Data

''' <summary>
''' Picks the IEMailProvider implementation from the general provider type, so callers can call Send
''' without knowing which transport is behind it.
''' </summary>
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

Namespace Messaging
    ''' <summary>
    ''' Sends through Exchange Web Services. The server is found by auto discover from an e-mail
    ''' address, or given as a host name (the usual EWS address is built from it) or a full URL.
    ''' </summary>
    Public Class ExchangeProvider
        Implements IEMailProvider

        Private _exchangeProviderSettings As ExchangeProviderSettings
        Private _credentialSettings As CredentialSettings
        ''' <summary>
        ''' Collects problem descriptions from CheckValidationResult while a send runs. Send clears
        ''' it first, so it only reflects the latest attempt.
        ''' </summary>
        Private _certificateErrors As String = ""

        Public Sub New(ByVal settings As ExchangeProviderSettings, ByVal credentials As CredentialSettings)
            Me._exchangeProviderSettings = settings
            Me._credentialSettings = credentials
        End Sub

        ''' <summary>
        ''' The certificate problems met by the last Send, "" when there were none.
        ''' </summary>
        Public ReadOnly Property CertificateErrors As String
            Get
                Return _certificateErrors
            End Get
        End Property

        ''' <summary>
        ''' Send registers this method as the certificate validation callback. It accepts the
        ''' connection when the settings say to ignore certificate errors or when no policy error is
        ''' flagged. Otherwise it appends a description of each flagged problem to
        ''' _certificateErrors and returns False, which rejects the connection. For example, a name
        ''' mismatch on its own adds the translated mismatch line and returns False.
        ''' </summary>
        Private Function CheckValidationResult(ByVal sender As Object, ByVal certificate As X509Certificate,
                                               ByVal chain As X509Chain, ByVal sslPolicyErrors As SslPolicyErrors) As Boolean
            If Me._exchangeProviderSettings.IgnoreCertificateErrors OrElse sslPolicyErrors = SslPolicyErrors.None Then Return True
            ' SslPolicyErrors is a flags enum, so each problem is tested separately with And. One
            ' call can record several problems, such as chain errors together with a name
            ' mismatch.
            If (sslPolicyErrors And SslPolicyErrors.RemoteCertificateChainErrors) <> 0 Then
                ' The status text of each chain entry is appended exactly as the chain reports it.
                For Each chainStatus As X509ChainStatus In chain.ChainStatus
                    _certificateErrors &= chainStatus.StatusInformation
                Next
            End If
            If (sslPolicyErrors And SslPolicyErrors.RemoteCertificateNameMismatch) <> 0 Then
                _certificateErrors &= Translation.TranslateText("Remote certificate name mismatch.") & vbCrLf
            End If
            If (sslPolicyErrors And SslPolicyErrors.RemoteCertificateNotAvailable) <> 0 Then
                _certificateErrors &= Translation.TranslateText("Remote certificate not available.") & vbCrLf
            End If
            ' Reached only when ignoring errors is off and at least one policy error is set.
            Return False
        End Function

        ''' <summary>
        ''' Copies the EMailMessage into an EWS message and sends it. When save is True,
        ''' SendAndSaveCopy also keeps a copy in the sender's Sent Items; otherwise it only sends.
        ''' </summary>
        Public Sub Send(ByVal emailMessage As EMailMessage, ByVal save As Boolean) Implements IEMailProvider.Send
            _certificateErrors = ""
            ' Set before any EWS call, so both auto discover and sending pass through
            ' CheckValidationResult.
            ServicePointManager.ServerCertificateValidationCallback = New RemoteCertificateValidationCallback(AddressOf CheckValidationResult)
            Try
                Dim service As New EWS.ExchangeService(Me._exchangeProviderSettings.ExchangeVersion)
                service.Timeout = Me._exchangeProviderSettings.Timeout
                ' Default credentials of the running process take priority over any user name.
                ' With UseDefaultDomain, the two-argument WebCredentials is used and the Domain
                ' setting is left out.
                If Me._credentialSettings.UseDefaultCredentials Then
                    service.UseDefaultCredentials = True
                ElseIf Me._credentialSettings.UseDefaultDomain Then
                    service.Credentials = New EWS.WebCredentials(Me._credentialSettings.UserName, Me._credentialSettings.Password)
                Else
                    service.Credentials = New EWS.WebCredentials(Me._credentialSettings.UserName, Me._credentialSettings.Password, Me._credentialSettings.Domain)
                End If

                If Me._exchangeProviderSettings.AutoDiscover Then
                    service.AutodiscoverUrl(Me._exchangeProviderSettings.AutoDiscoverEmailAddress)
                ElseIf Me._exchangeProviderSettings.Server.Contains("://") Then
                    service.Url = New Uri(Me._exchangeProviderSettings.Server)
                Else
                    service.Url = New Uri("https://" & Me._exchangeProviderSettings.Server.Trim & "/EWS/Exchange.asmx")
                End If

                Dim message As New EWS.EmailMessage(service)
                ' Only the Address of each EMailAddress is passed to EWS. The same applies to all
                ' recipient lists below.
                message.From = New EWS.EmailAddress(emailMessage.From.Address)
                For Each address As EMailAddress In emailMessage.ToRecipients
                    message.ToRecipients.Add(address.Address)
                Next
                For Each address As EMailAddress In emailMessage.CcRecipients
                    message.CcRecipients.Add(address.Address)
                Next
                For Each address As EMailAddress In emailMessage.BccRecipients
                    message.BccRecipients.Add(address.Address)
                Next
                message.Subject = emailMessage.Subject
                ' Any format other than HTML is sent as a plain-text body.
                If emailMessage.Format = EMailMessage.FormatOptions.HTML Then
                    message.Body = New EWS.MessageBody(EWS.BodyType.HTML, emailMessage.Body)
                Else
                    message.Body = New EWS.MessageBody(EWS.BodyType.Text, emailMessage.Body)
                End If
                message.IsReadReceiptRequested = emailMessage.IsReadReceiptRequested
                message.IsDeliveryReceiptRequested = emailMessage.IsDeliveryReceiptRequested
                ' Each attachment is added from its Name and Content, with no file path involved.
                For Each messageAttachment As Attachment In emailMessage.Attachments
                    message.Attachments.AddFileAttachment(messageAttachment.Name, messageAttachment.Content)
                Next

                ' Only the save flag decides between the two EWS send calls. Any exception thrown
                ' here still reaches the Finally block.
                If save Then
                    message.SendAndSaveCopy()
                Else
                    message.Send()
                End If
            Finally
                ' Certificate errors are ignored only during this send, not for later connections.
                ServicePointManager.ServerCertificateValidationCallback = Nothing
            End Try
        End Sub

    End Class
End Namespace
