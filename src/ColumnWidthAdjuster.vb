' Gives every heading of a report design the same width, an equal share of the paper's draw area
' across the project's stored columns. It then passes those columns, their summed width and the
' first heading's text styles to ReportColumnInfo.BuildReport.
Imports Calbezo.Reporting
Imports Calbezo.Reporting.Reports

Friend Class ColumnWidthAdjuster
    Implements IReportGenerator

    Friend Sub Generate(ByVal reportDesign As Design, ByVal project As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        Dim columns As List(Of ReportColumnInfo) = ReportColumnInfo.LoadColumns(project)
        Dim totalWidth As Single = 0
        Dim columnCount As Integer = 0
        For Each columnData As ReportColumnInfo In columns
            totalWidth = totalWidth + columnData.Column.Width
            columnCount = columnCount + 1
        Next
        Dim averageWidth As Double = CDbl(totalWidth / CSng(columnCount))
        For Each heading As TextColumnReport.ColumnHeading In reportDesign.ColumnHeadings
            ' averageWidth / totalWidth equals 1 / columnCount. With 4 stored columns and a
            ' 600-wide draw area, each heading becomes 150 by 15, whatever the design's own
            ' heading count.
            heading.Size = New System.Drawing.Size(CInt((averageWidth / CDbl(totalWidth)) * CDbl(reportDesign.Paper.DrawArea.Width)), 15)
        Next heading
        Dim style As TextStyle = Nothing
        Dim columnStyle As TextStyle = Nothing
        ' Both styles stay Nothing when the design has no headings; otherwise they come from the
        ' first heading and its column.
        If reportDesign.ColumnHeadings.Count > 0 Then
            style = CType(reportDesign.ColumnHeadings(0), TextFrameless).Style
            columnStyle = CType(reportDesign.ColumnHeadings(0).Column, TextFrameless).Style
        End If
        ReportColumnInfo.BuildReport(reportDesign, project, columns, totalWidth, style, columnStyle)
    End Sub
End Class
