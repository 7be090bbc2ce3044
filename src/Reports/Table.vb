' A report table definition: its name plus an ordered column list, applied to the Jet file through
' ADOX for structure and ADODB for rows. GetDelegates supplies, for the given Hazop data, the
' callbacks that create columns, give the row limit and give each cell value. Column order in
' Columns is the field order both when the table is built and when rows are inserted.
Imports Calbezo.Hazop.Data

Namespace Reports
Partial Public Class Table
    ''' <summary>
    ''' Holds both standard and custom columns in field order; the Custom flag tells them apart.
    ''' </summary>
    Public Columns As New List(Of Column)
    Public Name As String
    Public Description As String

    Public Sub New(ByVal name As String, ByVal description As String)
        Me.Name = name
        Me.Description = description
    End Sub

    ''' <summary>
    ''' Builds each column onto a new ADOX table and then appends it, which creates the table in the
    ''' catalog's file.
    ''' </summary>
    Public Sub BuildTable(ByVal Cat As ADOX.Catalog)
        Dim tbl As ADOX.Table = New ADOX.Table

        tbl.Name = Me.Name

        For Each c As Column In Me.Columns
            c.Build(tbl)
        Next

        Cat.Tables.Append(tbl)
    End Sub

    ''' <summary>
    ''' Walks the file's columns backwards because Delete(i) shifts later indexes. A column is
    ''' removed if it is unknown to this Table or is custom, and then every current custom column is
    ''' added again. For example, file columns [ID, Cust1, Old] with Old unknown lose Old and Cust1,
    ''' keep ID, then gain the current custom set.
    ''' </summary>
    Public Sub UpdateCustomColumns(ByVal Cat As ADOX.Catalog)
        Dim t As ADOX.Table = Cat.Tables.Item(Me.Name)
        For i As Integer = t.Columns.Count - 1 To 0 Step -1
            Dim c As ADOX.Column = t.Columns.Item(i)
            Dim col As Column = Me.GetColumn(c.Name)
            Dim delete As Boolean = False

            If col Is Nothing Then
                delete = True
            Else
                If col.Custom Then
                    delete = True
                End If
            End If

            If delete Then
                t.Columns.Delete(i)
            End If
        Next
        For Each c As Column In Me.Columns
            If c.Custom Then
                c.Build(t)
            End If
        Next
    End Sub

    Public Sub DeleteTableContents(ByVal Con As ADODB.Connection)
        Dim com As New ADODB.Command
        com.ActiveConnection = Con
        ' Brackets let table names contain spaces and other special characters.
        com.CommandText = "DELETE * FROM [" & Name & "]"

        com.Execute()
    End Sub

    Public Delegate Function DelegateGetRowLimit(ByVal translation As Calbezo.Hazop.Translation) As Integer
    Public Delegate Function DelegateSetDatabaseValue(ByVal translation As Calbezo.Hazop.Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Calbezo.Hazop.Data.Hazop, ByVal SetupCustomFields As Data.SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
    Public Delegate Function DelegateCreateColumns(ByVal translation As Translation) As List(Of Calbezo.Hazop.Reports.Column)
    Public Delegate Sub DelegateCreateCustomColumns(ByVal translation As Translation, ByVal Columns As List(Of Calbezo.Hazop.Reports.Column), ByVal CustomFields As List(Of CustomField), ByVal includeInvisibleFields As Boolean)

    ''' <summary>
    ''' Callbacks and field setup for one table; CreateCustomColumnsCallback may be Nothing for a
    ''' table with no custom fields.
    ''' </summary>
    Friend Class TableDelegates
        Public SetDatabaseValue As DelegateSetDatabaseValue = Nothing
        Public GetRowLimit As DelegateGetRowLimit = Nothing
        Public CreateColumnsCallback As DelegateCreateColumns = Nothing
        Public CreateCustomColumnsCallback As DelegateCreateCustomColumns = Nothing
        Public SetupCustomFields As Data.SetupCustomFieldsBase = Nothing
    End Class

    ''' <summary>
    ''' Appends to Columns without clearing it, so a second call on the same Table duplicates the
    ''' columns.
    ''' </summary>
    Public Sub CreateColumns(ByVal translation As Calbezo.Hazop.Translation, ByVal HazopData As Calbezo.Hazop.Data.Hazop)
        Dim delegates As TableDelegates = Me.GetDelegates(HazopData)

        For Each c As Column In delegates.CreateColumnsCallback(translation)
            Me.Columns.Add(c)
        Next
    End Sub

    Public Sub CreateCustomColumns(ByVal translation As Calbezo.Hazop.Translation, ByVal HazopData As Calbezo.Hazop.Data.Hazop)
        ' Removes only custom columns, going backwards so that RemoveAt does not skip any; the
        ' callback then appends the new custom columns to the same list.
        For i As Integer = Me.Columns.Count - 1 To 0 Step -1
            If Me.Columns.Item(i).Custom Then Me.Columns.RemoveAt(i)
        Next

        Dim delegates As TableDelegates = Me.GetDelegates(HazopData)

        If Not delegates.CreateCustomColumnsCallback Is Nothing Then
            delegates.CreateCustomColumnsCallback(translation, Me.Columns, delegates.SetupCustomFields.GetCustomFields, False)
        End If
    End Sub

    ''' <summary>
    ''' Adds GetRowLimit plus one rows, each value coming from SetDatabaseValue by row and column
    ''' index; it does not clear existing rows first.
    ''' </summary>
    Public Sub Populate(ByVal Con As ADODB.Connection, ByVal translation As Calbezo.Hazop.Translation, ByVal HazopData As Calbezo.Hazop.Data.Hazop)
        Dim delegates As TableDelegates = Me.GetDelegates(HazopData)

        Dim rs As ADODB.Recordset = Nothing

        Try
            rs = New ADODB.Recordset
            rs.ActiveConnection = Con
            rs.Open("SELECT * FROM [" & Me.Name & "]", , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

            Dim fieldNames(Me.Columns.Count - 1) As Object
            Dim values(Me.Columns.Count - 1) As Object

            For i As Integer = 0 To Me.Columns.Count - 1
                fieldNames(i) = Me.Columns.Item(i).Name
            Next

            Dim DatabaseLimit As Integer = delegates.GetRowLimit(translation)

            ' The upper bound is inclusive: a limit of 4 gives RowIndex 0 to 4, which is five
            ' rows, and a limit of -1 gives none.
            For RowIndex As Integer = 0 To DatabaseLimit
                For FieldIndex As Integer = 0 To Me.Columns.Count - 1
                    values(FieldIndex) = delegates.SetDatabaseValue(translation, RowIndex, FieldIndex, HazopData, delegates.SetupCustomFields, False)
                Next

                ' Given field names and values, AddNew inserts and saves the row at once; the
                ' values array is reused for the next row.
                rs.AddNew(fieldNames, values)
            Next
        Finally
            If Not rs Is Nothing Then
                Try
                    ' Errors from Close are swallowed so that an exception raised in the Try block
                    ' is the one that propagates.
                    rs.Close()
                Catch ex As Exception
                End Try
            End If
            rs = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first column whose name matches case-insensitively, or Nothing if none does.
    ''' </summary>
    Private Function GetColumn(ByVal columnName As String) As Column
        For Each c As Column In Columns
            If c.Name.ToLower = columnName.ToLower Then
                Return c
            End If
        Next
        Return Nothing
    End Function
End Class
End Namespace
