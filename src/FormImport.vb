Imports System.ComponentModel

Public Class FormImport

#Region "Fields"

    ''' <summary>
    ''' The order of these names is the order of the wizard steps. OnHelpRequested picks its page by
    ''' the same index, and ShowHideButtons treats the last entry as the step that can import, so
    ''' adding or moving a step means updating both.
    ''' </summary>
    Private _ControlTypes() As String = {"hazop.controlimportsource", _
                                         "hazop.controlimporttables", _
                                         "hazop.controlimportcolumns", _
                                         "hazop.controlimportvalues"}

    ''' <summary>
    ''' Stays between 0 and _ControlTypes.Length - 1 only because ShowHideButtons disables Previous
    ''' on the first step and Next on the last. ButtonClicked does no bounds check of its own.
    ''' </summary>
    Private _ControlIndex As Integer
    Private _HazopData As Calbezo.Hazop.Data.Hazop
    Private _ImportControl As Calbezo.Hazop.Import.ImportControl

#End Region

#Region "Properties"

    ''' <summary>
    ''' The text that should be displayed at the top of the wizard form for the current step in the wizard
    ''' </summary>
    Private ReadOnly Property Message() As String
        Get
            ' Assumes pnlMain holds exactly the hosted step control at index 0. It throws if the
            ' panel is empty or holds another control type.
            Dim CurrentControl As ControlBase = DirectCast(Me.pnlMain.Controls(0), ControlBase)
            Dim DisplayMessage As String = ""

            If TypeOf CurrentControl Is ControlImportSource = True Then
                DisplayMessage = Translation.TranslateText("Select the import data source.")
            ElseIf TypeOf CurrentControl Is ControlImportTables = True Then
                DisplayMessage = Translation.TranslateText("Match the import data source tables to the required application table(s).")
            ElseIf TypeOf CurrentControl Is ControlImportColumns = True Then
                DisplayMessage = Translation.TranslateText("Select the required import data source to application table match and then match the import data source column to the required application column.")
            ElseIf TypeOf CurrentControl Is ControlImportValues = True Then
                DisplayMessage = Translation.TranslateText("Select Import to import the source data. When import is complete select Close to exit the Import dialog or select Previous to repeat the import process for another data source or table.")
            End If
            Return DisplayMessage
        End Get
    End Property

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Create a new instance for the import wizard
    ''' </summary>
    ''' <param name="HazopData"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal HazopData As Calbezo.Hazop.Data.Hazop)
        _HazopData = HazopData
        _ControlIndex = 0
        _ImportControl = New Calbezo.Hazop.Import.ImportControl(HazopData)

        'Initialise the form component
        InitializeComponent()
        'Translate the form.
        Reporting.Service.SetFormLanguage(Me, False)

        AddHandler Me.Load, AddressOf FormImport_Load
        AddHandler btnClose.Click, AddressOf ButtonClicked
        AddHandler btnImport.Click, AddressOf ButtonClicked
        AddHandler btnNext.Click, AddressOf ButtonClicked
        AddHandler btnPrevious.Click, AddressOf ButtonClicked
        AddHandler Me.HelpButtonClicked, AddressOf FormImport_HelpButtonClicked
    End Sub

#End Region

