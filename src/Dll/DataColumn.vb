' Describes one column of an exported table: its identifier, simplified value type, key
' relationships, description and visibility. DataSet.Read copies these from report column
' definitions.
Namespace Dll
  Public Class DataColumn
    Enum DataTypeOptions
      StringType
      Int32Type
      DoubleType
      BoolType
      DateTimeType
      GuidType
    End Enum

    Property Id As String
    Property DataType As DataTypeOptions
    Property IsForeignKey As Boolean
    Property IsPrimaryKey As Boolean
    Property ForeignKeyPrimaryTable As String
    Property ForeignKeyPrimaryColumn As String
    Property Description As String
    Property Visible As Boolean
  End Class
End Namespace
