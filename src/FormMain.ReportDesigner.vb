' Configures the embedded report engine and the help and autocomplete behaviour of the main form.
' BuildReportDesignerDefinition produces a new definition on each call. The definition holds
' folder paths, file extensions, the ODBC connection to the open study database, and a fixed
' catalog of standard queries. GetReportDesigner, GetPrintControl and GetExportControl each create
' their consumer from such a definition on first request, cache it in a field, and route its
' DynamicReport and WriteDatabase events to the same controlExport_ handlers on this form. The
' remaining members gate enterprise use on configured connection settings, open the help page that
' matches the checked outlook bar item, and push the user's autocomplete mode into the controls of
' the current data sheet.
Imports Calbezo.Reporting
Imports Calbezo.Reporting.DataSource

Partial Public Class FormMain
    Inherits Form
    Implements IPrintParent

    ''' <summary>
    ''' Returns a new definition on every call, so the designer, print and export consumers never
    ''' share one instance. The database filename and the folder paths are read only at the moment
    ''' of the call.
    ''' </summary>
    Private Function BuildReportDesignerDefinition() As ReportDesignerDefinition
        Dim result As ReportDesignerDefinition = New ReportDesignerDefinition()
        With result
            .ApplicationForm = Me
            ' Report files default to the per-locale user folder, while templates are kept in
            ' their own locale folder.
            .InitialDirectory = AppUtilities.GetLocaleUserPath()
            .ReadingMode = True
            .TemplateDirectory = AppUtilities.GetLocaleTemplatesPath()
            ' The extensions are given without a leading dot, and templates and finished reports
            ' use different extensions.
            .TemplateExtension = "haz-template-repx"
            .ApplicationName = "Hazop+"
            .ReportExtension = "haz-repx"
            With .DataSource
                ' _reportDatabase must already be set when this runs, otherwise reading Filename
                ' raises NullReferenceException.
                .Database = _reportDatabase.Filename
                .Mode = Source.ConnectionMode.ODBC
                ' Queries the user saves live in their own folder; the StandardQueries below are
                ' fixed in code.
                .UserQueries.Directory = AppUtilities.GetUserQueriesPath()
                ' Each StandardQuery takes a fixed untranslated key, a caption passed through
                ' Translation.TranslateText, and the SQL text. The last three strings are empty
                ' for every query except Personnel. The four Setup queries return whole setup
                ' tables unchanged.
                .StandardQueries.Add(New StandardQuery("Setup Custom Fields", Translation.TranslateText("Setup custom fields"), "SELECT * FROM [Setup Custom Fields]", "", "", ""))

                .StandardQueries.Add(New StandardQuery("Setup Study Custom Columns", Translation.TranslateText("Setup study custom columns"), "SELECT * FROM [Setup Study Custom Columns]", "", "", ""))

                .StandardQueries.Add(New StandardQuery("Setup Study Sheet", Translation.TranslateText("Setup study sheet"), "SELECT * FROM [Setup Study Sheet]", "", "", ""))

                .StandardQueries.Add(New StandardQuery("Setup Action Sheet", Translation.TranslateText("Setup action sheet"), "SELECT * FROM [Setup Action Sheet]", "", "", ""))
                ' The LEFT JOIN keeps a company that has no persons as one row with empty person
                ' columns. This is the only query whose fourth argument is not empty.
                .StandardQueries.Add(New StandardQuery("Personnel", Translation.TranslateText("Companies and personnel"), "SELECT * FROM Companies LEFT JOIN Persons ON Companies.ID = Persons.CompanyID", "Company.Name", "", ""))
                ' A person is shown as Title, First Name, Last Name and company name joined by
                ' single spaces. For example, "Mr" "A" "B" at company "C" gives "Mr A B C".
                ' Because the parts are joined with +, one Null part makes the whole display value
                ' Null.
                .StandardQueries.Add(New StandardQuery("Summary", Translation.TranslateText("Summary"), "SELECT * , (Select Name FROM Companies WHERE ID = Summary.CompanyID) As [Company], (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN [Companies] ON [Companies].[ID] = [Persons].[CompanyID]   WHERE Persons.ID = Summary.HazopManagerID) As [Hazop Manager] FROM [Summary]", "", "", ""))

                ' Chairman and Secretary use the same person-plus-company expression as Summary.
                ' Company is looked up from the session's LocationID, not from a person.
                .StandardQueries.Add(New StandardQuery("Sessions", Translation.TranslateText("Sessions"), "SELECT Sessions.*, (Select Name FROM Companies WHERE ID = Sessions.LocationID) As [Company], (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] )  FROM [Persons] INNER JOIN [Companies] ON [Companies].[ID] = [Persons].[CompanyID]   WHERE Persons.ID = [Sessions].[ChairmanID] ) As [Chairman] , (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] )  FROM [Persons] INNER JOIN [Companies] ON [Companies].[ID] = [Persons].[CompanyID]   WHERE Persons.ID = [Sessions].[SecretaryID] ) As [Secretary] FROM [Sessions] ", "", "", ""))

                ' The whole Sessions query is repeated inline as the derived table [Session], so a
                ' change to the Sessions query text must be made here and in Session Participant
                ' Roles as well. This gives one row per participant, and a session without
                ' participants still appears once.
                .StandardQueries.Add(New StandardQuery("Session Participants", Translation.TranslateText("Sessions and participants"), "SELECT [Session].*, Persons.*, [Session Participants].Roles FROM  ((SELECT Sessions.*, (Select Name FROM Companies WHERE ID = Sessions.LocationID) As [Company], (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] )  FROM [Persons] INNER JOIN [Companies] ON [Companies].[ID] = [Persons].[CompanyID]   WHERE Persons.ID = [Sessions].[ChairmanID] ) As [Chairman] , (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] )  FROM [Persons] INNER JOIN [Companies] ON [Companies].[ID] = [Persons].[CompanyID]   WHERE Persons.ID = [Sessions].[SecretaryID] ) As [Secretary]  FROM [Sessions] )  AS [Session] LEFT JOIN  [Session Participants] ON [Session Participants].[SessionID]  = [Session].[ID]  ) LEFT JOIN [Persons] ON [Session Participants].[PersonID] = [Persons].[ID] ", "", "", ""))

                ' Two further left joins expand each participant into one row per role. Roles.Name
                ' is aliased to [Role Name] so that it stays separate from the other Name columns
                ' in the row.
                .StandardQueries.Add(New StandardQuery("Session Participant Roles", Translation.TranslateText("Sessions and participant roles"), "SELECT [Session].*, Persons.*, Roles.Name AS [Role Name] FROM  ((((SELECT Sessions.*, (Select Name FROM Companies WHERE ID = Sessions.LocationID) As [Company], (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] )  FROM [Persons] INNER JOIN [Companies] ON [Companies].[ID] = [Persons].[CompanyID]   WHERE Persons.ID = [Sessions].[ChairmanID] ) As [Chairman] , (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] )  FROM [Persons] INNER JOIN [Companies] ON [Companies].[ID] = [Persons].[CompanyID]   WHERE Persons.ID = [Sessions].[SecretaryID] ) As [Secretary]  FROM [Sessions] )  AS [Session] LEFT JOIN  [Session Participants] ON [Session Participants].[SessionID]  = [Session].[ID]  ) LEFT JOIN [Persons] ON [Session Participants].[PersonID] = [Persons].[ID]) LEFT JOIN  [Session Participant Roles]  ON   [Session Participant Roles].SessionParticipantID =   [Session Participants].ID) LEFT JOIN Roles ON   [Session Participant Roles].RoleID =   [Roles].ID ", "", "", ""))

                ' A drawing linked to no node still gives one row, with Null node columns; a
                ' drawing linked to three nodes gives three rows.
                .StandardQueries.Add(New StandardQuery("Drawings", Translation.TranslateText("Drawings and associated nodes"), "SELECT Drawings.*, Nodes.* FROM ([Drawings] LEFT JOIN [Node Drawings] ON [Drawings].[ID] = [Node Drawings].[DrawingID]) LEFT JOIN [Nodes] ON  [Node Drawings].[NodeID] = [Nodes].[ID]", "", "", ""))

                ' The inner joins drop parameters that have no guide words and guide words that
                ' are linked to no parameter.
                .StandardQueries.Add(New StandardQuery("Parameter Guide Words", Translation.TranslateText("Parameters and associated guide words"), "SELECT * FROM ([Parameter Guide Words]  INNER JOIN [Guide Words] ON [Parameter Guide Words].[GuideWordID] = [Guide Words].[ID] ) INNER JOIN [Parameters]  ON [Parameter Guide Words].[ParameterID] = [Parameters].[ID] ", "", "", ""))

                .StandardQueries.Add(New StandardQuery("Deviations", Translation.TranslateText("Deviations"), "SELECT * FROM Deviations", "", "", ""))

                ' Nodes is aliased as Node so the correlated subquery can look up the parent in
                ' the same table. A node whose ParentID matches no ID gets a Null [Parent Name].
                .StandardQueries.Add(New StandardQuery("Nodes", Translation.TranslateText("Nodes"), "SELECT  Node.*, (SELECT Name FROM Nodes WHERE ID=Node.ParentID) AS [Parent Name] , Drawings.* FROM  (Nodes As Node  LEFT JOIN  [Node Drawings]  ON [Node].[ID] = [Node Drawings].[NodeID] ) LEFT JOIN Drawings ON Drawings.ID = [Node Drawings].[DrawingID] ", "", "", ""))

                ' Guide words are reached through the node's own ParameterID. A node with two
                ' parameters, each having three guide words, therefore yields six rows, and a node
                ' without parameters yields none.
                .StandardQueries.Add(New StandardQuery("Node Parameters", Translation.TranslateText("Nodes and associated parameters and guide words"), "SELECT * FROM ((([Nodes] INNER JOIN [Node Parameters] ON [Node Parameters].[NodeID] = [Nodes].[ID]) INNER JOIN [Parameters] ON [Node Parameters].[ParameterID] = [Parameters].[ID] ) INNER JOIN [Parameter Guide Words] ON [Node Parameters].[ParameterID] = [Parameter Guide Words].[ParameterID] ) INNER JOIN [Guide Words] ON [Parameter Guide Words].[GuideWordID] = [Guide Words].[ID] ", "", "", ""))

                ' Only nodes that have at least one linked deviation appear, with one row for each
                ' link.
                .StandardQueries.Add(New StandardQuery("Node Deviations", Translation.TranslateText("Nodes and associated deviations"), "SELECT * FROM ([Nodes] INNER JOIN [Node Deviations] ON [Node Deviations].[NodeID] = [Nodes].[ID]) INNER JOIN [Deviations] ON [Node Deviations].[DeviationID] = [Deviations].[ID] ", "", "", ""))

                ' Returns one row per matrix cell: the cell's output value name, its Critical
                ' flag, and the names of its two input values. The ranking's input field and
                ' output field names are repeated on every cell of that ranking.
                .StandardQueries.Add(New StandardQuery("Risk Ranking", Translation.TranslateText("Risk ranking and associated inputs and outputs"), "SELECT  [Risk Rankings].[Name] ,   [Risk Rankings].[Locked] ,   [Risk Ranking Output Field Values].[Name] AS [Output Field Value] ,   [Risk Ranking Matrix Values].[Critical] ,   ( SELECT Name FROM [Risk Ranking Input Field Values]  WHERE ID = [Risk Ranking Matrix Values].[InputField1ValueID] ) AS [Input Field 1 Value],  ( SELECT Name FROM [Risk Ranking Input Field Values]  WHERE ID = [Risk Ranking Matrix Values].[InputField2ValueID] ) AS [Input Field 2 Value],  (SELECT DISTINCT Name FROM [Risk Ranking Input Fields] WHERE [Risk Rankings].[Inputfield1ID] = [Risk Ranking Input Fields].[ID] ) AS [Input Field 1 Name],  (SELECT DISTINCT Name FROM [Risk Ranking Input Fields] WHERE [Risk Rankings].[Inputfield2ID] = [Risk Ranking Input Fields].[ID] ) AS [Input Field 2 Name],   (SELECT DISTINCT Name FROM [Risk Ranking Output Fields] WHERE  [Risk Ranking Output Fields].[ID] = [Risk Rankings].[OutputFieldID] ) AS [Output Field Name]   FROM ([Risk Ranking Matrix Values] INNER JOIN [Risk Rankings]   ON [Risk Rankings].[ID] = [Risk Ranking Matrix Values].[RiskRankingID] ) INNER JOIN [Risk Ranking Output Field Values]   ON [Risk Ranking Output Field Values].[ID] = [Risk Ranking Matrix Values].[OutputFieldValueID]   ", "", "", ""))

                ' Node, parameter, guide word and deviation are shown as number-dot-name text:
                ' Number 3 with Name "Flow" gives "3. Flow". The separate Number columns give
                ' numeric values, because as text "10. X" sorts before "2. Y". Secretary and
                ' chairman are resolved through the record's session.
                .StandardQueries.Add(New StandardQuery("Study Records", Translation.TranslateText("Study Records"), "SELECT *,  ( SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM ( [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID)  INNER JOIN Sessions ON Sessions.SecretaryID = Persons.ID  WHERE   [Sessions].[ID]  = [Study Records].SessionID  )   AS [Session Secretary]  , ( SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM ( [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID)   INNER JOIN Sessions ON Sessions.ChairmanID = Persons.ID  WHERE   [Sessions].[ID]  = [Study Records].SessionID  )   AS [Session Chairman], (Select Name From Sessions WHERE ID = SessionID) as [Session] , (Select Date From Sessions WHERE ID = SessionID) as [Session Date] , (Select (Cstr(Number)+'. ' + Name) From Nodes WHERE ID = NodeID) as [Node], (Select (Cstr(Number)+'. ' + Name) From [Parameters] WHERE ID = ParameterID)  as [Parameter], (Select (Cstr(Number)+'. ' + Name) From [Guide Words] WHERE ID = GuideWordID) as [Guide Word], (Select (Cstr(Number)+'. ' + Name) From [Deviations] WHERE ID = DeviationID) as [Deviation], (Select Number From [Nodes] WHERE ID = NodeID) as [Node Number], (Select Number From [Parameters] WHERE ID = ParameterID)  as [Parameter Number], (Select Number From [Guide Words] WHERE ID = GuideWordID) as [Guide Word Number], (Select Number From [Deviations] WHERE ID = DeviationID) as [Deviation Number] FROM [Study Records]  ", "", "", ""))

                ' Causes, Consequences, Deviation Details and Safeguards share one shape: the item
                ' is left-joined through its link table to Study Records. An item linked to no
                ' record appears once, and its Session and label columns are Null.
                .StandardQueries.Add(New StandardQuery("Causes", Translation.TranslateText("Causes and associated study records"), "SELECT *, (Select Name From Sessions WHERE ID = SessionID) as [Session] , (Select (Cstr(Number)+'. ' + Name) From Nodes WHERE ID = NodeID) as [Node], (Select (Cstr(Number)+'. ' + Name) From [Parameters] WHERE ID = ParameterID)  as [Parameter], (Select (Cstr(Number)+'. ' + Name) From [Guide Words] WHERE ID = GuideWordID) as [Guide Word], (Select (Cstr(Number)+'. ' + Name) From [Deviations] WHERE ID = DeviationID) as [Deviation] FROM ([Causes] LEFT JOIN [Study Record Causes] ON [Study Record Causes].[CauseID] = [Causes].[ID] )  LEFT JOIN [Study Records] ON [Study Record Causes].[StudyRecordID] = [Study Records].[ID] ", "", "", ""))

                .StandardQueries.Add(New StandardQuery("Consequences", Translation.TranslateText("Consequences and associated study records"), "SELECT *, (Select Name From Sessions WHERE ID = SessionID) as [Session] , (Select (Cstr(Number)+'. ' + Name) From Nodes WHERE ID = NodeID) as [Node], (Select (Cstr(Number)+'. ' + Name) From [Parameters] WHERE ID = ParameterID)  as [Parameter], (Select (Cstr(Number)+'. ' + Name) From [Guide Words] WHERE ID = GuideWordID) as [Guide Word], (Select (Cstr(Number)+'. ' + Name) From [Deviations] WHERE ID = DeviationID) as [Deviation] FROM ([Consequences] LEFT JOIN [Study Record Consequences] ON [Study Record Consequences].[ConsequenceID] = [Consequences].[ID] )  LEFT JOIN [Study Records] ON [Study Record Consequences].[StudyRecordID] = [Study Records].[ID] ", "", "", ""))

                .StandardQueries.Add(New StandardQuery("Deviation Details", Translation.TranslateText("Deviation details and associated study records"), "SELECT *, (Select Name From Sessions WHERE ID = SessionID) as [Session] , (Select (Cstr(Number)+'. ' + Name) From Nodes WHERE ID = NodeID) as [Node], (Select (Cstr(Number)+'. ' + Name) From [Parameters] WHERE ID = ParameterID)  as [Parameter], (Select (Cstr(Number)+'. ' + Name) From [Guide Words] WHERE ID = GuideWordID) as [Guide Word], (Select (Cstr(Number)+'. ' + Name) From [Deviations] WHERE ID = DeviationID) as [Deviation] FROM ([Deviation Details] LEFT JOIN [Study Record Deviation Details] ON [Study Record Deviation Details].[DeviationDetailID] = [Deviation Details].[ID] )  LEFT JOIN [Study Records] ON [Study Record Deviation Details].[StudyRecordID] = [Study Records].[ID] ", "", "", ""))

                .StandardQueries.Add(New StandardQuery("Safeguards", Translation.TranslateText("Safeguards and associated study records"), "SELECT *, (Select Name From Sessions WHERE ID = SessionID) as [Session] , (Select (Cstr(Number)+'. ' + Name) From Nodes WHERE ID = NodeID) as [Node], (Select (Cstr(Number)+'. ' + Name) From [Parameters] WHERE ID = ParameterID)  as [Parameter], (Select (Cstr(Number)+'. ' + Name) From [Guide Words] WHERE ID = GuideWordID) as [Guide Word], (Select (Cstr(Number)+'. ' + Name) From [Deviations] WHERE ID = DeviationID) as [Deviation] FROM ([Safeguards] LEFT JOIN [Study Record Safeguards] ON [Study Record Safeguards].[SafeguardID] = [Safeguards].[ID] )  LEFT JOIN [Study Records] ON [Study Record Safeguards].[StudyRecordID] = [Study Records].[ID] ", "", "", ""))

                ' Only the action's responsible person is resolved here; linked study records come
                ' from Action Study Records.
                .StandardQueries.Add(New StandardQuery("Actions", Translation.TranslateText("Actions and associated causes, consequences and safeguards"), "SELECT *, (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID WHERE  [Persons].[ID]  =   [Actions].[ResponsiblePersonID] ) AS [Responsible Person] FROM [Actions]", "", "", ""))

                ' The same record labels as in Causes are used, plus the responsible person, with
                ' one row per action and linked study record.
                .StandardQueries.Add(New StandardQuery("Action Study Records", Translation.TranslateText("Actions and associated study records"), "SELECT *, (Select Name From Sessions WHERE ID = SessionID) as [Session] , (Select (Cstr(Number)+'. ' + Name) From Nodes WHERE ID = NodeID) as [Node], (Select (Cstr(Number)+'. ' + Name) From [Parameters] WHERE ID = ParameterID)  as [Parameter], (Select (Cstr(Number)+'. ' + Name) From [Guide Words] WHERE ID = GuideWordID) as [Guide Word], (Select (Cstr(Number)+'. ' + Name) From [Deviations] WHERE ID = DeviationID) as [Deviation], (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID WHERE  [Persons].[ID]  =   [Actions].[ResponsiblePersonID] ) AS [Responsible Person]  FROM ([Actions] LEFT JOIN [Study Record Actions] ON [Study Record Actions].[ActionID] = [Actions].[ID] )  LEFT JOIN [Study Records] ON [Study Record Actions].[StudyRecordID] = [Study Records].[ID] ", "", "", ""))

                ' Two person columns are kept apart: [Action Responsible Person] comes from the
                ' action and [Task Responsible Person] from each task. An action without tasks
                ' keeps one row with Null task columns.
                .StandardQueries.Add(New StandardQuery("Action Tasks", Translation.TranslateText("Actions and associated tasks"), "SELECT Actions.*, Tasks.*, (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID WHERE  [Persons].[ID]  =   [Actions].[ResponsiblePersonID] ) AS [Action Responsible Person], (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID WHERE  [Persons].[ID]  =   [Tasks].[ResponsiblePersonID] ) AS [Task Responsible Person] FROM [Actions] LEFT JOIN [Tasks] ON [Actions].[ID] = [Tasks].[ActionID] ", "", "", ""))

                ' Inner joins drop any action whose ResponsiblePersonID matches no person, or
                ' whose person matches no company.
                .StandardQueries.Add(New StandardQuery("Personnel Actions", Translation.TranslateText("Personnel and associated actions"), "SELECT *, (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID WHERE  [Persons].[ID]  =   [Actions].[ResponsiblePersonID] ) AS Person FROM (Actions INNER JOIN Persons ON [Actions].[ResponsiblePersonID] = [Persons].[ID] ) INNER JOIN Companies ON [Persons].[CompanyID] = [Companies].[ID] ", "", "", ""))

                ' A task appears only if its responsible person, that person's company and its
                ' parent action all exist.
                .StandardQueries.Add(New StandardQuery("Personnel Tasks", Translation.TranslateText("Personnel and associated tasks"), "SELECT *, (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID WHERE  [Persons].[ID]  =   [Tasks].[ResponsiblePersonID] ) AS Person FROM ((Tasks INNER JOIN Persons ON [Tasks].[ResponsiblePersonID] = [Persons].[ID] ) INNER JOIN Companies ON [Persons].[CompanyID] = [Companies].[ID]) INNER JOIN Actions ON [Tasks].[ActionID] = [Actions].[ID]  ", "", "", ""))

                ' Analysis Summary and Node Summary are read whole by name, like the Setup
                ' queries.
                .StandardQueries.Add(New StandardQuery("Analysis Summary", Translation.TranslateText("Analysis summary"), "SELECT * FROM [Analysis Summary]", "", "", ""))

                .StandardQueries.Add(New StandardQuery("Node Summary", Translation.TranslateText("Node summary"), "SELECT * FROM [Node Summary]", "", "", ""))

            End With
        End With
        Return result
    End Function

    ''' <summary>
    ''' Creates the designer form once and returns the cached instance on later calls, for as long
    ''' as _reportDesigner is not Nothing. The handlers are attached only in the creation branch, so
    ''' repeated calls never subscribe twice.
    ''' </summary>
    Private Function GetReportDesigner() As FormReportDesigner
        If _reportDesigner Is Nothing Then
            Dim d As ReportDesignerDefinition = BuildReportDesignerDefinition()

            _reportDesigner = New FormReportDesigner(d)

            With _reportDesigner
                .WindowState = FormWindowState.Maximized

                ' The same handler methods serve the print and export controls, so the three
                ' consumers share database writes and dynamic report requests.
                AddHandler _reportDesigner.UpdateWindowList, AddressOf _reportDesigner_UpdateWindowList
                AddHandler _reportDesigner.SelectApplication, AddressOf _reportDesigner_SelectApplication
                AddHandler _reportDesigner.FormClosed, AddressOf _reportDesigner_FormClosed
                AddHandler _reportDesigner.WriteDatabase, AddressOf Me.controlExport_WriteDatabase
                AddHandler _reportDesigner.DynamicReport, AddressOf Me.controlExport_DynamicReport
            End With
        End If
        Return _reportDesigner
    End Function

    ''' <summary>
    ''' Follows the same lazy pattern as GetReportDesigner, with its own definition. In addition,
    ''' PrintUpdate is routed to _printControl_PrintUpdate.
    ''' </summary>
    Friend Function GetPrintControl() As ControlPrint
        If _printControl Is Nothing Then
            Dim d As ReportDesignerDefinition = BuildReportDesignerDefinition()

            _printControl = New ControlPrint(d)
            AddHandler _printControl.PrintUpdate, AddressOf Me._printControl_PrintUpdate

            AddHandler _printControl.DynamicReport, AddressOf Me.controlExport_DynamicReport
            AddHandler _printControl.WriteDatabase, AddressOf Me.controlExport_WriteDatabase
        End If
        Return _printControl
    End Function

    ''' <summary>
    ''' Follows the same lazy pattern, cached in ExportControl, and subscribes only DynamicReport
    ''' and WriteDatabase.
    ''' </summary>
    Friend Function GetExportControl() As ControlExport
        If ExportControl Is Nothing Then
            Dim d As ReportDesignerDefinition = Me.BuildReportDesignerDefinition()

            ExportControl = New ControlExport(d)

            AddHandler ExportControl.DynamicReport, AddressOf Me.controlExport_DynamicReport
            AddHandler ExportControl.WriteDatabase, AddressOf Me.controlExport_WriteDatabase
        End If
        Return ExportControl
    End Function

    ''' <summary>
    ''' Returns True when the enterprise settings are already configured, or when the Options dialog
    ''' closes with anything other than Cancel. It returns False only on Cancel. IsEnterpriseSetup
    ''' is not checked again after the dialog closes.
    ''' </summary>
    Private Function EnsureEnterpriseSetup() As Boolean
        Dim result As Boolean = True

        If Not AppUserSettings.InstanceSettings.IsEnterpriseSetup Then
            ' The three translated sentences are kept separate with blank lines, and the message
            ' is shown owned by this form before the dialog opens.
            AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("The enterprise client connection settings have not been configured.") & vbCrLf & vbCrLf & Translation.TranslateText("Select OK to display the Options dialog and configure the client connection settings.") & vbCrLf & vbCrLf & Translation.TranslateText("It is recommended that you select Test in the Options dialog to confirm the settings are correct before saving them."))

            ' The Using block disposes the dialog once it closes. The True argument and Completer
            ' are passed straight to the FormOptions constructor.
            Using formOptions As FormOptions = New FormOptions(True, Completer)

                ' After acceptance, the undo, backup, enterprise project and autocomplete settings
                ' are re-applied so the form matches whatever was changed in the dialog.
                If formOptions.ShowDialog() <> DialogResult.Cancel Then
                    ApplyUndoBufferSize()
                    ApplyBackupSettings()
                    ConfigureEnterpriseProjects()
                    ApplyAutoCompleteSettings()
                Else
                    result = False
                End If
            End Using
        End If

        Return result
    End Function

    ''' <summary>
    ''' IsBusy serves as the pending flag here: columns are created for ActiveHazop only when the
    ''' flag is set. If CreateCustomColumns throws, the flag stays True.
    ''' </summary>
    Private Sub CreatePendingCustomColumns()
        If IsBusy Then
            Me._reportDatabase.CreateCustomColumns(Me.ActiveHazop)

            Me.IsBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Mono turns F1 into no help request, so the key asks for the sheet's help here.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' Returning True consumes the key. Every other key, and F1 on other runtimes, goes to the
        ' base handling.
        If keyData = Keys.F1 AndAlso AppUtilities.IsMonoRuntime Then
            OnHelpRequested(New HelpEventArgs(Cursor.Position))
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Does not call MyBase.OnHelpRequested, so HelpRequested subscribers are never raised. While
    ''' IsDirty is set, the request is marked handled and no page opens.
    ''' </summary>
    Protected Overrides Sub OnHelpRequested(hevent As HelpEventArgs)
        Try
            If IsDirty Then
                hevent.Handled = True
                Exit Sub

            End If

            ' SingleOrDefault gives Nothing when no item is checked. When more than one is checked
            ' it throws InvalidOperationException, which the Catch below reports.
            Dim selectedItem As OutlookBarItem = olbControl.Items.Cast(Of OutlookBarItem)().SingleOrDefault(New Func(Of OutlookBarItem, Boolean)(AddressOf IsChecked))

            ' When no item is checked, or the key matches no branch, Handled stays False.
            If selectedItem IsNot Nothing Then
                If selectedItem.Key = OutlookBarMode.Setup Then
                    Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Setup.htm")
                    hevent.Handled = True
                ElseIf selectedItem.Key = OutlookBarMode.Messaging Then
                    Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Messaging.htm")
                    hevent.Handled = True
                ElseIf selectedItem.Key = OutlookBarMode.Summary Then
                    Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Summary.htm")
                    hevent.Handled = True
                ElseIf selectedItem.Key = OutlookBarMode.Personnel Then
                    Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_CompPersonnel.htm")
                    hevent.Handled = True
                ElseIf selectedItem.Key = OutlookBarMode.Sessions Then
                    Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_SessionsParticipants.htm")
                    hevent.Handled = True
                ElseIf selectedItem.Key = OutlookBarMode.Drawings Then
                    Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Drawings.htm")
                    hevent.Handled = True
                ElseIf selectedItem.Key = OutlookBarMode.Deviations Then
                    ' The Deviations sheet picks its page from the active study's setup: one page
                    ' for plain deviations, another for the parameter and guide word mode.
                    ' ActiveHazop must be set here.
                    If Not Me.ActiveHazop.Setup.SetupDeviations.UseParameterGuideWords Then
                        Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Deviations.htm")
                        hevent.Handled = True
                    Else
                        Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_GuideWords_and_Parameters.htm")
                        hevent.Handled = True
                    End If
                ElseIf selectedItem.Key = OutlookBarMode.Nodes Then
                    Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Nodes.htm")
                    hevent.Handled = True
                ElseIf selectedItem.Key = OutlookBarMode.RiskRanking Then
                    Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_RiskRankings.htm")
                    hevent.Handled = True
                ElseIf selectedItem.Key = OutlookBarMode.Study Then
                    Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Study.htm")
                    hevent.Handled = True
                ElseIf selectedItem.Key = OutlookBarMode.Analysis Then
                    Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Analysis.htm")
                    hevent.Handled = True
                ElseIf selectedItem.Key = OutlookBarMode.Actions Then
                    Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Actions.htm")
                    hevent.Handled = True
                End If
            End If


        Catch ex As Exception
            ' Any failure, including in ShowHelp or the setup lookup, is shown in a dialog instead
            ' of propagating.
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Predicate for the SingleOrDefault lookup above; it is Shared because it uses no form state.
    ''' </summary>
    Private Shared Function IsChecked(ByVal item As OutlookBarItem) As Boolean
        Return item.Checked
    End Function

    ''' <summary>
    ''' Only the first control in pnlControls is examined. It must be a ControlTreeviewBase, which
    ''' applies its own mode before its controls are visited through Service.TraverseControl.
    ''' </summary>
    Private Sub ApplyAutoCompleteSettings()
        If Me.pnlControls.Controls.Count > 0 Then
            Dim control As Control = Me.pnlControls.Controls.Item(0)
            If TypeOf control Is ControlTreeviewBase Then
                CType(control, ControlTreeviewBase).ApplyAutocompleteMode()
                Service.TraverseControl(control, AddressOf ApplyAutoCompleteToControl, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every ControlBase first has ApplyAutoComplete(False) called and then receives the mode from
    ''' the user settings. Other control types are left unchanged. The function always returns
    ''' Nothing and ignores state.
    ''' </summary>
    Private Function ApplyAutoCompleteToControl(target As Control, state As Object) As Control
        If TypeOf target Is ControlBase Then
            CType(target, ControlBase).AutoCompleteBindings.ApplyAutoComplete(False)
            CType(target, ControlBase).AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)
        End If
        Return Nothing
    End Function
End Class
