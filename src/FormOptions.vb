Imports Calbezo.Reporting

''' <summary>
''' The Options dialog: General, Directories, Enterprise and Autocomplete pages. The pages edit a copy
''' of the user settings, which OK copies back; Cancel leaves the settings as they were.
''' </summary>
Public Class FormOptions

    Private m_Settings As New UserSettings
    Private m_AutoComplete As AutoComplete.AutoComplete
    ''' <summary> The Enterprise page is saved, and the enterprise set up, only once the page was shown. </summary>
    Private m_EnterpriseShown As Boolean

    Friend Sub New(ByVal enterpriseFirst As Boolean, ByVal autoComplete As AutoComplete.AutoComplete)
        m_AutoComplete = autoComplete

        ' This call is required by the designer.
        InitializeComponent()

        Service.SetFormLanguage(Me, False)
        AddHandler btnOK.Click, AddressOf btnOK_Click
        AddHandler btnManageAutocomplete.Click, AddressOf btnManageAutocomplete_Click
        AddHandler tbcOptions.Selected, AddressOf tbcOptions_Selected
        AddHandler HelpButtonClicked, AddressOf FormOptions_HelpButtonClicked

        m_Settings.CopyOptions(AppUserSettings.InstanceSettings)
        ctlGeneral.LoadData(m_Settings)
        ctlDirectories.LoadData(m_Settings)
        ctlEnterprise.LoadData(m_Settings)

        cmbAutocompleteMode.Items.Add(New ListItem(Translation.TranslateText("None"), TextBoxEx.AutoCompleteModeOptions.None))
        cmbAutocompleteMode.Items.Add(New ListItem(Translation.TranslateText("Starts with"), TextBoxEx.AutoCompleteModeOptions.StartsWith))
        cmbAutocompleteMode.Items.Add(New ListItem(Translation.TranslateText("Wildcard"), TextBoxEx.AutoCompleteModeOptions.Wildcard))
        Service.ComboBoxSelectByValue(cmbAutocompleteMode, m_Settings.AutoCompleteMode, 0)
        txtAutocompleteListSize.Text = m_Settings.AutoCompleteMaxListSize.ToString
        btnManageAutocomplete.Enabled = m_AutoComplete IsNot Nothing

        If enterpriseFirst Then
            tbcOptions.SelectedTab = tbpEnterprise
            m_EnterpriseShown = True
        End If
    End Sub

    Private Sub tbcOptions_Selected(ByVal sender As Object, ByVal e As TabControlEventArgs)
        If e.TabPage Is tbpEnterprise Then m_EnterpriseShown = True
    End Sub

    ''' <summary>
    ''' Saves every page into the copy and, when all pages are valid, the copy into the user settings.
    ''' A page that fails is brought to the front with its errors marked, and False is returned.
    ''' </summary>
    Friend Function SaveOptions() As Boolean
        Dim errorMessage As String = ""
        If Not ctlGeneral.SaveData() Then Return ShowPage(tbpGeneral)
        If Not ctlDirectories.SaveData() Then Return ShowPage(tbpDirectories)
        If m_EnterpriseShown AndAlso Not ctlEnterprise.SaveData() Then Return ShowPage(tbpEnterprise)

        Dim listSize As Integer
        If Not txtAutocompleteListSize.ValidateInt32Value(1, 1000, Translation.TranslateText("Maximum number of suggestions"), errorMessage, listSize) Then Return ShowPage(tbpAutocomplete)
        m_Settings.AutoCompleteMaxListSize = listSize
        m_Settings.AutoCompleteMode = Service.ComboBoxGetListItemValue(cmbAutocompleteMode)

        ' Moved folders may be filled from the old ones, the installation defaults or another folder.
        If m_Settings.DirectoriesDiffer(AppUserSettings.InstanceSettings) _
            AndAlso m_Settings.DirectoryMode <> UserSettings.DirectoryModeOptions.UseDefault Then
            Dim copyForm As New FormOptionsCopyDirectories(AppUserSettings.InstanceSettings, m_Settings)
            If copyForm.ShowDialog(Me) = DialogResult.Cancel Then Return False
        End If

        AppUserSettings.InstanceSettings.CopyOptions(m_Settings)
        If m_EnterpriseShown Then AppUserSettings.InstanceSettings.IsEnterpriseSetup = True
        Return True
    End Function

    Private Function ShowPage(ByVal page As TabPage) As Boolean
        tbcOptions.SelectedTab = page
        AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("Please correct the values marked on this page."))
        Return False
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If SaveOptions() Then
                DialogResult = DialogResult.OK
                Close()
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub btnManageAutocomplete_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim manageForm As New FormManageAutocomplete(m_AutoComplete)
            manageForm.ShowDialog(Me)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub FormOptions_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' Cancelling stops the question-mark cursor mode; help opens at once.
            e.Cancel = True
            OnHelpRequested(New HelpEventArgs(New Point(0, 0)))
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As HelpEventArgs)
        Try
            Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/ui_d_options.htm")
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
