' Reads an ACCDB file for import through the SourceData base. GetSchema fills Tables with each
' table's columns and reports progress. Read streams the mapped columns of one table row by row as
' ReadDataEvent notifications, and RecordCount counts rows by reading them. Each call opens its
' own connection from a Source set to ACCDB mode with Filename as the database.
Namespace Import
Public Class AccessAccdbSourceData
  Inherits SourceData

  Public Overrides Function GetSchema() As Boolean
    Dim objSource As New Hazop.DataSource.Source
    objSource.Mode = DataSource.Source.ConnectionMode.ACCDB
    objSource.Database = Filename
    Tables.Clear()
    RaiseMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Progress, "", 0))

    Dim objTables = objSource.GetTables
    For lngIndex = 0 To objTables.Count - 1
      Dim objTable As New SourceTable(objTables(lngIndex))
      Tables.Add(objTable)

      For Each objColumn In objSource.GetTableColumns(objTables(lngIndex))
        objTable.Columns.Add(New SourceColumn(objColumn.ColumnName, objColumn.Type))
      Next

      ' Progress is the share of tables done. With 3 tables it reports 33, 67 and 100 after the
      ' initial 0.
      RaiseMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Progress, "", CInt(((lngIndex + 1) * 100) / objTables.Count)))
    Next

    Return True
  End Function

  Public Overrides Sub Read(ByVal TableMap As TableMap)
    Dim objSource As New Hazop.DataSource.Source
    objSource.Mode = DataSource.Source.ConnectionMode.ACCDB
    objSource.Database = Filename

    Dim strSQL As String = "SELECT "
    Dim objTable = FindTable(TableMap.SourceName)
    Dim lngColumn As Integer = 0
    ' Only maps with a non-empty ApplicationName are selected, in map order. For example, maps A
    ' to x, B to empty and C to y give "SELECT [A] , [C]  FROM [T] ".
    For Each objColumn In TableMap.ColumnMaps
      If objColumn.ApplicationName <> "" Then
        If lngColumn > 0 Then
          strSQL &= ", [" & objColumn.SourceName & "] "
        Else
          strSQL &= "[" & objColumn.SourceName & "] "
        End If
        lngColumn += 1
      End If
    Next
    strSQL &= " FROM [" & TableMap.SourceName & "] "

    Using objConnection = New System.Data.OleDb.OleDbConnection(objSource.ConnectionString)
      Dim objCommand As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)

      objConnection.Open()

      Dim objReader As System.Data.OleDb.OleDbDataReader = objCommand.ExecuteReader()

      Dim lngRow As Integer = 0
      Do While objReader.Read
        Dim objRow As New RowValue
        lngColumn = 0
        ' Using the same filter and order as the SELECT keeps the reader ordinal in step with each
        ' mapped column.
        For Each objColumn In TableMap.ColumnMaps
          If objColumn.ApplicationName <> "" Then
            objRow.Values.Add(New ColumnValue(objColumn.ApplicationName, objReader.GetValue(lngColumn)))
            lngColumn += 1
          End If
        Next
        Dim objData As New ReadDataEventArgs(lngRow, TableMap, objRow)
        RaiseReadDataEvent(objData)
        lngRow += 1
      Loop
    End Using
  End Sub

  Public Overrides Function RecordCount(ByVal TableName As String) As Integer
    Dim objSource As New Hazop.DataSource.Source
    objSource.Mode = DataSource.Source.ConnectionMode.ACCDB
    objSource.Database = Filename

    Dim intCount = 0
    ' Only the first known column is fetched, and rows are counted by reading through all of them.
    Dim strSQL = "SELECT [" & FindTable(TableName).Columns.Item(0).Name & "] FROM [" & TableName & "]"
    Using objConnection = New System.Data.OleDb.OleDbConnection(objSource.ConnectionString)
      Dim objCommand As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)

      objConnection.Open()

      Dim objReader As System.Data.OleDb.OleDbDataReader = objCommand.ExecuteReader()

      Do While objReader.Read
        intCount += 1
      Loop
    End Using

    Return intCount
  End Function
End Class
End Namespace
