' Describes one column of a report table and creates it in an ADOX table. The constructors cover
' an ordinary column, a foreign key referencing another table's column, a custom field and a
' column with a field index; only the last sets FieldIndex to something other than -1. Build maps
' the column's ReportColumnType to an ADOX data type and appends the column to the table passed
' in.
Imports Calbezo.Hazop.Data
Imports System.Guid

Namespace Reports
    Public Class Column
        Public Type As ReportColumnType
        Public Name As String
        Public Custom As Boolean
        Public CustomField As CustomField
        Public IsPrimaryKey As Boolean
        Public IsForeignKey As Boolean
        Public ForeignKeyPrimaryTable As String
        Public ForeignKeyPrimaryColumn As String
        Public Description As String
        Public Visible As Boolean
        ''' <summary>
        ''' -1 means no field index was given.
        ''' </summary>
        Public FieldIndex As Integer

        Public Sub New(ByVal name As String, ByVal description As String, ByVal type As ReportColumnType, Optional ByVal isPrimaryKey As Boolean = False)
            Me.Name = name
            Me.Type = type
            Me.Custom = False
            Me.IsPrimaryKey = isPrimaryKey
            Me.IsForeignKey = False
            Me.ForeignKeyPrimaryTable = ""
            Me.ForeignKeyPrimaryColumn = ""
            Me.Description = description
            Me.Visible = True
            Me.FieldIndex = -1
        End Sub

        ''' <summary>
        ''' Foreign key form: IsForeignKey is True and the referenced table and column are recorded;
        ''' isPrimaryKey is only read.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal description As String, ByVal type As ReportColumnType, ByRef isPrimaryKey As Boolean, ByVal foreignKeyPrimaryTable As String, ByVal foreignKeyPrimaryColumn As String)
            Me.Name = name
            Me.Type = type
            Me.Custom = False
            Me.IsPrimaryKey = isPrimaryKey
            Me.IsForeignKey = True
            Me.ForeignKeyPrimaryTable = foreignKeyPrimaryTable
            Me.ForeignKeyPrimaryColumn = foreignKeyPrimaryColumn
            Me.Description = description
            Me.Visible = True
            Me.FieldIndex = -1
        End Sub

        ''' <summary>
        ''' Custom field form: the name doubles as Description, and Visible comes from customField,
        ''' which must not be Nothing.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal type As ReportColumnType, ByVal custom As Boolean, ByVal customField As CustomField)
            Me.Name = name
            Me.Type = type
            Me.Custom = custom
            Me.CustomField = customField
            Me.IsPrimaryKey = False
            Me.IsForeignKey = False
            Me.ForeignKeyPrimaryTable = ""
            Me.ForeignKeyPrimaryColumn = ""
            Me.Description = name
            Me.Visible = customField.Visible
            Me.FieldIndex = -1

        End Sub

        Public Sub New(ByVal fieldIndex As Integer, ByVal name As String, ByVal description As String, ByVal type As ReportColumnType, Optional ByVal isPrimaryKey As Boolean = False)
            Me.Name = name
            Me.Type = type
            Me.Custom = False
            Me.IsPrimaryKey = isPrimaryKey
            Me.IsForeignKey = False
            Me.ForeignKeyPrimaryTable = ""
            Me.ForeignKeyPrimaryColumn = ""
            Me.Description = description
            Me.Visible = True
            Me.FieldIndex = fieldIndex
        End Sub


        Public Sub Build(ByVal Table As ADOX.Table)
            ' Must add the reference to Microsoft ADO Ext 6.0 for DDL 

            Try
                Dim catalogGUID As Guid
                ' A Type with no matching Case appends nothing and raises no error.
                Select Case Me.Type
                    Case ReportColumnType.Guid
                        Table.Columns.Append(Me.Name, ADOX.DataTypeEnum.adGUID)
                    Case ReportColumnType.Text
                        ' Creates a Column object so that its name, nullability, type and size can be
                        ' set before it is appended.
                        Dim textColumn As ADOX.Column = New ADOX.Column
                        textColumn.Name = Me.Name
                        textColumn.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                        textColumn.Type = ADOX.DataTypeEnum.adVarWChar
                        ' Text columns hold at most 255 characters and, like memo columns, allow
                        ' null.
                        textColumn.DefinedSize = 255
                        Table.Columns.Append(textColumn, ADOX.DataTypeEnum.adVarWChar, 0)
                    Case ReportColumnType.Memo
                        Dim memoColumn As ADOX.Column = New ADOX.Column
                        memoColumn.Name = Me.Name
                        memoColumn.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                        ' Memo columns use the long Unicode type with no defined size, for text
                        ' over 255 characters.
                        memoColumn.Type = ADOX.DataTypeEnum.adLongVarWChar
                        Table.Columns.Append(memoColumn, ADOX.DataTypeEnum.adVarWChar)
                    Case ReportColumnType.Int
                        ' Int, Float, DateTime, Bool and Guid columns are appended by name and
                        ' type only, with the provider's default attributes.
                        Table.Columns.Append(Me.Name, ADOX.DataTypeEnum.adInteger)
                    Case ReportColumnType.Float
                        Table.Columns.Append(Me.Name, ADOX.DataTypeEnum.adDouble)
                    Case ReportColumnType.DateTime
                        Table.Columns.Append(Me.Name, ADOX.DataTypeEnum.adDate)
                    Case ReportColumnType.Bool
                        Table.Columns.Append(Me.Name, ADOX.DataTypeEnum.adBoolean)
                End Select

            Catch ex As Exception
                ' Throw ex passes the exception to the caller but reports its stack trace from
                ' this line.
                Throw ex
            End Try

        End Sub

    End Class


End Namespace
