' Stand-in for ADOX (Microsoft ADO Ext. for DDL), the catalog library the program uses to create
' its report database. Catalog, Table and Column create and change tables in a SQLite database
' file (see the ADODB stand-in) in place of an Access file.
Imports Mono.Data.Sqlite

Namespace ADOX

    Public Enum DataTypeEnum
        adEmpty = 0
        adInteger = 3
        adDouble = 5
        adDate = 7
        adBoolean = 11
        adGUID = 72
        adVarWChar = 202
        adLongVarWChar = 203
    End Enum

    <Flags()> Public Enum ColumnAttributesEnum
        adColFixed = 1
        adColNullable = 2
    End Enum

    Public Class Catalog
        Private _connection As ADODB.Connection
        Private ReadOnly _tables As Tables

        Public Sub New()
            _tables = New Tables(Me)
        End Sub

        ''' <summary>Creates the database file (it must not exist yet) and opens it.</summary>
        Public Function Create(ByVal ConnectString As String) As Object
            Dim fileName As String = ADODB.JetSql.DataSourceOf(ConnectString)
            If IO.File.Exists(fileName) Then Throw New InvalidOperationException("Database already exists: " & fileName)
            _connection = New ADODB.Connection()
            _connection.Attach(ADODB.JetSql.OpenFile(fileName, True), ConnectString)
            ' SQLite writes the file on the first change.
            _connection.Execute("PRAGMA user_version = 1")
            Return _connection
        End Function

        Public Property ActiveConnection As Object
            Get
                Return _connection
            End Get
            Set(ByVal value As Object)
                _connection = CType(value, ADODB.Connection)
            End Set
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return _tables
            End Get
        End Property

        Friend ReadOnly Property Native As SqliteConnection
            Get
                Return _connection.NativeConnection
            End Get
        End Property
    End Class

    Public Class Tables
        Private ReadOnly _catalog As Catalog

        Friend Sub New(ByVal catalog As Catalog)
            _catalog = catalog
        End Sub

        ''' <summary>Creates the table with the columns appended to it so far.</summary>
        Public Sub Append(ByVal Item As Object)
            Dim t As Table = CType(Item, Table)
            Dim defs As New List(Of String)
            For Each c As Column In t.Columns.Pending
                defs.Add(c.Definition())
            Next
            ADODB.JetSql.Execute(_catalog.Native, "CREATE TABLE [" & t.Name & "] (" & String.Join(", ", defs) & ")")
            t.Bind(_catalog)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Table
            Get
                Dim names As New List(Of String)
                Using cmd As SqliteCommand = _catalog.Native.CreateCommand()
                    ' Only rows of type 'table' in sqlite_master are listed, in creation order, so
                    ' numeric indexes need not match ADOX, whose Tables collection also holds
                    ' system tables and views.
                    cmd.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table' ORDER BY rowid"
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        Do While r.Read()
                            names.Add(r.GetString(0))
                        Loop
                    End Using
                End Using
                Dim name As String
                If TypeOf Index Is String Then
                    name = names.Find(Function(n) String.Equals(n, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If name Is Nothing Then Throw New ArgumentException("Table not found: " & CStr(Index))
                Else
                    name = names(CInt(Index))
                End If
                Dim t As New Table() With {.Name = name}
                t.Bind(_catalog)
                Return t
            End Get
        End Property
    End Class

    Public Class Table
        Public Property Name As String = ""
        Private ReadOnly _columns As Columns
        Private _catalog As Catalog

        Public Sub New()
            _columns = New Columns(Me)
        End Sub

        Public ReadOnly Property Columns As Columns
            Get
                Return _columns
            End Get
        End Property

        Friend Sub Bind(ByVal catalog As Catalog)
            _catalog = catalog
        End Sub

        Friend ReadOnly Property Catalog As Catalog
            Get
                Return _catalog
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Before the table is appended to a catalog, appended columns are kept for CREATE TABLE; after
    ''' that they are added to and dropped from the file at once.
    ''' </summary>
    Public Class Columns
        Private ReadOnly _table As Table
        Friend ReadOnly Pending As New List(Of Column)

        Friend Sub New(ByVal table As Table)
            _table = table
        End Sub

        Public Sub Append(ByVal Item As Object, Optional ByVal Type As DataTypeEnum = DataTypeEnum.adVarWChar, Optional ByVal DefinedSize As Integer = 0)
            Dim c As Column = TryCast(Item, Column)
            If c Is Nothing Then c = New Column() With {.Name = CStr(Item), .Type = Type, .DefinedSize = DefinedSize}
            If c.Type = DataTypeEnum.adEmpty Then c.Type = Type
            If _table.Catalog Is Nothing Then
                Pending.Add(c)
            Else
                ADODB.JetSql.Execute(_table.Catalog.Native, "ALTER TABLE [" & _table.Name & "] ADD COLUMN " & c.Definition())
            End If
        End Sub

        Private Function Read() As List(Of Column)
            If _table.Catalog Is Nothing Then Return Pending
            Dim list As New List(Of Column)
            Using cmd As SqliteCommand = _table.Catalog.Native.CreateCommand()
                cmd.CommandText = "PRAGMA table_info([" & _table.Name & "])"
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    Do While r.Read()
                        list.Add(Column.FromDeclaration(CStr(r("name")), CStr(r("type")), CLng(r("notnull")) = 0))
                    Loop
                End Using
            End Using
            Return list
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Read().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Column
            Get
                Dim list As List(Of Column) = Read()
                ' A name that matches no column gives Nothing here, so Delete then does nothing or
                ' fails, while ADOX raises an error for an unknown item.
                If TypeOf Index Is String Then Return list.Find(Function(c) String.Equals(c.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return list(CInt(Index))
            End Get
        End Property

        Public Sub Delete(ByVal Item As Object)
            Dim c As Column = Me.Item(Item)
            If _table.Catalog Is Nothing Then
                Pending.Remove(c)
            Else
                ADODB.JetSql.Execute(_table.Catalog.Native, "ALTER TABLE [" & _table.Name & "] DROP COLUMN [" & c.Name & "]")
            End If
        End Sub
    End Class

    Public Class Column
        Public Property Name As String = ""
        Public Property Attributes As ColumnAttributesEnum = ColumnAttributesEnum.adColNullable
        Public Property Type As DataTypeEnum = DataTypeEnum.adEmpty
        Public Property DefinedSize As Integer

        ''' <summary>The SQLite column definition; the declared type names map back in FromDeclaration.</summary>
        Friend Function Definition() As String
            Dim sqlType As String
            Select Case Type
                Case DataTypeEnum.adGUID : sqlType = "CHAR(38)"
                Case DataTypeEnum.adInteger : sqlType = "INTEGER"
                Case DataTypeEnum.adDouble : sqlType = "DOUBLE"
                Case DataTypeEnum.adDate : sqlType = "DATETIME"
                Case DataTypeEnum.adBoolean : sqlType = "BOOLEAN"
                Case DataTypeEnum.adLongVarWChar : sqlType = "TEXT"
                Case Else : sqlType = "VARCHAR(" & If(DefinedSize > 0, DefinedSize, 255) & ")"
            End Select
            Return "[" & Name & "] " & sqlType & If((Attributes And ColumnAttributesEnum.adColNullable) = 0, " NOT NULL", "")
        End Function

        Friend Shared Function FromDeclaration(ByVal name As String, ByVal declared As String, ByVal nullable As Boolean) As Column
            ' A NOT NULL column comes back with adColFixed in place of adColNullable, while in
            ' ADOX adColFixed marks a fixed-length column, not one that rejects nulls.
            Dim c As New Column() With {.Name = name, .Attributes = If(nullable, ColumnAttributesEnum.adColNullable, ColumnAttributesEnum.adColFixed)}
            Dim upper As String = declared.ToUpperInvariant()
            If upper = "CHAR(38)" Then
                c.Type = DataTypeEnum.adGUID
            ElseIf upper = "INTEGER" Then
                c.Type = DataTypeEnum.adInteger
            ElseIf upper = "DOUBLE" Then
                c.Type = DataTypeEnum.adDouble
            ElseIf upper = "DATETIME" Then
                c.Type = DataTypeEnum.adDate
            ElseIf upper = "BOOLEAN" Then
                c.Type = DataTypeEnum.adBoolean
            ElseIf upper = "TEXT" Then
                c.Type = DataTypeEnum.adLongVarWChar
            Else
                c.Type = DataTypeEnum.adVarWChar
                Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(upper, "\((\d+)\)")
                If m.Success Then c.DefinedSize = CInt(m.Groups(1).Value)
            End If
            Return c
        End Function
    End Class

End Namespace
