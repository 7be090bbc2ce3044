' Reads an Access .mdb file through the Calbezo.Reporting data source classes. Each public method
' builds its own Source in AccessMDB mode on Filename and opens its own connection. GetSchema
' rebuilds the inherited Tables list from the file's tables and columns and reports progress as it
' goes. RecordCount looks its table up in that list, so GetSchema must run first. Read does not
' return rows; it raises one ReadData event per source row, carrying the values keyed by
' application column name.
Imports Calbezo.Reporting

Namespace Import

    Public Class AccessMdbSourceData
        Inherits SourceData

        Public Overrides Function GetSchema() As Boolean

            ' Get the source data
            Dim Source As New Reporting.DataSource.Source
            Source.Mode = Reporting.DataSource.Source.ConnectionMode.AccessMDB
            Source.Database = Me.Filename


            ' Get source data schema and copy it to the table maps
            Tables.Clear()
            ' The 0 progress message marks the start before any table has been read; the loop
            ' below then reports a percentage after each table.
            RaiseMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Progress, "", 0))

            Dim SourceTables As Reporting.DataSource.Tables = Nothing
            Dim Table As Reporting.DataSource.Table = Nothing, SourceTable As SourceTable
            Dim Column As Reporting.DataSource.Column = Nothing
            Dim SourceColumns As Reporting.DataSource.Columns = Nothing
            Using Connection As New Reporting.DataSource.Connection(Source, True)

                SourceTables = Source.GetTables(Connection)
                ' Each source table becomes a SourceTable with one SourceColumn per source column,
                ' keeping the name and the type reported by the data source.
                For idx As Integer = 0 To SourceTables.Count - 1
                    Table = SourceTables(idx)
                    SourceTable = New SourceTable(Table.TableName)
                    Me.Tables.Add(SourceTable)

                    SourceColumns = Source.GetTableColumns(Connection, Table.TableName)
                    For Each Column In SourceColumns
                        SourceTable.Columns.Add(New SourceColumn(Column.ColumnName, Column.Type))
                    Next

                    ' Percentage of tables finished, rounded by CInt: with 3 tables this reports
                    ' 33, 67, then 100.
                    RaiseMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Progress, "", CInt((idx + 1) * 100 / SourceTables.Count)))
                Next
            End Using

            Return True

        End Function

        Public Overrides Sub Read(ByVal TableMap As TableMap)
            Dim SQLstring As String = "SELECT "

            Dim SourceTable As SourceTable = Me.FindTable(TableMap.SourceName)

            ' Get the source data
            Dim Source As New Reporting.DataSource.Source
            Source.Mode = Reporting.DataSource.Source.ConnectionMode.AccessMDB
            Source.Database = Me.Filename

            ' Create SQL statement
            Dim i As Integer = 0
            ' Only column maps with a non-empty ApplicationName are selected. The counter i
            ' decides whether a comma is needed, so the first selected column has none.
            For Each columnMap As ColumnMap In TableMap.ColumnMaps
                If columnMap.ApplicationName <> "" Then
                    If i > 0 Then
                        ' Doubling any "]" keeps the name valid inside brackets: a column named
                        ' a]b becomes [a]]b].
                        SQLstring &= ", [" & Replace(columnMap.SourceName, "]", "]]") & "] "
                    Else
                        SQLstring &= "[" & Replace(columnMap.SourceName, "]", "]]") & "] "
                    End If
                    i = i + 1
                End If
            Next
            SQLstring &= " FROM [" & Replace(TableMap.SourceName, "]", "]]") & "] "

            ' Read the source data and write to the application database
            Using Connection As New Reporting.DataSource.Connection(Source, False)
                Using DataReader As New Reporting.DataSource.DataReader(Connection, Source, SQLstring)
                    With DataReader
                        Dim rowCount As Integer = 0
                        Do While .DataReader.Read()

                            Dim rowValue As New RowValue()
                            i = 0
                            ' The same non-empty ApplicationName filter as the SELECT loop keeps i
                            ' equal to the column's position in the query, so GetValue(i) reads
                            ' the matching field.
                            For Each columnMap As ColumnMap In TableMap.ColumnMaps
                                If columnMap.ApplicationName <> "" Then
                                    rowValue.Values.Add(New ColumnValue(columnMap.ApplicationName, .DataReader.GetValue(i)))
                                    i = i + 1
                                End If
                            Next
                            ' rowCount is zero-based: the first row read is raised with 0.
                            Dim eventArgs As New ReadDataEventArgs(rowCount, TableMap, rowValue)
                            RaiseReadDataEvent(eventArgs)

                            rowCount = rowCount + 1

                        Loop
                    End With
                End Using
            End Using

        End Sub

        Public Overrides Function RecordCount(ByVal TableName As String) As Integer

            ' Get the source data
            Dim Source As New Reporting.DataSource.Source
            Source.Mode = Reporting.DataSource.Source.ConnectionMode.AccessMDB
            Source.Database = Me.Filename

            ' Get record count
            RecordCount = 0

            ' Requires GetSchema to have loaded this table with at least one column. Only the
            ' first column is selected, because only rows are counted, not values.
            Dim SQLstring As String = "SELECT [" & Replace(Me.FindTable(TableName).Columns(0).Name, "]", "]]") & "] FROM [" & Replace(TableName, "]", "]]") & "]"
            Using Connection As New Reporting.DataSource.Connection(Source, False)
                Using DataReader As New Reporting.DataSource.DataReader(Connection, Source, SQLstring)
                    With DataReader
                        ' Rows are counted one by one by reading to the end of the result, so the
                        ' cost grows with the table size.
                        Do While .DataReader.Read()
                            RecordCount = RecordCount + 1
                        Loop
                    End With
                End Using
            End Using

        End Function

    End Class

End Namespace
