' Lets the user map the columns of each source table onto the columns of an application table for
' an import. A virtual-mode grid lists the ImportControl's table maps, and selecting one fills a
' second virtual-mode grid with one row per source column. Cell values are pulled on demand from
' the source data, the application data and the selected TableMap, and edits are pushed straight
' back into that map's ColumnMaps. _tableMap and _selectedRowIndex hold the current selection that
' every handler relies on. ValidateColumnRows runs before the table selection changes and on save,
' and a failed check puts the previous table selection back.
Imports Calbezo.Hazop.Import

Public Class ControlImportColumns
    Inherits ControlBase

    ''' <summary>
    ''' The table map shown in the columns grid, or Nothing when no table row is selected; the
    ''' column handlers dereference it without checking.
    ''' </summary>
    Private _tableMap As TableMap
    ''' <summary>
    ''' Index in ctlTables of the table map being edited; -1 means none has been loaded yet, which
    ''' makes ValidateColumnRows pass at once.
    ''' </summary>
    Private _selectedRowIndex As Integer

#Region "Construction"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Reporting.Service.SetControlsLanguage(Me.Controls, True)
        ' Both grids run in virtual mode: their rows hold no data, values are fetched through
        ' CellValueNeeded and edits come back through CellValuePushed.
        AddHandler ctlTables.CellValueNeeded, AddressOf ctlTables_CellValueNeeded
        AddHandler ctlTables.SelectionChanged, AddressOf ctlTables_SelectionChanged
        AddHandler ctlColumns.CellValueNeeded, AddressOf ctlColumns_CellValueNeeded
        AddHandler ctlColumns.CellValuePushed, AddressOf ctlColumns_CellValuePushed
        AddHandler ctlColumns.RowValidating, AddressOf ctlColumns_RowValidating

        AddHandler btnAutoMatch.Click, AddressOf btnAutoMatch_Click
    End Sub

    ''' <summary>
    ''' Selection state is reset before rows are added, so the SelectionChanged raised by selecting
    ''' row 0 validates nothing and simply loads that table's columns.
    ''' </summary>
    Public Overrides Sub LoadData(ByVal HazopData As Hazop.Data.Hazop, ByVal ObjectData As Hazop.Data.ObjectBase)
        _tableMap = Nothing
        _selectedRowIndex = -1

        Dim obj As ImportControl = ObjectData
        MyBase.LoadData(HazopData, ObjectData)
        ' One empty row per table map; its text comes from ctlTables_CellValueNeeded by row index,
        ' so row order must match the order of TableMaps.
        For Each item In obj.Mappings.TableMaps
            ctlTables.Rows.Add()
        Next
        ' Selecting the first row raises SelectionChanged, which fills the columns grid.
        If ctlTables.Rows.Count > 0 Then ctlTables.Rows(0).Selected = True
    End Sub

    Public Overrides Function SaveData() As Boolean
        ' Fails if any child control reports invalid input or the current table still has an
        ' unmatched application key column.
        If Me.ValidateChildren = False Then Return False
        If Me.ValidateColumnRows() = False Then Return False
        Return True
    End Function

#End Region

#Region "Tables"

    Private Sub ctlTables_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs)
        Try
            Dim controlObject As ImportControl = ObjectData
            Dim tableMap As TableMap = controlObject.Mappings.TableMaps(e.RowIndex)
            ' For example, source "Units" mapped to application "Nodes" is shown as "Units ->
            ' Nodes".
            e.Value = tableMap.SourceName & " -> " & tableMap.ApplicationName
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#Region "Selecting"

    Private Function CanSelectionChange() As Boolean
        If _tableMap Is Nothing Then Return True
    End Function

    Private Sub ctlTables_SelectionChanged(sender As Object, e As EventArgs)
        Try
            Dim controlObject As ImportControl = ObjectData
            ' A disabled grid acts as a reentrancy guard: the branch that restores the old
            ' selection disables the grid, so the SelectionChanged it raises returns here at once.
            If ctlTables.Enabled = False Then Return
            If ValidateColumnRows() Then
                ctlColumns.Rows.Clear()
                If ctlTables.SelectedRows.Count > 0 Then
                    _selectedRowIndex = ctlTables.SelectedRows(0).Index
                    _tableMap = controlObject.Mappings.TableMaps(_selectedRowIndex)

                    Dim appColumn As DataGridViewComboBoxColumn = ctlColumns.Columns(2)
                    appColumn.Items.Clear()
                    ' The blank first item lets the user clear a mapping; CellValuePushed treats a
                    ' blank value as removal.
                    appColumn.Items.Add("")
                    ' Walks backwards so RemoveAt does not shift entries not yet visited, dropping
                    ' maps whose application column no longer exists in the application table.
                    ' SingleOrDefault throws if two application columns share a name, which the
                    ' outer Catch reports.
                    For i = _tableMap.ColumnMaps.Count - 1 To 0 Step -1
                        If controlObject.ApplicationData.FindTable(_tableMap.ApplicationName).Columns.Cast(Of ApplicationColumn).SingleOrDefault(Function(x) x.Name = _tableMap.ColumnMaps(i).ApplicationName) Is Nothing Then
                            _tableMap.ColumnMaps.RemoveAt(i)
                        End If
                    Next
                    For Each appCol As ApplicationColumn In controlObject.ApplicationData.FindTable(_tableMap.ApplicationName).Columns
                        appColumn.Items.Add(appCol.Name)
                    Next
                    Dim sourceTable = controlObject.SourceData.FindTable(_tableMap.SourceName)
                    ' Rows.Add with a count adds that many empty rows, one per source column in
                    ' index order; their cells are filled by ctlColumns_CellValueNeeded.
                    If sourceTable.Columns.Count > 0 Then ctlColumns.Rows.Add(sourceTable.Columns.Count)
                    ctlColumns.Select()
                Else
                    _tableMap = Nothing
                End If
            Else
                Try
                    ctlTables.Enabled = False
                    ctlTables.ClearSelection()
                    ' Returns to the previously selected table, whose ErrorText from
                    ' ValidateColumnRows lists the unmatched key columns.
                    ctlTables.Rows(_selectedRowIndex).Selected = True
                Finally
                    ctlTables.Enabled = True
                End Try
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
#End Region

