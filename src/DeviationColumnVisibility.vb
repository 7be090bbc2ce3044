' Adds a report column heading for each visible deviation custom field. It uses the bare label as
' the column name, where the other providers put a collection prefix such as "causes." before it.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting.Reports

Friend Class DeviationColumnVisibility
    Inherits ColumnProviderBase
    Implements IReportGenerator

    Friend Sub Generate(ByVal reportDesign As Design, ByVal project As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        Dim customFields As List(Of CustomField) = project.Setup.SetupCustomDeviation.GetCustomFields
        For Each field As CustomField In customFields
            If field.Visible Then
                ColumnFactory.AddColumnHeading(reportDesign, field.Type, field.Label, field.Label)
            End If
        Next
    End Sub
End Class