#Region "Private Functions"

    Private Sub FormImport_Load(sender As Object, e As System.EventArgs)
        Try
            ' Taken before any step grows the form, so ControlHeightChanged can shrink the form
            ' back to this starting height.
            Me._MaximumHeight = Me.Height
            DisplayControl()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub ButtonClicked(sender As Object, e As EventArgs)
        Try
            If sender Is Me.btnClose Then
                'Close the dialog without saving the data in the page
                System.GC.Collect()
                System.GC.WaitForPendingFinalizers()

                'Exit the dialog
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If

            Dim CurrentControl As ControlBase = DirectCast(Me.pnlMain.Controls(0), ControlBase)

            '1. Save the data the user has entered so far in the wizard
            '2. If save was successful or if the previous button is the sender then I can continue otherwise the sent has not passed the validation tests
            If CurrentControl.SaveData() Or sender Is Me.btnPrevious Then
                If sender Is Me.btnImport Then
                    ' Import is only enabled on the last step, so the current control is expected
                    ' to be ControlImportValues. The cast throws for any other step.
                    DirectCast(CurrentControl, ControlImportValues).Import()
                Else

                    If sender Is Me.btnNext Then
                        _ControlIndex += 1
                    ElseIf sender Is Me.btnPrevious Then
                        _ControlIndex -= 1
                    End If

                    'Move to the selected control in the page
                    DisplayControl()
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update the visibility of the wizard buttons. 
    ''' Previous button is disabled when on the first page.
    ''' Next button is disabled when on the last page.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowHideButtons()
        If _ControlIndex = 0 Then
            Me.btnPrevious.Enabled = False
            Me.btnNext.Enabled = True
            Me.btnImport.Enabled = False
        ElseIf _ControlIndex = Me._ControlTypes.Length - 1 Then
            Me.btnPrevious.Enabled = True
            Me.btnNext.Enabled = False
            Me.btnImport.Enabled = True
        Else
            Me.btnPrevious.Enabled = True
            Me.btnNext.Enabled = True
            Me.btnImport.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Load the page data into the control
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadPageData()
        Dim CurrentControl As ControlBase = DirectCast(Me.pnlMain.Controls(0), ControlBase)
        CurrentControl.LoadData(_HazopData, _ImportControl)
    End Sub

    ''' <summary>
    ''' Update the status strip with all the current progress messages
    ''' </summary>
    Private Sub StatusUpdate(ByVal sender As Object, ByVal e As MessageEventArgs)
        Try
            Select Case e.Mode
                Case MessageEventArgs.MessageMode.Text
                    Me.stbTitle.Text = e.Message
                    Me.stbProgress.Visible = True
                Case MessageEventArgs.MessageMode.Progress
                    ' The value must lie within the progress bar's Minimum and Maximum, which
                    ' default to 0 and 100. Otherwise the setter throws, and the error is shown in
                    ' a dialog.
                    Me.stbProgress.Value = e.Progress
                    Me.stbProgress.Visible = True
                Case MessageEventArgs.MessageMode.Clear
                    Me.stbProgress.Value = 0
                    Me.stbTitle.Text = ""
                    Me.stbProgress.Visible = False
            End Select
            ' Forces a repaint now, because Import runs synchronously inside the click handler and
            ' normal painting would wait until it finishes.
            Me.stbStatus.Refresh()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub DisplayControl()
        Dim CurrentControl As ControlBase = DirectCast(AppUtilities.ShowHostedControl(Me.pnlMain.Controls, _ControlTypes(_ControlIndex), Project.OperationModeOptions.Project, False, False), ControlBase)
        ' Handlers are attached before LoadPageData, so messages raised while the step loads still
        ' reach the status strip.
        AddHandler CurrentControl.Message, AddressOf Me.StatusUpdate

        If TypeOf CurrentControl Is ControlImportSource Then
            ' Only the source step raises HeightChange.
            AddHandler DirectCast(CurrentControl, ControlImportSource).HeightChange, AddressOf Me.ControlHeightChanged
        End If
        ' Must run after ShowHostedControl, because it reads the newly hosted control from
        ' pnlMain.
        LoadPageData()

        Me.lblText.Text = Me.Message
        ShowHideButtons()
    End Sub

    Private _MaximumHeight As Integer
    ''' <summary>
    ''' Handles when the import control changes height
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ControlHeightChanged(ByVal sender As Object, ByVal e As HeightChangeEventArgs)
        Try
            'While the dialog is not maximised then increase the height of the dialog when an additional control is added
            'so all the data added to the controls can be seen in a larger view
            If Me.WindowState <> FormWindowState.Maximized Then
                If e.Increase = True Then
                    ' Each increase adds 200 pixels. A decrease restores the load height in one
                    ' step, so 444 + 200 + 200 returns straight to 444.
                    Me.Height += 200
                Else
                    Me.Height = _MaximumHeight
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub FormImport_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim Args As New HelpEventArgs(New Point(0, 0))
            ' Cancelling stops the caption help button from entering the pointer help mode, so
            ' help opens at once.
            e.Cancel = True
            Me.OnHelpRequested(Args)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Try
            ' These indexes follow the order of _ControlTypes.
            If _ControlIndex = 0 Then
                Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/import_wizard/UI_D_Import_Choosefile.htm")
            ElseIf _ControlIndex = 1 Then
                Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/import_wizard/US_D_Import_Tablematch.htm")
            ElseIf _ControlIndex = 2 Then
                Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/import_wizard/UI_D_Import_Columnmatch.htm")
            ElseIf _ControlIndex = 3 Then
                Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/import_wizard/UI_D_Import_CompleteImport.htm")
            End If

            'Mark the event as handled so the main form does not trigger the event again.
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

End Class
