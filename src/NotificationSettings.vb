Imports Calbezo.Hazop.Messaging

Friend Class NotificationSettings
    Friend Property Mode As NotificationMode
    Friend Property ToRecipientIds As List(Of Guid)
    Friend Property CcRecipientIds As List(Of Guid)
    Friend Property BccRecipientIds As List(Of Guid)
    Friend Property TaskNotifications As List(Of PersonActionTaskNotification)

    ''' <summary>
    ''' All lists start empty, never Nothing, so callers can enumerate them directly. The mode
    ''' starts as Unset, which is zero.
    ''' </summary>
    Friend Sub New()
        Me.TaskNotifications = New List(Of PersonActionTaskNotification)()
        Me.ToRecipientIds = New List(Of Guid)()
        Me.CcRecipientIds = New List(Of Guid)()
        Me.BccRecipientIds = New List(Of Guid)()
        Me.Mode = NotificationMode.Unset
    End Sub

    Friend Enum NotificationMode
        Unset = 0
        Immediate = 1
        Scheduled = 2
    End Enum
End Class
