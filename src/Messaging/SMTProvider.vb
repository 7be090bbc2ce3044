' Sends an EMailMessage over SMTP with System.Net.Mail, building a SmtpClient from the SMTP and
' credential settings given to the constructor. The constructor installs a Shared certificate
' validation callback on ServicePointManager. Send copies its IgnoreCertificateErrors setting into
' Shared state before connecting and clears it in Finally, which is how the callback learns the
' setting of the current send. Send copies sender, recipients, subject, body, format and receipt
' choice into a MailMessage and wraps each attachment's bytes in a MemoryStream kept open until
' the send ends.
Imports System.Net
Imports System.Net.Mail
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Text.RegularExpressions

Namespace Messaging
    ''' <summary>
    ''' The certificate callback and its state are Shared and apply to the whole process. While a
    ''' Send runs, its setting decides whether certificate errors are ignored.
    ''' </summary>
    Public Class SMTProvider
        Implements IEMailProvider

        ''' <summary>
        ''' Text gathered from rejected certificates. It is reset to an empty string at the start of
        ''' each Send and is shared by all instances.
        ''' </summary>
        Private Shared _certificateErrors As String
        Private _smtpProviderSettings As SMTPProviderSettings
        Private _credentialSettings As CredentialSettings
        ''' <summary>
        ''' The callback is assigned while this is False. The constructor does not set it, so each
        ''' new instance assigns the same callback again.
        ''' </summary>
        Private Shared _initialisedServicePointManager As Boolean = False
        ''' <summary>
        ''' Read by CheckValidationResult. Send sets it from its settings and resets it to False in
        ''' Finally.
        ''' </summary>
        Private Shared _IgnoreCertificateErrors As Boolean = False

        Public Sub New(ByVal providerSettings As IProviderSettings, ByVal credentials As CredentialSettings)

            ' CType throws InvalidCastException when providerSettings is another
            ' IProviderSettings, such as ExchangeProviderSettings.
            Me._smtpProviderSettings = CType(providerSettings, SMTPProviderSettings)
            Me._credentialSettings = credentials
            If _initialisedServicePointManager = False Then
                ' ServicePointManager's callback is process-wide, so it also judges SSL
                ' connections made by other code in the process.
                ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf CheckValidationResult)
            End If
        End Sub


        ''' <summary>
        ''' Returns True to accept the certificate. With the Shared ignore flag set, every
        ''' certificate passes. Otherwise any policy error is written to _certificateErrors, and
        ''' False makes the SSL handshake, and so client.Send, fail.
        ''' </summary>
        Private Shared Function CheckValidationResult(ByVal sender As Object, ByVal certificate As X509Certificate, _
                                                       ByVal chain As X509Chain, ByVal sslPolicyErrors As SslPolicyErrors) As Boolean


            If _IgnoreCertificateErrors = True Then Return True

            ' If sslPolicyErrors is 0, There is no error.
            ' Our certificate is accepted, so return True
            If sslPolicyErrors = SslPolicyErrors.None Then
                Return True
            End If

            ' There is atleast one error from here 
            ' Record the details of the error
            If (sslPolicyErrors And System.Net.Security.SslPolicyErrors.RemoteCertificateChainErrors) <> SslPolicyErrors.None Then
                ' Chain errors are described by the chain's own status entries rather than a
                ' translated message.
                For Each myChainStatus As X509ChainStatus In chain.ChainStatus
                    _certificateErrors &= myChainStatus.StatusInformation
                Next
            End If
            ' The error flags are bits and can be combined, so a name mismatch together with a
            ' chain error records both descriptions.
            If (sslPolicyErrors And System.Net.Security.SslPolicyErrors.RemoteCertificateNameMismatch) <> SslPolicyErrors.None Then
                _certificateErrors &= Translation.TranslateText("Remote certificate name mismatch.") & vbCrLf
            End If
            If (sslPolicyErrors And System.Net.Security.SslPolicyErrors.RemoteCertificateNotAvailable) <> SslPolicyErrors.None Then
                _certificateErrors &= Translation.TranslateText("Remote certificate not available.") & vbCrLf
            End If

            ' Any error rejects the certificate.
            Return False
        End Function

        Public Sub Send(ByVal emailMessage As EMailMessage, ByVal save As Boolean) Implements IEMailProvider.Send
            Dim i As Integer

            ' Set before the client is created so the callback sees this send's choice when the
            ' connection is made.
            _IgnoreCertificateErrors = Me._smtpProviderSettings.IgnoreCertificateErrors
            _certificateErrors = ""

            Dim client As SmtpClient

            ' With the default port, the Port setting is ignored and SmtpClient picks the port
            ' itself.
            If Me._smtpProviderSettings.UseDefaultPort = True Then
                client = New SmtpClient(Me._smtpProviderSettings.Server)
            Else
                client = New SmtpClient(Me._smtpProviderSettings.Server, Me._smtpProviderSettings.Port)
            End If

            client.EnableSsl = Me._smtpProviderSettings.UseSSL

            Try
                client.UseDefaultCredentials = Me._credentialSettings.UseDefaultCredentials
            Catch ex As NotImplementedException
                ' Mono has no default (logged-on user) credentials; the mail then goes without
                ' authentication.
            End Try
            ' Explicit credentials are set only when default credentials are off. With
            ' UseDefaultDomain the credential has no domain; otherwise Domain is passed.
            If Me._credentialSettings.UseDefaultCredentials = False Then
                If Me._credentialSettings.UseDefaultDomain = True Then
                    client.Credentials = New NetworkCredential(Me._credentialSettings.UserName, Me._credentialSettings.Password)
                Else
                    client.Credentials = New NetworkCredential(Me._credentialSettings.UserName, Me._credentialSettings.Password, Me._credentialSettings.Domain)
                End If
            End If

            ' Milliseconds for the synchronous Send below; the settings default of 60000 gives one
            ' minute.
            client.Timeout = Me._smtpProviderSettings.Timeout


            '
            ' Do the email send
            '
            Dim message As New MailMessage

            ' From
            message.From = New MailAddress(emailMessage.From.Address)

            ' To
            For Each recipient In emailMessage.ToRecipients
                ' MailAddress parses each address and throws FormatException on a malformed one,
                ' before anything is sent.
                message.To.Add(New MailAddress(recipient.Address))
            Next

            ' Cc
            For Each recipient In emailMessage.CcRecipients
                message.CC.Add(New MailAddress(recipient.Address))
            Next

            ' Bcc
            For Each recipient In emailMessage.BccRecipients
                message.Bcc.Add(New MailAddress(recipient.Address))
            Next

            message.Subject = emailMessage.Subject
            message.Body = emailMessage.Body
            ' Format decides whether mail clients render Body as HTML or as plain text.
            If emailMessage.Format = EMailMessage.FormatOptions.HTML Then
                message.IsBodyHtml = True
            Else
                message.IsBodyHtml = False
            End If
            ' A requested delivery receipt asks the server to report success, failure and delay;
            ' otherwise no notifications are requested.
            If emailMessage.IsDeliveryReceiptRequested = True Then
                message.DeliveryNotificationOptions = DeliveryNotificationOptions.OnSuccess Or DeliveryNotificationOptions.OnFailure Or DeliveryNotificationOptions.Delay
            Else
                message.DeliveryNotificationOptions = DeliveryNotificationOptions.Never
            End If


            Dim memoryStreams As IO.MemoryStream() = Nothing

            ' Sized to the attachment count. With no attachments, ReDim to -1 leaves an empty
            ' array and the Finally loop runs zero times.
            ReDim memoryStreams(emailMessage.Attachments.Count - 1)

            Try
                For i = 0 To emailMessage.Attachments.Count - 1
                    Dim MessageAttachment As Attachment = emailMessage.Attachments.Item(i)
                    ' The streams are kept open in the array because the mail Attachment reads
                    ' from its stream during client.Send.
                    memoryStreams(i) = New IO.MemoryStream(MessageAttachment.Content)
                    Dim emailAttachment As New System.Net.Mail.Attachment(memoryStreams(i), MessageAttachment.Name)
                    message.Attachments.Add(emailAttachment)
                Next

                ' Synchronous. SMTP or certificate failures surface here as exceptions, after the
                ' Finally block runs.
                client.Send(message)
            Finally
                ' Certificate errors are ignored only during this send, not for later connections.
                _IgnoreCertificateErrors = False
                ' Runs whether or not the send succeeded, releasing the message, the client and
                ' its connection.
                message.Dispose()
                client.Dispose()
                For i = 0 To memoryStreams.GetUpperBound(0)
                    ' A slot is Nothing when the attachment loop threw before reaching it.
                    If memoryStreams(i) IsNot Nothing Then
                        memoryStreams(i).Dispose()
                    End If
                Next
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Delivers an EMailMessage; save asks for a copy in the sender's sent items.
    ''' </summary>
    Public Interface IEMailProvider
        Sub Send(ByVal message As EMailMessage, ByVal save As Boolean)
    End Interface

    ''' <summary>
    ''' A message handed to an IEMailProvider: sender, recipients by type, subject, body and
    ''' attachments.
    ''' </summary>
    Public Class EMailMessage

        Public Enum FormatOptions
            HTML
            Text
        End Enum

        Public Property Subject As String = ""
        Public Property Body As String = ""
        Public Property From As EMailAddress
        Public Property Format As FormatOptions = FormatOptions.HTML
        Public Property IsReadReceiptRequested As Boolean
        Public Property IsDeliveryReceiptRequested As Boolean
        ''' <summary>
        ''' Read-only properties initialised with New lists. Callers fill them, directly or through
        ''' AddRecipient, but cannot replace them.
        ''' </summary>
        Public ReadOnly Property ToRecipients As New List(Of EMailAddress)
        Public ReadOnly Property CcRecipients As New List(Of EMailAddress)
        Public ReadOnly Property BccRecipients As New List(Of EMailAddress)
        Public ReadOnly Property Attachments As New List(Of Attachment)

        ''' <summary>
        ''' Adds to the list for the type. A TypeOptions value matched by no Case is dropped, and
        ''' duplicates are not filtered.
        ''' </summary>
        Public Sub AddRecipient(ByVal type As Recipient.TypeOptions, ByVal address As EMailAddress)
            Select Case type
                Case Recipient.TypeOptions.ToRecipient
                    ToRecipients.Add(address)
                Case Recipient.TypeOptions.CcRecipient
                    CcRecipients.Add(address)
                Case Recipient.TypeOptions.BccRecipient
                    BccRecipients.Add(address)
            End Select
        End Sub
    End Class

    Public Class EMailAddress

        Public Property Address As String

        ''' <summary>
        ''' Stores the text unchecked; IsValidEmailAddress is a separate test.
        ''' </summary>
        Public Sub New(ByVal address As String)
            Me.Address = address
        End Sub

        ''' <summary>
        ''' One local part, one "@" and a dotted domain, with no spaces. Nothing and "" are invalid.
        ''' </summary>
        Public Shared Function IsValidEmailAddress(ByVal address As String) As Boolean
            If String.IsNullOrEmpty(address) Then Return False
            Return Regex.IsMatch(address, "^[^@\s;,<>()""]+@[^@\s;,<>()""]+\.[^@\s;,<>()"".]+$")
        End Function
    End Class

    Public Class Attachment

        Public Property Name As String
        Public Property Content As Byte()

        ''' <summary>
        ''' Content is wrapped in a MemoryStream by SMTProvider.Send, so it must not be Nothing
        ''' there.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal content As Byte())
            Me.Name = name
            Me.Content = content
        End Sub
    End Class
End Namespace
