' Supplies the XSLT template file names for task and action notifications. Each class maps
' subject, text body and HTML body to the matching NotificationHelper template and asks for the
' file name on every read, so a Notification gets the current names each time it builds a subject
' or body.
Namespace Messaging
    Public Class TaskNotificationXSLTPaths
        Implements INotificationXSLTPaths

        ''' <summary>
        ''' Task templates; the action class below has the same shape with action templates.
        ''' </summary>
        Public ReadOnly Property GetBodyHTMLPath As String Implements INotificationXSLTPaths.GetBodyHTMLPath
            Get
                Return NotificationHelper.GetTemplateFileName(NotificationHelper.NotificationTemplate.TaskBodyHtml)
            End Get
        End Property

        Public ReadOnly Property GetBodyTextPath As String Implements INotificationXSLTPaths.GetBodyTextPath
            Get
                Return NotificationHelper.GetTemplateFileName(NotificationHelper.NotificationTemplate.TaskBodyText)
            End Get
        End Property

        Public ReadOnly Property GetSubjectPath As String Implements INotificationXSLTPaths.GetSubjectPath
            Get
                Return NotificationHelper.GetTemplateFileName(NotificationHelper.NotificationTemplate.TaskSubject)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Supplies the three XSLT template file names used for action notifications.
    ''' </summary>
    Public Class ActionNotificationXSLTPaths
        Implements INotificationXSLTPaths

        ''' <summary>
        ''' The members mirror TaskNotificationXSLTPaths, so a notification can switch templates by
        ''' taking the other implementation.
        ''' </summary>
        Public ReadOnly Property GetBodyHTMLPath As String Implements INotificationXSLTPaths.GetBodyHTMLPath
            Get
                Return NotificationHelper.GetTemplateFileName(NotificationHelper.NotificationTemplate.ActionBodyHtml)
            End Get
        End Property

        Public ReadOnly Property GetBodyTextPath As String Implements INotificationXSLTPaths.GetBodyTextPath
            Get
                Return NotificationHelper.GetTemplateFileName(NotificationHelper.NotificationTemplate.ActionBodyText)
            End Get
        End Property

        Public ReadOnly Property GetSubjectPath As String Implements INotificationXSLTPaths.GetSubjectPath
            Get
                Return NotificationHelper.GetTemplateFileName(NotificationHelper.NotificationTemplate.ActionSubject)
            End Get
        End Property
    End Class
End Namespace
