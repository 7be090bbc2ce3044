' Runs a ten-page wizard that builds a new Hazop data object step by step, hosting one page
' control at a time in pnlMain. The page shown is chosen by _activeControlIndex from one of two
' key lists, picked by whether the study uses parameter and guide word combinations. Each page is
' filled from _data by LoadControl, and it must pass its own SaveData before the wizard moves on
' or finishes. On Finish, the chosen predefined risk rankings are added to _data and the form
' closes with OK, so the caller can read the result from Data.
Imports System.ComponentModel

Imports Calbezo.Reporting

Partial Public Class FormProjectWizard

#Region "Fields"

    ''' <summary>
    ''' Page keys used when parameter and guide word combinations are on: index 7 hosts the
    ''' parameters page.
    ''' </summary>
    Private ReadOnly SettingKeysSetup As String() = New String() {"hazop.controlsummary", _
                                                                  "hazop.controlsetupdeviations", _
                                                                  "hazop.controlsetupstudysheet", _
                                                                  "hazop.controlsetupstudynumberingmodes", _
                                                                  "hazop.controlcompanies", _
                                                                  "hazop.controlsessions", _
                                                                  "hazop.controldrawings", _
                                                                  "hazop.controlparameters", _
                                                                  "hazop.controlnodes", _
                                                                  "hazop.controlpredefinedriskranking"}

    ''' <summary>
    ''' Same order and length as SettingKeysSetup, except that index 7 hosts the direct deviations
    ''' page. Both lists share the length, so ChangeActivePanelStatus and OnHelpRequested can use
    ''' one set of index bounds for either list.
    ''' </summary>
    Private ReadOnly SettingKeysDeviations As String() = New String() {"hazop.controlsummary", _
                                                                        "hazop.controlsetupdeviations", _
                                                                        "hazop.controlsetupstudysheet", _
                                                                        "hazop.controlsetupstudynumberingmodes", _
                                                                        "hazop.controlcompanies", _
                                                                        "hazop.controlsessions", _
                                                                        "hazop.controldrawings", _
                                                                        "hazop.controldeviations", _
                                                                        "hazop.controlnodes", _
                                                                        "hazop.controlpredefinedriskranking"}

    ''' <summary>
    ''' Zero-based page position, kept between 0 and 9 because Previous is disabled on the first
    ''' page and Next on the last. The same number indexes whichever key list is in use.
    ''' </summary>
    Private _activeControlIndex As Integer = 0
    Private _data As Data.Hazop
    ''' <summary>
    ''' Shared with the risk ranking page through LoadData, and read on Finish to decide which
    ''' predefined rankings to create.
    ''' </summary>
    Private _predefinedRiskRanking As PredefinedRiskRanking
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The study built by the wizard; it is complete only after the form closes with
    ''' DialogResult.OK.
    ''' </summary>
    Public ReadOnly Property Data As Data.Hazop
        Get
            Return _data
        End Get
    End Property

#End Region

#Region "Private Properties"

    ''' <summary>
    ''' Picks the instruction text for the hosted page by testing its runtime type, so it follows
    ''' the page shown whatever its index. An unmatched type yields an empty string.
    ''' </summary>
    Private ReadOnly Property Message As String
        Get
            Dim ctrl As ControlBase = pnlMain.Controls(0)
            Dim msg As String = ""
            If TypeOf ctrl Is ControlSummary Then
                msg = Translation.TranslateText("Enter the Hazop summary information.")
            ElseIf TypeOf ctrl Is ControlSetupDeviations Then
                msg = Translation.TranslateText("Select whether deviations are to be entered directly or as parameter and guide word combinations.")
            ElseIf TypeOf ctrl Is ControlSetupStudySheet Then
                msg = Translation.TranslateText("Select the headings to be displayed in the Hazop study.")
            ElseIf TypeOf ctrl Is ControlSetupStudyNumberingModes Then
                msg = Translation.TranslateText("Select the numbering modes for the Hazop study.")
            ElseIf TypeOf ctrl Is ControlCompanies Then
                msg = Translation.TranslateText("Enter the companies and personnel associated with the Hazop study.")
            ElseIf TypeOf ctrl Is ControlSessions Then
                msg = Translation.TranslateText("Enter the session(s) which will be held to enter the Hazop study records.")
            ElseIf TypeOf ctrl Is ControlDrawings Then
                msg = Translation.TranslateText("Enter the drawings to associate with the Hazop study nodes.")
            ElseIf TypeOf ctrl Is ControlNodes Then
                ' The nodes page, and the parameters page below, join two translated sentences
                ' with a blank line between them.
                msg = Translation.TranslateText("Enter the nodes to be examined in the Hazop study.") + ControlChars.NewLine + ControlChars.NewLine + _
                      Translation.TranslateText("For each individual node you may select which parameters apply to the item.")
            ElseIf TypeOf ctrl Is ControlParameters Then
                msg = Translation.TranslateText("Enter the parameters and guide words to be examined for each node in the Hazop study.") + ControlChars.NewLine + ControlChars.NewLine + _
                      Translation.TranslateText("For each individual parameter you may select which guide words apply to the parameter.")
            ElseIf TypeOf ctrl Is ControlDeviations Then
                msg = Translation.TranslateText("Enter the deviations to be examined for each node in the Hazop study.")
            ElseIf TypeOf ctrl Is ControlPredefinedRiskRanking Then
                msg = Translation.TranslateText("Select which pre-defined risk ranking matrices to include in the Hazop study.")
            End If

            Return msg
        End Get
    End Property


#End Region

#Region "Constructors"

    Public Sub New(mainForm As FormMain)
        MyBase.New()

        ' Builds the study before the controls exist, so every page reads the same object when it
        ' is loaded.
        Me._data = New Global.Calbezo.Hazop.Data.Hazop
        _data.PostRead(mainForm)
        _data.AddDefaultRankingFields()
        ' Cleared after PostRead and the default ranking fields, so the setup work here is not
        ' counted as a user change.
        _data.Modified = False

        Me._predefinedRiskRanking = New PredefinedRiskRanking

        InitializeComponent()
        Service.SetFormLanguage(Me, False)

        ' Handlers are attached after InitializeComponent, since the buttons exist only once it
        ' has run.
        AddHandler Me.Load, AddressOf Me.FormProjectWizard_Load

        ' All four buttons share one handler, which tells them apart by comparing sender with each
        ' button.
        AddHandler btnCancel.Click, AddressOf Me.HandleButtonClick
        AddHandler btnFinish.Click, AddressOf Me.HandleButtonClick
        AddHandler btnNext.Click, AddressOf Me.HandleButtonClick
        AddHandler btnPrevious.Click, AddressOf Me.HandleButtonClick

        AddHandler Me.HelpButtonClicked, AddressOf Me.FormProjectWizard_HelpButtonClicked
    End Sub

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Shows the first page, fills it, and sets the text and buttons. Index 0 is the summary page
    ''' in both key lists, so SettingKeysSetup can be used before the deviation mode has been
    ''' chosen.
    ''' </summary>
    Private Sub FormProjectWizard_Load(sender As Object, e As EventArgs)
        Try
            Dim created As Boolean = False
            AppUtilities.ShowHostedControl(pnlMain.Controls, SettingKeysSetup(_activeControlIndex), Project.OperationModeOptions.Project, created, True)
            LoadControl()
            lblText.Text = Message

            ChangeActivePanelStatus()
        Catch exc As Exception
            AppUtilities.ShowExceptionDialog(exc)
        End Try
    End Sub

    Private Sub HandleButtonClick(sender As Object, e As EventArgs)
        Try
            ' Cancel closes without calling SaveData, so edits on the current page are not saved.
            If sender Is btnCancel Then
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            Else
                Dim created As Boolean
                Dim ctrl As ControlBase = pnlMain.Controls(0)
                ' If the current page refuses to save, nothing else happens: the index, page and
                ' buttons stay as they are, and the user remains on that page.
                If ctrl.SaveData Then
                    If sender Is btnFinish Then
                        ' Predefined rankings are created only here, so flags toggled on the
                        ' ranking page have no effect on _data unless the user finishes.
                        If _predefinedRiskRanking.CostRanking Then
                            Global.Calbezo.Hazop.Data.RiskRanking.CreatePredefinedType(Global.Calbezo.Hazop.Data.RiskRanking.PredefinedType.CostRanking, _data)
                        End If
                        If _predefinedRiskRanking.SafetyRanking Then
                            Global.Calbezo.Hazop.Data.RiskRanking.CreatePredefinedType(Global.Calbezo.Hazop.Data.RiskRanking.PredefinedType.SafetyRanking, _data)
                        End If
                        Me.DialogResult = DialogResult.OK
                        Me.Close()

                    Else
                        ' Only Next or Previous can reach this point, because Cancel and Finish
                        ' were handled above.
                        If sender Is btnNext Then
                            _activeControlIndex += 1
                        Else
                            _activeControlIndex -= 1
                        End If

                        ' The panel is hidden while pages are swapped and filled, and the Finally
                        ' shows it again even if loading throws.
                        pnlMain.Visible = False
                        Try
                            ' Read again on each move, because page 1 may have just saved a new
                            ' choice. For example, leaving page 6 with UseParameterGuideWords True
                            ' leads to the parameters page at index 7. With it False, the
                            ' deviations page is shown instead.
                            If _data.Setup.SetupDeviations.UseParameterGuideWords Then
                                created = False
                                ctrl = AppUtilities.ShowHostedControl(pnlMain.Controls, SettingKeysSetup(_activeControlIndex), Project.OperationModeOptions.Project, created, True)
                            Else
                                created = False
                                ctrl = AppUtilities.ShowHostedControl(pnlMain.Controls, SettingKeysDeviations(_activeControlIndex), Project.OperationModeOptions.Project, created, True)
                            End If
                            LoadControl()
                        Finally
                            pnlMain.Visible = True
                        End Try
                        lblText.Text = Message
                        ChangeActivePanelStatus()
                    End If

                End If
            End If
        Catch exc As Exception
            AppUtilities.ShowExceptionDialog(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Enables buttons by position. Index 0 allows only Next, and index 9 (Length 10 − 1) allows
    ''' Previous and Finish. Every index in between allows Previous and Next, so Finish is reachable
    ''' only from the last page.
    ''' </summary>
    Private Sub ChangeActivePanelStatus()
        If _activeControlIndex = 0 Then
            btnPrevious.Enabled = False
            btnNext.Enabled = True
            btnFinish.Enabled = False
        ElseIf _activeControlIndex = SettingKeysSetup.Length - 1 Then
            btnPrevious.Enabled = True
            btnNext.Enabled = False
            btnFinish.Enabled = True
        Else
            btnPrevious.Enabled = True
            btnNext.Enabled = True
            btnFinish.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Treats the first child of pnlMain as the page just shown and passes it the part of _data
    ''' that it edits. Its runtime type decides what it receives.
    ''' </summary>
    Private Sub LoadControl()
        Dim ctrl As ControlBase = pnlMain.Controls(0)

        If TypeOf ctrl Is ControlSummary Then
            CType(ctrl, ControlSummary).LoadData(_data, _data.Summary)
        ElseIf TypeOf ctrl Is ControlSetupDeviations Then
            CType(ctrl, ControlSetupDeviations).LoadData(_data, _data.Setup.SetupDeviations)
        ElseIf TypeOf ctrl Is ControlSetupStudySheet Then
            CType(ctrl, ControlSetupStudySheet).LoadData(_data, _data.Setup.SetupStudyGrid)
        ElseIf TypeOf ctrl Is ControlSetupStudyNumberingModes Then
            Dim cntrlCasted As ControlSetupStudyNumberingModes = ctrl
            ' Set before LoadData, so the numbering page loads already in wizard mode.
            cntrlCasted.WizardMode = True
            cntrlCasted.LoadData(_data, _data.Setup.SetupStudyGrid)
        ElseIf TypeOf ctrl Is ControlCompanies Then
            CType(ctrl, ControlCompanies).LoadData(_data)
        ElseIf TypeOf ctrl Is ControlSessions Then
            CType(ctrl, ControlSessions).LoadData(_data)
        ElseIf TypeOf ctrl Is ControlDrawings Then
            CType(ctrl, ControlDrawings).LoadData(_data)
        ElseIf TypeOf ctrl Is ControlNodes Then
            Dim cntrlCasted As ControlNodes = ctrl
            cntrlCasted.LoadData(_data)
            ' Places the splitter 200 pixels short of the container height. For example, a height
            ' of 500 gives a SplitterDistance of 300. This is repeated for the parameters and
            ' deviations pages.
            cntrlCasted.splMain.SplitterDistance = cntrlCasted.splMain.Height - 200
        ElseIf TypeOf ctrl Is ControlParameters Then
            Dim cntrlCasted As ControlParameters = ctrl
            cntrlCasted.LoadData(_data)
            cntrlCasted.splMain.SplitterDistance = cntrlCasted.splMain.Height - 200
        ElseIf TypeOf ctrl Is ControlDeviations Then
            Dim cntrlCasted As ControlDeviations = ctrl
            cntrlCasted.LoadData(_data)
            cntrlCasted.splMain.SplitterDistance = cntrlCasted.splMain.Height - 200
        ElseIf TypeOf ctrl Is ControlPredefinedRiskRanking Then
            ' The ranking page gets the shared _predefinedRiskRanking object, so its choices are
            ' visible to HandleButtonClick on Finish.
            CType(ctrl, ControlPredefinedRiskRanking).LoadData(_data, _predefinedRiskRanking)
        End If

    End Sub

    ''' <summary>
    ''' Cancelling the event stops the form from switching to its default context-help mode. A help
    ''' request is raised directly instead, with a dummy point at the origin.
    ''' </summary>
    Private Sub FormProjectWizard_HelpButtonClicked(sender As Object, e As CancelEventArgs)
        Try
            Dim evnt As HelpEventArgs = New HelpEventArgs(New Point(0, 0))
            e.Cancel = True
            Me.OnHelpRequested(evnt)

        Catch exc As Exception
            AppUtilities.ShowExceptionDialog(exc)
        End Try
    End Sub

    ''' <summary>
    ''' Also reached through F1 by WinForms default. It chooses a help page by the index alone, not
    ''' by the type of the hosted control.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)

        Try
            If _activeControlIndex = 0 Then
                Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/project_wizard/UI_D_PW_Summary.htm")
            ElseIf _activeControlIndex = 1 Then
                Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/project_wizard/UI_D_PW_Setup_Deviations.htm")
            ElseIf _activeControlIndex = 2 Then
                Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/project_wizard/UI_D_PW_Setup_Study_Sheet.htm")
            ElseIf _activeControlIndex = 3 Then
                Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/project_wizard/UI_D_PW_Setup_Study_Numbering_Mode.htm")
            ElseIf _activeControlIndex = 4 Then
                Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/project_wizard/UI_D_PW_Companies_and_Personnel.htm")
            ElseIf _activeControlIndex = 5 Then
                Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/project_wizard/UI_D_PW_Sessions_and_Participants.htm")
            ElseIf _activeControlIndex = 6 Then
                Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/project_wizard/UI_D_PW_Drawings.htm")
            ElseIf _activeControlIndex = 7 Then
                ' Index 7 matches the key lists: with UseParameterGuideWords on, it is the
                ' parameters page, otherwise the deviations page.
                If _data.Setup.SetupDeviations.UseParameterGuideWords Then
                    Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/project_wizard/UI_D_PW_Guidewords_and_Parameters.htm")
                Else
                    Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/project_wizard/UI_D_PW_Deviations.htm")
                End If
            ElseIf _activeControlIndex = 8 Then
                Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/project_wizard/UI_D_PW_Nodes.htm")
            ElseIf _activeControlIndex = 9 Then
                Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/project_wizard/UI_D_PW_Rankings.htm")
            End If

            ' Marks the request as handled, so it does not go on to parent controls.
            hevent.Handled = True

        Catch exc As Exception
            AppUtilities.ShowExceptionDialog(exc)
        End Try

    End Sub

#End Region

End Class
