' Gathers helpers for email notifications: mapping each template kind to its XSLT file in the
' messaging folder, turning person ids into To, Cc and Bcc recipients, listing people whose
' addresses fail validation, adding recipients to a message and serializing an object into an
' XmlDocument. BuildAllRecipients is the shared path, resolving each id against the project's
' persons. Both the address check and AddRecipientsToMessage walk its result, so they see the same
' recipients in the same To, Cc, Bcc order.
Imports Calbezo.Hazop.Messaging
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization

Friend Class NotificationHelper

    ''' <summary>
    ''' Values run in threes per notification kind (subject, plain text body, HTML body), and
    ''' GetTemplateFileName maps each one to its own file.
    ''' </summary>
    Friend Enum NotificationTemplate
        ActionSubject = 0
        ActionBodyText = 1
        ActionBodyHtml = 2
        TaskSubject = 3
        TaskBodyText = 4
        TaskBodyHtml = 5
        ReportSubject = 6
        ReportBodyText = 7
        ReportBodyHtml = 8
    End Enum

    Friend Shared Function GetTemplateFileName(ByVal template As NotificationTemplate) As String
        Select Case template
            Case NotificationTemplate.ActionSubject
                Return AppUtilities.GetMessagingFilePath("ActionNotificationSubject.xslt")
            Case NotificationTemplate.ActionBodyText
                Return AppUtilities.GetMessagingFilePath("ActionNotificationBodyText.xslt")
            Case NotificationTemplate.ActionBodyHtml
                Return AppUtilities.GetMessagingFilePath("ActionNotificationBodyHTML.xslt")
            Case NotificationTemplate.TaskSubject
                Return AppUtilities.GetMessagingFilePath("TaskNotificationSubject.xslt")
            Case NotificationTemplate.TaskBodyText
                Return AppUtilities.GetMessagingFilePath("TaskNotificationBodyText.xslt")
            Case NotificationTemplate.TaskBodyHtml
                Return AppUtilities.GetMessagingFilePath("TaskNotificationBodyHTML.xslt")
            Case NotificationTemplate.ReportSubject
                Return AppUtilities.GetMessagingFilePath("ReportNotificationSubject.xslt")
            Case NotificationTemplate.ReportBodyText
                Return AppUtilities.GetMessagingFilePath("ReportNotificationBodyText.xslt")
            Case NotificationTemplate.ReportBodyHtml
                Return AppUtilities.GetMessagingFilePath("ReportNotificationBodyHTML.xslt")
            ' Any value outside the nine members, such as an integer cast to the enum, yields an
            ' empty string instead of a path.
            Case Else
                Return ""
        End Select
    End Function

    Friend Shared Sub ShowMessagingSetupReminder(ByVal owner As IWin32Window)
        AppUtilities.ShowOwnedMessage(owner, Translation.TranslateText("Select Setup Messaging to run the Setup Wizard and configure messaging.") & vbCrLf & vbCrLf & Translation.TranslateText("You can continue but will not be able to send emails."))
    End Sub

    Friend Shared Function BuildRecipients(ByVal project As Calbezo.Hazop.Data.Hazop, ByVal personIds As List(Of Guid), ByVal recipientType As Recipient.TypeOptions) As List(Of Recipient)
        Dim recipients As New List(Of Recipient)
        Dim personId As Guid
        For Each personId In personIds

            ' Single throws unless exactly one project person has this id, so every id in the list
            ' must match one person. An id repeated in the list adds that person twice.
            Dim matchedPerson As Calbezo.Hazop.Data.Person = (From candidate As Calbezo.Hazop.Data.Person In project.Persons Where candidate.ID = personId Select candidate).Single
            recipients.Add(New Recipient(matchedPerson, recipientType))
        Next personId
        Return recipients
    End Function

    ''' <summary>
    ''' Order is kept within each list, and an id present in both the To and Cc lists gives two
    ''' recipients.
    ''' </summary>
    Friend Shared Function BuildAllRecipients(ByVal project As Calbezo.Hazop.Data.Hazop, ByVal toIds As List(Of Guid), ByVal ccIds As List(Of Guid), ByVal bccIds As List(Of Guid)) As List(Of Recipient)
        Dim recipients As List(Of Recipient) = New List(Of Recipient)
        recipients.AddRange(BuildRecipients(project, toIds, Recipient.TypeOptions.ToRecipient))
        recipients.AddRange(BuildRecipients(project, ccIds, Recipient.TypeOptions.CcRecipient))
        recipients.AddRange(BuildRecipients(project, bccIds, Recipient.TypeOptions.BccRecipient))
        Return recipients
    End Function

    ''' <summary>
    ''' Each entry reads as the person's label, a comma, the translated "email address:" text and
    ''' the address in single quotes.
    ''' </summary>
    Friend Shared Function FindInvalidEmailAddresses(ByVal project As Calbezo.Hazop.Data.Hazop, ByVal toIds As List(Of Guid), ByVal ccIds As List(Of Guid), ByVal bccIds As List(Of Guid)) As List(Of String)
        Dim strs As List(Of String) = New List(Of String)
        For Each item As Recipient In BuildAllRecipients(project, toIds, ccIds, bccIds)
            If (Not EMailAddress.IsValidEmailAddress(item.Person.EMail)) Then
                strs.Add(item.Person.Label() & ", " & Translation.TranslateText("email address:") & " '" & item.Person.EMail & "'")
            End If
        Next
        Return strs
    End Function

    ''' <summary>
    ''' Each recipient's stored address is wrapped in an EMailAddress with its To, Cc or Bcc type.
    ''' FindInvalidEmailAddresses walks the same list, so it checks exactly these addresses.
    ''' </summary>
    Friend Shared Sub AddRecipientsToMessage(ByVal message As EMailMessage, ByVal project As Calbezo.Hazop.Data.Hazop, ByVal toIds As List(Of Guid), ByVal ccIds As List(Of Guid), ByVal bccIds As List(Of Guid))
        For Each item As Recipient In BuildAllRecipients(project, toIds, ccIds, bccIds)
            message.AddRecipient(item.Type, New EMailAddress(item.Person.EMail))
        Next
    End Sub

    Friend Shared Function SerializeToXmlDocument(ByVal value As Object, ByVal valueType As Type) As XmlDocument
        Dim document As XmlDocument = New XmlDocument()
        Dim stream As MemoryStream = New MemoryStream()
        Dim serializer As XmlSerializer = New XmlSerializer(valueType)
        Using writer As XmlTextWriter = New XmlTextWriter(stream, Encoding.UTF8)
            writer.Formatting = System.Xml.Formatting.Indented
            serializer.Serialize(stream, value)
            ' Rewinding is needed because Load reads from the current position, which after
            ' serializing is the end of the stream.
            stream.Position = 0
            document.Load(stream)
        End Using
        Return document
    End Function
End Class
