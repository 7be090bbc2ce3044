' Defines the in-memory model shared by the import sources. SourceTable and SourceColumn describe
' what a source offers, RowValue and ColumnValue carry one row to read-event handlers, and
' TableMap and TableMappings link source names to application names. The Find methods store the
' search name in a private field and pass a Compare method to List.Find, because Find's predicate
' receives only the item. UpdateFromSourceData prunes mappings against a freshly read schema.
Imports Calbezo.Reporting.DataSource
Imports ReportDataType = Calbezo.Reporting.DataSource.Column.DataType
Namespace Import

#Region "Column Value"
    Public Class ColumnValue
        Public ColumnName As String
        Public Value As Object
        Public Sub New(ByVal ColumnName As String, ByVal Value As Object)
            Me.ColumnName = ColumnName
            ' DBNull becomes Nothing, so consumers need to test for Nothing only.
            If TypeOf Value Is System.DBNull Then
                Me.Value = Nothing
            Else
                Me.Value = Value
            End If
        End Sub
    End Class
#End Region

#Region "Row Value"
    Public Class RowValue
        Public Values As New List(Of ColumnValue)
        ''' <summary>
        ''' The name comparison ignores case; Nothing is returned when no value has that column
        ''' name.
        ''' </summary>
        Public Function FindColumn(ByVal ColumnName As String) As ColumnValue
            Me.ColumnName = ColumnName
            Return Values.Find(AddressOf Compare)
        End Function
        Private ColumnName As String
        Private Function Compare(ByVal item As ColumnValue) As Boolean
            If item.ColumnName.ToLower = ColumnName.ToLower Then
                Return True
            End If
            Return False
        End Function
    End Class
#End Region

