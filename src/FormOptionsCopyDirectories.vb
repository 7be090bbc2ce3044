' Copies a fixed list of seven named subfolders from a chosen source root into the target folders
' described by the settings passed to the constructor. Radio buttons choose the source: the
' documents root, the common documents path, or a folder typed or browsed into the text box.
' RefreshControls keeps the text box in step with the first two choices. On OK, PerformCopy builds
' the target list from the settings' directory mode and copies each existing source subfolder
' through a FileCopier, whose progress messages appear in the status label. Failures are gathered
' into one message and flagged in CopyErrors before the dialog closes with OK.
Imports Calbezo.Reporting

Public Class FormOptionsCopyDirectories

#Region "Properties"
    ''' <summary>
    ''' PerformCopy resets this to False on each run and sets it to True when any folder is listed
    ''' as failed, so callers can read it after the dialog closes.
    ''' </summary>
    Public Property CopyErrors As Boolean
        Get
            Return m_CopyErrors
        End Get
        Set(ByVal value As Boolean)
            m_CopyErrors = value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' The settings argument supplies the directory mode and target paths that PerformCopy reads
    ''' when OK is pressed.
    ''' </summary>
    Public Sub New(ByVal originalSettings As UserSettings, ByVal settings As UserSettings)
        m_OriginalSettings = originalSettings
        m_Settings = settings

        ' Initialize components
        InitializeComponent()

        ' Handlers are attached after InitializeComponent because the controls exist only then.
        ' Choosing rdbSpecifiedSource has no handler of its own, so the text box keeps whatever it
        ' last held.
        AddHandler rdbInstallationDefaults.CheckedChanged, AddressOf Me.RadioButton_CheckChanged
        AddHandler rdbMyDocuments.CheckedChanged, AddressOf Me.RadioButton_CheckChanged
        AddHandler btnOK.Click, AddressOf Me.Button_Click
        AddHandler btnCancel.Click, AddressOf Me.Button_Click
        AddHandler btnSelect.Click, AddressOf Me.Button_Click
        AddHandler Me.HelpButtonClicked, AddressOf Me.FormOptionsCopyDirectories_HelpButtonClicked

        ' Set the default source
        RefreshControls()
    End Sub
#End Region

