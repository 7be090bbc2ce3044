' Appends a heading for each visible parameter custom field, then for each visible guide word
' custom field, whatever the design's query holds. Column names are prefixed with "parameters."
' and "[guide words].", and each caption is the bare field label.
Imports Calbezo.Hazop.Data

Class ParameterColumnsProvider
    Inherits ColumnProviderBase
    Implements IReportGenerator

    Friend Sub Generate(ByVal design As Calbezo.Reporting.Reports.Design, ByVal study As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        Dim parameterField As List(Of CustomField) = study.Setup.SetupCustomParameter.GetCustomFields

        For Each field As CustomField In parameterField
            If field.Visible Then
                ColumnFactory.AddColumnHeading(design, field.Type, "parameters." & field.Label, field.Label)
            End If
        Next

        parameterField = study.Setup.SetupCustomGuideWord.GetCustomFields

        For Each field As CustomField In parameterField
            If field.Visible Then
                ColumnFactory.AddColumnHeading(design, field.Type, "[guide words]." & field.Label, field.Label)
            End If
        Next
    End Sub
End Class
