' A dialog that builds To, Cc and Bcc lists of person IDs from the people picked in a personnel
' control loaded from the hazop. The three copy buttons are enabled only while the control has a
' selection. Each copy click merges the selected IDs into one list and rebuilds that list's text
' box as semicolon-separated addresses sorted by first name, dropping anyone with a blank address.
' Clicking in a text box selects the whole address under the pointer, and Delete then removes one
' matching recipient and rebuilds the box. OK and Cancel only set DialogResult and close; the
' lists stay readable as public properties.
Imports Calbezo.Reporting
Imports System.ComponentModel

Public Class FormSelectEmailRecipients
    ''' <summary>
    ''' Feeds the personnel control and is the only source used to turn IDs back into people and
    ''' addresses.
    ''' </summary>
    Private hazop As Data.Hazop


#Region "Properties"
    ''' <summary>
    ''' Adding replaces each list with a new instance, while removals change the existing instance
    ''' in place.
    ''' </summary>
    Public Property ToPersonIds As List(Of Guid)
    Public Property CcPersonIds As List(Of Guid)
    Public Property BccPersonIds As List(Of Guid)

#End Region


#Region "Constructors"
    ''' <summary>
    ''' The lists start empty, and handlers are wired here with one shared handler per event kind
    ''' that dispatches on the sender.
    ''' </summary>
    Public Sub New(ByVal hazop As Data.Hazop)
        Me.hazop = hazop
        ToPersonIds = New List(Of Guid)
        CcPersonIds = New List(Of Guid)
        BccPersonIds = New List(Of Guid)

        'Initialise the form controls
        InitializeComponent()
        Reporting.Service.SetFormLanguage(Me, False)

        'Add any initialization after the InitializeComponent() call.
        AddHandler Load, AddressOf FormSelectEmailRecipients_Load
        AddHandler ctlPersonnel.UpdateSelection, AddressOf UpdateButtons
        AddHandler btnBcc.Click, AddressOf btnButtons_Click
        AddHandler btnCc.Click, AddressOf btnButtons_Click
        AddHandler btnTo.Click, AddressOf btnButtons_Click
        AddHandler txtTo.MouseClick, AddressOf txtTextBoxes_MouseClick
        AddHandler txtCc.MouseClick, AddressOf txtTextBoxes_MouseClick
        AddHandler txtBcc.MouseClick, AddressOf txtTextBoxes_MouseClick
        AddHandler txtTo.KeyUp, AddressOf txtTextBoxes_KeyUp
        AddHandler txtCc.KeyUp, AddressOf txtTextBoxes_KeyUp
        AddHandler txtBcc.KeyUp, AddressOf txtTextBoxes_KeyUp
        AddHandler btnOK.Click, AddressOf btnButtons_Click
        AddHandler btnCancel.Click, AddressOf btnButtons_Click
        AddHandler HelpButtonClicked, AddressOf FormSelectEmailRecipients_HelpButtonClicked
    End Sub
#End Region

#Region "Initialize form"
    ''' <summary>
    ''' Loads the personnel control first so the initial button state reflects its starting
    ''' selection.
    ''' </summary>
    Private Sub FormSelectEmailRecipients_Load(sender As Object, e As System.EventArgs)
        Try
            Me.ctlPersonnel.LoadData(hazop)
            UpdateButtons()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adapter matching the UpdateSelection event signature, so selection changes re-run the button
    ''' check with errors shown in a dialog.
    ''' </summary>
    Private Sub UpdateButtons(sender As Object, e As System.EventArgs)
        Try
            UpdateButtons()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub UpdateButtons()
        If Me.ctlPersonnel.PersonIds.Count > 0 Then
            Me.btnBcc.Enabled = True
            Me.btnCc.Enabled = True
            Me.btnTo.Enabled = True
        Else
            Me.btnBcc.Enabled = False
            Me.btnCc.Enabled = False
            Me.btnTo.Enabled = False
        End If
    End Sub

#End Region

