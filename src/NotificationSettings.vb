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

Namespace Messaging

    ''' <summary>
    ''' A person of the project and the way (To, Cc or Bcc) a message goes to them.
    ''' </summary>
    Public Class Recipient

        Public Enum TypeOptions
            ToRecipient
            CcRecipient
            BccRecipient
        End Enum

        Public Property Person As Data.Person
        Public Property Type As TypeOptions

        Public Sub New(ByVal person As Data.Person, ByVal type As TypeOptions)
            Me.Person = person
            Me.Type = type
        End Sub

        Public ReadOnly Property TypeAsText As String
            Get
                Select Case Type
                    Case TypeOptions.CcRecipient
                        Return Translation.TranslateText("Cc")
                    Case TypeOptions.BccRecipient
                        Return Translation.TranslateText("Bcc")
                    Case Else
                        Return Translation.TranslateText("To")
                End Select
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The actions and tasks selected for notification of one responsible person.
    ''' </summary>
    Public Class PersonActionTaskNotification
        Public Property PersonID As Guid
        Public Property ActionIDs As New List(Of Guid)
        Public Property TaskIDs As New List(Of Guid)
    End Class

End Namespace

''' <summary>
''' Shapes shared by the messaging pages and notifications.
''' </summary>
Public Interface ITextProvider
    Function GetText(ByVal html As Boolean) As String
    Function GetTitle() As String
End Interface

''' <summary>
''' A page hosted by ControlMessaging (setup, action notifications, report notifications).
''' </summary>
Public Interface ISettingsPage
    Sub Initialize(ByVal hazop As Data.Hazop, ByVal settings As Messaging.Settings)
    Function Validate(ByVal allowExitOnError As Boolean) As Boolean
    Sub ShowHelp(ByVal hevent As HelpEventArgs)
End Interface

''' <summary>
''' A step of the action notification pages.
''' </summary>
Friend Interface IHazopDialog
    Sub Initialize(ByVal hazop As Data.Hazop, ByVal settings As Messaging.Settings, ByVal notificationSettings As NotificationSettings)
    Function ApplyChanges(ByVal allowExitOnError As Boolean) As Boolean
    Sub ShowHelp(ByVal hevent As HelpEventArgs)
    Sub Reset()
End Interface

''' <summary>
''' A step of the report notification pages.
''' </summary>
Friend Interface IReportNotificationDialog
    Sub Initialize(ByVal hazop As Data.Hazop, ByVal settings As Messaging.Settings, ByVal reportNotificationControl As Messaging.ReportNotificationControl)
    Function ApplyChanges(ByVal allowExitOnError As Boolean) As Boolean
    Sub ShowHelp(ByVal hevent As HelpEventArgs)
    Sub Reset()
End Interface
