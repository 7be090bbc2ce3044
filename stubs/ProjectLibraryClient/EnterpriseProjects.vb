' Stands in for ProjectLibraryClient.EnterpriseProjects, the entry point of the enterprise
' project-library client. Projects, versions and check-outs are kept in a folder store at the
' configured server (see LibraryStore).
Namespace Global.ProjectLibraryClient

    Public Class EnterpriseProjects

        Public Event CancelProjectCheckout(ByVal sender As Object, ByVal e As CancelProjectEventArgs)

        Public Property OpenApplicationExtension As String = "hazx"
        Public Property AdministrationApplicationExtension As String = "hazx"
        Public Property BindingName As String = ""
        Public Property DifferencingBindingName As String = ""
        Public Property DownloadBufferSize As Integer = 262144
        Public Property UploadBufferSize As Integer = 262144
        Public ReadOnly Property ServerConfiguration As New EndpointConfiguration
        Public ReadOnly Property DifferencingConfiguration As New EndpointConfiguration
        Public ReadOnly Property LocalOperations As Operations.LocalOperations
        Public ReadOnly Property ProjectOperations As Operations.ProjectOperations
        Public ReadOnly Property ReportingOperations As New Operations.ReportingOperations

        Public Sub New()
            LocalOperations = New Operations.LocalOperations(Me)
            ProjectOperations = New Operations.ProjectOperations(Me)
        End Sub

        Friend Function OnCancelProjectCheckout(ByVal project As ProjectLibraryServer.Project) As Boolean
            Dim e As New CancelProjectEventArgs(project)
            RaiseEvent CancelProjectCheckout(Me, e)
            Return Not e.Cancel
        End Function

    End Class

    ''' <summary>The address of a project-library service: scheme://host:port, and the user.</summary>
    Public Class EndpointConfiguration
        Public Property OverrideConfigFile As Boolean
        Public Property Scheme As String = "http"
        Public Property Host As String = ""
        Public Property Port As Integer
        Public Property UserPrincipalName As String = ""
    End Class

    ''' <summary>The connection settings used by a login test.</summary>
    Public NotInheritable Class Connection
        Public Shared Property ServerBindingName As String = ""
        Public Shared Property DifferencingBindingName As String = ""
        Public Shared ReadOnly Property ServerConfiguration As New EndpointConfiguration
        Public Shared ReadOnly Property DifferencingConfiguration As New EndpointConfiguration
        Public Shared Property SuccessfulServerLogin As Boolean
        Public Shared Property SuccessfulDifferencingLogin As Boolean
    End Class

    Public Class CancelProjectEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Public ReadOnly Property Project As ProjectLibraryServer.Project

        Public Sub New(ByVal project As ProjectLibraryServer.Project)
            Me.Project = project
        End Sub
    End Class

End Namespace

Namespace Global.ProjectLibraryClient.ProjectLibraryServer

    ''' <summary>A library project as handed to the program: one version's content.</summary>
    Public Class Project
        Public Property ID As Integer
        Public Property Name As String
        Public Property IsReadOnly As Boolean
        Public Property Project_Version As New Project_Version
    End Class

    Public Class Project_Version
        Public Property Number As Integer
        Public Property Comment As String
        Public Property Content As Byte()
    End Class

End Namespace
