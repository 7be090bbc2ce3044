Namespace Messaging
    Public Class TaskNotification
        Inherits Notification

        Public Property Task As TaskEx

        Public Sub New()
            ClearTask()
        End Sub

        Friend Sub New(ByVal messagingSettingsXSLTPaths As INotificationXSLTPaths, ByVal hazop As Data.Hazop, ByVal taskID As Guid)
            MyBase.New(messagingSettingsXSLTPaths)

            ClearTask()

            ' The task ID must match exactly one task in hazop.Tasks, or Single throws before Task
            ' is set.
            Me.Task = New TaskEx(hazop, (From task1 As Data.Task In hazop.Tasks Where task1.ID = taskID).Single)
        End Sub

        Friend Sub ClearTask()
            Me.Task = Nothing
        End Sub

        ''' <summary>
        ''' Serializes as TaskNotification, so the XSLT template sees this type's properties,
        ''' including Task.
        ''' </summary>
        Friend Overrides Function GetXMLTransform(xsltFilename As String) As String
            Return XSLT.TransformToString(NotificationHelper.SerializeToXmlDocument(Me, GetType(TaskNotification)), xsltFilename)
        End Function
    End Class
End Namespace
