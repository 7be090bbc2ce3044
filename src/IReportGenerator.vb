''' <summary>
''' Builds the columns of a dynamic report's design from the study, before the report is run.
''' </summary>
Friend Interface IReportGenerator
    Sub Generate(ByVal design As Calbezo.Reporting.Reports.Design, ByVal study As Data.Hazop)
End Interface
