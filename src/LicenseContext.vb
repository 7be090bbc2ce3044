Imports Calbezo.ServerActivation

''' <summary>
''' The licence of this run. It asks the configured licence kind for a licence (a HASP key through
''' HaspLicense, FLEXnet through ServerActivation); until one is really acquired Features holds no
''' edition and the program runs in demonstration mode.
''' </summary>
Friend Class LicenseContext

    ''' <summary> The editions in force. Both are False unless a licence was acquired. </summary>
    Friend Class LicenseFeatures
        Private ReadOnly m_Fulllicense As Boolean
        Private ReadOnly m_Enterprise As Boolean

        Friend Sub New(ByVal fulllicense As Boolean, ByVal enterprise As Boolean)
            m_Fulllicense = fulllicense
            m_Enterprise = enterprise
        End Sub

        Friend ReadOnly Property Fulllicense As Boolean
            Get
                Return m_Fulllicense
            End Get
        End Property

        Friend ReadOnly Property Enterprise As Boolean
            Get
                Return m_Enterprise
            End Get
        End Property
    End Class

    Private Const StandardFeatureName As String = "HazopPlus"
    Private Const EnterpriseFeatureName As String = "HazopPlusEnterprise"

    Private m_Features As New LicenseFeatures(False, False)
    Private m_LicenseConfig As New License.LicenseConfig
    Private m_LicenseData As LicenseData
    Private m_ChangeNoticeShown As Boolean

    Friend ReadOnly Property Features As LicenseFeatures
        Get
            Return m_Features
        End Get
    End Property

    Friend ReadOnly Property LicenseState As LicenseFeatures
        Get
            Return m_Features
        End Get
    End Property

    Friend ReadOnly Property LicenseConfig As License.LicenseConfig
        Get
            Return m_LicenseConfig
        End Get
    End Property

    Friend Function GetLicenseConfig() As License.LicenseConfig
        Return m_LicenseConfig
    End Function

    ''' <summary> The FLEXnet licence held, or Nothing. </summary>
    Friend ReadOnly Property LicenseData As LicenseData
        Get
            Return m_LicenseData
        End Get
    End Property

    ''' <summary> The licence data to query: the one held, else that of the configured server. </summary>
    Friend Function GetLicenseData() As LicenseData
        If m_LicenseData IsNot Nothing Then Return m_LicenseData
        Return New LicenseData(m_LicenseConfig.LicenseServer)
    End Function

    ''' <summary>
    ''' Acquires the licence of the configured type at start, as the user settings read by then hold
    ''' it. In demonstration mode, or when no licence can be had, the demonstration notice is shown;
    ''' its License button opens the licence configuration.
    ''' </summary>
    Friend Sub method_6()
        Dim message As String = ""
        If AppUserSettings.InstanceSettings.LicenseConfig IsNot Nothing Then
            m_LicenseConfig.Copy(AppUserSettings.InstanceSettings.LicenseConfig)
        End If
        If m_LicenseConfig.Type = License.LicenseConfig.TypeOptions.Demo OrElse Not Acquire(message) Then
            Using demoForm As New FormDemoMode
                If demoForm.ShowDialog() = DialogResult.OK Then
                    Using configurationForm As New FormLicenseConfiguration(Me)
                        configurationForm.ShowDialog()
                    End Using
                End If
            End Using
        End If
    End Sub

    ''' <summary> Called on every sheet switch: tells the user once when the held licence was changed. </summary>
    Friend Sub method_7()
        If m_LicenseData IsNot Nothing AndAlso m_LicenseData.HasLicenseChanged AndAlso Not m_ChangeNoticeShown Then
            m_ChangeNoticeShown = True
            AppUtilities.ShowMessage(LicenseNotices.GetModifiedMessage())
        End If
    End Sub

    ''' <summary> Drops the editions when the held licence is gone: key removed, licence returned or changed. </summary>
    Friend Sub RefreshLicense()
        Dim message As String = ""
        If m_LicenseConfig.Type = License.LicenseConfig.TypeOptions.HASPKey Then
            If m_Features.Fulllicense AndAlso Not Acquire(message) Then ReleaseLicense()
        ElseIf m_LicenseData IsNot Nothing AndAlso m_LicenseData.HasLicenseChanged Then
            ReleaseLicense()
        End If
    End Sub

    ''' <summary> The number of failed attempts to reach the licence server; 0 unless a server licence is held. </summary>
    Friend Function CheckServerConnection() As Integer
        If m_LicenseData Is Nothing OrElse m_LicenseConfig.LicenseServer = "" Then Return 0
        Return m_LicenseData.CheckServer()
    End Function

    Friend Sub ReleaseLicense()
        If m_LicenseData IsNot Nothing Then m_LicenseData.Release()
        m_LicenseData = Nothing
        m_Features = New LicenseFeatures(False, False)
    End Sub

    Friend Function Acquire(ByRef message As String) As Boolean
        ReleaseLicense()
        Select Case m_LicenseConfig.Type
            Case License.LicenseConfig.TypeOptions.HASPKey
                Dim key As New HaspLicense
                If key.TryLogin(message) AndAlso (key.HasStandardFeature Or key.HasEnterpriseFeature) Then
                    m_Features = New LicenseFeatures(True, key.HasEnterpriseFeature)
                End If
            Case License.LicenseConfig.TypeOptions.FlexnetStandalone, License.LicenseConfig.TypeOptions.FlexnetServer, _
                 License.LicenseConfig.TypeOptions.FlexnetServerNoTrustedStorageService
                m_LicenseData = Activation.Checkout(m_LicenseConfig.LicenseServer, StandardFeatureName, message)
                If m_LicenseData IsNot Nothing Then
                    Dim enterprise As Boolean = m_LicenseData.Entries.Any(Function(e) e.Feature.Name = EnterpriseFeatureName AndAlso e.Status.IsEnabled())
                    m_Features = New LicenseFeatures(True, enterprise)
                End If
        End Select
        Return m_Features.Fulllicense
    End Function

End Class
