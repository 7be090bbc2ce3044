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

''' <summary>
''' A page of the messaging setup wizard: IsComplete checks and stores the page's entries, Finish
''' brings the page's controls up to date.
''' </summary>
Public Interface IStatusReporter
    Function IsComplete() As Boolean
    Sub Finish()
End Interface

Public Interface IGeneralSettingsApplier
    Sub Apply(ByVal settings As Messaging.GeneralProviderSettings)
End Interface

Public Interface ICredentialSettingsApplier
    Sub Apply(ByVal settings As Messaging.CredentialSettings)
End Interface

Public Interface ISmtpSettingsApplier
    Sub Apply(ByVal generalSettings As Messaging.GeneralProviderSettings, ByVal settings As Messaging.SMTPProviderSettings)
    Function SaveSettings() As Boolean
End Interface

Public Interface IProviderSettingsPanel
    Sub Apply(ByVal generalSettings As Messaging.GeneralProviderSettings, ByVal settings As Messaging.ExchangeProviderSettings)
End Interface

Public Interface ISettingsApplier
    Sub Apply(ByVal settings As Messaging.Settings)
End Interface
