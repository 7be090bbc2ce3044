''' <summary>
''' Options page that copies enterprise server and differencing connection settings from a
''' UserSettings object into its controls, validates them and writes them back, and lets the user
''' test a connection with the values as typed. LoadData must run before SaveData, since SaveData
''' writes into the settings object that LoadData stored. The test button bypasses the settings
''' object and pushes the typed values straight into the shared ProjectLibraryClient.Connection
''' state before attempting a login. Both SaveData and the test handler clear the two shared
''' login-success flags.
''' </summary>
Public Class ControlOptionsEnterprise

    ''' <summary>
    ''' Set only by LoadData and written back by SaveData.
    ''' </summary>
    Private userSettings As UserSettings

    Public Sub New()

        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        AddHandler Me.btnTestConnection.Click, AddressOf testConnectionButton_Click

        ' The combo lists are filled once, at construction. LoadData later sets only their Text,
        ' which can hold a name that is not in the list.
        LoadStaticData()

    End Sub

    ''' <summary>
    ''' Copies each stored value into its control, with no validation on the way in.
    ''' </summary>
    Public Overloads Sub LoadData(ByVal settings As UserSettings)

        userSettings = settings

        With userSettings

            Me.cmbServerBindingName.Text = .EnterpriseBindingName
            Me.txtServerHost.Text = .EnterpriseHost
            Me.txtServerPort.Text = .EnterprisePort
            Me.txtServerUserPrincipalName.Text = .EnterpriseUserPrincipalName
            Me.txtServerScheme.Text = .EnterpriseScheme

            Me.txtUploadBufferSize.Text = .EnterpriseUploadBufferSize
            Me.txtDownloadBufferSize.Text = .EnterpriseDownloadBufferSize

            Me.cmbDifferencingBindingName.Text = .DifferencingBindingName
            Me.txtDifferencingHost.Text = .DifferencingHost
            Me.txtDifferencingPort.Text = .DifferencingPort
            Me.txtDifferencingScheme.Text = .DifferencingScheme

        End With

    End Sub

    ''' <summary>
    ''' Stops at the first value that fails its range check and returns False. Fields written before
    ''' that check keep their new values: if the download buffer size fails, the binding name, host,
    ''' scheme, principal name and server port are already updated, but the upload buffer and
    ''' differencing settings are not.
    ''' </summary>
    Public Overloads Function SaveData() As Boolean

        Dim errorMessage As String = ""

        With userSettings

            .EnterpriseBindingName = Me.cmbServerBindingName.Text
            .EnterpriseHost = Me.txtServerHost.Text
            .EnterpriseScheme = Me.txtServerScheme.Text

            .EnterpriseUserPrincipalName = Me.txtServerUserPrincipalName.Text

            Dim port As Int32

            ' Accepts 1 to 65535, so "8080" stores 8080, while "0" or "70000" ends the save.
            If Not Me.txtServerPort.ValidateInt32Value(1, 65535, Translation.TranslateText("Server port"), errorMessage, port) Then
                Return False
            End If

            .EnterprisePort = port

            ' Validate buffer size user input
            Dim uploadBufferSize, downloadBufferSize As Int32

            ' Both buffer sizes must lie between 262144 (256 × 1024) and 4194304 (4 × 1024 ×
            ' 1024). Download is checked before upload.
            If Not Me.txtDownloadBufferSize.ValidateInt32Value(262144, 4194304, Translation.TranslateText("Download buffer size"), errorMessage, downloadBufferSize) Then
                Return False
            End If

            .EnterpriseDownloadBufferSize = downloadBufferSize

            If Not Me.txtUploadBufferSize.ValidateInt32Value(262144, 4194304, Translation.TranslateText("Upload buffer size"), errorMessage, uploadBufferSize) Then
                Return False
            End If

            .EnterpriseUploadBufferSize = uploadBufferSize

            .DifferencingBindingName = Me.cmbDifferencingBindingName.Text
            .DifferencingHost = Me.txtDifferencingHost.Text
            .DifferencingScheme = Me.txtDifferencingScheme.Text

            Dim differencingPort As Int32

            If Not Me.txtDifferencingPort.ValidateInt32Value(1, 65535, Translation.TranslateText("Differencing port"), errorMessage, differencingPort) Then
                Return False
            End If

            .DifferencingPort = differencingPort
            ' Clearing both flags after every value is stored means a success recorded under the
            ' previous settings is not left set.
            ProjectLibraryClient.Connection.SuccessfulServerLogin = False
            ProjectLibraryClient.Connection.SuccessfulDifferencingLogin = False

        End With

        Return True

    End Function

    ''' <summary>
    ''' The server binding offers three names, but the differencing binding offers only
    ''' netTcpBinding.
    ''' </summary>
    Private Sub LoadStaticData()

        Me.cmbServerBindingName.Items.Add("basicHttpBinding")
        Me.cmbServerBindingName.Items.Add("wsHttpBinding")
        Me.cmbServerBindingName.Items.Add("netTcpBinding")

        Me.cmbDifferencingBindingName.Items.Add("netTcpBinding")

    End Sub

    Private Sub testConnectionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            Dim errorMessage As String = ""

            ' Both flags are cleared before Login, so the values read after it reflect only this
            ' attempt.
            ProjectLibraryClient.Connection.SuccessfulServerLogin = False
            ProjectLibraryClient.Connection.SuccessfulDifferencingLogin = False

            ' Set the binding name.
            ProjectLibraryClient.Connection.ServerBindingName = Me.cmbServerBindingName.Text

            ' Override the configuration file.
            ProjectLibraryClient.Connection.ServerConfiguration.OverrideConfigFile = True

            ' Set the host.
            ProjectLibraryClient.Connection.ServerConfiguration.Host = Me.txtServerHost.Text

            ProjectLibraryClient.Connection.ServerConfiguration.UserPrincipalName = Me.txtServerUserPrincipalName.Text()


            Dim serverPort As Int32

            ' An invalid port shows the message and returns before any login is attempted. The
            ' Finally block still runs.
            If Me.txtServerPort.ValidateInt32Value(1, 65535, Translation.TranslateText("Server port"), errorMessage, serverPort) Then
                ProjectLibraryClient.Connection.ServerConfiguration.Port = serverPort
            Else
                AppUtilities.ShowOwnedMessage(Me, errorMessage)
                Return
            End If

            ' An empty or blank scheme is derived from the binding name. "netTcpBinding"
            ' lowercases to "nettcpbinding", which contains "nettcp" and gives "net.tcp", while
            ' "wsHttpBinding" gives "http". Non-blank text is used untrimmed.
            If Me.txtServerScheme.Text.Trim = "" Then
                'use default settings based on binding name
                If Me.cmbServerBindingName.Text.ToLower.Contains("nettcp") Then
                    ProjectLibraryClient.Connection.ServerConfiguration.Scheme = "net.tcp"
                Else
                    ProjectLibraryClient.Connection.ServerConfiguration.Scheme = "http"
                End If

            Else
                ProjectLibraryClient.Connection.ServerConfiguration.Scheme = Me.txtServerScheme.Text
            End If

            ' Set the differencing binding name.
            ProjectLibraryClient.Connection.DifferencingBindingName = Me.cmbDifferencingBindingName.Text

            ProjectLibraryClient.Connection.DifferencingConfiguration.Host = Me.txtDifferencingHost.Text


            'check the port but should be done on the server
            Dim differencingPort As Int32

            If Me.txtDifferencingPort.ValidateInt32Value(1, 65535, Translation.TranslateText("Differencing port"), errorMessage, differencingPort) Then
                ProjectLibraryClient.Connection.DifferencingConfiguration.Port = differencingPort
            Else
                AppUtilities.ShowOwnedMessage(Me, errorMessage)
                Return
            End If

            If Me.txtDifferencingScheme.Text.Trim = "" Then
                'use default settings based on binding name
                If Me.cmbDifferencingBindingName.Text.ToLower.Contains("nettcp") Then
                    ProjectLibraryClient.Connection.DifferencingConfiguration.Scheme = "net.tcp"
                Else
                    ProjectLibraryClient.Connection.DifferencingConfiguration.Scheme = "http"
                End If

            Else
                ProjectLibraryClient.Connection.DifferencingConfiguration.Scheme = Me.txtDifferencingScheme.Text

            End If

            ' Test the connection.
            ProjectLibraryClient.Operations. _
                AuthenticationOperations.Login(Me.Handle, 5, False)


            ' The outcome of the Login call above is read back only through the two Connection
            ' flags.
            Dim result As String = ""

            ' The differencing result is reported only when the server login succeeded. Otherwise
            ' the message says no differencing attempt was made.
            If ProjectLibraryClient.Connection.SuccessfulServerLogin Then
                result = Translation.TranslateText("Successfully connected to the project library server service.")

                If ProjectLibraryClient.Connection.SuccessfulDifferencingLogin Then
                    result &= vbCrLf & vbCrLf & Translation.TranslateText("Successfully connected to the project library differencing service.")
                Else
                    result &= vbCrLf & vbCrLf & Translation.TranslateText("Failed to connect to the project library differencing service.")
                End If

            Else
                result = Translation.TranslateText("Failed to connect to the project library server service.")
                result &= vbCrLf & vbCrLf & Translation.TranslateText("No attempt was made to connect to the project library differencing service.")
            End If

            AppUtilities.ShowOwnedMessage(Me, result)

        Catch ex As Exception
            ' Any exception, including one raised by Login, is shown in a dialog instead of the
            ' result message.
            AppUtilities.ShowExceptionDialog(ex)

        Finally
            ' Resetting both flags here, whether the test succeeded, failed, threw or returned
            ' early, means a test never leaves the connection marked as logged in.
            ProjectLibraryClient.Connection.SuccessfulServerLogin = False
            ProjectLibraryClient.Connection.SuccessfulDifferencingLogin = False

        End Try

    End Sub

End Class
