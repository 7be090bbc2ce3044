' Keeps a hazop's people as a typed list of Person objects and blocks changes that would break
' references elsewhere in the parent hazop. Removal is refused while the person is still named by
' the summary, a session, the session participants, an action or a task, and insertion is refused
' when another person in the same company has the same title and names. The same list also
' supplies report columns and field values by index, and imports rows of column values in append,
' replace or replace-and-append mode, creating missing companies along the way. MoveUp and
' MoveDown reorder a person only among people of the same company.
Imports Calbezo.Hazop.Reports

Namespace Data
Public Class Persons
    Inherits ObjectBaseCollection

    ''' <summary>
    ''' Typed indexer over the base list. Reads cast each entry to Person, and writes go through
    ''' List so the base collection's change hooks run.
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As Person
        Get
            Return CType(List(index), Person)
        End Get
        Set(ByVal value As Person)
            List(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the index the new entry took. Because the add goes through List, OnInsert runs
    ''' first, so a duplicate person throws ApplicationException and nothing is added.
    ''' </summary>
    Public Function Add(ByVal value As Person) As Integer
        Return List.Add(value)
    End Function

    Public Overloads Function IndexOf(ByVal value As Person) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As Person)
        List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As Person)
        List.Remove(value)
    End Sub

    ''' <summary>
    ''' Runs before an entry leaves the list, so throwing here cancels the removal. Every reference
    ''' found is gathered into one message instead of stopping at the first. With no ParentHazop
    ''' attached, as in lists built by GetSubset, no check is made.
    ''' </summary>
    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
        If Not ParentHazop Is Nothing Then
            Dim Person As Person = DirectCast(value, Person)

            Dim ErrorText As String = ""
            If ParentHazop.Summary.HazopManagerID = Person.ID Then ErrorText &= Translation.TranslateText("Cannot delete person, in use by Summary.") & vbCrLf
            ' The same counter is passed to every AppendSummaryLine call below, so all of them
            ' share one running count for the message.
            Dim i As Integer = 0
            For Each Session As Session In ParentHazop.Sessions
                If Session.ChairmanID = Person.ID Or Session.SecretaryID = Person.ID Then ErrorText = AppUtilities.AppendSummaryLine(ErrorText, Translation.TranslateText("Cannot delete person, in use by Session") & ": " & Session.Name, i)
            Next
            ' Session participants are searched by ID rather than looped over, and any match adds
            ' one line that carries no session name.
            If ParentHazop.SessionParticipants.FindByID(False, Person.ID).Count > 0 Then ErrorText = AppUtilities.AppendSummaryLine(ErrorText, Translation.TranslateText("Cannot delete person, in use by Session Participants."), i)
            For Each Action As Action In ParentHazop.Actions
                If Action.ResponsiblePersonID = Person.ID Then ErrorText = AppUtilities.AppendSummaryLine(ErrorText, Translation.TranslateText("Cannot delete person, in use by Action") & ": " & Action.Name, i)
            Next
            For Each Task As Task In ParentHazop.Tasks
                If Task.ResponsiblePersonID = Person.ID Then ErrorText = AppUtilities.AppendSummaryLine(ErrorText, Translation.TranslateText("Cannot delete person, in use by Task") & ": " & Task.Name, i)
            Next
            ' Only a message with non-blank text cancels the removal, and it then carries every
            ' reason found above.
            If ErrorText.Trim <> "" Then Throw New ApplicationException(ErrorText)
        End If

        MyBase.OnRemove(index, value)
    End Sub

    ''' <summary>
    ''' Runs for Add and Insert. Two people count as duplicates when they share a company and their
    ''' title, first, middle and last names match after trimming and ignoring case.
    ''' </summary>
    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
        Dim Person As Person = DirectCast(value, Person)
        If FindByName(Person.CompanyID, Person.Title, Person.FirstName, Person.MiddleName, Person.Lastname) IsNot Nothing Then
            Throw New ApplicationException(Translation.TranslateText("Cannot add person") & " " & Person.Label & ". " & Translation.TranslateText("The person already exists."))
        End If
        MyBase.OnInsert(index, value)
    End Sub

    ''' <summary>
    ''' Replaces the contents with copies of the source's people, not the same objects. Each copy
    ''' goes through Add, so a duplicate in the source throws partway, leaving the copies made so
    ''' far in place.
    ''' </summary>
    Public Sub Copy(ByVal Source As Persons)
        DeleteAll(False)
        For Each Person As Person In Source
            Dim NewPerson As New Person
            NewPerson.Copy(Person)
            Add(NewPerson)
        Next
    End Sub

    ''' <summary>
    ''' Appends ".1", ".2" and so on until no person in the company has that last name, ignoring
    ''' case. Example: with "New Person" and "New Person.1" taken, the first pass sets Name to "New
    ''' Person.1" with Index 2, the second pass sets "New Person.2", and the third pass finds no
    ''' match and returns it.
    ''' </summary>
    Friend Function MakeUniqueLastName(ByVal CompanyID As Guid, ByVal Name As String) As String
        Dim Base As String = Name
        Dim Index As Integer = 1
        Dim Existing As ObjectBase = Nothing

        Do While True
            Existing = Nothing
            ' Scans the whole list on every pass. Any single match is enough to try the next
            ' suffix.
            For Each Person As Person In Me
                If CompanyID = Person.CompanyID And Name.ToLower = Person.Lastname.ToLower Then Existing = Person
            Next
            ' The suffix is always added to the original name, never to the last candidate, so
            ' names grow as "Base.2", not "Base.1.2".
            If Not Existing Is Nothing Then Name = Base & "." & Index.ToString
            Index += 1

            If Existing Is Nothing Then Exit Do
        Loop

        Return Name
    End Function

    ''' <summary>
    ''' Builds an unsaved person for the given company with blank fields except a name from
    ''' MakeUniqueLastName. It reads ParentHazop.Setup, so the list must be attached to a hazop.
    ''' </summary>
    Public Function Unique(ByVal CompanyID As Guid) As Person
        Return New Person(CompanyID, "", "", "", MakeUniqueLastName(CompanyID, Translation.TranslateText("New Person")), ParentHazop.Setup.SetupCustomPerson)
    End Function

    ''' <summary>
    ''' Returns the first person whose company ID matches exactly and whose title, first, middle and
    ''' last names match after trimming and lowercasing both sides. For example, " smith " finds
    ''' "Smith". Returns Nothing when there is no match.
    ''' </summary>
    Public Overloads Function FindByName(ByVal CompanyID As Guid, ByVal Title As String, ByVal FirstName As String, ByVal MiddleName As String, ByVal Lastname As String) As Person
        For Each Person As Person In Me
            If CompanyID = Person.CompanyID And Title.Trim.ToLower = Person.Title.Trim.ToLower And FirstName.Trim.ToLower = Person.FirstName.Trim.ToLower And MiddleName.Trim.ToLower = Person.MiddleName.Trim.ToLower And Lastname.Trim.ToLower = Person.Lastname.Trim.ToLower Then Return Person
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The result holds the same Person objects, not copies, and is used by MoveUp and MoveDown to
    ''' give a person's position within its company. People added here still pass through OnInsert
    ''' on the new list.
    ''' </summary>
    Public Function GetSubset(ByVal CompanyID As Guid) As Persons
        Dim Result As New Persons
        For Each Person As Person In Me
            If Person.CompanyID = CompanyID Then Result.Add(Person)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Walks backwards so that each RemoveAt only shifts entries already visited. Each removal runs
    ''' OnRemove, so a person still in use throws, and people at higher indexes are by then already
    ''' removed.
    ''' </summary>
    Public Sub Delete(ByVal CompanyID As Guid)
        For i As Long = Count - 1 To 0 Step -1
            If Item(CInt(i)).CompanyID = CompanyID Then RemoveAt(CInt(i))
        Next
    End Sub

    ''' <summary>
    ''' The order of these 18 columns fixes the field indexes 0 to 17 in SetDatabaseValue. The list
    ''' is cleared first so repeated calls do not add the columns twice.
    ''' </summary>
    Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Column)
        ReportColumns.Clear()
        ' The two Guid columns take an extra flag, and CompanyID also names the Companies table
        ' and its ID column. This ties each person row to a company row in the report database.
        ReportColumns.Add(New Column("ID", translation.Translate("ID"), ReportColumnType.Guid, True))
        ReportColumns.Add(New Column("CompanyID", translation.Translate("Company"), ReportColumnType.Guid, True, "Companies", "ID"))
        ReportColumns.Add(New Column("First Name", translation.Translate("First Name"), ReportColumnType.Text))
        ReportColumns.Add(New Column("Middle Name", translation.Translate("Middle Name"), ReportColumnType.Text))
        ReportColumns.Add(New Column("Last Name", translation.Translate("Last Name"), ReportColumnType.Text))
        ReportColumns.Add(New Column("Initials", translation.Translate("Initials"), ReportColumnType.Text))
        ReportColumns.Add(New Column("Title", translation.Translate("Title"), ReportColumnType.Text))
        ReportColumns.Add(New Column("Job Title", translation.Translate("Job Title"), ReportColumnType.Text))
        ReportColumns.Add(New Column("Address1", translation.Translate("Address1"), ReportColumnType.Text))
        ReportColumns.Add(New Column("Address2", translation.Translate("Address2"), ReportColumnType.Text))
        ReportColumns.Add(New Column("Address3", translation.Translate("Address3"), ReportColumnType.Text))
        ReportColumns.Add(New Column("Address4", translation.Translate("Address4"), ReportColumnType.Text))
        ReportColumns.Add(New Column("Address5", translation.Translate("Address5"), ReportColumnType.Text))
        ReportColumns.Add(New Column("Post Code", translation.Translate("Post Code"), ReportColumnType.Text))
        ReportColumns.Add(New Column("Telephone", translation.Translate("Telephone"), ReportColumnType.Text))
        ReportColumns.Add(New Column("E-Mail", translation.Translate("E-Mail"), ReportColumnType.Text))
        ReportColumns.Add(New Column("FAX", translation.Translate("FAX"), ReportColumnType.Text))
        ReportColumns.Add(New Column("Comments", translation.Translate("Comments"), ReportColumnType.Memo))
        Return ReportColumns
    End Function

    ''' <summary>
    ''' Offers no ID column; people are matched by company and names instead. The names here,
    ''' lowercased, must equal the Case labels in ImportColumnValues, or that column is silently
    ''' ignored.
    ''' </summary>
    Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of Import.ApplicationColumn))
        Columns.Add(New Import.ApplicationColumn("Company", Import.Column.ImportColumnType.Text))
        Columns.Add(New Import.ApplicationColumn("First Name", Import.Column.ImportColumnType.Text, True))
        Columns.Add(New Import.ApplicationColumn("Middle Name", Import.Column.ImportColumnType.Text))
        Columns.Add(New Import.ApplicationColumn("Last Name", Import.Column.ImportColumnType.Text, True))
        Columns.Add(New Import.ApplicationColumn("Initials", Import.Column.ImportColumnType.Text, True))
        Columns.Add(New Import.ApplicationColumn("Title", Import.Column.ImportColumnType.Text))
        Columns.Add(New Import.ApplicationColumn("Job Title", Import.Column.ImportColumnType.Text))
        Columns.Add(New Import.ApplicationColumn("Address1", Import.Column.ImportColumnType.Memo))
        Columns.Add(New Import.ApplicationColumn("Address2", Import.Column.ImportColumnType.Memo))
        Columns.Add(New Import.ApplicationColumn("Address3", Import.Column.ImportColumnType.Memo))
        Columns.Add(New Import.ApplicationColumn("Address4", Import.Column.ImportColumnType.Memo))
        Columns.Add(New Import.ApplicationColumn("Address5", Import.Column.ImportColumnType.Memo))
        Columns.Add(New Import.ApplicationColumn("Post Code", Import.Column.ImportColumnType.Text))
        Columns.Add(New Import.ApplicationColumn("Telephone", Import.Column.ImportColumnType.Memo))
        Columns.Add(New Import.ApplicationColumn("E-Mail", Import.Column.ImportColumnType.Memo))
        Columns.Add(New Import.ApplicationColumn("FAX", Import.Column.ImportColumnType.Memo))
        Columns.Add(New Import.ApplicationColumn("Comments", Import.Column.ImportColumnType.Memo))
    End Sub

    ''' <summary>
    ''' FieldIndex follows the column order built by CreateReportDatabaseColumns, and RowIndex is a
    ''' position in this list. Text fields go through ToDbValueOrNull, while the two Guids are
    ''' returned as braced strings.
    ''' </summary>
    Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
        Select Case FieldIndex
            Case 0
                Return "{" & Item(RowIndex).ID.ToString & "}"
            Case 1
                Return "{" & Item(RowIndex).CompanyID.ToString & "}"
            Case 2
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).FirstName)
            Case 3
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).MiddleName)
            Case 4
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Lastname)
            Case 5
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Initials)
            Case 6
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Title)
            Case 7
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).JobTitle)
            Case 8
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Address1)
            Case 9
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Address2)
            Case 10
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Address3)
            Case 11
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Address4)
            Case 12
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Address5)
            Case 13
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).PostCode)
            Case 14
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Telephone)
            Case 15
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).EMail)
            Case 16
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).FAX)
            Case 17
                Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Comments)
            Case Else
                ' Fields past the fixed columns are custom fields, counted from 1. With the 18
                ' fixed columns, FieldIndex 18 gives 18 - 18 + 1 = 1. This depends on
                ' ReportColumns having been filled by CreateReportDatabaseColumns first.
                Return Item(RowIndex).GetCustomFieldValue(FieldIndex - ReportColumns.Count + 1, SetupCustomFields.GetCustomFields, HazopData, IncludeInvisibleFields)
        End Select
    End Function

    ''' <summary>
    ''' Returns True when the row applied without remarks. StatusText is cleared first and then
    ''' holds any explanation. An ApplicationException, such as a duplicate rejected by OnInsert,
    ''' becomes the status text with False. Other exception types are not caught here.
    ''' </summary>
    Public Overrides Function ImportRowValue(ByVal Mode As Import.ImportControl.ImportMode, ByVal RowValue As Import.RowValue, ByRef StatusText As String) As Boolean
        Try
            StatusText = ""
            If Mode = Import.ImportControl.ImportMode.Append Then
                Return AddImport(RowValue.Values, StatusText)
            ElseIf Mode = Import.ImportControl.ImportMode.Replace Then
                ' The row is first read into a scratch Person only to get the names to search
                ' with. That read also creates any missing company, which is why GetCompanyID,
                ' called after it, can find the company.
                Dim NewValue As New Person
                Dim OkSofar As Boolean = ImportColumnValues(NewValue, RowValue.Values, StatusText)
                Dim Existing As Person = FindByName(GetCompanyID(RowValue), NewValue.Title, NewValue.FirstName, NewValue.MiddleName, NewValue.Lastname)
                ' VB's And does not short-circuit, so the existing person is always updated even
                ' when the first read already returned False. Only the columns in the row are
                ' written, so other fields keep their values.
                If Not Existing Is Nothing Then Return OkSofar And ImportColumnValues(Existing, RowValue.Values, StatusText)
                StatusText &= " " & Translation.TranslateText("Cannot replace") & " " & NewValue.Label & ". " & Translation.TranslateText("The person cannot be found.")
                Return False
            ElseIf Mode = Import.ImportControl.ImportMode.ReplaceAndAppend Then
                Dim NewValue As New Person
                Dim OkSofar As Boolean = ImportColumnValues(NewValue, RowValue.Values, StatusText)
                Dim Existing As Person = FindByName(GetCompanyID(RowValue), NewValue.Title, NewValue.FirstName, NewValue.MiddleName, NewValue.Lastname)
                If Not Existing Is Nothing Then Return OkSofar And ImportColumnValues(Existing, RowValue.Values, StatusText)
                ' No match means the row is added as a new person. AddImport reads the values
                ' again, and by then a company created by the first read already exists.
                Return OkSofar And AddImport(RowValue.Values, StatusText)
            Else
                ' Any other mode changes nothing and reports success.
                Return True
            End If
        Catch ex As ApplicationException
            StatusText = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies each known column onto data, matching column names without regard to case. Columns
    ''' absent from the row leave their property untouched, while a Nothing value resets it from
    ''' Defaults, a freshly built Person. Unknown column names are skipped. Returns False only when
    ''' a company had to be created.
    ''' </summary>
    Protected Overrides Function ImportColumnValues(ByVal data As ObjectBaseCustom, ByVal ColumnValues As List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
        Dim Defaults As New Person
        Dim Value As Person = DirectCast(data, Person)
        Dim OkSofar As Boolean = True

        For Each ColumnValue As Import.ColumnValue In ColumnValues
            Select Case ColumnValue.ColumnName.ToLower
                Case "company"
                    Dim CompanyName As String = ""
                    If Not ColumnValue.Value Is Nothing Then CompanyName = ColumnValue.Value.ToString.Trim
                    ' The company name is trimmed before the lookup. A Nothing value is treated as
                    ' a blank name.
                    Dim Company As Company = DirectCast(ParentHazop.Companies.FindByName(CompanyName), Company)
                    If Not Company Is Nothing Then
                        Value.CompanyID = Company.ID
                    Else
                        If CompanyName <> "" Then
                            ' StatusText is replaced, not appended to, so earlier text for this
                            ' row is lost. The row's result becomes False even though the import
                            ' goes on.
                            StatusText = Translation.TranslateText("Company does not exist. Creating a new company for this person with the name") & " " & CompanyName & "."
                            Company = CreateCompanyFromName(CompanyName)
                            Value.CompanyID = Company.ID
                            OkSofar = False
                        Else
                            ' A blank company name leaves the person with no company, and
                            ' AddImport then rejects it.
                            Value.CompanyID = Guid.Empty
                        End If
                    End If
                Case "first name"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.FirstName = ColumnValue.Value.ToString
                    Else
                        Value.FirstName = Defaults.FirstName
                    End If
                Case "middle name"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.MiddleName = ColumnValue.Value.ToString
                    Else
                        Value.MiddleName = Defaults.MiddleName
                    End If
                Case "last name"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.Lastname = ColumnValue.Value.ToString
                    Else
                        Value.Lastname = Defaults.Lastname
                    End If
                Case "initials"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.Initials = ColumnValue.Value.ToString
                    Else
                        Value.Initials = Defaults.FirstName
                    End If
                Case "title"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.Title = ColumnValue.Value.ToString
                    Else
                        Value.Title = Defaults.FirstName
                    End If
                Case "job title"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.JobTitle = ColumnValue.Value.ToString
                    Else
                        Value.JobTitle = Defaults.JobTitle
                    End If
                Case "address1"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.Address1 = ColumnValue.Value.ToString
                    Else
                        Value.Address1 = Defaults.Address1
                    End If
                Case "address2"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.Address2 = ColumnValue.Value.ToString
                    Else
                        Value.Address2 = Defaults.Address2
                    End If
                Case "address3"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.Address3 = ColumnValue.Value.ToString
                    Else
                        Value.Address3 = Defaults.Address3
                    End If
                Case "address4"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.Address4 = ColumnValue.Value.ToString
                    Else
                        Value.Address4 = Defaults.Address4
                    End If
                Case "address5"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.Address5 = ColumnValue.Value.ToString
                    Else
                        Value.Address5 = Defaults.Address5
                    End If
                Case "comments"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.Comments = ColumnValue.Value.ToString
                    Else
                        Value.Comments = Defaults.Comments
                    End If
                Case "fax"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.FAX = ColumnValue.Value.ToString
                    Else
                        Value.FAX = Defaults.FAX
                    End If
                Case "post code"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.PostCode = ColumnValue.Value.ToString
                    Else
                        Value.PostCode = Defaults.PostCode
                    End If
                Case "telephone"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.Telephone = ColumnValue.Value.ToString
                    Else
                        Value.Telephone = Defaults.Telephone
                    End If
                Case "e-mail"
                    If Not ColumnValue.Value Is Nothing Then
                        Value.EMail = ColumnValue.Value.ToString
                    Else
                        Value.EMail = Defaults.EMail
                    End If
            End Select
        Next
        Return OkSofar
    End Function

    ''' <summary>
    ''' Adds the row as a new person unless both names are blank or it has no company. A rejected
    ''' row still keeps any company created while its values were read. Add can throw
    ''' ApplicationException for a duplicate, which ImportRowValue turns into status text.
    ''' </summary>
    Protected Overrides Function AddImport(ByVal ColumnValues As List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
        Dim NewValue As New Person
        Dim OkSofar As Boolean = ImportColumnValues(NewValue, ColumnValues, StatusText)
        If String.IsNullOrWhiteSpace(NewValue.Lastname.Trim) And String.IsNullOrWhiteSpace(NewValue.FirstName) Then
            StatusText = Translation.TranslateText("Cannot import a person with a blank first name and last name.")
            Return False
        End If
        If NewValue.CompanyID = Guid.Empty Then
            StatusText = Translation.TranslateText("Cannot import a person with a blank company.")
            Return False
        End If
        Add(NewValue)
        ' Returns the read result, so a row that created a new company is added but still reports
        ' False.
        Return OkSofar
    End Function

    ''' <summary>
    ''' The new company gets only a name and goes straight into the parent hazop's companies, so
    ''' later rows naming it find it there.
    ''' </summary>
    Private Function CreateCompanyFromName(ByVal CompanyName As String) As Company
        Dim NewValue As New Company()
        NewValue.Name = CompanyName
        ParentHazop.Companies.Add(NewValue)
        Return NewValue
    End Function

    ''' <summary>
    ''' Looks up the row's "company" value as the stored company name. Returns Guid.Empty when the
    ''' column is missing, its value is Nothing or no company has that name. In that case FindByName
    ''' can only match people with Guid.Empty as company.
    ''' </summary>
    Private Function GetCompanyID(ByVal rowValue As Import.RowValue) As Guid
        Dim CompanyID As Guid = Guid.Empty
        Dim CompanyColumn As Import.ColumnValue = rowValue.FindColumn("company")
        If Not CompanyColumn Is Nothing AndAlso Not CompanyColumn.Value Is Nothing Then
            Dim Company As Company = DirectCast(ParentHazop.Companies.FindByName(CStr(CompanyColumn.Value)), Company)
            If Not Company Is Nothing Then CompanyID = Company.ID
        End If
        Return CompanyID
    End Function

    ''' <summary>
    ''' Moves the person in front of the nearest earlier person of the same company, skipping people
    ''' of other companies. Example: [A1, B1, A2] moving A2 removes it to get [A1, B1], finds A1 at
    ''' 0 and gives [A2, A1, B1], returning 0. With no earlier match it goes to index 0 of the whole
    ''' list. The return value is its position among its company's people.
    ''' </summary>
    Public Overrides Function MoveUp(ByVal Item As ObjectBase) As Integer
        Dim Person As Person = DirectCast(Item, Person)
        ' InnerList is used rather than List so the OnRemove and OnInsert checks do not run. A
        ' person still in use would otherwise throw on the temporary removal.
        Dim SourceIndex As Integer = InnerList.IndexOf(Person) : InnerList.Remove(Item)
        Dim TargetIndex As Integer = 0
        For i As Integer = SourceIndex - 1 To 0 Step -1
            If Person.CompanyID = Me(i).CompanyID Then TargetIndex = i : Exit For
        Next
        InnerList.Insert(TargetIndex, Item)
        Return GetSubset(Person.CompanyID).IndexOf(Person)
    End Function
    ''' <summary>
    ''' Moves the person after the next person of the same company. After the removal, index
    ''' SourceIndex holds the entry that followed it. Example: [A1, B1, A2] moving A1 gives [B1,
    ''' A2], Count 2; A2 is found at 1, so the target is 2, giving [B1, A2, A1] and returning 1.
    ''' With no later match it goes to the end.
    ''' </summary>
    Public Overrides Function MoveDown(ByVal Item As ObjectBase) As Integer
        Dim Person As Person = DirectCast(Item, Person)
        Dim SourceIndex As Integer = InnerList.IndexOf(Person) : InnerList.Remove(Item)
        Dim TargetIndex As Integer = Count
        ' Count is read once, after the removal, when the loop starts.
        For i As Integer = SourceIndex To Count - 1
            If Person.CompanyID = Me(i).CompanyID Then TargetIndex = i + 1 : Exit For
        Next
        InnerList.Insert(TargetIndex, Item)
        Return GetSubset(Person.CompanyID).IndexOf(Person)
    End Function
End Class
End Namespace
