' A settings page that shows a text summary of the messaging settings and opens the setup wizard
' to edit them. LoadData keeps the settings object and, when RunSetupWizard is set, offers to
' start the wizard straight away. The wizard works on that same object, so after OK the summary is
' simply redrawn from it. The help link, host requests and F1 all end in OnHelpRequested.
Imports Calbezo.Reporting

Public Class ControlMessagingSetup
    Implements ISettingsPage

    Private _settings As Messaging.Settings

    Friend Sub LoadData(hazop As Data.Hazop, settings As Messaging.Settings) Implements ISettingsPage.Initialize
        _settings = settings
        ' The leading newline pushes the summary text down one line in the box.
        Me.txtSettings.Text = vbNewLine & _settings.ToString
        If settings.RunSetupWizard Then
            If AppUtilities.ConfirmYesNoOwned(Me, Translation.TranslateText("You are entering messaging setup for the first time, do you wish to run the Setup Wizard now?")) = MsgBoxResult.Yes Then
                ' Using disposes the wizard form once its modal dialog closes.
                Using setupWizard As New FormMessagingSetupWizard(_settings)
                    If setupWizard.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Me.txtSettings.Text = vbNewLine & _settings.ToString
                    End If
                End Using
            Else
                AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("You can setup messaging at a later date by selecting the Setup Wizard link."))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Validation always succeeds because the page holds no editable values; all changes go through
    ''' the wizard.
    ''' </summary>
    Friend Function SaveData(allowExitOnError As Boolean) As Boolean Implements ISettingsPage.Validate
        Return True
    End Function

    Friend Overloads Sub HelpRequest(ByVal hevent As HelpEventArgs) Implements ISettingsPage.ShowHelp
        OnHelpRequested(hevent)
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Reporting.Service.SetControlsLanguage(Me.Controls, True)
        AddHandler Me.lnkSetupWizard.Click, AddressOf lnkSetupWizard_Click
        AddHandler Me.lnkHelp.Click, AddressOf lnkHelp_Click
    End Sub

    Private Sub lnkSetupWizard_Click(ByVal sender As Object, e As System.EventArgs)
        Try
            ' _settings is set only in LoadData, so this link relies on LoadData having run first.
            Using setupWizard As New FormMessagingSetupWizard(_settings)
                If setupWizard.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.txtSettings.Text = vbNewLine & _settings.ToString
                End If
            End Using
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkHelp_Click(ByVal sender As Object, e As System.EventArgs)
        Try
            ' A HelpEventArgs at the origin lets the link reuse the same help path as the host.
            Dim hevent As New HelpEventArgs(New Point(0, 0))
            Me.HelpRequest(hevent)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As HelpEventArgs)
        Try
            Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/ui_ds_setup_messaging.htm")
            ' Marking the event handled stops it from passing on to parent controls.
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
