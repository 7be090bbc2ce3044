' Stand-in for the report engine of the maker's report library Calbezo.Reporting: runs a report
' design's query against the report database, applies the column filters and the formatting user
' code, and lays the rows out on pages, which it draws on a PrintDocument (preview and print) or
' writes as PDF, RTF or DOCX bytes.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Text.RegularExpressions
Imports Calbezo.Reporting.Reports

Namespace Calbezo.Reporting

    ''' <summary>The result of running a report: its visible columns and the text of every cell.</summary>
    Public Class ReportOutput
        Public Const FontSize As Single = 8
        Public Title As String = ""
        Public Paper As New Paper()
        Public Headings As New List(Of String)
        Public Widths As New List(Of Single)
        Public Rows As New List(Of String())
        Public Fills As New List(Of System.Drawing.Color())

        ''' <summary>Runs the design's query on the source's database.</summary>
        Public Shared Function Run(ByVal design As Design, ByVal source As DataSource.Source) As ReportOutput
            Dim names As New List(Of String), tables As New List(Of String), data As New List(Of Object())
            Using con As New DataSource.Connection(source, True)
                Using reader As New DataSource.DataReader(con, source, design.Query.SQLQuery)
                    Dim r As Common.DbDataReader = reader.DataReader
                    Dim schema As DataTable = Nothing
                    Try
                        schema = r.GetSchemaTable()
                    Catch ex As Exception
                    End Try
                    For i As Integer = 0 To r.FieldCount - 1
                        names.Add(r.GetName(i))
                        Dim table As String = ""
                        If schema IsNot Nothing AndAlso schema.Columns.Contains("BaseTableName") AndAlso Not IsDBNull(schema.Rows(i)("BaseTableName")) Then table = CStr(schema.Rows(i)("BaseTableName"))
                        tables.Add(table)
                    Next
                    Do While r.Read()
                        Dim values(r.FieldCount - 1) As Object
                        For i As Integer = 0 To r.FieldCount - 1
                            Try
                                values(i) = r.GetValue(i)
                            Catch ex As FormatException
                                values(i) = DBNull.Value
                            End Try
                        Next
                        data.Add(values)
                    Loop
                End Using
            End Using

            Dim output As New ReportOutput() With {.Title = design.Title, .Paper = design.Paper}
            Dim cells As New List(Of CellSource)
            For Each h As TextColumnReport.ColumnHeading In design.ColumnHeadings
                cells.Add(New CellSource(h, design, names, tables))
            Next
            For Each values As Object() In data
                Dim keep As Boolean = True
                For Each c As CellSource In cells
                    If Not c.Passes(values) Then keep = False
                Next
                If Not keep Then Continue For
                Dim row As New List(Of String), fill As New List(Of System.Drawing.Color)
                For Each c As CellSource In cells
                    If c.Heading.Visible Then
                        Dim text As String = c.Text(values)
                        row.Add(text)
                        fill.Add(c.Fill(text))
                    End If
                Next
                output.Rows.Add(row.ToArray())
                output.Fills.Add(fill.ToArray())
            Next
            For Each c As CellSource In cells
                If c.Heading.Visible Then
                    output.Headings.Add(c.Heading.Text)
                    output.Widths.Add(Math.Max(0.2F, c.Heading.Width))
                End If
            Next
            ' Columns wider than the page together are shrunk to fit it.
            Dim total As Single = output.Widths.Sum()
            If total > design.Paper.DrawArea.Width Then
                For i As Integer = 0 To output.Widths.Count - 1
                    output.Widths(i) *= design.Paper.DrawArea.Width / total
                Next
            End If
            Return output
        End Function

        ''' <summary>Where a heading takes its cells from, its filter and its formatting rules.</summary>
        Private Class CellSource
            Public Heading As TextColumnReport.ColumnHeading
            Private ReadOnly _index As Integer = -1
            Private ReadOnly _rules As New List(Of KeyValuePair(Of String, System.Drawing.Color))

            Public Sub New(ByVal heading As TextColumnReport.ColumnHeading, ByVal design As Design, ByVal names As List(Of String), ByVal tables As List(Of String))
                Me.Heading = heading
                Dim name As String = heading.QueryColumn.ColumnName
                If heading.UserCodeColumnID <> Guid.Empty Then
                    name = Nothing
                    Dim code As UserCode.UserCodeColumn = design.Query.UserCode.UserCodeColumns.Find(Function(u) u.ID = heading.UserCodeColumnID)
                    If code IsNot Nothing Then
                        Dim returned As Match = Regex.Match(code.Code, "return\s+(\w+)", RegexOptions.IgnoreCase)
                        Dim q As UserCode.QueryColumn = design.Query.UserCode.QueryColumns.Find(Function(c) returned.Success AndAlso c.SafeColumnName = returned.Groups(1).Value)
                        If q IsNot Nothing Then name = q.ColumnName
                        ReadRules(code.Code)
                    End If
                End If
                If name IsNot Nothing Then _index = IndexOf(name, names, tables)
            End Sub

            ''' <summary>A column by its name, or by "table.column" when the query returns the name more than once.</summary>
            Private Shared Function IndexOf(ByVal name As String, ByVal names As List(Of String), ByVal tables As List(Of String)) As Integer
                Dim exact As Integer = names.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
                If exact >= 0 Then Return exact
                Dim m As Match = Regex.Match(name, "^\s*\[?([^\]\.]+)\]?\.\[?([^\]]+)\]?\s*$")
                If Not m.Success Then Return -1
                Dim table As String = m.Groups(1).Value, column As String = m.Groups(2).Value
                For i As Integer = 0 To names.Count - 1
                    If String.Equals(names(i), column, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(tables(i), table, StringComparison.OrdinalIgnoreCase) Then Return i
                Next
                Return names.FindIndex(Function(n) String.Equals(n, column, StringComparison.OrdinalIgnoreCase))
            End Function

            ''' <summary>Reads "if X = "text" then ... style.Fill.Forecolor = New Color(a,r,g,b) ... end if" rules.</summary>
            Private Sub ReadRules(ByVal code As String)
                Dim condition As String = Nothing
                For Each line As String In code.Split(ControlChars.Lf)
                    Dim test As Match = Regex.Match(line, "^\s*if\s+\w+\s*=\s*""(.*)""\s*then", RegexOptions.IgnoreCase)
                    Dim colour As Match = Regex.Match(line, "Forecolor\s*=\s*New\s+Color\((\d+),(\d+),(\d+),(\d+)\)", RegexOptions.IgnoreCase)
                    If test.Success Then
                        condition = test.Groups(1).Value
                    ElseIf colour.Success Then
                        _rules.Add(New KeyValuePair(Of String, System.Drawing.Color)(condition, System.Drawing.Color.FromArgb(CInt(colour.Groups(1).Value), CInt(colour.Groups(2).Value), CInt(colour.Groups(3).Value), CInt(colour.Groups(4).Value))))
                    ElseIf Regex.IsMatch(line, "^\s*end\s+if", RegexOptions.IgnoreCase) Then
                        condition = Nothing
                    End If
                Next
            End Sub

            Public Function Fill(ByVal text As String) As System.Drawing.Color
                Dim result As System.Drawing.Color = System.Drawing.Color.Empty
                For Each rule As KeyValuePair(Of String, System.Drawing.Color) In _rules
                    If rule.Key Is Nothing OrElse rule.Key = text Then result = rule.Value
                Next
                Return result
            End Function

            Public Function Text(ByVal values As Object()) As String
                If _index < 0 Then Return ""
                Dim v As Object = values(_index)
                If v Is Nothing OrElse IsDBNull(v) Then Return ""
                If TypeOf v Is DateTime Then
                    Dim d As DateTime = CDate(v)
                    If Heading.Column.Format.Type = Format.FormatType.DateTime OrElse d.TimeOfDay <> TimeSpan.Zero Then Return d.ToString("g", CultureInfo.CurrentCulture)
                    Return d.ToShortDateString()
                End If
                If TypeOf v Is Boolean Then Return If(CBool(v), "Yes", "No")
                If TypeOf v Is Double Then Return CDbl(v).ToString("0.####", CultureInfo.CurrentCulture)
                Return Convert.ToString(v, CultureInfo.CurrentCulture).Replace(vbCrLf, vbLf)
            End Function

            Public Function Passes(ByVal values As Object()) As Boolean
                Dim f As Filter = Heading.Column.FilterSort.Filter
                If f.Type = Filter.FilterType.None Then Return True
                Dim v As String = Text(values)
                Dim cmp As Integer
                Dim a As Double, b As Double
                If Double.TryParse(v, a) AndAlso Double.TryParse(f.Value1, b) Then cmp = a.CompareTo(b) Else cmp = String.Compare(v, f.Value1, StringComparison.OrdinalIgnoreCase)
                Select Case f.Type
                    Case Filter.FilterType.Equals : Return cmp = 0
                    Case Filter.FilterType.NotEquals : Return cmp <> 0
                    Case Filter.FilterType.Contains : Return v.IndexOf(f.Value1, StringComparison.OrdinalIgnoreCase) >= 0
                    Case Filter.FilterType.StartsWith : Return v.StartsWith(f.Value1, StringComparison.OrdinalIgnoreCase)
                    Case Filter.FilterType.GreaterThan : Return cmp > 0
                    Case Filter.FilterType.LessThan : Return cmp < 0
                End Select
                Return True
            End Function
        End Class

#Region " Layout "

        ''' <summary>One row of a page: its index in Rows (-1 for the heading row) and each cell's lines.</summary>
        Friend Class LaidRow
            Public Index As Integer
            Public Lines As List(Of String)()
            Public Height As Single
        End Class

        Friend ReadOnly Property LineHeight As Single
            Get
                Return FontSize * 1.25F / 72
            End Get
        End Property

        ''' <summary>Splits text into lines that fit the width (inches), breaking at spaces where it can.</summary>
        Friend Shared Function Wrap(ByVal text As String, ByVal width As Single) As List(Of String)
            Dim perLine As Integer = Math.Max(1, CInt(Math.Floor((width - 0.08) * 72 / (FontSize * 0.5))))
            Dim lines As New List(Of String)
            For Each paragraph As String In text.Split(ControlChars.Lf)
                paragraph = paragraph.TrimEnd(ControlChars.Cr)
                Do While paragraph.Length > perLine
                    Dim cut As Integer = paragraph.LastIndexOf(" "c, perLine)
                    If cut <= 0 Then cut = perLine
                    lines.Add(paragraph.Substring(0, cut))
                    paragraph = paragraph.Substring(cut).TrimStart()
                Loop
                lines.Add(paragraph)
            Next
            Return lines
        End Function

        Private Function LayRow(ByVal index As Integer, ByVal cells As String()) As LaidRow
            Dim row As New LaidRow() With {.Index = index}
            ReDim row.Lines(cells.Length - 1)
            Dim count As Integer = 1
            For i As Integer = 0 To cells.Length - 1
                row.Lines(i) = Wrap(cells(i), Widths(i))
                count = Math.Max(count, row.Lines(i).Count)
            Next
            row.Height = count * LineHeight + 0.06F
            Return row
        End Function

        ''' <summary>The rows page by page; every page starts with the heading row. The title is on page 1.</summary>
        Friend Function Paginate() As List(Of List(Of LaidRow))
            Dim pages As New List(Of List(Of LaidRow))
            Dim heading As LaidRow = LayRow(-1, Headings.ToArray())
            Dim page As New List(Of LaidRow) From {heading}
            Dim used As Single = TitleHeight + heading.Height
            For i As Integer = 0 To Rows.Count - 1
                Dim row As LaidRow = LayRow(i, Rows(i))
                If used + row.Height > Paper.DrawArea.Height AndAlso page.Count > 1 Then
                    pages.Add(page)
                    page = New List(Of LaidRow) From {heading}
                    used = heading.Height
                End If
                page.Add(row)
                used += row.Height
            Next
            pages.Add(page)
            Return pages
        End Function

        Friend ReadOnly Property TitleHeight As Single
            Get
                Return 0.4F
            End Get
        End Property

#End Region

#Region " Print "

        ''' <summary>Draws one page in hundredths of an inch from (left, top).</summary>
        Friend Sub DrawPage(ByVal g As Graphics, ByVal page As List(Of LaidRow), ByVal first As Boolean, ByVal left As Single, ByVal top As Single)
            Dim y As Single = top
            Using font As New System.Drawing.Font("Arial", FontSize), bold As New System.Drawing.Font("Arial", FontSize, FontStyle.Bold), titleFont As New System.Drawing.Font("Arial", 12, FontStyle.Bold)
                If first Then
                    g.DrawString(Title, titleFont, Brushes.Black, left, y)
                    y += TitleHeight * 100
                End If
                For Each row As LaidRow In page
                    Dim x As Single = left
                    For i As Integer = 0 To row.Lines.Length - 1
                        Dim w As Single = Widths(i) * 100
                        Dim cell As New RectangleF(x, y, w, row.Height * 100)
                        Dim back As System.Drawing.Color = If(row.Index < 0, System.Drawing.Color.Gainsboro, Fills(row.Index)(i))
                        If Not back.IsEmpty Then
                            Using b As New SolidBrush(back)
                                g.FillRectangle(b, cell)
                            End Using
                        End If
                        g.DrawRectangle(Pens.Gray, cell.X, cell.Y, cell.Width, cell.Height)
                        g.DrawString(String.Join(vbLf, row.Lines(i)), If(row.Index < 0, bold, font), Brushes.Black, New RectangleF(x + 3, y + 3, w - 6, row.Height * 100 - 3))
                        x += w
                    Next
                    y += row.Height * 100
                Next
            End Using
        End Sub

        ''' <summary>The pages as images at 100 dots an inch, for the preview.</summary>
        Public Function RenderPages() As List(Of Bitmap)
            Dim images As New List(Of Bitmap)
            Dim pages As List(Of List(Of LaidRow)) = Paginate()
            For p As Integer = 0 To pages.Count - 1
                Dim image As New Bitmap(CInt(Paper.Size.Width * 100), CInt(Paper.Size.Height * 100))
                image.SetResolution(100, 100)
                Using g As Graphics = Graphics.FromImage(image)
                    g.Clear(System.Drawing.Color.White)
                    DrawPage(g, pages(p), p = 0, Paper.DrawArea.Left * 100, Paper.DrawArea.Top * 100)
                End Using
                images.Add(image)
            Next
            Return images
        End Function

        ''' <summary>A PrintDocument that draws this output, for print.</summary>
        Public Function CreatePrintDocument() As PrintDocument
            Return New OutputDocument(Me)
        End Function

        Private Class OutputDocument
            Inherits PrintDocument

            Private ReadOnly _output As ReportOutput
            Private _pages As List(Of List(Of LaidRow))
            Private _page As Integer

            Public Sub New(ByVal output As ReportOutput)
                _output = output
                DocumentName = output.Title
                DefaultPageSettings.Landscape = output.Paper.Landscape
                DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(50, 50, 50, 50)
            End Sub

            Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
                MyBase.OnBeginPrint(e)
                _pages = _output.Paginate()
                _page = 0
            End Sub

            Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
                MyBase.OnPrintPage(e)
                _output.DrawPage(e.Graphics, _pages(_page), _page = 0, e.MarginBounds.Left, e.MarginBounds.Top)
                _page += 1
                e.HasMorePages = _page < _pages.Count
            End Sub
        End Class

#End Region

#Region " Export "

        Public Function Export(ByVal type As Export.ExportControl.ExportType) As Byte()
            Select Case type
                Case Reports.Export.ExportControl.ExportType.eExportTypeRTF : Return ToRtf()
                Case Reports.Export.ExportControl.ExportType.eExportTypeOOXML : Return ToDocx()
                Case Else : Return ToPdf()
            End Select
        End Function

        Private Shared Function PdfText(ByVal s As String) As String
            Dim sb As New StringBuilder()
            For Each c As Char In s
                If c = "("c OrElse c = ")"c OrElse c = "\"c Then
                    sb.Append("\"c).Append(c)
                ElseIf AscW(c) < 32 OrElse AscW(c) > 255 Then
                    sb.Append("?"c)
                Else
                    sb.Append(c)
                End If
            Next
            Return sb.ToString()
        End Function

        Private Shared Function Pt(ByVal inches As Single) As String
            Return (inches * 72).ToString("0.##", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>A PDF with the standard Helvetica fonts, one content stream a page.</summary>
        Public Function ToPdf() As Byte()
            Dim size As SizeF = Paper.Size, area As RectangleF = Paper.DrawArea
            Dim contents As New List(Of String)
            Dim pages As List(Of List(Of LaidRow)) = Paginate()
            For p As Integer = 0 To pages.Count - 1
                Dim s As New StringBuilder()
                Dim y As Single = area.Top
                If p = 0 Then
                    s.AppendFormat("BT /F2 12 Tf {0} {1} Td ({2}) Tj ET" & vbLf, Pt(area.Left), Pt(size.Height - area.Top - 0.2F), PdfText(Title))
                    y += TitleHeight
                End If
                For Each row As LaidRow In pages(p)
                    Dim x As Single = area.Left
                    For i As Integer = 0 To row.Lines.Length - 1
                        Dim back As System.Drawing.Color = If(row.Index < 0, System.Drawing.Color.Gainsboro, Fills(row.Index)(i))
                        Dim rect As String = String.Format("{0} {1} {2} {3} re", Pt(x), Pt(size.Height - y - row.Height), Pt(Widths(i)), Pt(row.Height))
                        If Not back.IsEmpty Then s.AppendFormat(CultureInfo.InvariantCulture, "{0:0.###} {1:0.###} {2:0.###} rg {3} f 0 g" & vbLf, back.R / 255, back.G / 255, back.B / 255, rect)
                        s.AppendLine("0.5 G 0.5 w " & rect & " S")
                        For l As Integer = 0 To row.Lines(i).Count - 1
                            s.AppendFormat("BT /{0} {1} Tf {2} {3} Td ({4}) Tj ET" & vbLf, If(row.Index < 0, "F2", "F1"), FontSize, Pt(x + 0.04F), Pt(size.Height - y - 0.03F - (l + 1) * LineHeight + 0.03F), PdfText(row.Lines(i)(l)))
                        Next
                        x += Widths(i)
                    Next
                    y += row.Height
                Next
                contents.Add(s.ToString())
            Next

            ' Objects: 1 catalog, 2 pages, 3 and 4 fonts, then a page and its content for each page.
            Dim objects As New List(Of String)
            Dim kids As New StringBuilder()
            For p As Integer = 0 To contents.Count - 1
                kids.AppendFormat("{0} 0 R ", 5 + p * 2)
            Next
            objects.Add("<< /Type /Catalog /Pages 2 0 R >>")
            objects.Add(String.Format("<< /Type /Pages /Kids [{0}] /Count {1} >>", kids.ToString().Trim(), contents.Count))
            objects.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>")
            objects.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica-Bold /Encoding /WinAnsiEncoding >>")
            For p As Integer = 0 To contents.Count - 1
                objects.Add(String.Format("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {0} {1}] /Resources << /Font << /F1 3 0 R /F2 4 0 R >> >> /Contents {2} 0 R >>", Pt(size.Width), Pt(size.Height), 6 + p * 2))
                objects.Add(String.Format("<< /Length {0} >>" & vbLf & "stream" & vbLf & "{1}endstream", Encoding.GetEncoding(1252).GetByteCount(contents(p)), contents(p)))
            Next
            Dim pdf As New StringBuilder("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Integer)
            Dim latin As Encoding = Encoding.GetEncoding(1252)
            For i As Integer = 0 To objects.Count - 1
                offsets.Add(latin.GetByteCount(pdf.ToString()))
                pdf.AppendFormat("{0} 0 obj" & vbLf & "{1}" & vbLf & "endobj" & vbLf, i + 1, objects(i))
            Next
            Dim xref As Integer = latin.GetByteCount(pdf.ToString())
            pdf.AppendFormat("xref" & vbLf & "0 {0}" & vbLf & "0000000000 65535 f " & vbLf, objects.Count + 1)
            For Each offset As Integer In offsets
                pdf.AppendFormat("{0:0000000000} 00000 n " & vbLf, offset)
            Next
            pdf.AppendFormat("trailer" & vbLf & "<< /Size {0} /Root 1 0 R >>" & vbLf & "startxref" & vbLf & "{1}" & vbLf & "%%EOF" & vbLf, objects.Count + 1, xref)
            Return latin.GetBytes(pdf.ToString())
        End Function

        Private Shared Function RtfText(ByVal s As String) As String
            Dim sb As New StringBuilder()
            For Each c As Char In s
                If c = "\"c OrElse c = "{"c OrElse c = "}"c Then
                    sb.Append("\"c).Append(c)
                ElseIf c = ControlChars.Lf Then
                    sb.Append("\line ")
                ElseIf AscW(c) > 127 Then
                    sb.Append("\u").Append(AscW(c) - If(AscW(c) > 32767, 65536, 0)).Append("?")
                ElseIf AscW(c) >= 32 Then
                    sb.Append(c)
                End If
            Next
            Return sb.ToString()
        End Function

        Public Function ToRtf() As Byte()
            Dim sb As New StringBuilder("{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}")
            If Paper.Landscape Then sb.Append("\landscape")
            sb.AppendFormat("\paperw{0}\paperh{1}\margl720\margr720\margt720\margb720", CInt(Paper.Size.Width * 1440), CInt(Paper.Size.Height * 1440))
            sb.Append("{\b\fs24 ").Append(RtfText(Title)).Append("}\par\fs16" & vbCrLf)
            Dim all As New List(Of String()) From {Headings.ToArray()}
            all.AddRange(Rows)
            For r As Integer = 0 To all.Count - 1
                sb.Append(If(r = 0, "\trowd\trgaph60\trhdr", "\trowd\trgaph60"))
                Dim edge As Single = 0
                For i As Integer = 0 To Widths.Count - 1
                    edge += Widths(i)
                    sb.AppendFormat("\clbrdrt\brdrs\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs\cellx{0}", CInt(edge * 1440))
                Next
                For i As Integer = 0 To all(r).Length - 1
                    sb.Append("\pard\intbl").Append(If(r = 0, "\b ", " ")).Append(RtfText(all(r)(i))).Append(If(r = 0, "\b0", "")).Append("\cell")
                Next
                sb.Append("\row" & vbCrLf)
            Next
            sb.Append("\pard}")
            Return Encoding.ASCII.GetBytes(sb.ToString())
        End Function

        Private Shared Function XmlText(ByVal s As String) As String
            Return Security.SecurityElement.Escape(s)
        End Function

        ''' <summary>A Word document: the title paragraph and one table.</summary>
        Public Function ToDocx() As Byte()
            Const W As String = "xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main"""
            Dim body As New StringBuilder()
            body.AppendFormat("<w:p><w:r><w:rPr><w:b/><w:sz w:val=""24""/></w:rPr><w:t>{0}</w:t></w:r></w:p>", XmlText(Title))
            body.Append("<w:tbl><w:tblPr><w:tblBorders><w:top w:val=""single"" w:sz=""4""/><w:left w:val=""single"" w:sz=""4""/><w:bottom w:val=""single"" w:sz=""4""/><w:right w:val=""single"" w:sz=""4""/><w:insideH w:val=""single"" w:sz=""4""/><w:insideV w:val=""single"" w:sz=""4""/></w:tblBorders></w:tblPr><w:tblGrid>")
            For Each width As Single In Widths
                body.AppendFormat("<w:gridCol w:w=""{0}""/>", CInt(width * 1440))
            Next
            body.Append("</w:tblGrid>")
            Dim all As New List(Of String()) From {Headings.ToArray()}
            all.AddRange(Rows)
            For r As Integer = 0 To all.Count - 1
                body.Append("<w:tr>")
                For i As Integer = 0 To all(r).Length - 1
                    body.AppendFormat("<w:tc><w:tcPr><w:tcW w:w=""{0}"" w:type=""dxa""/></w:tcPr>", CInt(Widths(i) * 1440))
                    For Each line As String In all(r)(i).Split(ControlChars.Lf)
                        body.AppendFormat("<w:p><w:r><w:rPr>{0}<w:sz w:val=""16""/></w:rPr><w:t xml:space=""preserve"">{1}</w:t></w:r></w:p>", If(r = 0, "<w:b/>", ""), XmlText(line))
                    Next
                    body.Append("</w:tc>")
                Next
                body.Append("</w:tr>")
            Next
            body.AppendFormat("</w:tbl><w:sectPr><w:pgSz w:w=""{0}"" w:h=""{1}""{2}/><w:pgMar w:top=""720"" w:right=""720"" w:bottom=""720"" w:left=""720""/></w:sectPr>",
                              CInt(Paper.Size.Width * 1440), CInt(Paper.Size.Height * 1440), If(Paper.Landscape, " w:orient=""landscape""", ""))
            Using stream As New MemoryStream()
                Using zip As New ZipArchive(stream, ZipArchiveMode.Create, True)
                    AddEntry(zip, "[Content_Types].xml", "<?xml version=""1.0"" encoding=""UTF-8""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/word/document.xml"" ContentType=""application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml""/></Types>")
                    AddEntry(zip, "_rels/.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""word/document.xml""/></Relationships>")
                    AddEntry(zip, "word/document.xml", "<?xml version=""1.0"" encoding=""UTF-8""?><w:document " & W & "><w:body>" & body.ToString() & "</w:body></w:document>")
                End Using
                Return stream.ToArray()
            End Using
        End Function

        Private Shared Sub AddEntry(ByVal zip As ZipArchive, ByVal name As String, ByVal text As String)
            Using writer As New StreamWriter(zip.CreateEntry(name).Open(), New UTF8Encoding(False))
                writer.Write(text)
            End Using
        End Sub

#End Region

    End Class

End Namespace
