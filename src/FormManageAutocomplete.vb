' Hosts a dialog for editing autocomplete value lists grouped by category, working on a separate
' AutoComplete instance that is merged back into the caller's instance only when OK is pressed. On
' load, a tree gets one node per category, and each node's Tag holds that category's
' AutocompleteValues list. Selecting a node makes that list current, so Add, Delete and Clear All
' act on it and the list box is refilled. Every button is routed to one click handler, which
' dispatches on the sender. InitControls is rerun after each selection change to enable or disable
' Add and Delete.
Imports Calbezo.Hazop.AutoComplete

Public Class FormManageAutocomplete

#Region "Variable Declarations"
    ''' <summary>
    ''' Working instance that all edits go to, so Cancel can leave the caller's data untouched.
    ''' </summary>
    Private _autocomplete As AutoComplete.AutoComplete
    ''' <summary>
    ''' Instance supplied by the caller; it only receives the working instance's contents through
    ''' MergeFrom when OK is clicked.
    ''' </summary>
    Private _autocompleteForCancel As AutoComplete.AutoComplete

    ''' <summary>
    ''' List of the category currently selected in the tree; it stays Nothing until a node is
    ''' selected, which keeps Add disabled.
    ''' </summary>
    Private _AC_values As AutocompleteValues = Nothing
#End Region

#Region "Initialisation"
    ''' <summary>
    ''' Constructor. 
    ''' </summary>
    Sub New(ByVal autocomplete As AutoComplete.AutoComplete)
        _autocompleteForCancel = autocomplete
        ' A fresh instance is filled from the caller's data rather than sharing it, so Cancel can
        ' simply close the dialog without undoing anything.
        _autocomplete = New AutoComplete.AutoComplete
        _autocomplete.MergeFrom(_autocompleteForCancel)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.  
        AddHandler Me.Load, AddressOf FormManageAutocomplete_Load
        ' All five buttons share OK_Click, which compares the sender with each button to pick the
        ' action.
        AddHandler btnOK.Click, AddressOf OK_Click
        AddHandler btnCancel.Click, AddressOf OK_Click
        AddHandler btnAdd.Click, AddressOf OK_Click
        AddHandler btnDelete.Click, AddressOf OK_Click
        AddHandler btnClearAll.Click, AddressOf OK_Click
        AddHandler tvwCategory.AfterSelect, AddressOf tvwCategory_AfterSelect
        AddHandler lstValues.SelectedIndexChanged, AddressOf lstValues_SelectedIndexChanged
        AddHandler HelpButtonClicked, AddressOf FormManageAutocomplete_HelpButtonClicked

    End Sub
#End Region

#Region "Load"
    Private Sub FormManageAutocomplete_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' CreateNode stores each category list in the node's Tag, and the AfterSelect handler
            ' casts it back.
            tvwCategory.Nodes.Add(CreateNode("Action Comments", _autocomplete.ActionComments))
            tvwCategory.Nodes.Add(CreateNode("Action Names", _autocomplete.ActionNames))
            tvwCategory.Nodes.Add(CreateNode("Address 1", _autocomplete.Address1))
            tvwCategory.Nodes.Add(CreateNode("Address 2", _autocomplete.Address2))
            tvwCategory.Nodes.Add(CreateNode("Address 3", _autocomplete.Address3))
            tvwCategory.Nodes.Add(CreateNode("Address 4", _autocomplete.Address4))
            tvwCategory.Nodes.Add(CreateNode("Address 5", _autocomplete.Address5))
            tvwCategory.Nodes.Add(CreateNode("Cause Names", _autocomplete.CauseNames))
            tvwCategory.Nodes.Add(CreateNode("Company Comments", _autocomplete.CompanyComments))
            tvwCategory.Nodes.Add(CreateNode("Company Names", _autocomplete.CompanyNames))
            tvwCategory.Nodes.Add(CreateNode("Consequence Names", _autocomplete.ConsequenceNames))
            tvwCategory.Nodes.Add(CreateNode("Deviation Detail Names", _autocomplete.DeviationDetailNames))
            tvwCategory.Nodes.Add(CreateNode("Deviation Names", _autocomplete.DeviationNames))
            tvwCategory.Nodes.Add(CreateNode("Drawing Description", _autocomplete.DrawingDescription))
            tvwCategory.Nodes.Add(CreateNode("Drawing Names", _autocomplete.DrawingNames))
            tvwCategory.Nodes.Add(CreateNode("Emails", _autocomplete.Emails))
            tvwCategory.Nodes.Add(CreateNode("FAX Numbers", _autocomplete.FAXNumbers))
            tvwCategory.Nodes.Add(CreateNode("First Names", _autocomplete.FirstNames))
            tvwCategory.Nodes.Add(CreateNode("Guide Word Names", _autocomplete.GuideWordNames))
            tvwCategory.Nodes.Add(CreateNode("Initials", _autocomplete.Initials))
            tvwCategory.Nodes.Add(CreateNode("Job Titles", _autocomplete.JobTitles))
            tvwCategory.Nodes.Add(CreateNode("Last Names", _autocomplete.LastNames))
            tvwCategory.Nodes.Add(CreateNode("Node Descriptions", _autocomplete.NodeDescriptions))
            tvwCategory.Nodes.Add(CreateNode("Node Design Intents", _autocomplete.NodeDesignIntents))
            tvwCategory.Nodes.Add(CreateNode("Node Names", _autocomplete.NodeNames))
            tvwCategory.Nodes.Add(CreateNode("Parameter Names", _autocomplete.ParameterNames))
            tvwCategory.Nodes.Add(CreateNode("Person Comments", _autocomplete.PersonComments))
            tvwCategory.Nodes.Add(CreateNode("Phone Numbers", _autocomplete.PhoneNumbers))
            tvwCategory.Nodes.Add(CreateNode("Post Codes", _autocomplete.PostCodes))
            tvwCategory.Nodes.Add(CreateNode("Safeguard Names", _autocomplete.SafeguardNames))
            tvwCategory.Nodes.Add(CreateNode("Session Comments", _autocomplete.SessionComments))
            tvwCategory.Nodes.Add(CreateNode("Session Names", _autocomplete.SessionNames))
            tvwCategory.Nodes.Add(CreateNode("Task Descriptions", _autocomplete.TaskDescriptions))
            tvwCategory.Nodes.Add(CreateNode("Task Names", _autocomplete.TaskNames))
            tvwCategory.Nodes.Add(CreateNode("Titles", _autocomplete.Titles))



            ' No node is selected yet, so _AC_values is Nothing and Add starts disabled.
            InitControls()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
