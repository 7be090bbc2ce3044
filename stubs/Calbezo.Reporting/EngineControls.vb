' Stand-in for the report engine controls of the maker's report library Calbezo.Reporting: the
' engine core (ControlReportDesigner) that opens a report definition, raises DynamicReport and
' WriteDatabase and runs it; a report opened for change (ControlReport); print (ControlPrint) and
' export (ControlExport); and the report designer window (FormReportDesigner, ReportDesigner).
Imports System.Drawing
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Calbezo.Reporting.Reports

Namespace Calbezo.Reporting

    Public Class ControlReportDesigner
        Inherits UserControl

        Public Delegate Sub WriteDatabaseEventHandler(ByVal sender As Object, ByVal e As WriteDatabaseEventArgs)
        Public Delegate Sub DynamicReportEventHandler(ByVal sender As Object, ByVal e As DynamicReportEventArgs)
        Public Event WriteDatabase As WriteDatabaseEventHandler
        Public Event DynamicReport As DynamicReportEventHandler

        Public Property Definition As ReportDesignerDefinition
        Public Property DataSource As DataSource.Source

        Public Sub New()
            Me.New(New ReportDesignerDefinition())
        End Sub

        Public Sub New(ByVal definition As ReportDesignerDefinition)
            Me.Definition = definition
            Me.DataSource = definition.DataSource
        End Sub

        ''' <summary>
        ''' Reads the report the definition names. A dynamic report is first copied to a temporary
        ''' file and DynamicReport lets the program change that copy. Returns Nothing when cancelled.
        ''' </summary>
        Public Function OpenDesign(ByVal report As ReportDefinition) As Design
            Dim file As String = report.FileName(Definition.ReportExtension)
            If Not IO.File.Exists(file) Then Throw New ReportingException(Service.ST("The report cannot be found:") & " " & file)
            If Not report.Dynamic Then Return Design.Load(file, DataSource)
            Dim temp As String = Path.GetTempFileName()
            Try
                IO.File.Copy(file, temp, True)
                Dim e As New DynamicReportEventArgs(Me, report, temp)
                RaiseEvent DynamicReport(Me, e)
                If e.Cancel Then Return Nothing
                Return Design.Load(temp, DataSource)
            Finally
                IO.File.Delete(temp)
            End Try
        End Function

        ''' <summary>Opens the report, has the program fill the tables its query reads, and runs it.</summary>
        Public Function RunReport(ByVal report As ReportDefinition) As ReportOutput
            Dim design As Design = OpenDesign(report)
            If design Is Nothing OrElse Not FillDatabase(design) Then Return Nothing
            Return ReportOutput.Run(design, DataSource)
        End Function

        ''' <summary>Raises WriteDatabase for each table of the report database that the query names.</summary>
        Public Function FillDatabase(ByVal design As Design) As Boolean
            Dim tables As DataSource.Tables
            Using con As New DataSource.Connection(DataSource, True)
                tables = DataSource.GetTables(con)
            End Using
            For Each t As DataSource.Table In tables
                Dim name As String = Regex.Escape(t.TableName)
                If Regex.IsMatch(design.Query.SQLQuery, "\[" & name & "\]|\b" & name & "\b", RegexOptions.IgnoreCase) Then
                    Dim e As New WriteDatabaseEventArgs(WriteDatabaseEventArgs.EventType.EventReportTable, t.TableName)
                    RaiseEvent WriteDatabase(Me, e)
                    If e.Cancel Then Return False
                End If
            Next
            Return True
        End Function
    End Class

    ''' <summary>A report definition file opened for change; Save writes it back.</summary>
    Public Class ControlReport
        Private ReadOnly _fileName As String
        Public Design As Design
        Public DataSource As DataSource.Source

        Public Sub New(ByVal designer As ControlReportDesigner, ByVal newReport As Boolean, ByVal type As Design.ReportType, ByVal readWrite As Boolean, ByVal definition As ReportDefinition)
            _fileName = Path.Combine(definition.OriginalPath, definition.OriginalName)
            DataSource = designer.DataSource
            If newReport OrElse Not File.Exists(_fileName) Then
                Design = New Design() With {.Type = type, .Title = Path.GetFileNameWithoutExtension(_fileName)}
            Else
                Design = Design.Load(_fileName, DataSource)
            End If
        End Sub

        Public Sub Save()
            Design.Save(_fileName)
        End Sub
    End Class

    Public Class ControlPrint
        Inherits ControlReportDesigner

        Public Delegate Sub PrintUpdateEventHandler(ByVal sender As Object, ByVal e As PrinterControllerStatus.PrintStatusEventArgs)
        Public Event PrintUpdate As PrintUpdateEventHandler

        Public Sub New(ByVal definition As ReportDesignerDefinition)
            MyBase.New(definition)
        End Sub

        ''' <summary>
        ''' Prints the report after the print dialog. Without an installed printer the report is
        ''' written as a PDF file beside the user's reports instead.
        ''' </summary>
        Public Sub Print(ByVal parent As IPrintParent, ByVal report As ReportDefinition)
            Dim output As ReportOutput = RunReport(report)
            If output Is Nothing Then Return
            RaiseEvent PrintUpdate(Me, New PrinterControllerStatus.PrintStatusEventArgs(PrinterControllerStatus.PrintStatusEventArgs.PrintStatusType.Started, 0, Nothing))
            Dim fileName As String = Nothing
            If Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
                Dim folder As String = If(String.IsNullOrEmpty(Definition.InitialDirectory), Path.GetTempPath(), Definition.InitialDirectory)
                Directory.CreateDirectory(folder)
                fileName = Path.Combine(folder, String.Join("_", output.Title.Split(Path.GetInvalidFileNameChars())) & ".pdf")
                File.WriteAllBytes(fileName, output.ToPdf())
                MessageBox.Show(TryCast(parent, IWin32Window), Service.ST("No printer is installed. The report has been written to") & " " & fileName, Definition.ApplicationName)
            Else
                Using document As Drawing.Printing.PrintDocument = output.CreatePrintDocument(), dialog As New PrintDialog()
                    dialog.Document = document
                    dialog.UseEXDialog = True
                    If dialog.ShowDialog(TryCast(parent, IWin32Window)) <> DialogResult.OK Then Return
                    document.Print()
                End Using
            End If
            RaiseEvent PrintUpdate(Me, New PrinterControllerStatus.PrintStatusEventArgs(PrinterControllerStatus.PrintStatusEventArgs.PrintStatusType.Complete, 0, fileName))
        End Sub
    End Class

    Public Class ControlExport
        Inherits ControlReportDesigner

        Public Sub New(ByVal definition As ReportDesignerDefinition)
            MyBase.New(definition)
        End Sub

        ''' <summary>The report as a PDF, RTF or DOCX file's bytes; Nothing when cancelled.</summary>
        Public Function Export(ByVal parent As IPrintParent, ByVal report As ReportDefinition, ByVal type As Export.ExportControl.ExportType) As Byte()
            Dim output As ReportOutput = RunReport(report)
            If output Is Nothing Then Return Nothing
            Return output.Export(type)
        End Function
    End Class

    ''' <summary>
    ''' The report designer window: lists the report definitions under the reports folder, opens one
    ''' for change (heading, width and visibility of each column) and saves it, and shows reports in
    ''' preview. Each open report is a tab, listed through UpdateWindowList.
    ''' </summary>
    Public Class FormReportDesigner
        Inherits Form

        Public Delegate Sub UpdateWindowListEventHandler(ByVal sender As Object, ByVal e As UpdateWindowListEventArgs)
        Public Event UpdateWindowList As UpdateWindowListEventHandler
        Public Event SelectApplication As EventHandler
        Public Event WriteDatabase As ControlReportDesigner.WriteDatabaseEventHandler
        Public Event DynamicReport As ControlReportDesigner.DynamicReportEventHandler

        Private ReadOnly _engine As ControlReportDesigner
        Private ReadOnly _tabs As New TabControl() With {.Dock = DockStyle.Fill}
        Private ReadOnly _files As New ListBox() With {.Dock = DockStyle.Left, .Width = 260, .IntegralHeight = False}

        Public Sub New(ByVal definition As ReportDesignerDefinition)
            _engine = New ControlReportDesigner(definition)
            AddHandler _engine.WriteDatabase, Sub(s, e) RaiseEvent WriteDatabase(s, e)
            AddHandler _engine.DynamicReport, Sub(s, e) RaiseEvent DynamicReport(s, e)
            Text = definition.ApplicationName & " - " & Service.ST("Report Designer")
            Size = New Size(1000, 700)
            Dim tools As New ToolStrip()
            tools.Items.Add(Service.ST("Open"), Nothing, Sub() OpenSelectedFile())
            tools.Items.Add(Service.ST("Save"), Nothing, Sub() SaveSelected())
            tools.Items.Add(Service.ST("Close Report"), Nothing, Sub() CloseSelected())
            tools.Items.Add(definition.ApplicationName, Nothing, Sub() RaiseEvent SelectApplication(Me, EventArgs.Empty))
            Controls.Add(_tabs)
            Controls.Add(_files)
            Controls.Add(tools)
            AddHandler _files.DoubleClick, Sub() OpenSelectedFile()
        End Sub

        Private ReadOnly Property ReportsFolder As String
            Get
                Dim user As String = _engine.Definition.InitialDirectory
                Dim root As String = Path.GetDirectoryName(user.TrimEnd(Path.DirectorySeparatorChar))
                Return If(root IsNot Nothing AndAlso Directory.Exists(root), root, user)
            End Get
        End Property

        Private Sub ShowWindow()
            If Not Visible Then Show()
            If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Normal
            Activate()
        End Sub

        Private Sub RaiseWindowList()
            Dim windows As New List(Of Window)
            For Each page As TabPage In _tabs.TabPages
                windows.Add(New Window(Window.WindowType.DesignReport, page.Text, page))
            Next
            RaiseEvent UpdateWindowList(Me, New UpdateWindowListEventArgs(windows))
        End Sub

        ''' <summary>Shows the report in a preview tab.</summary>
        Public Sub AddReport(ByVal definition As ReportDefinition)
            Dim output As ReportOutput = _engine.RunReport(definition)
            If output Is Nothing Then Return
            Dim page As New TabPage(output.Title)
            Dim preview As New ReportPreview() With {.Dock = DockStyle.Fill}
            preview.ShowReport(output)
            page.Controls.Add(preview)
            page.Tag = output
            _tabs.TabPages.Add(page)
            _tabs.SelectedTab = page
            ShowWindow()
            RaiseWindowList()
        End Sub

        ''' <summary>Shows the designer with the list of report definitions.</summary>
        Public Sub OpenInDesignMode()
            _files.Items.Clear()
            If Directory.Exists(ReportsFolder) Then
                Dim files() As String = Directory.GetFiles(ReportsFolder, "*." & _engine.Definition.ReportExtension, SearchOption.AllDirectories)
                Array.Sort(files, StringComparer.OrdinalIgnoreCase)
                For Each file As String In files
                    _files.Items.Add(file.Substring(ReportsFolder.Length).TrimStart(Path.DirectorySeparatorChar))
                Next
            End If
            ShowWindow()
        End Sub

        Private Sub OpenSelectedFile()
            If _files.SelectedItem Is Nothing Then Return
            Dim file As String = Path.Combine(ReportsFolder, CStr(_files.SelectedItem))
            Dim design As Design = Design.Load(file, _engine.DataSource)
            Dim grid As New DataGridView() With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
            grid.Columns.Add("Heading", Service.ST("Heading"))
            grid.Columns.Add("Column", Service.ST("Column"))
            grid.Columns.Add("Width", Service.ST("Width (inches)"))
            grid.Columns.Add(New DataGridViewCheckBoxColumn() With {.Name = "Visible", .HeaderText = Service.ST("Visible")})
            grid.Columns("Column").ReadOnly = True
            For Each h As TextColumnReport.ColumnHeading In design.ColumnHeadings
                grid.Rows.Add(h.Text, h.QueryColumn.ColumnName, h.Width, h.Visible)
            Next
            Dim page As New TabPage(design.Title) With {.Tag = New KeyValuePair(Of String, Design)(file, design)}
            page.Controls.Add(grid)
            page.Controls.Add(New Label() With {.Dock = DockStyle.Top, .Text = Service.ST("Query") & ": " & design.Query.Name})
            _tabs.TabPages.Add(page)
            _tabs.SelectedTab = page
            RaiseWindowList()
        End Sub

        ''' <summary>Writes the changes of the selected design tab back to its file.</summary>
        Private Sub SaveSelected()
            Dim page As TabPage = _tabs.SelectedTab
            If page Is Nothing OrElse Not TypeOf page.Tag Is KeyValuePair(Of String, Design) Then Return
            Dim entry As KeyValuePair(Of String, Design) = CType(page.Tag, KeyValuePair(Of String, Design))
            Dim grid As DataGridView = page.Controls.OfType(Of DataGridView)().First()
            For i As Integer = 0 To entry.Value.ColumnHeadings.Count - 1
                Dim h As TextColumnReport.ColumnHeading = entry.Value.ColumnHeadings(i)
                h.Text = CStr(grid.Rows(i).Cells("Heading").Value)
                Dim width As Single
                If Single.TryParse(CStr(grid.Rows(i).Cells("Width").Value), width) AndAlso width > 0 Then h.Width = width
                h.Visible = CBool(grid.Rows(i).Cells("Visible").Value)
            Next
            entry.Value.Save(entry.Key)
        End Sub

        Private Sub CloseSelected()
            If _tabs.SelectedTab Is Nothing Then Return
            _tabs.TabPages.Remove(_tabs.SelectedTab)
            RaiseWindowList()
        End Sub

        ''' <summary>Brings the tab of a listed window to the front; Nothing leaves the tabs as they are.</summary>
        Public Sub SelectReport(ByVal report As Object)
            Dim page As TabPage = TryCast(report, TabPage)
            If page Is Nothing OrElse Not _tabs.TabPages.Contains(page) Then Return
            _tabs.SelectedTab = page
            ShowWindow()
        End Sub

        ''' <summary>Closes every report tab; False when the user cancels.</summary>
        Public Function CloseAllReports() As Boolean
            If _tabs.TabPages.Cast(Of TabPage)().Any(Function(p) TypeOf p.Tag Is KeyValuePair(Of String, Design)) Then
                Dim answer As DialogResult = MessageBox.Show(Me, Service.ST("Save the reports open for design?"), Text, MessageBoxButtons.YesNoCancel)
                If answer = DialogResult.Cancel Then Return False
                If answer = DialogResult.Yes Then
                    For Each page As TabPage In _tabs.TabPages
                        _tabs.SelectedTab = page
                        SaveSelected()
                    Next
                End If
            End If
            _tabs.TabPages.Clear()
            RaiseWindowList()
            Return True
        End Function

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            If Not CloseAllReports() Then e.Cancel = True
            MyBase.OnFormClosing(e)
        End Sub
    End Class

    ''' <summary>Shows a report's pages one below the other.</summary>
    Public Class ReportPreview
        Inherits Panel

        Public Sub New()
            AutoScroll = True
            BackColor = SystemColors.AppWorkspace
        End Sub

        Public Sub ShowReport(ByVal output As ReportOutput)
            Controls.Clear()
            Dim y As Integer = 10
            For Each image As Bitmap In output.RenderPages()
                Controls.Add(New PictureBox() With {.Image = image, .SizeMode = PictureBoxSizeMode.AutoSize, .Location = New Point(10, y)})
                y += image.Height + 10
            Next
        End Sub
    End Class

    ''' <summary>The designer as a control, as hosted by a form of the program's own.</summary>
    Public Class ReportDesigner
        Inherits ControlReportDesigner

        Public Delegate Sub PrintUpdateEventHandler(ByVal sender As Object, ByVal e As PrinterControllerStatus.PrintStatusEventArgs)
        Public Delegate Sub ReportSelectedEventHandler(ByVal sender As Object, ByVal e As ReportSelectedEventArgs)
        Public Event PrintUpdate As PrintUpdateEventHandler
        Public Event Close As EventHandler
        Public Event ReportSelected As ReportSelectedEventHandler

        Public Property OutlineSplitterDistance As Integer
        Public Property ReportExtension As String
            Get
                Return Definition.ReportExtension
            End Get
            Set(ByVal value As String)
                Definition.ReportExtension = value
            End Set
        End Property
        Public Property TemplateExtension As String
        Public Property TemplateDirectory As String
        Public Property InitialDirectory As String
        Public Property ShowFileExit As Boolean
        Public Property SaveSettings As Boolean
        Public Property SettingsKey As String
        Public ReadOnly WindowList As New ControlWindowControl()
        Private ReadOnly _preview As New ReportPreview() With {.Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(_preview)
        End Sub

        Public Sub LoadComponentSettings()
        End Sub

        Public Sub OpenRecentReports()
        End Sub

        Public Function SaveAllReportsEx2() As Boolean
            Return True
        End Function

        ''' <summary>Shows the report file in preview.</summary>
        Public Sub OpenReport(ByVal fileName As String, ByVal preview As Boolean, ByVal readWrite As Boolean, ByVal title As String, ByVal addToRecentFiles As Boolean, ByVal newReport As Boolean)
            Dim design As Design = Design.Load(fileName, DataSource)
            If Not FillDatabase(design) Then Return
            _preview.ShowReport(ReportOutput.Run(design, DataSource))
            RaiseEvent ReportSelected(Me, New ReportSelectedEventArgs(title))
        End Sub

        Public Function PrintReport(ByVal parent As Control, ByVal fileName As String) As Boolean
            Dim design As Design = Design.Load(fileName, DataSource)
            If Not FillDatabase(design) Then Return False
            Using document As Drawing.Printing.PrintDocument = ReportOutput.Run(design, DataSource).CreatePrintDocument()
                If Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then Return False
                document.Print()
            End Using
            RaiseEvent PrintUpdate(Me, New PrinterControllerStatus.PrintStatusEventArgs(PrinterControllerStatus.PrintStatusEventArgs.PrintStatusType.Complete, 0, Nothing))
            Return True
        End Function
    End Class

End Namespace