#Region "Methods"
    Private Sub RadioButton_CheckChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Handle the check changed
            RefreshControls()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' All three buttons share this handler and are told apart by sender identity. Any sender other
    ''' than Cancel or OK is treated as the folder-select button.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Handle the button click
            If sender Is btnCancel Then
                DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            ElseIf sender Is btnOK Then
                ' PerformCopy returns True even when folders fail, so OK closes the dialog and
                ' failures are reported through CopyErrors. An exception thrown during the copy
                ' lands in the Catch below and leaves the dialog open.
                If PerformCopy() = True Then
                    DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            Else
                ' Get the directory
                Using browser As New System.Windows.Forms.FolderBrowserDialog()
                    browser.ShowNewFolderButton = True
                    ' Starting the browser at the current text opens it on that folder. When the
                    ' text is empty, the browser keeps its own default.
                    If txtSource.Text <> "" Then
                        browser.SelectedPath = txtSource.Text
                    End If

                    If browser.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' Set the source text
                        txtSource.Text = browser.SelectedPath
                    End If
                End Using
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Matches the FileCopier.ProgressHandler signature. Refresh repaints the label at once, so
    ''' each message shows while the copy call is still running.
    ''' </summary>
    Private Sub SetReportStatus(ByVal sender As Object, ByVal message As String)
        Try
            lblStatus.Text = message
            lblStatus.Refresh()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Function PerformCopy() As Boolean
        Dim errorText As String = ""
        Dim errorMessage As String = ""

        ' Get the source
        Dim source As String = ""

        ' Get the copy object
        Dim directoryCopy As New FileCopier

        ' Set the report status delegate
        AddHandler directoryCopy.FileCopyProcess, New FileCopier.ProgressHandler(AddressOf SetReportStatus)

        ' Get the source directory
        If rdbMyDocuments.Checked = True Then
            ' Use the My Documents directory
            source = AppUtilities.GetDocumentsRoot()
        ElseIf rdbInstallationDefaults.Checked = True Then
            source = AppUtilities.GetCommonDocumentsPath()
        ElseIf rdbSpecifiedSource.Checked = True Then
            ' Use the source box
            source = txtSource.Text
        End If

        ' Save the result
        Me.CopyErrors = False

        With m_Settings
            ' In UseDefault mode nothing is copied and CopyErrors stays False.
            If .DirectoryMode = UserSettings.DirectoryModeOptions.UseDefault Then
                ' Use the installation directory

            Else
                ' Copy to required location
                Dim Dirs() As String = _
                    {"Projects", "Libraries", "Templates", "Reports", "Messaging", "Enterprise Projects", "Enterprise Reports"}

                ' Declaring the upper bound 6 gives seven slots, indexes 0 to 6, one for each
                ' entry in Dirs.
                Dim targetDirs(6) As String
                If .DirectoryMode = UserSettings.DirectoryModeOptions.Parent Then
                    ' Copy the directories to the single parent directory
                    For i As Integer = 0 To Dirs.Count - 1
                        ' For example, with DirectoryParent "D:\Work", Dirs(3) "Reports" gives the
                        ' target "D:\Work\Reports".
                        targetDirs(i) = System.IO.Path.Combine(.DirectoryParent, Dirs(i))
                    Next
                ' The order of this array must match Dirs, because the loop below pairs source and
                ' target by index.
                ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Separate Then
                    ' Separate directories
                    targetDirs = {.DirectoryProjects, .DirectoryLibraries, .DirectoryTemplates, .DirectoryReports, _
                        .DirectoryMessaging, .DirectoryEnterpriseProjects, .DirectoryEnterpriseReports}
                End If

                ' Check for each directory
                For i As Integer = 0 To Dirs.Count - 1
                    Dim directory As Object

                    ' Add in the first directory
                    directory = System.IO.Path.Combine(source, Dirs(i))
                    ' A missing source subfolder is recorded as an error, and the loop goes on
                    ' with the remaining folders.
                    If System.IO.Directory.Exists(CStr(directory)) Then
                        ' This directory exists, copy it
                        If Not Copy(directoryCopy, CStr(directory), targetDirs(i), errorMessage) Then
                            ' Two line breaks separate the entries in the combined message.
                            errorText += errorMessage + vbCrLf + vbCrLf
                        End If
                    Else
                        ' Source folder doesn't exist
                        errorText += Service.ST("Source folder does not exist:") + " " + directory + vbCrLf + vbCrLf
                    End If
                Next
                ' One message lists every failure at the end, so a problem with one folder does
                ' not stop the others from being copied.
                If errorText <> "" Then
                    ' Report the error
                    AppUtilities.ShowOwnedMessage(Me, Service.ST("The following folders could not be copied:") + vbCrLf + vbCrLf + errorText)
                    Me.CopyErrors = True
                End If
            End If
        End With

        Return True
    End Function

    ''' <summary>
    ''' Returns False with a message when the trimmed source and target are the same text. Otherwise
    ''' it copies using the overwrite checkbox and returns True. Exceptions from the copier are not
    ''' caught here.
    ''' </summary>
    Private Function Copy(ByVal copier As FileCopier, ByVal sourceDir As String, ByVal targetDir As String, ByRef errorMessage As String) As Boolean
        If sourceDir.Trim = targetDir.Trim Then
            ' This is the same directory
            errorMessage = Service.ST("Cannot copy the source directory to the identical target directory:") + " " + targetDir
            Return False
        Else
            ' Copy the directory
            copier.CopyDirectoryContents(sourceDir, targetDir, chkOverwrite.Checked)
            Return True
        End If
    End Function

    ''' <summary>
    ''' When the specified-source option is chosen, the text box is left unchanged so the user's
    ''' entry survives.
    ''' </summary>
    Private Sub RefreshControls()
        If rdbMyDocuments.Checked = True Then
            ' Use the My Documents directory
            txtSource.Text = AppUtilities.GetDocumentsRoot()
        ElseIf rdbInstallationDefaults.Checked = True Then
            ' Use the installation defaults
            txtSource.Text = AppUtilities.GetCommonDocumentsPath()
        End If
    End Sub
#End Region

#Region "Private Fields"
    Private m_OriginalSettings As UserSettings
    Private m_Settings As UserSettings
    Private m_CopyErrors As Boolean
#End Region

#Region "Help"
    ''' <summary>
    ''' Cancelling the default title-bar help behaviour and calling OnHelpRequested sends the help
    ''' button and F1 to the same page.
    ''' </summary>
    Private Sub FormOptionsCopyDirectories_HelpButtonClicked(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim hevent As HelpEventArgs = New HelpEventArgs(New Point(0, 0))
            e.Cancel = True
            Me.OnHelpRequested(hevent)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As HelpEventArgs)
        Try
            Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/ui_d_options_directory_copy_mode.htm")
            ' Marking the event handled stops any further help processing after the page is shown.
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
#End Region

End Class
