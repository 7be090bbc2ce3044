' Stands in for the project-library server: a folder store at the configured server. A host that
' is a rooted folder path is the store itself; a host naming this machine (localhost, 127.0.0.1,
' the machine name) keeps its store under the user's application data, one folder per
' scheme, host and port. Each project is a folder holding project.xml (name, check-out, version
' list) and one file per version.
Imports System.IO
Imports System.Xml.Serialization

Namespace Global.ProjectLibraryClient

    Public Class StoredProject
        Public Property ID As Integer
        Public Property Name As String
        Public Property CheckedOutBy As String = ""
        Public Property Versions As New List(Of StoredVersion)
    End Class

    Public Class StoredVersion
        Public Property Number As Integer
        Public Property Comment As String
        Public Property User As String
        Public Property Saved As DateTime
    End Class

    Friend Class LibraryStore

        Private ReadOnly m_root As String
        Private ReadOnly m_bufferSize As Integer
        Friend ReadOnly User As String

        ''' <summary>Throws InvalidOperationException when the configured server can't be reached.</summary>
        Friend Sub New(ByVal config As EndpointConfiguration, ByVal bufferSize As Integer)
            m_root = Resolve(config)
            If m_root Is Nothing Then
                Throw New InvalidOperationException("The project library server " & Describe(config) & " cannot be reached.")
            End If
            m_bufferSize = Math.Max(4096, bufferSize)
            User = If(String.IsNullOrEmpty(config.UserPrincipalName), Environment.UserName, config.UserPrincipalName)
        End Sub

        Friend Shared Function Describe(ByVal config As EndpointConfiguration) As String
            Return config.Scheme & "://" & config.Host & ":" & config.Port
        End Function

        ''' <summary>The store folder for the configuration (created if need be), or Nothing.</summary>
        Friend Shared Function Resolve(ByVal config As EndpointConfiguration) As String
            If config Is Nothing OrElse String.IsNullOrEmpty(config.Host) Then Return Nothing
            If config.Port < 1 OrElse config.Port > 65535 Then Return Nothing
            If Not {"http", "https", "net.tcp"}.Contains(If(config.Scheme, "").ToLowerInvariant()) Then Return Nothing

            Dim root As String
            If Path.IsPathRooted(config.Host) Then
                root = config.Host
            ElseIf {"localhost", "127.0.0.1", Environment.MachineName.ToLowerInvariant()}.Contains(config.Host.ToLowerInvariant()) Then
                root = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "ProjectLibrary",
                                    config.Scheme.Replace(".", "") & "_" & config.Host.ToLowerInvariant() & "_" & config.Port)
            Else
                Return Nothing
            End If

            Try
                Directory.CreateDirectory(root)
                Return root
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Return Nothing
            End Try
        End Function

        Friend Function List() As List(Of StoredProject)
            Dim result As New List(Of StoredProject)
            For Each dir As String In Directory.GetDirectories(m_root)
                Dim id As Integer
                If Integer.TryParse(Path.GetFileName(dir), id) AndAlso File.Exists(Path.Combine(dir, "project.xml")) Then
                    result.Add(Load(id))
                End If
            Next
            result.Sort(Function(a, b) String.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase))
            Return result
        End Function

        Friend Function Load(ByVal id As Integer) As StoredProject
            Using stream As New FileStream(InfoPath(id), FileMode.Open, FileAccess.Read)
                Return CType(New XmlSerializer(GetType(StoredProject)).Deserialize(stream), StoredProject)
            End Using
        End Function

        Friend Sub Save(ByVal info As StoredProject)
            Directory.CreateDirectory(Path.Combine(m_root, info.ID.ToString()))
            Using stream As New FileStream(InfoPath(info.ID), FileMode.Create, FileAccess.Write)
                Call New XmlSerializer(GetType(StoredProject)).Serialize(stream, info)
            End Using
        End Sub

        Friend Function Create(ByVal name As String) As StoredProject
            Dim ids = List().Select(Function(p) p.ID)
            Dim info As New StoredProject With {.ID = If(ids.Any(), ids.Max() + 1, 1), .Name = name}
            Save(info)
            Return info
        End Function

        Friend Sub Delete(ByVal id As Integer)
            Directory.Delete(Path.Combine(m_root, id.ToString()), True)
        End Sub

        Friend Sub AddVersion(ByVal info As StoredProject, ByVal comment As String, ByVal content As Byte())
            Dim version As New StoredVersion With {.Number = info.Versions.Count + 1, .Comment = comment, .User = User, .Saved = DateTime.Now}
            Using stream As New FileStream(VersionPath(info.ID, version.Number), FileMode.Create, FileAccess.Write, FileShare.None, m_bufferSize)
                stream.Write(content, 0, content.Length)
            End Using
            info.Versions.Add(version)
        End Sub

        ''' <summary>The project as handed to the program, with its latest version's content.</summary>
        Friend Function ToProject(ByVal info As StoredProject, ByVal isReadOnly As Boolean) As ProjectLibraryServer.Project
            Dim project As New ProjectLibraryServer.Project With {.ID = info.ID, .Name = info.Name, .IsReadOnly = isReadOnly}
            If info.Versions.Count > 0 Then
                Dim latest As StoredVersion = info.Versions(info.Versions.Count - 1)
                project.Project_Version.Number = latest.Number
                project.Project_Version.Comment = latest.Comment
                Using stream As New FileStream(VersionPath(info.ID, latest.Number), FileMode.Open, FileAccess.Read, FileShare.Read, m_bufferSize),
                      content As New MemoryStream
                    stream.CopyTo(content, m_bufferSize)
                    project.Project_Version.Content = content.ToArray()
                End Using
            End If
            Return project
        End Function

        Private Function InfoPath(ByVal id As Integer) As String
            Return Path.Combine(m_root, id.ToString(), "project.xml")
        End Function

        Private Function VersionPath(ByVal id As Integer, ByVal number As Integer) As String
            Return Path.Combine(m_root, id.ToString(), number & ".version")
        End Function

    End Class

End Namespace
