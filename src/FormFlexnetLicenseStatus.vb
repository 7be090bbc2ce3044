Imports Calbezo.Reporting

''' <summary>
''' Tools, License Status: the FLEXnet licence held, with its users and licences (FormLicenseInfo).
''' Check In returns the held licence and closes with OK, after which the program runs in
''' demonstration mode.
''' </summary>
Friend Class FormFlexnetLicenseStatus

    ''' <summary>
    ''' Kept for the button handlers: the same context is passed to FormLicenseInfo and is the one
    ''' released by Check In.
    ''' </summary>
    Private m_context As LicenseContext

    Friend Sub New(ByVal context As LicenseContext)
        m_context = context

        ' This call is required by the designer.
        InitializeComponent()

        Service.SetFormLanguage(Me, False)
        ' One handler serves all three buttons and tells them apart by comparing sender with each
        ' button.
        AddHandler btnUsers.Click, AddressOf Button_Click
        AddHandler btnLicenses.Click, AddressOf Button_Click
        AddHandler btnCheckIn.Click, AddressOf Button_Click
        AddHandler HelpButtonClicked, AddressOf FormFlexnetLicenseStatus_HelpButtonClicked

        Dim config As License.LicenseConfig = m_context.GetLicenseConfig()
        ' An empty LicenseServer is shown as a standalone licence. Otherwise the server name is
        ' listed.
        If config.LicenseServer <> "" Then
            lstStatus.Items.Add(Translation.TranslateText("License Server") & " = " & config.LicenseServer)
        Else
            lstStatus.Items.Add(Translation.TranslateText("FLEXnet standalone license"))
        End If
        ' A LicenseData of Nothing is how this form tells that no licence is held. The Enterprise
        ' line is added only when one is held.
        If m_context.LicenseData Is Nothing Then
            lstStatus.Items.Add(Translation.TranslateText("No license is held. Hazop+ is running in demonstration mode."))
        Else
            lstStatus.Items.Add(Translation.TranslateText("A license is held."))
            If m_context.Features.Enterprise Then lstStatus.Items.Add(Translation.TranslateText("Enterprise features are enabled."))
        End If
        ' Check In is disabled when nothing is held, so ReleaseLicense is reached only while a
        ' licence is held.
        btnCheckIn.Enabled = m_context.LicenseData IsNot Nothing
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If sender Is btnUsers Then
                Dim infoForm As New FormLicenseInfo(FormLicenseInfo.LicenseMode.Users, m_context)
                infoForm.ShowDialog(Me)
            ElseIf sender Is btnLicenses Then
                Dim infoForm As New FormLicenseInfo(FormLicenseInfo.LicenseMode.Licenses, m_context)
                infoForm.ShowDialog(Me)
            ElseIf sender Is btnCheckIn Then
                ' After the release, DialogResult OK tells the caller the licence was returned.
                ' The Users and Licenses dialogs leave this form open.
                m_context.ReleaseLicense()
                DialogResult = DialogResult.OK
                Close()
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub FormFlexnetLicenseStatus_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' Cancelling stops the title-bar help button from entering context-help mode. The same
            ' topic as F1 is then raised through OnHelpRequested.
            e.Cancel = True
            OnHelpRequested(New HelpEventArgs(New Point(0, 0)))
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As HelpEventArgs)
        Try
            Service.ShowHelp(Me, "Hazop", "getting_started/licensing/GS_L_License_Configuration.htm")
            ' Handled is set only after ShowHelp returns. If ShowHelp throws, the exception dialog
            ' is shown and the event stays unhandled.
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
