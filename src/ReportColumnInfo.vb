''' <summary>
''' Turns a study's grid setup into printed report columns. LoadColumns probes each display index in
''' turn through GetColumn and its helpers, which match a grid column to that index and tag it as a
''' plain, collection, number, custom, risk-input or risk-output column. BuildReport then walks that
''' ordered list and adds a query column, a generated formatting script and a column heading to the
''' report design for each column it prints. It then adjusts the record-number heading and applies
''' the styles, adds a row filter and recalculates the widths. ApplyColumnFilter may also be called
''' on its own to attach a Guid filter to a design.
''' </summary>
Friend Class ReportColumnInfo
    ''' <summary>
    ''' Key for the column. For kinds with no generated script, BuildReport uses it directly as the
    ''' query column name, and for Standard-type risk columns it becomes the query column
    ''' identifier.
    ''' </summary>
    Friend Property Name As String
    ''' <summary>
    ''' Translated or custom-field label, printed only when the column's AlternateHeading is empty.
    ''' </summary>
    Friend Property Heading As String
    ''' <summary>
    ''' Grid column settings that BuildReport reads for width, alternate heading, type and custom
    ''' field.
    ''' </summary>
    Friend Property Column As Calbezo.Hazop.Data.StudyColumn
    ''' <summary>
    ''' Kind tag whose _kind decides how BuildReport emits the column. For risk kinds, _riskRanking
    ''' or _inputField carries the ranking data used to pick cell colours.
    ''' </summary>
    Friend Property Binding As Calbezo.Hazop.ControlStudyGrid.ColumnTag

    Friend Sub New(ByVal _columnID As String, ByVal _headingText As String, ByVal _studyColumn As Calbezo.Hazop.Data.StudyColumn, ByVal _columnBinding As Calbezo.Hazop.ControlStudyGrid.ColumnTag)
        Me.Name = _columnID
        Me.Heading = _headingText
        Me.Column = _studyColumn
        Me.Binding = _columnBinding
    End Sub

    ''' <summary>
    ''' Probing indexes in ascending order yields the list sorted by display index, and indexes that
    ''' no visible column claims are skipped.
    ''' </summary>
    Friend Shared Function LoadColumns(ByVal hazop As Calbezo.Hazop.Data.Hazop) As List(Of ReportColumnInfo)
        Dim newList As New List(Of ReportColumnInfo)

        ' The range runs from 0 to 15 + DefaultCount inclusive. With DefaultCount = 10, for
        ' example, indexes 0 through 25 are tried, so a column whose DisplayIndex lies outside
        ' that range is never listed.
        For i As Integer = 0 To 15 + AppUtilities.DefaultCount
            Dim col As ReportColumnInfo = GetColumn(hazop, i)
            If col IsNot Nothing Then newList.Add(col)
        Next

        Return newList
    End Function
    ''' <summary>
    ''' Expects the list from LoadColumns. gridWidth is the summed on-screen width used to scale
    ''' each column to the paper. A null cellStyle or headingStyle leaves that style unchanged.
    ''' </summary>
    Friend Shared Sub BuildReport(ByVal design As Calbezo.Reporting.Reports.Design, ByVal hazop As Calbezo.Hazop.Data.Hazop, ByVal myStudyColumns As List(Of ReportColumnInfo), ByVal gridWidth As Single, ByVal cellStyle As Calbezo.Reporting.TextStyle, ByVal headingStyle As Calbezo.Reporting.TextStyle)
        With design
            'Clear the query columns and user code columns
            design.Query.UserCode.QueryColumns.Clear()
            design.Query.UserCode.UserCodeColumns.Clear()

            Dim headingDisplay As Calbezo.Reporting.Reports.TextColumnReport.ColumnHeading
            For Each studyColumn As ReportColumnInfo In myStudyColumns
                Dim queryColumnName As String = ""
                Dim addColumn As Boolean = True
                Dim userCodeGuid As Guid = Guid.Empty
                'Define the Query Column Name
                If studyColumn.Binding._kind = Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Custom Then
                    queryColumnName = studyColumn.Column.CustomField.Label
                ElseIf studyColumn.Binding._kind = Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.RiskOutput Or studyColumn.Binding._kind = Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.RiskInput Then
                    Dim outputFieldIDText As String = String.Empty
                    ' A risk column built from a fixed grid column, such as Severity, is keyed by
                    ' Name, while one built from a custom column is keyed by its custom field
                    ' label.
                    If studyColumn.Column.Type = Calbezo.Hazop.Data.StudyColumn.ColumnType.Standard Then
                        outputFieldIDText = studyColumn.Name
                    Else
                        outputFieldIDText = studyColumn.Column.CustomField.Label
                    End If
                    Dim colq As New Calbezo.Reporting.UserCode.QueryColumn(outputFieldIDText, True, Calbezo.Reporting.DataSource.Column.DataType.Text)
                    design.Query.UserCode.QueryColumns.Add(colq)

                    ' Builds a script run per cell that sets the fill colour and then returns the
                    ' raw value. The heading is bound to this script instead of to the query
                    ' column directly.
                    Dim userCodeText As String = vbNewLine

                    If studyColumn.Binding._kind = Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.RiskOutput Then
                        ' Collects every output value that belongs to this ranking. Each one
                        ' becomes an if-block, so a cell whose text equals a value's Name, such as
                        ' "High", gets that value's colour.
                        Dim values As List(Of Calbezo.Hazop.Data.RiskRankingOutputFieldValue) = (From riskRankingOutputValue As Calbezo.Hazop.Data.RiskRankingOutputFieldValue In hazop.RiskRankingOutputFieldValues Where riskRankingOutputValue.ParentID = studyColumn.Binding._riskRanking.OutputFieldID).ToList
                        For Each item As Calbezo.Hazop.Data.RiskRankingOutputFieldValue In values
                            userCodeText += CreateColorsAndFillForText(colq.SafeColumnName, item.Name, item.Color.ToColor)
                        Next
                    Else
                        ' Input columns are painted unconditionally with the single colour of
                        ' their input field, whatever the cell's text.
                        userCodeText += CreateColorsAndFillForText(colq.SafeColumnName, studyColumn.Binding._inputField.Color.ToColor)
                    End If

                    ' The script must end by returning the column value, otherwise the cell would
                    ' print nothing even though it is coloured.
                    userCodeText += "return " & colq.SafeColumnName & vbNewLine


                    Dim userCodeColumn As New Calbezo.Reporting.UserCode.UserCodeColumn()
                    userCodeColumn.Code = userCodeText
                    userCodeColumn.Name = "Function_" & colq.SafeColumnName
                    ' A Formatting return type makes the script's style changes apply to the cell,
                    ' not just its return value.
                    userCodeColumn.ReturnType = Calbezo.Reporting.UserCode.Execution.ReturnTypeOptions.Formatting
                    design.Query.UserCode.UserCodeColumns.Add(userCodeColumn)
                    userCodeGuid = userCodeColumn.ID
                    ' The heading is bound by the script name "Function_" plus the safe column
                    ' name, and userCodeGuid is now set, so the user-code branch below is taken.
                    queryColumnName = userCodeColumn.Name
                ElseIf studyColumn.Binding._kind = Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Reference Then
                    ' Reference and Number kinds get no heading here. The record-number column
                    ' (Number kind) is instead handled further down by finding a heading already
                    ' in the design.
                    addColumn = False
                ElseIf studyColumn.Binding._kind = Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Number Then
                    addColumn = False
                Else
                    queryColumnName = studyColumn.Name
                End If

                If addColumn Then
                    headingDisplay = Nothing
                    headingDisplay = New Calbezo.Reporting.Reports.TextColumnReport.ColumnHeading(design)

                    ' A non-empty alternate heading from the grid setup wins over the translated
                    ' or label heading.
                    If studyColumn.Column.AlternateHeading = String.Empty Then
                        headingDisplay.Text = studyColumn.Heading
                    Else
                        headingDisplay.Text = studyColumn.Column.AlternateHeading
                    End If

                    ' Scales the grid width to the paper. For example, a width of 150 on a
                    ' 600-wide grid with a draw area 10 wide gives 2.5. The height is fixed at 15.
                    headingDisplay.Size = New SizeF(studyColumn.Column.Width / gridWidth * design.Paper.DrawArea.Width, 15)

                    ' An empty userCodeGuid means no script was made, so the heading binds
                    ' straight to a data column whose type follows the column kind.
                    If userCodeGuid = Guid.Empty Then
                        headingDisplay.QueryColumn.BaseColumnName = queryColumnName
                        headingDisplay.QueryColumn.ColumnName = queryColumnName
                        Select Case studyColumn.Binding._kind
                            Case Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.RiskInput, Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.RiskOutput
                                headingDisplay.QueryColumn.Type = Calbezo.Reporting.DataSource.Column.DataType.Text
                            Case Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Reference
                                headingDisplay.QueryColumn.Type = Calbezo.Reporting.DataSource.Column.DataType.Guid
                            Case Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Standard, Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Collection
                                headingDisplay.QueryColumn.Type = Calbezo.Reporting.DataSource.Column.DataType.RichText
                            Case Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Custom
                                ' A custom column takes its report data type from its custom
                                ' field's own type.
                                headingDisplay.QueryColumn.Type = Calbezo.Hazop.Data.CustomField.GetReportDataType(studyColumn.Binding._column.CustomField.Type)
                            Case Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Number
                                headingDisplay.QueryColumn.Type = Calbezo.Reporting.DataSource.Column.DataType.Number
                        End Select
                    Else
                        ' A script-bound heading only needs the script name and ID. No base column
                        ' or type is set on it.
                        headingDisplay.QueryColumn.ColumnName = queryColumnName
                        headingDisplay.UserCodeColumnID = userCodeGuid
                    End If

                    design.ColumnHeadings.Add(headingDisplay)
                End If
            Next

            ' Shows the record-number heading only when it is visible in the grid and a heading
            ' named "Record Number" already exists in the design. Its width is fixed at 0.4
            ' regardless of the grid width.
            If hazop.Setup.SetupStudyGrid.RecordNumber.Visible = True Then
                Dim recordCol As Calbezo.Reporting.Reports.TextColumnReport.ColumnHeading = design.ColumnHeadings.FindByColumnName("Record Number")
                If recordCol IsNot Nothing Then
                    recordCol.Visible = True
                    recordCol.Text = Calbezo.Hazop.Translation.TranslateText("N")
                    recordCol.Size = New SizeF(0.4, 15)
                End If
            End If

            ' Runs after every heading is added, so the styles reach both the new headings and any
            ' the design already held.
            For Each headingCol As Calbezo.Reporting.Reports.TextColumnReport.ColumnHeading In design.ColumnHeadings
                If cellStyle IsNot Nothing Then
                    headingCol.Style = cellStyle
                End If
                If headingStyle IsNot Nothing Then
                    ' CType throws if a heading's Column is not a TextFrameless.
                    CType(headingCol.Column, Calbezo.Reporting.TextFrameless).Style = headingStyle
                End If
            Next

            ' Rows whose parameter (or deviation, depending on the setup) Guid is empty are
            ' filtered out of the report.
            If hazop.Setup.SetupDeviations.UseParameterGuideWords = True Then
                ApplyColumnFilter(design, "ParameterID", Calbezo.Reporting.Filter.FilterType.NotEquals, Guid.Empty)
            Else
                ApplyColumnFilter(design, "DeviationID", Calbezo.Reporting.Filter.FilterType.NotEquals, Guid.Empty)
            End If
            ' Widths are recalculated last, after the record-number resize and any hidden filter
            ' column have been added.
            design.ColumnHeadings.UpdateWidths(design.Paper, Nothing)
        End With
    End Sub

    ''' <summary>
    ''' Builds one script block that fills the cell only when its value equals optionText. The
    ''' colour is written as New Color(A,R,G,B) from the ARGB bytes, for example New
    ''' Color(255,255,0,0) for opaque red.
    ''' </summary>
    Private Shared Function CreateColorsAndFillForText(ByVal actionDetailText As String, ByVal optionText As String, ByVal color As Color) As String
        Dim newText As String = String.Empty
        ' optionText is placed inside double quotes without escaping, so the comparison is a
        ' string equality in the generated script.
        newText += "if " + actionDetailText + " =""" + optionText + """ then " + vbNewLine
        newText += "style.Fill.Forecolor = New Color(" + color.A.ToString + "," + color.R.ToString + "," + color.G.ToString + "," + color.B.ToString + ")" & vbNewLine
        newText += "style.Fill.Type = FillType.Solid" & vbNewLine
        newText += "end if" & vbNewLine & vbNewLine

        Return newText
    End Function
    ''' <summary>
    ''' Unconditional form of the overload above. It emits the fill lines without an if-test, and
    ''' actionDetailText is not used in the text.
    ''' </summary>
    Private Shared Function CreateColorsAndFillForText(ByVal actionDetailText As String, ByVal color As Color) As String
        Dim newText As String = String.Empty
        newText += "style.Fill.Forecolor = New Color(" + color.A.ToString + "," + color.R.ToString + "," + color.G.ToString + "," + color.B.ToString + ")" & vbNewLine
        newText += "style.Fill.Type = FillType.Solid" & vbNewLine

        Return newText
    End Function

    ''' <summary>
    ''' Checks the fixed grid columns in a set order, then the custom columns. The first match for
    ''' displayIndex that yields a column wins, so if two columns share an index, only the earlier
    ''' one in this order is listed.
    ''' </summary>
    Private Shared Function GetColumn(ByVal hazop As Calbezo.Hazop.Data.Hazop, ByVal displayIndex As Integer) As ReportColumnInfo
        Dim tempColumn As ReportColumnInfo = Nothing
        With hazop.Setup.SetupStudyGrid
            ' Record Number and the collection columns test Visible here. Severity through
            ' CostRanking leave visibility to GetInputColumn and GetOutputColumn, which ignore it
            ' for risk-bound fields.
            If (.RecordNumber.Visible = True) And (.RecordNumber.DisplayIndex = displayIndex) Then
                tempColumn = New ReportColumnInfo("Record Number", Calbezo.Hazop.Translation.TranslateText("N"), New Calbezo.Hazop.Data.StudyColumn(.RecordNumber), New Calbezo.Hazop.ControlStudyGrid.ColumnTag(Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Number, Nothing, Nothing, .RecordNumber))
                If tempColumn IsNot Nothing Then
                    Return tempColumn
                End If
            End If

            ' A column matched by index that comes back as Nothing, for example a hidden one, does
            ' not end the search. Later checks may still claim the same index.
            If (.Severity.DisplayIndex = displayIndex) Then
                tempColumn = GetInputColumn(hazop, "Severity", Calbezo.Hazop.Translation.TranslateText("Severity"), .Severity)
                If tempColumn IsNot Nothing Then
                    Return tempColumn
                End If
            End If

            If (.Likelihood.DisplayIndex = displayIndex) Then
                tempColumn = GetInputColumn(hazop, "Likelihood", Calbezo.Hazop.Translation.TranslateText("Likelihood"), .Likelihood)
                If tempColumn IsNot Nothing Then
                    Return tempColumn
                End If
            End If

            If (.Comments.DisplayIndex = displayIndex) Then
                tempColumn = GetInputColumn(hazop, "Comments", Calbezo.Hazop.Translation.TranslateText("Comments"), .Comments)
                If tempColumn IsNot Nothing Then
                    Return tempColumn
                End If
            End If

            If (.SafetyRanking.DisplayIndex = displayIndex) Then
                tempColumn = GetOutputColumn(hazop, "Safety Ranking", Calbezo.Hazop.Translation.TranslateText("Safety Ranking"), .SafetyRanking)
                If tempColumn IsNot Nothing Then
                    Return tempColumn
                End If
            End If

            If (.CostRanking.DisplayIndex = displayIndex) Then
                tempColumn = GetOutputColumn(hazop, "Cost Ranking", Calbezo.Hazop.Translation.TranslateText("Cost Ranking"), .CostRanking)
                If tempColumn IsNot Nothing Then
                    Return tempColumn
                End If
            End If

            If (.DeviationDetails.Visible = True) And (.DeviationDetails.DisplayIndex = displayIndex) Then
                tempColumn = New ReportColumnInfo("Deviation Details", Calbezo.Hazop.Translation.TranslateText("Deviation Details"), New Calbezo.Hazop.Data.StudyColumn(.DeviationDetails), New Calbezo.Hazop.ControlStudyGrid.ColumnTag(Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Collection, Nothing, Nothing, .DeviationDetails))
                If tempColumn IsNot Nothing Then
                    Return tempColumn
                End If
            End If

            If (.Causes.Visible = True) And (.Causes.DisplayIndex = displayIndex) Then
                tempColumn = New ReportColumnInfo("Causes", Calbezo.Hazop.Translation.TranslateText("Causes"), New Calbezo.Hazop.Data.StudyColumn(.Causes), New Calbezo.Hazop.ControlStudyGrid.ColumnTag(Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Collection, Nothing, Nothing, .Causes))
                If tempColumn IsNot Nothing Then
                    Return tempColumn
                End If
            End If

            If (.Consequences.Visible = True) And (.Consequences.DisplayIndex = displayIndex) Then
                tempColumn = New ReportColumnInfo("Consequences", Calbezo.Hazop.Translation.TranslateText("Consequences"), New Calbezo.Hazop.Data.StudyColumn(.Consequences), New Calbezo.Hazop.ControlStudyGrid.ColumnTag(Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Collection, Nothing, Nothing, .Consequences))
                If tempColumn IsNot Nothing Then
                    Return tempColumn
                End If
            End If

            If (.Safeguards.Visible = True) And (.Safeguards.DisplayIndex = displayIndex) Then
                tempColumn = New ReportColumnInfo("Safeguards", Calbezo.Hazop.Translation.TranslateText("Safeguards"), New Calbezo.Hazop.Data.StudyColumn(.Safeguards), New Calbezo.Hazop.ControlStudyGrid.ColumnTag(Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Collection, Nothing, Nothing, .Safeguards))
                If tempColumn IsNot Nothing Then
                    Return tempColumn
                End If
            End If

            If (.Actions.Visible = True) And (.Actions.DisplayIndex = displayIndex) Then
                tempColumn = New ReportColumnInfo("Actions", Calbezo.Hazop.Translation.TranslateText("Actions"), New Calbezo.Hazop.Data.StudyColumn(.Actions), New Calbezo.Hazop.ControlStudyGrid.ColumnTag(Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Collection, Nothing, Nothing, .Actions))
                If tempColumn IsNot Nothing Then
                    Return tempColumn
                End If
            End If

            ' Custom columns are numbered from 1 to DefaultCount, and that number is passed on to
            ' build the "CustomField" keys.
            For studyRiskRankingIndex As Integer = 1 To AppUtilities.DefaultCount
                If .CustomColumns.Item(studyRiskRankingIndex).DisplayIndex = displayIndex Then
                    tempColumn = GetCustomColumn(hazop, .CustomColumns.Item(studyRiskRankingIndex), studyRiskRankingIndex)
                    If tempColumn IsNot Nothing Then
                        Return tempColumn
                    End If
                End If
            Next
        End With
        ' No column claims this index, so LoadColumns skips it.
        Return Nothing
    End Function

    ''' <summary>
    ''' Decides whether custom column n is a risk input, a risk output or a plain custom field by
    ''' looking up "CustomField" plus n in the risk rankings. An input match takes precedence over
    ''' an output match.
    ''' </summary>
    Private Shared Function GetCustomColumn(ByVal hazop As Calbezo.Hazop.Data.Hazop, ByVal studyColumn As Calbezo.Hazop.Data.StudyColumn, ByVal indexItem As Integer) As ReportColumnInfo
        Dim riskRankingInputField As Calbezo.Hazop.Data.RiskRankingInputField = hazop.RiskRankings.IsInputField("CustomField" + indexItem.ToString)
        Dim rikRankingOutputField As Calbezo.Hazop.Data.RiskRanking = hazop.RiskRankings.IsOutputField("CustomField" + indexItem.ToString)

        ' A custom field tied to no ranking is omitted when hidden and otherwise tagged Custom,
        ' keyed "customfield" plus n and headed by its label.
        If riskRankingInputField Is Nothing And rikRankingOutputField Is Nothing Then
            If studyColumn.CustomField.Visible = False Then
                Return Nothing
            Else
                Return New ReportColumnInfo("customfield" + indexItem.ToString, studyColumn.CustomField.Label, New Calbezo.Hazop.Data.StudyColumn(studyColumn), New Calbezo.Hazop.ControlStudyGrid.ColumnTag(Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Custom, Nothing, Nothing, studyColumn))
            End If
        Else
            ' The key passed on is lower-case, and GetInputColumn and GetOutputColumn repeat the
            ' lookup with it, so the kind they assign depends on that second lookup.
            If riskRankingInputField IsNot Nothing Then
                Return GetInputColumn(hazop, "customfield" + indexItem.ToString, studyColumn.CustomField.Label, studyColumn)
            Else
                Return GetOutputColumn(hazop, "customfield" + indexItem.ToString, studyColumn.CustomField.Label, studyColumn)
            End If
        End If
    End Function
    ''' <summary>
    ''' A column that is a ranking input becomes RiskInput and is returned even when hidden.
    ''' Otherwise it is a Standard column, returned only when visible.
    ''' </summary>
    Private Shared Function GetInputColumn(ByVal hazop As Calbezo.Hazop.Data.Hazop, ByVal inputFieldName As String, ByVal inputFieldHeading As String, ByVal studyColumn As Calbezo.Hazop.Data.StudyColumn) As ReportColumnInfo
        Dim riskRankingInputField As Calbezo.Hazop.Data.RiskRankingInputField = hazop.RiskRankings.IsInputField(inputFieldName)
        If riskRankingInputField Is Nothing Then
            If studyColumn.Visible = False Then
                Return Nothing
            Else
                Return New ReportColumnInfo(inputFieldName, inputFieldHeading, New Calbezo.Hazop.Data.StudyColumn(studyColumn), New Calbezo.Hazop.ControlStudyGrid.ColumnTag(Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Standard, Nothing, Nothing, studyColumn))
            End If
        Else
            ' The input field goes in the third ColumnTag argument, which BuildReport reads back
            ' as _inputField for its colour.
            Return New ReportColumnInfo(inputFieldName, inputFieldHeading, New Calbezo.Hazop.Data.StudyColumn(studyColumn), New Calbezo.Hazop.ControlStudyGrid.ColumnTag(Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.RiskInput, Nothing, riskRankingInputField, studyColumn))
        End If
    End Function
    ''' <summary>
    ''' Mirrors GetInputColumn for ranking outputs. The output ranking is stored as _riskRanking so
    ''' BuildReport can list its output values.
    ''' </summary>
    Private Shared Function GetOutputColumn(ByVal hazop As Calbezo.Hazop.Data.Hazop, ByVal inputFieldName As String, ByVal inputFieldHeading As String, ByVal studyColumn As Calbezo.Hazop.Data.StudyColumn) As ReportColumnInfo
        Dim rikRankingOutputField As Calbezo.Hazop.Data.RiskRanking = hazop.RiskRankings.IsOutputField(inputFieldName)
        If rikRankingOutputField Is Nothing Then
            If studyColumn.Visible = False Then
                Return Nothing
            Else
                Return New ReportColumnInfo(inputFieldName, inputFieldHeading, New Calbezo.Hazop.Data.StudyColumn(studyColumn), New Calbezo.Hazop.ControlStudyGrid.ColumnTag(Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.Standard, Nothing, Nothing, studyColumn))
            End If
        Else
            ' A risk output column is returned even when its grid column is hidden.
            Return New ReportColumnInfo(inputFieldName, inputFieldHeading, New Calbezo.Hazop.Data.StudyColumn(studyColumn), New Calbezo.Hazop.ControlStudyGrid.ColumnTag(Calbezo.Hazop.ControlStudyGrid.ColumnTag.ColumnKind.RiskOutput, rikRankingOutputField, Nothing, studyColumn))
        End If

    End Function


    ''' <summary>
    ''' Attaches a Guid filter to the heading bound to columnName, creating a hidden heading when
    ''' none exists so that the filter still applies to the rows.
    ''' </summary>
    Friend Shared Sub ApplyColumnFilter(ByVal design As Calbezo.Reporting.Reports.Design, ByVal columnName As String, ByVal filterType_ As Calbezo.Reporting.Filter.FilterType, ByVal value As Guid)
        ' The match ignores case. SingleOrDefault throws if more than one heading has that column
        ' name.
        Dim column As Calbezo.Reporting.Reports.TextColumnReport.ColumnHeading = design.ColumnHeadings.Cast(Of Calbezo.Reporting.Reports.TextColumnReport.ColumnHeading).SingleOrDefault(Function(p) p.QueryColumn.ColumnName.ToLower = columnName.ToLower)
        ' A new hidden heading is typed Guid and bound by both base and column name, so the filter
        ' can read the field without printing it.
        If column Is Nothing Then
            column = New Calbezo.Reporting.Reports.TextColumnReport.ColumnHeading(design)
            column.Visible = False
            column.Column.FilterSort.Filter.Type = filterType_
            ' The Guid is written in its braced string form as the filter value.
            column.Column.FilterSort.Filter.Value1 = "{" & value.ToString & "}"
            column.QueryColumn.BaseColumnName = columnName
            column.QueryColumn.ColumnName = columnName
            column.QueryColumn.Type = Calbezo.Reporting.DataSource.Column.DataType.Guid
            design.ColumnHeadings.Add(column)
        ElseIf (column.Column.FilterSort.Filter.Type = Calbezo.Reporting.Filter.FilterType.None) Or (column.Column.FilterSort.Filter.Type = filterType_) Then
            column.Column.FilterSort.Filter.Type = filterType_
            column.Column.FilterSort.Filter.Value1 = "{" & value.ToString & "}"
        End If
    End Sub
End Class
