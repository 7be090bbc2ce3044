' Holds the typed collections and entity classes for risk rankings, safeguards, roles, sessions
' and session participants. The two collections guard their contents in their insert and remove
' hooks. Without a licence they stop at sixteen items. A safeguard name must be unique, and a
' safeguard cannot be removed while a study record uses it. Removing a risk ranking also deletes
' its matrix values and resets the study grid's display order. Both collections export their rows
' as report database values, and safeguards can be imported by name, while the entities copy
' through shadowed Copy methods and their copy constructors keep their own ID.
Imports Calbezo.Reporting
Namespace Data

    ''' <summary>
    ''' An ordered collection of risk rankings; its hooks reach into ParentHazop, so side effects on
    ''' matrix values and the study grid happen only when a parent is set.
    ''' </summary>
    Public Class RiskRankings
        Inherits ObjectBaseCollection

        Public Sub New()
            MyBase.new()
        End Sub

        Default Public Shadows Property Item(ByVal index As Integer) As RiskRanking
            Get
                Return DirectCast(List.Item(index), RiskRanking)
            End Get
            Set(ByVal Value As RiskRanking)
                List.Item(index) = Value
            End Set
        End Property

        Public Function Add(ByVal value As RiskRanking) As Integer
            Return List.Add(value)
        End Function

        Public Function IndexOf(ByVal value As RiskRanking) As Integer
            Return List.IndexOf(value)
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal value As RiskRanking)
            List.Insert(index, value)
        End Sub

        Public Sub Remove(ByVal value As RiskRanking)
            List.Remove(value)
        End Sub

        ''' <summary>
        ''' Before the base removal, asks the parent's matrix values to delete by this ranking's ID
        ''' and resets the setup study grid's display indices; with no ParentHazop, only the base
        ''' removal runs.
        ''' </summary>
        Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
            If Not ParentHazop Is Nothing Then
                Dim RiskRanking As RiskRanking = CType(value, RiskRanking)
                Dim StatusText As String = ""

                If StatusText.Trim <> String.Empty Then
                    Throw New ApplicationException(StatusText)
                End If

                ParentHazop.RiskRankingMatrixValues.Delete(RiskRanking.ID)
                ParentHazop.Setup.SetupStudyGrid.ResetDisplayIndices()
            End If
            MyBase.OnRemove(index, value)
        End Sub

        Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
            'This line prevents the (Unique) risk ranking from being added during the 
            'restore of a database that has been set at the demonstration limit.
            If Not ParentHazop Is Nothing And Me.Count >= 16 Then
                ' Count is read before the new item is added, so with 16 rankings present the 17th
                ' insert throws unless the application is licensed; a collection with no parent
                ' skips this limit.
                If Not ParentHazop._formMain.IsLicensed Then
                    Throw New ApplicationException(Translation.TranslateText("Demonstration limit reached"))
                End If
            End If
            ' A single insert resets the display indices each time, but Copy sets OnInsertCheck to
            ' False so that a bulk copy does not reset once per item.
            If Not ParentHazop Is Nothing And Me.OnInsertCheck Then
                ParentHazop.Setup.SetupStudyGrid.ResetDisplayIndices()
            End If

            MyBase.OnInsert(index, value)
        End Sub

        ''' <summary>
        ''' Replaces the contents with a new RiskRanking copy of each source item. The Finally block
        ''' turns OnInsertCheck back on even when an Add throws, for example at the demonstration
        ''' limit, which this flag does not bypass.
        ''' </summary>
        Public Sub Copy(ByVal Source As RiskRankings)
            Try
                Me.OnInsertCheck = False
                Me.DeleteAll(False)
                For Each RiskRanking As RiskRanking In Source
                    Dim NewRiskRanking As New RiskRanking
                    NewRiskRanking.Copy(RiskRanking)
                    Me.Add(NewRiskRanking)
                Next
            Finally
                Me.OnInsertCheck = True
            End Try
        End Sub

        ''' <summary>
        ''' Builds a ranking but does not add it; its name comes from MakeUniqueName, based on the
        ''' translated default text.
        ''' </summary>
        Public Function Unique() As RiskRanking
            Return New RiskRanking(MakeUniqueName(Translation.TranslateText("New Risk Ranking")))
        End Function

        ''' <summary>
        ''' Returns the first matching input field, not a Boolean. For each ranking it looks up
        ''' input field 1 and then input field 2 in ParentHazop and compares names
        ''' case-insensitively, returning Nothing when none match. Each ID has to resolve, because
        ''' the Name of the lookup result is read directly.
        ''' </summary>
        Public Function IsInputField(ByVal FieldName As String) As RiskRankingInputField
            Dim Field As RiskRankingInputField

            For Each riskranking As RiskRanking In Me
                Field = CType(ParentHazop.RiskRankingInputFields.FindByID(riskranking.Inputfield1ID), RiskRankingInputField)
                If Field.Name.ToLower = FieldName.ToLower Then Return Field
                Field = CType(ParentHazop.RiskRankingInputFields.FindByID(riskranking.InputField2ID), RiskRankingInputField)
                If Field.Name.ToLower = FieldName.ToLower Then Return Field
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the ranking, not the field, whose output field name matches FieldName
        ''' case-insensitively, or Nothing; the first ranking in list order wins.
        ''' </summary>
        Public Function IsOutputField(ByVal FieldName As String) As RiskRanking
            Dim Field As RiskRankingOutputField

            For Each riskranking As RiskRanking In Me
                Field = CType(ParentHazop.RiskRankingOutputFields.FindByID(riskranking.OutputFieldID), RiskRankingOutputField)
                If Field.Name.ToLower = FieldName.ToLower Then Return riskranking
            Next

            Return Nothing
        End Function


        ''' <summary>
        ''' True when at least one locked ranking uses this ID in either input field slot; finding
        ''' an unlocked ranking that uses it does not end the search.
        ''' </summary>
        Public Function IsInputFieldLocked(ByVal ID As Guid) As Boolean
            For Each riskranking As RiskRanking In Me
                If riskranking.Inputfield1ID = ID Or riskranking.InputField2ID = ID Then
                    If riskranking.Locked Then Return True
                End If
            Next

            Return False
        End Function

        ''' <summary>
        ''' The same test as IsInputFieldLocked, applied only to the output field slot.
        ''' </summary>
        Public Function IsOutputFieldLocked(ByVal ID As Guid) As Boolean
            For Each riskranking As RiskRanking In Me
                If riskranking.OutputFieldID = ID Then
                    If riskranking.Locked Then Return True
                End If
            Next

            Return False
        End Function

        ''' <summary>
        ''' Column order here is the FieldIndex order that SetDatabaseValue expects; the three field
        ''' ID columns point at the ID columns of the input and output field tables.
        ''' </summary>
        Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Reports.Column)
            Me.ReportColumns.Clear()

            Me.ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
            Me.ReportColumns.Add(New Reports.Column("Name", translation.Translate("Name"), Reports.ReportColumnType.Text, False))
            Me.ReportColumns.Add(New Reports.Column("Inputfield1ID", translation.Translate("Input Field 1"), Reports.ReportColumnType.Guid, False, "Risk Ranking Input Fields", "ID"))
            Me.ReportColumns.Add(New Reports.Column("InputField2ID", translation.Translate("Input Field 2"), Reports.ReportColumnType.Guid, False, "Risk Ranking Input Fields", "ID"))
            Me.ReportColumns.Add(New Reports.Column("OutputFieldID", translation.Translate("Output Field"), Reports.ReportColumnType.Guid, False, "Risk Ranking Output Fields", "ID"))
            Me.ReportColumns.Add(New Reports.Column("Locked", translation.Translate("Locked"), Reports.ReportColumnType.Bool, False))

            Return Me.ReportColumns
        End Function

        Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of Import.ApplicationColumn))
        End Sub

        ''' <summary>
        ''' GUIDs are returned as their ToString form wrapped in braces, Locked goes out as a
        ''' Boolean, and any index past 5 gives an empty string.
        ''' </summary>
        Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Data.Hazop, ByVal SetupCustomFields As Data.SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
            Select Case FieldIndex
                Case 0 '"ID"
                    Return "{" & Me.Item(RowIndex).ID.ToString & "}"

                Case 1 '"Name"
                    Return AppUtilities.ToDbValueOrNull(Me.Item(RowIndex).Name)

                Case 2 '"Inputfield1ID"
                    Return "{" & Me.Item(RowIndex).Inputfield1ID.ToString & "}"

                Case 3 '"InputField2ID"
                    Return "{" & Me.Item(RowIndex).InputField2ID.ToString & "}"

                Case 4 '"OutputFieldID"
                    Return "{" & Me.Item(RowIndex).OutputFieldID.ToString & "}"

                Case 5 '"Locked"
                    Return Me.Item(RowIndex).Locked

                Case Else
                    Return ""
            End Select

        End Function

        ''' <summary>
        ''' Joins each ranking's VisibleName, or its Name when VisibleName is blank or whitespace,
        ''' with CRLF between entries and none after the last. For example, rankings A and B, where
        ''' B has VisibleName "Bee", give "A" &amp; vbCrLf &amp; "Bee"; an empty collection gives
        ''' "".
        ''' </summary>
        Public Function GetVisibleNameList() As String
            Dim List As String = ""

            For Index As Integer = 0 To Me.Count - 1
                If Me.Item(Index).VisibleName.Trim = "" Then
                    List &= Me.Item(Index).Name
                Else
                    List &= Me.Item(Index).VisibleName
                End If
                If Index < Me.Count - 1 Then List &= vbCrLf
            Next

            Return List
        End Function

    End Class

    ''' <summary>
    ''' A study role whose Mode picks a built-in kind or Custom; only a Custom role shows its own
    ''' Name.
    ''' </summary>
    Public Class Role
        Inherits ObjectBaseCustom

        Enum ModeOptions
            Chairman
            Secretary
            Designer
            User
            Specialist
            Maintainer
            Custom
        End Enum

        Public Property Mode() As ModeOptions

        Public Property AlternateName() As String

        ''' <summary>
        ''' For a built-in mode, a non-empty AlternateName takes priority; otherwise the mode's
        ''' translated label is found by value in GetModeListItems. A Custom role returns Name
        ''' whatever AlternateName holds.
        ''' </summary>
        ReadOnly Property DisplayName() As String
            Get
                If Me.Mode <> ModeOptions.Custom Then
                    If AlternateName <> String.Empty Then
                        Return AlternateName
                    End If
                    Return Role.GetModeListItems(New Translation).FindByValue(Me.Mode).Name
                Else
                    Return Me.Name
                End If
            End Get
        End Property

        Public Sub New()
            MyBase.new()
            ' A role built with no arguments counts as Custom, so DisplayName shows its Name.
            Me.Mode = ModeOptions.Custom
        End Sub

        ''' <summary>
        ''' Copies Source's values but then restores the ID this object had after MyBase.new, so the
        ''' copy does not take on Source's ID.
        ''' </summary>
        Public Sub New(ByVal Source As Role)
            MyBase.new()
            Dim StoredID As Guid = Me.ID
            Me.Copy(Source)
            Me.ID = StoredID
        End Sub

        Public Sub New(ByVal name As String, ByVal mode As ModeOptions)
            MyBase.new()
            Me.Name = name
            Me.AlternateName = ""
            Me.Mode = mode
        End Sub

        Public Overrides Function Label() As String
            Return Name
        End Function

        ''' <summary>
        ''' Base values first, then the role's alternate name and mode.
        ''' </summary>
        Public Shadows Sub Copy(ByVal source As Role)
            MyBase.Copy(source)
            Me.AlternateName = source.AlternateName
            Me.Mode = source.Mode
        End Sub

        ''' <summary>
        ''' Adds one item for each ModeOptions member, each carrying its enum value so that
        ''' DisplayName can find it with FindByValue; the list order follows the enum.
        ''' </summary>
        Friend Shared Function GetModeListItems(ByVal translation As Translation) As ListItems
            Dim myList As New ListItems

            myList.Add(New ListItem(translation.Translate("Chairman"), ModeOptions.Chairman))
            myList.Add(New ListItem(translation.Translate("Secretary"), ModeOptions.Secretary))
            myList.Add(New ListItem(translation.Translate("Designer"), ModeOptions.Designer))
            myList.Add(New ListItem(translation.Translate("User"), ModeOptions.User))
            myList.Add(New ListItem(translation.Translate("Specialist"), ModeOptions.Specialist))
            myList.Add(New ListItem(translation.Translate("Maintainer"), ModeOptions.Maintainer))
            myList.Add(New ListItem(translation.Translate("Custom"), ModeOptions.Custom))

            Return myList
        End Function

    End Class

    Public Class Safeguard
        Inherits ObjectBaseCustom

        Public Sub New()
            MyBase.new()
        End Sub

        ''' <summary>
        ''' Gives the new safeguard a fresh GUID explicitly after the base constructor runs.
        ''' </summary>
        Public Sub New(ByVal name As String)
            MyBase.new()
            Me.Name = name
            Me.ID = Guid.NewGuid
        End Sub

        Public Sub New(ByVal Source As Safeguard)
            MyBase.new()
            Dim StoredID As Guid = Me.ID
            Me.Copy(Source)
            Me.ID = StoredID
        End Sub

        ''' <summary>
        ''' Fills custom field defaults from the given setup definitions; Unique calls this with the
        ''' hazop's safeguard setup.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal CustomFields As SetupCustomFields)
            MyBase.New()
            Me.Name = Name
            SetDefaultValues(CustomFields.GetCustomFields)
        End Sub

        Public Overrides Function Label() As String
            Return Name
        End Function
    End Class

    Public Class Safeguards
        Inherits ObjectBaseCollection

        Public Sub New()
            MyBase.new()
        End Sub

        Default Public Shadows Property Item(ByVal index As Integer) As Safeguard
            Get
                Return DirectCast(List.Item(index), Safeguard)
            End Get
            Set(ByVal Value As Safeguard)
                List.Item(index) = Value
            End Set
        End Property

        Public Function Add(ByVal value As Safeguard) As Integer
            Return List.Add(value)
        End Function

        Public Function IndexOf(ByVal value As Safeguard) As Integer
            Return List.IndexOf(value)
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal value As Safeguard)
            List.Insert(index, value)
        End Sub

        Public Sub Remove(ByVal value As Safeguard)
            List.Remove(value)
        End Sub

        ''' <summary>
        ''' While ParentHazop is set, refuses removal if any study record safeguard refers to this
        ''' safeguard. Each such study record adds one line to the message, then a single exception
        ''' carries all of them and the base removal never runs.
        ''' </summary>
        Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
            If Not ParentHazop Is Nothing Then
                Dim Safeguard As Safeguard = CType(value, Safeguard)
                Dim StatusText As String = ""

                Dim Count As Integer = 0

                For Each entry As StudyRecordSafeguard In ParentHazop.StudyRecordSafeguards
                    If (entry.SafeguardID = Safeguard.ID) Then
                        StatusText = AppUtilities.AppendSummaryLine(StatusText, Translation.TranslateText("Cannot delete Safeguard, in use by Study Record") & " " & ParentHazop.StudyRecords.FindByID(entry.StudyRecordID).Label(ParentHazop) & ".", Count)
                    End If
                Next

                If StatusText.Trim <> String.Empty Then
                    Throw New ApplicationException(StatusText)
                End If
            End If
            MyBase.OnRemove(index, value)
        End Sub

        Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
            'This line prevents the (Unique) safeguard from being added during the 
            'restore of a database that has been set at the demonstration limit.
            If Not ParentHazop Is Nothing And Me.Count >= 16 Then
                If Not ParentHazop._formMain.IsLicensed Then
                    Throw New ApplicationException(Translation.TranslateText("Demonstration limit reached"))
                End If
            End If

            ' The name is checked with FindByName before the base insert, so a second safeguard
            ' with an existing name throws, with or without a parent. The demonstration limit
            ' above works as in RiskRankings, where the 17th unlicensed insert fails.
            Dim NewSafeguard As Safeguard = CType(value, Safeguard)
            If Me.FindByName(NewSafeguard.Name) IsNot Nothing Then
                Throw New ApplicationException(Translation.TranslateText("Cannot add safeguard") & " " & NewSafeguard.Name & ". " & Translation.TranslateText("The safeguard already exists."))
            End If

            MyBase.OnInsert(index, value)
        End Sub

        ''' <summary>
        ''' No flag is switched off here, so each copied item passes through OnInsert, including the
        ''' duplicate-name and limit checks.
        ''' </summary>
        Public Sub Copy(ByVal Source As Safeguards)
            Me.DeleteAll(False)
            For Each Safeguard As Safeguard In Source
                Dim NewSafeguard As New Safeguard
                NewSafeguard.Copy(Safeguard)
                Me.Add(NewSafeguard)
            Next
        End Sub

        ''' <summary>
        ''' Needs ParentHazop, whose safeguard custom field setup supplies the defaults; the result
        ''' is not added.
        ''' </summary>
        Public Function Unique() As Safeguard
            Return New Safeguard(MakeUniqueName(Translation.TranslateText("New Safeguard")), ParentHazop.Setup.SetupCustomSafeguard)
        End Function

        Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Reports.Column)
            Me.ReportColumns.Clear()

            Me.ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
            Me.ReportColumns.Add(New Reports.Column("Name", translation.Translate("Name"), Reports.ReportColumnType.Text, False))

            Return Me.ReportColumns
        End Function

        ''' <summary>
        ''' Indices 0 and 1 match the two fixed report columns. Higher indices map to a custom field
        ''' position by subtracting ReportColumns.Count and adding 1, so with 2 entries in
        ''' ReportColumns, FieldIndex 2 becomes 1 and FieldIndex 3 becomes 2. The mapping therefore
        ''' depends on ReportColumns as last built.
        ''' </summary>
        Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Data.Hazop, ByVal SetupCustomFields As Data.SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
            Select Case FieldIndex
                Case 0
                    Return "{" & Me.Item(RowIndex).ID.ToString & "}"
                Case 1
                    Return Me.Item(RowIndex).Name
                Case Else
                    Return Me.Item(RowIndex).GetCustomFieldValue(FieldIndex - Me.ReportColumns.Count + 1, SetupCustomFields.GetCustomFields, HazopData, IncludeInvisibleFields)
            End Select
        End Function

        Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of [Calbezo].Hazop.Import.ApplicationColumn))
            ' Name is the only import column, registered as Text.
            Columns.Add(New Import.ApplicationColumn("Name", Import.Column.ImportColumnType.Text, True))
        End Sub

        ''' <summary>
        ''' Column names are matched case-insensitively. A name column whose value is Nothing resets
        ''' the name to the one a new Safeguard starts with, and other columns are ignored; the
        ''' function returns True in every case.
        ''' </summary>
        Protected Overrides Function ImportColumnValues(ByVal Data As ObjectBaseCustom, ByVal ColumnValues As List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean

            Dim NewSafeguard As New Safeguard
            Dim UpdateSafeguard As Safeguard = CType(Data, Safeguard)
            For Each ColumnValue As Import.ColumnValue In ColumnValues
                Select Case ColumnValue.ColumnName.ToLower
                    Case "name"
                        If ColumnValue.Value IsNot Nothing Then
                            UpdateSafeguard.Name = ColumnValue.Value.ToString
                        Else
                            UpdateSafeguard.Name = NewSafeguard.Name
                        End If

                End Select
            Next

            Return True
        End Function

        ''' <summary>
        ''' Reads the columns into a new safeguard and rejects a blank or whitespace name with a
        ''' translated status message. Otherwise it adds the safeguard, and OnInsert can still throw
        ''' for a duplicate name or the demonstration limit.
        ''' </summary>
        Protected Overrides Function AddImport(ByVal ColumnValues As List(Of Import.ColumnValue), ByRef StatusText As String) As Boolean

            Dim NewSafeguard As New Safeguard

            ImportColumnValues(NewSafeguard, ColumnValues, StatusText)

            If String.IsNullOrWhiteSpace(NewSafeguard.Name) Then
                StatusText = Translation.TranslateText("Cannot import a safeguard with a blank name.")
                Return False
            End If

            Me.Add(NewSafeguard)

            Return True
        End Function

    End Class

    Public Class Session
        Inherits ObjectBaseCustom

        ''' <summary>
        ''' DateTime is stored as the text CStr produces and parsed back with CType on each read, so
        ''' the value passes through the current culture's date and time format.
        ''' </summary>
        Private StoredDateTimeString As String

        Public Property DateTime() As DateTime
            Get
                Return CType(StoredDateTimeString, DateTime)
            End Get
            Set(ByVal Value As DateTime)
                StoredDateTimeString = CStr(Value)
            End Set
        End Property

        Public Property LocationID() As Guid

        Public Property ChairmanID() As Guid

        Public Property SecretaryID() As Guid

        Public Property Comments() As String

        ''' <summary>
        ''' A new session starts at the current date and time; the named constructors reach this
        ''' through Me.New, so they keep that default unless given a DateTime.
        ''' </summary>
        Public Sub New()
            MyBase.new()
            Me.DateTime = Date.Now
        End Sub

        ''' <summary>
        ''' Like Role's copy constructor, this keeps its own ID instead of Source's.
        ''' </summary>
        Public Sub New(ByVal Source As Session)
            MyBase.new()
            Dim StoredID As Guid = Me.ID
            Me.Copy(Source)
            Me.ID = StoredID
        End Sub

        Public Sub New(ByVal Name As String, ByVal CustomFields As SetupCustomFields)
            Me.New()
            Me.Name = Name
            SetDefaultValues(CustomFields.GetCustomFields)
        End Sub

        Public Sub New(ByVal Name As String, ByVal DateTime As DateTime, ByVal CustomFields As SetupCustomFields)
            Me.New()
            Me.Name = Name
            Me.DateTime = DateTime
            SetDefaultValues(CustomFields.GetCustomFields)
        End Sub

        Public Overrides Function Label() As String
            Return Name
        End Function

        ''' <summary>
        ''' Compares year, month and day from dateValue, and hour and minute from timeValue, against
        ''' compareDateTime; seconds are ignored, so a 14:30:59 time matches a 14:30:00 compare
        ''' value on the same day.
        ''' </summary>
        Public Shared Function CompareDateHourAndMinute(ByVal dateValue As Date, ByVal timeValue As Date, ByVal compareDateTime As Date) As Boolean
            If ((dateValue.Year = compareDateTime.Year) And (dateValue.Month = compareDateTime.Month) And (dateValue.Day = compareDateTime.Day) And
                (timeValue.Hour = compareDateTime.Hour) And (timeValue.Minute = compareDateTime.Minute)) Then
                Return True
            End If
            Return False
        End Function

        Public Shadows Sub Copy(ByVal Source As Session)
            MyBase.Copy(Source)
            Me.DateTime = Source.DateTime
            Me.LocationID = Source.LocationID
            Me.ChairmanID = Source.ChairmanID
            Me.SecretaryID = Source.SecretaryID
            Me.Comments = Source.Comments
        End Sub

    End Class

    ''' <summary>
    ''' Links one person to one session by ID.
    ''' </summary>
    Public Class SessionParticipant
        Inherits ObjectBaseSimple

        Public SessionID As Guid

        Public PersonID As Guid

        Public Sub New(ByVal SessionID As Guid, ByVal PersonID As Guid)
            MyBase.New()

            Me.SessionID = SessionID
            Me.PersonID = PersonID
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides Function Label() As String
            Return ""
        End Function

        ''' <summary>
        ''' Prefixes the person's label with the configured chairman name, the secretary name, or
        ''' both joined by " &amp; " when the person holds both roles in this session, as in
        ''' "&lt;chairman name&gt; &amp; &lt;secretary name&gt;: &lt;person label&gt;". The session
        ''' and person IDs have to resolve, because their lookups are used directly.
        ''' </summary>
        Public Overrides Function Label(ByVal HazopData As Hazop) As String
            Dim Session As Session = CType(HazopData.Sessions.FindByID(Me.SessionID), Session)

            If (Me.PersonID = Session.ChairmanID) And (Me.PersonID = Session.SecretaryID) Then
                Return HazopData.Setup.SetupRoles.GetChairmanName() & " & " & HazopData.Setup.SetupRoles.GetSecretaryName() & ": " & HazopData.Persons.FindByID(Me.PersonID).Label(HazopData)
            ElseIf Me.PersonID = Session.ChairmanID Then
                Return HazopData.Setup.SetupRoles.GetChairmanName() & ": " & HazopData.Persons.FindByID(Me.PersonID).Label(HazopData)
            ElseIf Me.PersonID = Session.SecretaryID Then
                Return HazopData.Setup.SetupRoles.GetSecretaryName() & ": " & HazopData.Persons.FindByID(Me.PersonID).Label(HazopData)
            End If
            Return HazopData.Persons.FindByID(Me.PersonID).Label(HazopData)
        End Function

        Public Shadows Sub Copy(ByVal Source As SessionParticipant)
            MyBase.Copy(Source)
            Me.PersonID = Source.PersonID
            Me.SessionID = Source.SessionID
        End Sub

    End Class

    ''' <summary>
    ''' Links a session participant to a role by ID.
    ''' </summary>
    Public Class SessionParticipantRole
        Inherits ObjectBaseSimple

        Public SessionParticipantID As Guid

        Public RoleID As Guid

        Public Sub New(ByVal sessionParticipantID As Guid, ByVal roleID As Guid)
            MyBase.new()

            Me.SessionParticipantID = sessionParticipantID
            Me.RoleID = roleID
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides Function Label() As String
            Return ""
        End Function

        Public Shadows Sub Copy(ByVal Source As SessionParticipantRole)
            MyBase.Copy(Source)
            Me.SessionParticipantID = Source.SessionParticipantID
            Me.RoleID = Source.RoleID
        End Sub

    End Class

End Namespace
