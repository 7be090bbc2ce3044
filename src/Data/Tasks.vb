' Holds a parent Hazop's tasks as a typed list, with each task tied to an action by ActionID.
' Every insert passes through OnInsert. OnInsert rejects a name already present, and for an
' unlicensed parent it also rejects any insert once 16 tasks exist. Export pairs
' CreateReportDatabaseColumns, which fixes the column order, with SetDatabaseValue, which returns
' cells by that same index. Import runs AddImport, then ImportColumnValues, then Add, and resolves
' the action by name, creating it in ParentHazop.Actions when missing. MoveUp and MoveDown reorder
' a task among tasks of the same action and report its position inside that action's subset.
Namespace Data
Public Class Tasks
    Inherits ObjectBaseCollection

    Default Public Property Item(ByVal index As Integer) As Task
        Get
            Return CType(List(index), Task)
        End Get
        Set(value As Task)
            List(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Add, Insert and Remove work through List, so they trigger the OnInsert and OnRemove
    ''' overrides below. Add returns the new item's index.
    ''' </summary>
    Public Function Add(ByVal value As Task) As Integer
        Return List.Add(value)
    End Function

    Public Overloads Function IndexOf(ByVal value As Task) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As Task)
        List.Insert(index, value)
    End Sub

    Public Sub Remove(ByVal value As Task)
        List.Remove(value)
    End Sub

    Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
        If Not ParentHazop Is Nothing Then
            Dim TaskInUseText As String = ""

            If TaskInUseText.Trim <> "" Then
                Throw New ApplicationException(TaskInUseText)
            End If
        End If

        MyBase.OnRemove(index, value)
    End Sub

    ''' <summary>
    ''' Runs before an item enters the list through List. Throwing here cancels the insert, so the
    ''' collection is unchanged when either check fails.
    ''' </summary>
    Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
        If Not ParentHazop Is Nothing Then
            ' The limit applies only when a parent Hazop is set. With 16 tasks already present,
            ' inserting a 17th throws unless the parent's main form reports a licence.
            If Me.Count >= 16 Then
                If Not ParentHazop._formMain.IsLicensed Then
                    Throw New ApplicationException(Translation.TranslateText("Demonstration limit reached"))
                End If
            End If
        End If

        Dim newTask As Task = DirectCast(value, Task)

        ' The duplicate check runs whether or not a parent is set. It matches by Name, but the
        ' message shows Label.
        If Not FindByName(newTask.Name) Is Nothing Then
            Throw New ApplicationException(Translation.TranslateText("Cannot add task") + " " + newTask.Label + ". " + Translation.TranslateText("The task already exists."))
        End If

        MyBase.OnInsert(index, value)
    End Sub

    ''' <summary>
    ''' Returns a new collection holding the same Task objects whose ActionID matches, kept in this
    ''' collection's order; MoveUp and MoveDown rely on that order for their result. Each Add goes
    ''' through the new collection's OnInsert.
    ''' </summary>
    Public Function GetSubset(ByVal ActionID As Guid) As Tasks
        Dim Result As Tasks = New Tasks

        For Each Task As Task In Me
            If Task.ActionID = ActionID Then
                Result.Add(Task)
            End If
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Replaces the contents with new Task objects filled by Task.Copy from the source. Each one
    ''' passes OnInsert, so a rejected name or the task limit stops the copy after the tasks already
    ''' added.
    ''' </summary>
    Public Sub Copy(ByVal Source As Tasks)
        Me.DeleteAll(False)

        For Each SourceTask As Task In Source
            Dim NewTask As Task = New Task
            NewTask.Copy(SourceTask)
            Me.Add(NewTask)
        Next
    End Sub

    ''' <summary>
    ''' Builds, but does not add, a task named by MakeUniqueName from the translated "New Task",
    ''' using the parent's task custom-field setup. ParentHazop must be set.
    ''' </summary>
    Public Function Unique() As Task
        Return New Task(MyBase.MakeUniqueName(Translation.TranslateText("New Task")), ParentHazop.Setup.SetupCustomTask)
    End Function

    ''' <summary>
    ''' Clears and rebuilds ReportColumns on every call. The order of these eight columns fixes the
    ''' FieldIndex values 0 to 7 that SetDatabaseValue answers, so the two must change together.
    ''' </summary>
    Public Overrides Function CreateReportDatabaseColumns(translation As Translation) As List(Of Reports.Column)
        ReportColumns.Clear()

        'Define the database table columns

        ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
        ReportColumns.Add(New Reports.Column("Name", translation.Translate("Name"), Reports.ReportColumnType.Text, False))
        ' ActionID here, and ResponsiblePersonID below, also name the Actions and Persons tables
        ' with their ID column.
        ReportColumns.Add(New Reports.Column("ActionID", translation.Translate("Action"), Reports.ReportColumnType.Guid, True, "Actions", "ID"))
        ReportColumns.Add(New Reports.Column("Description", translation.Translate("Description"), Reports.ReportColumnType.Memo, False))
        ReportColumns.Add(New Reports.Column("Start Date", translation.Translate("Start Date"), Reports.ReportColumnType.DateTime, False))
        ReportColumns.Add(New Reports.Column("Completion Date", translation.Translate("Completion Date"), Reports.ReportColumnType.DateTime, False))
        ReportColumns.Add(New Reports.Column("Status", translation.Translate("Status"), Reports.ReportColumnType.Text, False))
        ReportColumns.Add(New Reports.Column("ResponsiblePersonID", translation.Translate("Responsible Person"), Reports.ReportColumnType.Guid, False, "Persons", "ID"))

        Return ReportColumns
    End Function

    ''' <summary>
    ''' Import columns differ from report columns: the action arrives as a name, not an ID, and
    ''' there is no ID or responsible-person column. ImportColumnValues matches these names
    ''' case-insensitively.
    ''' </summary>
    Public Overrides Sub CreateImportColumns(Columns As List(Of Import.ApplicationColumn))
        Columns.Add(New Import.ApplicationColumn("Action", Import.Column.ImportColumnType.Text))
        Columns.Add(New Import.ApplicationColumn("Name", Import.Column.ImportColumnType.Text, True))
        Columns.Add(New Import.ApplicationColumn("Description", Import.Column.ImportColumnType.Memo))
        Columns.Add(New Import.ApplicationColumn("Start Date", Import.Column.ImportColumnType.DateTime))
        Columns.Add(New Import.ApplicationColumn("Completion Date", Import.Column.ImportColumnType.DateTime))
        Columns.Add(New Import.ApplicationColumn("Status", Import.Column.ImportColumnType.Text))
    End Sub

    ''' <summary>
    ''' Returns one cell of the report table by column index. GUIDs come back as brace-wrapped
    ''' strings, and text fields go through AppUtilities.ToDbValueOrNull.
    ''' </summary>
    Public Function SetDatabaseValue(translation As Translation, RowIndex As Integer, FieldIndex As Integer, HazopData As Hazop, SetupCustomFields As SetupCustomFieldsBase, IncludeInvisibleFields As Boolean) As Object
        Select Case FieldIndex
            Case 0
                Return "{" + Me(RowIndex).ID.ToString + "}"

            Case 1
                Return AppUtilities.ToDbValueOrNull(Me(RowIndex).Name)

            Case 2
                Return "{" + Me(RowIndex).ActionID.ToString + "}"

            Case 3
                Return AppUtilities.ToDbValueOrNull(Me(RowIndex).Description)

            Case 4
                Return Me(RowIndex).StartDate

            Case 5
                Return Me(RowIndex).CompletionDate

            Case 6
                ' Status is held as an enum value but exported as the Name of the matching item
                ' from Action.BuildStatusItems, built with the caller's translation.
                Return Action.BuildStatusItems(translation).FindByValue(Me(RowIndex).Status).Name

            Case 7
                Return "{" + Me(RowIndex).ResponsiblePersonID.ToString + "}"

            Case Else
                ' Indexes past the built-in columns map to custom fields counted from 1. With the
                ' eight columns above in ReportColumns, FieldIndex 8 gives 8 - 8 + 1 = 1 and
                ' FieldIndex 9 gives 2.
                Return Me(RowIndex).GetCustomFieldValue(FieldIndex - ReportColumns.Count + 1, ParentHazop.Setup.SetupCustomTask.GetCustomFields, HazopData, IncludeInvisibleFields)
        End Select
    End Function

    ''' <summary>
    ''' Applies one import row to the given task, column by column. Unrecognised column names are
    ''' skipped, and a Nothing cell takes the value from a freshly constructed Task. Returns False
    ''' only when the row's action had to be created.
    ''' </summary>
    Protected Overrides Function ImportColumnValues(ByVal Data As ObjectBaseCustom, ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
        Dim DefaultTask As Task = New Task
        Dim Task As Task = DirectCast(Data, Task)
        Dim Saved As Boolean = True

        For Each ColumnValue As Calbezo.Hazop.Import.ColumnValue In ColumnValues
            Select Case ColumnValue.ColumnName.ToLower
                Case "action"
                    ' Action names are matched after trimming, and a missing cell becomes an empty
                    ' name.
                    Dim actionValue = If(ColumnValue.Value IsNot Nothing, ColumnValue.Value.ToString.Trim, "")
                    Dim taskAction = CType(ParentHazop.Actions.FindByName(actionValue), Calbezo.Hazop.Data.Action)

                    If Not taskAction Is Nothing Then
                        Task.ActionID = taskAction.ID
                    Else
                        ' A named but unknown action is created in ParentHazop.Actions at once and
                        ' reported in StatusText. A blank name leaves Guid.Empty, which AddImport
                        ' rejects.
                        If actionValue <> "" Then
                            StatusText = Translation.TranslateText("action does not exist. Creating a new action for this task with the name") + " " + actionValue + "."
                            taskAction = CreateNewAction(actionValue)
                            Task.ActionID = taskAction.ID
                            Saved = False
                        Else
                            Task.ActionID = Guid.Empty
                        End If
                    End If

                Case "name"
                    If ColumnValue.Value IsNot Nothing Then
                        Task.Name = ColumnValue.Value.ToString
                    Else
                        Task.Name = DefaultTask.Name
                    End If

                Case "description"
                    If ColumnValue.Value IsNot Nothing Then
                        Task.Description = ColumnValue.Value.ToString
                    Else
                        Task.Description = DefaultTask.Description
                    End If

                Case "start date"
                    If ColumnValue.Value IsNot Nothing Then
                        ' CDate throws on a value it cannot read as a date, so the row ends in an
                        ' exception rather than a False result.
                        Task.StartDate = CDate(ColumnValue.Value)
                    Else
                        Task.StartDate = DefaultTask.StartDate
                    End If

                Case "completion date"
                    If ColumnValue.Value IsNot Nothing Then
                        Task.CompletionDate = CDate(ColumnValue.Value)
                    Else
                        Task.CompletionDate = DefaultTask.CompletionDate
                    End If

                Case "status"
                    If ColumnValue.Value IsNot Nothing Then
                        ' Status is read as the display name SetDatabaseValue writes or, failing
                        ' that, as the enum's integer value. CInt throws on other text.
                        Dim statusItem As Calbezo.Reporting.ListItem = Action.BuildStatusItems(New Translation).FindByName(ColumnValue.Value.ToString)
                        If statusItem IsNot Nothing Then
                            Task.Status = CType(statusItem.Value, Action.StatusMode)
                        Else
                            Task.Status = CType(CInt(ColumnValue.Value), Action.StatusMode)
                        End If
                    Else
                        Task.Status = DefaultTask.Status
                    End If
            End Select
        Next

        Return Saved
    End Function

    ''' <summary>
    ''' Fills a new task from the row, then refuses it with a StatusText message if the name is
    ''' blank or whitespace or no action was set. Otherwise it adds the task and returns
    ''' ImportColumnValues' result, so False can still mean the task was added.
    ''' </summary>
    Protected Overrides Function AddImport(ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean
        Dim Task As Task = New Task
        Dim Saved As Boolean = ImportColumnValues(Task, ColumnValues, StatusText)

        ' When the name is blank, an action already created for this row by ImportColumnValues
        ' stays in ParentHazop.Actions.
        If String.IsNullOrWhiteSpace(Task.Name) Then
            StatusText = Translation.TranslateText("Cannot import a task with a blank name.")
            Return False
        End If

        If Task.ActionID = Guid.Empty Then
            StatusText = Translation.TranslateText("Cannot import a task with a blank action.")
            Return False
        End If

        ' Add runs OnInsert, so a duplicate name or the task limit surfaces as an
        ' ApplicationException, not as False.
        Add(Task)
        Return Saved
    End Function

    ''' <summary>
    ''' Resolves the row's action column to an action ID by name. Returns Guid.Empty when the column
    ''' is absent or no action matches.
    ''' </summary>
    Private Function GetTaskAction(rowValue As Import.RowValue) As Guid
        Dim Result As Guid = Guid.Empty
        Dim Column As Import.ColumnValue = rowValue.FindColumn("action")

        If Column IsNot Nothing Then
            Dim Action As Action = CType(ParentHazop.Actions.FindByName(CStr(Column.Value)), Action)

            If Not Action Is Nothing Then
                Result = Action.ID
            End If
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Creates an action with the given name and registers it in the parent's actions; the
    ''' importing task then takes its ID.
    ''' </summary>
    Private Function CreateNewAction(actionName As String) As Action
        Dim Action As Action = New Action

        Action.Name = actionName
        ParentHazop.Actions.Add(Action)

        Return Action
    End Function

    ''' <summary>
    ''' Moves a task to just before the nearest earlier task of the same action, or to the front
    ''' when there is none, and returns its index within that action's subset. Working on InnerList
    ''' means the OnRemove and OnInsert checks do not run.
    ''' </summary>
    Public Overrides Function MoveUp(ByVal Item As ObjectBase) As Integer
        Dim Task As Task = CType(Item, Task)
        Dim TaskIndex As Integer = Me.InnerList.IndexOf(Task)
        Dim ParentIndex As Integer = 0

        Me.InnerList.Remove(Item)

        ' Indexes are read after the removal, so Me(TaskIndex - 1) is the task that was directly
        ' above. Example: in [A1(a), B1(b), A2(a)], moving A2 leaves [A1, B1]; index 1 is B1 and
        ' index 0 is A1, so A2 goes to 0, giving [A2, A1, B1] and a result of 0.
        For Index = TaskIndex - 1 To 0 Step -1
            If Task.ActionID = Me(Index).ActionID Then
                ParentIndex = Index
                Exit For
            End If
        Next

        Me.InnerList.Insert(ParentIndex, Item)
        Return GetSubset(Task.ActionID).IndexOf(Task)
    End Function

    ''' <summary>
    ''' Moves a task to just after the nearest later task of the same action, or to the end when
    ''' there is none. Like MoveUp, it bypasses OnRemove and OnInsert and returns the subset index.
    ''' </summary>
    Public Overrides Function MoveDown(ByVal Item As ObjectBase) As Integer
        Dim Task As Task = CType(Item, Task)
        Dim TaskIndex As Integer = Me.InnerList.IndexOf(Task)

        Me.InnerList.Remove(Item)

        Dim ParentIndex As Integer = Count

        ' After the removal, Me(TaskIndex) is the task that was directly below. Example: in
        ' [A1(a), B1(b), A2(a)], moving A1 leaves [B1, A2] with Count 2; A2 matches at index 1, so
        ' ParentIndex is 2, giving [B1, A2, A1] and a result of 1.
        For Index = TaskIndex To Count - 1
            If Task.ActionID = Me(Index).ActionID Then
                ParentIndex = Index + 1
                Exit For
            End If
        Next

        Me.InnerList.Insert(ParentIndex, Item)
        Return GetSubset(Task.ActionID).IndexOf(Task)
    End Function
End Class
End Namespace
