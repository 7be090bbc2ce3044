' Links study records to actions many-to-many: each StudyRecordAction pairs one StudyRecord ID
' with one Action ID, and StudyRecordActions holds the pairs. The collection filters pairs by
' either side through the Mode enum. It turns one record's links into GuidExs for grid editing,
' and Update writes the edited set back. It also renders a record's actions as report text or
' numbers. Action details come from ParentHazop.Actions, so GetSubsetIDs, Update and both report
' methods need the collection to have a parent.
Namespace Data

    Public Class StudyRecordAction
        Inherits ObjectBaseSimple

        Public Property StudyRecordID As Guid
        Public Property ActionID As Guid

        Public Overrides Function Label() As String
            Return ""
        End Function

        ''' <summary>
        ''' Both IDs start empty; the two-argument constructor chains here before assigning them.
        ''' </summary>
        Public Sub New()
            StudyRecordID = Guid.Empty
            ActionID = Guid.Empty
        End Sub

        Public Sub New(ByVal StudyRecordID As Guid, ByVal ActionID As Guid)
            Me.New()
            Me.ActionID = ActionID
            Me.StudyRecordID = StudyRecordID
        End Sub

        Public Overloads Sub Copy(ByVal Source As StudyRecordAction)
            MyBase.Copy(Source)
            StudyRecordID = Source.StudyRecordID
            ActionID = Source.ActionID
        End Sub
    End Class

    Public Class StudyRecordActions
        Inherits ObjectBaseCollection

        Default Public Property Item(ByVal index As Integer) As StudyRecordAction
            Get
                Return CType(List(index), StudyRecordAction)
            End Get
            Set(ByVal value As StudyRecordAction)
                List(index) = value
            End Set
        End Property

        Public Function Add(ByVal value As StudyRecordAction) As Integer
            Return (List.Add(value))
        End Function

        Public Overloads Function IndexOf(ByVal value As StudyRecordAction) As Integer
            Return (List.IndexOf(value))
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal value As StudyRecordAction)
            List.Insert(index, value)
        End Sub

        Public Sub Remove(ByVal value As StudyRecordAction)
            List.Remove(value)
        End Sub

        Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
            If ParentHazop Is Nothing = False Then
                Dim msg As String = ""
                If msg.Trim() <> "" Then Throw New ApplicationException(msg)
            End If
            MyBase.OnRemove(index, value)
        End Sub

        Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
            MyBase.OnInsert(index, value)
        End Sub

        ''' <summary>
        ''' Selects which side of each pair the ID passed to Delete, GetSubset and GetSubsetIDs is
        ''' matched against.
        ''' </summary>
        Public Enum Mode
            ByStudyRecord
            ByAction
        End Enum

        Public Sub Copy(ByVal Source As StudyRecordActions)
            ' Clears this collection, then adds a new StudyRecordAction for each source item, so
            ' the two collections do not share item instances.
            DeleteAll(False)

            For Each node As StudyRecordAction In Source
                Dim nodeNew As New StudyRecordAction
                nodeNew.Copy(node)
                Add(nodeNew)
            Next
        End Sub

        ''' <summary>
        ''' Linear search for the exact pair, returning the first match or Nothing. Update uses it
        ''' to avoid adding a pair twice.
        ''' </summary>
        Public Overloads Function FindByID(ByVal StudyRecordID As Guid, ByVal ActionID As Guid) As StudyRecordAction
            For Each item As StudyRecordAction In Me
                If item.StudyRecordID = StudyRecordID And item.ActionID = ActionID Then
                    Return item
                End If
            Next
            Return Nothing
        End Function

        Public Sub Delete(ByVal DeleteMode As Mode, ByVal ID As Guid)
            ' Walks from the end so that RemoveAt does not shift items not yet visited. A forward
            ' loop would skip the item after each removal; for example, removing index 1 moves the
            ' old index 2 into slot 1.
            For index As Integer = Count - 1 To 0 Step -1
                If DeleteMode = Mode.ByAction Then
                    If Me(index).ActionID = ID Then RemoveAt(index)
                Else
                    If Me(index).StudyRecordID = ID Then
                        RemoveAt(index)
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Returns a new collection holding the same item instances, not copies, in their current
        ''' order, so changes to those items show in both.
        ''' </summary>
        Public Function GetSubset(ByVal Mode As Mode, ByVal ID As Guid) As StudyRecordActions
            Dim subset As New StudyRecordActions
            For Each recordAction As StudyRecordAction In Me
                If Mode = StudyRecordActions.Mode.ByAction Then
                    If recordAction.ActionID = ID Then
                        subset.Add(recordAction)
                    End If
                Else
                    If recordAction.StudyRecordID = ID Then
                        subset.Add(recordAction)
                    End If
                End If
            Next

            Return subset
        End Function

        ''' <summary>
        ''' Resolves each link's study record through HazopData, keeping this collection's order.
        ''' Called on a ByAction subset, it yields one action's records.
        ''' </summary>
        Public Function GetStudyRecords(ByVal HazopData As Hazop) As StudyRecords
            Dim records As New StudyRecords
            For Each recordAction As StudyRecordAction In Me
                Dim record As StudyRecord = HazopData.StudyRecords.FindByID(recordAction.StudyRecordID)
                records.Add(record)
            Next

            Return records
        End Function

        ''' <summary>
        ''' In ByStudyRecord mode, returns the action IDs linked to record ID. With
        ''' AddStudyGridAction, each GuidEx also carries a StudyGridAction snapshot of that action's
        ''' completion date, responsible person and priority, which Update reads back. In ByAction
        ''' mode, returns the linked study record IDs with no tag.
        ''' </summary>
        Public Function GetSubsetIDs(ByVal Mode As Mode, ByVal ID As Guid, Optional ByVal AddStudyGridAction As Boolean = False) As GuidExs
            Dim subset As New GuidExs
            If Mode = StudyRecordActions.Mode.ByStudyRecord Then
                For Each recordAction As StudyRecordAction In Me
                    If recordAction.StudyRecordID = ID Then
                        Dim gridAction As StudyGridAction = Nothing
                        If AddStudyGridAction = True Then
                            gridAction = New StudyGridAction
                            With gridAction
                                .ActionID = recordAction.ActionID
                                Dim actionItem As Action = ParentHazop.Actions.FindByID(.ActionID)
                                .CompletionDate = actionItem.CompletionDate
                                .ResponsiblePersonID = actionItem.ResponsiblePersonID
                                .Priority = actionItem.Priority
                            End With
                        End If
                        Dim guidKey As New GuidEx(recordAction.ActionID, gridAction)
                        subset.Add(guidKey)
                    End If
                Next
            Else
                For Each recordAction As StudyRecordAction In Me
                    If recordAction.ActionID = ID Then
                        subset.Add(recordAction.StudyRecordID)
                    End If
                Next
            End If

            Return subset
        End Function

        ''' <summary>
        ''' Makes one study record's links match IDs in three passes. First it removes links whose
        ''' action is absent from IDs, then it adds links for IDs not yet linked, then it writes
        ''' each GuidEx's StudyGridAction values back onto the Action. The last pass reads Tag as a
        ''' StudyGridAction, so IDs must carry one, as GetSubsetIDs does with AddStudyGridAction
        ''' True.
        ''' </summary>
        Public Sub Update(ByVal StudyRecordID As Guid, ByVal IDs As GuidExs)
            'delete old
            For index As Long = Count - 1 To 0 Step -1
                ' Only this record's links are touched, and the reverse order keeps RemoveAt from
                ' skipping items.
                Dim recordAction As StudyRecordAction = Me(index)
                If recordAction.StudyRecordID = StudyRecordID Then
                    If IDs.FindByID(recordAction.ActionID) Is Nothing Then
                        RemoveAt(index)
                    End If
                End If
            Next

            For Each guidKey As GuidEx In IDs
                If FindByID(StudyRecordID, guidKey.ID) Is Nothing Then
                    Dim newAction As New StudyRecordAction(StudyRecordID, guidKey.ID)
                    Add(newAction)
                End If
            Next

            For Each guidKey As GuidEx In IDs
                Dim item As Action = ParentHazop.Actions.FindByID(guidKey.ID)
                Dim gridAction As StudyGridAction = guidKey.Tag
                item.CompletionDate = gridAction.CompletionDate
                item.ResponsiblePersonID = gridAction.ResponsiblePersonID
                item.Priority = gridAction.Priority
            Next
        End Sub

        ''' <summary>
        ''' Builds one entry per linked action: the name, then Separator, then the completion date
        ''' and priority indented by four spaces, then a line break and the responsible person or a
        ''' translated "Not selected". With displayNumbers, each entry is prefixed by the action's
        ''' 1-based position in ParentHazop.Actions; for example, index 2 gives "3. ".
        ''' </summary>
        Public Function GetAsReportText(ByVal StudyRecordID As Guid, ByVal Separator As String, ByVal displayNumbers As Boolean) As String
            Dim subsetActions As StudyRecordActions = GetSubset(Mode.ByStudyRecord, StudyRecordID)

            Dim text As String = ""
            For Each recordAction As StudyRecordAction In subsetActions
                Dim actionItem As Action = ParentHazop.Actions.FindByID(recordAction.ActionID)

                Dim s As String = actionItem.Name
                s &= Separator & "    "
                s &= CStr(Translation.TranslateText("Completion date:") & " " & String.Format(AppUserSettings.InstanceSettings.DateFormatAsFormatString, actionItem.CompletionDate))
                s &= ", " & CStr(Translation.TranslateText("Priority:") & " ") & CStr(Action.BuildPriorityItems(New Translation).FindByValue(actionItem.Priority).Name)

                s &= vbCrLf & "    "
                If actionItem.ResponsiblePersonID = Guid.Empty Then
                    s &= CStr(Translation.TranslateText("Responsible person:") & " " & CStr(Translation.TranslateText("Not selected")))
                Else
                    s &= CStr(Translation.TranslateText("Responsible person:") & " " & ParentHazop.Persons.FindByID(actionItem.ResponsiblePersonID).Label(ParentHazop))
                End If

                If displayNumbers Then text &= CInt(ParentHazop.Actions.IndexOf(recordAction.ActionID) + 1).ToString & ". "

                text &= s
                ' Separator goes between entries only. The current item is compared by reference
                ' with the subset's last item, so nothing follows the final entry.
                If recordAction Is subsetActions.Item(subsetActions.Count - 1) = False Then
                    text &= Separator
                End If
            Next

            Return text
        End Function

        ''' <summary>
        ''' Lists the 1-based positions of the record's actions in ParentHazop.Actions. Actions at
        ''' indices 0 and 3 give "1, 4" with the default separator.
        ''' </summary>
        Public Function GetAsReportNumbers(ByVal studyRecordID As Guid, Optional ByVal separator As String = ", ") As String
            Dim subsetActions As StudyRecordActions = GetSubset(Mode.ByStudyRecord, studyRecordID)
            Dim text As String = ""
            For Each recordAction As StudyRecordAction In subsetActions
                Dim actionItem As Action = ParentHazop.Actions.FindByID(recordAction.ActionID)
                text &= CInt(ParentHazop.Actions.IndexOf(recordAction.ActionID) + 1).ToString
                If recordAction Is subsetActions(subsetActions.Count - 1) = False Then
                    text &= separator
                End If
            Next
            Return text
        End Function

        ''' <summary>
        ''' Rebuilds the report column list on each call. The order ID, StudyRecordID, ActionID
        ''' matches the FieldIndex values that SetDatabaseValue answers, and the two lookups point
        ''' at the ID column of the Study Records and Actions tables.
        ''' </summary>
        Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Reports.Column)
            ReportColumns.Clear()
            ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID").ToString, Calbezo.Hazop.Reports.ReportColumnType.Guid, True))
            ReportColumns.Add(New Reports.Column("StudyRecordID", translation.Translate("Study Record").ToString, Calbezo.Hazop.Reports.ReportColumnType.LookUp, True, "Study Records", "ID"))
            ReportColumns.Add(New Reports.Column("ActionID", translation.Translate("Action").ToString, Calbezo.Hazop.Reports.ReportColumnType.LookUp, True, "Actions", "ID"))
            Return ReportColumns
        End Function

        Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of Import.ApplicationColumn))

        End Sub

        Public Overloads Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
            Select Case FieldIndex
                Case 0
                    ' Each GUID is returned as text wrapped in braces. Any FieldIndex other than
                    ' 0, 1 or 2 falls through to the empty result.
                    Return "{" & Me(RowIndex).ID.ToString & "}"
                Case 1
                    Return "{" & Me(RowIndex).StudyRecordID.ToString & "}"
                Case 2
                    Return "{" & Me(RowIndex).ActionID.ToString & "}"
            End Select

            Return ""
        End Function

    End Class

End Namespace
