' Stands in for the report library's DataSource (Source, Connection, DataReader, Tables, Columns,
' Column.DataType): access to an Access (Jet) database. Jet is not to be had under Mono, so the
' database file named by Source.Database is opened through SQLite (Mono.Data.Sqlite): an Access
' file here is a SQLite file holding the tables. SQL is passed to SQLite as given.
Imports Mono.Data.Sqlite

Namespace Calbezo.Reporting.DataSource

    Public Class Source
        Public Enum ConnectionMode
            SQLServer = 0
            AccessMDB = 1
        End Enum

        Public Mode As ConnectionMode
        Public Database As String = ""

        ''' <summary>The user tables of the database, by name.</summary>
        Public Function GetTables(ByVal Connection As Connection) As Tables
            Dim Result As New Tables
            Using Command As New SqliteCommand("SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite_%' ORDER BY name", Connection.SqliteConnection)
                Using Reader = Command.ExecuteReader()
                    Do While Reader.Read()
                        Result.Add(New Table With {.TableName = Reader.GetString(0)})
                    Loop
                End Using
            End Using
            Return Result
        End Function

        ''' <summary>The columns of a table, each typed from its declared type.</summary>
        Public Function GetTableColumns(ByVal Connection As Connection, ByVal TableName As String) As Columns
            Dim Result As New Columns
            Using Command As New SqliteCommand("SELECT name, type FROM pragma_table_info(@table)", Connection.SqliteConnection)
                Command.Parameters.AddWithValue("@table", TableName)
                Using Reader = Command.ExecuteReader()
                    Do While Reader.Read()
                        Result.Add(New Column With {.ColumnName = Reader.GetString(0), .Type = Column.TypeOf(Reader.GetString(1))})
                    Loop
                End Using
            End Using
            Return Result
        End Function
    End Class

    ''' <summary>An open connection to the Source's database, which must exist.</summary>
    Public Class Connection
        Implements IDisposable

        Friend ReadOnly SqliteConnection As SqliteConnection

        Public Sub New(ByVal Source As Source, ByVal Flag As Boolean)
            SqliteConnection = New SqliteConnection("Data Source=" & Source.Database & ";Version=3;FailIfMissing=True")
            SqliteConnection.Open()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            SqliteConnection.Dispose()
        End Sub
    End Class

    ''' <summary>Runs a query on the connection; DataReader reads its rows.</summary>
    Public Class DataReader
        Implements IDisposable

        Private ReadOnly Command As SqliteCommand
        Public ReadOnly DataReader As Common.DbDataReader

        Public Sub New(ByVal Connection As Connection, ByVal Source As Source, ByVal SQL As String)
            Command = New SqliteCommand(SQL, Connection.SqliteConnection)
            DataReader = Command.ExecuteReader()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            DataReader.Dispose()
            Command.Dispose()
        End Sub
    End Class

    Public Class Table
        Public TableName As String
    End Class

    Public Class Tables
        Inherits List(Of Table)
    End Class

    Public Class Column
        Public Enum DataType
            Text
            LongText
            Memo
            RichText
            Bool
            DateTime
            Int16
            Int32
            Int64
            [Integer]
            Float
            [Double]
            Number
            Guid
        End Enum

        Public ColumnName As String
        Public Type As DataType

        ''' <summary>The type of a column declared with an Access or SQLite type name.</summary>
        Friend Shared Function [TypeOf](ByVal Declared As String) As DataType
            Declared = Declared.ToUpperInvariant()
            If Declared.Contains("BIGINT") Then Return DataType.Int64
            If Declared.Contains("SMALLINT") OrElse Declared.Contains("SHORT") Then Return DataType.Int16
            If Declared.Contains("INT") OrElse Declared = "LONG" OrElse Declared = "COUNTER" Then Return DataType.Int32
            If Declared.Contains("BIT") OrElse Declared.Contains("BOOL") OrElse Declared.Contains("YESNO") Then Return DataType.Bool
            If Declared.Contains("DATE") OrElse Declared.Contains("TIME") Then Return DataType.DateTime
            If Declared.Contains("REAL") OrElse Declared.Contains("DOUB") OrElse Declared.Contains("FLOA") OrElse Declared.Contains("NUMERIC") OrElse Declared.Contains("DECIMAL") OrElse Declared.Contains("CURRENCY") Then Return DataType.Float
            If Declared.Contains("GUID") OrElse Declared.Contains("UNIQUEIDENTIFIER") Then Return DataType.Guid
            If Declared.Contains("MEMO") OrElse Declared.Contains("LONGTEXT") OrElse Declared.Contains("NOTE") Then Return DataType.LongText
            Return DataType.Text
        End Function
    End Class

    Public Class Columns
        Inherits List(Of Column)
    End Class

End Namespace
