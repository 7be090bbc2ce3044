' Stand-in for the data source part of the maker's report library Calbezo.Reporting: a database
' named by Source, opened by Connection and read by DataReader, with its tables and columns. Every
' connection mode opens the database file through the ADODB stand-in's engine (a SQLite file), and
' the Jet SQL given is translated by it.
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
                cmd.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table' ORDER BY rowid"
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

        ''' <summary>The type of a column declared in the database file (see the ADOX stand-in).</summary>
        Friend Shared Function FromDeclaredType(ByVal declared As String) As DataType
            Dim upper As String = declared.ToUpperInvariant()
            If upper = "CHAR(38)" Then Return DataType.Guid
            If upper.Contains("INT") Then Return DataType.Int32
            If upper.Contains("DOUBLE") OrElse upper.Contains("REAL") OrElse upper.Contains("FLOA") Then Return DataType.Float
            If upper.Contains("DATE") OrElse upper.Contains("TIME") Then Return DataType.DateTime
            If upper.Contains("BOOL") OrElse upper = "BIT" Then Return DataType.Bool
            If upper = "TEXT" OrElse upper.Contains("MEMO") Then Return DataType.LongText
            If upper.Contains("BLOB") Then Return DataType.Binary
            Return DataType.Text
        End Function
    End Class

    Public Class Columns
        Inherits List(Of Column)
    End Class

End Namespace
