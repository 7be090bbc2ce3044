' Holds the reports for one report notification and turns them into text by serializing the whole
' notification as XML and applying an XSLT file. ReportNotificationControl pairs such a
' notification, wired to the report templates, with three lists of person IDs for To, Cc and Bcc.
Namespace Messaging
    ''' <summary>
    ''' The returned html from the messaging service will embed report details within it.  These details are stored
    ''' in Body with a number of placeholders.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ReportNotification
        Inherits Notification

        Public Property Reports As List(Of Report)

        ''' <summary>
        ''' Sets no XSLT paths, so GetSubject and GetBody only work on an instance built with the
        ''' Friend constructor.
        ''' </summary>
        Public Sub New()
            Initialise()
        End Sub

        Friend Sub New(ByVal messagingSettingsXSLTPaths As INotificationXSLTPaths)
            MyBase.New(messagingSettingsXSLTPaths)

            Initialise()
        End Sub

        Private Sub Initialise()
            Me.Reports = New List(Of Report)
        End Sub

        Friend Overrides Function GetXMLTransform(xsltFilename As String) As String
            Return XSLT.TransformToString(NotificationHelper.SerializeToXmlDocument(Me, GetType(ReportNotification)), xsltFilename)
        End Function
    End Class

    Public Class ReportNotificationControl
        Friend Property ToPersonIds As List(Of Guid)
        Friend Property CcPersonIds As List(Of Guid)
        Friend Property BccPersonIds As List(Of Guid)
        Friend Property ReportNotification As ReportNotification

        Friend Sub New()
            Me.ReportNotification = New ReportNotification(New ReportNotificationXSLTPaths)

            ToPersonIds = New List(Of Guid)
            CcPersonIds = New List(Of Guid)
            BccPersonIds = New List(Of Guid)
        End Sub

    End Class

End Namespace
