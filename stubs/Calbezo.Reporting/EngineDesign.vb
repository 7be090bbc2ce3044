' Stand-in for the report design model of the maker's report library Calbezo.Reporting: a report
' design (column headings, query, paper), its user-code columns, and the report definition file
' (.haz-repx) that holds it. The file format is this stand-in's own, plain XML:
'   <Report Title="..." Landscape="false" Paper="A4|Letter">
'     <Query Name="standard query name">optional SQL; without it the standard query's SQL is used</Query>
'     <QueryColumn Name="..." Type="Text" />
'     <UserCode Name="..." ID="guid" ReturnType="Formatting">code</UserCode>
'     <Column Name="query column" Heading="text" Width="inches" Visible="true" Type="Text"
'             Format="None" Filter="None" Value1="" Value2="" UserCodeID="guid" />
'   </Report>
Imports System.Drawing
Imports System.Globalization
Imports System.Xml.Linq

Namespace Calbezo.Reporting.UserCode

    Public Class QueryColumn
        Public BaseColumnName As String = ""
        Public ColumnName As String = ""
        Public Visible As Boolean = True
        Public Type As DataSource.Column.DataType = DataSource.Column.DataType.Text

        Public Sub New()
        End Sub

        Public Sub New(ByVal columnName As String, ByVal visible As Boolean, ByVal type As DataSource.Column.DataType)
            Me.ColumnName = columnName
            Me.BaseColumnName = columnName
            Me.Visible = visible
            Me.Type = type
        End Sub

        ''' <summary>The name as a code identifier: letters, digits and underscores.</summary>
        Public ReadOnly Property SafeColumnName As String
            Get
                Return System.Text.RegularExpressions.Regex.Replace(ColumnName, "[^A-Za-z0-9_]", "_")
            End Get
        End Property
    End Class

    Public Class Execution
        Public Enum ReturnTypeOptions
            Value = 0
            Formatting = 1
        End Enum
    End Class

    Public Class UserCodeColumn
        Public ID As Guid = Guid.NewGuid()
        Public Name As String = ""
        Public Code As String = ""
        Public ReturnType As Execution.ReturnTypeOptions = Execution.ReturnTypeOptions.Value
    End Class

    Public Class UserCode
        Public QueryColumns As New List(Of QueryColumn)
        Public UserCodeColumns As New List(Of UserCodeColumn)
    End Class

End Namespace

Namespace Calbezo.Reporting.Reports

    Public Class Query
        Public Name As String = ""
        Public SQLQuery As String = ""
        Public UserCode As New UserCode.UserCode()
    End Class

    ''' <summary>Page size and margins in inches; DrawArea is the printable part.</summary>
    Public Class Paper
        Public Shared ReadOnly Letter As New SizeF(8.5F, 11)
        Public Landscape As Boolean
        Public PaperSize As SizeF = New SizeF(8.27F, 11.69F)
        Public Margins As New Margins(0.5F, 0.5F, 0.5F, 0.5F)

        Public ReadOnly Property Size As SizeF
            Get
                Return If(Landscape, New SizeF(PaperSize.Height, PaperSize.Width), PaperSize)
            End Get
        End Property

        Public ReadOnly Property DrawArea As RectangleF
            Get
                Return New RectangleF(Margins.Left, Margins.Top, Size.Width - Margins.Width, Size.Height - Margins.Height)
            End Get
        End Property
    End Class

    Public Class FilterSort
        Public Filter As New Filter()
    End Class

    ''' <summary>The cells of a column heading.</summary>
    Public Class TextColumn
        Inherits TextFrameless
        Public Format As New Format()
        Public FilterSort As New FilterSort()
    End Class

    Public Class TextColumnReport
        Public Class ColumnHeading
            Inherits TextFrameless

            Public Text As String = ""
            Public Column As New TextColumn()
            Public QueryColumn As New UserCode.QueryColumn()
            Public UserCodeColumnID As Guid = Guid.Empty
            Private ReadOnly _design As Design

            Public Sub New(ByVal design As Design)
                _design = design
                Width = 1
                Height = 15
                Style.Font.Style = FontStyle.Bold
                Style.BackColor = New Color(System.Drawing.Color.Gainsboro)
            End Sub

            Public Property Size As SizeF
                Get
                    Return New SizeF(Width, Height)
                End Get
                Set(ByVal value As SizeF)
                    Width = value.Width
                    Height = value.Height
                End Set
            End Property
        End Class
    End Class

    Public Class ColumnHeadings
        Inherits List(Of TextColumnReport.ColumnHeading)

        Public Function FindByColumnName(ByVal columnName As String) As TextColumnReport.ColumnHeading
            Return Find(Function(h) String.Equals(h.QueryColumn.ColumnName, columnName, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Scales the visible columns so that together they fill the paper's draw area.</summary>
        Public Sub UpdateWidths(ByVal paper As Paper, ByVal column As TextColumnReport.ColumnHeading)
            Dim total As Single = 0
            For Each h As TextColumnReport.ColumnHeading In Me
                If h.Visible Then total += h.Width
            Next
            If total <= 0 OrElse Single.IsNaN(total) OrElse Single.IsInfinity(total) Then Return
            Dim factor As Single = paper.DrawArea.Width / total
            For Each h As TextColumnReport.ColumnHeading In Me
                If h.Visible Then h.Width *= factor
            Next
        End Sub
    End Class

    Public Class Design
        Public Enum ReportType
            Custom = 0
            TextColumn = 1
        End Enum

        Public Title As String = ""
        Public Type As ReportType = ReportType.TextColumn
        Public ColumnHeadings As New ColumnHeadings()
        Public Query As New Query()
        Public Paper As New Paper()

        ''' <summary>Places the visible headings side by side from the left of the draw area.</summary>
        Public Sub LoadLocations()
            Dim x As Single = Paper.DrawArea.Left
            For Each h As TextColumnReport.ColumnHeading In ColumnHeadings
                h.X = x
                h.Y = Paper.DrawArea.Top
                If h.Visible Then x += h.Width
            Next
        End Sub

        ''' <summary>Reads a report definition file. A query without SQL takes the standard query's.</summary>
        Public Shared Function Load(ByVal fileName As String, ByVal source As DataSource.Source) As Design
            Dim root As XElement = XDocument.Load(fileName).Root
            Dim d As New Design()
            d.Title = If(root.@Title, IO.Path.GetFileNameWithoutExtension(fileName))
            d.Paper.Landscape = (root.@Landscape = "true")
            If root.@Paper = "Letter" Then d.Paper.PaperSize = Paper.Letter
            Dim q As XElement = root.Element("Query")
            If q IsNot Nothing Then
                d.Query.Name = If(q.@Name, "")
                d.Query.SQLQuery = q.Value.Trim()
            End If
            If d.Query.SQLQuery = "" AndAlso source IsNot Nothing AndAlso source.FindStandardQuery(d.Query.Name) IsNot Nothing Then
                d.Query.SQLQuery = source.FindStandardQuery(d.Query.Name).SQL
            End If
            For Each e As XElement In root.Elements("QueryColumn")
                d.Query.UserCode.QueryColumns.Add(New UserCode.QueryColumn(e.@Name, True, ParseEnum(Of DataSource.Column.DataType)(e.@Type)))
            Next
            For Each e As XElement In root.Elements("UserCode")
                d.Query.UserCode.UserCodeColumns.Add(New UserCode.UserCodeColumn() With {.Name = e.@Name, .ID = New Guid(e.@ID), .Code = e.Value, .ReturnType = ParseEnum(Of UserCode.Execution.ReturnTypeOptions)(e.@ReturnType)})
            Next
            For Each e As XElement In root.Elements("Column")
                Dim h As New TextColumnReport.ColumnHeading(d)
                h.QueryColumn.ColumnName = e.@Name
                h.QueryColumn.BaseColumnName = If(e.@BaseName, e.@Name)
                h.QueryColumn.Type = ParseEnum(Of DataSource.Column.DataType)(e.@Type)
                h.Text = If(e.@Heading, e.@Name)
                h.Width = If(e.@Width Is Nothing, 1, Single.Parse(e.@Width, CultureInfo.InvariantCulture))
                h.Visible = (e.@Visible <> "false")
                h.Column.Format.Type = ParseEnum(Of Format.FormatType)(e.@Format)
                h.Column.FilterSort.Filter.Type = ParseEnum(Of Filter.FilterType)(e.@Filter)
                h.Column.FilterSort.Filter.Value1 = If(e.@Value1, "")
                h.Column.FilterSort.Filter.Value2 = If(e.@Value2, "")
                If e.@UserCodeID IsNot Nothing Then h.UserCodeColumnID = New Guid(e.@UserCodeID)
                d.ColumnHeadings.Add(h)
            Next
            Return d
        End Function

        Public Sub Save(ByVal fileName As String)
            Dim root As New XElement("Report", New XAttribute("Title", Title), New XAttribute("Landscape", If(Paper.Landscape, "true", "false")),
                                     New XAttribute("Paper", If(Paper.PaperSize = Paper.Letter, "Letter", "A4")),
                                     New XElement("Query", New XAttribute("Name", Query.Name), Query.SQLQuery))
            For Each c As UserCode.QueryColumn In Query.UserCode.QueryColumns
                root.Add(New XElement("QueryColumn", New XAttribute("Name", c.ColumnName), New XAttribute("Type", c.Type.ToString())))
            Next
            For Each c As UserCode.UserCodeColumn In Query.UserCode.UserCodeColumns
                root.Add(New XElement("UserCode", New XAttribute("Name", c.Name), New XAttribute("ID", c.ID.ToString()), New XAttribute("ReturnType", c.ReturnType.ToString()), c.Code))
            Next
            For Each h As TextColumnReport.ColumnHeading In ColumnHeadings
                Dim e As New XElement("Column", New XAttribute("Name", h.QueryColumn.ColumnName), New XAttribute("BaseName", h.QueryColumn.BaseColumnName),
                                      New XAttribute("Heading", h.Text), New XAttribute("Width", h.Width.ToString(CultureInfo.InvariantCulture)),
                                      New XAttribute("Visible", If(h.Visible, "true", "false")), New XAttribute("Type", h.QueryColumn.Type.ToString()),
                                      New XAttribute("Format", h.Column.Format.Type.ToString()), New XAttribute("Filter", h.Column.FilterSort.Filter.Type.ToString()),
                                      New XAttribute("Value1", h.Column.FilterSort.Filter.Value1), New XAttribute("Value2", h.Column.FilterSort.Filter.Value2))
                If h.UserCodeColumnID <> Guid.Empty Then e.Add(New XAttribute("UserCodeID", h.UserCodeColumnID.ToString()))
                root.Add(e)
            Next
            Call New XDocument(root).Save(fileName)
        End Sub

        Private Shared Function ParseEnum(Of T As Structure)(ByVal text As String) As T
            Dim result As T
            If text Is Nothing OrElse Not [Enum].TryParse(text, True, result) Then Return Nothing
            Return result
        End Function
    End Class

End Namespace

Namespace Calbezo.Reporting.Reports.Export
    Public Class ExportControl
        Public Enum ExportType
            eExportTypePDF = 0
            eExportTypeRTF = 1
            eExportTypeOOXML = 2
        End Enum
    End Class
End Namespace
