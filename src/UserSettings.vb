''' <summary>
''' Holds a user's preferences, the window and control state of forms, and the list of recent
''' projects. It starts from the defaults set in the constructor, and saved values replace them.
''' AddRecentProject keeps RecentProjects in most-recent-first order with at most ten entries.
''' Upgrade fills the directory properties from AppUtilities the first time it runs on an instance
''' whose DirectoriesInitialised is False. CopyOptions moves the option values, but not layout,
''' control states or recent projects, from one instance to another. DirectoriesDiffer reports
''' whether the directory settings that matter for the current DirectoryMode differ between two
''' instances.
''' </summary>
Public Class UserSettings

#Region "Public Enumerations"

    Public Enum DateFormatType
        ShortDate
        LongDate
    End Enum

    Public Enum TimeFormatType
        Hour24
        Hour12
    End Enum

    Public Enum AnalysisTab
        Causes
        Consequences
        Safeguards
        Summary
        DeviationDetails
    End Enum

    ''' <summary>
    ''' DirectoryMode decides which paths DirectoriesDiffer compares: Parent checks only
    ''' DirectoryParent, Separate checks the seven individual directories, and UseDefault checks
    ''' none of them.
    ''' </summary>
    Public Enum DirectoryModeOptions
        UseDefault
        Parent
        Separate
    End Enum

#End Region

#Region "Public Fields"

    ''' <summary>
    ''' The main form's position, size and window state are plain fields, and CopyOptions does not
    ''' carry them over.
    ''' </summary>
    Public FormMainLocation As Point

    Public FormMainSize As Size

    Public FormMainWindowState As FormWindowState

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Each of these state properties starts with its own instance built from the same arguments,
    ''' so no two of them share an object; CopyOptions copies none of them.
    ''' </summary>
    Public Property SetupState As ControlState = New ControlState(-1, -1, False)

    Public Property CompaniesState As ControlState = New ControlState(-1, -1, False)

    Public Property SessionsState As ControlState = New ControlState(-1, -1, False)

    Public Property DrawingsState As ControlState = New ControlState(-1, -1, False)

    Public Property DrawingsLibraryState As ControlState = New ControlState(-1, -1, False)

    Public Property DeviationsState As ControlState = New ControlState(-1, -1, False)

    Public Property ParametersLibraryState As ControlState = New ControlState(-1, -1, False)

    Public Property ParametersState As ControlState = New ControlState(-1, -1, False)

    Public Property DeviationsLibraryState As ControlState = New ControlState(-1, -1, False)

    Public Property NodesState As ControlState = New ControlState(-1, -1, False)

    Public Property NodesLibraryState As ControlState = New ControlState(-1, -1, False)

    Public Property RiskRankingState As ControlState = New ControlState(-1, -1, False)

    Public Property StudyState As ControlState = New ControlState(-1, -1, False)

    Public Property StudyFindState As ControlState = New ControlState(-1, -1, False)

    Public Property AnalysisState As ControlState = New ControlState(-1, -1, False)

    Public Property AnalysisLibraryState As ControlState = New ControlState(-1, -1, False)

    Public Property ActionsState As ControlState = New ControlState(-1, -1, False)

    Public Property ActionsLibraryState As ControlState = New ControlState(-1, -1, False)

    ''' <summary>
    ''' Kept most recent first and capped at ten entries by AddRecentProject; the constructor
    ''' creates it empty.
    ''' </summary>
    Public Property RecentProjects As List(Of String)

    Public Property FormMainTabSelectedIndex As Integer

    Public Property StudyEditOnEntry As Boolean

    Public Property StudyToolExpanded As Boolean

    Public Property LastProjectDirectory As String

    Public Property LastLibraryDirectory As String

    Public Property LastTemplateDirectory As String

    Public Property LastLibraryBrowseDirectory As String

    Public Property ShowProjectSelectionDialog As Boolean

    Public Property CreateActionWhenExistingModified As Boolean

    Public Property DateFormat As DateFormatType

    Public Property TimeFormat As TimeFormatType

    Public Property UndoBufferSize As Integer

    Public Property UndoBufferUnlimited As Boolean

    Public Property UpdateMyDocumentsOnStartUp As Boolean

    Public Property PlaySound As Boolean

    Public Property ProjectBackup As Boolean

    Public Property ProjectBackupInterval As Integer

    Public Property SelectedAnalysisTab As AnalysisTab

    Public Property EnterpriseBindingName As String

    Public Property EnterpriseScheme As String

    Public Property EnterpriseHost As String

    Public Property EnterprisePort As Integer

    Public Property EnterpriseUserPrincipalName As String

    Public Property EnterpriseDownloadBufferSize As Integer

    Public Property EnterpriseUploadBufferSize As Integer

    Public Property DifferencingBindingName As String

    Public Property DifferencingScheme As String

    Public Property DifferencingHost As String

    Public Property DifferencingPort As Integer

    Public Property IsEnterpriseSetup As Boolean

    Public Property IsFirstRun61 As Boolean

    Public Property LicenseConfig As License.LicenseConfig

    Public Property MessagingSettings As Messaging.Settings

    Public Property StudyFontSizeScale As Integer

    ''' <summary>
    ''' The constructor leaves this False, so the first Upgrade call on a fresh instance fills the
    ''' directory properties; Upgrade then sets it so that later calls do not overwrite them.
    ''' </summary>
    Public Property DirectoriesInitialised As Boolean

    Public Property DirectoryMode As DirectoryModeOptions

    Public Property DirectoryParent As String

    Public Property DirectoryProjects As String

    Public Property DirectoryLibraries As String

    Public Property DirectoryTemplates As String

    Public Property DirectoryReports As String

    Public Property DirectoryMessaging As String

    Public Property DirectoryEnterpriseProjects As String

    Public Property DirectoryEnterpriseReports As String

    Public Property ProjectCollectionShowLibraries As Boolean

    Public Property AutoCompleteMode As TextBoxEx.AutoCompleteModeOptions

    Public Property AutoCompleteMaxListSize As Integer

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Starting values for a user with no saved settings; saved values replace them on load.
    ''' </summary>
    Public Sub New()
        RecentProjects = New List(Of String)
        LastProjectDirectory = ""
        LastLibraryDirectory = ""
        LastTemplateDirectory = ""
        LastLibraryBrowseDirectory = ""
        ShowProjectSelectionDialog = True
        UndoBufferSize = 50
        ProjectBackupInterval = 5
        IsFirstRun61 = True
        EnterpriseBindingName = ""
        EnterpriseScheme = ""
        EnterpriseHost = ""
        EnterprisePort = 80
        EnterpriseUserPrincipalName = ""
        ' Download and upload buffer sizes both start at 1048576, which is 1024 × 1024.
        EnterpriseDownloadBufferSize = 1048576
        EnterpriseUploadBufferSize = 1048576
        DifferencingBindingName = ""
        DifferencingScheme = ""
        DifferencingHost = ""
        DifferencingPort = 808
        LicenseConfig = New License.LicenseConfig
        MessagingSettings = New Messaging.Settings
        DirectoryParent = ""
        DirectoryProjects = ""
        DirectoryLibraries = ""
        DirectoryTemplates = ""
        DirectoryReports = ""
        DirectoryMessaging = ""
        DirectoryEnterpriseProjects = ""
        DirectoryEnterpriseReports = ""
        AutoCompleteMode = TextBoxEx.AutoCompleteModeOptions.StartsWith
        AutoCompleteMaxListSize = 20
    End Sub

