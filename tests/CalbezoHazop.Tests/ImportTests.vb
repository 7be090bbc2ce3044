Imports System.IO
Imports System.IO.Compression
Imports Calbezo.Hazop
Imports Calbezo.Hazop.Import
Imports Mono.Data.Sqlite

''' <summary>
''' Tests the import feature end to end against source files written by the tests themselves: CSV
''' text, a hand-built xlsx package, and SQLite files named .mdb, .accdb or .haz. RunImport sets up
''' an ImportControl with a one-table identity mapping and runs ControlImportValues directly.
''' RunWizard clicks through FormImport's steps and reads the same status box at the end. NewHazop
''' gives each test a fresh study, and Names renders its companies for comparison. Other facts cover
''' schema type detection, the key-column check in the columns step, conversion of version 2
''' projects and choosing kinds of data from a template.
''' </summary>
Public Class ImportTests

    Private Shared Function NewHazop() As Data.Hazop
        ' Create with no main form, in project mode, gives the blank study each import starts
        ' from.
        Return New Project().Create(Nothing, Project.OperationModeOptions.Project)
    End Function

    Private Shared Function TempFile(ByVal Extension As String) As String
        ' A new GUID in the name keeps each file distinct; the extension is appended as given, so
        ' callers include the dot.
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & Extension)
    End Function

    ''' <summary>
    ''' Reads the schema, maps every source column of Table onto the like-named column of
    ''' Companies (or another application table), as the wizard's tables and columns steps do,
    ''' and imports through ControlImportValues. Returns the status text.
    ''' </summary>
    Private Shared Function RunImport(ByVal Hazop As Data.Hazop, ByVal Source As SourceData, ByVal Table As String, ByVal Mode As ImportControl.ImportMode, Optional ByVal Application As String = "Companies") As String
        Dim Control As New ImportControl(Hazop)
        Control.SourceData = Source
        Control.Mode = Mode
        ' GetSchema is required to succeed before the schema's tables and columns are read below.
        Assert.True(Source.GetSchema())
        Dim Map As New TableMap With {.SourceName = Table, .ApplicationName = Application}
        ' Each source column maps to the application column of the same name, so the source
        ' headers must be spelt as application columns, such as Name, Address1 and Post Code.
        For Each Column In Source.FindTable(Table).Columns
            Map.ColumnMaps.Add(New ColumnMap With {.SourceName = Column.Name, .ApplicationName = Column.Name})
        Next
        Control.Mappings.TableMaps.Add(Map)
        ' LoadData hands the study and the control to the values step before Import runs; the
        ' status text is read while the control still exists.
        Using Values As New ControlImportValues
            Values.LoadData(Hazop, Control)
            Values.Import()
            Return Values.txtStatus.Text
        End Using
    End Function

    Private Shared Function Names(ByVal Hazop As Data.Hazop) As String
        ' The companies come in collection order as Name/Address1 pairs joined by commas, for
        ' example Acme/1 Road,Beta/7.
        Return String.Join(",", Hazop.Companies.Cast(Of Data.Company).Select(Function(c) c.Name & "/" & c.Address1))
    End Function

    Private Shared Function CsvSource(ByVal Text As String) As TextSourceData
        Dim File As String = TempFile(".csv")
        IO.File.WriteAllText(File, Text)
        ' The table name of a text source is the file name, which is why callers pass
        ' Path.GetFileName(Source.Filename) as the table.
        Return New TextSourceData With {.Filename = File, .Delimiter = SourceData.DelimiterType.CSV}
    End Function

    <Fact>
    Public Sub TextImportReplaceAndAppendAddsRowsAndReportsBadRow()
        Dim Hazop = NewHazop()
        ' The second data line has an empty Name, so only Acme is added, and the status cites row
        ' number 2 and reports errors.
        Dim Source = CsvSource("Name,Address1,Post Code" & vbLf & "Acme,1 Road,AB1 2CD" & vbLf & ",Nowhere," & vbLf)
        Dim Status = RunImport(Hazop, Source, Path.GetFileName(Source.Filename), ImportControl.ImportMode.ReplaceAndAppend)
        Assert.Equal("Acme/1 Road", Names(Hazop))
        Assert.Equal("AB1 2CD", CType(Hazop.Companies(0), Data.Company).PostCode)
        Assert.Contains("Row number 2:", Status)
        Assert.Contains("Import completed with errors.", Status)
        ' A task's status is read by the name that export writes.
        Hazop.Actions.Add(New Data.Action("Fit alarm"))
        Source = CsvSource("Action,Name,Status" & vbLf & "Fit alarm,Order parts,Completed" & vbLf)
        ' Tasks find their action by its name in the Action column, and the text Completed must
        ' become StatusMode.Completed.
        RunImport(Hazop, Source, Path.GetFileName(Source.Filename), ImportControl.ImportMode.ReplaceAndAppend, "Tasks")
        Assert.Equal(Data.Action.StatusMode.Completed, CType(Hazop.Tasks(0), Data.Task).Status)
    End Sub

    <Fact>
    Public Sub TextImportReplaceUpdatesOnlyExistingAndAppendAddsNewNames()
        Dim Hazop = NewHazop()
        Hazop.Companies.Add(New Data.Company("Acme", Hazop.Setup.SetupCustomCompany))
        Dim Source = CsvSource("Name;Address1" & vbLf & "Acme;2 Lane" & vbLf & "Beta;3 Hill" & vbLf)
        ' Setting Other with a DelimiterChar lets the same CSV helper produce a
        ' semicolon-separated file.
        Source.Delimiter = SourceData.DelimiterType.Other
        Source.DelimiterChar = ";"c
        ' Replace only updates companies that already exist: Acme's address becomes 2 Lane, and
        ' Beta is rejected as row 2.
        Dim Status = RunImport(Hazop, Source, Path.GetFileName(Source.Filename), ImportControl.ImportMode.Replace)
        Assert.Equal("Acme/2 Lane", Names(Hazop))
        Assert.Contains("Row number 2: Cannot replace Beta.", Status)
        ' Append on the same file adds Beta; Acme already exists and is named in the status.
        Status = RunImport(Hazop, Source, Path.GetFileName(Source.Filename), ImportControl.ImportMode.Append)
        Assert.Equal("Acme/2 Lane,Beta/3 Hill", Names(Hazop))
        Assert.Contains("Acme", Status)
    End Sub

    ''' <summary>Writes a one-sheet .xlsx with inline strings and numbers.</summary>
    Private Shared Sub WriteXlsx(ByVal File As String, ByVal Sheet As String, ByVal Rows As String()())
        ' Five parts are written: the content types, the root relationship to the workbook, the
        ' workbook naming the sheet, its relationship to sheet1.xml, and the sheet itself.
        Using Zip = ZipFile.Open(File, ZipArchiveMode.Create)
            Dim Put = Sub(Name As String, Text As String)
                          Using Writer As New StreamWriter(Zip.CreateEntry(Name).Open())
                              Writer.Write(Text)
                          End Using
                      End Sub
            ' This is the shared prefix of the officeDocument and worksheet relationship types.
            Const Rel As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
            Put("[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>")
            Put("_rels/.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""r1"" Type=""" & Rel & "/officeDocument"" Target=""xl/workbook.xml""/></Relationships>")
            Put("xl/workbook.xml", "<workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""" & Rel & """><sheets><sheet name=""" & Sheet & """ sheetId=""1"" r:id=""r1""/></sheets></workbook>")
            Put("xl/_rels/workbook.xml.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""r1"" Type=""" & Rel & "/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>")
            Dim Xml As New Text.StringBuilder("<worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>")
            For R = 0 To Rows.Length - 1
                Xml.Append("<row r=""" & (R + 1) & """>")
                For C = 0 To Rows(R).Length - 1
                    ' Column letters come from 65 + C, which is A for the first column, so only 26
                    ' columns can be written; row numbers start at 1.
                    Dim Ref = ChrW(65 + C) & (R + 1)
                    ' An empty value writes no cell at all, leaving a gap in the row as a sheet
                    ' does for a blank cell.
                    If Rows(R)(C) = "" Then Continue For
                    ' Numeric text is written as a plain value and anything else as an inline
                    ' string; the Excel test expects the number 7 to arrive as the address 7.
                    If IsNumeric(Rows(R)(C)) Then
                        Xml.Append("<c r=""" & Ref & """><v>" & Rows(R)(C) & "</v></c>")
                    Else
                        Xml.Append("<c r=""" & Ref & """ t=""inlineStr""><is><t>" & Rows(R)(C) & "</t></is></c>")
                    End If
                Next
                Xml.Append("</row>")
            Next
            Put("xl/worksheets/sheet1.xml", Xml.Append("</sheetData></worksheet>").ToString())
        End Using
    End Sub

    <Fact>
    Public Sub ExcelImportReadsWorksheetRows()
        Dim File = TempFile(".xlsx")
        WriteXlsx(File, "Firms", {New String() {"Name", "Address1"}, New String() {"Acme", "1 Road"}, New String() {"Beta", "7"}})
        Dim Hazop = NewHazop()
        ' For an Excel source, the sheet name is the table name.
        Dim Status = RunImport(Hazop, New ExcelSourceData With {.Filename = File}, "Firms", ImportControl.ImportMode.ReplaceAndAppend)
        Assert.Equal("Acme/1 Road,Beta/7", Names(Hazop))
        Assert.Contains("Import completed with no errors.", Status)
        File = TempFile(".xlsx")
        WriteXlsx(File, "Firms", {New String() {"Acme", "1 Road"}})
        ' With FirstRowAsColumnNames off, the only row is data rather than a header, so the count
        ' is 1.
        Dim Headless As New ExcelSourceData With {.Filename = File, .FirstRowAsColumnNames = False}
        Assert.True(Headless.GetSchema())
        ' RecordCount runs on a task with a 30 second wait, so a hang fails the test instead of
        ' stalling the run; Wait returns False on timeout.
        Dim Count = Task.Run(Function() Headless.RecordCount("Firms"))
        Assert.True(Count.Wait(TimeSpan.FromSeconds(30)))
        Assert.Equal(1, Count.Result)
    End Sub

    ''' <summary>An Access file here is a SQLite file holding the tables.</summary>
    Private Shared Function MakeDatabase(ByVal Extension As String, ByVal ParamArray Sql As String()) As String
        Dim File = TempFile(Extension)
        ' SQLite creates the file on Open when it does not exist; the statements then run one at a
        ' time in the given order.
        Using Connection As New SqliteConnection("Data Source=" & File & ";Version=3")
            Connection.Open()
            For Each Statement In Sql
                Using Command As New SqliteCommand(Statement, Connection)
                    Command.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return File
    End Function

    <Fact>
    Public Sub AccessMdbAndAccdbImportReadTable()
        Dim Create = "CREATE TABLE [Firm List] (Name TEXT(255), Address1 MEMO)"
        ' The second row has a NULL Name, which the import reports as an error row while Acme
        ' still goes in.
        Dim Fill = "INSERT INTO [Firm List] VALUES ('Acme', '1 Road'), (NULL, 'x')"
        Dim Mdb As New AccessMdbSourceData With {.Filename = MakeDatabase(".mdb", Create, Fill)}
        Dim Accdb As New AccessAccdbSourceData With {.Filename = MakeDatabase(".accdb", Create, Fill)}
        For Each Source As SourceData In {Mdb, Accdb}
            Dim Hazop = NewHazop()
            Dim Status = RunImport(Hazop, Source, "Firm List", ImportControl.ImportMode.ReplaceAndAppend)
            Assert.Equal("Acme/1 Road", Names(Hazop))
            Assert.Contains("Row number 1:", Status)
            ' A column declared MEMO must be typed Memo in the schema, for both Access source
            ' kinds.
            Assert.Equal(Column.ImportColumnType.Memo, Source.FindTable("Firm List").FindColumn("Address1").Type)
        Next
    End Sub

    ''' <summary>
    ''' Steps through File > Import's wizard: source type and file, the first source table to
    ''' Companies, its two columns to Name and Address1, then Import. Returns the status text.
    ''' </summary>
    Private Shared Function RunWizard(ByVal Hazop As Data.Hazop, ByVal SourceType As SourceData.SourceType, ByVal File As String) As String
        Using Wizard As New FormImport(Hazop)
            ' PerformClick raises Click only for a button that can be selected, so the wizard must
            ' be shown first.
            Wizard.Show()
            ' Each Next replaces the single control in pnlMain with the next step, so the casts
            ' below depend on the order source, tables, columns, values.
            Dim Source = DirectCast(Wizard.pnlMain.Controls(0), ControlImportSource)
            ' The combo's index is set straight from the SourceType value, so the enum order must
            ' match the combo's item order.
            Source.cmbSourceType.SelectedIndex = SourceType
            Source.txtFilename.Text = File
            Wizard.btnNext.PerformClick()
            ' In the tables grid, cell 1 holds the application table chosen for a source table.
            DirectCast(Wizard.pnlMain.Controls(0), ControlImportTables).ctlTables.Rows(0).Cells(1).Value = "Companies"
            Wizard.btnNext.PerformClick()
            Dim Columns = DirectCast(Wizard.pnlMain.Controls(0), ControlImportColumns)
            ' In the columns grid, cell 2 holds the application column; the rows follow the source
            ' columns, Firm then Street.
            Columns.ctlColumns.Rows(0).Cells(2).Value = "Name"
            Columns.ctlColumns.Rows(1).Cells(2).Value = "Address1"
            Wizard.btnNext.PerformClick()
            Wizard.btnImport.PerformClick()
            Return DirectCast(Wizard.pnlMain.Controls(0), ControlImportValues).txtStatus.Text
        End Using
    End Function

    <Fact>
    Public Sub WizardImportsFromEverySourceKind()
        Dim Csv = TempFile(".csv")
        ' The headers Firm and Street match no application column, so the values only get in
        ' through the mapping set in RunWizard.
        IO.File.WriteAllText(Csv, "Firm,Street" & vbLf & "Acme,1 Road" & vbLf)
        Dim Xlsx = TempFile(".xlsx")
        WriteXlsx(Xlsx, "Firms", {New String() {"Firm", "Street"}, New String() {"Acme", "1 Road"}})
        Dim Create = "CREATE TABLE Firms (Firm TEXT(255), Street MEMO)"
        Dim Fill = "INSERT INTO Firms VALUES ('Acme', '1 Road')"
        ' Each Access kind gets its own file, made with the matching extension.
        For Each Pair In {Tuple.Create(SourceData.SourceType.Text, Csv), Tuple.Create(SourceData.SourceType.Excel, Xlsx),
                          Tuple.Create(SourceData.SourceType.AccessMdb, MakeDatabase(".mdb", Create, Fill)), Tuple.Create(SourceData.SourceType.AccessAccdb, MakeDatabase(".accdb", Create, Fill))}
            Dim Hazop = NewHazop()
            Dim Status = RunWizard(Hazop, Pair.Item1, Pair.Item2)
            Assert.Equal("Acme/1 Road", Names(Hazop))
            Assert.Contains("Import completed with no errors.", Status)
        Next
    End Sub

    <Fact>
    Public Sub TextSchemaDetectsColumnTypesFromSample()
        ' Trace: both dates parse, giving DateTime; true and False give Bool; 3 and 4 give Int;
        ' 1.5 makes the column Float even though 2 alone would be Int; x and y stay Text; one
        ' 300-character value makes Long a Memo column.
        Dim Source = CsvSource("When,Flag,Count,Ratio,Note,Long" & vbLf & "2020-01-02,true,3,1.5,x," & New String("a"c, 300) & vbLf & "2021-05-06,False,4,2,y,b" & vbLf)
        Source.GetSchema()
        Dim Types = Source.Tables(0).Columns.Select(Function(c) c.Type).ToArray()
        Assert.Equal({Column.ImportColumnType.DateTime, Column.ImportColumnType.Bool, Column.ImportColumnType.Int, Column.ImportColumnType.Float, Column.ImportColumnType.Text, Column.ImportColumnType.Memo}, Types)
    End Sub

    <Fact>
    Public Sub ColumnsStepNeedsEveryKeyColumnMatched()
        Dim Hazop = NewHazop()
        Dim Control As New ImportControl(Hazop)
        Control.SourceData = CsvSource("Company Name,Address 1" & vbLf & "Acme,1 Road" & vbLf)
        Control.SourceData.GetSchema()
        ' Only the table is mapped here; the column maps are left for the columns step to fill.
        Control.Mappings.TableMaps.Add(New TableMap With {.SourceName = Control.SourceData.Tables(0).Name, .ApplicationName = "Companies"})
        ' The columns control sits on a shown form so its grids are live while the test edits
        ' them.
        Using Host As New System.Windows.Forms.Form, Columns As New ControlImportColumns
            Host.Controls.Add(Columns)
            Host.Show()
            Columns.LoadData(Hazop, Control)
            ' Name is a key column of Companies and no source column is matched to it, so saving
            ' fails and the table row carries the error.
            Assert.False(Columns.SaveData())
            Assert.Contains("No match for application key column Name.", Columns.ctlTables.Rows(0).ErrorText)
            Columns.ctlColumns.Rows(0).Cells(2).Value = "Name"
            Assert.True(Columns.SaveData())
        End Using
        ' Saving writes the grid choice into the mapping held by the control.
        Assert.Equal("Name", Control.Mappings.TableMaps(0).FindSourceColumnMap("Company Name").ApplicationName)
    End Sub

    ''' <summary>A version 2 project with one study record and one action with its task.</summary>
    Private Shared ReadOnly Version2Project As String() = {
            "CREATE TABLE Summary ([Hazop Description] TEXT, [Equipment Location] TEXT, Company TEXT, HazopManagerID INTEGER)",
            "INSERT INTO Summary VALUES ('Pump study', 'Plant 1', 'Acme', 1)",
            "CREATE TABLE Personnel (ID INTEGER, Company TEXT, Address1 TEXT, Address2 TEXT, Address3 TEXT, Address4 TEXT, Address5 TEXT, Address6 TEXT, Comments TEXT, [e-mail] TEXT, title TEXT, fax TEXT, [first name] TEXT, [middle initial(s)] TEXT, surname TEXT, [job title] TEXT, phone TEXT, mobile TEXT, department TEXT, qualifications TEXT)",
            "INSERT INTO Personnel (ID, Company, [first name], surname) VALUES (1, 'Acme', 'Ann', 'Lee')",
            "CREATE TABLE Sessions (ID INTEGER, Name TEXT, Date DATETIME, Description TEXT, ChairmanID INTEGER, SecretaryID INTEGER, Location TEXT)",
            "INSERT INTO Sessions VALUES (5, 'S1', '2001-02-03 00:00:00', 'First', 1, -1, 'Acme')",
            "CREATE TABLE [Session Participants] (SessionID INTEGER, PersonnelID INTEGER)",
            "INSERT INTO [Session Participants] VALUES (5, 1)",
            "CREATE TABLE Items (ID INTEGER, Name TEXT, [Design Intent] TEXT, Description TEXT, [Drawing No] TEXT, [P&ID Reference] TEXT, [Revision Date] DATETIME, [Revision No] INTEGER)",
            "INSERT INTO Items VALUES (7, 'Pump', 'Move water', 'P-1', 'D-100', 'PID', '2000-01-01 00:00:00', 2)",
            "CREATE TABLE Parameters (ID INTEGER, Name TEXT)",
            "INSERT INTO Parameters VALUES (8, 'Flow')",
            "CREATE TABLE [Item Parameters] (ItemID INTEGER, ParameterID INTEGER)",
            "INSERT INTO [Item Parameters] VALUES (7, 8)",
            "CREATE TABLE [Guide Words] (ID INTEGER, Name TEXT)",
            "INSERT INTO [Guide Words] VALUES (9, 'More')",
            "CREATE TABLE [Parameter Guide Words] (ParameterID INTEGER, GuideWordID INTEGER)",
            "INSERT INTO [Parameter Guide Words] VALUES (8, 9)",
            "CREATE TABLE [Study Headings] (ID INTEGER, Name TEXT, Type SMALLINT)",
            "INSERT INTO [Study Headings] VALUES (1, 'Cause', 0), (2, 'Consequence', 0)",
            "CREATE TABLE [Action Headings] (Name TEXT, Type SMALLINT)",
            "INSERT INTO [Action Headings] VALUES ('Comments', 0)",
            "CREATE TABLE [Risk Ranking Dependent Headings] (ID INTEGER, StudyHeadingID INTEGER)",
            "CREATE TABLE [Risk Ranking Association] (ID INTEGER, DependentHeadingID INTEGER, IndependentHeadingID INTEGER)",
            "CREATE TABLE Study (ID INTEGER, SessionID INTEGER, ParameterID INTEGER, GuideWordID INTEGER, ItemID INTEGER, Cause TEXT, Consequence TEXT, [Safeguards/Checks] TEXT)",
            "INSERT INTO Study VALUES (11, 5, 8, 9, 7, 'Blocked line', 'Overflow', 'Level alarm')",
            "CREATE TABLE Actions (ID INTEGER, StudyID INTEGER, PreviousID INTEGER, Recommendations TEXT)",
            "INSERT INTO Actions VALUES (20, 11, 0, 'Fit alarm'), (21, 11, 20, 'Order alarm'), (22, 11, 0, 'Train staff'), (23, 11, 22, 'Book course')"}

    <Fact>
    Public Sub Version2ProjectBecomesNewProject()
        ' The statements build linked rows: session 5 with person 1 as a participant; item 7 with
        ' parameter 8 and guide word 9; study row 11 using all of them; and four actions on row
        ' 11, where 21 follows 20 and 23 follows 22 through PreviousID.
        Dim File = MakeDatabase(".haz", Version2Project)
        ' The conversion fills the new study passed in and returns it.
        Dim Hazop = ImportOldVersions.ImportVersion2(NewHazop(), File, New List(Of String))
        Assert.Equal("Pump study", Hazop.Summary.Description)
        ' The old summary holds ID 1, which must be replaced by the new person's ID, so references
        ' are remapped rather than copied.
        Assert.Equal(Hazop.Persons(0).ID, Hazop.Summary.HazopManagerID)
        Assert.Equal("Pump", Hazop.Nodes(0).Name)
        ' The old item's drawing number becomes a Drawing named D-100.
        Assert.Equal("D-100", Hazop.Drawings(0).Name)
        Assert.Equal(1, Hazop.SessionParticipants.Count)
        Assert.Equal("Blocked line", Hazop.Causes(0).Name)
        Assert.Equal(Hazop.StudyRecords(0).ID, Hazop.StudyRecordCauses(0).StudyRecordID)
        ' The head of the first chain, Fit alarm, becomes the first action's comments, and the
        ' first two tasks belong to the first two actions.
        Assert.Equal("Fit alarm", Hazop.Actions(0).Comments)
        Assert.Equal(Hazop.Actions(0).ID, Hazop.Tasks(0).ActionID)
        Assert.Equal(Hazop.Actions(1).ID, Hazop.Tasks(1).ActionID)
    End Sub

    ' A safety ranking over severity and likelihood; record 11 is not ranked yet (blank inputs),
    ' record 12 is ranked S2/L2, which the matrix makes High.
    <Fact>
    Public Sub Version2RecordWithBlankRankingInputsImportsUnranked()
        ' Concat keeps the base project and appends the ranking headings, their values, the matrix
        ' and three new Study columns; row 11 gets NULL in those columns from ALTER TABLE.
        Dim File = MakeDatabase(".haz", Version2Project.Concat({
            "INSERT INTO [Study Headings] VALUES (3, 'Severity', 0), (4, 'Likelihood', 0), (5, 'Safety Ranking', 0)",
            "INSERT INTO [Risk Ranking Dependent Headings] VALUES (1, 5)",
            "INSERT INTO [Risk Ranking Association] VALUES (1, 1, 1), (2, 1, 2)",
            "CREATE TABLE [Risk Ranking Independent Headings] (ID INTEGER, StudyHeadingID INTEGER)",
            "INSERT INTO [Risk Ranking Independent Headings] VALUES (1, 3), (2, 4)",
            "CREATE TABLE [Risk Ranking Independent Heading Values] (IndependentHeadingID INTEGER, Value TEXT)",
            "INSERT INTO [Risk Ranking Independent Heading Values] VALUES (1, 'S1'), (1, 'S2'), (2, 'L1'), (2, 'L2')",
            "CREATE TABLE [Risk Ranking Dependent Heading Values] (DependentHeadingID INTEGER, Value TEXT)",
            "INSERT INTO [Risk Ranking Dependent Heading Values] VALUES (1, 'Low'), (1, 'High')",
            "CREATE TABLE [Risk Ranking Values] (DependentHeadingID INTEGER, Severity TEXT, Likelihood TEXT, Value TEXT, Critical BOOLEAN)",
            "INSERT INTO [Risk Ranking Values] VALUES (1, 'S1', 'L1', 'Low', 0), (1, 'S1', 'L2', 'Low', 0), (1, 'S2', 'L1', 'Low', 0), (1, 'S2', 'L2', 'High', 1)",
            "ALTER TABLE Study ADD COLUMN Severity TEXT",
            "ALTER TABLE Study ADD COLUMN Likelihood TEXT",
            "ALTER TABLE Study ADD COLUMN [Safety Ranking] TEXT",
            "INSERT INTO Study VALUES (12, 5, 8, 9, 7, 'Blocked line', 'Overflow', 'Level alarm', 'S2', 'L2', 'High')"}).ToArray())
        Dim Hazop = ImportOldVersions.ImportVersion2(NewHazop(), File, New List(Of String))
        Assert.Equal(2, Hazop.StudyRecords.Count)
        ' Tag holds the old Study ID, which is how the two converted records are told apart.
        Dim Unranked = Hazop.StudyRecords.Cast(Of Data.StudyRecord).Single(Function(r) r.Tag = 11)
        Assert.Null(Unranked.Severity)
        Assert.Null(Unranked.Likelihood)
        ' Blank inputs leave Severity and Likelihood unset and the ranking pointing at no matrix
        ' cell, so the ranking text is empty.
        Assert.Null(Hazop.RiskRankingMatrixValues.FindByID(CType(Unranked.SafetyRanking, Guid)))
        Assert.Equal("", New Data.StudyRecordExFind(Hazop, Unranked).SafetyRanking)
        Dim Ranked = Hazop.StudyRecords.Cast(Of Data.StudyRecord).Single(Function(r) r.Tag = 12)
        ' S2 with L2 is looked up in the converted matrix and must land on its High output.
        Dim Cell = CType(Hazop.RiskRankingMatrixValues.FindByID(CType(Ranked.SafetyRanking, Guid)), Data.RiskRankingMatrixValue)
        Assert.Equal("High", Hazop.RiskRankingOutputFieldValues.FindByID(Cell.OutputFieldValueID).Name)
    End Sub

    <Fact>
    Public Sub NewProjectFromTemplateKeepsOnlyTickedKinds()
        Dim Template = NewHazop()
        Template.Companies.Add(New Data.Company("Acme", Template.Setup.SetupCustomCompany))
        Template.Causes.Add(New Data.Cause With {.Name = "Leak"})
        Dim File = TempFile(".hazt")
        Using Writer As New StreamWriter(File)
            Call New Xml.Serialization.XmlSerializer(GetType(Data.Hazop)).Serialize(Writer, Template)
        End Using
        ' Only Companies is ticked, so the Acme company is kept and the Leak cause is dropped.
        Using Form As New FormSelectTemplateData(Nothing, File)
            Form.Show()
            Form.chkCompanies.Checked = True
            Form.btnOK.PerformClick()
            Assert.Equal(1, Form.Data.Companies.Count)
            Assert.Equal(0, Form.Data.Causes.Count)
        End Using
    End Sub

End Class
