' Holds a Hazop study's sessions and guards changes to them through the collection's insert and
' remove hooks. An insert is rejected if it would exceed the unlicensed limit, if the name is
' already used, or if the start time is already used. A removal is rejected while study records or
' session participants refer to the session. The same collection also supplies report columns and
' their row values by index, and it maps imported rows onto new sessions that go through the same
' insert checks.
Namespace Data

    Public Class Sessions
        Inherits ObjectBaseCollection


        Default Public Property Item(ByVal index As Integer) As Session
            Get
                Return CType(List(index), Session)
            End Get
            Set(ByVal value As Session)
                List(index) = value
            End Set
        End Property


        Public Enum SortMode
            Ascending
            Descending
        End Enum

        Public Function Add(ByVal value As Session) As Integer
            Return (List.Add(value))
        End Function

        Public Overloads Function IndexOf(ByVal value As Session) As Integer
            Return (List.IndexOf(value))
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal value As Session)
            List.Insert(index, value)
        End Sub

        Public Sub Remove(ByVal value As Session)
            List.Remove(value)
        End Sub

        ''' <summary>
        ''' The base collection calls this before the item leaves the list, so throwing here stops
        ''' the removal. Every study record that uses the session is gathered into one message
        ''' before throwing, so the user sees all blockers at once. The checks are skipped when no
        ''' parent Hazop is set.
        ''' </summary>
        Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)

            If ParentHazop IsNot Nothing Then

                Dim Session As Session = CType(value, Session)
                Dim ErrorText As String = ""
                Dim ErrorCount As Integer = 0

                For Each StudyRecord As StudyRecord In ParentHazop.StudyRecords
                    If StudyRecord.SessionID = Session.ID Then
                        ErrorText = AppUtilities.AppendSummaryLine(ErrorText, Translation.TranslateText("Cannot delete session, in use by Study Record") + " " + StudyRecord.Label(ParentHazop) + ".", ErrorCount)
                    End If
                Next

                ' A session that still has participant rows cannot be removed either; this reason
                ' is added to the same message as any study records found above.
                If ParentHazop.SessionParticipants.GetSubset(Session.ID).Count > 0 Then
                    ErrorText = AppUtilities.AppendSummaryLine(ErrorText, Translation.TranslateText("Cannot delete session, in use by Session Participants."), ErrorCount)
                End If

                If ErrorText.Trim <> "" Then
                    Throw New ApplicationException(ErrorText)
                End If

            End If

            MyBase.OnRemove(index, value)

        End Sub

        Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)

            ' The count is checked before the new item is added. With 16 sessions already present,
            ' the 17th insert is refused unless the main form reports a license.
            If ParentHazop IsNot Nothing And Me.Count >= 16 AndAlso Not ParentHazop._formMain.IsLicensed Then
                Throw New ApplicationException(Translation.TranslateText("Demonstration limit reached"))
            End If

            Dim Session As Session = CType(value, Session)
            Dim ErrorText As String = ""

            'Unique Name
            If FindByName(Session.Name) IsNot Nothing Then
                Throw New ApplicationException(Translation.TranslateText("Cannot add session") + " " + Session.Name + ". " + Translation.TranslateText("The session already exists."))
            End If

            ' The new session is not in the list yet, so it is never compared with itself. Only
            ' the first clash is reported.
            Dim OtherSession As Session = Nothing
            For Each OtherSession In Me
                ' The first two arguments give the date and time to test, and both come from the
                ' new session here; a match means another session starts on the same date, hour
                ' and minute.
                If Session.CompareDateHourAndMinute(Session.DateTime, Session.DateTime, OtherSession.DateTime) Then
                    ErrorText = "Session " + Session.Name + " has same start time as session " + OtherSession.Name
                    Exit For
                End If
            Next

            If ErrorText.Trim <> "" Then
                Throw New ApplicationException(ErrorText)
            End If

            MyBase.OnInsert(index, value)

        End Sub


        ''' <summary>
        ''' The start time is matched to the minute, so 10:30:15 and 10:30:45 on the same day find
        ''' the same session. Returns Nothing when no session matches.
        ''' </summary>
        Function FindByDateTime(ByVal DateTime As DateTime) As Session

            For Each Session As Session In Me
                If Session.CompareDateHourAndMinute(Session.DateTime, Session.DateTime, DateTime) Then
                    Return Session
                End If
            Next

            Return Nothing

        End Function


        ''' <summary>
        ''' Each source session is copied into a fresh Session and added through Add, so the insert
        ''' checks run on every copy.
        ''' </summary>
        Public Sub Copy(ByVal Source As Sessions)

            DeleteAll(False)
            For Each SourceData As Session In Source
                Dim NewData As New Session()
                NewData.Copy(SourceData)
                Me.Add(NewData)
            Next

        End Sub

        ''' <summary>
        ''' Builds a session that is not yet added, with a name no other session uses and the first
        ''' free start time from now on.
        ''' </summary>
        Public Function Unique() As Session
            Return New Session(MakeUniqueName(Translation.TranslateText("New Session")), FindUnusedDateTime(DateTime.Now), ParentHazop.Setup.SetupCustomSession)
        End Function

        ''' <summary>
        ''' Moves forward one day at a time and keeps the hour and minute. If 10:30 today and 10:30
        ''' tomorrow are both taken, the result is 10:30 the day after.
        ''' </summary>
        Friend Function FindUnusedDateTime(ByVal dateTime As DateTime) As DateTime
            Dim UniqueDateTime As DateTime = dateTime
            For Iteration As Integer = 1 To Integer.MaxValue
                If FindByDateTime(UniqueDateTime) Is Nothing Then
                    Exit For
                End If
                UniqueDateTime = UniqueDateTime.AddDays(1)
            Next
            Return UniqueDateTime
        End Function

        ''' <summary>
        ''' Returns True and sets the picker error when another session (one with a different ID
        ''' from objectBase) starts at the picked date, hour and minute. The error is cleared only
        ''' when Reset is set, so the caller decides whether an error from an earlier check
        ''' survives.
        ''' </summary>
        Friend Function ValidateStartTime(ByVal dateTimePicker As System.Windows.Forms.DateTimePicker, ByVal timePicker As TimePicker, ByVal objectBase As ObjectBase, ByVal sessionError As String, ByVal Reset As Boolean) As Boolean

            For Each Session As Session In Me
                If Session.CompareDateHourAndMinute(dateTimePicker.Value, timePicker.Value, Session.DateTime) And objectBase.ID <> Session.ID Then
                    timePicker.SetError(sessionError)
                    Return True
                End If
            Next
            If Reset Then
                timePicker.ClearError()
            End If
            Return False

        End Function

        Private Class SortComparer
            Implements System.Collections.IComparer

            Private sortOrder As SortMode

            Public Sub New(ByVal mode As SortMode)
                Me.sortOrder = mode
            End Sub

            ''' <summary>
            ''' Compares start times only, so sessions with equal times keep no defined relative
            ''' order. Descending mode simply swaps the arguments.
            ''' </summary>
            Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
                If sortOrder = SortMode.Ascending Then
                    Return Date.Compare(CType(x, Session).DateTime, CType(y, Session).DateTime)
                Else
                    Return Date.Compare(CType(y, Session).DateTime, CType(x, Session).DateTime)
                End If
            End Function

        End Class

        ''' <summary>
        ''' Sorts the inner list directly, so the insert and remove hooks do not run, and the stored
        ''' order changes for every other caller.
        ''' </summary>
        Public Sub Sort(ByVal SortMode As SortMode)
            Me.InnerList.Sort(New SortComparer(SortMode))
        End Sub

        ''' <summary>
        ''' Finds the last session after an ascending sort, which is the one with the latest start
        ''' time. As a side effect the collection stays sorted. Returns Guid.Empty when there are no
        ''' sessions.
        ''' </summary>
        Public Function LatestSessionID() As Guid
            Dim ID As Guid = Guid.Empty
            With Me
                .Sort(SortMode.Ascending)
                If .Count > 0 Then
                    ID = .Item(.Count - 1).ID
                End If
            End With
            Return ID
        End Function

        ''' <summary>
        ''' The order of the columns added here fixes the field indexes used by SetDatabaseValue, 0
        ''' to 10. Adding or moving a column means updating that Select Case to match. The list is
        ''' cleared first, so calling this again does not add duplicates.
        ''' </summary>
        Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As System.Collections.Generic.List(Of Reports.Column)

            MyClass.ReportColumns.Clear()
            MyClass.ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
            MyClass.ReportColumns.Add(New Reports.Column("Name", translation.Translate("Name"), Reports.ReportColumnType.Text, False))
            MyClass.ReportColumns.Add(New Reports.Column("Date", translation.Translate("Date"), Reports.ReportColumnType.DateTime, False))

            MyClass.ReportColumns.Add(New Reports.Column("LocationID", translation.Translate("Location"), Reports.ReportColumnType.Text, False, "Companies", "ID"))
            MyClass.ReportColumns.Add(New Reports.Column("ChairmanID", translation.Translate("Chairman"), Reports.ReportColumnType.Text, False, "Persons", "ID"))
            MyClass.ReportColumns.Add(New Reports.Column("SecretaryID", translation.Translate("Secretary"), Reports.ReportColumnType.Text, False, "Persons", "ID"))

            MyClass.ReportColumns.Add(New Reports.Column("Comments", translation.Translate("Comments"), Reports.ReportColumnType.Memo, False))

            MyClass.ReportColumns.Add(New Reports.Column("Participants (Initials)", translation.Translate("Participants (Initials)"), Reports.ReportColumnType.Memo, False))
            MyClass.ReportColumns.Add(New Reports.Column("Participants (Name)", translation.Translate("Participants (Name)"), Reports.ReportColumnType.Memo, False))
            MyClass.ReportColumns.Add(New Reports.Column("Participants (Name, Company)", translation.Translate("Participants (Name, Company)"), Reports.ReportColumnType.Memo, False))
            MyClass.ReportColumns.Add(New Reports.Column("Participants (Name, Company, Roles)", translation.Translate("Participants (Name, Company, Roles)"), Reports.ReportColumnType.Memo, False))

            Return MyClass.ReportColumns

        End Function

        Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of Import.ApplicationColumn))
            Columns.Add(New Import.ApplicationColumn("Name", Import.Column.ImportColumnType.Text, True))
            Columns.Add(New Import.ApplicationColumn("Date", Import.Column.ImportColumnType.DateTime))
            Columns.Add(New Import.ApplicationColumn("Comments", Import.Column.ImportColumnType.Memo))
        End Sub

        ''' <summary>
        ''' Returns the value for one report cell, with rows and fields both counted from zero.
        ''' GUIDs are wrapped in braces. Indexes 7 to 10 build participant text in the four display
        ''' modes, matching the four participant columns.
        ''' </summary>
        Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object

            Select Case FieldIndex

                Case (0) : Return "{" + Me(RowIndex).ID.ToString + "}"
                Case (1) : Return AppUtilities.ToDbValueOrNull(Me(RowIndex).Name)
                Case (2) : Return Me(RowIndex).DateTime
                Case (3) : Return "{" + Me(RowIndex).LocationID.ToString + "}"
                Case (4) : Return "{" + Me(RowIndex).ChairmanID.ToString + "}"
                Case (5) : Return "{" + Me(RowIndex).SecretaryID.ToString + "}"
                Case (6) : Return AppUtilities.ToDbValueOrNull(Me(RowIndex).Comments)
                Case (7) : Return ParentHazop.SessionParticipants.BuildParticipantText(translation, SessionParticipants.ParticipantDisplayMode.Name, Me(RowIndex).ID)
                Case (8) : Return ParentHazop.SessionParticipants.BuildParticipantText(translation, SessionParticipants.ParticipantDisplayMode.FullName, Me(RowIndex).ID)
                Case (9) : Return ParentHazop.SessionParticipants.BuildParticipantText(translation, SessionParticipants.ParticipantDisplayMode.FullNameWithCompany, Me(RowIndex).ID)
                Case (10) : Return ParentHazop.SessionParticipants.BuildParticipantText(translation, SessionParticipants.ParticipantDisplayMode.FullNameWithRoles, Me(RowIndex).ID)
                ' Anything past the fixed columns is a custom field. With the 11 fixed columns,
                ' FieldIndex 11 becomes custom field 1, so ReportColumns must hold only the fixed
                ' columns when this runs.
                Case Else
                    Return Me(RowIndex).GetCustomFieldValue(FieldIndex - ReportColumns.Count + 1, SetupCustomFields.GetCustomFields, HazopData, IncludeInvisibleFields)
            End Select

        End Function

        ''' <summary>
        ''' Column names are matched without regard to case, and unknown columns are ignored. A
        ''' missing value falls back to the value a new Session starts with. A date that CDate
        ''' cannot convert raises an exception instead of returning False.
        ''' </summary>
        Protected Overrides Function ImportColumnValues(ByVal Data As Calbezo.Hazop.Data.ObjectBaseCustom, ByVal ColumnValues As System.Collections.Generic.List(Of Calbezo.Hazop.Import.ColumnValue), ByRef StatusText As String) As Boolean

            Dim DefaultSession As New Session()
            Dim Session As Session = CType(Data, Session)

            For Each ColumnValue In ColumnValues

                Select Case (ColumnValue.ColumnName.ToLower)

                    Case ("name") : If ColumnValue.Value IsNot Nothing Then Session.Name = ColumnValue.Value.ToString Else Session.Name = DefaultSession.Name
                    Case ("date") : If ColumnValue.Value IsNot Nothing Then Session.DateTime = CDate(ColumnValue.Value) Else Session.DateTime = DefaultSession.DateTime
                    Case ("comments") : If ColumnValue.Value IsNot Nothing Then Session.Comments = ColumnValue.Value.ToString Else Session.Comments = DefaultSession.Comments

                End Select

            Next

            Return True

        End Function

        ''' <summary>
        ''' A blank name is reported through StatusText with a False result. A duplicate name, a
        ''' clashing start time or the demonstration limit makes Add throw through OnInsert instead.
        ''' </summary>
        Protected Overrides Function AddImport(ByVal ColumnValues As System.Collections.Generic.List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean

            Dim NewSession As New Session()
            ImportColumnValues(NewSession, ColumnValues, StatusText)
            If String.IsNullOrWhiteSpace(NewSession.Name) Then
                StatusText = Translation.TranslateText("Cannot import a session with a blank name.")
                Return False
            End If
            Me.Add(NewSession)
            Return True

        End Function

    End Class

End Namespace
