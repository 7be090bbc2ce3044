' Adds report headings for the visible custom fields of one collection (deviation details, causes,
' consequences or safeguards) and for the visible study grid custom columns. It then sets the
' visibility of the five built-in collection columns. The chosen collection's own column is always
' hidden, and every other one is shown only while the matching study grid column is visible. The
' cause, consequence and detail visibility classes call it, each with its own mode.
Imports Calbezo.Hazop.ControlCollections
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting
Imports Calbezo.Reporting.Reports

Friend Class ColumnProviderBase
    Friend Sub ApplyCollectionVisibility(ByVal mode As CollectionMode, ByVal reportDesign As Design, ByVal project As Calbezo.Hazop.Data.Hazop)
        With reportDesign
            Dim showCauses As Boolean = True
            Dim showConsequences As Boolean = True
            Dim showSafeguards As Boolean = True
            Dim showActions As Boolean = True
            Dim showDeviationDetails As Boolean = True
            Dim customFields As List(Of CustomField) = Nothing
            Dim prefix As String = ""
            ' Only these four modes set the field list and the prefix, and the loop below needs a
            ' list from one of them.
            If mode = CollectionMode.DeviationDetail Then
                customFields = project.Setup.SetupCustomDeviationDetail.GetCustomFields
                prefix = "deviation details"
                showDeviationDetails = False
            ElseIf mode = CollectionMode.Cause Then
                customFields = project.Setup.SetupCustomCause.GetCustomFields
                prefix = "causes"
                showCauses = False
            ElseIf mode = CollectionMode.Consequence Then
                customFields = project.Setup.SetupCustomConsequence.GetCustomFields
                prefix = "consequences"
                showConsequences = False
            ElseIf mode = CollectionMode.Safeguard Then
                customFields = project.Setup.SetupCustomSafeguard.GetCustomFields
                prefix = "safeguards"
                showSafeguards = False
            End If
            ' Column names join the prefix, a dot and the label, so a visible cause field labelled
            ' Severity becomes "causes.Severity".
            For Each field As CustomField In customFields
                If field.Visible Then
                    ColumnFactory.AddColumnHeading(reportDesign, field.Type, prefix & "." & field.Label, field.Label)
                End If
            Next
            customFields = project.Setup.SetupStudyGrid.CustomColumns.GetCustomFields
            For Each studyField As CustomField In customFields
                If studyField.Visible Then
                    ColumnFactory.AddColumnHeading(reportDesign, studyField.Type, "study records." & studyField.Label, studyField.Label)
                End If
            Next
            ' These checks can only clear flags, so the flag turned off for the chosen mode stays
            ' off. For example, Cause mode with the grid's Safeguards hidden hides Causes and
            ' Safeguards, and the grid settings decide the other three.
            If Not project.Setup.SetupStudyGrid.DeviationDetails.Visible Then
                showDeviationDetails = False
            End If
            If Not project.Setup.SetupStudyGrid.Causes.Visible Then
                showCauses = False
            End If
            If Not project.Setup.SetupStudyGrid.Consequences.Visible Then
                showConsequences = False
            End If
            If Not project.Setup.SetupStudyGrid.Safeguards.Visible Then
                showSafeguards = False
            End If
            If Not project.Setup.SetupStudyGrid.Actions.Visible Then
                showActions = False
            End If
            ' The design must hold headings named exactly these five, each one a Location, or
            ' setting Visible fails.
            CType(.ColumnHeadings.FindByColumnName("Deviation Details"), Location).Visible = showDeviationDetails
            CType(.ColumnHeadings.FindByColumnName("Causes"), Location).Visible = showCauses
            CType(.ColumnHeadings.FindByColumnName("Consequences"), Location).Visible = showConsequences
            CType(.ColumnHeadings.FindByColumnName("Safeguards"), Location).Visible = showSafeguards
            CType(.ColumnHeadings.FindByColumnName("Actions"), Location).Visible = showActions
        End With
    End Sub
End Class
