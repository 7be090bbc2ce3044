''' <summary>
''' Delegates entirely to the inherited ApplyCollectionVisibility, passing the Safeguard collection
''' mode along with the design and study.
''' </summary>
Class SafeguardColumnsProvider
    Inherits ColumnProviderBase
    Implements IReportGenerator

    Friend Sub Generate(ByVal design As Calbezo.Reporting.Reports.Design, ByVal study As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        ApplyCollectionVisibility(Calbezo.Hazop.ControlCollections.CollectionMode.Safeguard, design, study)
    End Sub
End Class
