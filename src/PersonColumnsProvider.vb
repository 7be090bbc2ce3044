' Always adds columns for visible person and company custom fields. It then adds action and task
' field columns only when the lowercased SQL query mentions those tables. The two checks are
' independent, so a query naming both gets both sets, actions first.
Imports Calbezo.Hazop.Data

Class PersonColumnsProvider
    Inherits ColumnProviderBase
    Implements IReportGenerator

    Friend Sub Generate(ByVal design As Calbezo.Reporting.Reports.Design, ByVal study As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        With design

            Dim parameterField As List(Of CustomField) = study.Setup.SetupCustomPerson.GetCustomFields

            For Each field As CustomField In parameterField
                If field.Visible Then
                    ColumnFactory.AddColumnHeading(design, field.Type, "persons." & field.Label, field.Label)
                End If
            Next

            parameterField = study.Setup.SetupCustomCompany.GetCustomFields

            For Each field As CustomField In parameterField
                If field.Visible Then
                    ColumnFactory.AddColumnHeading(design, field.Type, "companies." & field.Label, field.Label)
                End If
            Next

            ' This is a plain substring test on the lowercased query, so any occurrence of
            ' "actions" anywhere in the text qualifies.
            If .Query.SQLQuery.ToLower.Contains("actions") Then
                parameterField = study.Setup.SetupCustomAction.GetCustomFields
                For Each field As CustomField In parameterField
                    If field.Visible Then
                        ColumnFactory.AddColumnHeading(design, field.Type, "actions." & field.Label, field.Label)
                    End If
                Next
            End If

            ' This check runs whether or not the actions check matched.
            If .Query.SQLQuery.ToLower.Contains("tasks") Then
                parameterField = study.Setup.SetupCustomTask.GetCustomFields
                For Each field As CustomField In parameterField
                    If field.Visible Then
                        ColumnFactory.AddColumnHeading(design, field.Type, "tasks." & field.Label, field.Label)
                    End If
                Next
            End If

        End With
    End Sub
End Class
