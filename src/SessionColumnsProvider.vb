' Adds session custom field columns and picks the table prefix from the query. When the lowercased
' query mentions "participants", session fields go under "session." and are followed by visible
' person fields under "persons.". Otherwise session fields are prefixed "sessions." and no person
' fields are added.
Imports Calbezo.Hazop.Data

Class SessionColumnsProvider
    Implements IReportGenerator

    Friend Sub Generate(ByVal design As Calbezo.Reporting.Reports.Design, ByVal study As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        With design

            ' The singular "session." prefix is used only in this branch, while the else branch
            ' names the same fields with "sessions.".
            If .Query.SQLQuery.ToLower.Contains("participants") Then
                Dim parameterField As List(Of CustomField) = study.Setup.SetupCustomSession.GetCustomFields

                For Each field As CustomField In parameterField
                    If field.Visible Then
                        ColumnFactory.AddColumnHeading(design, field.Type, "session." & field.Label, field.Label)
                    End If
                Next

                parameterField = study.Setup.SetupCustomPerson.GetCustomFields

                For Each field As CustomField In parameterField
                    If field.Visible Then
                        ColumnFactory.AddColumnHeading(design, field.Type, "persons." & field.Label, field.Label)
                    End If
                Next
            Else
                Dim parameterField As List(Of CustomField) = study.Setup.SetupCustomSession.GetCustomFields

                For Each field As CustomField In parameterField
                    If field.Visible Then
                        ColumnFactory.AddColumnHeading(design, field.Type, "sessions." & field.Label, field.Label)
                    End If
                Next
            End If

        End With
    End Sub
End Class
