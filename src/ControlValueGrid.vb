''' <summary>
''' Edits a list of Value objects in a virtual-mode grid. Load builds a value column and a
''' description column with one row per entry in the subset list, and the cell callbacks read and
''' write that list by row index. Rows and list entries are kept in the same order, so a row index
''' is also a list index. Add and row removal change the subset and, when one was given, the full
''' Values list too. Selection changes are reported as a row count through SelectionUpdated.
''' </summary>
Public Class ControlValueGrid
    Inherits ControlDataViewGridEx

    Public Event SelectionUpdated(ByVal sender As Object, ByVal e As SelectionEventArgs)
    ''' <summary>
    ''' Full list kept in step with the subset. It may be Nothing, which Add and OnRowsRemoved allow
    ''' for.
    ''' </summary>
    Dim mValues As Calbezo.Hazop.Data.Values
    Dim mSubsetOfValues As Calbezo.Hazop.Data.Values
    ''' <summary>
    ''' Set as the ParentID of each value created by Add.
    ''' </summary>
    Dim mParentID As Guid

    Public Sub New()
        MyBase.New()

        Me.ShowRowErrorsEx = True

    End Sub

    ''' <summary>
    ''' Clears the grid and rebinds it. It must be called before Add, Delete or any cell callback,
    ''' since those all use mSubsetOfValues.
    ''' </summary>
    Public Overloads Sub Load(ByVal Values As Calbezo.Hazop.Data.Values, _
                    ByVal SubsetValues As Calbezo.Hazop.Data.Values, _
                    ByVal ParentID As Guid)

        Dim col1 As GuidColumn
        Dim col2 As DataGridViewTextBoxColumn
        Dim nvalue As Calbezo.Hazop.Data.Value
        Dim i As Integer

        Me.VirtualMode = True

        Try
            ' Disabling the grid makes OnRowsRemoved return early, so clearing the old rows does
            ' not remove values from the lists.
            Me.Enabled = False
            For i = Me.Rows.Count - 1 To 0 Step -1
                If Not Me.Rows(i).IsNewRow Then Me.Rows.RemoveAt(i)
            Next i
            Me.Columns.Clear()
        Finally
            Me.Enabled = True
        End Try

        mValues = Values
        mSubsetOfValues = SubsetValues
        mParentID = ParentID

        col1 = New GuidColumn()
        col1.HeaderText = Translation.TranslateText("Value")
        col1.Name = "value"
        col1.ProjectCollection = mSubsetOfValues
        col1.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Me.Columns.Add(col1)

        col2 = New DataGridViewTextBoxColumn()
        col2.HeaderText = Translation.TranslateText("Description")
        col2.Name = "description"
        col2.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Me.Columns.Add(col2)

        ' Populate the rows
        For Each nvalue In SubsetValues
            ' Rows carry no data of their own. In virtual mode, OnCellValueNeeded fills each row
            ' from the subset entry at the same index.
            Me.Rows.Add()
        Next

        ' Reports an empty selection after the reload.
        RaiseEvent SelectionUpdated(Me, New SelectionEventArgs(0))

    End Sub

    ''' <summary>
    ''' Appends a blank value with the current parent to both lists, adds its row at the end and
    ''' opens the first cell for editing.
    ''' </summary>
    Public Sub Add()

        Dim nValue As Calbezo.Hazop.Data.Value

        nValue = New Calbezo.Hazop.Data.Value()

        nValue.ParentID = mParentID
        nValue.Name = ""

        If (Not mValues Is Nothing) Then
            mValues.Add(nValue)
        End If
        mSubsetOfValues.Add(nValue)

        Me.Rows.Add()
        Me.CurrentCell = Me.Rows(Me.Rows.Count - 1).Cells(0)
        Me.BeginEdit(False)

    End Sub

    Public Sub Delete()

        ' Selections are copied first because removing rows changes which rows are selected.
        ' Removing from the last index down keeps the remaining indexes valid. Each removal
        ' reaches OnRowsRemoved, which drops the matching value.
        Dim aSelect(0 To Me.Rows.Count - 1) As Boolean
        Dim i As Integer

        For i = 0 To Me.Rows.Count - 1
            aSelect(i) = Me.Rows(i).Selected
        Next

        For i = Me.Rows.Count - 1 To 0 Step -1
            If aSelect(i) = True AndAlso Not Me.Rows(i).IsNewRow Then
                Me.Rows.RemoveAt(i)
            End If
        Next

    End Sub

    Protected Overrides Sub OnCellValueNeeded(ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)

        Try

            ' Rows past the end of the subset, such as the new-row placeholder, get no value.
            If e.RowIndex < mSubsetOfValues.Count Then
                If e.ColumnIndex = 0 Then
                    e.Value = mSubsetOfValues(e.RowIndex).ID
                ElseIf e.ColumnIndex = 1 Then
                    e.Value = mSubsetOfValues(e.RowIndex).Description
                End If
            End If

            MyBase.OnCellValueNeeded(e)

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Protected Overrides Sub OnCellValuePushed(ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)

        Try

            If e.ColumnIndex = 0 Then

                ' CType raises an error if the pushed value is not a Guid; the error is caught and
                ' shown below.
                mSubsetOfValues.Item(e.RowIndex).ID = CType(e.Value, Guid)

            ElseIf e.ColumnIndex = 1 Then
                mSubsetOfValues.Item(e.RowIndex).Description = CStr(e.Value)
            End If

            MyBase.OnCellValuePushed(e)

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Protected Overrides Sub OnCellValidating(ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)

        Try

            ' Only the value column is checked. Blank text or text over 254 characters is refused;
            ' otherwise the text is compared case-insensitively with the Name of every other
            ' entry.
            If e.ColumnIndex = 0 Then
                If e.FormattedValue.ToString.Trim = "" Then
                    e.Cancel = True
                    Me.Rows(e.RowIndex).ErrorText = Translation.TranslateText("Value must be non-blank.")

                ElseIf e.FormattedValue.ToString.Length > 254 Then
                    e.Cancel = True
                    Me.Rows(e.RowIndex).ErrorText = Translation.TranslateText("Value must be no more than 254 characters long.")

                Else
                    ' Cleared first, so an earlier error goes away once the value passes.
                    Me.Rows(e.RowIndex).ErrorText = ""

                    For i As Integer = 0 To mSubsetOfValues.Count - 1
                        If i <> e.RowIndex Then
                            If e.FormattedValue.ToString.ToLower = mSubsetOfValues.Item(i).Name.ToLower Then
                                e.Cancel = True
                                Me.Rows(e.RowIndex).ErrorText = Translation.TranslateText("Value must be unique.")
                            End If
                        End If
                    Next
                End If
            End If

            MyBase.OnCellValidating(e)

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Protected Overrides Sub OnRowsRemoved(ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs)

        Dim nValue As Calbezo.Hazop.Data.Value

        Try

            ' While Load clears the grid, the lists must stay as they are.
            If Me.Enabled = False Then
                Exit Sub
            End If

            ' Uses e.RowIndex as the list index, relying on the rows matching the subset order.
            nValue = mSubsetOfValues(e.RowIndex)
            mSubsetOfValues.Remove(nValue)

            If Not mValues Is Nothing Then
                mValues.Remove(nValue)
            End If

            MyBase.OnRowsRemoved(e)

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Protected Overrides Sub OnCellEnter(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        ' Starts editing on entry, so typing goes straight into the cell.
        Me.BeginEdit(False)
    End Sub

    Protected Overrides Sub OnSelectionChanged(ByVal e As System.EventArgs)

        Dim iNumberOfSelectedRows As Integer

        Try

            iNumberOfSelectedRows = 0
            ' Counts every selected row; for example, three selected rows raise SelectionUpdated
            ' with 3.
            For Each nRow As DataGridViewRow In Me.Rows
                If nRow.Selected Then iNumberOfSelectedRows = iNumberOfSelectedRows + 1
            Next

            RaiseEvent SelectionUpdated(Me, New SelectionEventArgs(iNumberOfSelectedRows))

            MyBase.OnSelectionChanged(e)

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

End Class
