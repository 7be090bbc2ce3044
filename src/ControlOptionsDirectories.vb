' Backs an options page where the user picks where working folders live: the default documents
' root, one parent folder, or a separate folder per area. LoadData copies a UserSettings object
' into the radio buttons and text boxes and keeps a reference to it. SaveData writes the chosen
' mode and validated paths back into that same object. Radio changes enable the one panel that
' matches the mode, and browse buttons fill their text box from a folder dialog.
Imports Calbezo.Reporting

Public Class ControlOptionsDirectories

    ''' <summary>
    ''' Last folder picked in any browse dialog, shared by all buttons so the next dialog opens
    ''' there; empty means the dialog keeps its own starting path.
    ''' </summary>
    Private folder As String = ""
    ''' <summary>
    ''' Set by LoadData and changed in place by SaveData, so LoadData must run before SaveData.
    ''' </summary>
    Private userSettings As UserSettings

    Public Sub New()

        MyBase.New()

        Me.InitializeComponent()

        ' All three radios share one handler, which re-reads every radio, so it does not matter
        ' which one raised the event.
        AddHandler rdbDefault.CheckedChanged, AddressOf changeDirectoryRadio_CheckedChanged
        AddHandler rdbParentDirectory.CheckedChanged, AddressOf changeDirectoryRadio_CheckedChanged
        AddHandler rdbSeparateDirectories.CheckedChanged, AddressOf changeDirectoryRadio_CheckedChanged

        ' All browse buttons share one handler, which finds the target text box by comparing the
        ' sender.
        AddHandler btnSelectParentDirectory.Click, AddressOf buttonSelectDirectory_Click
        AddHandler btnSelectProjects.Click, AddressOf buttonSelectDirectory_Click
        AddHandler btnSelectLibraries.Click, AddressOf buttonSelectDirectory_Click
        AddHandler btnSelectTemplates.Click, AddressOf buttonSelectDirectory_Click
        AddHandler btnSelectReports.Click, AddressOf buttonSelectDirectory_Click
        AddHandler btnSelectMessaging.Click, AddressOf buttonSelectDirectory_Click
        AddHandler btnSelectEnterpriseProjects.Click, AddressOf buttonSelectDirectory_Click
        AddHandler btnSelectEnterpriseReports.Click, AddressOf buttonSelectDirectory_Click
    End Sub

    Public Overloads Sub LoadData(ByVal settings As UserSettings)
        userSettings = settings

        With userSettings
            ' When this changes a radio's state it raises CheckedChanged, which enables the
            ' matching panel.
            If .DirectoryMode = UserSettings.DirectoryModeOptions.UseDefault Then
                Me.rdbDefault.Checked = True
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Parent Then
                Me.rdbParentDirectory.Checked = True
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Separate Then
                Me.rdbSeparateDirectories.Checked = True
            End If

            ' Shows the computed documents root for display only; SaveData never reads this box
            ' back.
            Me.txtDefaultDirectory.Text = AppUtilities.GetDocumentsRoot()
            Me.txtParentDirectory.Text = .DirectoryParent

            Me.txtProjects.Text = .DirectoryProjects
            Me.txtLibraries.Text = .DirectoryLibraries
            Me.txtTemplates.Text = .DirectoryTemplates
            Me.txtReports.Text = .DirectoryReports
            Me.txtMessaging.Text = .DirectoryMessaging
            Me.txtEnterpriseProjects.Text = .DirectoryEnterpriseProjects
            Me.txtEnterpriseReports.Text = .DirectoryEnterpriseReports
        End With
    End Sub

    ''' <summary>
    ''' Returns False if any checked directory fails validation; the mode is stored even then.
    ''' </summary>
    Public Overloads Function SaveData() As Boolean
        Dim errMsg As String = ""
        Dim result As Boolean = True

        With Me.userSettings
            ' In default mode no path is checked, so the result stays True.
            If rdbDefault.Checked Then
                .DirectoryMode = UserSettings.DirectoryModeOptions.UseDefault
            Else
                If rdbParentDirectory.Checked Then
                    .DirectoryMode = UserSettings.DirectoryModeOptions.Parent
                    If Not Me.txtParentDirectory.ValidateDirectory("Directory", errMsg, .DirectoryParent) Then result = False
                ElseIf rdbSeparateDirectories.Checked Then
                    .DirectoryMode = UserSettings.DirectoryModeOptions.Separate
                    ' Each check is a separate If with no early exit, so every box is validated
                    ' and every failure is counted, not only the first.
                    If Not Me.txtProjects.ValidateDirectory("Projects", errMsg, .DirectoryProjects) Then result = False
                    If Not Me.txtLibraries.ValidateDirectory("Libraries", errMsg, .DirectoryLibraries) Then result = False
                    If Not Me.txtTemplates.ValidateDirectory("Templates", errMsg, .DirectoryTemplates) Then result = False
                    If Not Me.txtReports.ValidateDirectory("Reports", errMsg, .DirectoryReports) Then result = False
                    If Not Me.txtMessaging.ValidateDirectory("Messaging", errMsg, .DirectoryMessaging) Then result = False
                    If Not Me.txtEnterpriseProjects.ValidateDirectory("Enterprise projects", errMsg, .DirectoryEnterpriseProjects) Then result = False
                    If Not Me.txtEnterpriseReports.ValidateDirectory("Enterprise reports", errMsg, .DirectoryEnterpriseReports) Then result = False

                    ' A single summary message follows all seven checks, for example one message
                    ' when two of them fail.
                    If Not result Then
                        AppUtilities.ShowOwnedMessage(Me, Service.ST("One or more directories do not exist."))
                    End If
                End If
            End If
        End With

        Return result
    End Function

    ''' <summary>
    ''' Errors are shown in a dialog, not thrown, so a failure cannot escape the UI event.
    ''' </summary>
    Private Sub changeDirectoryRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.setDirectoryControls()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub buttonSelectDirectory_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim txtBox As TextBox = Nothing

            If sender Is btnSelectParentDirectory Then
                txtBox = Me.txtParentDirectory
            ElseIf sender Is btnSelectParentDirectory Then
                txtBox = Me.txtParentDirectory
            ElseIf sender Is btnSelectProjects Then
                txtBox = Me.txtProjects
            ElseIf sender Is btnSelectLibraries Then
                txtBox = Me.txtLibraries
            ElseIf sender Is btnSelectTemplates Then
                txtBox = Me.txtTemplates
            ElseIf sender Is btnSelectReports Then
                txtBox = Me.txtReports
            ElseIf sender Is btnSelectMessaging Then
                txtBox = Me.txtMessaging
            ElseIf sender Is btnSelectEnterpriseProjects Then
                txtBox = Me.txtEnterpriseProjects
            ElseIf sender Is btnSelectEnterpriseReports Then
                txtBox = Me.txtEnterpriseReports
            End If

            ' Using disposes the dialog after each browse, whether or not the user confirms.
            Using dlg As New FolderBrowserDialog
                dlg.ShowNewFolderButton = True
                If folder <> "" Then dlg.SelectedPath = folder
                ' On Cancel, both the text box and the remembered folder are left unchanged.
                If dlg.ShowDialog = DialogResult.OK Then
                    folder = dlg.SelectedPath
                    txtBox.Text = dlg.SelectedPath
                End If
            End Using
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enables exactly one of the three panels to match the checked radio. If no radio is checked,
    ''' the panels keep their current state.
    ''' </summary>
    Private Sub setDirectoryControls()
        If Me.rdbDefault.Checked Then
            Me.tblDefaultDirectory.Enabled = True
            Me.tblParentDirectory.Enabled = False
            Me.tblSeparateDirectories.Enabled = False
        ElseIf Me.rdbParentDirectory.Checked Then
            Me.tblDefaultDirectory.Enabled = False
            Me.tblParentDirectory.Enabled = True
            Me.tblSeparateDirectories.Enabled = False

        ElseIf Me.rdbSeparateDirectories.Checked Then
            Me.tblDefaultDirectory.Enabled = False
            Me.tblParentDirectory.Enabled = False
            Me.tblSeparateDirectories.Enabled = True
        End If
    End Sub

End Class
