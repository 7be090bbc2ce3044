' Supplies the shared behaviour for the study's object lists: indexed access, lookups by ID, tag
' or name, unique-name generation, text box validation, reordering and row-by-row import. In the
' base, each insert or remove made through List marks ParentHazop as modified, and subclasses
' override the same hooks to add their own checks before calling it. Subclasses fill ReportColumns
' through CreateReportDatabaseColumns and supply AddImport and ImportColumnValues, which
' ImportRowValue chooses between by import mode and by whether the named item exists.
' AnalysisSummary reuses the base to hold count lines computed from the parent study, rebuilt each
' time GetRowLimit is asked for the row count.
Imports Calbezo.Hazop.Reports
Imports Calbezo.Hazop.Import

Namespace Data

    Public MustInherit Class ObjectBaseCollection
        Inherits CollectionBase

        Public Delegate Function DelegateCheckColumnName(ByVal Name As String) As Boolean

        Public Delegate Function DelegateChecklimits(ByVal CustomField As CustomField, _
        ByVal Index As Integer, ByRef Message As String) As Boolean

        Public Delegate Function DelegateGetRowLimit(ByVal translation As Translation) As Integer
        Public Delegate Sub DelegateSetDefaultValue(ByVal Index As Integer, ByVal Value As Object)

        Protected OnInsertCheck As Boolean = True

        ''' <summary>
        ''' One list instance for the collection's lifetime; CreateReportDatabaseColumns clears and
        ''' refills it in the subclasses here, so a caller holding the returned list sees it change
        ''' on the next build.
        ''' </summary>
        Private _ReportColumns As New List(Of Reports.Column) 'multi-column report output
        Public ReadOnly Property ReportColumns() As List(Of Reports.Column)
            Get
                Return _ReportColumns
            End Get
        End Property

        Public MustOverride Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Reports.Column)
        Public MustOverride Sub CreateImportColumns(ByVal Columns As List(Of ApplicationColumn))

        Default Public Overloads Property Item(ByVal index As Integer) As ObjectBase
            Get
                Return DirectCast(List(index), ObjectBase)
            End Get
            Set(ByVal value As ObjectBase)
                List(index) = value
            End Set
        End Property

        ''' <summary>
        ''' When Nothing, the modified flag is not set and the subclasses' relation and license
        ''' checks are skipped.
        ''' </summary>
        Friend ParentHazop As Hazop


        Public Function Add(ByVal value As ObjectBase) As Integer
            Return List.Add(value)
        End Function

        ''' <summary>
        ''' With CheckRelations each item is removed through List so OnRemove runs for it, walking
        ''' from the last index down so removals don't shift the indices still to visit; a throw
        ''' there stops the loop with the higher-index items already gone. Without it, List.Clear
        ''' empties the list without calling OnRemove for any item.
        ''' </summary>
        Public Sub DeleteAll(ByVal CheckRelations As Boolean)

            If CheckRelations Then
                For I As Integer = Count - 1 To 0 Step -1
                    List.Remove(Item(I))
                Next
            Else
                List.Clear()
            End If

        End Sub

        ''' <summary>
        ''' Linear scan returning the first item with the ID, or Nothing.
        ''' </summary>
        Public Function FindByID(ByVal ID As Guid) As ObjectBase

            For Each item As ObjectBase In Me
                If item.ID = ID Then Return item
            Next

            Return Nothing

        End Function

        ''' <summary>
        ''' Compares with = on Object, so the comparison is late-bound on the runtime types of the
        ''' two tags; the first match wins.
        ''' </summary>
        Public Function FindByTag(ByVal Tag As Object) As ObjectBase

            For Each item As ObjectBase In Me
                If item.Tag = Tag Then Return item
            Next

            Return Nothing

        End Function

        ''' <summary>
        ''' Both sides are trimmed and lowercased, so ' Pump ' matches 'pump'; Name must not be
        ''' Nothing because Trim is called on it.
        ''' </summary>
        Public Function FindByName(ByVal Name As String) As ObjectBase

            For Each item As ObjectBase In Me
                If item.Name.Trim.ToLower = Name.Trim.ToLower Then Return item
            Next

            Return Nothing

        End Function

        ''' <summary>
        ''' Returns an empty string when no item has the ID.
        ''' </summary>
        Public Function GetName(ByVal ID As Guid) As String

            Dim foundItem As ObjectBase
            foundItem = Me.FindByID(ID)
            If foundItem IsNot Nothing Then
                GetName = foundItem.Name
            Else
                GetName = ""
            End If

        End Function

        ''' <summary>
        ''' Marks the study modified before the removal; Causes calls this only after its relation
        ''' check passes.
        ''' </summary>
        Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
            If ParentHazop IsNot Nothing Then ParentHazop.Modified = True
            MyBase.OnRemove(index, value)
        End Sub

        Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
            If ParentHazop IsNot Nothing Then ParentHazop.Modified = True
            MyBase.OnInsert(index, value)
        End Sub

        ''' <summary>
        ''' Adds one column per custom field in list order, skipping invisible fields unless
        ''' includeInvisible is set. The field type picks the column type: memo for multi-line text,
        ''' date, float and integer for those types, and text for single-line, dropdown, risk
        ''' ranking and personnel fields; a type not matched adds no column.
        ''' </summary>
        Friend Shared Sub AddCustomFieldColumns(ByVal language As Translation, ByVal columns As List(Of Reports.Column), ByVal customFields As List(Of CustomField), ByVal includeInvisible As Boolean)

            For Each field As CustomField In customFields
                If field.Visible Or includeInvisible Then
                    If field.Type = CustomFieldType.SingleLineText Or field.Type = CustomFieldType.DropdownList Then
                        columns.Add(New Reports.Column(field.Label, ReportColumnType.Text, True, field))
                    ElseIf field.Type = CustomFieldType.RiskRankingInput Or field.Type = CustomFieldType.RiskRankingOutput Then
                        columns.Add(New Reports.Column(field.Label, ReportColumnType.Text, True, field))
                    ElseIf field.Type = CustomFieldType.MultiLineText Then
                        columns.Add(New Reports.Column(field.Label, ReportColumnType.Memo, True, field))
                    ElseIf field.Type = CustomFieldType.DateTime Then
                        columns.Add(New Reports.Column(field.Label, ReportColumnType.DateTime, True, field))
                    ElseIf field.Type = CustomFieldType.FloatNumber Then
                        columns.Add(New Reports.Column(field.Label, ReportColumnType.Float, True, field))
                    ElseIf field.Type = CustomFieldType.IntegerNumber Then
                        columns.Add(New Reports.Column(field.Label, ReportColumnType.Int, True, field))
                    ElseIf field.Type = CustomFieldType.Personnel Then
                        columns.Add(New Reports.Column(field.Label, ReportColumnType.Text, True, field))
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Index of the last row, so -1 for an empty collection; AnalysisSummary rebuilds its lines
        ''' before using this.
        ''' </summary>
        Friend Overridable Function GetRowLimit(ByVal translation As Translation) As Integer
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Builds the columns with a new Translation and compares each column Name trimmed and
        ''' case-insensitive. For the subclasses here this also refills the shared ReportColumns
        ''' list as a side effect.
        ''' </summary>
        Friend Function ColumnNameExists(ByVal columnName As String) As Boolean

            Dim newTranslation As New Translation()
            For Each reportColumn As Reports.Column In CreateReportDatabaseColumns(newTranslation)
                If reportColumn.Name.ToLower.Trim = columnName.ToLower.Trim Then Return True
            Next
            Return False

        End Function

        ''' <summary>
        ''' Writes the same value into custom field slot index of every item through the item's
        ''' default property.
        ''' </summary>
        Friend Sub SetCustomValueForAll(ByVal index As Integer, ByVal value As Object)

            For Each item As ObjectBaseCustom In Me
                item(index) = value
            Next

        End Sub

        ''' <summary>
        ''' Stops at the first item whose current value fails the field's check, leaving that item's
        ''' reason in message.
        ''' </summary>
        Friend Function ValidateCustomFieldValues(ByVal field As CustomField, ByVal index As Integer, ByRef message As String) As Boolean

            For Each item As ObjectBaseCustom In Me
                If field.ValidateExistingData(item(index), message) = False Then Return False
            Next

            Return True

        End Function

        ''' <summary>
        ''' Returns True when another item with a different ID already has the text box's name,
        ''' ignoring case but not surrounding spaces, and shows errorText on the box; False means
        ''' the name is free, and clearWhenValid then removes an earlier error.
        ''' </summary>
        Friend Function ValidateUniqueName(ByVal errorTextBox As TextboxErr, ByVal current As ObjectBase, ByVal errorText As String, ByVal clearWhenValid As Boolean) As Boolean

            For Each item As ObjectBase In Me
                If item.Name.ToLower = DirectCast(errorTextBox, TextBox).Text.ToLower And current.ID <> item.ID Then
                    errorTextBox.SetError(errorText)
                    Return True
                End If
            Next
            If clearWhenValid Then errorTextBox.ClearError()
            Return False

        End Function

        ''' <summary>
        ''' Same check as ValidateUniqueName, for the TextBoxEx control.
        ''' </summary>
        Friend Function ValidateUniqueNameEx(ByVal errorTextBox As TextBoxEx, ByVal current As ObjectBase, ByVal errorText As String, ByVal clearWhenValid As Boolean) As Boolean

            For Each item As ObjectBase In Me
                If item.Name.ToLower = DirectCast(errorTextBox, TextBox).Text.ToLower And current.ID <> item.ID Then
                    errorTextBox.SetError(errorText)
                    Return True
                End If
            Next
            If clearWhenValid Then errorTextBox.ClearError()
            Return False

        End Function

        ''' <summary>
        ''' True means the box is empty or only spaces and now shows errorText; otherwise
        ''' clearWhenValid removes an earlier error.
        ''' </summary>
        Friend Shared Function ValidateRequiredText(ByVal errorTextBox As TextboxErr, ByVal errorText As String, ByVal clearWhenValid As Boolean) As Boolean

            If errorTextBox.Text.Trim = "" Then
                errorTextBox.SetError(errorText)
                Return True
            End If
            If clearWhenValid Then errorTextBox.ClearError()
            Return False

        End Function

        ''' <summary>
        ''' Same as ValidateRequiredText, for the TextBoxEx control.
        ''' </summary>
        Friend Shared Function ValidateRequiredTextEx(ByVal errorTextBox As TextBoxEx, ByVal errorText As String, ByVal clearWhenValid As Boolean) As Boolean

            If errorTextBox.Text.Trim = "" Then
                errorTextBox.SetError(errorText)
                Return True
            End If
            If clearWhenValid Then errorTextBox.ClearError()
            Return False

        End Function

        ''' <summary>
        ''' The suffix is always added to baseName, never to the last candidate: if 'New Cause' and
        ''' 'New Cause.1' exist, the loop tries 'New Cause.1', then 'New Cause.2', and returns that.
        ''' Matching goes through FindByName, so case and outer spaces are ignored.
        ''' </summary>
        Friend Function MakeUniqueName(ByVal baseName As String) As String

            Dim newName As String = baseName
            Dim Number As Integer = 1
            Dim existing As ObjectBase
            Do
                existing = FindByName(newName)
                If existing IsNot Nothing Then newName = baseName & "." & Number.ToString
                Number = Number + 1
            Loop While existing IsNot Nothing

            Return newName

        End Function

        ''' <summary>
        ''' Gives -1 both for an unknown ID and for an item whose Name is empty.
        ''' </summary>
        Public Overridable Function IndexOf(ByVal ID As Guid) As Integer

            Dim foundItem As ObjectBase = FindByID(ID)
            If foundItem Is Nothing Then Return -1
            If foundItem.Name = "" Then Return -1
            Return Me.List.IndexOf(foundItem)

        End Function

        ''' <summary>
        ''' Append always adds a new item. Other modes use the 'name' column as the key: an existing
        ''' item is updated in place, and a missing one is added unless the mode is Replace. Only
        ''' ApplicationException is turned into StatusText; other exceptions reach the caller.
        ''' </summary>
        Public Overridable Function ImportRowValue(ByVal Mode As ImportControl.ImportMode, ByVal RowValue As RowValue, ByRef StatusText As String) As Boolean

            Try

                StatusText = "" ' default to no text

                Select Case Mode
                    Case ImportControl.ImportMode.Append
                        Return AddImport(RowValue.Values, StatusText)
                    Case Else
                        Dim Name As String = RowValue.FindColumn("name").Value
                        ' In VB an empty string compares equal to Nothing, so this also catches an
                        ' empty key; the next test then only catches keys made of whitespace.
                        If Name = Nothing Then
                            StatusText = Translation.TranslateText("The key value is blank")
                            Return False

                        End If
                        If String.IsNullOrWhiteSpace(Name) Then
                            StatusText = Translation.TranslateText("The key value is empty")
                            Return False
                        End If

                        ' FindByName ignores case and outer spaces, so ' PUMP' updates the item
                        ' named 'pump'.
                        Dim existingItem As ObjectBaseCustom = FindByName(Name)

                        If existingItem IsNot Nothing Then
                            Return ImportColumnValues(existingItem, RowValue.Values, StatusText)
                        Else
                            If Mode = ImportControl.ImportMode.Replace Then
                                StatusText = Translation.TranslateText("Cannot replace") & " " & Name & ". " & Translation.TranslateText("The item cannot be found.")
                                Return False
                            Else
                                Return AddImport(RowValue.Values, StatusText)
                            End If
                        End If

                End Select

            Catch e As ApplicationException
                StatusText = e.Message
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Works on InnerList, so OnRemove and OnInsert don't run: the study is not marked modified
        ''' and no subclass checks run, which would otherwise block moving a cause still used by
        ''' study records. The item must be present and not first, since Insert is given Index - 1.
        ''' </summary>
        Public Overridable Function MoveUp(ByVal Item As ObjectBase) As Integer
            Dim Index As Integer = Me.InnerList.IndexOf(Item)
            Me.InnerList.Remove(Item)
            Me.InnerList.Insert(Index - 1, Item)
            MoveUp = Index - 1
        End Function

        ''' <summary>
        ''' Same as MoveUp in the other direction; the item must be present and not last, since
        ''' Insert is given Index + 1.
        ''' </summary>
        Public Overridable Function MoveDown(ByVal Item As ObjectBase) As Integer
            Dim Index As Integer = Me.InnerList.IndexOf(Item)
            Me.InnerList.Remove(Item)
            Me.InnerList.Insert(Index + 1, Item)
            MoveDown = Index + 1
        End Function

        ''' <summary>
        ''' These defaults report failure with StatusText left empty, so a subclass that doesn't
        ''' override them imports nothing.
        ''' </summary>
        Protected Overridable Function AddImport(ByVal ColumnValues As List(Of ColumnValue), ByRef StatusText As String) As Boolean

            Return False

        End Function

        Protected Overridable Function ImportColumnValues(ByVal Data As ObjectBaseCustom, ByVal ColumnValues As List(Of ColumnValue), ByRef StatusText As String) As Boolean

            Return False

        End Function
    End Class

    ''' <summary>
    ''' Holds computed summary lines rather than study objects; its contents come only from
    ''' BuildSummaryLines, which clears and refills them from ParentHazop.
    ''' </summary>
    Public Class AnalysisSummary
        Inherits ObjectBaseCollection

        Default Public Overloads Property Item(ByVal index As Integer) As AnalysisSummaryLine
            Get
                Return DirectCast(List(index), AnalysisSummaryLine)
            End Get
            Set(ByVal value As AnalysisSummaryLine)
                List(index) = value
            End Set
        End Property

        Public Overloads Function Add(ByVal value As AnalysisSummaryLine) As Integer
            Return List.Add(value)
        End Function

        Public Overloads Function IndexOf(ByVal value As AnalysisSummaryLine) As Integer
            Return List.IndexOf(value)
        End Function

        ''' <summary>
        ''' Returns without calling the base hook, so adding summary lines never marks the study
        ''' modified.
        ''' </summary>
        Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
            Return
        End Sub

        Public Sub Insert(ByVal index As Integer, ByVal value As AnalysisSummaryLine)
            List.Insert(index, value)
        End Sub

        Public Sub Remove(ByVal value As AnalysisSummaryLine)
            List.Remove(value)
        End Sub

        Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Reports.Column)

            ReportColumns.Clear()
            ReportColumns.Add(New Reports.Column("Index", translation.Translate("Index"), ReportColumnType.Int, True))
            ReportColumns.Add(New Reports.Column("Category", translation.Translate("Category"), ReportColumnType.Text, False))
            ReportColumns.Add(New Reports.Column("Description", translation.Translate("Description"), ReportColumnType.Text, False))
            ReportColumns.Add(New Reports.Column("Value", translation.Translate("Value"), ReportColumnType.Text, False))

            Return ReportColumns

        End Function

        ''' <summary>
        ''' FieldIndex 0 to 3 follow the column order built in CreateReportDatabaseColumns, and any
        ''' other index gives Nothing. RowIndex refers to the lines built by the last
        ''' BuildSummaryLines call.
        ''' </summary>
        Public Function SetDatabaseValue(ByVal translation As Translation, _
        ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, _
        ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object

            Select Case FieldIndex

                Case Is = 0
                    Return Item(RowIndex).Index
                Case Is = 1
                    Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Category)
                Case Is = 2
                    Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Description)
                Case Is = 3
                    Return AppUtilities.ToDbValueOrNull(Item(RowIndex).Value)
                Case Else
                    Return Nothing

            End Select

        End Function

        ''' <summary>
        ''' Summary lines are computed, so no import columns are offered.
        ''' </summary>
        Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of ApplicationColumn))

        End Sub

        ''' <summary>
        ''' Rebuilds the lines first so the row count matches the current study: 13 rows (limit 12)
        ''' in parameter and guide word mode, 12 rows (limit 11) in deviation mode.
        ''' </summary>
        Friend Overrides Function GetRowLimit(ByVal translation As Translation) As Integer

            BuildSummaryLines(translation)
            Return MyBase.GetRowLimit(translation)

        End Function

        ''' <summary>
        ''' ParentHazop must be set. Index numbers are fixed per metric, so they have a gap: 3 and 4
        ''' appear only in parameter and guide word mode, 5 only in deviation mode.
        ''' </summary>
        Friend Sub BuildSummaryLines(ByVal language As Translation)

            Dim summaryHazop As Hazop = ParentHazop
            Me.Clear()
            Me.Add(New AnalysisSummaryLine(1, language.Translate("General"), language.Translate("Number of drawings"), summaryHazop.Drawings.Count.ToString))
            Me.Add(New AnalysisSummaryLine(2, language.Translate("General"), language.Translate("Number of nodes"), summaryHazop.Nodes.Count.ToString))
            If summaryHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                Me.Add(New AnalysisSummaryLine(3, language.Translate("General"), language.Translate("Number of parameters"), summaryHazop.Parameters.Count.ToString))
                Me.Add(New AnalysisSummaryLine(4, language.Translate("General"), language.Translate("Number of guide words"), summaryHazop.GuideWords.Count.ToString))
            Else
                Me.Add(New AnalysisSummaryLine(5, language.Translate("General"), language.Translate("Number of deviations"), summaryHazop.Deviations.Count.ToString))
            End If
            Dim totalCount As Integer = 0
            Dim completedCount As Integer = 0
            Dim totalLabel As String = ""
            ' For the total, in parameter and guide word mode each selected parameter of each node
            ' adds the Selected value of its guide word subset; in deviation mode each node adds
            ' the Selected value of its deviation subset.
            If summaryHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                For Each Node As Node In summaryHazop.Nodes
                    Dim nodeParameterSubset As NodeParameters = summaryHazop.NodeParameters.GetSubset(NodeParameters.Mode.ByNode, Node.ID)
                    For Each NodeParameter As NodeParameter In nodeParameterSubset
                        If NodeParameter.Selected Then
                            totalCount = totalCount + summaryHazop.ParameterGuideWords.GetSubset(ParameterGuideWords.Mode.ByParameter, NodeParameter.ParameterID).Selected
                        End If
                    Next
                Next
                completedCount = CountCompletedDeviations(ParentHazop, True)
                totalLabel = language.Translate("Total number of deviations")
            Else
                For Each Node As Node In summaryHazop.Nodes
                    Dim nodeDeviationSubset As NodeDeviations = summaryHazop.NodeDeviations.GetSubset(NodeDeviations.Mode.ByNode, Node.ID)
                    totalCount = totalCount + nodeDeviationSubset.Selected
                Next
                completedCount = CountCompletedDeviations(ParentHazop, False)
                totalLabel = language.Translate("Total number of deviations")
            End If
            Me.Add(New AnalysisSummaryLine(6, language.Translate("Study"), totalLabel, totalCount.ToString))
            Me.Add(New AnalysisSummaryLine(7, language.Translate("Study"), language.Translate("Number completed"), completedCount.ToString))
            ' Remaining work is the total minus the completed count; for example 10 deviations
            ' with 4 completed gives 6.
            Me.Add(New AnalysisSummaryLine(8, language.Translate("Study"), language.Translate("Number to complete"), (totalCount - completedCount).ToString))
            ' These counts are Integers passed into the String parameter and converted implicitly.
            Me.Add(New AnalysisSummaryLine(9, language.Translate("Analysis"), language.Translate("Number of deviation details"), summaryHazop.DeviationDetails.Count))
            Me.Add(New AnalysisSummaryLine(10, language.Translate("Analysis"), language.Translate("Number of causes"), summaryHazop.Causes.Count))
            Me.Add(New AnalysisSummaryLine(11, language.Translate("Analysis"), language.Translate("Number of consequences"), summaryHazop.Consequences.Count))
            Me.Add(New AnalysisSummaryLine(12, language.Translate("Analysis"), language.Translate("Number of safeguards"), summaryHazop.Safeguards.Count))
            Me.Add(New AnalysisSummaryLine(13, language.Translate("Actions"), language.Translate("Number of actions"), summaryHazop.Actions.Count))
            Me.Add(New AnalysisSummaryLine(14, language.Translate("Actions"), language.Translate("Number of tasks"), summaryHazop.Tasks.Count))
        End Sub

        ''' <summary>
        ''' Counts each selected node, parameter and guide word combination, or each selected node
        ''' and deviation, that has at least one study record, asking StudyRecords.GetCount with
        ''' Guid.Empty as its first argument.
        ''' </summary>
        Private Function CountCompletedDeviations(ByVal studyHazop As Hazop, ByVal useParameterGuideWords As Boolean) As Integer
            Dim countHazop As Hazop = studyHazop
            Dim completed As Integer = 0
            If useParameterGuideWords Then
                For Each Node As Node In countHazop.Nodes
                    Dim nodeParameterSubset As NodeParameters = countHazop.NodeParameters.GetSubset(NodeParameters.Mode.ByNode, Node.ID)
                    For Each NodeParameter As NodeParameter In nodeParameterSubset
                        If NodeParameter.Selected Then
                            Dim guideWordSubset As ParameterGuideWords = countHazop.ParameterGuideWords.GetSubset(ParameterGuideWords.Mode.ByParameter, NodeParameter.ParameterID)
                            For Each ParameterGuideWord As ParameterGuideWord In guideWordSubset
                                If ParameterGuideWord.Selected Then
                                    If countHazop.StudyRecords.GetCount(Guid.Empty, Node.ID, NodeParameter.ParameterID, ParameterGuideWord.GuideWordID) > 0 Then
                                        completed = completed + 1
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next
            Else
                For Each Node As Node In countHazop.Nodes
                    Dim nodeDeviationSubset As NodeDeviations = countHazop.NodeDeviations.GetSubset(NodeDeviations.Mode.ByNode, Node.ID)
                    For Each NodeDeviation As NodeDeviation In nodeDeviationSubset
                        If NodeDeviation.Selected Then
                            If countHazop.StudyRecords.GetCount(Guid.Empty, Node.ID, NodeDeviation.DeviationID) > 0 Then
                                completed = completed + 1
                            End If
                        End If
                    Next
                Next
            End If
            Return completed
        End Function

        Private Delegate Sub NodeCountCallback(ByVal nodeList As Nodes, ByRef count As Integer)

    End Class

End Namespace
