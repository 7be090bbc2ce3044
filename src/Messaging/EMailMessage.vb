Imports System.Text.RegularExpressions

Namespace Messaging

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
        Public ReadOnly Property ToRecipients As New List(Of EMailAddress)
        Public ReadOnly Property CcRecipients As New List(Of EMailAddress)
        Public ReadOnly Property BccRecipients As New List(Of EMailAddress)
        Public ReadOnly Property Attachments As New List(Of Attachment)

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

        Public Sub New(ByVal name As String, ByVal content As Byte())
            Me.Name = name
            Me.Content = content
        End Sub
    End Class

End Namespace
