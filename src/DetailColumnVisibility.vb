' Hides the built-in Deviation Details column and adds the visible deviation detail and study
' record custom field headings through the shared base routine.
Imports Calbezo.Hazop.ControlCollections
Imports Calbezo.Reporting.Reports

Friend Class DetailColumnVisibility
    Inherits ColumnProviderBase
    Implements IReportGenerator

    Friend Sub Generate(ByVal reportDesign As Design, ByVal project As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        ApplyCollectionVisibility(CollectionMode.DeviationDetail, reportDesign, project)
    End Sub

End Class
