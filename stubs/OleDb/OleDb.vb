' Stands in for System.Data.OleDb's connection, command, reader and schema GUIDs with the Jet/ACE
' provider behind them, which Mono does not have. Being in source, these classes are taken before
' the ones in System.Data. The database named by "Data Source" in the connection string is read
' through the report library's DataSource, the same engine as the report database.
Imports ReportSource = Calbezo.Reporting.DataSource

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Source As New ReportSource.Source
        Friend Connection As ReportSource.Connection
        Friend Reader As ReportSource.DataReader

        Public Sub New(ByVal ConnectionString As String)
            Dim Builder As New Common.DbConnectionStringBuilder
            Builder.ConnectionString = ConnectionString
            Source.Mode = ReportSource.Source.ConnectionMode.AccessMDB
            Source.Database = CStr(Builder("Data Source"))
        End Sub

        Public Sub Open()
            Connection = New ReportSource.Connection(Source, False)
        End Sub

        ''' <summary>
        ''' Tables: one row per table (TABLE_NAME). Columns: one row per column of the table named
        ''' by the third restriction (COLUMN_NAME, and DATA_TYPE as an OleDbType code).
        ''' </summary>
        Public Function GetOleDbSchemaTable(ByVal Schema As Guid, ByVal Restrictions As Object()) As DataTable
            Dim Table As New DataTable
            If Schema = OleDbSchemaGuid.Tables Then
                Table.Columns.Add("TABLE_NAME", GetType(String))
                For Each Item In Source.GetTables(Connection)
                    Table.Rows.Add(Item.TableName)
                Next
            ElseIf Schema = OleDbSchemaGuid.Columns Then
                Table.Columns.Add("COLUMN_NAME", GetType(String))
                Table.Columns.Add("DATA_TYPE", GetType(Integer))
                For Each Item In Source.GetTableColumns(Connection, CStr(Restrictions(2)))
                    Table.Rows.Add(Item.ColumnName, CInt(OleDbTypeOf(Item.Type)))
                Next
            End If
            Return Table
        End Function

        Private Shared Function OleDbTypeOf(ByVal Type As ReportSource.Column.DataType) As OleDbType
            Select Case Type
                Case ReportSource.Column.DataType.LongText, ReportSource.Column.DataType.Memo, ReportSource.Column.DataType.RichText : Return OleDbType.LongVarWChar
                Case ReportSource.Column.DataType.Bool : Return OleDbType.Boolean
                Case ReportSource.Column.DataType.DateTime : Return OleDbType.Date
                Case ReportSource.Column.DataType.Int16 : Return OleDbType.SmallInt
                Case ReportSource.Column.DataType.Int32, ReportSource.Column.DataType.Integer : Return OleDbType.Integer
                Case ReportSource.Column.DataType.Int64 : Return OleDbType.BigInt
                Case ReportSource.Column.DataType.Float, ReportSource.Column.DataType.Double, ReportSource.Column.DataType.Number : Return OleDbType.Double
                Case ReportSource.Column.DataType.Guid : Return OleDbType.Guid
                Case Else : Return OleDbType.VarWChar
            End Select
        End Function

        Public Sub Close()
            If Reader IsNot Nothing Then Reader.Dispose()
            If Connection IsNot Nothing Then Connection.Dispose()
            Reader = Nothing
            Connection = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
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
            If Connection.Reader IsNot Nothing Then Connection.Reader.Dispose()
            Connection.Reader = New ReportSource.DataReader(Connection.Connection, Connection.Source, CommandText)
            Return New OleDbDataReader(Connection.Reader.DataReader)
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As Common.DbDataReader

        Friend Sub New(ByVal Reader As Common.DbDataReader)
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
