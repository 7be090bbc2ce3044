' Loads a project file and turns each report table the report list offers into a plain DataTable
' of typed columns and boxed values. Read drives the process through the delegates each report
' table supplies. The Translation chosen by the constructor is passed to each of them.
Namespace Dll
  Public Class DataSet
    Private m_Tables As New List(Of DataTable)
    Private objTranslation As Translation
    Public ReadOnly Property Tables() As List(Of DataTable)
      Get
        Return m_Tables
      End Get
    End Property

    Public Sub New()
      objTranslation = New Translation
    End Sub

    ''' <summary>
    ''' Only this constructor calls LoadTranslations; the parameterless one creates the Translation
    ''' without loading it.
    ''' </summary>
    Public Sub New(ByVal culture As String)
      objTranslation = New Translation(culture)
      objTranslation.LoadTranslations()
    End Sub

    ''' <summary>
    ''' Tables is not cleared first, so each call appends another full set of tables.
    ''' </summary>
    Public Sub Read(ByVal filename As String)
      Dim objHazop = Project.ReadData(Nothing, filename)

      For Each objTable In Reports.TableList.GetTableList(objTranslation)
        Dim tbl As New DataTable
        tbl.Id = objTable.Name
        tbl.Description = objTable.Description

        Dim objData = objTable.GetDelegates(objHazop)

        Dim columns As New List(Of Calbezo.Hazop.Reports.Column)
        For Each col In objData.CreateColumnsCallback(objTranslation)
          columns.Add(col)
        Next
        If objData.CreateCustomColumnsCallback IsNot Nothing Then
          objData.CreateCustomColumnsCallback(objTranslation, columns, objData.SetupCustomFields.GetCustomFields(), True)
        End If

        For Each objColumn In columns
          Dim col As New DataColumn
          col.Id = objColumn.Name
          col.ForeignKeyPrimaryTable = objColumn.ForeignKeyPrimaryTable
          col.ForeignKeyPrimaryColumn = objColumn.ForeignKeyPrimaryColumn
          col.IsForeignKey = objColumn.IsForeignKey
          col.IsPrimaryKey = objColumn.IsPrimaryKey
          col.Description = objColumn.Description
          col.Visible = objColumn.Visible
          ' Memo and any unlisted type become StringType, so StringType does not by itself mean a
          ' short text column.
          Select Case objColumn.Type
            Case Reports.ReportColumnType.Guid
              col.DataType = DataColumn.DataTypeOptions.GuidType
            Case Reports.ReportColumnType.Text
              col.DataType = DataColumn.DataTypeOptions.StringType
            Case Reports.ReportColumnType.Int
              col.DataType = DataColumn.DataTypeOptions.Int32Type
            Case Reports.ReportColumnType.Float
              col.DataType = DataColumn.DataTypeOptions.DoubleType
            Case Reports.ReportColumnType.DateTime
              col.DataType = DataColumn.DataTypeOptions.DateTimeType
            Case Reports.ReportColumnType.Memo
              col.DataType = DataColumn.DataTypeOptions.StringType
            Case Reports.ReportColumnType.Bool
              col.DataType = DataColumn.DataTypeOptions.BoolType
            Case Else
              col.DataType = DataColumn.DataTypeOptions.StringType
          End Select
          tbl.Columns.Add(col)
        Next

        ' The upper bound is inclusive, so a row limit of 4 produces rows 0 to 4, five in all.
        ' Each value is fetched by row and column index, matching the order in which the columns
        ' were added above.
        For lngRow = 0 To objData.GetRowLimit(objTranslation)
          Dim row As New DataRow
          For lngColumn = 0 To tbl.Columns.Count - 1
            Dim val As New DataValue
            val.Value = objData.SetDatabaseValue(objTranslation, lngRow, lngColumn, objHazop, objData.SetupCustomFields, True)
            row.Values.Add(val)
          Next

          tbl.Rows.Add(row)
        Next

        Me.Tables.Add(tbl)
      Next
    End Sub
  End Class
End Namespace
