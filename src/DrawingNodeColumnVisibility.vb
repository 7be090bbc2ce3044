' Adds report column headings for the visible drawing custom fields, named with a "drawings."
' prefix, and then for the visible node custom fields, named with a "nodes." prefix. It never
' changes the built-in collection columns.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting.Reports

Friend Class DrawingNodeColumnVisibility
    Inherits ColumnProviderBase
    Implements IReportGenerator

    Friend Sub Generate(ByVal reportDesign As Design, ByVal project As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        Dim customFields As List(Of CustomField) = project.Setup.SetupCustomDrawing.GetCustomFields
        For Each drawingField As CustomField In customFields
            If drawingField.Visible Then
                ColumnFactory.AddColumnHeading(reportDesign, drawingField.Type, "drawings." & drawingField.Label, drawingField.Label)
            End If
        Next
        ' The same list variable is reused for the node fields, after every drawing heading has
        ' been added.
        customFields = project.Setup.SetupCustomNode.GetCustomFields
        For Each nodeField As CustomField In customFields
            If nodeField.Visible Then
                ColumnFactory.AddColumnHeading(reportDesign, nodeField.Type, "nodes." & nodeField.Label, nodeField.Label)
            End If
        Next
    End Sub
End Class