#End Region

#Region "Form events"

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim selectedIndices() As Integer
            If sender Is btnOK Then
                ' Only the OK path copies edits into the caller's instance; Cancel closes without
                ' merging.
                _autocompleteForCancel.MergeFrom(_autocomplete)
                DialogResult = Windows.Forms.DialogResult.OK
                Close()
            ElseIf sender Is btnCancel Then
                DialogResult = Windows.Forms.DialogResult.Cancel
                Close()
            ElseIf sender Is btnDelete Then
                ' Delete is enabled only while the list has a selection, so the array has at least
                ' one element and Min() has a value.
                ReDim selectedIndices(lstValues.SelectedIndices.Count - 1)
                lstValues.SelectedIndices.CopyTo(selectedIndices, 0)
                Dim nextFocus As Integer = selectedIndices.Min()

                ' Indices are removed from highest to lowest so earlier removals don't shift the
                ' positions still to be removed: with 2 and 5 selected, 5 goes first and 2 still
                ' points at the same item.
                For Each i As Integer In selectedIndices.OrderByDescending(Function(x) x)
                    ' The same index works on both collections because DisplayValues fills the
                    ' list box from _AC_values in sorted order, keeping them aligned position by
                    ' position.
                    _AC_values.RemoveAt(i)
                    lstValues.Items.RemoveAt(i)
                Next

                ' Selection moves to the item now at the lowest deleted position, or to the last
                ' item if that position is past the end; from 4 items, deleting 2 and 3 leaves 2
                ' items, so nextFocus 2 is out of range and index 1 is selected.
                If nextFocus < lstValues.Items.Count Then
                    lstValues.SelectedIndex = nextFocus
                Else
                    If lstValues.Items.Count > 0 Then
                        lstValues.SelectedIndex = lstValues.Items.Count - 1
                    End If
                End If
            ElseIf sender Is btnAdd Then
                ' The current category's MultiLine setting is passed to the entry form.
                Using formAddStation As New FormAddAutocompleteValue(_AC_values.MultiLine)

                    formAddStation.Owner = Me
                    If formAddStation.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' The comparison lowercases both sides, so adding "pump" is rejected when
                        ' "Pump" already exists in the category.
                        If (From c In _AC_values Where c.ToLower = LCase(formAddStation.Value)).Count > 0 Then
                            AppUtilities.ShowOwnedMessage(Me, Reporting.Service.ST("Autocomplete values must be unique in a single category."))
                        Else
                            _AC_values.Add(formAddStation.Value)
                            ' The list is sorted and rebuilt, so the new value lands in sorted
                            ' position and stays aligned with lstValues.
                            DisplayValues()
                        End If
                    End If
                End Using
            ElseIf sender Is btnClearAll Then
                If AppUtilities.ConfirmYesNo(Reporting.Service.ST("Are you sure you wish to clear the autocomplete library?")) = MsgBoxResult.Yes Then
                    _autocomplete.ClearAll()
                    ' DisplayValues dereferences _AC_values, so it is skipped when no category has
                    ' been selected yet.
                    If _AC_values IsNot Nothing Then DisplayValues()
                    InitControls()
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub tvwCategory_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        Try
            ' The Tag was set by CreateNode; the selected category's list becomes the target of
            ' Add and Delete.
            _AC_values = CType(e.Node.Tag, AutocompleteValues)
            DisplayValues()
            InitControls()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lstValues_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Rerun so Delete follows whether anything is selected.
            InitControls()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
#End Region

#Region "Methods"

    Private Sub DisplayValues()
        ' Sorting happens before the refill so list-box indices match list indices, which the
        ' delete loop relies on.
        _AC_values.Sort()
        lstValues.Items.Clear()
        For Each value As String In _AC_values
            lstValues.Items.Add(value)
        Next
    End Sub

    Private Function CreateNode(ByVal caption As String, ByVal values As AutocompleteValues) As TreeNode
        Dim newNode As New TreeNode(caption)

        newNode.Tag = values
        Return newNode
    End Function

    Private Sub InitControls()
        ' Both buttons are disabled first and then re-enabled only when their preconditions hold.
        btnAdd.Enabled = False
        btnDelete.Enabled = False

        If _AC_values IsNot Nothing Then
            btnAdd.Enabled = True
        End If

        If lstValues.SelectedIndex <> -1 Then
            btnDelete.Enabled = True
        End If
    End Sub

    Private Sub FormManageAutocomplete_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim pt As New Point(0, 0)
            Dim hlpevent As New HelpEventArgs(pt)
            ' Cancelling stops the default context-help behaviour of the title-bar help button,
            ' and help is shown through OnHelpRequested instead.
            e.Cancel = True
            Me.OnHelpRequested(hlpevent)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/dialogs/ui_d_options_manage_autocomplete.htm")
            ' Marking the event handled stops it from being passed further up to parent controls.
            hevent.Handled = True
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
#End Region

End Class
