' Editable grid of the output values belonging to one parent ID, with Value, Description and Color
' columns. Load keeps two collections, all output values and the subset for that parent, and adds
' one row per subset entry, so that row i maps to subset entry i. Add appends a new value to both
' collections and to the grid. Deleting a row removes the matching entry from both collections
' through OnRowsRemoved. SelectionUpdated tells the owner how many rows are selected.
Imports Calbezo.Reporting
Imports Calbezo.Hazop.Data
Public Class ControlRiskRankingOutputValueGrid
    Inherits ControlDataViewGridEx

    ''' <summary>
    ''' Raised with the count of selected rows, and with 0 at the end of Load.
    ''' </summary>
    Public Event SelectionUpdated(ByVal sender As Object, ByVal e As SelectionEventArgs)


    Private mAllValues As Data.RiskRankingOutputFieldValues
    Private mSubsetValues As Data.RiskRankingOutputFieldValues
    ''' <summary>
    ''' Given to each value created by Add.
    ''' </summary>
    Private mParentID As Guid

    Public Sub New()
        VirtualMode = True
        ShowRowErrorsEx = True
    End Sub

    ''' <summary>
    ''' Values is the full collection and SubsetValues the entries for ParentID; both are stored and
    ''' later changed by Add and by row removal.
    ''' </summary>
    Public Sub Load(ByVal Values As Data.RiskRankingOutputFieldValues, ByVal SubsetValues As Data.RiskRankingOutputFieldValues, ByVal ParentID As Guid)

        mAllValues = Values

        mSubsetValues = SubsetValues

        mParentID = ParentID

        ' Disabled while clearing, so OnRowsRemoved leaves the collections alone when a grid that
        ' already has rows is loaded again.
        Enabled = False
        Try
            Columns.Clear()
        Finally
            Enabled = True
        End Try

        Dim Column As New GuidColumn
        Column.HeaderText = Translation.TranslateText("Value")
        Column.Name = "value"
        Column.ProjectCollection = mSubsetValues
        Column.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Columns.Add(Column)

        Dim TextColumn As New DataGridViewTextBoxColumn
        TextColumn.HeaderText = Translation.TranslateText("Description")
        TextColumn.Name = "description"
        TextColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Columns.Add(TextColumn)

        Dim ColorColumn As New ColorColumn
        ColorColumn.HeaderText = Translation.TranslateText("Color")
        ColorColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Columns.Add(ColorColumn)

        ' Only the count matters here; in virtual mode each row's cells are filled by
        ' OnCellValueNeeded from the subset entry at the same index.
        For Each Value As data.RiskRankingOutputFieldValue In SubsetValues
            Rows.Add()
        Next

        ' The count is reported as 0 here without checking the rows.
        RaiseEvent SelectionUpdated(Me, New SelectionEventArgs(0))

    End Sub

    Public Sub Add()
        Dim Value As New Data.RiskRankingOutputFieldValue
        Value.ParentID = mParentID
        Value.Name = ""

        ' The value goes into both collections before Rows.Add, so the new last row already has a
        ' subset entry at its index when its cells are requested.
        mAllValues.Add(Value)

        mSubsetValues.Add(Value)

        Rows.Add()
        ' The first cell is made current and editing begins, so the user types the new value at
        ' once; leaving it blank fails OnCellValidating's blank check.
        CurrentCell = Rows(Rows.Count - 1).Cells(0)

        BeginEdit(False)
    End Sub

    Public Sub Delete()
        ' Walks from the last row down so each RemoveAt leaves the indexes of rows still to be
        ' checked unchanged. Every removal runs OnRowsRemoved, which drops the entry from both
        ' collections.
        For RowIndex As Integer = Rows.Count - 1 To 0 Step -1
            If Rows(RowIndex).Selected Then
                Rows.RemoveAt(RowIndex)
            End If
        Next
    End Sub

    Protected Overrides Sub OnCellValueNeeded(ByVal dataGridViewCellValueEventArgs As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            ' Columns are matched by index in the order Load adds them: 0 for the ID, 1 for the
            ' description and 2 for the color.
            If dataGridViewCellValueEventArgs.ColumnIndex = 0 Then
                dataGridViewCellValueEventArgs.Value = mSubsetValues(dataGridViewCellValueEventArgs.RowIndex).ID
            ElseIf dataGridViewCellValueEventArgs.ColumnIndex = 1 Then
                dataGridViewCellValueEventArgs.Value = mSubsetValues(dataGridViewCellValueEventArgs.RowIndex).Description
            ElseIf dataGridViewCellValueEventArgs.ColumnIndex = 2 Then
                dataGridViewCellValueEventArgs.Value = mSubsetValues(dataGridViewCellValueEventArgs.RowIndex).Color
            End If
            MyBase.OnCellValueNeeded(dataGridViewCellValueEventArgs)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnCellValuePushed(ByVal dataGridViewCellValueEventArgs As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            If dataGridViewCellValueEventArgs.ColumnIndex = 0 Then
                ' A pushed value must already be of the column's type, Guid, String or Color; a
                ' failed cast goes to the exception dialog and the entry keeps its old value.
                mSubsetValues(dataGridViewCellValueEventArgs.RowIndex).ID = CType(dataGridViewCellValueEventArgs.Value, Guid)
            ElseIf dataGridViewCellValueEventArgs.ColumnIndex = 1 Then
                mSubsetValues(dataGridViewCellValueEventArgs.RowIndex).Description = CType(dataGridViewCellValueEventArgs.Value, String)
            ElseIf dataGridViewCellValueEventArgs.ColumnIndex = 2 Then
                mSubsetValues(dataGridViewCellValueEventArgs.RowIndex).Color = CType(dataGridViewCellValueEventArgs.Value, Calbezo.Reporting.Color)
            End If

            MyBase.OnCellValuePushed(dataGridViewCellValueEventArgs)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnCellValidating(ByVal dataGridViewCellValidatingEventArgs As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        Try
            ' Only the value column is checked. A blank or whitespace entry is refused. Otherwise
            ' the error text is cleared, and the entry is compared, ignoring case, with the Name
            ' of every other subset entry. Example: typing "high" in row 2 while row 0 is named
            ' "High" cancels the edit with the uniqueness error.
            If dataGridViewCellValidatingEventArgs.ColumnIndex = 0 Then
                If dataGridViewCellValidatingEventArgs.FormattedValue.ToString.Trim = "" Then
                    dataGridViewCellValidatingEventArgs.Cancel = True
                    Rows(dataGridViewCellValidatingEventArgs.RowIndex).ErrorText = Translation.TranslateText("Value must be non-blank.")
                Else
                    Rows(dataGridViewCellValidatingEventArgs.RowIndex).ErrorText = ""
                    For Row As Integer = 0 To mSubsetValues.Count - 1
                        If Row <> dataGridViewCellValidatingEventArgs.RowIndex Then
                            If dataGridViewCellValidatingEventArgs.FormattedValue.ToString.ToLower = mSubsetValues(Row).Name.ToLower Then
                                dataGridViewCellValidatingEventArgs.Cancel = True
                                Rows(dataGridViewCellValidatingEventArgs.RowIndex).ErrorText = Translation.TranslateText("Value must be unique.")
                            End If
                        End If
                    Next
                End If
            End If
            MyBase.OnCellValidating(dataGridViewCellValidatingEventArgs)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnRowsRemoved(ByVal dataGridViewRowsRemovedEventArgs As System.Windows.Forms.DataGridViewRowsRemovedEventArgs)
        Try
            ' When the grid is disabled, or no row was removed (Mono reports the clearing of an
            ' empty grid in Load as a removal of none), neither collection changes, and the base
            ' handlers are not called.
            If Not Enabled OrElse dataGridViewRowsRemovedEventArgs.RowCount = 0 Then Exit Sub
            ' Takes the subset entry at the reported start index and removes that same object from
            ' the full collection too, so row indexes and subset indexes stay aligned.
            Dim Value As Data.RiskRankingOutputFieldValue = mSubsetValues(dataGridViewRowsRemovedEventArgs.RowIndex)
            mSubsetValues.Remove(Value)
            mAllValues.Remove(Value)

            MyBase.OnRowsRemoved(dataGridViewRowsRemovedEventArgs)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnCellEnter(ByVal dataGridViewCellEventArgs As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Editing starts on every cell entry without selecting the cell's text; the base method is
        ' not called, so CellEnter is not raised.
        BeginEdit(False)
    End Sub

    Protected Overrides Sub OnSelectionChanged(ByVal eventArgs As System.EventArgs)
        Try
            Dim RowCount As Integer = 0

            ' A row counts only when the row itself is selected, not when just one of its cells
            ' is.
            For Each Row As DataGridViewRow In Rows
                If Row.Selected Then RowCount += 1
            Next

            RaiseEvent SelectionUpdated(Me, New SelectionEventArgs(RowCount))

            MyBase.OnSelectionChanged(eventArgs)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub


End Class
