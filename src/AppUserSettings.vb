Imports System.Configuration.ApplicationSettingsBase

Public Class AppUserSettings
    Inherits System.Configuration.ApplicationSettingsBase

    Private _upgraded As Boolean

    ''' <summary>
    ''' Shared synchronized wrapper returned by Instance and InstanceSettings.
    ''' </summary>
    Private Shared defaultInstance As AppUserSettings = CType(Synchronized(New AppUserSettings()), AppUserSettings)

    Public ReadOnly Property Upgraded As Boolean
        Get
            Return _upgraded
        End Get
    End Property

    Public Sub New()
        Me("Settings") = New UserSettings
        ' to empty/split hierarchy setting we set the settings key to vbnullstring
        SettingsKey = vbNullString
        _upgraded = False
    End Sub 'New

    Public Shared ReadOnly Property Instance() As AppUserSettings
        Get
            Return defaultInstance
        End Get
    End Property

    Public Shared ReadOnly Property InstanceSettings() As UserSettings
        Get
            Return defaultInstance.Settings
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Configuration.SettingsSerializeAs(Global.System.Configuration.SettingsSerializeAs.Xml)> _
    Public Property [Settings]() As UserSettings
        Get
            ' Recreated when Nothing, so this property never returns Nothing.
            If Me("Settings") Is Nothing Then
                Me("Settings") = New UserSettings
            End If

            Return CType(Me("Settings"), UserSettings)
        End Get
        Set(value As UserSettings)
            Me("Settings") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property SettingsVersion() As String
        Get
            Return CType(Me("SettingsVersion"), String)
        End Get
        Set(value As String)
            Me("SettingsVersion") = value
        End Set
    End Property

    ''' <summary>
    ''' Only upgrade an upgraded setting file if required.
    ''' </summary>
    ''' <remarks>
    ''' By always resetting these settings, all changes made to settings using set/get will be lost, 
    ''' even if reupgraded. There may be other acceptable ways of doing this - perhaps just prior to a reset.
    ''' </remarks>
    <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
    Public Overrides Sub Upgrade()
        ' Upgrade only when the stored version differs from the running one, so repeated calls
        ' within a version keep values changed since.
        If SettingsVersion <> My.Application.Info.Version.ToString Then
            Call MyBase.Upgrade()
            Settings.Upgrade()
            ' Recording the version makes later calls do nothing until the application version
            ' changes again.
            Me.SettingsVersion = My.Application.Info.Version.ToString
            ' Upgraded turns True only here and is never cleared.
            Me._upgraded = True
        End If
    End Sub

    <Global.System.Runtime.CompilerServices.MethodImpl(Global.System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
    Public Sub Reset()
        ' The version is stamped after the base reset, which would otherwise return it to its
        ' default.
        MyBase.Reset()
        settings.RecentProjects.Clear()
        ' Stamping the current version stops a later Upgrade call from pulling previous-version
        ' values back over the reset.
        Me.SettingsVersion = My.Application.Info.Version.ToString
    End Sub
End Class
