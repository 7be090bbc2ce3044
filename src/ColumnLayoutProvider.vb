''' <summary>
''' Lays out a report from the study's column list by loading ReportColumnInfo entries and summing
''' their widths. Each existing heading is sized to (avg / total) times the draw-area width, which
''' reduces to the draw width divided by the number of loaded columns. For example, widths 100, 200
''' and 300 give a total of 600 and an average of 200, so each heading gets one third of the draw
''' area at height 15. The first heading's styles are captured, and equality filters are added for
''' each non-empty session, node, and either parameter and guide word or deviation ID, depending on
''' UseParameterGuideWords. All existing headings are then hidden before
''' ReportColumnInfo.BuildReport receives the columns, total and styles.
''' </summary>
Class ColumnLayoutProvider
    Implements IReportGenerator

    Friend Sub Generate(ByVal design As Calbezo.Reporting.Reports.Design, ByVal study As Calbezo.Hazop.Data.Hazop) Implements IReportGenerator.Generate
        With design

            Dim parameterField As List(Of ReportColumnInfo) = ReportColumnInfo.LoadColumns(study)

            Dim total As Single = 0
            Dim count As Integer = 0
            For Each field As ReportColumnInfo In parameterField
                total += field.Column.Width
                count += 1
            Next
            Dim avg As Double = total / count

            For Each column As Calbezo.Reporting.Reports.TextColumnReport.ColumnHeading In .ColumnHeadings
                column.Size = New Size(CInt((avg / total) * .Paper.DrawArea.Width), 15)
            Next

            Dim headingStyle As Calbezo.Reporting.TextStyle = Nothing
            Dim columnStyle As Calbezo.Reporting.TextStyle = Nothing

            If .ColumnHeadings.Count > 0 Then
                headingStyle = CType(.ColumnHeadings(0), Calbezo.Reporting.TextFrameless).Style
                columnStyle = CType(.ColumnHeadings(0).Column, Calbezo.Reporting.TextFrameless).Style
            End If

            If study.Settings.StudySessionID <> Guid.Empty Then
                ReportColumnInfo.ApplyColumnFilter(design, "SessionID", Calbezo.Reporting.Filter.FilterType.Equals, study.Settings.StudySessionID)
            End If
            If study.Settings.StudyNodeID <> Guid.Empty Then
                ReportColumnInfo.ApplyColumnFilter(design, "NodeID", Calbezo.Reporting.Filter.FilterType.Equals, study.Settings.StudyNodeID)
            End If
            If study.Setup.SetupDeviations.UseParameterGuideWords Then
                If study.Settings.StudyParameterID <> Guid.Empty Then
                    ReportColumnInfo.ApplyColumnFilter(design, "ParameterID", Calbezo.Reporting.Filter.FilterType.Equals, study.Settings.StudyParameterID)
                End If
                If study.Settings.StudyGuideWordID <> Guid.Empty Then
                    ReportColumnInfo.ApplyColumnFilter(design, "GuideWordID", Calbezo.Reporting.Filter.FilterType.Equals, study.Settings.StudyGuideWordID)
                End If
            Else
                If study.Settings.StudyDeviationID <> Guid.Empty Then
                    ReportColumnInfo.ApplyColumnFilter(design, "DeviationID", Calbezo.Reporting.Filter.FilterType.Equals, study.Settings.StudyDeviationID)
                End If
            End If

            'hiding the parts that we dont need
            For Each column As Calbezo.Reporting.Reports.TextColumnReport.ColumnHeading In .ColumnHeadings
                column.Visible = False
            Next

            ReportColumnInfo.BuildReport(design, study, parameterField, total, headingStyle, columnStyle)

        End With
    End Sub
End Class
