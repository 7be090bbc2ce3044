' Stands in for ProjectLibraryClient.Operations: check-out, view, check-in and administration
' against the folder store (LibraryStore), local drafts and backups, the login test and the
' reporting database. Choices are made in a small list dialog (ProjectPicker).
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.Serialization

Namespace Global.ProjectLibraryClient.Operations

    Public Class ProjectResult

        Public Enum ResultOptions
            Cancelled
            Failed
            ProjectCheckedOut
            ProjectOpened
            ProjectView
            LocalProjectOpen
        End Enum

        Public Property ResultValue As ResultOptions
        Public Property Project As ProjectLibraryServer.Project

        Friend Sub New(ByVal value As ResultOptions, Optional ByVal project As ProjectLibraryServer.Project = Nothing)
            ResultValue = value
            Me.Project = project
        End Sub

    End Class

    ''' <summary>Picks one of a list of names: returns its index, or -1 when cancelled. Chooser and Notify can be replaced (tests).</summary>
    Public NotInheritable Class ProjectPicker

        Public Shared Property Chooser As Func(Of String, String(), Integer) = AddressOf ShowDialog

        ''' <summary>Shows the library's messages (refusals, failures).</summary>
        Public Shared Property Notify As Action(Of String) = Sub(text) MessageBox.Show(text, "Project Library", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Private Shared Function ShowDialog(ByVal title As String, ByVal names As String()) As Integer
            Using form As New Form With {.Text = title, .Width = 420, .Height = 360, .StartPosition = FormStartPosition.CenterParent,
                                          .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False}
                Dim list As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
                list.Items.AddRange(names)
                Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
                Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
                buttons.Controls.AddRange({cancel, ok})
                form.Controls.AddRange({list, buttons})
                form.AcceptButton = ok
                form.CancelButton = cancel
                AddHandler list.DoubleClick, Sub() form.DialogResult = DialogResult.OK
                If form.ShowDialog() = DialogResult.OK Then Return list.SelectedIndex
                Return -1
            End Using
        End Function

        Friend Shared Sub ShowMessage(ByVal text As String)
            Notify.Invoke(text)
        End Sub

    End Class

    Public Class ProjectOperations

        Private ReadOnly m_owner As EnterpriseProjects

        Friend Sub New(ByVal owner As EnterpriseProjects)
            m_owner = owner
        End Sub

        Friend Function OpenStore() As LibraryStore
            Return New LibraryStore(m_owner.ServerConfiguration, Math.Max(m_owner.DownloadBufferSize, m_owner.UploadBufferSize))
        End Function

        ''' <summary>Checks out the chosen project for this user; one checked out by another user is refused.</summary>
        Public Function CheckoutProject(ByVal owner As IntPtr, ByVal options As Boolean) As ProjectResult
            Return Choose("Check Out Project", False)
        End Function

        ''' <summary>Opens the chosen project's latest version read-only.</summary>
        Public Function ViewProject(ByVal owner As IntPtr, ByVal options As Boolean) As ProjectResult
            Return Choose("View Project", True)
        End Function

        Private Function Choose(ByVal title As String, ByVal isReadOnly As Boolean) As ProjectResult
            Try
                Dim store As LibraryStore = OpenStore()
                Dim projects As List(Of StoredProject) = store.List()
                Dim index As Integer = ProjectPicker.Chooser(title, projects.Select(Function(p) p.Name & If(p.CheckedOutBy = "", "", " (" & p.CheckedOutBy & ")")).ToArray())
                If index < 0 Then Return New ProjectResult(ProjectResult.ResultOptions.Cancelled)

                Dim info As StoredProject = projects(index)
                If isReadOnly Then Return New ProjectResult(ProjectResult.ResultOptions.ProjectView, store.ToProject(info, True))

                If info.CheckedOutBy <> "" AndAlso Not String.Equals(info.CheckedOutBy, store.User, StringComparison.OrdinalIgnoreCase) Then
                    ProjectPicker.ShowMessage("The project '" & info.Name & "' is checked out by " & info.CheckedOutBy & ".")
                    Return New ProjectResult(ProjectResult.ResultOptions.ProjectCheckedOut)
                End If
                info.CheckedOutBy = store.User
                store.Save(info)
                Return New ProjectResult(ProjectResult.ResultOptions.ProjectOpened, store.ToProject(info, False))
            Catch ex As Exception When TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is IOException
                ProjectPicker.ShowMessage(ex.Message)
                Return New ProjectResult(ProjectResult.ResultOptions.Failed)
            End Try
        End Function

        ''' <summary>Adds a version holding content and clears this user's check-out.</summary>
        Public Function CheckinProject(ByVal owner As IntPtr, ByVal project As ProjectLibraryServer.Project, ByVal comment As String, ByVal content As Byte()) As Boolean
            Try
                Dim store As LibraryStore = OpenStore()
                Dim info As StoredProject = store.Load(project.ID)
                If project.IsReadOnly OrElse Not String.Equals(info.CheckedOutBy, store.User, StringComparison.OrdinalIgnoreCase) Then
                    ProjectPicker.ShowMessage("The project '" & info.Name & "' is not checked out by " & store.User & ".")
                    Return False
                End If
                store.AddVersion(info, comment, content)
                info.CheckedOutBy = ""
                store.Save(info)
                Return True
            Catch ex As Exception When TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is IOException
                ProjectPicker.ShowMessage(ex.Message)
                Return False
            End Try
        End Function

        Public Function CreateProject(ByVal name As String) As ProjectLibraryServer.Project
            Dim store As LibraryStore = OpenStore()
            Return store.ToProject(store.Create(name), False)
        End Function

        ''' <summary>Deletes a project that nobody has checked out.</summary>
        Public Function DeleteProject(ByVal id As Integer) As Boolean
            Dim store As LibraryStore = OpenStore()
            If store.Load(id).CheckedOutBy <> "" Then Return False
            store.Delete(id)
            Return True
        End Function

        ''' <summary>Clears a check-out unless a CancelProjectCheckout handler cancels it.</summary>
        Public Function CancelCheckout(ByVal id As Integer) As Boolean
            Dim store As LibraryStore = OpenStore()
            Dim info As StoredProject = store.Load(id)
            If Not m_owner.OnCancelProjectCheckout(store.ToProject(info, False)) Then Return False
            info.CheckedOutBy = ""
            store.Save(info)
            Return True
        End Function

        ''' <summary>Lists the projects; New (named in the box above the list), Delete and Cancel Check-out act on the store.</summary>
        Public Sub Administration(ByVal owner As IntPtr)
            Try
                Dim projects As List(Of StoredProject) = OpenStore().List()
                Using form As New Form With {.Text = "Project Library Administration", .Width = 480, .Height = 380, .StartPosition = FormStartPosition.CenterParent, .ShowInTaskbar = False}
                    Dim list As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
                    Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
                    Dim refresh As Action = Sub()
                                                projects = OpenStore().List()
                                                list.Items.Clear()
                                                list.Items.AddRange(projects.Select(Function(p) p.Name & If(p.CheckedOutBy = "", "", " (" & p.CheckedOutBy & ")")).ToArray())
                                            End Sub
                    Dim add = Sub(text As String, work As Action)
                                  Dim button As New Button With {.Text = text, .AutoSize = True}
                                  AddHandler button.Click, Sub()
                                                               Try
                                                                   work()
                                                               Catch ex As Exception When TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is IOException
                                                                   ProjectPicker.ShowMessage(ex.Message)
                                                               End Try
                                                               refresh()
                                                           End Sub
                                  buttons.Controls.Add(button)
                              End Sub
                    Dim newName As New TextBox With {.Dock = DockStyle.Top}
                    add("New", Sub()
                                   If newName.Text.Trim() <> "" Then CreateProject(newName.Text.Trim())
                                   newName.Clear()
                               End Sub)
                    add("Delete", Sub()
                                      If list.SelectedIndex >= 0 AndAlso Not DeleteProject(projects(list.SelectedIndex).ID) Then
                                          ProjectPicker.ShowMessage("A checked out project cannot be deleted.")
                                      End If
                                  End Sub)
                    add("Cancel Check-out", Sub()
                                                If list.SelectedIndex >= 0 Then CancelCheckout(projects(list.SelectedIndex).ID)
                                            End Sub)
                    form.Controls.AddRange({list, newName, buttons})
                    refresh()
                    form.ShowDialog()
                End Using
            Catch ex As Exception When TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is IOException
                ProjectPicker.ShowMessage(ex.Message)
            End Try
        End Sub

    End Class

    ''' <summary>Drafts (File) and backups (BackupFolder) of library projects on this machine.</summary>
    Public Class LocalOperations

        Public Enum TargetOptions
            File
            BackupFolder
        End Enum

        Private ReadOnly m_owner As EnterpriseProjects

        Public Property BackupPath As String
        Public Property DraftsPath As String

        Friend Sub New(ByVal owner As EnterpriseProjects)
            m_owner = owner
        End Sub

        Public Sub Save(ByVal target As TargetOptions, ByVal project As ProjectLibraryServer.Project, ByVal content As Byte())
            Dim folder As String = If(target = TargetOptions.File, DraftsPath, BackupPath)
            Dim name As String = project.ID & " " & project.Name
            If target = TargetOptions.BackupFolder Then name &= DateTime.Now.ToString(" yyyyMMdd-HHmmss")
            For Each c As Char In Path.GetInvalidFileNameChars()
                name = name.Replace(c, "_"c)
            Next
            Directory.CreateDirectory(folder)
            Dim draft As New ProjectLibraryServer.Project With {.ID = project.ID, .Name = project.Name, .IsReadOnly = project.IsReadOnly}
            draft.Project_Version.Number = project.Project_Version.Number
            draft.Project_Version.Content = content
            Using stream As New FileStream(Path.Combine(folder, name & "." & m_owner.OpenApplicationExtension), FileMode.Create, FileAccess.Write)
                Call New XmlSerializer(GetType(ProjectLibraryServer.Project)).Serialize(stream, draft)
            End Using
        End Sub

        ''' <summary>Opens a chosen draft from DraftsPath.</summary>
        Public Function Open(ByVal owner As IntPtr) As ProjectResult
            Dim files As String() = If(Directory.Exists(DraftsPath), Directory.GetFiles(DraftsPath, "*." & m_owner.OpenApplicationExtension), New String() {})
            Array.Sort(files)
            Dim index As Integer = ProjectPicker.Chooser("Open Local Project", files.Select(Function(f) Path.GetFileNameWithoutExtension(f)).ToArray())
            If index < 0 Then Return New ProjectResult(ProjectResult.ResultOptions.Cancelled)
            Using stream As New FileStream(files(index), FileMode.Open, FileAccess.Read)
                Return New ProjectResult(ProjectResult.ResultOptions.LocalProjectOpen,
                                         CType(New XmlSerializer(GetType(ProjectLibraryServer.Project)).Deserialize(stream), ProjectLibraryServer.Project))
            End Using
        End Function

    End Class

    ''' <summary>The reporting database: a working folder under InitialDirectory while the program runs.</summary>
    Public Class ReportingOperations

        Public Property InitialDirectory As String

        Private ReadOnly Property DatabasePath As String
            Get
                Return Path.Combine(If(String.IsNullOrEmpty(InitialDirectory), Path.GetTempPath(), InitialDirectory), "ProjectLibraryReporting." & Process.GetCurrentProcess().Id)
            End Get
        End Property

        Public Sub CreateDatabase()
            Try
                Directory.CreateDirectory(DatabasePath)
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            End Try
        End Sub

        Public Sub DeleteDatabase()
            Try
                If Directory.Exists(DatabasePath) Then Directory.Delete(DatabasePath, True)
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            End Try
        End Sub

    End Class

    Public NotInheritable Class AuthenticationOperations

        ''' <summary>Sets the Connection flags: whether each configured service's store can be reached.</summary>
        Public Shared Sub Login(ByVal owner As IntPtr, ByVal timeoutSeconds As Integer, ByVal showDialog As Boolean)
            Connection.SuccessfulServerLogin = LibraryStore.Resolve(Connection.ServerConfiguration) IsNot Nothing
            Connection.SuccessfulDifferencingLogin = Connection.SuccessfulServerLogin AndAlso LibraryStore.Resolve(Connection.DifferencingConfiguration) IsNot Nothing
        End Sub

    End Class

End Namespace
