' Holds a study's companies and protects the list. When the collection belongs to a study,
' removing a company is refused while personnel, the summary or a session still refers to its ID.
' Adding a company is refused whenever its name is already taken. The collection also feeds
' reporting and import: CreateReportDatabaseColumns fixes the column order that SetDatabaseValue
' answers by index, and CreateImportColumns declares the columns that AddImport maps onto a new
' Company through ImportColumnValues. Company itself is a record of address, contact and comment
' strings on top of the shared custom-field base.
Namespace Data

    Public Class Companies
        Inherits Data.ObjectBaseCollection

        Default Public Property Item(ByVal index As Integer) As Company
            Get
                Return CType(List(index), Company)
            End Get
            Set(ByVal value As Company)
                List(index) = value
            End Set
        End Property

        ''' <summary>
        ''' Goes through the base List, so the OnInsert override below runs and a duplicate name
        ''' throws instead of returning an index.
        ''' </summary>
        Function Add(ByVal value As Company) As Integer
            Return (List.Add(value))
        End Function

        Overloads Function IndexOf(ByVal value As Company) As Integer
            Return (List.IndexOf(value))
        End Function

        Sub Insert(ByVal index As Integer, ByVal value As Company)
            List.Insert(index, value)
        End Sub

        ''' <summary>
        ''' Removal goes through the base List, so the OnRemove checks below can refuse it with an
        ''' exception.
        ''' </summary>
        Sub Remove(ByVal value As Company)
            List.Remove(value)
        End Sub

        ''' <summary>
        ''' Runs before a company leaves the list. Every reason it cannot go is gathered into one
        ''' message first, so the user sees all the references at once rather than only the first. A
        ''' collection with no ParentHazop skips the checks entirely.
        ''' </summary>
        Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
            If ParentHazop IsNot Nothing Then
                Dim Company = CType(value, Company)
                Dim Message = ""

                ' Deletion is blocked if the personnel subset for this company's ID returns at
                ' least one person.
                If ParentHazop.Persons.GetSubset(Company.ID).Count > 0 Then
                    Message = Translation.TranslateText("Cannot delete company, in use by Personnel.") & vbCrLf
                End If

                If ParentHazop.Summary.CompanyID = Company.ID Then
                    Message &= Translation.TranslateText("Cannot delete company, in use by Summary.") & vbCrLf
                End If

                Dim IntCount As Integer = 0

                ' Each session whose LocationID equals the company ID adds its own line naming
                ' that session. IntCount starts at zero and is passed with every line to
                ' AppendSummaryLine, which builds the combined text.
                For Each Session As Session In ParentHazop.Sessions
                    If Session.LocationID = Company.ID Then
                        Message = AppUtilities.AppendSummaryLine(Message, Translation.TranslateText("Cannot delete company, in use by Session") & ": " & Session.Name & ".", IntCount)
                    End If
                Next

                ' Throws only when at least one check added text. The exception carries every
                ' collected reason, and MyBase.OnRemove is not reached.
                If Message.Trim <> "" Then Throw New System.ApplicationException(Message)
            End If

            MyBase.OnRemove(index, value)
        End Sub

        ''' <summary>
        ''' Duplicate names are refused: if FindByName already finds a company with this name, the
        ''' insert throws before the base hook runs. Add, Insert, Copy and AddImport all reach the
        ''' base List, so the rule applies to each of them.
        ''' </summary>
        Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
            Dim Company As Company = CType(value, Company)

            If FindByName(Company.Name) IsNot Nothing Then
                Throw New System.ApplicationException(Translation.TranslateText("Cannot add company") & " " & Company.Name & ". " & Translation.TranslateText("The company already exists."))
            End If

            MyBase.OnInsert(index, value)
        End Sub

        ''' <summary>
        ''' Replaces the whole contents with copies of Source's companies. Each copy is added
        ''' through Add, so it must pass the duplicate-name check. A Source holding two companies
        ''' with the same name throws part-way, after DeleteAll has already emptied this collection.
        ''' </summary>
        Sub Copy(ByVal Source As Companies)
            DeleteAll(False)
            Dim Obj As Data.Company

            For Each Company As Data.Company In Source
                Obj = New Data.Company()
                Obj.Copy(Company)
                Add(Obj)
            Next
        End Sub

        ''' <summary>
        ''' Builds, but does not add, a company named by MakeUniqueName from the translated "New
        ''' Company". Its custom fields are set to the defaults of the company setup. ParentHazop
        ''' must be set for this to work.
        ''' </summary>
        Function Unique() As Company
            Return New Company(MakeUniqueName(Translation.TranslateText("New Company")), ParentHazop.Setup.SetupCustomCompany)
        End Function

        ''' <summary>
        ''' Clears ReportColumns and rebuilds it on each call, so repeated calls do not stack
        ''' columns. This order is the contract SetDatabaseValue relies on: ID is 0, Name is 1, the
        ''' five address lines are 2 to 6, then Post Code, Telephone, FAX and Comments are 7 to 10.
        ''' Only ID is passed True as the last argument.
        ''' </summary>
        Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As System.Collections.Generic.List(Of Calbezo.Hazop.Reports.Column)
            ReportColumns.Clear()
            ReportColumns.Add(New Calbezo.Hazop.Reports.Column("ID", translation.Translate("ID"), Calbezo.Hazop.Reports.ReportColumnType.Guid, True))
            ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Name", translation.Translate("Name"), Calbezo.Hazop.Reports.ReportColumnType.Text, False))
            ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Address1", translation.Translate("Address1"), Calbezo.Hazop.Reports.ReportColumnType.Text, False))
            ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Address2", translation.Translate("Address2"), Calbezo.Hazop.Reports.ReportColumnType.Text, False))
            ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Address3", translation.Translate("Address3"), Calbezo.Hazop.Reports.ReportColumnType.Text, False))
            ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Address4", translation.Translate("Address4"), Calbezo.Hazop.Reports.ReportColumnType.Text, False))
            ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Address5", translation.Translate("Address5"), Calbezo.Hazop.Reports.ReportColumnType.Text, False))
            ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Post Code", translation.Translate("Post Code"), Calbezo.Hazop.Reports.ReportColumnType.Text, False))
            ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Telephone", translation.Translate("Telephone"), Calbezo.Hazop.Reports.ReportColumnType.Text, False))
            ReportColumns.Add(New Calbezo.Hazop.Reports.Column("FAX", translation.Translate("FAX"), Calbezo.Hazop.Reports.ReportColumnType.Text, False))
            ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Comments", translation.Translate("Comments"), Calbezo.Hazop.Reports.ReportColumnType.Memo, False))
            Return ReportColumns
        End Function

        ''' <summary>
        ''' Appends to the caller's list rather than clearing it. Only Name is passed True as a
        ''' third argument. These names must match the lower-cased cases in ImportColumnValues;
        ''' "Post Code" is matched by its "post code" case.
        ''' </summary>
        Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of Calbezo.Hazop.Import.ApplicationColumn))
            Columns.Add(New Calbezo.Hazop.Import.ApplicationColumn("Name", Calbezo.Hazop.Import.Column.ImportColumnType.Text, True))
            Columns.Add(New Calbezo.Hazop.Import.ApplicationColumn("Address1", Calbezo.Hazop.Import.Column.ImportColumnType.Memo))
            Columns.Add(New Calbezo.Hazop.Import.ApplicationColumn("Address2", Calbezo.Hazop.Import.Column.ImportColumnType.Memo))
            Columns.Add(New Calbezo.Hazop.Import.ApplicationColumn("Address3", Calbezo.Hazop.Import.Column.ImportColumnType.Memo))
            Columns.Add(New Calbezo.Hazop.Import.ApplicationColumn("Address4", Calbezo.Hazop.Import.Column.ImportColumnType.Memo))
            Columns.Add(New Calbezo.Hazop.Import.ApplicationColumn("Address5", Calbezo.Hazop.Import.Column.ImportColumnType.Memo))
            Columns.Add(New Calbezo.Hazop.Import.ApplicationColumn("Post Code", Calbezo.Hazop.Import.Column.ImportColumnType.Text))
            Columns.Add(New Calbezo.Hazop.Import.ApplicationColumn("Telephone", Calbezo.Hazop.Import.Column.ImportColumnType.Memo))
            Columns.Add(New Calbezo.Hazop.Import.ApplicationColumn("FAX", Calbezo.Hazop.Import.Column.ImportColumnType.Memo))
            Columns.Add(New Calbezo.Hazop.Import.ApplicationColumn("Comments", Calbezo.Hazop.Import.Column.ImportColumnType.Memo))
        End Sub

        ''' <summary>
        ''' Returns one cell of the report table for row RowIndex, using the column order from
        ''' CreateReportDatabaseColumns. The ID is wrapped in braces, as "{" + guid + "}". The
        ''' optional text fields go through ToDbValueOrNull, while Name is returned as it is.
        ''' </summary>
        Function SetDatabaseValue(ByVal translation As Calbezo.Hazop.Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Data.Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
            Select Case FieldIndex
                Case 0 : Return "{" & Item(RowIndex).ID.ToString & "}"
                Case 1 : Return Item(RowIndex).Name
                Case 2 : Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Address1)
                Case 3 : Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Address2)
                Case 4 : Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Address3)
                Case 5 : Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Address4)
                Case 6 : Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Address5)
                Case 7 : Return AppUtilities.ToDbValueOrNull(Item(RowIndex).PostCode)
                Case 8 : Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Telephone)
                Case 9 : Return AppUtilities.ToDbValueOrNull(Item(RowIndex).FAX)
                Case 10 : Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Comments)
                ' Indexes past the fixed columns map to custom fields. With the 11 columns from
                ' CreateReportDatabaseColumns, FieldIndex 11 gives 11 - 11 + 1 = 1, the first
                ' custom field index, and 12 gives 2. This depends on ReportColumns having been
                ' filled before rows are read.
                Case Else : Return Item(RowIndex).GetCustomFieldValue(FieldIndex - ReportColumns.Count + 1, SetupCustomFields.GetCustomFields, HazopData, IncludeInvisibleFields)
            End Select
        End Function

        ''' <summary>
        ''' Copies imported values onto an existing company by column name, compared in lower case,
        ''' so "NAME" and "name" both match. A column whose value is Nothing resets the field to
        ''' what a freshly constructed Company holds. Columns with any other name are ignored. The
        ''' function returns True in every case and never sets StatusText.
        ''' </summary>
        Protected Overrides Function ImportColumnValues(ByVal Data As ObjectBaseCustom, ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
            Dim DefaultCompany As New Company
            Dim Company As Company = CType(Data, Company)

            For Each ColumnValue As Import.ColumnValue In ColumnValues

                Select Case ColumnValue.ColumnName.ToLower
                    Case "name"
                        If ColumnValue.Value IsNot Nothing Then
                            Company.Name = ColumnValue.Value.ToString
                        Else
                            Company.Name = DefaultCompany.Name
                        End If

                    Case "address1"
                        If ColumnValue.Value IsNot Nothing Then
                            Company.Address1 = ColumnValue.Value.ToString
                        Else
                            Company.Address1 = DefaultCompany.Address1
                        End If

                    Case "address2"
                        If ColumnValue.Value IsNot Nothing Then
                            Company.Address2 = ColumnValue.Value.ToString
                        Else
                            Company.Address2 = DefaultCompany.Address2
                        End If

                    Case "address3"
                        If ColumnValue.Value IsNot Nothing Then
                            Company.Address3 = ColumnValue.Value.ToString
                        Else
                            Company.Address3 = DefaultCompany.Address3
                        End If

                    Case "address4"
                        If ColumnValue.Value IsNot Nothing Then
                            Company.Address4 = ColumnValue.Value.ToString
                        Else
                            Company.Address4 = DefaultCompany.Address4
                        End If

                    Case "address5"
                        If ColumnValue.Value IsNot Nothing Then
                            Company.Address5 = ColumnValue.Value.ToString
                        Else
                            Company.Address5 = DefaultCompany.Address5
                        End If

                    Case "comments"
                        If ColumnValue.Value IsNot Nothing Then
                            Company.Comments = ColumnValue.Value.ToString
                        Else
                            Company.Comments = DefaultCompany.Comments
                        End If

                    Case "fax"
                        If ColumnValue.Value IsNot Nothing Then
                            Company.FAX = ColumnValue.Value.ToString
                        Else
                            Company.FAX = DefaultCompany.FAX
                        End If

                    ' Accepts both spellings, so a source column named either "PostCode" or "Post
                    ' Code" fills the same field.
                    Case "postcode", "post code"
                        If ColumnValue.Value IsNot Nothing Then
                            Company.PostCode = ColumnValue.Value.ToString
                        Else
                            Company.PostCode = DefaultCompany.PostCode
                        End If

                    Case "telephone"
                        If ColumnValue.Value IsNot Nothing Then
                            Company.Telephone = ColumnValue.Value.ToString
                        Else
                            Company.Telephone = DefaultCompany.Telephone
                        End If

                End Select
            Next

            Return True
        End Function

        ''' <summary>
        ''' Creates a company from one imported row. The name is checked only after mapping, so a
        ''' name still blank afterwards (for example, a value of only spaces) sets a status message
        ''' and returns False without adding. Add can still throw from OnInsert when the name
        ''' already exists.
        ''' </summary>
        Protected Overrides Function AddImport(ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
            Dim obj As New Data.Company

            ImportColumnValues(obj, ColumnValues, StatusText)

            If String.IsNullOrWhiteSpace(obj.Name) Then
                StatusText = Translation.TranslateText("Cannot import a company with a blank name.")
                Return False
            End If

            Add(obj)

            Return True
        End Function

    End Class

    ''' <summary>
    ''' Nine private string fields back the address lines, post code, telephone, fax and comments.
    ''' Name, ID and custom fields come from the base class.
    ''' </summary>
    Public Class Company
        Inherits Data.ObjectBaseCustom

        Private m_Address1 As String
        Private m_Address2 As String
        Private m_Address3 As String
        Private m_Address4 As String
        Private m_Address5 As String
        Private m_Postcode As String
        Private m_Telephone As String
        Private m_FAX As String
        Private m_Comments As String

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Keeps this instance's own ID: the ID held before Copy is saved and written back
        ''' afterwards, so whatever Copy does to ID is undone.
        ''' </summary>
        Public Sub New(ByVal Source As Company)
            Dim lngID As System.Guid = ID
            Copy(Source)
            ID = lngID
        End Sub

        ''' <summary>
        ''' Used by Companies.Unique; fills the custom fields with the defaults of the given setup.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal CustomFields As SetupCustomFields)
            Me.Name = Name
            SetDefaultValues(CustomFields.GetCustomFields)
        End Sub

        Public Overrides Function Label() As String
            Return Name
        End Function

        Public Property Address1() As String
            Get
                Return m_Address1
            End Get
            Set(ByVal Value As String)
                m_Address1 = Value
            End Set
        End Property

        Public Property Address2() As String
            Get
                Return m_Address2
            End Get
            Set(ByVal Value As String)
                m_Address2 = Value
            End Set
        End Property

        Public Property Address3() As String
            Get
                Return m_Address3
            End Get
            Set(ByVal Value As String)
                m_Address3 = Value
            End Set
        End Property

        Public Property Address4() As String
            Get
                Return m_Address4
            End Get
            Set(ByVal Value As String)
                m_Address4 = Value
            End Set
        End Property

        Public Property Address5() As String
            Get
                Return m_Address5
            End Get
            Set(ByVal Value As String)
                m_Address5 = Value
            End Set
        End Property

        Public Property PostCode() As String
            Get
                Return m_Postcode
            End Get
            Set(ByVal Value As String)
                m_Postcode = Value
            End Set
        End Property

        Public Property Telephone() As String
            Get
                Return m_Telephone
            End Get
            Set(ByVal Value As String)
                m_Telephone = Value
            End Set
        End Property

        Public Property FAX() As String
            Get
                Return m_FAX
            End Get
            Set(ByVal Value As String)
                m_FAX = Value
            End Set
        End Property

        Public Property Comments() As String
            Get
                Return m_Comments
            End Get
            Set(ByVal Value As String)
                m_Comments = Value
            End Set
        End Property

        ''' <summary>
        ''' Copies the base data first, then each company string field. Any new company field must
        ''' be added here too, or Companies.Copy and the copy constructor will leave it out.
        ''' </summary>
        Overloads Sub Copy(ByVal Source As Company)
            MyBase.Copy(Source)
            Address1 = Source.Address1
            Address2 = Source.Address2
            Address3 = Source.Address3
            Address4 = Source.Address4
            Address5 = Source.Address5
            Comments = Source.Comments
            FAX = Source.FAX
            PostCode = Source.PostCode
            Telephone = Source.Telephone
        End Sub

    End Class

End Namespace
