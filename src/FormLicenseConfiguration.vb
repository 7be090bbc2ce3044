Imports Calbezo
Imports Calbezo.ServerActivation

''' <summary> Form to allow selection of the license type for the current program </summary>
Partial Friend Class FormLicenseConfiguration
#Region "Declarations"

    ''' <summary> Delegate for the license approved event </summary>
    Public Delegate Sub LicenseChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary> Raised when the license may have changed </summary>
    Public Event LicenseApproved As LicenseChangedHandler
    ''' <summary> An object which handles the licensing </summary>
    Private Project As LicenseContext
    ''' <summary> Copy of licensing configuration </summary>
    Private newLicenseConfig As License.LicenseConfig
    ''' <summary> user-selected license activation type previous to display of form </summary>
    Private origFlexnetActivation As Boolean
    ''' <summary> Flag to show whether anything on this form other than a borrowed license button has been altered since the form was displayed </summary>
    Private LicenseModified As Boolean
#End Region

#Region "Initialisation Functions"

    ''' <summary> Default New routine </summary>
    Friend Sub New(ByVal newProject As LicenseContext)
        ' The dialog edits a copy so that Cancel, or a failed validation, leaves
        ' Project.LicenseConfig untouched until OK succeeds.
        Project = newProject
        newLicenseConfig = New Calbezo.Hazop.License.LicenseConfig
        newLicenseConfig.Copy(Project.LicenseConfig)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Reporting.Service.SetFormLanguage(Me, False)
        AddHandler HelpButtonClicked, AddressOf FormLicenseConfiguration_HelpButtonClicked


        With newLicenseConfig
            ' Each item carries its TypeOptions value, which is what ComboBoxSelectByValue matches
            ' and what OK reads back.
            cmbLicenseType.Items.Add(New Reporting.ListItem(Translation.TranslateText("Demonstration mode"), License.LicenseConfig.TypeOptions.Demo))
            cmbLicenseType.Items.Add(New Reporting.ListItem(Translation.TranslateText("FLEXnet standalone license"), License.LicenseConfig.TypeOptions.FlexnetStandalone))
            cmbLicenseType.Items.Add(New Reporting.ListItem(Translation.TranslateText("FLEXnet server license"), License.LicenseConfig.TypeOptions.FlexnetServer))
            cmbLicenseType.Items.Add(New Reporting.ListItem(Translation.TranslateText("FLEXnet server license (no trusted storage service)"), License.LicenseConfig.TypeOptions.FlexnetServerNoTrustedStorageService))
            cmbLicenseType.Items.Add(New Reporting.ListItem(Translation.TranslateText("Sentinel HL hardware key"), License.LicenseConfig.TypeOptions.HASPKey))


            ' The selection change raises cmbLicenseType_SelectedIndexChanged, which runs
            ' SetControlsVisible; that casts SelectedItem, so an item must be selected by now or
            ' the cast of Nothing throws.
            Reporting.Service.ComboBoxSelectByValue(cmbLicenseType, .Type, 0)
            Dim info As String = ""
            info += Translation.TranslateText("If your software is running in demonstration mode and you have received a license certificate or a HASP hardware key then please read the following instructions, otherwise please consult Help for information on the other options.")
            info += vbCrLf + vbCrLf
            info += Translation.TranslateText("If you have received a FLEXnet standalone license certificate you should select the FLEXnet Standalone License license type and then select the Activate button to activate the license using the Activation ID.")
            info += vbCrLf + vbCrLf
            info += Translation.TranslateText("If you have received a FLEXnet server license activation id you should have already activated the license server. Select the FLEXnet Server License license type to enter the license server location.")
            info += vbCrLf + vbCrLf
            info += Translation.TranslateText("If you have recieved a HASP hardware key select the HASP Hardware Key license type.")
            rtfInfo.Text = info
            txtServer.Text = .Flexnet.Server
            ' The stored port is shown even when the default port is in use, so unticking the box
            ' offers the last value.
            txtPort.Text = .Flexnet.Port.ToString
            If .Flexnet.UseDefaultPort Then
                chkUseDefaultPort.Checked = True
            Else
                chkUseDefaultPort.Checked = False
            End If

            origFlexnetActivation = False
            If .Type = License.LicenseConfig.TypeOptions.FlexnetStandalone Then
                origFlexnetActivation = True
            End If

        End With
        ' Setting the combo selection, server text and port text above raises their change
        ' handlers, which set LicenseModified, so it is cleared here; otherwise OK would always
        ' save even when the user changed nothing.
        LicenseModified = False
        ' This call is still needed after the one raised by the selection change, because
        ' chkUseDefaultPort was set afterwards and txtPort's enabled state must follow it.
        SetControlsVisible()
        SetButtonsEnabled()
        ' This message appears from the constructor, before the dialog itself is shown.
        If MySettingsModule.GetSettings().LicenseConfigOverrideUserSettings Then
            AppUtilities.ShowMessage(Translation.TranslateText("The license configuration has been set in the application config file by your system administrator.") & vbCrLf & vbCrLf & _
                Translation.TranslateText("The license settings displayed are those set in the application config file."))
        End If
    End Sub

#End Region


#Region "Functions"

    ''' <summary> Make the correct controls visible according to the type of license </summary>
    Private Sub SetControlsVisible()
        ' When the administrator override is set, grpServer itself stays enabled and only its
        ' inputs are disabled, so the borrow and return buttons remain usable. There is no Case
        ' Else, so an unlisted type leaves the groups as they were.
        If Not MySettingsModule.GetSettings().LicenseConfigOverrideUserSettings Then
            Select Case CType(CType(cmbLicenseType.SelectedItem, Reporting.ListItem).Value, License.LicenseConfig.TypeOptions)
                Case License.LicenseConfig.TypeOptions.Demo
                    grpServer.Enabled = False
                    grpStandalone.Enabled = False

                Case License.LicenseConfig.TypeOptions.FlexnetServer, _
                    License.LicenseConfig.TypeOptions.FlexnetServerNoTrustedStorageService
                    grpStandalone.Enabled = False
                    grpServer.Enabled = True
                    If chkUseDefaultPort.Checked Then
                        txtPort.Enabled = False
                    Else
                        txtPort.Enabled = True
                    End If

                Case License.LicenseConfig.TypeOptions.FlexnetStandalone
                    grpServer.Enabled = False
                    grpStandalone.Enabled = True

                Case License.LicenseConfig.TypeOptions.HASPKey
                    grpServer.Enabled = False
                    grpStandalone.Enabled = False
            End Select
        Else 'Options have been preset by the system administrator so make the user controls disabled.
            grpType.Enabled = False
            grpStandalone.Enabled = False
            txtPort.Enabled = False
            txtServer.Enabled = False
            chkUseDefaultPort.Enabled = False
        End If
    End Sub

    ''' <summary> Set the borrow and return buttons enabled depending on the license state </summary>
    Private Sub SetButtonsEnabled()
        Dim enableReturnBorrowButton As Boolean = False
        Dim enableReturnButton As Boolean = False

        ' This reads the type as loaded, not the combo selection, and runs only from the
        ' constructor, so the borrow and return buttons keep their opening state. Only
        ' FlexnetServer qualifies, not the no-trusted-storage variant.
        If newLicenseConfig.Type = License.LicenseConfig.TypeOptions.FlexnetServer Then
            If Project.LicenseData IsNot Nothing Then
                enableReturnBorrowButton = True
                If Activation.IsBorrowedLicense() <> 0 Then
                    enableReturnButton = True
                End If
            End If
        End If
        btnServerBorrow.Enabled = enableReturnBorrowButton
        btnServerReturn.Enabled = enableReturnButton
    End Sub

#End Region

#Region "Events"

    ''' <summary> Handler for the change of license type Selection </summary>
    Private Sub cmbLicenseType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLicenseType.SelectedIndexChanged
        Try
            LicenseModified = True 'indicate that the license has been modified
            'Now set the group boxes to be visible
            SetControlsVisible()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary> Handler to Activate FLEXnet standalone license </summary>
    Private Sub btnActivate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnActivate.Click

        Try
            'Activate license
            Dim oFormFlexnetLicenseActivation As New FormFlexnetLicenseActivation(FormFlexnetLicenseActivation.TabMode.ActivateLicense)
            oFormFlexnetLicenseActivation.ShowDialog()

            'Inform the parent that a new licence may have been allocated
            RaiseLicensedApprovedEvent()
            ' Only activation marks the form modified; repair, return and status do not, so OK
            ' after those alone saves nothing.
            LicenseModified = True 'indicate that a new license is now held
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary> Handler to Repair FLEXnet standalone license </summary>
    Private Sub btnRepair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRepair.Click

        Try
            'Repair license
            Dim oFormFlexnetLicenseActivation As New FormFlexnetLicenseActivation(FormFlexnetLicenseActivation.TabMode.RepairLicense)
            oFormFlexnetLicenseActivation.ShowDialog()

            'Inform the parent that a new licence may have been allocated
            RaiseLicensedApprovedEvent()

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary> Handler to Return FLEXnet standalone license </summary>
    Private Sub btnReturn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReturn.Click

        Try
            'Return license
            Dim oFormFlexnetLicenseActivation As New FormFlexnetLicenseActivation(FormFlexnetLicenseActivation.TabMode.ReturnLicense)
            oFormFlexnetLicenseActivation.ShowDialog()

            'Inform the parent that a new licence may have been allocated
            RaiseLicensedApprovedEvent()

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary> Handler to Show status of current FLEXnet standalone license </summary>
    Private Sub btnStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStatus.Click

        Try
            'Status
            Dim oFormFlexnetLicenseActivation As New FormFlexnetLicenseActivation(FormFlexnetLicenseActivation.TabMode.Status)
            oFormFlexnetLicenseActivation.ShowDialog()

            'Inform the parent that a new licence may have been allocated
            RaiseLicensedApprovedEvent()

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try


    End Sub

    Private Sub txtServer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServer.TextChanged
        LicenseModified = True 'indicate that the text has been changed in the control

    End Sub

    ''' <summary> Sets the flag indicating that a change has been in the license </summary>
    Private Sub txtPort_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPort.TextChanged
        LicenseModified = True 'indicate that the text has been changed in the control
    End Sub

    ''' <summary> Changes the state of the port text box if default port is selected </summary>
    Private Sub chkUseDefaultPort_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseDefaultPort.CheckedChanged
        LicenseModified = True 'indicate that the port setting has been changed
        SetControlsVisible()
    End Sub

    ''' <summary> Handler for pressing the OK button to accept entry </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim info As String = ""
            'Save the options only if the license has been changed
            If LicenseModified Then
                ' The type is taken from the combo only when the form is confirmed, not when the
                ' selection changes.
                newLicenseConfig.Type = CType(CType(cmbLicenseType.SelectedItem, Reporting.ListItem).Value, License.LicenseConfig.TypeOptions)

                ' Server and port are only read for the two server types; for other types the
                ' Flexnet values copied at load are saved unchanged.
                If newLicenseConfig.Type = License.LicenseConfig.TypeOptions.FlexnetServer Or newLicenseConfig.Type = License.LicenseConfig.TypeOptions.FlexnetServerNoTrustedStorageService Then
                    newLicenseConfig.Flexnet.Server = txtServer.Text.Trim
                    ' An empty or all-space host returns without closing, so the user can correct
                    ' it; nothing has been saved yet.
                    If newLicenseConfig.Flexnet.Server = "" Then
                        info = Translation.TranslateText("Server name must be set")
                        AppUtilities.ShowOwnedMessage(Me, info)
                        Return
                    Else
                        newLicenseConfig.Flexnet.UseDefaultPort = chkUseDefaultPort.Checked
                        If Not newLicenseConfig.Flexnet.UseDefaultPort Then
                            ' Port is only validated and stored when the default port is not used;
                            ' otherwise the stored Port keeps its earlier value.
                            If Not Reporting.Service.ValidateIntegerValue(txtPort.Text, 1, 65536, Translation.TranslateText("Port number"), info, newLicenseConfig.Flexnet.Port) Then
                                AppUtilities.ShowOwnedMessage(Me, info)
                                Return
                            End If
                        End If
                    End If
                End If

                ' Both the persisted user settings and the live project configuration receive the
                ' change, but licensing itself only picks it up after a restart.
                AppUserSettings.InstanceSettings.LicenseConfig.Copy(newLicenseConfig)
                Project.LicenseConfig.Copy(newLicenseConfig)

                AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("You will need to exit and restart the program for the new licensing configuration to take effect."))
            End If

            ' OK closes with DialogResult.OK even when nothing was modified and nothing was saved.
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary> Handler for pressing the cancel button to reject changes </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary> Event to launch the server borrowing function </summary>
    Private Sub btnServerBorrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServerBorrow.Click
        Try
            ' The borrow uses the saved Project.LicenseConfig, so host or port edits not yet
            ' confirmed with OK are not used.
            Dim oFlexnetBorrow As New FormFlexnetBorrow(Project.LicenseConfig.LicenseServer, FormFlexnetBorrow.TabMode.BorrowLicense)
            oFlexnetBorrow.ShowDialog()
            SetControlsVisible()
            AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("If you have successfully borrowed a license you will need to exit and restart the program for the borrowed license to be effective."))

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub btnServerReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServerReturn.Click
        Try
            Dim oFlexnetBorrow As New FormFlexnetBorrow(Project.LicenseConfig.LicenseServer, FormFlexnetBorrow.TabMode.ReturnLicense)
            oFlexnetBorrow.ShowDialog()
            ' This refreshes the group states only; the borrow and return buttons are not
            ' recomputed here.
            SetControlsVisible()
            RaiseLicensedApprovedEvent()

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary> Private routine to raise the licence approved event </summary>
    Private Sub RaiseLicensedApprovedEvent()

        'Inform the parent that a new licence may have been allocated

        If Project.LicenseData IsNot Nothing AndAlso Project.LicenseData.HasLicenseChanged Then
            AppUtilities.ShowOwnedMessage(Me, LicenseNotices.GetReturnedMessage())
            RaiseEvent LicenseApproved(Me, New EventArgs)
        End If

    End Sub

    Private Sub FormLicenseConfiguration_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim hevent As New HelpEventArgs(New Point(0, 0))
            e.Cancel = True 'So that the original help button click event is ignored and not passed up to the parent form
            ' The title-bar help button is routed to the same help page as F1.
            Me.OnHelpRequested(hevent)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            'Display the page.
            Reporting.Service.ShowHelp(Me, "Hazop", "getting_started/licensing/GS_L_License_Configuration.htm")
            ' Marking the event handled stops it being passed up to the parent form. This override
            ' does not call MyBase, so HelpRequested handlers on this form are not raised.
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region


End Class