#End Region

#Region "Public Read-only Properties"

    Public ReadOnly Property DateFormatAsDatePickerFormat As DateTimePickerFormat

        Get
            ' Any value other than LongDate, including ShortDate, maps to the short picker format.
            Return If(DateFormat = DateFormatType.LongDate, DateTimePickerFormat.Long, DateTimePickerFormat.Short)
        End Get

    End Property

    Public ReadOnly Property TimeFormatAsDatePickerFormat As String

        Get
            ' The "hh" and "tt" pattern gives a 12-hour clock with an AM/PM designator, so 14:05
            ' shows as 02:05 PM in a culture that uses those designators; "HH:mm" shows 14:05.
            Return If(TimeFormat = UserSettings.TimeFormatType.Hour12, "hh:mm tt", "HH:mm")
        End Get

    End Property

    Public ReadOnly Property DateFormatAsFormatString As String

        Get
            ' Composite format strings for String.Format: "{0:D}" uses the culture's long date
            ' pattern and "{0:d}" its short date pattern.
            Return If(DateFormat = UserSettings.DateFormatType.LongDate, "{0:D}", "{0:d}")
        End Get

    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Moves Filename to the top of RecentProjects and ignores Nothing or blank names; the name is
    ''' stored exactly as passed, without trimming.
    ''' </summary>
    Public Sub AddRecentProject(Filename As String)

        If Filename Is Nothing Then
            Return
        End If

        If Filename.Trim = "" Then
            Return
        End If

        ' Check if already in list
        Dim ix As Integer
        For ix = 0 To Me.RecentProjects.Count - 1
            ' The match ignores letter case because ToLower is applied to both sides, so
            ' "C:\A.prj" and "c:\a.prj" count as the same project.
            If Me.RecentProjects(ix).ToLower = Filename.ToLower Then
                ' found already in list
                Exit For
            End If
        Next
        ' If no match is found, the loop ends with ix equal to Count, so this test is false and
        ' nothing is removed; if a match is found, Exit For leaves ix on the matching index.
        If ix <= Me.RecentProjects.Count - 1 Then
            ' remove from list (we'll insert it at the top)
            Me.RecentProjects.RemoveAt(ix)
        End If

        ' insert into list
        Me.RecentProjects.Insert(0, Filename)

        ' trim list to max of 10 entries
        For ix = Me.RecentProjects.Count - 1 To 10 Step -1
            ' Walking down from the last index to 10 removes every entry past the tenth; for
            ' example, 10 entries plus a new one make 11, and only index 10 is dropped. An
            ' existing entry that moved to the top leaves the count unchanged, so nothing is
            ' removed.
            Me.RecentProjects.RemoveAt(ix)
        Next

    End Sub

    ''' <summary>
    ''' Runs the directory setup only while DirectoriesInitialised is False, then sets the flag so
    ''' that repeated calls leave the directories as they are.
    ''' </summary>
    Public Sub Upgrade()

        If Not Me.DirectoriesInitialised Then
            InitialiseDirectories()
            Me.DirectoriesInitialised = True
        End If

    End Sub

    ''' <summary>
    ''' Copies the option values from source, which must not be Nothing because its members are read
    ''' directly. Among the members left unchanged are the main form layout, every ControlState
    ''' property, RecentProjects, LastLibraryBrowseDirectory, LicenseConfig, MessagingSettings,
    ''' IsEnterpriseSetup and DirectoriesInitialised.
    ''' </summary>
    Public Sub CopyOptions(ByVal source As UserSettings)

        With Me
            Me.DateFormat = source.DateFormat
            Me.TimeFormat = source.TimeFormat
            Me.UpdateMyDocumentsOnStartUp = source.UpdateMyDocumentsOnStartUp
            Me.PlaySound = source.PlaySound
            Me.ShowProjectSelectionDialog = source.ShowProjectSelectionDialog
            Me.UndoBufferSize = source.UndoBufferSize
            Me.UndoBufferUnlimited = source.UndoBufferUnlimited
            Me.ProjectBackup = source.ProjectBackup
            Me.ProjectBackupInterval = source.ProjectBackupInterval
            Me.DirectoryMode = source.DirectoryMode
            Me.DirectoryParent = source.DirectoryParent
            Me.DirectoryProjects = source.DirectoryProjects
            Me.DirectoryLibraries = source.DirectoryLibraries
            Me.DirectoryTemplates = source.DirectoryTemplates
            Me.DirectoryReports = source.DirectoryReports
            Me.DirectoryMessaging = source.DirectoryMessaging
            Me.DirectoryEnterpriseProjects = source.DirectoryEnterpriseProjects
            Me.DirectoryEnterpriseReports = source.DirectoryEnterpriseReports
            Me.LastProjectDirectory = source.LastProjectDirectory
            Me.LastTemplateDirectory = source.LastTemplateDirectory
            Me.LastLibraryDirectory = source.LastLibraryDirectory
            Me.AutoCompleteMode = source.AutoCompleteMode
            Me.AutoCompleteMaxListSize = source.AutoCompleteMaxListSize

            Me.EnterpriseBindingName = source.EnterpriseBindingName
            Me.EnterpriseHost = source.EnterpriseHost
            Me.EnterpriseScheme = source.EnterpriseScheme
            Me.EnterpriseUserPrincipalName = source.EnterpriseUserPrincipalName
            Me.EnterprisePort = source.EnterprisePort

            Me.EnterpriseDownloadBufferSize = source.EnterpriseDownloadBufferSize
            Me.EnterpriseUploadBufferSize = source.EnterpriseUploadBufferSize

            Me.DifferencingBindingName = source.DifferencingBindingName
            Me.DifferencingHost = source.DifferencingHost
            Me.DifferencingScheme = source.DifferencingScheme
            Me.DifferencingPort = source.DifferencingPort
        End With

    End Sub

    ''' <summary>
    ''' Returns True as soon as a relevant difference is found. For example, two instances both in
    ''' UseDefault mode with different DirectoryProjects give False, while two in Separate mode that
    ''' differ only in DirectoryReports give True.
    ''' </summary>
    Friend Function DirectoriesDiffer(ByVal other As UserSettings) As Boolean
        With Me
            If .DirectoryMode <> other.DirectoryMode Then
                Return True
            ' In Parent mode the separate directories are not compared, even if they differ.
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Parent Then
                If Not .DirectoryParent = other.DirectoryParent Then
                    Return True
                End If
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Separate Then
                If Not .DirectoryProjects = other.DirectoryProjects Then
                    Return True
                ElseIf Not .DirectoryLibraries = other.DirectoryLibraries Then
                    Return True
                ElseIf Not .DirectoryTemplates = other.DirectoryTemplates Then
                    Return True
                ElseIf Not .DirectoryReports = other.DirectoryReports Then
                    Return True
                ElseIf Not .DirectoryMessaging = other.DirectoryMessaging Then
                    Return True
                ElseIf Not .DirectoryEnterpriseProjects = other.DirectoryEnterpriseProjects Then
                    Return True
                ElseIf Not .DirectoryEnterpriseReports = other.DirectoryEnterpriseReports Then
                    Return True
                End If
            End If
        End With

        ' Reached when the modes match and every compared path is equal, or when both instances
        ' use UseDefault.
        Return False

    End Function

    ''' <summary>
    ''' Sets the mode to UseDefault and fills both the parent directory and every separate directory
    ''' from AppUtilities, so all of them hold a value whichever mode is chosen later.
    ''' </summary>
    Private Sub InitialiseDirectories()
        Me.DirectoryMode = DirectoryModeOptions.UseDefault
        Me.DirectoryParent = AppUtilities.GetDocumentsRoot()
        Me.DirectoryProjects = AppUtilities.GetProjectsDefaultPath()
        Me.DirectoryLibraries = AppUtilities.GetLibrariesDefaultPath()
        Me.DirectoryTemplates = AppUtilities.GetTemplatesDefaultPath()
        Me.DirectoryReports = AppUtilities.GetReportsDefaultPath()
        Me.DirectoryMessaging = AppUtilities.GetMessagingDefaultPath()
        Me.DirectoryEnterpriseProjects = AppUtilities.GetEnterpriseProjectsDefaultPath()
        Me.DirectoryEnterpriseReports = AppUtilities.GetEnterpriseReportsDefaultPath()
    End Sub

#End Region

End Class
