' Hosts the summary detail control and passes loading, saving, menu state and spell checking
' straight to ctlDetail, so all editing logic lives there. The constructor wires the spelling and
' help links to Click handlers. The help handler raises the help event, which opens the summary
' data sheet page unless the control is in wizard mode.
Option Strict On

Public Class ControlSummary

#Region " Constructor "

  Public Sub New()

    ' Required for Windows Form Designer support
    InitializeComponent()

    'Title any title controls
    Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

    ' Both links are hooked to Click rather than a link-specific event, so any click on them runs
    ' these handlers.
    AddHandler Me.lnkSpelling.Click, AddressOf Me.lnkSpelling_LinkClicked
    AddHandler Me.lnkHelp.Click, AddressOf Me.lnkHelp_LinkClicked

  End Sub

#End Region

#Region " ControlBase Overrides "

  Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)

    Me.ctlDetail.LoadData(HazopData, ObjectData)

  End Sub

  Public Overrides Function SaveData() As Boolean

    Return Me.ctlDetail.SaveData()

  End Function

  Public Overrides ReadOnly Property UpdateMenuState() As MenuState
    Get
      Return Me.ctlDetail.UpdateMenuState
    End Get
  End Property

  Public Overrides Sub SpellCheckClick()
    Me.ctlDetail.SpellCheckClick()
  End Sub

  Private Sub lnkSpelling_LinkClicked(ByVal sender As Object, ByVal e As System.EventArgs)

    Try
      Me.ctlDetail.SpellCheckClick()
    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try

  End Sub

  Private Sub lnkHelp_LinkClicked(ByVal sender As Object, ByVal e As System.EventArgs)

    Try
      Me.RaiseHelpRequested()
    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try

  End Sub
  'Runs the help file
  Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)

    Try
      'If we are in wizard mode don't bring up the help, but instead display online
      'wizard instructions
      If WizardMode = False Then

        Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Summary.htm")
        ' Handled is set only when the page was shown, so in wizard mode the event is left
        ' unhandled.
        hevent.Handled = True

      End If
    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try

  End Sub

#End Region


End Class
