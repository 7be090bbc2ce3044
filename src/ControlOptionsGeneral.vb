' Edits general user preferences in an options panel. LoadData keeps a reference to a UserSettings
' object and copies its values into combo boxes, check boxes, radio buttons, a text box and an
' up-down control. SaveData writes the control values back into that same object, so LoadData must
' run first. Radio button changes go through UserSettingsChanged to UpdateControlStates, which
' enables the undo size and backup interval controls only when their options are selected.
Imports Calbezo.Reporting
Imports Calbezo.Reporting.Service
Public Class ControlOptionsGeneral : Inherits ControlBase
  Private mUserSettings As UserSettings

  Sub New()
    MyBase.New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    'Event handlers
    AddHandler rdbUndoFixed.CheckedChanged, AddressOf UserSettingsChanged
    AddHandler rdbUndoUnlimited.CheckedChanged, AddressOf UserSettingsChanged
    AddHandler rdbBackupDisabled.CheckedChanged, AddressOf UserSettingsChanged
    AddHandler rdbBackupEnabled.CheckedChanged, AddressOf UserSettingsChanged
  End Sub

  Overloads Sub LoadData(ByVal settings As UserSettings)
    mUserSettings = settings
    With mUserSettings

      cmbDateFormat.Items.Clear()
      cmbDateFormat.Items.Add(New ListItem(Translation.TranslateText("Short date"), UserSettings.DateFormatType.ShortDate))
      cmbDateFormat.Items.Add(New ListItem(Translation.TranslateText("Long date"), UserSettings.DateFormatType.LongDate))
      ComboBoxSelectByValue(cmbDateFormat, .DateFormat, 0)

      cmbTimeFormat.Items.Clear()
      cmbTimeFormat.Items.Add(New ListItem(Translation.TranslateText("12 hour clock"), UserSettings.TimeFormatType.Hour12))
      cmbTimeFormat.Items.Add(New ListItem(Translation.TranslateText("24 hour clock"), UserSettings.TimeFormatType.Hour24))
      ComboBoxSelectByValue(cmbTimeFormat, .TimeFormat, 0)

      chkUpdateMyDocuments.Checked = .UpdateMyDocumentsOnStartUp
      chkPlaySound.Checked = .PlaySound
      chkShowProjectSelectionAtStartup.Checked = .ShowProjectSelectionDialog

      If .UndoBufferUnlimited Then
        rdbUndoUnlimited.Checked = True
      Else
        rdbUndoFixed.Checked = True
      End If
      ' The size is filled in even when the buffer is unlimited, so switching to fixed shows the
      ' stored value.
      txtUndoBufferSize.Text = .UndoBufferSize

      If .ProjectBackup Then
        rdbBackupEnabled.Checked = True
      Else
        rdbBackupDisabled.Checked = True
      End If
      updBackupInterval.Value = .ProjectBackupInterval

    End With
  End Sub

  Shadows Function SaveData() As Boolean
    Dim errorMessage As String = ""

    With mUserSettings
      'Date and time formats
      .DateFormat = ComboBoxGetListItemValue(cmbDateFormat)
      .TimeFormat = ComboBoxGetListItemValue(cmbTimeFormat)

      .UpdateMyDocumentsOnStartUp = chkUpdateMyDocuments.Checked
      .PlaySound = chkPlaySound.Checked
      .ShowProjectSelectionDialog = chkShowProjectSelectionAtStartup.Checked

      'UNDO
      Dim undoBufferSize As Integer
      If rdbUndoFixed.Checked Then
        ' A fixed size below 5, such as 3, fails validation and SaveData returns False. The date,
        ' time and check box values are already written to the settings by then; the undo and
        ' backup fields keep their old values.
        If txtUndoBufferSize.ValidateInt32Value(5, Integer.MaxValue, Translation.TranslateText("Undo buffer size"), errorMessage, undoBufferSize) = False Then
          Return False
        Else
          .UndoBufferSize = undoBufferSize
          .UndoBufferUnlimited = False
        End If
      Else
        ' The stored UndoBufferSize is left as it was.
        .UndoBufferUnlimited = True
      End If

      'BACKUP
      If rdbBackupEnabled.Checked Then
        .ProjectBackup = True
        .ProjectBackupInterval = updBackupInterval.Value
      Else
        ' The stored interval is left as it was, so it returns if backup is enabled again.
        .ProjectBackup = False
      End If
    End With
    Return True
  End Function

  Private Sub UserSettingsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      UpdateControlStates()

    Catch ex As Exception
      ' Errors are shown in a dialog rather than escaping the event handler.
      AppUtilities.ShowExceptionDialog(ex)
    End Try
  End Sub

  Private Sub UpdateControlStates()
    If rdbUndoFixed.Checked Then
      txtUndoBufferSize.Enabled = True
    Else
      txtUndoBufferSize.Enabled = False
    End If
    If rdbBackupEnabled.Checked Then
      updBackupInterval.Enabled = True
      lblProjectBackup.Enabled = True
      lblMinutes.Enabled = True
    Else
      updBackupInterval.Enabled = False
      lblProjectBackup.Enabled = False
      lblMinutes.Enabled = False
    End If
  End Sub
End Class