#End Region

#Region "Columns"

    ''' <summary>
    ''' The row index is the source column index. Grid columns are 0 source name, 1 source type, 2
    ''' mapped application column, 3 its type and 4 its key flag. The mapping is found by source
    ''' column name, not by position.
    ''' </summary>
    Private Sub ctlColumns_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs)
        Try
            Dim controlObject As ImportControl = ObjectData
            Dim sourceTable = controlObject.SourceData.FindTable(_tableMap.SourceName)
            Dim sourceColumnName = sourceTable.Columns(e.RowIndex).Name
            Dim colMap As ColumnMap = _tableMap.FindSourceColumnMap(sourceColumnName)
            If e.ColumnIndex = 0 Then
                e.Value = sourceTable.Columns(e.RowIndex).Name
            ElseIf e.ColumnIndex = 1 Then
                e.Value = sourceTable.Columns(e.RowIndex).TypeName
            ElseIf e.ColumnIndex = 2 Then
                If colMap IsNot Nothing Then
                    e.Value = colMap.ApplicationName
                Else
                    e.Value = ""
                End If
            ElseIf e.ColumnIndex = 3 Then
                e.Value = ""
                If colMap IsNot Nothing Then
                    ' Left blank when the mapped name is no longer in the application table.
                    Dim appCol As ApplicationColumn = controlObject.ApplicationData.FindTable(_tableMap.ApplicationName).Find(colMap.ApplicationName)
                    If appCol IsNot Nothing Then e.Value = appCol.TypeName
                End If
            ElseIf e.ColumnIndex = 4 Then
                e.Value = ""
                If colMap IsNot Nothing Then
                    Dim appCol As ApplicationColumn = controlObject.ApplicationData.FindTable(_tableMap.ApplicationName).Find(colMap.ApplicationName)
                    If appCol IsNot Nothing Then e.Value = appCol.Key.ToString
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only the application column (index 2) is written back. An existing map is renamed or
    ''' removed, and a source column with no map gets a new one.
    ''' </summary>
    Private Sub ctlColumns_CellValuePushed(sender As Object, e As DataGridViewCellValueEventArgs)
        Try
            Dim controlObject As ImportControl = ObjectData
            If e.ColumnIndex = 2 Then
                Dim sourceTable = controlObject.SourceData.FindTable(_tableMap.SourceName)
                Dim sourceColumnName = sourceTable.Columns(e.RowIndex).Name
                Dim colMap As ColumnMap = _tableMap.FindSourceColumnMap(sourceColumnName)
                If colMap IsNot Nothing Then
                    ' A blank choice removes the mapping.
                    If e.Value IsNot Nothing AndAlso Not IsDBNull(e.Value) AndAlso e.Value.ToString <> "" Then
                        colMap.ApplicationName = e.Value
                    Else
                        _tableMap.ColumnMaps.Remove(colMap)
                    End If
                Else
                    Dim newMap As New ColumnMap
                    newMap.SourceName = sourceColumnName
                    newMap.ApplicationName = e.Value
                    _tableMap.ColumnMaps.Add(newMap)
                End If
                ' Refreshing makes the grid request values again, so the type and key cells follow
                ' the new mapping.
                ctlColumns.Refresh()
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling keeps the user in the row until the error shown in ErrorText is resolved.
    ''' </summary>
    Private Sub ctlColumns_RowValidating(sender As Object, e As DataGridViewCellCancelEventArgs)
        Try
            Dim controlObject As ImportControl = ObjectData
            If e.ColumnIndex = 2 Then
                Dim value As String = ctlColumns.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                For i As Integer = 0 To ctlColumns.Rows.Count - 1
                    If e.RowIndex <> i Then
                        ' Compares against every other row; blank values are skipped, so any
                        ' number of rows may stay unmapped. If rows 0 and 3 both choose "Name",
                        ' validating either row fails.
                        If ctlColumns.Rows(i).Cells(2).Value <> "" And ctlColumns.Rows(i).Cells(2).Value = value Then
                            ctlColumns.Rows(e.RowIndex).ErrorText = Translation.TranslateText("Duplicate application column selected.")
                            e.Cancel = True
                            Return
                        End If
                    End If
                Next
                Dim sourceTable = controlObject.SourceData.FindTable(_tableMap.SourceName)
                Dim sourceColumnName = sourceTable.Columns(e.RowIndex).Name
                Dim colMap As ColumnMap = _tableMap.FindSourceColumnMap(sourceColumnName)
                If colMap IsNot Nothing Then
                    Dim type = sourceTable.Columns(e.RowIndex).Type
                    Dim appCol As ApplicationColumn = controlObject.ApplicationData.FindTable(_tableMap.ApplicationName).Find(colMap.ApplicationName)
                    If appCol IsNot Nothing Then
                        ' Conversion rules: Text or Memo cannot go to Int, Float, DateTime or
                        ' Bool; DateTime cannot go to Int, Float or Bool; Int, Float or Bool
                        ' cannot go to DateTime. Any other pairing, such as Int to Text, passes.
                        Select Case type
                            Case Column.ImportColumnType.Text, Column.ImportColumnType.Memo
                                Select Case appCol.Type
                                    Case Column.ImportColumnType.Int, Column.ImportColumnType.Float, Column.ImportColumnType.DateTime, Column.ImportColumnType.Bool
                                        ctlColumns.Rows(e.RowIndex).ErrorText = Translation.TranslateText("Unable to convert this type to numeric or date/time type.")
                                        e.Cancel = True
                                        Return
                                End Select
                            Case Column.ImportColumnType.DateTime
                                Select Case appCol.Type
                                    Case Column.ImportColumnType.Int, Column.ImportColumnType.Float, Column.ImportColumnType.Bool
                                        ctlColumns.Rows(e.RowIndex).ErrorText = Translation.TranslateText("Unable to convert this type to numeric type.")
                                        e.Cancel = True
                                        Return
                                End Select
                            Case Column.ImportColumnType.Int, Column.ImportColumnType.Float, Column.ImportColumnType.Bool
                                Select Case appCol.Type
                                    Case Column.ImportColumnType.DateTime
                                        ctlColumns.Rows(e.RowIndex).ErrorText = Translation.TranslateText("Unable to convert this type to date/time type.")
                                        e.Cancel = True
                                        Return
                                End Select
                        End Select
                    End If
                End If
                ' Clears an error left from an earlier failed attempt once the row passes.
                If e.Cancel = False Then ctlColumns.Rows(e.RowIndex).ErrorText = ""
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that every key column of the application table is chosen in column 2 of some row. All
    ''' missing names are gathered into one message on the table's row. For example, unmatched keys
    ''' "Id" and "Code" give two sentences.
    ''' </summary>
    Private Function ValidateColumnRows() As Boolean
        ' Nothing has been loaded yet, so there is nothing to check.
        If _selectedRowIndex = -1 Then Return True
        Dim controlObject As ImportControl = ObjectData
        If _tableMap IsNot Nothing Then
            Dim appTable = controlObject.ApplicationData.FindTable(_tableMap.ApplicationName)
            Dim errorText As String = ""
            For Each appColumn As ApplicationColumn In appTable.Columns
                If appColumn.Key = True Then
                    Dim found As Boolean = False
                    For Each row As DataGridViewRow In ctlColumns.Rows
                        If row.Cells(2).Value.ToString = appColumn.Name Then
                            found = True
                        End If
                    Next
                    If found = False Then
                        errorText = errorText & Translation.TranslateText("No match for application key column") & " " & appColumn.Name & ". "
                    End If
                End If
            Next
            If errorText <> "" Then
                ctlTables.Rows(_selectedRowIndex).ErrorText = errorText
                Return False
            End If
        End If
        ' Also reached when no table map is selected, clearing any old message on that row.
        ctlTables.Rows(_selectedRowIndex).ErrorText = ""
        Return True
    End Function

    ''' <summary>
    ''' For each source column name, FindCompacted looks up an application column. Setting the cell
    ''' value raises CellValuePushed, so each match is written into the table map. Rows with no
    ''' match keep their current mapping.
    ''' </summary>
    Private Sub btnAutoMatch_Click(sender As Object, e As EventArgs)
        Try
            Dim controlObject As ImportControl = ObjectData
            For Each row As DataGridViewRow In ctlColumns.Rows
                Dim col = controlObject.ApplicationData.FindTable(_tableMap.ApplicationName).FindCompacted(row.Cells(0).Value.ToString)
                If col IsNot Nothing Then
                    row.Cells(2).Value = col.Name
                End If
            Next
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

End Class
