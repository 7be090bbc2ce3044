' Runs the shared base routine in deviation detail mode, just as DetailColumnVisibility does: it
' hides Deviation Details and adds the visible custom field headings.
Imports Calbezo.Hazop.ControlCollections
Imports Calbezo.Reporting.Reports

Friend Class DeviationDetailColumnVisibility
    Inherits ColumnProviderBase
    Implements IReportGenerator

    Friend Sub Generate(ByVal reportDesign As Design, ByVal project As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        ApplyCollectionVisibility(CollectionMode.DeviationDetail, reportDesign, project)
    End Sub

End Class
