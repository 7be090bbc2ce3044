' Stands in for System.Data.OleDb's connection, command, reader and schema GUIDs with the Jet/ACE
' provider behind them, which Mono does not have. Being in source, these classes are taken before
' the ones in System.Data. The database named by "Data Source" in the connection string is read
' through SQLite (Mono.Data.Sqlite): an Access file here is a SQLite file holding the tables.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Connection As SqliteConnection
        Friend Reader As OleDbDataReader

        Public Sub New(ByVal ConnectionString As String)
            Dim Builder As New Common.DbConnectionStringBuilder
            Builder.ConnectionString = ConnectionString
            Connection = New SqliteConnection("Data Source=" & CStr(Builder("Data Source")) & ";Version=3;FailIfMissing=True")
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        ''' <summary>
        ''' Tables: one row per user table (TABLE_NAME, TABLE_TYPE "TABLE"). Columns: one row per
        ''' column of the table named by the third restriction (COLUMN_NAME, DATA_TYPE as an
        ''' OleDbType code worked out from the declared type).
        ''' </summary>
        Public Function GetOleDbSchemaTable(ByVal Schema As Guid, ByVal Restrictions As Object()) As DataTable
            Dim Table As New DataTable
            If Schema = OleDbSchemaGuid.Tables Then
                Table.Columns.Add("TABLE_NAME", GetType(String))
                Table.Columns.Add("TABLE_TYPE", GetType(String))
                Using Command As New SqliteCommand("SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite_%' ORDER BY name", Connection)
                    Using Reader = Command.ExecuteReader()
                        Do While Reader.Read()
                            Table.Rows.Add(Reader.GetString(0), "TABLE")
                        Loop
                    End Using
                End Using
            ElseIf Schema = OleDbSchemaGuid.Columns Then
                Table.Columns.Add("COLUMN_NAME", GetType(String))
                Table.Columns.Add("DATA_TYPE", GetType(Integer))
                Using Command As New SqliteCommand("SELECT name, type FROM pragma_table_info(@table)", Connection)
                    Command.Parameters.AddWithValue("@table", CStr(Restrictions(2)))
                    Using Reader = Command.ExecuteReader()
                        Do While Reader.Read()
                            Table.Rows.Add(Reader.GetString(0), CInt(OleDbTypeOf(Reader.GetString(1))))
                        Loop
                    End Using
                End Using
            End If
            Return Table
        End Function

        Private Shared Function OleDbTypeOf(ByVal Declared As String) As OleDbType
            Declared = Declared.ToUpperInvariant()
            If Declared.Contains("BIGINT") Then Return OleDbType.BigInt
            If Declared.Contains("SMALLINT") OrElse Declared.Contains("SHORT") Then Return OleDbType.SmallInt
            If Declared.Contains("INT") OrElse Declared.Contains("LONG") AndAlso Not Declared.Contains("LONGTEXT") Then Return OleDbType.Integer
            If Declared.Contains("BIT") OrElse Declared.Contains("BOOL") OrElse Declared.Contains("YESNO") Then Return OleDbType.Boolean
            If Declared.Contains("DATE") OrElse Declared.Contains("TIME") Then Return OleDbType.Date
            If Declared.Contains("REAL") OrElse Declared.Contains("DOUB") OrElse Declared.Contains("FLOA") OrElse Declared.Contains("NUMERIC") OrElse Declared.Contains("DECIMAL") Then Return OleDbType.Double
            If Declared.Contains("MEMO") OrElse Declared.Contains("LONGTEXT") OrElse Declared.Contains("NOTE") Then Return OleDbType.LongVarWChar
            If Declared.Contains("BLOB") OrElse Declared.Contains("BINARY") OrElse Declared.Contains("OLE") Then Return OleDbType.LongVarBinary
            Return OleDbType.VarWChar
        End Function

        Public Sub Close()
            If Reader IsNot Nothing Then Reader.Reader.Dispose()
            Connection.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
            Connection.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly CommandText As String
        Private ReadOnly Connection As OleDbConnection

        Public Sub New(ByVal CommandText As String, ByVal Connection As OleDbConnection)
            Me.CommandText = CommandText
            Me.Connection = Connection
        End Sub

        ''' <summary>The reader stays open until the next one, or until the connection closes.</summary>
        Public Function ExecuteReader() As OleDbDataReader
            If Connection.Reader IsNot Nothing Then Connection.Reader.Reader.Dispose()
            Connection.Reader = New OleDbDataReader(New SqliteCommand(CommandText, Connection.Connection).ExecuteReader())
            Return Connection.Reader
        End Function
    End Class

    Public Class OleDbDataReader
        Friend ReadOnly Reader As SqliteDataReader

        Friend Sub New(ByVal Reader As SqliteDataReader)
            Me.Reader = Reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Public Function GetValue(ByVal Ordinal As Integer) As Object
            Return Reader.GetValue(Ordinal)
        End Function
    End Class

End Namespace
