Imports Calbezo.Hazop.Data

Namespace Reports

''' <summary>
''' Type of a report table column. Integer, LookUp and Reference are foreign-key columns that hold
''' "{guid}" text, so they are stored as Guid columns.
''' </summary>
Public Enum ReportColumnType
    Guid
    Text
    Memo
    Int
    Float
    DateTime
    Bool
    ''' <summary>
    ''' The members above are numbered from 0 in order, so Guid is 0 and Bool is 6. These three
    ''' aliases all equal Guid, so a LookUp column and a Guid column hold the same value and cannot
    ''' be told apart in a comparison or a Select Case.
    ''' </summary>
    [Integer] = Guid
    LookUp = Guid
    Reference = Guid
End Enum

''' <summary>
''' The tables of the report database, named as the report queries name them.
''' </summary>
Public Class TableList
    ''' <summary>
    ''' The order here is the order GetTableList returns. Each text must match a Case label in
    ''' Table.GetDelegates exactly, or that method throws for the table.
    ''' </summary>
    Private Shared ReadOnly Names() As String = {
        "Summary", "Companies", "Persons", "Sessions", "Session Participants", "Session Participant Roles", "Roles",
        "Drawings", "Nodes", "Node Parameters", "Node Deviations", "Node Drawings",
        "Parameters", "Guide Words", "Deviations", "Parameter Guide Words",
        "Risk Rankings", "Risk Ranking Input Fields", "Risk Ranking Output Fields", "Risk Ranking Input Field Values",
        "Risk Ranking Output Field Values", "Risk Ranking Matrix Values",
        "Study Records", "Deviation Details", "Causes", "Consequences", "Safeguards", "Actions", "Tasks",
        "Study Record Deviation Details", "Study Record Causes", "Study Record Consequences", "Study Record Safeguards", "Study Record Actions",
        "Analysis Summary", "Node Summary",
        "Setup Custom Fields", "Setup Study Custom Columns", "Setup Study Sheet", "Setup Action Sheet"}

    ''' <summary>
    ''' Builds a fresh list on each call, with one Table per name in Names. Each Table is given the
    ''' fixed name together with its translation, so GetDelegates can go on testing Me.Name against
    ''' the untranslated texts whatever the display language is.
    ''' </summary>
    Public Shared Function GetTableList(ByVal translation As Translation) As List(Of Table)
        Dim tables As New List(Of Table)
        For Each name As String In Names
            tables.Add(New Table(name, translation.Translate(name)))
        Next
        Return tables
    End Function
End Class

Partial Public Class Table
    ''' <summary>
    ''' The study's methods that give this table's columns, row count and values, and its custom
    ''' field definitions when it has any.
    ''' </summary>
    Friend Function GetDelegates(ByVal hazopData As Data.Hazop) As TableDelegates
        ' d starts empty. Each Case below must fill the three callbacks used for every table:
        ' CreateColumnsCallback, GetRowLimit and SetDatabaseValue.
        Dim d As New TableDelegates
        ' custom stays Nothing for the link tables, the risk ranking tables, the summaries and the
        ' setup tables. Those tables therefore get no custom-field columns after the Select.
        Dim custom As SetupCustomFieldsBase = Nothing
        With hazopData
            Select Case Me.Name
                ' Summary is wired by hand to its own three methods instead of going through Use,
                ' and it takes its custom fields from SetupCustomSummary.
                Case "Summary" : d.CreateColumnsCallback = AddressOf .Summary.CreateReportDatabaseColumns : d.GetRowLimit = AddressOf .Summary.GetRowLimit : d.SetDatabaseValue = AddressOf .Summary.SetDatabaseValue : custom = .Setup.SetupCustomSummary
                ' Use binds column creation and the row limit to this collection instance. The
                ' value setter is passed separately, already bound to the same collection.
                Case "Companies" : Use(d, .Companies, AddressOf .Companies.SetDatabaseValue) : custom = .Setup.SetupCustomCompany
                Case "Persons" : Use(d, .Persons, AddressOf .Persons.SetDatabaseValue) : custom = .Setup.SetupCustomPerson
                Case "Sessions" : Use(d, .Sessions, AddressOf .Sessions.SetDatabaseValue) : custom = .Setup.SetupCustomSession
                Case "Session Participants" : Use(d, .SessionParticipants, AddressOf .SessionParticipants.SetDatabaseValue)
                Case "Session Participant Roles" : Use(d, .SessionParticipantRoles, AddressOf .SessionParticipantRoles.SetDatabaseValue)
                Case "Roles" : Use(d, .Setup.SetupRoles, AddressOf .Setup.SetupRoles.SetDatabaseValue)
                Case "Drawings" : Use(d, .Drawings, AddressOf .Drawings.SetDatabaseValue) : custom = .Setup.SetupCustomDrawing
                Case "Nodes" : Use(d, .Nodes, AddressOf .Nodes.SetDatabaseValue) : custom = .Setup.SetupCustomNode
                Case "Node Parameters" : Use(d, .NodeParameters, AddressOf .NodeParameters.SetDatabaseValue)
                Case "Node Deviations" : Use(d, .NodeDeviations, AddressOf .NodeDeviations.SetDatabaseValue)
                Case "Node Drawings" : Use(d, .NodeDrawings, AddressOf .NodeDrawings.SetDatabaseValue)
                Case "Parameters" : Use(d, .Parameters, AddressOf .Parameters.SetDatabaseValue) : custom = .Setup.SetupCustomParameter
                Case "Guide Words" : Use(d, .GuideWords, AddressOf .GuideWords.SetDatabaseValue) : custom = .Setup.SetupCustomGuideWord
                Case "Deviations" : Use(d, .Deviations, AddressOf .Deviations.SetDatabaseValue) : custom = .Setup.SetupCustomDeviation
                Case "Parameter Guide Words" : Use(d, .ParameterGuideWords, AddressOf .ParameterGuideWords.SetDatabaseValue)
                Case "Risk Rankings" : Use(d, .RiskRankings, AddressOf .RiskRankings.SetDatabaseValue)
                Case "Risk Ranking Input Fields" : Use(d, .RiskRankingInputFields, AddressOf .RiskRankingInputFields.SetDatabaseValue)
                Case "Risk Ranking Output Fields" : Use(d, .RiskRankingOutputFields, AddressOf .RiskRankingOutputFields.SetDatabaseValue)
                Case "Risk Ranking Input Field Values" : Use(d, .RiskRankingInputFieldValues, AddressOf .RiskRankingInputFieldValues.SetDatabaseValue)
                Case "Risk Ranking Output Field Values" : Use(d, .RiskRankingOutputFieldValues, AddressOf .RiskRankingOutputFieldValues.SetDatabaseValue)
                Case "Risk Ranking Matrix Values" : Use(d, .RiskRankingMatrixValues, AddressOf .RiskRankingMatrixValues.SetDatabaseValue)
                ' Study Records take their custom fields from the study sheet's custom columns,
                ' not from a SetupCustom list like the other tables.
                Case "Study Records" : Use(d, .StudyRecords, AddressOf .StudyRecords.SetDatabaseValue) : custom = .Setup.SetupStudyGrid.CustomColumns
                Case "Deviation Details" : Use(d, .DeviationDetails, AddressOf .DeviationDetails.SetDatabaseValue) : custom = .Setup.SetupCustomDeviationDetail
                Case "Causes" : Use(d, .Causes, AddressOf .Causes.SetDatabaseValue) : custom = .Setup.SetupCustomCause
                Case "Consequences" : Use(d, .Consequences, AddressOf .Consequences.SetDatabaseValue) : custom = .Setup.SetupCustomConsequence
                Case "Safeguards" : Use(d, .Safeguards, AddressOf .Safeguards.SetDatabaseValue) : custom = .Setup.SetupCustomSafeguard
                Case "Actions" : Use(d, .Actions, AddressOf .Actions.SetDatabaseValue) : custom = .Setup.SetupCustomAction
                Case "Tasks" : Use(d, .Tasks, AddressOf .Tasks.SetDatabaseValue) : custom = .Setup.SetupCustomTask
                Case "Study Record Deviation Details" : Use(d, .StudyRecordDeviationDetails, AddressOf .StudyRecordDeviationDetails.SetDatabaseValue)
                Case "Study Record Causes" : Use(d, .StudyRecordCauses, AddressOf .StudyRecordCauses.SetDatabaseValue)
                Case "Study Record Consequences" : Use(d, .StudyRecordConsequences, AddressOf .StudyRecordConsequences.SetDatabaseValue)
                Case "Study Record Safeguards" : Use(d, .StudyRecordSafeguards, AddressOf .StudyRecordSafeguards.SetDatabaseValue)
                Case "Study Record Actions" : Use(d, .StudyRecordActions, AddressOf .StudyRecordActions.SetDatabaseValue)
                Case "Analysis Summary" : Use(d, .AnalysisSummary, AddressOf .AnalysisSummary.SetDatabaseValue)
                Case "Node Summary" : Use(d, .NodeSummary, AddressOf .NodeSummary.SetDatabaseValue)
                ' Here the setup itself is the data source: its field definitions become the
                ' columns, and the values come from its custom-column lookup.
                Case "Setup Custom Fields"
                    d.CreateColumnsCallback = AddressOf .Setup.GetFieldDefinitionColumns
                    d.SetDatabaseValue = AddressOf .Setup.GetCustomColumnValue
                    ' The With target is copied into a local so that the lambda captures the Setup
                    ' object that was current at this call.
                    Dim setup As Setup = .Setup
                    ' The row limit is an index, not a count: a largest custom column index of 2
                    ' gives rows 0, 1 and 2.
                    d.GetRowLimit = Function(t) setup.GetMaxCustomColumnIndex()
                Case "Setup Study Custom Columns"
                    d.CreateColumnsCallback = AddressOf .Setup.GetFieldDefinitionIdColumns
                    d.SetDatabaseValue = AddressOf .Setup.GetStudyGridCustomColumnValue
                    Dim columns As StudyCustomColumns = .Setup.SetupStudyGrid.CustomColumns
                    ' Count - 1 turns the field count into a last index, so 3 fields give 2 and no
                    ' fields give -1.
                    d.GetRowLimit = Function(t) columns.GetCustomFields().Count - 1
                Case "Setup Study Sheet"
                    d.CreateColumnsCallback = AddressOf .Setup.GetStudyGridColumns
                    d.SetDatabaseValue = AddressOf .Setup.GetStudyGridColumnValue
                    ' A limit of 0 means the single row 0, so this table and the Action Sheet
                    ' table each hold exactly one row.
                    d.GetRowLimit = Function(t) 0
                Case "Setup Action Sheet"
                    d.CreateColumnsCallback = AddressOf .Setup.GetActionSheetColumns
                    d.SetDatabaseValue = AddressOf .Setup.GetActionSheetColumnValue
                    d.GetRowLimit = Function(t) 0
                Case Else
                    ' Any name without a Case lands here. A name added to Names needs a matching
                    ' Case, or building its delegates fails.
                    Throw New ApplicationException("Unknown report database table " & Me.Name)
            End Select
        End With
        ' Only tables that set custom get SetupCustomFields and the shared column builder. For the
        ' other tables both stay unset.
        If custom IsNot Nothing Then
            d.SetupCustomFields = custom
            d.CreateCustomColumnsCallback = AddressOf ObjectBaseCollection.AddCustomFieldColumns
        End If
        Return d
    End Function

    ''' <summary>
    ''' Sets the collection-based callbacks for the many tables that map straight to one
    ''' ObjectBaseCollection. AddressOf binds each callback to the given instance, so later calls
    ''' read that collection.
    ''' </summary>
    Private Shared Sub Use(ByVal d As TableDelegates, ByVal collection As ObjectBaseCollection, ByVal setDatabaseValue As DelegateSetDatabaseValue)
        d.CreateColumnsCallback = AddressOf collection.CreateReportDatabaseColumns
        d.GetRowLimit = AddressOf collection.GetRowLimit
        d.SetDatabaseValue = setDatabaseValue
    End Sub
End Class

End Namespace
