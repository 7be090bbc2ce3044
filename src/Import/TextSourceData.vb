' Reads a delimited text file as import source data holding a single table named after the file.
' GetSchema takes its columns from the first line and detects their types from up to 50 further
' lines held in memory. RecordCount counts the records and Read raises one read event per data
' line with the mapped fields. Each method opens a new TextFieldParser and applies the configured
' delimiter through SetDelimiter, so every call rereads the file from the start.
Imports Microsoft.VisualBasic.FileIO

Namespace Import
Public Class TextSourceData : Inherits SourceData
    Public Overrides Function GetSchema() As Boolean
        Tables.Clear()
        Using Parser = New TextFieldParser(Filename)
            SetDelimiter(Parser)
            With Parser
                If .EndOfData Then
                    Throw New ApplicationException(Translation.TranslateText("The text file is empty."))
                End If
                Dim Fields() As String
                Dim Iterator As Integer
                Fields = .ReadFields
                ' GetName yields the file name without its folder, and this is the only table.
                Dim Table As New SourceTable(My.Computer.FileSystem.GetName(Filename))
                Tables.Add(Table)
                For Iterator = 0 To Fields.Length - 1
                    Dim Column As New SourceColumn
                    If FirstRowAsColumnNames Then
                        Column.Name = Fields(Iterator)
                    Else
                        ' Names start at 0, e.g. "Column 0", unlike the Excel source, which starts
                        ' at 1.
                        Column.Name = "Column " & Iterator.ToString
                    End If
                    Table.Columns.Add(Column)
                Next
                Dim Rows As New List(Of RowValue)
                ' Without names the first line is data, so it joins the type sample.
                If FirstRowAsColumnNames = False Then
                    Dim Row As New RowValue
                    For Each Value In Fields
                        Row.Values.Add(New ColumnValue("", Value))
                    Next
                    Rows.Add(Row)
                End If
                Iterator = 1
                ' Iterator goes from 1 to 51, so at most 50 more lines are read. The sample holds
                ' at most 50 lines with headers and 51 without.
                Do While Not .EndOfData And Iterator < 51
                    Fields = .ReadFields
                    Iterator += 1
                    Dim Row As New RowValue
                    For Each Value In Fields
                        Row.Values.Add(New ColumnValue("", Value))
                    Next
                    Rows.Add(Row)
                Loop
                For Iterator = 0 To Table.Columns.Count - 1
                    Dim Column As SourceColumn
                    Column = Table.Columns(Iterator)
                    ' The in-memory rows travel as an Object with the column index, and
                    ' GetValuesForColumn casts them back.
                    Column.Type = DetectColumnType(AddressOf GetValuesForColumn, Rows, Iterator)
                Next
            End With
        End Using
        Return True
    End Function
    ''' <summary>
    ''' Rows too short to reach the column are skipped, so a column can yield fewer values than
    ''' there are rows.
    ''' </summary>
    Private Function GetValuesForColumn(ByVal [Object] As Object, ByVal ColumnIterator As Integer) As List(Of Object)
        Dim Rows As List(Of RowValue) = CType([Object], List(Of RowValue))
        Dim Values As New List(Of Object)
        For Each Row As RowValue In Rows
            If ColumnIterator < Row.Values.Count Then
                Values.Add(Row.Values(ColumnIterator).Value)
            End If
        Next
        Return Values
    End Function
    ''' <summary>
    ''' Every record is counted, including a header line, and TableName is not used because the file
    ''' holds one table.
    ''' </summary>
    Public Overrides Function RecordCount(ByVal TableName As String) As Integer
        Dim Rows As Integer = 0
        Using Parser = New TextFieldParser(Filename)
            SetDelimiter(Parser)
            With Parser
                Do While Not .EndOfData
                    Dim Fields() As String
                    Fields = .ReadFields
                    Rows += 1
                Loop
            End With
        End Using
        Return Rows
    End Function
    Public Overrides Sub Read(ByVal TableMap As TableMap)
        Using Parser = New TextFieldParser(Filename)
            Dim RowCount As Integer
            SetDelimiter(Parser)
            With Parser
                Dim Table As SourceTable
                Table = FindTable(TableMap.SourceName)
                If FirstRowAsColumnNames Then
                    If Not .EndOfData Then
                        ' The header line is read and discarded, so the loop sees data only.
                        .ReadFields()
                    End If
                End If
                ' Records are numbered from 1 among data lines, not by file line.
                RowCount = 1
                Do While Not .EndOfData
                    Dim Fields() As String
                    Fields = .ReadFields
                    Dim Row As New RowValue
                    For Each ColumnMap In TableMap.ColumnMaps
                        If ColumnMap.ApplicationName <> "" Then
                            Dim SourceColumn As SourceColumn
                            Dim ColumnIterator As Integer
                            SourceColumn = Table.FindColumn(ColumnMap.SourceName)
                            ColumnIterator = Table.Columns.IndexOf(SourceColumn)
                            ' A line with fewer fields than the column position gets an empty
                            ' string for that column.
                            If ColumnIterator < Fields.Length Then
                                Row.Values.Add(New ColumnValue(ColumnMap.ApplicationName, Fields(ColumnIterator)))
                            Else
                                Row.Values.Add(New ColumnValue(ColumnMap.ApplicationName, ""))
                            End If
                        End If
                    Next
                    Dim args As New ReadDataEventArgs(RowCount, TableMap, Row)
                    RaiseReadDataEvent(args)
                    RowCount += 1
                Loop
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Each DelimiterType maps to one delimiter; a value outside the three cases leaves the
    ''' parser's Delimiters unset.
    ''' </summary>
    Private Sub SetDelimiter(ByVal textFieldParser As TextFieldParser)
        'Set TextFieldType property to Delimited.
        'This is the same as setting it to FieldType.Delimited.
        'This tells the parser that the file
        'uses delimiters.
        textFieldParser.TextFieldType = FieldType.Delimited

        Select Case Delimiter
            Case SourceData.DelimiterType.CSV
                textFieldParser.Delimiters = New String() {","}
            Case SourceData.DelimiterType.Tab
                textFieldParser.Delimiters = New String() {Chr(9)}
            Case SourceData.DelimiterType.Other
                textFieldParser.Delimiters = New String() {DelimiterChar}
        End Select

        ' Ignoring the leading and trailing white space can have
        ' unpredictable results.
        ' Ignoring the white space enhances usability.
        textFieldParser.TrimWhiteSpace = True
    End Sub
End Class
End Namespace
