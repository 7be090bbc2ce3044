' Keeps a hazop study's actions as a typed collection and serves them to reports and imports.
' Additions are checked against a licence-based count limit and for duplicate names. Removals are
' refused while tasks or study record links still point at the action. For reports,
' CreateReportDatabaseColumns fills ReportColumns, and SetDatabaseValue then returns one cell per
' row and column index in that same order; indexes past the fixed columns go to custom fields, so
' the column list must be built first. Imports map named column values onto a new Action and add
' it only when it has a name.
Option Explicit On
Option Strict On
Option Compare Binary

Imports System.Collections.Generic
Imports Calbezo.Hazop.Reports
Imports Calbezo.Hazop.Import
Imports Calbezo.Reporting

Namespace Data
Public Class Actions
    Inherits ObjectBaseCollection

    ''' <summary>
    ''' Typed indexer over the untyped List; the cast on read throws if something other than an
    ''' Action was stored.
    ''' </summary>
    Default Public Shadows Property Item(ByVal index As Integer) As Action
        Get
            Return CType(List.Item(index), Action)
        End Get
        Set(ByVal value As Action)
            List.Item(index) = value
        End Set
    End Property

    Public Overloads Function Add(ByVal value As Action) As Integer
        Return List.Add(value)
    End Function

    Public Overloads Function IndexOf(ByVal value As Action) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal Value As Action)
        List.Insert(index, Value)
    End Sub

    Public Sub Remove(ByVal Value As Action)
        List.Remove(Value)
    End Sub

    ''' <summary>
    ''' Runs before an action is removed. When the collection belongs to a hazop, every reason the
    ''' action is still referenced is gathered into one message, and throwing it stops the removal.
    ''' With no parent hazop the removal is never blocked.
    ''' </summary>
    Protected Overrides Sub OnRemove(index As Integer, value As Object)
        If Not ParentHazop Is Nothing Then
            ' Ensure the hazop has no reference to the action being deleted
            Dim deletedAction As Action = CType(value, Action)
            Dim Errors As String = ""
            ' Tasks are looked up by the action's ID, and any match adds a blocking line to the
            ' message.
            If ParentHazop.Tasks.GetSubset(deletedAction.ID).Count > 0 Then
                Errors = Translation.TranslateText("Cannot delete action as it has associated tasks.") & vbCrLf
            End If
            Dim recordAction As StudyRecordAction
            Dim lineCount As Integer = 0
            For Each recordAction In ParentHazop.StudyRecordActions
                ' One line is added for each study record link that points at this action,
                ' labelled with that record so the user can find it.
                If recordAction.ActionID = deletedAction.ID Then
                    Errors = AppUtilities.AppendSummaryLine(Errors, Translation.TranslateText("Cannot delete the action, it is in use by Study Record") & " " & ParentHazop.StudyRecords.FindByID(recordAction.StudyRecordID).Label(ParentHazop) & ".", lineCount)
                End If
            Next

            ' Any collected text blocks the removal; with no references Errors is still empty and
            ' the base handler runs.
            If Errors.Trim <> "" Then
                Throw New ApplicationException(Errors)
            End If
        End If
        MyBase.OnRemove(index, value)
    End Sub

    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
        ' The count limit applies only with a parent hazop whose main form reports no licence:
        ' with 16 actions already present, the seventeenth is refused. This runs before the
        ' duplicate test, so an unlicensed add at the limit fails on the limit first.
        If Not ParentHazop Is Nothing And Me.Count >= 16 AndAlso Not ParentHazop._formMain.IsLicensed Then
            Throw New ApplicationException(Translation.TranslateText("Demonstration limit reached."))
        End If
        ' Check that the new action doesn't already exist in the Action collection
        Dim new_ As Action = CType(value, Action)
        ' Names must be unique within the collection, as judged by FindByName. Because this runs
        ' on each insert, additions made through Add, Insert, Copy and AddImport all throw on a
        ' duplicate name.
        If FindByName(new_.Name) IsNot Nothing Then
            Throw New ApplicationException(Translation.TranslateText("Cannot add action") & " " & new_.Name & ". " & Translation.TranslateText("The action already exists."))
        End If
        MyBase.OnInsert(index, value)
    End Sub

    Public Sub Copy(Source As Actions)
        ' Existing actions are cleared first so the result mirrors Source. Each source action is
        ' copied into a fresh Action, so the two collections hold separate objects, and each Add
        ' passes the insert checks above.
        DeleteAll(False)
        For Each sourceAction As Action In Source
            Dim new_ As New Action
            new_.Copy(sourceAction)
            Add(new_)
        Next
    End Sub

    Public Function Unique() As Action
        ' Builds an action named from the translated default name, made unique by MakeUniqueName.
        ' It is returned but not added to the collection. ParentHazop must be set, because its
        ' setup supplies the custom action settings.
        Return New Action(MakeUniqueName(Translation.TranslateText("New Action")), Me.ParentHazop.Setup.SetupCustomAction)
    End Function

    Public Enum Mode
        ByParameter
        ByGuideWord
    End Enum

    ''' <summary>
    ''' Rebuilds ReportColumns from scratch on each call, so it ends up holding exactly these 20
    ''' fixed columns. Their order is the field index order that SetDatabaseValue switches on.
    ''' ResponsiblePersonID is tied to the ID column of Persons, and the ID column is the only one
    ''' created with True.
    ''' </summary>
    Public Overrides Function CreateReportDatabaseColumns(translation As Translation) As List(Of Reports.Column)
        ReportColumns.Clear()
        ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), ReportColumnType.Guid, True))
        ReportColumns.Add(New Reports.Column("Name", translation.Translate("Name"), ReportColumnType.Text, False))
        ReportColumns.Add(New Reports.Column("Comments", translation.Translate("Comments"), ReportColumnType.Memo, False))
        ReportColumns.Add(New Reports.Column("Completion Date", translation.Translate("Completion Date"), ReportColumnType.DateTime, False))
        ReportColumns.Add(New Reports.Column("Priority", translation.Translate("Priority"), ReportColumnType.Text, False))
        ReportColumns.Add(New Reports.Column("Status", translation.Translate("Status"), ReportColumnType.Text, False))
        ReportColumns.Add(New Reports.Column("ResponsiblePersonID", translation.Translate("Responsible Person"), ReportColumnType.Text, False, "Persons", "ID"))
        ReportColumns.Add(New Reports.Column("Deviation Details", translation.Translate("Deviation Details"), ReportColumnType.Memo, False))
        ReportColumns.Add(New Reports.Column("Deviation Details (Numbered)", translation.Translate("Deviation Details (Numbered)"), ReportColumnType.Memo, False))
        ReportColumns.Add(New Reports.Column("Causes", translation.Translate("Causes"), ReportColumnType.Memo, False))
        ReportColumns.Add(New Reports.Column("Causes (Numbered)", translation.Translate("Causes (Numbered)"), ReportColumnType.Memo, False))
        ReportColumns.Add(New Reports.Column("Consequences", translation.Translate("Consequences"), ReportColumnType.Memo, False))
        ReportColumns.Add(New Reports.Column("Consequences (Numbered)", translation.Translate("Consequences (Numbered)"), ReportColumnType.Memo, False))
        ReportColumns.Add(New Reports.Column("Safeguards", translation.Translate("Safeguards"), ReportColumnType.Memo, False))
        ReportColumns.Add(New Reports.Column("Safeguards (Numbered)", translation.Translate("Safeguards (Numbered)"), ReportColumnType.Memo, False))
        ReportColumns.Add(New Reports.Column("Nodes", translation.Translate("Nodes"), ReportColumnType.Memo, False))
        ReportColumns.Add(New Reports.Column("Nodes (Numbered)", translation.Translate("Nodes (Numbered)"), ReportColumnType.Memo, False))
        ReportColumns.Add(New Reports.Column("Drawings", translation.Translate("Drawings"), ReportColumnType.Memo, False))
        ReportColumns.Add(New Reports.Column("Number", translation.Translate("Number"), ReportColumnType.Int, False))
        ReportColumns.Add(New Reports.Column("Record Number", translation.Translate("Record Number"), ReportColumnType.Int, False))
        Return ReportColumns
    End Function

    ''' <summary>
    ''' Declares the five importable columns. ImportColumnValues matches them by lower-cased name,
    ''' so the names here and there must stay in step.
    ''' </summary>
    Public Overrides Sub CreateImportColumns(Columns As List(Of ApplicationColumn))
        Columns.Add(New ApplicationColumn("Name", Import.Column.ImportColumnType.Text, True))
        Columns.Add(New ApplicationColumn("Comments", Import.Column.ImportColumnType.Memo))
        Columns.Add(New ApplicationColumn("Completion Date", Import.Column.ImportColumnType.DateTime))
        Columns.Add(New ApplicationColumn("Priority", Import.Column.ImportColumnType.Text))
        Columns.Add(New ApplicationColumn("Status", Import.Column.ImportColumnType.Text))
    End Sub

    ''' <summary>
    ''' Returns one report cell for the action at RowIndex. FieldIndex follows the column order from
    ''' CreateReportDatabaseColumns. That method must have run first, because custom field positions
    ''' are taken from ReportColumns.Count.
    ''' </summary>
    Public Function SetDatabaseValue(translation As Translation, RowIndex As Integer, FieldIndex As Integer, HazopData As Hazop, SetupCustomFields As SetupCustomFieldsBase, IncludeInvisibleFields As Boolean) As System.Object
        Select Case FieldIndex
            Case 0
                ' Guids are written wrapped in braces, the same form used for ResponsiblePersonID
                ' below.
                Return "{" & Me.Item(RowIndex).ID.ToString & "}"
            Case 1
                Return AppUtilities.ToDbValueOrNull(Me.Item(RowIndex).Name)
            Case 2
                Return AppUtilities.ToDbValueOrNull(Me.Item(RowIndex).Comments)
            Case 3
                Return Me.Item(RowIndex).CompletionDate
            Case 4
                ' The stored priority value is mapped to its display name through the translated
                ' priority list; status in the next case works the same way.
                Return Action.BuildPriorityItems(translation).FindByValue(Me.Item(RowIndex).Priority).Name
            Case 5
                Return Action.BuildStatusItems(translation).FindByValue(Me.Item(RowIndex).Status).Name
            Case 6
                Return "{" & Me.Item(RowIndex).ResponsiblePersonID.ToString & "}"
            Case 7
                Return GetDeviationDetails(RowIndex, False, ", ")
            Case 8
                Return GetDeviationDetails(RowIndex, True, ", ")
            Case 9
                Return GetCauses(RowIndex, False, ", ")
            Case 10
                Return GetCauses(RowIndex, True, ", ")
            Case 11
                Return GetConsequences(RowIndex, False, ", ")
            Case 12
                Return GetConsequences(RowIndex, True, ", ")
            Case 13
                Return GetSafeguards(RowIndex, False, ", ")
            Case 14
                Return GetSafeguards(RowIndex, True, ", ")
            Case 15
                Return GetNodes(RowIndex, False, ", ")
            Case 16
                Return GetNodes(RowIndex, True, ", ")
            Case 17
                Return GetDrawings(RowIndex, ", ")
            ' Number and Record Number both give the 1-based row position, so row 0 reports 1 in
            ' each.
            Case 18
                Return RowIndex + 1
            Case 19
                Return RowIndex + 1
            Case Else
                ' Fields after the fixed columns are custom fields. With 20 fixed columns,
                ' FieldIndex 20 becomes custom field 1 and FieldIndex 21 becomes 2.
                Return Me.Item(RowIndex).GetCustomFieldValue(FieldIndex - ReportColumns.Count + 1, SetupCustomFields.GetCustomFields(), HazopData, IncludeInvisibleFields)
        End Select
    End Function

    ''' <summary>
    ''' Copies each recognised column value onto the given action, matching column names
    ''' case-insensitively and ignoring any others. A missing value falls back to the default of a
    ''' fresh Action. A value that cannot be converted also takes the default, appends a message and
    ''' makes the result False, but later columns are still processed.
    ''' </summary>
    Protected Overrides Function ImportColumnValues(Data As ObjectBaseCustom, ColumnValues As List(Of ColumnValue), ByRef StatusText As String) As Boolean
        ' Populate the action values for the column values
        Dim ActionDefault As New Action
        Dim IsValid As Boolean = True
        Dim StatusTextLocal As String = ""
        With CType(Data, Action)
            For Each columnItem As ColumnValue In ColumnValues
                Select Case columnItem.ColumnName.ToLower
                    Case "name"
                        If columnItem.Value IsNot Nothing Then
                            .Name = columnItem.Value.ToString
                        Else
                            .Name = ActionDefault.Name
                        End If
                    Case "comments"
                        If columnItem.Value IsNot Nothing Then
                            .Comments = columnItem.Value.ToString
                        Else
                            .Comments = ActionDefault.Comments
                        End If
                    Case "completion date"
                        If columnItem.Value IsNot Nothing Then
                            ' Only values that already arrive as Date are accepted; a date held as
                            ' text is reported as unconvertible.
                            If TypeOf (columnItem.Value) Is Date Then
                                .CompletionDate = CDate(columnItem.Value)
                            Else
                                StatusTextLocal = StatusTextLocal & Translation.TranslateText("Unable to convert Completion Date value ") & columnItem.Value.ToString
                                IsValid = False
                                .CompletionDate = ActionDefault.CompletionDate
                            End If
                        Else
                            .CompletionDate = ActionDefault.CompletionDate
                        End If
                    Case "priority"
                        Dim match As Boolean = False
                        Dim stringValue As String = ""
                        If columnItem.Value IsNot Nothing Then
                            stringValue = columnItem.Value.ToString
                        End If
                        ' Priority is matched by its name in an untranslated priority list, so
                        ' imported text must use the default names. A missing value is looked up
                        ' as an empty string.
                        Dim value As Calbezo.Reporting.ListItem = Action.BuildPriorityItems(New Translation()).FindByName(stringValue)
                        If value IsNot Nothing Then
                            .Priority = CType(value.Value, Action.PriorityMode)
                            match = True
                        End If
                        If match = False Then
                            StatusTextLocal = StatusTextLocal & Translation.TranslateText("Unable to convert Priority value ") & stringValue
                            IsValid = False
                            .Priority = ActionDefault.Priority
                        End If
                    Case "status"
                        Dim match As Boolean = False
                        Dim stringValue As String = ""
                        If columnItem.Value IsNot Nothing Then
                            stringValue = columnItem.Value.ToString
                        End If
                        ' Status uses the same lookup as priority, against the untranslated status
                        ' list.
                        Dim value As Calbezo.Reporting.ListItem = Action.BuildStatusItems(New Translation()).FindByName(stringValue)
                        If value IsNot Nothing Then
                            .Status = CType(value.Value, Action.StatusMode)
                            match = True
                        End If
                        If match = False Then
                            StatusTextLocal = StatusTextLocal & Translation.TranslateText("Unable to convert Status value ") & stringValue
                            IsValid = False
                            .Status = ActionDefault.Status
                        End If
                End Select
            Next
        End With
        ' StatusText is replaced rather than appended to, so the caller sees only this row's
        ' messages.
        StatusText = StatusTextLocal
        Return IsValid
    End Function

    ''' <summary>
    ''' Imports one row as a new action. Conversion problems leave messages in StatusText, but the
    ''' row is still added. A blank name is the one case that returns False, and its message
    ''' replaces the others. Add runs the insert checks, so a duplicate name or the demonstration
    ''' limit throws instead of returning False.
    ''' </summary>
    Protected Overrides Function AddImport(ColumnValues As List(Of ColumnValue), ByRef StatusText As String) As Boolean
        Dim newAction As New Action
        ImportColumnValues(newAction, ColumnValues, StatusText)
        If newAction.Name = "" Then
            StatusText = Translation.TranslateText("Cannot import an action with a blank name")
            Return False
        End If
        Me.Add(newAction)
        Return True
    End Function

    ''' <summary>
    ''' Lists the deviation details of the study records linked to this action. Unnumbered, each
    ''' detail name is followed by Delimiter. Numbered, each detail link of each record becomes a
    ''' numbered object built from the record's node and deviation position plus the link number.
    ''' These are sorted under the same parameter and guide word setting and rendered by
    ''' NumberedStudyObjects.
    ''' </summary>
    Private Function GetDeviationDetails(ByVal index As Integer, ByVal Numbered As Boolean, Optional ByVal Delimiter As String = ", ") As String
        Dim result As String = ""
        ' The action's links in StudyRecordActions lead to the study records whose items are
        ' listed; the other report helpers start the same way.
        Dim records As Data.StudyRecords = ParentHazop.StudyRecordActions.GetSubset(StudyRecordActions.Mode.ByAction, Me.Item(index).ID).GetStudyRecords(ParentHazop)
        If Numbered = False Then
            Dim detail As Data.DeviationDetail
            For Each detail In records.GetDeviationDetails(ParentHazop)
                result = result & detail.Name & Delimiter
            Next
        Else
            Dim numberedDetails As New Data.NumberedStudyObjects(ParentHazop.Setup.SetupDeviations.UseParameterGuideWords, Delimiter)
            Dim record As Data.StudyRecord
            For Each record In records
                Dim recordDetail As Data.StudyRecordDeviationDetail
                For Each recordDetail In ParentHazop.StudyRecordDeviationDetails.GetSubset(StudyRecordDeviationDetails.Mode.ByStudyRecord, record.ID)
                    numberedDetails.Add(GetNumberedStudyObject(record, recordDetail.Number))
                Next
            Next
            Dim i As Integer
            For i = 0 To numberedDetails.Count - 1
                numberedDetails.Sort(ParentHazop.Setup.SetupDeviations.UseParameterGuideWords)
            Next
            result = result & numberedDetails.ToString
        End If
        ' Drops the final Delimiter: with details A and B the text is "A, B, " and becomes "A, B".
        ' An empty result is left alone, since there is nothing to cut.
        If result <> "" Then
            result = result.Substring(0, result.Length - Delimiter.Length)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Causes are gathered the same way as deviation details, using each record's cause links for
    ''' the numbered form.
    ''' </summary>
    Private Function GetCauses(ByVal index As Integer, ByVal Numbered As Boolean, Optional ByVal Delimiter As String = ", ") As String
        Dim result As String = ""
        Dim records As Data.StudyRecords = ParentHazop.StudyRecordActions.GetSubset(StudyRecordActions.Mode.ByAction, Me.Item(index).ID).GetStudyRecords(ParentHazop)
        If Numbered = False Then
            Dim causeItem As Data.Cause
            For Each causeItem In records.GetCauses(ParentHazop)
                result = result & causeItem.Name & Delimiter
            Next
        Else
            Dim numberedCauses As New Data.NumberedStudyObjects(ParentHazop.Setup.SetupDeviations.UseParameterGuideWords, Delimiter)
            Dim record As Data.StudyRecord
            For Each record In records
                Dim recordCause As Data.StudyRecordCause
                For Each recordCause In ParentHazop.StudyRecordCauses.GetSubset(StudyRecordCauses.Mode.ByStudyRecord, record.ID)
                    numberedCauses.Add(GetNumberedStudyObject(record, recordCause.Number))
                Next
            Next
            Dim i As Integer
            For i = 0 To numberedCauses.Count - 1
                numberedCauses.Sort(ParentHazop.Setup.SetupDeviations.UseParameterGuideWords)
            Next
            result = result & numberedCauses.ToString
        End If
        If result <> "" Then
            result = result.Substring(0, result.Length - Delimiter.Length)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Consequences are gathered the same way as deviation details, using each record's consequence
    ''' links for the numbered form.
    ''' </summary>
    Private Function GetConsequences(ByVal index As Integer, ByVal Numbered As Boolean, Optional ByVal Delimiter As String = ", ") As String
        Dim result As String = ""
        Dim records As Data.StudyRecords = ParentHazop.StudyRecordActions.GetSubset(StudyRecordActions.Mode.ByAction, Me.Item(index).ID).GetStudyRecords(ParentHazop)
        If Numbered = False Then
            Dim consequenceItem As Data.Consequence
            For Each consequenceItem In records.GetConsequences(ParentHazop)
                result = result & consequenceItem.Name & Delimiter
            Next
        Else
            Dim numberedConsequences As New Data.NumberedStudyObjects(ParentHazop.Setup.SetupDeviations.UseParameterGuideWords, Delimiter)
            Dim record As Data.StudyRecord
            For Each record In records
                Dim recordConsequence As Data.StudyRecordConsequence
                For Each recordConsequence In ParentHazop.StudyRecordConsequences.GetSubset(StudyRecordConsequences.Mode.ByStudyRecord, record.ID)
                    numberedConsequences.Add(GetNumberedStudyObject(record, recordConsequence.Number))
                Next
            Next
            Dim i As Integer
            For i = 0 To numberedConsequences.Count - 1
                numberedConsequences.Sort(ParentHazop.Setup.SetupDeviations.UseParameterGuideWords)
            Next
            result = result & numberedConsequences.ToString
        End If
        If result <> "" Then
            result = result.Substring(0, result.Length - Delimiter.Length)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Safeguards are gathered the same way as deviation details, using each record's safeguard
    ''' links for the numbered form.
    ''' </summary>
    Private Function GetSafeguards(ByVal index As Integer, ByVal Numbered As Boolean, Optional ByVal Delimiter As String = ", ") As String
        Dim result As String = ""
        Dim records As Data.StudyRecords = ParentHazop.StudyRecordActions.GetSubset(StudyRecordActions.Mode.ByAction, Me.Item(index).ID).GetStudyRecords(ParentHazop)
        If Numbered = False Then
            Dim safeguardItem As Data.Safeguard
            For Each safeguardItem In records.GetSafeguards(ParentHazop)
                result = result & safeguardItem.Name & Delimiter
            Next
        Else
            Dim numberedSafeguards As New Data.NumberedStudyObjects(ParentHazop.Setup.SetupDeviations.UseParameterGuideWords, Delimiter)
            Dim record As Data.StudyRecord
            For Each record In records
                Dim recordSafeguard As Data.StudyRecordSafeguard
                For Each recordSafeguard In ParentHazop.StudyRecordSafeguards.GetSubset(StudyRecordSafeguards.Mode.ByStudyRecord, record.ID)
                    numberedSafeguards.Add(GetNumberedStudyObject(record, recordSafeguard.Number))
                Next
            Next
            Dim i As Integer
            For i = 0 To numberedSafeguards.Count - 1
                numberedSafeguards.Sort(ParentHazop.Setup.SetupDeviations.UseParameterGuideWords)
            Next
            result = result & numberedSafeguards.ToString
        End If
        If result <> "" Then
            result = result.Substring(0, result.Length - Delimiter.Length)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Builds the numbered reference for one item of a study record. It takes the node's own
    ''' Number, then either the 1-based positions of the record's parameter and guide word or of its
    ''' deviation, depending on the setup, and finally the item's link number. For example, a record
    ''' whose parameter sits at index 2 of Parameters gets Parameter 3.
    ''' </summary>
    Private Function GetNumberedStudyObject(record As StudyRecord, objectNumber As Integer) As Data.NumberedStudyObject
        Dim numbered As New Data.NumberedStudyObject
        numbered.Node = CType(ParentHazop.Nodes.FindByID(record.NodeID), Data.Node).Number

        If ParentHazop.Setup.SetupDeviations.UseParameterGuideWords = True Then
            numbered.Parameter = ParentHazop.Parameters.IndexOf(CType(ParentHazop.Parameters.FindByID(record.ParameterID), Data.Parameter)) + 1
            numbered.GuideWord = ParentHazop.GuideWords.IndexOf(CType(ParentHazop.GuideWords.FindByID(record.GuideWordID), Data.GuideWord)) + 1
        Else
            numbered.Deviation = ParentHazop.Deviations.IndexOf(CType(ParentHazop.Deviations.FindByID(record.DeviationID), Data.Deviation)) + 1
        End If
        numbered.Number = objectNumber
        Return numbered

    End Function

    ''' <summary>
    ''' Lists the distinct nodes of the action's study records, by name or by node Number, in the
    ''' order each node is first met. nodeList only serves to skip nodes already added, so two
    ''' records on one node give a single entry.
    ''' </summary>
    Private Function GetNodes(ByVal index As Integer, ByVal Numbered As Boolean, Optional ByVal Delimiter As String = ", ") As String
        Dim result As String = ""
        Dim records As Data.StudyRecords = ParentHazop.StudyRecordActions.GetSubset(StudyRecordActions.Mode.ByAction, Me.Item(index).ID).GetStudyRecords(ParentHazop)
        Dim nodeList As New Data.Nodes
        Dim record As Data.StudyRecord
        For Each record In records
            If nodeList.FindByID(record.NodeID) Is Nothing Then
                nodeList.Add(CType(ParentHazop.Nodes.FindByID(record.NodeID), Data.Node))
            End If
        Next
        Dim nodeItem As Data.Node
        For Each nodeItem In nodeList
            If Not Numbered Then
                result = result & nodeItem.Name & Delimiter
            Else
                result = result & nodeItem.Number.ToString & Delimiter
            End If
        Next
        If result <> "" Then
            result = result.Substring(0, result.Length - Delimiter.Length)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Lists the distinct drawings linked to the nodes of the action's study records, in the order
    ''' each is first met. A drawing shared by several nodes or records appears once.
    ''' </summary>
    Private Function GetDrawings(ByVal index As Integer, Optional ByVal Delimiter As String = ", ") As String
        Dim result As String = ""
        Dim records As Data.StudyRecords = ParentHazop.StudyRecordActions.GetSubset(StudyRecordActions.Mode.ByAction, Me.Item(index).ID).GetStudyRecords(ParentHazop)
        Dim drawingList As New Data.Drawings
        Dim record As Data.StudyRecord
        For Each record In records
            ' Drawings are reached through each record's node, so every record on the same node
            ' contributes the same drawings.
            Dim drawingLinks As Data.NodeDrawings = ParentHazop.NodeDrawings.GetSubset(NodeDrawings.Mode.ByNode, record.NodeID)
            Dim drawingLink As Data.NodeDrawing
            For Each drawingLink In drawingLinks
                If drawingList.FindByID(drawingLink.DrawingID) Is Nothing Then
                    drawingList.Add(ParentHazop.Drawings.FindByID(drawingLink.DrawingID))
                End If
            Next
        Next
        Dim drawingItem As Data.Drawing
        For Each drawingItem In drawingList
            result = result & drawingItem.Name & Delimiter
        Next
        If result <> "" Then
            result = result.Substring(0, result.Length - Delimiter.Length)
        End If
        Return result
    End Function

End Class
End Namespace
