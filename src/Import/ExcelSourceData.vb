' Reads an Excel workbook through Office automation as import source data. GetSchema turns each
' worksheet into a SourceTable, naming columns from row 1 or by number and detecting column types
' from sampled cells. RecordCount finds the last data row of a sheet by bisection. Read walks the
' rows up to that count and raises one read event per row with the mapped values. Each public
' method starts its own Excel instance, opens Filename and quits Excel in Finally through the
' ReleaseObject overloads. RecordCount and Read look tables up with FindTable, so GetSchema must
' have filled Tables first.
Imports Microsoft.Office.Interop

Namespace Import
Public Class ExcelSourceData : Inherits SourceData
    Public Overrides Function GetSchema() As Boolean
        Dim Application As Excel.Application = Nothing

        ' Tables is cleared before Excel is started, so a failed start leaves no tables from an
        ' earlier call.
        Tables.Clear()

        Try

            ' Creating Excel inside this Try means a missing Excel install shows the message below
            ' and returns False.
            Application = New Excel.Application
        Catch e As Exception
            ' This is the only path that returns False; later failures propagate as exceptions
            ' after Excel has quit in Finally.
            AppUtilities.ShowMessage(Translation.TranslateText("Excel must be installed to import Excel data."))
            Return False
        End Try

        Try
            RaiseMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Progress, "", 0))
            ' The workbook just opened is read back as Workbooks(1), the first workbook of this
            ' new instance.
            Dim Workbook = Application.Workbooks.Open(Filename)
            For iterator = 1 To Application.Workbooks(1).Worksheets.Count
                Dim Worksheet As Excel.Worksheet = Application.Workbooks(1).Worksheets(iterator)
                Dim Table As New SourceTable(Worksheet.Name)
                Tables.Add(Table)
                RaiseMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Text, Translation.TranslateText("Processing") & " " & Table.Name, 0))
                RaiseMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Progress, "", 0))
                ' Columns are counted from column 1 up to the first column whose row-1 cell is
                ' empty (see IsBlankColumn), so the header cell read below holds a value when
                ' headers are on.
                Dim columnCount As Integer = GetColumnCount(Worksheet)
                Dim columnIterator As Integer
                For columnIterator = 1 To columnCount
                    Dim Column As New SourceColumn
                    If FirstRowAsColumnNames Then
                        Dim Head As Excel.Range = DirectCast(Worksheet.Cells(1, columnIterator), Excel.Range)
                        Column.Name = Head.Value.ToString
                        ReleaseObject(Head)
                    Else
                        ' Numbering starts at 1 to match Excel column numbers, so the third column
                        ' becomes "Column 3".
                        Column.Name = "Column " & columnIterator.ToString
                    End If
                    ' DetectColumnType receives the sampling delegate with this worksheet and
                    ' column number, and pulls its own sample values through GetValuesForColumn.
                    Column.Type = DetectColumnType(AddressOf GetValuesForColumn, Worksheet, columnIterator)
                    Table.Columns.Add(Column)
                    ' Per-column progress within the current sheet, e.g. column 3 of 4 reports 75.
                    RaiseMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Progress, "", (columnIterator * 100) / columnCount))
                Next
                RaiseMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Progress, "", (iterator * 100) / Application.Workbooks(1).Worksheets.Count))
                ReleaseObject(Worksheet)
            Next
            ReleaseObject(Workbook)
        Finally
            If Application IsNot Nothing Then
                ReleaseObject(Application)
            End If
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Samples cells for type detection. It starts at row 2 when row 1 holds names, stops at the
    ''' first empty cell and never reads past row 50, so it returns at most 49 or 50 values, or an
    ''' empty list when the first data cell is empty.
    ''' </summary>
    Private Function GetValuesForColumn(ByVal Worksheet As Object, ByVal ColumnIterator As Integer) As List(Of Object)
        Dim StartIndex As Integer
        StartIndex = 1
        If FirstRowAsColumnNames Then
            StartIndex = 2
        End If
        Dim Values As New List(Of Object)
        Dim Sheet As Excel.Worksheet = DirectCast(Worksheet, Excel.Worksheet)

        For iterator = StartIndex To 50
            Dim Range As Excel.Range
            Range = Sheet.Cells(iterator, ColumnIterator)
            Try
                If Range.Value Is Nothing Then
                    Exit For
                Else
                    Values.Add(Range.Value)
                End If
            Finally
                ReleaseObject(Range)
            End Try
        Next
        Return Values
    End Function
    Private Function GetColumnCount(ByVal Worksheet As Excel.Worksheet) As Integer
        Dim ColumnCount As Integer = 0
        ' Columns.Count is the full column count of the sheet; the loop ends at the first blank
        ' column, so columns after a gap are not counted.
        For iterator = 1 To Worksheet.Columns.Count
            If IsBlankColumn(Worksheet, iterator) Then
                Exit For
            End If
            ColumnCount += 1
        Next
        Return ColumnCount
    End Function
    ''' <summary>
    ''' The result is True exactly when the row-1 cell is empty. Because the first loop runs
    ''' downward, LastRow ends as the lowest non-empty row among rows 1 to 10. If row 1 is empty and
    ''' row 4 has data, LastRow becomes 4 and the second loop finds row 1 empty. If row 1 has data,
    ''' LastRow is 1 and the result is False.
    ''' </summary>
    Private Function IsBlankColumn(ByVal Worksheet As Excel.Worksheet, ByVal ColumnIterator As Integer) As Boolean
        Dim LastRow As Integer = -1

        For iterator = 10 To 1 Step -1
            Dim Range As Excel.Range = DirectCast(Worksheet.Cells(iterator, ColumnIterator), Excel.Range)
            Try
                If Range.Value IsNot Nothing Then
                    LastRow = iterator
                End If
            Finally
                ReleaseObject(Range)
            End Try
        Next

        If LastRow = -1 Then
            Return True
        End If

        For iterator = 1 To LastRow
            Dim Range As Excel.Range = DirectCast(Worksheet.Cells(iterator, ColumnIterator), Excel.Range)
            Try
                If Range.Value Is Nothing Then
                    Return True
                End If
            Finally
                ReleaseObject(Range)
            End Try
        Next

        Return False
    End Function
    ''' <summary>
    ''' A row counts as blank when none of its first ColumnCount cells holds a value; a ColumnCount
    ''' of 0 always gives True.
    ''' </summary>
    Private Function IsBlankRow(ByVal Worksheet As Excel.Worksheet, ByVal RowIterator As Integer, ByVal ColumnCount As Integer) As Boolean
        Dim HasData As Boolean = False

        For iterator = 1 To ColumnCount
            Dim Range As Excel.Range = DirectCast(Worksheet.Cells(RowIterator, iterator), Excel.Range)
            If Range.Value IsNot Nothing Then
                HasData = True
            End If
        Next

        Return Not HasData
    End Function
    ''' <summary>
    ''' Bisects for the last data row. RowIterator is the highest row known to hold data, UBound is
    ''' the row probed next and LBound is the last blank row probed. The probe starts at the bottom
    ''' of the sheet and halves toward RowIterator until a data row is directly followed by a blank
    ''' one. The table must already be in Tables so its column count is known.
    ''' </summary>
    Public Overrides Function RecordCount(ByVal TableName As String) As Integer
        Dim Application As New Excel.Application
        Dim Workbook As Excel.Workbook = Nothing
        Dim Worksheet As Excel.Worksheet = Nothing
        Try
            Workbook = Application.Workbooks.Open(Filename)
            Worksheet = GetWorksheet(Application, TableName)
            If Worksheet IsNot Nothing Then
                Dim RowIterator As Integer = 1
                If FirstRowAsColumnNames Then
                    RowIterator = 2
                End If
                Dim UBound As Integer = Worksheet.Rows.Count
                Dim LBound As Integer
                Dim Table As SourceTable
                Table = FindTable(TableName)
                Do
                    ' With headers, data in rows 1 to 5 and a 16-row sheet: row 16 is blank, so
                    ' the probe moves to (2+16)\2 = 9. Row 9 is blank, so it moves to (2+9)\2 = 5.
                    ' Row 5 has data and row 6 is blank, so the result is 5.
                    If IsBlankRow(Worksheet, UBound, Table.Columns.Count) Then
                        ' With only a header row, row 2 is blank and 1 is returned, so the row
                        ' loop in Read from 2 to 1 runs zero times.
                        If UBound <= RowIterator Then Return RowIterator - 1
                        LBound = UBound
                        ' Integer division rounds down, so (2 + 5) \ 2 gives 3.
                        UBound = (RowIterator + UBound) \ 2
                    Else
                        ' A probe that hits data becomes the new lower bound, and the probe goes
                        ' back to the last blank row, to be halved again on the next pass.
                        RowIterator = UBound
                        UBound = LBound
                    End If
                    If Not IsBlankRow(Worksheet, UBound, Table.Columns.Count) And IsBlankRow(Worksheet, UBound + 1, Table.Columns.Count) Then Exit Do
                Loop
                ' The result is a sheet row number that includes the header row, and Read uses it
                ' as its last row.
                Return UBound
            Else
                Throw New ApplicationException(Translation.TranslateText("The following worksheet cannot be found") & ": " & TableName & ".")
            End If
        Finally
            If Worksheet IsNot Nothing Then
                ReleaseObject(Worksheet)
            End If
            If Workbook IsNot Nothing Then
                ReleaseObject(Workbook)
            End If
            ReleaseObject(Application)
        End Try
    End Function

    ''' <summary>
    ''' Read produces one ColumnValue for each map that has an ApplicationName, taken from the
    ''' source column's position in the schema, and raises the read event once per sheet row.
    ''' </summary>
    Public Overrides Sub Read(ByVal TableMap As TableMap)
        Dim Application As New Excel.Application
        Try
            Dim Workbook As Excel.Workbook = Application.Workbooks.Open(Filename)
            Dim Worksheet As Excel.Worksheet = GetWorksheet(Application, TableMap.SourceName)
            If Worksheet IsNot Nothing Then
                Dim StartIndex As Integer = 1
                If FirstRowAsColumnNames Then
                    StartIndex = 2
                End If
                Dim Sourcetable As SourceTable
                Sourcetable = FindTable(TableMap.SourceName)
                ' A For bound is evaluated once, so RecordCount, with its own Excel instance, runs
                ' a single time before the loop.
                For iterator = StartIndex To RecordCount(TableMap.SourceName)
                    Dim Row As New RowValue
                    For Each ColumnMap As ColumnMap In TableMap.ColumnMaps
                        If ColumnMap.ApplicationName <> "" Then
                            Dim Column As SourceColumn
                            Dim ColumnIterator As Integer
                            Column = Sourcetable.FindColumn(ColumnMap.SourceName)
                            ' IndexOf is zero-based and Excel columns start at 1, hence the +1.
                            ColumnIterator = Sourcetable.Columns.IndexOf(Column) + 1
                            Dim Range As Excel.Range = DirectCast(Worksheet.Cells(iterator, ColumnIterator), Excel.Range)
                            Row.Values.Add(New ColumnValue(ColumnMap.ApplicationName, Range.Value))
                            ReleaseObject(Range)
                        End If
                    Next
                    ' The row number passed on is the sheet row, so the first data row is 2 when
                    ' headers are on.
                    Dim args As New ReadDataEventArgs(iterator, TableMap, Row)
                    RaiseReadDataEvent(args)
                Next
            Else
                Throw New ApplicationException(Translation.TranslateText("The following worksheet cannot be found") & ": " & TableMap.SourceName & ".")
            End If
            ReleaseObject(Worksheet)
            ReleaseObject(Workbook)
        Finally
            ReleaseObject(Application)
        End Try
    End Sub

    ''' <summary>
    ''' Sheet names are compared case-insensitively. Nothing is returned when no sheet matches, and
    ''' both callers then throw.
    ''' </summary>
    Private Function GetWorksheet(ByVal Application As Excel.Application, ByVal TableName As String) As Excel.Worksheet
        For Each Worksheet As Excel.Worksheet In Application.Workbooks(1).Worksheets
            If Worksheet.Name.ToLower = TableName.ToLower Then
                Return Worksheet
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' The collection runs first, and pending finalizers are awaited, so wrappers of intermediate
    ''' COM objects are released before the final release of the worksheet. ByRef clears the
    ''' caller's variable.
    ''' </summary>
    Private Sub ReleaseObject(ByRef Worksheet As Excel.Worksheet)
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If System.Runtime.InteropServices.Marshal.IsComObject(Worksheet) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(Worksheet)
        Worksheet = Nothing
    End Sub
    ''' <summary>
    ''' Ranges are not released through COM here; only the caller's reference is cleared.
    ''' </summary>
    Private Sub ReleaseObject(ByRef Range As Excel.Range)
        Range = Nothing
    End Sub
    Private Sub ReleaseObject(ByRef Workbook As Excel.Workbook)
        GC.Collect()
        GC.WaitForPendingFinalizers()
        ' The workbook is closed before its COM reference is released.
        Workbook.Close()
        If System.Runtime.InteropServices.Marshal.IsComObject(Workbook) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(Workbook)
        Workbook = Nothing
    End Sub
    Private Sub ReleaseObject(ByRef Application As Excel.Application)
        GC.Collect()
        GC.WaitForPendingFinalizers()
        ' Quit ends this Excel instance before its COM reference is released.
        Application.Quit()
        If System.Runtime.InteropServices.Marshal.IsComObject(Application) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(Application)
        Application = Nothing
    End Sub
End Class
End Namespace
