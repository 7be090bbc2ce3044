' Adds report column headings for the visible action custom fields, named "actions." plus the
' label. Then, for a report whose query name mentions study records or tasks, it also adds the
' visible custom fields of that kind, each with its own prefix. Hidden fields get no heading.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting.Reports

Friend Class ActionColumnVisibility

    Implements IReportGenerator

    Friend Sub Generate(ByVal reportDesign As Design, ByVal project As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        Dim customFields As List(Of CustomField) = project.Setup.SetupCustomAction.GetCustomFields
        Dim field As CustomField
        For Each field In customFields
            If field.Visible Then
                ColumnFactory.AddColumnHeading(reportDesign, field.Type, "actions." & field.Label, field.Label)
            End If
        Next
        ' The name is lowered before matching, so case does not matter. A name containing both
        ' phrases gets only study record columns, because that test comes first.
        If reportDesign.Query.Name.ToLower.Contains("study record") Then
            customFields = project.Setup.SetupStudyGrid.CustomColumns.GetCustomFields
            For Each field In customFields
                If field.Visible Then
                    ColumnFactory.AddColumnHeading(reportDesign, field.Type, "study records." & field.Label, field.Label)
                End If
            Next
        ElseIf reportDesign.Query.Name.ToLower.Contains("tasks") Then
            customFields = project.Setup.SetupCustomTask.GetCustomFields
            For Each field In customFields
                If field.Visible Then
                    ColumnFactory.AddColumnHeading(reportDesign, field.Type, "tasks." & field.Label, field.Label)
                End If
            Next
        End If
    End Sub
End Class
