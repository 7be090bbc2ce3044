' Stands in for ExchangeService, ExchangeVersion and the credential classes of Microsoft.Exchange.WebServices.dll
' (EWS Managed API, namespace Microsoft.Exchange.WebServices.Data). This stand-in talks no EWS: it delivers
' each message through SMTP to the host (and, if given, port) of Url, or writes it to the pickup folder when
' Url is a file: URL. Auto discover derives the URL from the address's domain. A "sent copy" is written
' as an .eml file to SentItemsFolder.
Imports System.IO
Imports System.Net
Imports System.Net.Mail

Namespace Global.Microsoft.Exchange.WebServices.Data

    Public Enum ExchangeVersion
        Exchange2007_SP1
        Exchange2010
        Exchange2010_SP1
        Exchange2010_SP2
        Exchange2013
    End Enum

    Public MustInherit Class ExchangeCredentials
        Friend MustOverride Function ToNetworkCredential() As NetworkCredential
    End Class

    Public Class WebCredentials
        Inherits ExchangeCredentials

        Private ReadOnly _credential As NetworkCredential

        Public Sub New(ByVal username As String, ByVal password As String)
            _credential = New NetworkCredential(username, password)
        End Sub

        Public Sub New(ByVal username As String, ByVal password As String, ByVal domain As String)
            _credential = New NetworkCredential(username, password, domain)
        End Sub

        Friend Overrides Function ToNetworkCredential() As NetworkCredential
            Return _credential
        End Function
    End Class

    Public Class ExchangeService

        ''' <summary>
        ''' Where SendAndSaveCopy keeps the sent copies (.eml files).
        ''' </summary>
        Public Shared Property SentItemsFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Microsoft.Exchange.WebServices", "Sent Items")

        Public ReadOnly Property RequestedServerVersion As ExchangeVersion
        Public Property Url As Uri
        Public Property Credentials As ExchangeCredentials
        Public Property UseDefaultCredentials As Boolean
        ''' <summary>
        ''' Milliseconds.
        ''' </summary>
        Public Property Timeout As Integer = 100000

        Public Sub New(ByVal requestedServerVersion As ExchangeVersion)
            Me.RequestedServerVersion = requestedServerVersion
        End Sub

        ''' <summary>
        ''' Sets Url to the usual EWS address on the domain of the e-mail address.
        ''' </summary>
        Public Sub AutodiscoverUrl(ByVal emailAddress As String)
            Dim at As Integer = If(emailAddress, "").LastIndexOf("@"c)
            If at <= 0 OrElse at = emailAddress.Length - 1 Then
                Throw New AutodiscoverLocalException("The email address '" & emailAddress & "' is not valid for Autodiscover.")
            End If
            Me.Url = New Uri("https://" & emailAddress.Substring(at + 1) & "/EWS/Exchange.asmx")
        End Sub

        Friend Sub Deliver(ByVal mail As MailMessage, ByVal saveCopy As Boolean)
            If Me.Url Is Nothing Then Throw New InvalidOperationException("The Url property on the ExchangeService object must be set.")

            Dim client As SmtpClient
            If Me.Url.IsFile Then
                client = New SmtpClient()
                client.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory
                client.PickupDirectoryLocation = Me.Url.LocalPath
            Else
                client = New SmtpClient(Me.Url.Host, If(Me.Url.IsDefaultPort, 25, Me.Url.Port))
                client.Timeout = Me.Timeout
                If Not Me.UseDefaultCredentials AndAlso Me.Credentials IsNot Nothing Then
                    client.Credentials = Me.Credentials.ToNetworkCredential()
                End If
            End If

            Try
                client.Send(mail)
            Catch ex As SmtpFailedRecipientException
                Throw New ServiceResponseException(ex.Message, ex)
            Catch ex As SmtpException
                Throw New ServiceRequestException(ex.Message, ex)
            End Try

            If saveCopy Then
                Directory.CreateDirectory(SentItemsFolder)
                Dim copyClient As New SmtpClient()
                copyClient.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory
                copyClient.PickupDirectoryLocation = SentItemsFolder
                copyClient.Send(mail)
            End If
        End Sub
    End Class

End Namespace
