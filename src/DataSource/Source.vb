' Holds the settings for reaching a SQL Server, Jet 4.0 or ACCDB database over OLE DB, and reads
' table and column schema from it. ConnectionString builds the provider string from Mode and the
' other public fields. GetTables and GetTableColumns each open their own connection with that
' string and close it when done, so the fields must be set before either call.
Imports System.Data.OleDb
Namespace DataSource
Public Class Source
  Implements IDisposable

  Public Server As String
  Public Database As String
  Public ConnectByIPAddress As Boolean
  Public IPAddress As String
  Public Port As Integer
  Public IntegratedSecurity As Boolean
  Public UserName As String
  Public Password As String
  Public Mode As ConnectionMode

  Public Enum ConnectionMode
    SQLServer
    JET40
    ACCDB
  End Enum

  Public Function GetTables() As List(Of String)
    Dim objTables As New List(Of String)

    Using objConnection = New OleDbConnection(ConnectionString)
      objConnection.Open()
      ' The restriction array is catalog, schema, table name and table type. The type "TABLE"
      ' leaves out views and system tables.
      Dim objOleDbTables As System.Data.DataTable = objConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

      For Each objRow As System.Data.DataRow In objOleDbTables.Rows
        objTables.Add(CType(objRow.Item("TABLE_NAME"), String))
      Next
    End Using
    Return objTables
  End Function

  Public Function GetTableColumns(ByVal TableName As String) As List(Of Column)
    Dim objColumns As New List(Of Column)

    Using objConnection = New OleDbConnection(ConnectionString)
      objConnection.Open()
      ' Restricting on the third slot, the table name, returns only that table's columns. Each one
      ' becomes a Column whose base table name is TableName and whose base column name is the
      ' column's own name.
      Dim objOleDbTables As System.Data.DataTable = objConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, TableName})
      For Each objRow As System.Data.DataRow In objOleDbTables.Rows
        Dim objColumn As New Column
        objColumn.ColumnName = CType(objRow.Item("COLUMN_NAME"), String)
        objColumn.SetDataTypeFromOleDBType(CType(objRow.Item("DATA_TYPE"), OleDbType))
        objColumn.BaseTableName = TableName
        objColumn.BaseColumnName = objColumn.ColumnName
        objColumns.Add(objColumn)
      Next
    End Using

    Return objColumns
  End Function

  ''' <summary>
  ''' For SQL Server the string is built in pieces; Server "srv", Database "db" and integrated
  ''' security give "Provider=SQLOLEDB;Persist Security Info=false;Data
  ''' Source=srv;Database=db;Integrated Security=SSPI". For ACCDB, IntegratedSecurity decides
  ''' whether a Database Password part is added. Any other Mode value gives Nothing.
  ''' </summary>
  Public ReadOnly Property ConnectionString() As String
    Get
      If Me.Mode = ConnectionMode.SQLServer Then
        Dim strDatabase = ""
        If ConnectByIPAddress = False Then
          strDatabase &= ";Data Source=" & Me.Server
        Else
          strDatabase &= ";Network Address=" & Me.IPAddress & "," & Me.Port.ToString
        End If
        strDatabase = "Provider=SQLOLEDB;Persist Security Info=false" & strDatabase & ";Database=" & Me.Database
        If IntegratedSecurity = False Then
          strDatabase &= ";User Id=" & Me.UserName & ";Password=" & Me.Password
        Else
          strDatabase &= ";Integrated Security=SSPI"
        End If
        Return strDatabase

      ElseIf Me.Mode = ConnectionMode.JET40 Then
        Return "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Me.Database & ";User ID=" & Me.UserName & ";Password=" & Me.Password
      ElseIf Me.Mode = ConnectionMode.ACCDB Then
        If IntegratedSecurity = False Then
          Return "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Me.Database & ";Persist Security Info=False;"
        Else
          Return "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Me.Database & ";Database Password=" & Me.Password & ";"
        End If
      End If
      Return Nothing
    End Get
  End Property

#Region "IDisposable Support"
  Private disposedValue As Boolean = False        ' To detect redundant calls

  ''' <summary>
  ''' disposedValue is set in Finally, so it becomes True even if the body throws.
  ''' </summary>
  Protected Overridable Sub Dispose(disposing As Boolean)
    Try
      If disposedValue = False Then
        If disposing Then
        End If
      End If
    Finally
      disposedValue = True
    End Try
  End Sub

  Sub [Dispose]() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub
#End Region

End Class
End Namespace
