' Describes one column of an external table by its display name, its source table and column
' names, and a coarse type category. The category comes either from a .NET type through
' SetDataType or from an OLE DB provider type through SetDataTypeFromOleDBType, and TypeName turns
' it back into a label. Copy carries over the names and Type but not Ordinal or BoundDataColumn.
Namespace DataSource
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
  End Enum

  Public ColumnName As String = ""
  Public BaseTableName As String = ""
  Public BaseColumnName As String = ""
  Friend Ordinal As Integer = -1
  Friend BoundDataColumn As System.Data.DataColumn
  Public Type As DataType = DataType.Unknown

  Public Sub New()

  End Sub

  Public Sub New(ByVal ColumnName As String)
    Me.New()
    Me.ColumnName = ColumnName
  End Sub

  ''' <summary>
  ''' Takes the names and Type from Source through Copy, so the new instance keeps Ordinal at -1 and
  ''' BoundDataColumn at Nothing.
  ''' </summary>
  Public Sub New(ByVal Source As Hazop.DataSource.Column)
    Me.New()
    Me.Copy(Source)
  End Sub

  ''' <summary>
  ''' Matches on the lower-cased full type name, so System.Single and System.Double both give Float.
  ''' IsLong only matters for System.String, where it chooses LongText over Text. Any other type,
  ''' such as System.Decimal, gives Unknown. Type must not be Nothing because ToString is called on
  ''' it.
  ''' </summary>
  Public Sub SetDataType(ByVal Type As System.Type, ByVal IsLong As Boolean)
    If Type.ToString.ToLower = "system.int32" Then
      Me.Type = DataType.Int32
    ElseIf Type.ToString.ToLower = "system.int16" Then
      Me.Type = DataType.Int16
    ElseIf Type.ToString.ToLower = "system.int64" Then
      Me.Type = DataType.Int64
    ElseIf Type.ToString.ToLower = "system.datetime" Then
      Me.Type = DataType.DateTime
    ElseIf Type.ToString.ToLower = "system.double" Or Type.ToString.ToLower = "system.single" Then
      Me.Type = DataType.Float
    ElseIf Type.ToString.ToLower = "system.string" Then
      If IsLong Then
        Me.Type = DataType.LongText
      Else
        Me.Type = DataType.Text
      End If
    ElseIf Type.ToString.ToLower = "system.byte[]" Then
      Me.Type = DataType.Binary
    ElseIf Type.ToString.ToLower = "system.boolean" Then
      Me.Type = DataType.Bool
    ElseIf Type.ToString.ToLower = "system.guid" Then
      Me.Type = DataType.Guid
    Else
      Me.Type = DataType.Unknown
    End If
  End Sub

  ''' <summary>
  ''' Several provider types fall into each category: the fixed and variable character types give
  ''' Text, the long character types give LongText, and Numeric and Decimal are treated as Float.
  ''' Types not listed, for example OleDbType.Guid, give Unknown.
  ''' </summary>
  Public Sub SetDataTypeFromOleDBType(ByVal Type As System.Data.OleDb.OleDbType)
    Select Case Type
      Case System.Data.OleDb.OleDbType.Binary, System.Data.OleDb.OleDbType.LongVarBinary
        Me.Type = DataType.Binary
      Case System.Data.OleDb.OleDbType.VarWChar, System.Data.OleDb.OleDbType.VarChar, System.Data.OleDb.OleDbType.BSTR, System.Data.OleDb.OleDbType.WChar, System.Data.OleDb.OleDbType.Char
        Me.Type = DataType.Text
      Case System.Data.OleDb.OleDbType.LongVarChar, System.Data.OleDb.OleDbType.LongVarWChar
        Me.Type = DataType.LongText
      Case System.Data.OleDb.OleDbType.Date, System.Data.OleDb.OleDbType.DBDate, System.Data.OleDb.OleDbType.DBTime, System.Data.OleDb.OleDbType.DBTimeStamp
        Me.Type = DataType.DateTime
      Case System.Data.OleDb.OleDbType.Double, System.Data.OleDb.OleDbType.Numeric, System.Data.OleDb.OleDbType.Single, System.Data.OleDb.OleDbType.Decimal
        Me.Type = DataType.Float
      Case System.Data.OleDb.OleDbType.BigInt
        Me.Type = DataType.Int64
      Case System.Data.OleDb.OleDbType.Integer
        Me.Type = DataType.Int32
      Case System.Data.OleDb.OleDbType.SmallInt
        Me.Type = DataType.Int16
      Case System.Data.OleDb.OleDbType.Boolean
        Me.Type = DataType.Bool
      Case Else
        Me.Type = DataType.Unknown
    End Select
  End Sub

  ''' <summary>
  ''' Each listed category is passed as an English label to Reporting.Service.ST. Guid and Unknown
  ''' fall through to the enum name, giving "Guid" or "Unknown".
  ''' </summary>
  Public ReadOnly Property TypeName() As String
    Get
      If Me.Type = DataType.Int32 Then
        Return Reporting.Service.ST("Integer")
      ElseIf Me.Type = DataType.Int16 Then
        Return Reporting.Service.ST("Short Integer")
      ElseIf Me.Type = DataType.Int64 Then
        Return Reporting.Service.ST("Long Integer")
      ElseIf Me.Type = DataType.DateTime Then
        Return Reporting.Service.ST("Date Time")
      ElseIf Me.Type = DataType.Float Then
        Return Reporting.Service.ST("Floating Point")
      ElseIf Me.Type = DataType.Text Then
        Return Reporting.Service.ST("Text")
      ElseIf Me.Type = DataType.Binary Then
        Return Reporting.Service.ST("Binary")
      ElseIf Me.Type = DataType.LongText Then
        Return Reporting.Service.ST("Long Text")
      ElseIf Me.Type = DataType.Bool Then
        Return Reporting.Service.ST("Boolean")
      Else
        Return Me.Type.ToString
      End If
    End Get
  End Property

  Public Sub Copy(ByVal Source As Hazop.DataSource.Column)
    Me.ColumnName = Source.ColumnName
    Me.BaseColumnName = Source.BaseColumnName
    Me.BaseTableName = Source.BaseTableName
    Me.Type = Source.Type
  End Sub

  Public Overrides Function ToString() As String
    Return ColumnName
  End Function

  ''' <summary>
  ''' Determines the name of the column in the form for a query
  ''' </summary>
  Public Function QueryColumnName() As String
    ' A name that contains both [ and ] anywhere is returned untouched. Otherwise a dotted name is
    ' split and only its first two parts are used, so "Orders.Id" gives "[Orders].[Id]" and
    ' "a.b.c" gives "[a].[b]". A plain "Name" gives "[Name]".
    Dim strName As String = Me.ColumnName
    If strName.IndexOf("[") > -1 And strName.IndexOf("]") > -1 Then
      Return strName
    ElseIf strName.IndexOf(".") > -1 Then
      Dim vntNames = strName.Split("."c)
      Return "[" & vntNames(0) & "].[" & vntNames(1) & "]"
    Else
      Return "[" & strName & "]"
    End If
  End Function

  ''' <summary>
  ''' Empties the names and drops the bound column, but Type and Ordinal keep their values.
  ''' </summary>
  Public Sub Clear()
    Me.BaseColumnName = ""
    Me.BaseTableName = ""
    Me.ColumnName = ""
    Me.BoundDataColumn = Nothing
  End Sub

End Class
End Namespace
