''' <summary>
''' The choices of the startup dialog: an empty project, the project wizard, a project from a
''' template, or an existing project (browsed for or picked from the recent list). Selected carries
''' the choice and, except for an empty project, the data read.
''' </summary>
Public Class ControlProjectSelection

    Public Event Selected(ByVal sender As Object, ByVal e As ProjectSelectionEventArgs)

    Private m_mainForm As FormMain

    Public Sub New()
        InitializeComponent()

        AddHandler lnkEmptyProject.LinkClicked, AddressOf Link_Clicked
        AddHandler lnkProjectWizard.LinkClicked, AddressOf Link_Clicked
        AddHandler lnkProjectTemplate.LinkClicked, AddressOf Link_Clicked
        AddHandler lnkOpenProject.LinkClicked, AddressOf Link_Clicked
        AddHandler lstRecentProjects.DoubleClick, AddressOf lstRecentProjects_Activated
        AddHandler lstRecentProjects.KeyDown, AddressOf lstRecentProjects_KeyDown
    End Sub

    ''' <summary> Lists the recent projects, most recent first. </summary>
    Friend Sub LoadData(ByVal mainForm As FormMain)
        m_mainForm = mainForm
        lstRecentProjects.Items.Clear()
        If AppUserSettings.InstanceSettings.RecentProjects IsNot Nothing Then
            For Each filename As String In AppUserSettings.InstanceSettings.RecentProjects
                lstRecentProjects.Items.Add(filename)
            Next
        End If
    End Sub

    Private Sub Link_Clicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
        Try
            If sender Is lnkEmptyProject Then
                RaiseEvent Selected(Me, New ProjectSelectionEventArgs(ProjectSelectionEventArgs.SelectionMode.EmptyProject, "", Nothing))

            ElseIf sender Is lnkProjectWizard Then
                Dim wizard As New FormProjectWizard(m_mainForm)
                If wizard.ShowDialog() = DialogResult.OK Then
                    RaiseEvent Selected(Me, New ProjectSelectionEventArgs(ProjectSelectionEventArgs.SelectionMode.ProjectWizard, "", wizard.Data))
                End If

            ElseIf sender Is lnkProjectTemplate Then
                Dim templateFile As String = ""
                If Project.SelectFile(Project.OperationModeOptions.Template, templateFile) Then
                    Dim templateForm As New FormSelectTemplateData(m_mainForm, templateFile)
                    If templateForm.ShowDialog() = DialogResult.OK Then
                        RaiseEvent Selected(Me, New ProjectSelectionEventArgs(ProjectSelectionEventArgs.SelectionMode.ProjectTemplate, templateFile, templateForm.Data))
                    End If
                End If

            ElseIf sender Is lnkOpenProject Then
                Dim projectFile As String = ""
                If Project.SelectFile(Project.OperationModeOptions.Project, projectFile) Then
                    OpenFile(projectFile)
                End If
            End If

        Catch ex As ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lstRecentProjects_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then lstRecentProjects_Activated(sender, e)
    End Sub

    Private Sub lstRecentProjects_Activated(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If lstRecentProjects.SelectedItem Is Nothing Then Return
            Dim filename As String = CStr(lstRecentProjects.SelectedItem)
            If IO.File.Exists(filename) Then
                OpenFile(filename)
            ElseIf AppUtilities.ConfirmRemoveRecent(Me, filename) Then
                ' A missing file is offered for removal from the recent list, as the File menu does.
                lstRecentProjects.Items.Remove(filename)
            End If

        Catch ex As ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary> Reads the file (the demonstration limits apply) and hands it on as an opened project. </summary>
    Private Sub OpenFile(ByVal filename As String)
        Dim data As Data.Hazop = Project.ReadData(m_mainForm, filename)
        RaiseEvent Selected(Me, New ProjectSelectionEventArgs(ProjectSelectionEventArgs.SelectionMode.OpenProject, filename, data))
    End Sub

End Class
