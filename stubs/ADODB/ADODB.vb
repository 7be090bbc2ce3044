' Stand-in for ADO (ADODB), the data access library the program uses for its report database.
' Connection, Command and Recordset work on a SQLite database file through Mono.Data.Sqlite in
' place of the Jet provider; JetSql turns the Jet SQL the program sends into SQLite SQL.
Imports System.Data
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB

    Public Enum CursorLocationEnum
        adUseNone = 1
        adUseServer = 2
        adUseClient = 3
    End Enum

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum

    ''' <summary>Opens the database file named by "Data Source=" in a Jet connection string.</summary>
    Public Class Connection
        Private _native As SqliteConnection
        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public Property ConnectionString As String = ""

        Public ReadOnly Property NativeConnection As SqliteConnection
            Get
                If _native Is Nothing Then Throw New InvalidOperationException("The connection is closed.")
                Return _native
            End Get
        End Property

        Public Sub Open(Optional ByVal ConnectionString As String = Nothing, Optional ByVal UserID As String = "", Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1)
            If ConnectionString IsNot Nothing Then Me.ConnectionString = ConnectionString
            ' UserID, Password and Options are ignored here, while ADO hands UserID and Password
            ' to the provider.
            _native = JetSql.OpenFile(JetSql.DataSourceOf(Me.ConnectionString), False)
        End Sub

        Public Sub Attach(ByVal native As SqliteConnection, ByVal connectionString As String)
            _native = native
            Me.ConnectionString = connectionString
        End Sub

        Public Sub Close()
            If _native IsNot Nothing Then _native.Dispose()
            _native = Nothing
        End Sub

        ''' <summary>
        ''' Returns the number of rows changed, while ADO's Execute returns a Recordset and reports
        ''' that count through an optional RecordsAffected argument.
        ''' </summary>
        Public Function Execute(ByVal CommandText As String) As Integer
            Return JetSql.Execute(NativeConnection, CommandText)
        End Function
    End Class

    Public Class Command
        Public Property ActiveConnection As Connection
        Public Property CommandText As String = ""

        Public Function Execute() As Integer
            Return ActiveConnection.Execute(CommandText)
        End Function
    End Class

    ''' <summary>A recordset opened on "SELECT ... FROM [table]"; AddNew inserts one row into that table.</summary>
    Public Class Recordset
        Public Property ActiveConnection As Connection
        Private _table As String

        Public Sub Open(Optional ByVal Source As Object = Nothing, Optional ByVal ActiveConnection As Object = Nothing, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional ByVal Options As Integer = -1)
            If ActiveConnection IsNot Nothing Then Me.ActiveConnection = CType(ActiveConnection, Connection)
            ' CursorType, LockType and Options are ignored, and no rows are fetched. Only the
            ' table name after FROM is kept, for AddNew, while ADO opens a cursor over the rows
            ' the query returns.
            Dim m As Match = Regex.Match(CStr(Source), "\bFROM\s+(\[[^\]]+\]|\S+)", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New ArgumentException("No table in " & CStr(Source))
            _table = m.Groups(1).Value.Trim("["c, "]"c)
            ' Checks that the table exists, as opening the recordset would.
            Using cmd As SqliteCommand = Me.ActiveConnection.NativeConnection.CreateCommand()
                cmd.CommandText = JetSql.Translate(CStr(Source)) & " LIMIT 0"
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub AddNew(Optional ByVal FieldList As Object = Nothing, Optional ByVal Values As Object = Nothing)
            ' Both arguments must be arrays of the same length, and the row is inserted at once
            ' whatever the lock type. ADO also accepts a single field and value, or no arguments
            ' for a blank record, and with batch locking holds the row until UpdateBatch.
            Dim names() As Object = CType(FieldList, Object())
            Dim vals() As Object = CType(Values, Object())
            Dim sql As New StringBuilder("INSERT INTO [" & _table & "] (")
            For i As Integer = 0 To names.Length - 1
                sql.Append(If(i > 0, ", ", "")).Append("[").Append(CStr(names(i))).Append("]")
            Next
            sql.Append(") VALUES (")
            For i As Integer = 0 To names.Length - 1
                sql.Append(If(i > 0, ", ", "")).Append("@p").Append(i)
            Next
            sql.Append(")")
            Using cmd As SqliteCommand = ActiveConnection.NativeConnection.CreateCommand()
                cmd.CommandText = sql.ToString()
                For i As Integer = 0 To names.Length - 1
                    Dim v As Object = vals(i)
                    If v Is Nothing Then v = DBNull.Value
                    cmd.Parameters.Add(New SqliteParameter("@p" & i, v))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            _table = Nothing
        End Sub
    End Class

    ''' <summary>Opens SQLite database files and turns Jet SQL into SQLite SQL.</summary>
    Public Module JetSql
        Private _registered As Boolean

        ''' <summary>The value of "Data Source=" in a connection string, or the string itself when it has none.</summary>
        Public Function DataSourceOf(ByVal connectionString As String) As String
            Dim m As Match = Regex.Match(connectionString, "Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase)
            If m.Success Then Return m.Groups(1).Value.Trim()
            Return connectionString
        End Function

        Public Function OpenFile(ByVal fileName As String, ByVal create As Boolean) As SqliteConnection
            If Not create AndAlso Not IO.File.Exists(fileName) Then Throw New IO.FileNotFoundException("Database file not found.", fileName)
            If Not _registered Then
                SqliteFunction.RegisterFunction(GetType(CStrFunction))
                _registered = True
            End If
            Dim con As New SqliteConnection("Data Source=" & fileName & ";Version=3;")
            con.Open()
            Return con
        End Function

        Public Function Execute(ByVal connection As SqliteConnection, ByVal sql As String) As Integer
            Using cmd As SqliteCommand = connection.CreateCommand()
                cmd.CommandText = Translate(sql)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' "DELETE * FROM" loses its "*", and "+" next to a string literal becomes "||", the
        ''' SQLite text join. CStr is a registered function; brackets are valid in SQLite.
        ''' </summary>
        Public Function Translate(ByVal sql As String) As String
            sql = Regex.Replace(sql, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            Dim result As New StringBuilder(sql.Length)
            Dim quote As Char = Nothing
            For i As Integer = 0 To sql.Length - 1
                Dim c As Char = sql(i)
                If quote <> Nothing Then
                    If c = quote Then quote = Nothing
                ElseIf c = "'"c OrElse c = "["c Then
                    quote = If(c = "["c, "]"c, c)
                ElseIf c = "+"c AndAlso (NextNonSpace(sql, i, -1) = "'"c OrElse NextNonSpace(sql, i, 1) = "'"c) Then
                    result.Append("||")
                    Continue For
                End If
                result.Append(c)
            Next
            Return result.ToString()
        End Function

        Private Function NextNonSpace(ByVal s As String, ByVal i As Integer, ByVal direction As Integer) As Char
            i += direction
            Do While i >= 0 AndAlso i < s.Length
                If Not Char.IsWhiteSpace(s(i)) Then Return s(i)
                i += direction
            Loop
            Return Nothing
        End Function

        ''' <summary>Jet's CStr: the value as text.</summary>
        <SqliteFunction(Name:="CSTR", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Public Class CStrFunction
            Inherits SqliteFunction

            Public Overrides Function Invoke(ByVal args() As Object) As Object
                If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
                Return Convert.ToString(args(0), Globalization.CultureInfo.CurrentCulture)
            End Function
        End Class
    End Module

End Namespace
