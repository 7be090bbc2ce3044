' Adds a heading for each visible custom field that fits the design's SQL query. The query is
' lowercased and tested for "parameters", then "deviations", then "drawings". The first match
' wins, so a query naming several tables is handled by the earliest matching branch. Every branch
' begins with node fields under the "nodes." prefix and then adds the matched entity's fields.
' Each column name is the table prefix plus the field label, and the caption is the bare label.
Imports Calbezo.Hazop.Data

Class CustomFieldColumnsProvider
    Inherits ColumnProviderBase
    Implements IReportGenerator

    Friend Sub Generate(ByVal design As Calbezo.Reporting.Reports.Design, ByVal study As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        With design

            ' A query containing "parameters" takes this branch even if it also mentions
            ' deviations or drawings. Node, parameter and guide word fields are added in that
            ' order.
            If .Query.SQLQuery.ToLower.Contains("parameters") Then
                Dim parameterField As List(Of CustomField) = study.Setup.SetupCustomNode.GetCustomFields

                For Each field As CustomField In parameterField
                    If field.Visible Then
                        ColumnFactory.AddColumnHeading(design, field.Type, "nodes." & field.Label, field.Label)
                    End If
                Next

                parameterField = study.Setup.SetupCustomParameter.GetCustomFields

                For Each field As CustomField In parameterField
                    If field.Visible Then
                        ColumnFactory.AddColumnHeading(design, field.Type, "parameters." & field.Label, field.Label)
                    End If
                Next

                parameterField = study.Setup.SetupCustomGuideWord.GetCustomFields

                For Each field As CustomField In parameterField
                    If field.Visible Then
                        ' The guide word table name contains a space, so it is bracketed in the
                        ' column name.
                        ColumnFactory.AddColumnHeading(design, field.Type, "[guide words]." & field.Label, field.Label)
                    End If
                Next
            ' This branch is reached only when "parameters" is absent from the query text.
            ElseIf .Query.SQLQuery.ToLower.Contains("deviations") Then
                Dim parameterField As List(Of CustomField) = study.Setup.SetupCustomNode.GetCustomFields

                For Each field As CustomField In parameterField
                    If field.Visible Then
                        ColumnFactory.AddColumnHeading(design, field.Type, "nodes." & field.Label, field.Label)
                    End If
                Next

                parameterField = study.Setup.SetupCustomDeviation.GetCustomFields

                For Each field As CustomField In parameterField
                    If field.Visible Then
                        ColumnFactory.AddColumnHeading(design, field.Type, "deviations." & field.Label, field.Label)
                    End If
                Next
            ' This branch is reached only when neither "parameters" nor "deviations" appears in
            ' the query.
            ElseIf .Query.SQLQuery.ToLower.Contains("drawings") Then
                Dim parameterField As List(Of CustomField) = study.Setup.SetupCustomNode.GetCustomFields

                For Each field As CustomField In parameterField
                    If field.Visible Then
                        ColumnFactory.AddColumnHeading(design, field.Type, "nodes." & field.Label, field.Label)
                    End If
                Next

                parameterField = study.Setup.SetupCustomDrawing.GetCustomFields

                For Each field As CustomField In parameterField
                    If field.Visible Then
                        ColumnFactory.AddColumnHeading(design, field.Type, "drawings." & field.Label, field.Label)
                    End If
                Next
            Else
                ' When no known table appears in the query, node fields get no table prefix. For
                ' example, a visible node field labelled Area becomes column "Area" rather than
                ' "nodes.Area".
                Dim parameterField As List(Of CustomField) = study.Setup.SetupCustomNode.GetCustomFields

                For Each field As CustomField In parameterField
                    If field.Visible Then
                        ColumnFactory.AddColumnHeading(design, field.Type, field.Label, field.Label)
                    End If
                Next
            End If

        End With
    End Sub
End Class
