Imports Calbezo.Reporting

''' <summary>
''' Help, About: the product, its version and the licence in force, with the limits of demonstration
''' mode when no licence is held.
''' </summary>
Friend Class FormAbout

    Friend Sub New(ByVal context As LicenseContext)
        ' This call is required by the designer.
        InitializeComponent()

        Service.SetFormLanguage(Me, False)

        lblProduct.Text = CStr(AppUtilities.ProductName)
        lblVersion.Text = Translation.TranslateText("Version") & " " & My.Application.Info.Version.ToString
        lblCopyright.Text = My.Application.Info.Copyright

        Dim info As String
        ' Enterprise is tested before Fulllicense, so a licence with both flags shows the
        ' Enterprise line. With neither flag, the demonstration-mode limits are listed instead.
        If context.Features.Enterprise Then
            info = Translation.TranslateText("Licensed: Hazop+ Enterprise")
        ElseIf context.Features.Fulllicense Then
            info = Translation.TranslateText("Licensed: Hazop+")
        Else
            info = Translation.TranslateText("Demonstration mode") & vbCrLf & vbCrLf & _
                Translation.TranslateText("A project may hold at most 16 study records, 40 deviations and 16 of each other item (sessions, drawings, nodes, parameters, guide words, risk rankings, deviation details, causes, consequences, safeguards, actions and tasks).") & vbCrLf & vbCrLf & _
                Translation.TranslateText("Projects cannot be saved or exported.")
        End If
        ' The type line is appended in every branch, demonstration mode included, after a blank
        ' line (two vbCrLf). It comes from the licence configuration rather than the feature
        ' flags, so it can name a licence type even when the text above reads demonstration mode.
        txtLicense.Text = info & vbCrLf & vbCrLf & Translation.TranslateText("License type") & ": " & LicenseTypeName(context.GetLicenseConfig().Type)
    End Sub

    ''' <summary>
    ''' Maps the configured licence type to a translated label. Any value not listed here falls to
    ''' Case Else and reads "Demonstration mode".
    ''' </summary>
    Private Shared Function LicenseTypeName(ByVal type As License.LicenseConfig.TypeOptions) As String
        Select Case type
            Case License.LicenseConfig.TypeOptions.FlexnetStandalone
                Return Translation.TranslateText("FLEXnet standalone license")
            Case License.LicenseConfig.TypeOptions.FlexnetServer
                Return Translation.TranslateText("FLEXnet server license")
            Case License.LicenseConfig.TypeOptions.FlexnetServerNoTrustedStorageService
                Return Translation.TranslateText("FLEXnet server license (no trusted storage service)")
            Case License.LicenseConfig.TypeOptions.HASPKey
                Return Translation.TranslateText("Sentinel HL hardware key")
            Case Else
                Return Translation.TranslateText("Demonstration mode")
        End Select
    End Function

End Class
