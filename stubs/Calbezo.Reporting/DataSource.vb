' Stand-in for the data source part of the maker's report library Calbezo.Reporting: a database
' named by Source, opened by Connection and read by DataReader, with its tables and columns. Jet is
' not to be had under Mono, so every connection mode opens the database file through the ADODB
' stand-in's engine: an Access file here is a SQLite file holding the tables, and the Jet SQL given
' is translated by that engine.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Calbezo.Reporting.DataSource

    Public Class Source
        Public Enum ConnectionMode
            Native = 0
            AccessMDB = 1
            ODBC = 2
            SQLServer = 3
        End Enum

        Public Mode As ConnectionMode = ConnectionMode.Native
        Public Database As String = ""
        Public UserQueries As New UserQueries()
        Public StandardQueries As New List(Of StandardQuery)

        Public Function GetTables(ByVal connection As Connection) As Tables
            Dim result As New Tables()
            Using cmd As SqliteCommand = connection.Native.CreateCommand()
                cmd.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite_%' ORDER BY rowid"
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    Do While r.Read()
                        result.Add(New Table(r.GetString(0)))
                    Loop
                End Using
            End Using
            Return result
        End Function

        Public Function GetTableColumns(ByVal connection As Connection, ByVal tableName As String) As Columns
            Dim result As New Columns()
            Using cmd As SqliteCommand = connection.Native.CreateCommand()
                cmd.CommandText = "PRAGMA table_info([" & tableName & "])"
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    Do While r.Read()
                        result.Add(New Column(CStr(r("name")), Column.FromDeclaredType(CStr(r("type")))))
                    Loop
                End Using
            End Using
            Return result
        End Function

        ''' <summary>The standard query with this name (ignoring case), or Nothing.</summary>
        Public Function FindStandardQuery(ByVal name As String) As StandardQuery
            Return StandardQueries.Find(Function(q) String.Equals(q.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    Public Class UserQueries
        Public Directory As String = ""
    End Class

    Public Class Connection
        Implements IDisposable

        Private _native As SqliteConnection

        ''' <summary>Opens the source's database file; readOnly is accepted as the library takes it.</summary>
        Public Sub New(ByVal source As Source, ByVal readOnly_ As Boolean)
            _native = ADODB.JetSql.OpenFile(ADODB.JetSql.DataSourceOf(source.Database), False)
        End Sub

        Public ReadOnly Property Native As SqliteConnection
            Get
                Return _native
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            If _native IsNot Nothing Then _native.Dispose()
            _native = Nothing
        End Sub
    End Class

    Public Class DataReader
        Implements IDisposable

        Private _command As SqliteCommand
        Private _reader As SqliteDataReader

        Public Sub New(ByVal connection As Connection, ByVal source As Source, ByVal sql As String)
            _command = connection.Native.CreateCommand()
            _command.CommandText = ADODB.JetSql.Translate(sql)
            _reader = _command.ExecuteReader()
        End Sub

        Public ReadOnly Property DataReader As DbDataReader
            Get
                Return _reader
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            If _reader IsNot Nothing Then _reader.Dispose()
            If _command IsNot Nothing Then _command.Dispose()
            _reader = Nothing
            _command = Nothing
        End Sub
    End Class

    Public Class Table
        Public TableName As String

        Public Sub New(ByVal tableName As String)
            Me.TableName = tableName
        End Sub
    End Class

    Public Class Tables
        Inherits List(Of Table)
    End Class

    Public Class Column
        Public Enum DataType
            Unknown = 0
            Int32 = 1
            Int16 = 2
            DateTime = 4
            Float = 8
            Text = 16
            Binary = 32
            LongText = 64
            Bool = 128
            Guid = 256
            Int64 = 512
            Memo = 1024
            [Double] = 2048
            [Integer] = 4096
            RichText = 8192
            Number = 16384
        End Enum

        Public ColumnName As String = ""
        Public Type As DataType = DataType.Unknown

        Public Sub New(ByVal columnName As String, ByVal type As DataType)
            Me.ColumnName = columnName
            Me.Type = type
        End Sub

        ''' <summary>The type of a column declared with an Access or SQLite type name (see also the ADOX stand-in).</summary>
        Friend Shared Function FromDeclaredType(ByVal declared As String) As DataType
            declared = declared.ToUpperInvariant()
            If declared = "CHAR(38)" OrElse declared.Contains("GUID") OrElse declared.Contains("UNIQUEIDENTIFIER") Then Return DataType.Guid
            If declared.Contains("BIGINT") Then Return DataType.Int64
            If declared.Contains("SMALLINT") OrElse declared.Contains("SHORT") Then Return DataType.Int16
            If declared.Contains("INT") OrElse declared = "LONG" OrElse declared = "COUNTER" Then Return DataType.Int32
            If declared.Contains("BIT") OrElse declared.Contains("BOOL") OrElse declared.Contains("YESNO") Then Return DataType.Bool
            If declared.Contains("DATE") OrElse declared.Contains("TIME") Then Return DataType.DateTime
            If declared.Contains("REAL") OrElse declared.Contains("DOUB") OrElse declared.Contains("FLOA") OrElse declared.Contains("NUMERIC") OrElse declared.Contains("DECIMAL") OrElse declared.Contains("CURRENCY") Then Return DataType.Float
            If declared = "TEXT" OrElse declared.Contains("MEMO") OrElse declared.Contains("LONGTEXT") OrElse declared.Contains("NOTE") Then Return DataType.LongText
            If declared.Contains("BLOB") Then Return DataType.Binary
            Return DataType.Text
        End Function
    End Class

    Public Class Columns
        Inherits List(Of Column)
    End Class

End Namespace
