' Hides the built-in Consequences column and adds the visible consequence and study record custom
' field headings through the shared base routine.
Imports Calbezo.Hazop.ControlCollections
Imports Calbezo.Reporting.Reports

Friend Class ConsequenceColumnVisibility
    Inherits ColumnProviderBase
    Implements IReportGenerator

    Friend Sub Generate(ByVal reportDesign As Design, ByVal project As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        ApplyCollectionVisibility(CollectionMode.Consequence, reportDesign, project)
    End Sub
End Class
