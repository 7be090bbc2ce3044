' Stands in for EmailMessage, EmailAddress, MessageBody and the attachment classes of
' Microsoft.Exchange.WebServices.dll (namespace Microsoft.Exchange.WebServices.Data). Send and
' SendAndSaveCopy build a System.Net.Mail message and hand it to ExchangeService.Deliver.
Imports System.IO
Imports System.Net.Mail

Namespace Global.Microsoft.Exchange.WebServices.Data

    Public Enum BodyType
        HTML
        Text
    End Enum

    Public Class MessageBody
        Public Property BodyType As BodyType
        Public Property Text As String

        Public Sub New(ByVal bodyType As BodyType, ByVal text As String)
            Me.BodyType = bodyType
            Me.Text = text
        End Sub
    End Class

    Public Class EmailAddress
        Public Property Address As String

        Public Sub New(ByVal smtpAddress As String)
            Me.Address = smtpAddress
        End Sub
    End Class

    Public Class EmailAddressCollection
        Inherits List(Of EmailAddress)

        Public Overloads Function Add(ByVal smtpAddress As String) As EmailAddress
            Dim address As New EmailAddress(smtpAddress)
            MyBase.Add(address)
            Return address
        End Function
    End Class

    Public Class FileAttachment
        Public Property Name As String
        Public Property Content As Byte()
    End Class

    Public Class AttachmentCollection
        Inherits List(Of FileAttachment)

        Public Function AddFileAttachment(ByVal name As String, ByVal content As Byte()) As FileAttachment
            Dim attachment As New FileAttachment With {.Name = name, .Content = content}
            Add(attachment)
            Return attachment
        End Function
    End Class

    Public Class EmailMessage

        Private ReadOnly _service As ExchangeService

        Public Property Subject As String = ""
        Public Property Body As New MessageBody(BodyType.HTML, "")
        Public Property From As EmailAddress
        Public Property IsReadReceiptRequested As Boolean
        Public Property IsDeliveryReceiptRequested As Boolean
        Public ReadOnly Property ToRecipients As New EmailAddressCollection
        Public ReadOnly Property CcRecipients As New EmailAddressCollection
        Public ReadOnly Property BccRecipients As New EmailAddressCollection
        Public ReadOnly Property Attachments As New AttachmentCollection

        Public Sub New(ByVal service As ExchangeService)
            _service = service
        End Sub

        Public Sub Send()
            SendMail(False)
        End Sub

        Public Sub SendAndSaveCopy()
            SendMail(True)
        End Sub

        Private Sub SendMail(ByVal saveCopy As Boolean)
            Using mail As New MailMessage()
                ' From must be set here, since its address is read with no check; the EWS Managed
                ' API sends without it, from the mailbox of the service's account.
                mail.From = New MailAddress(From.Address)
                For Each address As EmailAddress In ToRecipients
                    mail.To.Add(address.Address)
                Next
                For Each address As EmailAddress In CcRecipients
                    mail.CC.Add(address.Address)
                Next
                For Each address As EmailAddress In BccRecipients
                    mail.Bcc.Add(address.Address)
                Next
                mail.Subject = Subject
                mail.Body = Body.Text
                mail.IsBodyHtml = (Body.BodyType = BodyType.HTML)
                ' A read receipt is asked for only through a Disposition-Notification-To header
                ' naming the sender, not through the message's own flag on the Exchange server.
                If IsReadReceiptRequested Then mail.Headers.Add("Disposition-Notification-To", From.Address)
                If IsDeliveryReceiptRequested Then mail.DeliveryNotificationOptions = DeliveryNotificationOptions.OnSuccess Or DeliveryNotificationOptions.OnFailure
                For Each fileAttachment As FileAttachment In Attachments
                    mail.Attachments.Add(New System.Net.Mail.Attachment(New MemoryStream(fileAttachment.Content), fileAttachment.Name))
                Next
                _service.Deliver(mail, saveCopy)
            End Using
        End Sub
    End Class

End Namespace