#Region "Source Column"
    ''' <summary>
    ''' A source column's name and import type; the extra constructors translate report and Hazop
    ''' data types into ImportColumnType.
    ''' </summary>
    Public Class SourceColumn : Inherits Column

        Sub New()
            ' Starts with an empty name and Text type; GetSchema sets both afterwards.
            MyBase.New("", Column.ImportColumnType.Text)
        End Sub
        Sub New(ByVal Name As String, ByVal Type As Column.ImportColumnType)
            MyBase.New(Name, Type)
        End Sub
        Sub New(ByVal Name As String, ByVal Type As ReportDataType)
            ' Bool is only a starting value for the base constructor, and a type not listed below
            ' keeps it.
            MyBase.New(Name, ImportColumnType.Bool)
            Select Case Type
                Case ReportDataType.Bool
                    Me.Type = ImportColumnType.Bool
                Case ReportDataType.DateTime
                    Me.Type = ImportColumnType.DateTime
                Case ReportDataType.Float
                    Me.Type = ImportColumnType.Float
                ' All three integer widths map to Int, and LongText maps to Memo.
                Case ReportDataType.Int16, ReportDataType.Int32, ReportDataType.Int64
                    Me.Type = ImportColumnType.Int
                Case ReportDataType.Text
                    Me.Type = ImportColumnType.Text
                Case ReportDataType.LongText
                    Me.Type = ImportColumnType.Memo
            End Select
        End Sub
        ''' <summary>
        ''' Applies the same mapping as the report-type constructor to the Hazop data types.
        ''' </summary>
        Sub New(ByVal Name As String, ByVal Type As Hazop.DataSource.Column.DataType)
            MyBase.New(Name, ImportColumnType.Bool)
            Select Case Type
                Case Hazop.DataSource.Column.DataType.Bool
                    Me.Type = ImportColumnType.Bool
                Case Hazop.DataSource.Column.DataType.DateTime
                    Me.Type = ImportColumnType.DateTime
                Case Hazop.DataSource.Column.DataType.Float
                    Me.Type = ImportColumnType.Float
                Case Hazop.DataSource.Column.DataType.Int16, Hazop.DataSource.Column.DataType.Int32, Hazop.DataSource.Column.DataType.Int64
                    Me.Type = ImportColumnType.Int
                Case Hazop.DataSource.Column.DataType.Text
                    Me.Type = ImportColumnType.Text
                Case Hazop.DataSource.Column.DataType.LongText
                    Me.Type = ImportColumnType.Memo
            End Select
        End Sub

    End Class
#End Region

#Region "Source Table"
    Public Class SourceTable
        Public Columns As New List(Of SourceColumn)
        Public Name As String
        Sub New(ByVal Name As String)
            Me.Name = Name
        End Sub
        ''' <summary>
        ''' Both names are trimmed but case is kept, unlike RowValue.FindColumn, so " Name" matches
        ''' "Name " but not "name". Nothing is returned when there is no match.
        ''' </summary>
        Public Function FindColumn(ByVal Name As String) As SourceColumn
            Me.FindName = Name
            Return Columns.Find(AddressOf Compare)
        End Function
        Protected Function Compare(ByVal Column As SourceColumn) As Boolean
            If Column.Name.Trim = FindName.Trim Then
                Return True
            End If
            Return False
        End Function
        Private FindName As String
    End Class
#End Region

#Region "Table Map"
    Public Class TableMap
        Public SourceName As String
        Public ApplicationName As String
        Public ColumnMaps As New List(Of ColumnMap)
        ''' <summary>
        ''' Uses the same trimmed, case-sensitive rule as SourceTable.FindColumn, matched on each
        ''' ColumnMap's SourceName.
        ''' </summary>
        Public Function FindSourceColumnMap(ByVal SourceName As String) As ColumnMap
            Me.FindName = SourceName
            Return ColumnMaps.Find(AddressOf Compare)
        End Function
        Private FindName As String
        Protected Function Compare(ByVal Column As ColumnMap) As Boolean
            If Column.SourceName.Trim = FindName.Trim Then
                Return True
            End If
            Return False
        End Function
    End Class
#End Region

#Region "Table Mappings"
    Public Class TableMappings
        Public TableMaps As New List(Of TableMap)
        ''' <summary>
        ''' The Name field is shared by both finders and holds the name of the latest search.
        ''' </summary>
        Public Function FindSourceTable(ByVal Name As String) As TableMap
            Me.Name = Name
            Return TableMaps.Find(AddressOf CompareSourceTable)
        End Function
        Private Name As String
        Protected Function CompareSourceTable(ByVal Table As TableMap) As Boolean
            If Table.SourceName.Trim = Name.Trim Then
                Return True
            End If
            Return False
        End Function
        Public Function FindApplicationTable(ByVal Name As String) As TableMap
            Me.Name = Name
            Return TableMaps.Find(AddressOf CompareApplicationTable)
        End Function
        Protected Function CompareApplicationTable(ByVal Table As TableMap) As Boolean
            If Table.ApplicationName.Trim = Name.Trim Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Drops table maps whose source table no longer exists and column maps whose source column
        ''' no longer exists. Both loops run backward so that RemoveAt only shifts items already
        ''' visited. With maps A, B and C where B is gone, C is kept, B is removed and C moves to
        ''' index 1, then A is checked.
        ''' </summary>
        Public Sub UpdateFromSourceData(ByVal SourceData As SourceData)
            For TableIterator = TableMaps.Count - 1 To 0 Step -1
                Dim SourceTable As SourceTable
                SourceTable = SourceData.FindTable(TableMaps(TableIterator).SourceName)
                If SourceTable Is Nothing Then
                    TableMaps.RemoveAt(TableIterator)
                Else
                    For ColumnIterator = TableMaps(TableIterator).ColumnMaps.Count - 1 To 0 Step -1
                        Dim SourceColumn As SourceColumn
                        SourceColumn = SourceTable.FindColumn(TableMaps(TableIterator).ColumnMaps(ColumnIterator).SourceName)
                        If SourceColumn Is Nothing Then
                            TableMaps(TableIterator).ColumnMaps.RemoveAt(ColumnIterator)
                        End If
                    Next
                End If
            Next
        End Sub
    End Class
#End Region

End Namespace