#Region "Events"

    Private Sub btnButtons_Click(sender As Object, e As System.EventArgs)
        Try
            If sender Is Me.btnTo Then
                ' Union keeps the existing order and appends only new IDs, e.g. To {A,B} plus
                ' selection {B,C} gives {A,B,C}. Nothing stops the same person from also being in
                ' Cc or Bcc.
                Me.ToPersonIds = Me.ToPersonIds.Union(Me.ctlPersonnel.PersonIds).ToList
                ' The refresh may remove IDs with blank addresses from the list just built.
                RefreshRecipients(Me.txtTo, Me.ToPersonIds)
            ElseIf sender Is Me.btnCc Then
                Me.CcPersonIds = Me.CcPersonIds.Union(Me.ctlPersonnel.PersonIds).ToList
                RefreshRecipients(Me.txtCc, Me.CcPersonIds)
            ElseIf sender Is Me.btnBcc Then
                Me.BccPersonIds = Me.BccPersonIds.Union(Me.ctlPersonnel.PersonIds).ToList
                RefreshRecipients(Me.txtBcc, Me.BccPersonIds)
            ElseIf sender Is Me.btnOK Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            ElseIf sender Is Me.btnCancel Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub txtTextBoxes_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Try
            If TypeOf sender Is TextBox Then
                Dim textBox As TextBox = DirectCast(sender, TextBox)
                ' Example: in "a@x;b@y", a click on 'b' (index 4) scans back to 4 and forward to
                ' 6, selecting "b@y" with length 3. A click on the ';' selects only that
                ' character.
                Dim charIndex As Integer = textBox.GetCharIndexFromPosition(e.Location)
                textBox.SelectionStart = GetFirstCharIndex(textBox, charIndex)
                textBox.SelectionLength = GetLastCharIndex(textBox, charIndex) - textBox.SelectionStart + 1
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub txtTextBoxes_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        Try
            ' The match against addresses ignores case and needs the selection to equal a whole
            ' address.
            If e.KeyCode = Keys.Delete Then
                If TypeOf sender Is TextBox Then
                    Dim textBox As TextBox = DirectCast(sender, TextBox)
                    Dim personName As String
                    Dim persons As List(Of Data.Person)

                    ' With nothing selected, no recipient is removed.
                    personName = textBox.SelectedText.ToLower
                    If personName = "" Then Exit Sub
                    If textBox Is Me.txtTo Then
                        persons = (From c In (From c2 As Data.Person In Me.hazop.Persons Where c2.EMail.ToLower = personName And Me.ToPersonIds.Contains(c2.ID)) Order By c.FirstName).ToList
                        ' Only the first match by first name is removed, even if several recipients
                        ' share the selected address.
                        RemoveRecipient(textBox, Me.ToPersonIds, persons)
                    ElseIf textBox Is Me.txtCc Then
                        ' Same lookup as for To, limited to IDs already in the Cc list.
                        persons = (From c In (From c2 As Data.Person In Me.hazop.Persons Where c2.EMail.ToLower = personName And Me.CcPersonIds.Contains(c2.ID)) Order By c.FirstName).ToList
                        RemoveRecipient(textBox, Me.CcPersonIds, persons)
                    ElseIf textBox Is Me.txtBcc Then
                        persons = (From c In (From c2 As Data.Person In Me.hazop.Persons Where c2.EMail.ToLower = personName And Me.BccPersonIds.Contains(c2.ID)) Order By c.FirstName).ToList
                        RemoveRecipient(textBox, Me.BccPersonIds, persons)
                    End If
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub FormSelectEmailRecipients_HelpButtonClicked(sender As Object, e As CancelEventArgs)
        Dim hlpevent As HelpEventArgs

        Try
            hlpevent = New HelpEventArgs(New Point(0, 0))
            ' Cancelling suppresses the default context-help pointer mode, so the title-bar help
            ' button opens the same page as F1.
            e.Cancel = True
            ' OnHelpRequested below does not read the event position.
            OnHelpRequested(hlpevent)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(hevent As System.Windows.Forms.HelpEventArgs)
        Try
            Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/UI_D_Select_EMail_Recipients.htm")
            ' Marking the event handled keeps it from being passed on to the parent control.
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Rebuilds the box from the ID list and also removes blank-address IDs from the caller's list,
    ''' so the list and the text stay in step.
    ''' </summary>
    Private Sub RefreshRecipients(ByVal textBox As TextBox, personIds As List(Of Guid))
        Dim hasBlankEmailAddress As Boolean = False

        textBox.Text = ""

        Dim persons As New List(Of Data.Person)
        ' Walking backwards lets RemoveAt run without shifting the indices still to be visited.
        For index As Integer = personIds.Count - 1 To 0 Step -1
            Dim personId As Guid = personIds(index)
            ' Single throws if an ID is missing from Persons or appears twice. The calling handler
            ' catches this and shows an error dialog.
            Dim person As Data.Person = (From c As Data.Person In Me.hazop.Persons Where c.ID = personId).Single

            If Not person.EMail.Trim = "" Then
                persons.Add(person)
            Else
                hasBlankEmailAddress = True
                personIds.RemoveAt(index)
            End If
        Next
        ' Display order follows first name, not the order in the ID list.
        Dim emails As List(Of String) = (From c In persons Order By c.FirstName Select c.EMail).ToList
        For Each person As String In emails
            textBox.Text += person
            ' The separator check compares string references against the last entry, so no ';'
            ' follows the final address.
            If Not person Is emails.Last Then
                textBox.Text += ";"
            End If
        Next

        If hasBlankEmailAddress Then
            AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("One or more recipients have not been added because their email addresses are blank."))
        End If
    End Sub

    ''' <summary>
    ''' Returns the index just after the nearest ';' at or before charIndex, or 0 if there is none.
    ''' An index past the end is first clamped to the last character. Example: "ab;cd" with
    ''' charIndex 4 scans 4 and 3, stops at 2 and returns 3.
    ''' </summary>
    Private Function GetFirstCharIndex(ByVal textBox As TextBox, ByVal charIndex As Integer) As Integer
        GetFirstCharIndex = charIndex
        If charIndex > textBox.Text.Length - 1 Then
            charIndex = textBox.Text.Length - 1
        End If
        For index As Integer = charIndex To 0 Step -1
            If textBox.Text.Substring(index, 1) = ";" Then
                Exit For
            Else
                GetFirstCharIndex = index
            End If
        Next

        Return GetFirstCharIndex
    End Function

    ''' <summary>
    ''' Returns the index just before the next ';' at or after charIndex, or the last index if there
    ''' is none. It has no clamp: an index past the end returns unchanged.
    ''' </summary>
    Private Function GetLastCharIndex(ByVal textBox As TextBox, ByVal charIndex As Integer) As Integer
        GetLastCharIndex = charIndex
        For index As Integer = charIndex To textBox.Text.Length - 1
            If textBox.Text.Substring(index, 1) = ";" Then
                Exit For
            Else
                GetLastCharIndex = index
            End If
        Next

        Return GetLastCharIndex
    End Function

    ''' <summary>
    ''' Removes at most one ID, the first of the list sorted by first name. An empty match list
    ''' leaves both the IDs and the text untouched.
    ''' </summary>
    Private Sub RemoveRecipient(ByVal textBox As TextBox, requestorIds As List(Of Guid), persons As List(Of Data.Person))
        If persons.Count > 0 Then
            requestorIds.Remove(persons(0).ID)
            Me.RefreshRecipients(textBox, requestorIds)
        End If
    End Sub

#End Region

End Class
