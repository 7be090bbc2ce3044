' Builds report column headings and whole reports. AddColumnHeading appends one heading bound to a
' query column and copies the styles of the first existing heading, so added columns match the
' ones already there. BuildReport creates a read-only preview report definition and lets an
' IReportGenerator add or reshape columns. It then recalculates widths, binds the designer's data
' source, loads locations and saves. The generators in the other files call AddColumnHeading from
' their Generate methods.
Imports Calbezo.Hazop.Data

Friend Class ColumnFactory

    Friend Shared Sub AddColumnHeading(ByVal design As Calbezo.Reporting.Reports.Design, ByVal fieldType As CustomFieldType, ByVal columnName As String, ByVal caption As String)
        Dim headingStyle As Calbezo.Reporting.TextStyle = Nothing
        Dim columnStyle As Calbezo.Reporting.TextStyle = Nothing
        ' Styles are read from the first heading before the new one is added. On an empty design
        ' both stay Nothing, and the new column keeps its default styles.
        If design.ColumnHeadings.Count > 0 Then
            headingStyle = CType(design.ColumnHeadings(0), Calbezo.Reporting.TextFrameless).Style
            columnStyle = CType(design.ColumnHeadings(0).Column, Calbezo.Reporting.TextFrameless).Style
        End If

        Dim column As Calbezo.Reporting.Reports.TextColumnReport.ColumnHeading
        column = New Calbezo.Reporting.Reports.TextColumnReport.ColumnHeading(design)
        column.Visible = False
        column.QueryColumn.BaseColumnName = columnName
        column.QueryColumn.ColumnName = columnName
        ' The report data type is derived from the custom field type. Only DateTime fields also
        ' get a DateTime display format on the column.
        column.QueryColumn.Type = CustomField.GetReportDataType(fieldType)
        If fieldType = CustomFieldType.DateTime Then
            column.Column.Format.Type = Calbezo.Reporting.Format.FormatType.DateTime
        End If
        column.Text = caption
        column.Visible = True

        If headingStyle IsNot Nothing Then
            column.Style = headingStyle
        End If

        If columnStyle IsNot Nothing Then
            column.Column.Style = columnStyle
        End If

        design.ColumnHeadings.Add(column)
    End Sub

    Friend Shared Sub BuildReport(ByVal generator As IReportGenerator, ByVal reportName As String, ByVal designer As Calbezo.Reporting.ControlReportDesigner, ByVal study As Calbezo.Hazop.Data.Hazop)
        Dim definition As New Calbezo.Reporting.ReportDefinition
        definition.ReadWrite = False
        definition.InPreview = True
        definition.NewReport = False
        definition.UpdateNames(reportName)

        Dim report As New Calbezo.Reporting.ControlReport(designer, False, Calbezo.Reporting.Reports.Design.ReportType.Custom, False, definition)

        With report.Design

            ' Generate runs before the widths are recalculated, so any columns it adds or resizes
            ' are included in the UpdateWidths pass against the paper.
            generator.Generate(report.Design, study)

            .ColumnHeadings.UpdateWidths(.Paper, Nothing)
            report.DataSource = designer.DataSource

            ' Locations are loaded only after widths and the data source are set, and Save comes
            ' last.
            report.Design.LoadLocations()
            report.Save()

        End With
    End Sub
End Class
