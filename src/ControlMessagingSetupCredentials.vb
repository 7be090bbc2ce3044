' A user control that edits a CredentialSettings object. Apply loads the settings into the radio
' buttons and text boxes, and SaveSettings writes the edited values back into that same object.
' UpdateControls enables or disables the inputs from the radio button states, and runs after Apply
' and on every radio change. Apply must run before SaveSettings, which writes into the object
' Apply stored.
Imports Calbezo.Hazop.Messaging

Public Class ControlMessagingSetupCredentials
    Implements IStatusReporter
    Implements ICredentialSettingsApplier

    ''' <summary>
    ''' The object passed to Apply is kept by reference, so SaveSettings changes the caller's
    ''' settings in place.
    ''' </summary>
    Private currentSettings As CredentialSettings

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

        lblHelp.Text = Translation.TranslateText("If you are using an external SMTP provider type then you must enter your credentials for this provider.") & vbCrLf & vbCrLf & Translation.TranslateText("If you are using an Exchange provider then it is not normally necessary to enter your credentials.")

        ' All four radio buttons share one handler, so any toggle re-evaluates which inputs are
        ' enabled.
        AddHandler rdbDefaultTrue.CheckedChanged, AddressOf CredentialOption_CheckedChanged
        AddHandler rdbDefaultFalse.CheckedChanged, AddressOf CredentialOption_CheckedChanged
        AddHandler rdbDefaultDomainTrue.CheckedChanged, AddressOf CredentialOption_CheckedChanged
        AddHandler rdbDefaultDomainFalse.CheckedChanged, AddressOf CredentialOption_CheckedChanged
    End Sub

    Public Sub Apply(settings As CredentialSettings) Implements ICredentialSettingsApplier.Apply
        currentSettings = settings
        ' Setting Checked can raise CheckedChanged, but the explicit UpdateControls call below
        ' still covers the case where the state did not change.
        If currentSettings.UseDefaultCredentials Then rdbDefaultTrue.Checked = True Else rdbDefaultFalse.Checked = True
        If currentSettings.UseDefaultDomain Then rdbDefaultDomainTrue.Checked = True Else rdbDefaultDomainFalse.Checked = True
        txtUsername.Text = currentSettings.UserName
        txtPassword.Text = currentSettings.Password
        txtDomain.Text = currentSettings.Domain
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Always returns True. When default credentials are chosen, UserName, Password and Domain keep
    ''' whatever values Apply loaded.
    ''' </summary>
    Public Function SaveSettings() As Boolean Implements IStatusReporter.IsComplete
        currentSettings.UseDefaultCredentials = rdbDefaultTrue.Checked

        If Not currentSettings.UseDefaultCredentials Then
            currentSettings.UserName = txtUsername.Text
            currentSettings.Password = txtPassword.Text

            currentSettings.UseDefaultDomain = rdbDefaultDomainTrue.Checked

            ' The domain text is saved only when a custom domain is selected; otherwise the
            ' previous Domain value stays.
            If Not (currentSettings.UseDefaultDomain) Then
                currentSettings.Domain = txtDomain.Text
            End If
        End If
        Return True
    End Function

    Private Sub CredentialOption_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            UpdateControls()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub UpdateControls() Implements IStatusReporter.Finish
        If rdbDefaultFalse.Checked Then

            lblDefaultDomain.Enabled = True
            rdbDefaultDomainFalse.Enabled = True
            rdbDefaultDomainTrue.Enabled = True
            lblPassword.Enabled = True
            lblUsername.Enabled = True
            txtPassword.Enabled = True
            txtUsername.Enabled = True

            ' The domain box is usable only when custom credentials and a custom domain are both
            ' selected.
            If rdbDefaultDomainFalse.Checked Then
                txtDomain.Enabled = True
                lblDomain.Enabled = True
            Else
                txtDomain.Enabled = False
                lblDomain.Enabled = False
            End If
        Else

            ' With default credentials selected, the inputs are disabled but their text is not
            ' cleared.
            lblDefaultDomain.Enabled = False
            lblDomain.Enabled = False
            rdbDefaultDomainFalse.Enabled = False
            rdbDefaultDomainTrue.Enabled = False
            lblPassword.Enabled = False
            lblUsername.Enabled = False
            txtDomain.Enabled = False
            txtPassword.Enabled = False
            txtUsername.Enabled = False
            rdbDefaultDomainFalse.Enabled = False
            rdbDefaultDomainTrue.Enabled = False
        End If
    End Sub
End Class
