' Hides the built-in Causes column and adds the visible cause and study record custom field
' headings through the shared base routine.
Imports Calbezo.Hazop.ControlCollections
Imports Calbezo.Reporting.Reports

Friend Class CauseColumnVisibility
    Inherits ColumnProviderBase
    Implements IReportGenerator

    Friend Sub Generate(ByVal reportDesign As Design, ByVal project As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        ApplyCollectionVisibility(CollectionMode.Cause, reportDesign, project)
    End Sub
End Class
