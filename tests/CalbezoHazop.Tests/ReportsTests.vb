Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting

''' <summary>
''' Each test builds a small study in memory, writes it to a report database file and checks the
''' result through the reporting library's own data source, exporter or dataset reader. Every test
''' that creates a database deletes it as its last step, so a failed assertion leaves the file
''' behind.
''' </summary>
Public Class ReportsTests

    ' A study with one company, one person (with a visible custom field) and one session.
    Private Shared Function BuildStudy() As Data.Hazop
        Dim h As New Data.Hazop
        ' PostRead is called on the fresh study before any Setup member is read. WriteLibrary in
        ' the screen tests prepares its new study the same way.
        h.PostRead(Nothing)
        ' Making custom field 1 visible under the label "Badge" is what gives the Persons table a
        ' "Badge" column, as the database tests read back.
        h.Setup.SetupCustomPerson.CustomField1.Visible = True
        h.Setup.SetupCustomPerson.CustomField1.Label = "Badge"
        Dim company As New Company("ACME", h.Setup.SetupCustomCompany) : h.Companies.Add(company)
        ' The person is tied to the company through company.ID. The CompanyID column later reads
        ' back as that GUID in braces, for example "{" & ID & "}".
        Dim person As New Person(company.ID, "Mr", "John", "", "Smith", h.Setup.SetupCustomPerson) : h.Persons.Add(person)
        person.CustomField1 = "B-17"
        h.Sessions.Add(New Session("S1", New DateTime(2024, 1, 2), h.Setup.SetupCustomSession))
        Return h
    End Function

    ' The report database of the study, with its custom columns, filled.
    Private Shared Function BuildDatabase(ByVal h As Data.Hazop) As Reports.Database
        Dim db As New Reports.Database
        ' The tables are created first, then the custom columns are added to them, then the rows
        ' are written. Populate is handed a fresh Translation each time.
        db.Create(h)
        db.CreateCustomColumns(h)
        db.Populate(New Translation, h, "")
        Return db
    End Function

    ''' <summary>
    ''' Opens a connection and a reader on the database file, runs the query and collects one column
    ''' from every row as text. Convert.ToString turns a DBNull cell into an empty string. A column
    ''' the query does not return makes the indexer throw IndexOutOfRangeException, which
    ''' CustomColumnsFollowTheCustomFieldLabels relies on.
    ''' </summary>
    Private Shared Function ReadColumn(ByVal file As String, ByVal sql As String, ByVal column As String) As List(Of String)
        Dim values As New List(Of String)
        Dim source As New Calbezo.Reporting.DataSource.Source With {.Database = file}
        Using con As New Calbezo.Reporting.DataSource.Connection(source, True), reader As New Calbezo.Reporting.DataSource.DataReader(con, source, sql)
            Do While reader.DataReader.Read()
                values.Add(Convert.ToString(reader.DataReader(column)))
            Loop
        End Using
        Return values
    End Function

    ' The predefined reports shipped with the program, in the repository's data folder.
    Private Shared Function PredefinedFolder(ByVal folder As String) As String
        Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Walks up from the test binaries' folder until an ancestor holds data\My Documents. If no
        ' ancestor does, dir becomes Nothing past the root and the loop throws.
        Do Until Directory.Exists(Path.Combine(dir.FullName, "data", "My Documents"))
            dir = dir.Parent
        Loop
        Return Path.Combine(dir.FullName, "data", "My Documents", "Reports", "ISO", "Predefined", folder)
    End Function

    ''' <summary>
    ''' Points the designer or exporter at the database file and registers a "Personnel" standard
    ''' query joining Companies to Persons. It answers each WriteDatabase request by repopulating
    ''' only the table named in the event. The same instance is returned so callers can cast it back
    ''' to ControlExport.
    ''' </summary>
    Private Shared Function Designer(ByVal db As Reports.Database, ByVal h As Data.Hazop, ByVal control As ControlReportDesigner) As ControlReportDesigner
        control.DataSource.Database = db.Filename
        control.DataSource.StandardQueries.Add(New StandardQuery("Personnel", "Companies and personnel", "SELECT * FROM Companies LEFT JOIN Persons ON Companies.ID = Persons.CompanyID", "Company.Name", "", ""))
        AddHandler control.WriteDatabase, Sub(s, e) db.Populate(New Translation, h, e.TableName)
        Return control
    End Function

    <Fact>
    Public Sub ReportDatabaseIsWrittenAndReadBack()
        Dim h = BuildStudy()
        Dim db = BuildDatabase(h)
        Assert.Equal({"John"}, ReadColumn(db.Filename, "SELECT * FROM Persons", "First Name"))
        Assert.Equal({"B-17"}, ReadColumn(db.Filename, "SELECT * FROM Persons", "Badge"))
        ' The bracketed table name [Persons] is read as well, and the GUID column comes back in
        ' braced text form.
        Assert.Equal({"{" & h.Companies(0).ID.ToString & "}"}, ReadColumn(db.Filename, "SELECT * FROM [Persons]", "CompanyID"))
        ' Populating again empties the table first.
        db.Populate(New Translation, h, "persons")
        ' Assert.Single would fail if the second Populate had added the person alongside the first
        ' copy.
        Assert.Single(ReadColumn(db.Filename, "SELECT * FROM Persons", "ID"))
        db.Delete()
    End Sub

    <Fact>
    Public Sub CustomColumnsFollowTheCustomFieldLabels()
        Dim h = BuildStudy()
        Dim db = BuildDatabase(h)
        ' After the label changes, CreateCustomColumns and a repopulation of Persons must rename
        ' the column. The data then appears under "Pass", and "Badge" no longer exists.
        h.Setup.SetupCustomPerson.CustomField1.Label = "Pass"
        db.CreateCustomColumns(h)
        db.Populate(New Translation, h, "Persons")
        Assert.Equal({"B-17"}, ReadColumn(db.Filename, "SELECT * FROM Persons", "Pass"))
        Assert.Throws(Of IndexOutOfRangeException)(Sub() ReadColumn(db.Filename, "SELECT * FROM Persons", "Badge"))
        db.Delete()
    End Sub

    <Fact>
    Public Sub JetQueriesRunOnTheReportDatabase()
        Dim h = BuildStudy()
        Dim db = BuildDatabase(h)
        ' Jet-style SQL with + string concatenation, Cstr and correlated subqueries. For the one
        ' person the Person column is "Mr" + " " + "John" + " " + "Smith" + " " + "ACME", which
        ' gives "Mr John Smith ACME". The S column is Cstr(1) + ". " + "S1", which gives "1. S1".
        Dim sql = "SELECT *, (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID WHERE [Persons].[ID] = P.[ID]) AS [Person], (Select (Cstr(1)+'. ' + Name) From Sessions) AS [S] FROM (Persons AS P INNER JOIN Companies ON P.CompanyID = Companies.ID)"
        Assert.Equal({"Mr John Smith ACME"}, ReadColumn(db.Filename, sql, "Person"))
        Assert.Equal({"1. S1"}, ReadColumn(db.Filename, sql, "S"))
        db.Delete()
    End Sub

    <Fact>
    Public Sub PredefinedReportExportsTheProjectRows()
        Dim h = BuildStudy()
        Dim db = BuildDatabase(h)
        Dim export = CType(Designer(db, h, New ControlExport(New ReportDesignerDefinition With {.ReportExtension = "haz-repx"})), ControlExport)
        Dim definition As New ReportDefinition With {.OriginalPath = PredefinedFolder("Personnel"), .OriginalName = "Personnel.haz-repx", .Dynamic = True}
        ' The PDF bytes are decoded as code page 1252 so that every byte maps to one character.
        ' PDF text strings sit in parentheses, hence "(Smith)" and "(ACME)".
        Dim pdf = Encoding.GetEncoding(1252).GetString(export.Export(Nothing, definition, Calbezo.Reporting.Reports.Export.ExportControl.ExportType.eExportTypePDF))
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("(Smith)", pdf)
        Assert.Contains("(ACME)", pdf)
        Dim rtf = Encoding.ASCII.GetString(export.Export(Nothing, definition, Calbezo.Reporting.Reports.Export.ExportControl.ExportType.eExportTypeRTF))
        ' RTF ends each table cell with \cell, so "Smith\cell" shows the surname was placed in a
        ' table cell.
        Assert.Contains("Smith\cell", rtf)
        ' An OOXML document is a zip package, and a zip file starts with "PK", whose first byte is
        ' &H50.
        Assert.Equal(&H50, export.Export(Nothing, definition, Calbezo.Reporting.Reports.Export.ExportControl.ExportType.eExportTypeOOXML)(0))
        db.Delete()
    End Sub

    <Fact>
    Public Sub DynamicReportColumnsComeFromTheGenerator()
        Dim h = BuildStudy()
        Dim db = BuildDatabase(h)
        Dim export = CType(Designer(db, h, New ControlExport(New ReportDesignerDefinition With {.ReportExtension = "haz-repx"})), ControlExport)
        ' With the handler attached, the dynamic report asks ColumnFactory to add the person
        ' columns, including the visible custom field, to the design before it is used.
        AddHandler export.DynamicReport, Sub(s, e) ColumnFactory.BuildReport(New PersonColumnsProvider(), e.Path, e.ReportDesigner, h)
        Dim definition As New ReportDefinition With {.OriginalPath = PredefinedFolder("Personnel"), .OriginalName = "Personnel.haz-repx", .Dynamic = True}
        Dim design = export.OpenDesign(definition)
        Dim badge = design.ColumnHeadings.FindByColumnName("persons.Badge")
        Assert.Equal("Badge", badge.Text)
        ' The opened design has exactly one heading more than the file on disk, namely the
        ' generated Badge column.
        Assert.Equal(Calbezo.Reporting.Reports.Design.Load(definition.FileName("haz-repx"), Nothing).ColumnHeadings.Count + 1, design.ColumnHeadings.Count)
        Dim output = ReportOutput.Run(design, export.DataSource)
        ' The report is run against the exporter's data source. The Badge heading's index selects
        ' the cell in the first row.
        Assert.Equal("B-17", output.Rows(0)(output.Headings.IndexOf("Badge")))
        db.Delete()
    End Sub

    <Fact>
    Public Sub DataSetReadFlattensEveryReportTable()
        Dim h = BuildStudy()
        Dim projectFile = Path.GetTempFileName()
        ' The study is serialised with XmlSerializer into a temporary file, in the form a saved
        ' project takes, for the dataset reader to parse.
        Using writer As New XmlTextWriter(projectFile, Encoding.UTF8)
            Call New XmlSerializer(GetType(Data.Hazop)).Serialize(writer, h)
        End Using
        Dim data As New Dll.DataSet
        data.Read(projectFile)
        ' The reader yields one table for each entry in the report table list, no more and no
        ' fewer.
        Assert.Equal(Reports.TableList.GetTableList(New Translation).Count, data.Tables.Count)
        Dim persons = data.Tables.Single(Function(t) t.Id = "Persons")
        Dim lastName = persons.Columns.FindIndex(Function(c) c.Id = "Last Name")
        Assert.Equal("Smith", persons.Rows.Single().Values(lastName).Value)
        Assert.Contains(persons.Columns, Function(c) c.Id = "Badge")
        File.Delete(projectFile)
    End Sub

    <Fact>
    Public Sub JetSqlIsTranslatedForSQLite()
        ' Jet's "DELETE *" loses the asterisk.
        Assert.Equal("DELETE FROM [Study Records]", ADODB.JetSql.Translate("DELETE * FROM [Study Records]"))
        ' A + next to a string literal becomes ||. The + inside the bracketed name [b+c] and the
        ' numeric x + 1 stay as they are.
        Assert.Equal("SELECT a || ' ' || [b+c], x + 1 FROM t", ADODB.JetSql.Translate("SELECT a + ' ' + [b+c], x + 1 FROM t"))
    End Sub

    <Fact>
    Public Sub ReportNamesAreCheckedCharacterByCharacter()
        ' Letters, digits, spaces and hyphens pass. A full stop, a leading space or a name of
        ' spaces alone fails.
        Assert.True(Reports.Database.IsValidName("Node A-1"))
        Assert.False(Reports.Database.IsValidName("Node.1"))
        Assert.False(Reports.Database.IsValidName(" Node"))
        Assert.False(Reports.Database.IsValidName("  "))
    End Sub

End Class
