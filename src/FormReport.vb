' Hosts the report designer in one of three modes (print, preview or design) against the database
' passed to the constructor. The constructor configures the designer and registers a fixed list of
' named SQL queries, and the Load handler then dispatches on the mode. In print and preview mode
' the report file is copied to a temporary file, a DynamicReport event lets the owner rewrite that
' copy or cancel, and the copy is then printed or previewed. While the designer is running it can
' ask for hazop data through the HazopDataNeeded event, and that data is written into the
' database. Closing asks the designer to save open reports, deletes the temporary copy in print
' and preview mode, and raises ReportClosed.
Imports Calbezo.Reporting.DataSource
Imports Calbezo.Hazop.Reports
Imports Calbezo.Reporting

''' <summary>
''' Callers choose the behaviour through the mode given to the constructor; showing the form
''' triggers Load, which does the mode-specific work.
''' </summary>
Public Class FormReport

    ''' <summary>
    ''' Chooses which of PrintReport, OpenPreview or OpenRecentReports the Load handler runs, and
    ''' whether the form is visible at all.
    ''' </summary>
    Public Enum ReportMode
        Print
        Preview
        Design
    End Enum

    ''' <summary>
    ''' Used only as the first argument to the designer's PrintReport call.
    ''' </summary>
    Dim m_Parent As Control
    Dim m_Database As Reports.Database
    ''' <summary>
    ''' Holds the temporary copy made by OpenReport, so it is set only in print and preview mode;
    ''' the FormClosed handler deletes it in those modes.
    ''' </summary>
    Dim m_TempFile As String
    ''' <summary>
    ''' Supplies the Name, Path and Dynamic values that OpenReport uses to find the report file and
    ''' that the DynamicReport arguments carry.
    ''' </summary>
    Public ReportInfo As ReportInfo
    Public Mode As FormReport.ReportMode
    ''' <summary>
    ''' Starts True in the constructor; when a caller sets it False, FormClosing skips the
    ''' save-all-reports step and cannot cancel the close.
    ''' </summary>
    Public CheckClose As Boolean

#Region " Events "

    Public Delegate Sub ReportClosedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ReportClosed As ReportClosedEventHandler

    Public Delegate Sub ReportActivatedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ReportActivated As ReportActivatedEventHandler

    ''' <summary>
    ''' Raised only for reports whose ReportInfo.Dynamic is set; a handler gets the designer, the
    ''' report name and the temporary file path, and can set Cancel to close the form instead of
    ''' showing or printing.
    ''' </summary>
    Public Delegate Sub DynamicReportEventHandler(ByVal sender As Object, ByVal e As DynamicReportEventArgs)
    Public Event DynamicReport As DynamicReportEventHandler

    ''' <summary>
    ''' Raised synchronously from repDesigner_WriteDatabase; a handler fills HazopData on the
    ''' arguments, which are then written into the database.
    ''' </summary>
    Public Delegate Sub HazopDataNeededEventHandler(ByVal sender As Object, ByVal e As HazopDataNeededEventArgs)
    Public Event HazopDataNeeded As HazopDataNeededEventHandler

#End Region

#Region " Properties "

    ''' <summary>
    ''' Exposes the database given to the constructor; its Filename is the native data source for
    ''' every standard query.
    ''' </summary>
    Public ReadOnly Property Database() As Reports.Database
        Get
            Database = m_Database
        End Get
    End Property

    Public ReadOnly Property Report() As Calbezo.Reporting.ReportDesigner
        Get
            Report = repDesigner
        End Get
    End Property

#End Region

#Region " Constructors & Destructors "

    ''' <summary>
    ''' The order matters: the language is applied after InitializeComponent so the controls exist,
    ''' and the fields are assigned before InitialiseStandardQueries, which reads
    ''' m_Database.Filename.
    ''' </summary>
    Public Sub New(ByVal Parent As Control, ByVal Mode As ReportMode, ByVal ReportInfo As ReportInfo, ByVal Database As Database)
        MyBase.New()
        m_Parent = Parent
        CheckClose = True

        InitializeComponent()

        ' Set the form language
        Service.SetFormLanguage(Me, False)

        ' Load the tool strip settings ( only if in design mode
        If Mode = FormReport.ReportMode.Design Then
            ' Toolbar layout is kept only for design mode; FormClosing saves it under the same
            ' key, and only in design mode.
            ToolStripManager.LoadSettings(Me, "ReportDesigner")
        End If

        ' Initialise member data
        m_Database = Database
        ' The parameter shadows the field, so Me is needed here; the checks below read the
        ' parameter and the field interchangeably because both hold the same value from here on.
        Me.Mode = Mode
        Me.ReportInfo = ReportInfo

        ' Adjust the report designer
        With repDesigner

            ' Hide the outline if we're not in design mode
            If Me.Mode <> ReportMode.Design Then .OutlineSplitterDistance = 0

            ' Set up print / preview / design settings
            If Mode <> ReportMode.Print Then

                ' Make the window list visible
                .WindowList.Visible = True

                ' Set up the report extensions
                .ReportExtension = "haz-repx"

                ' Show file exit in preview / design mode
                .ShowFileExit = True
            Else
                ' Hide the form in print mode
                Me.ShowInTaskbar = False
                ' Print mode runs without a visible window; FormReport_Load still fires when the
                ' form is shown, so printing starts from there.
                Me.Hide()
                Me.Visible = False
                Me.ShowIcon = False
            End If

            ' Set up Template directory etc
            .TemplateExtension = "haz-template-repx"
            ' Template and initial directories are set in every mode, including print.
            .TemplateDirectory = AppUtilities.GetLocaleTemplatesPath()
            .InitialDirectory = AppUtilities.GetLocaleUserPath()
        End With

        ' Attach standard query text to the report designer
        InitialiseStandardQueries()

        ' Handlers are wired last, after the designer and queries are configured, so none of them
        ' runs against a half-built form.
        AddHandler Me.FormClosed, AddressOf FormReport_FormClosed
        AddHandler Me.FormClosing, AddressOf FormReport_FormClosing
        AddHandler Me.Load, AddressOf FormReport_Load
        AddHandler Me.Activated, AddressOf FormReport_Activated
        AddHandler repDesigner.WriteDatabase, AddressOf repDesigner_WriteDatabase
        AddHandler repDesigner.PrintUpdate, AddressOf repDesigner_PrintUpdate
        AddHandler repDesigner.Close, AddressOf repDesigner_Close
        AddHandler repDesigner.ReportSelected, AddressOf repDesigner_ReportSelected

    End Sub

    ''' <summary>
    ''' Cleans up and then notifies the owner. Design mode never creates a temporary copy, so only
    ''' print and preview mode delete one.
    ''' </summary>
    Private Sub FormReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        Try
            With My.Computer.FileSystem
                ' Or evaluates both sides, which is harmless here because both operands are plain
                ' comparisons.
                If Me.Mode = ReportMode.Preview Or Me.Mode = ReportMode.Print Then
                    If .FileExists(m_TempFile) Then .DeleteFile(m_TempFile)
                End If
            End With

            ' Raise the ReportClosed event
            RaiseEvent ReportClosed(Me, New EventArgs())
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Cancels the close when the designer's save of open reports returns False; in that case the
    ''' toolbar settings are not saved either.
    ''' </summary>
    Private Sub FormReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            ' Close any reports which are open on the report designer
            If CheckClose Then
                If repDesigner.SaveAllReportsEx2() = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' Save the toolstrip settings if we are in design mode
            If Me.Mode = ReportMode.Design Then
                ToolStripManager.SaveSettings(Me, "ReportDesigner")
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Forwards activation so the owner can track which report window is current.
    ''' </summary>
    Private Sub FormReport_Activated(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Raise the ReportActivated event
            RaiseEvent ReportActivated(Me, New EventArgs())
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the mode's start-up work once the form loads. ReportingException and
    ''' ApplicationException messages are shown as plain messages owned by this form, and anything
    ''' else goes to the exception dialog; Catch clauses are tried in the order written.
    ''' </summary>
    Private Sub FormReport_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Mode = ReportMode.Print Then
                ' Print the report
                PrintReport()
            ElseIf Mode = ReportMode.Design Then
                ' Just open the recent reports
                OpenRecentReports()
            ElseIf Mode = ReportMode.Preview Then
                ' Preview the report
                OpenPreview()
            End If
        Catch ex As ReportingException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        Catch ex As ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Points the designer's data source at the database file in native mode and adds the named
    ''' queries offered to report authors. Each entry passes a name, a description, the SQL and
    ''' three more strings; only Personnel gives a value for the fourth one, "Company.Name".
    ''' </summary>
    Public Sub InitialiseStandardQueries()
        With repDesigner.DataSource
            ' Set the mode
            .Mode = Source.ConnectionMode.Native

            ' Set the main database
            .Database = m_Database.Filename

            ' Add the standard queries
            .StandardQueries.Add(New StandardQuery("Personnel", "Companies and personnel", "SELECT * FROM Companies LEFT JOIN Persons ON Companies.ID = Persons.CompanyID", "Company.Name", "", ""))
            ' Person columns are built by joining Title, First Name, Last Name and the company
            ' name with single spaces; for example "Dr", "Ann", "Lee" and "Acme" give "Dr Ann Lee
            ' Acme". The same expression recurs in later queries.
            .StandardQueries.Add(New StandardQuery("Summary", "Summary", "SELECT * , (Select Name FROM Companies WHERE ID = Summary.CompanyID) As [Company], (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN [Companies] ON [Companies].[ID] = [Persons].[CompanyID]   WHERE Persons.ID = Summary.HazopManagerID) As [Hazop Manager] FROM [Summary]", "", "", ""))
            .StandardQueries.Add(New StandardQuery("Sessions", "Sessions", "SELECT Sessions.*, (Select Name FROM Companies WHERE ID = Sessions.LocationID) As [Company], (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] )  FROM [Persons] INNER JOIN [Companies] ON [Companies].[ID] = [Persons].[CompanyID]   WHERE Persons.ID = [Sessions].[ChairmanID] ) As [Chairman] , (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] )  FROM [Persons] INNER JOIN [Companies] ON [Companies].[ID] = [Persons].[CompanyID]   WHERE Persons.ID = [Sessions].[SecretaryID] ) As [Secretary] FROM [Sessions] ", "", "", ""))
            ' Reuses the Sessions query as a derived table named Session, then left-joins
            ' participants and persons, so a session with no participants still appears once with
            ' empty person columns.
            .StandardQueries.Add(New StandardQuery("Session Participants", "Sessions and participants", "SELECT [Session].*, Persons.* FROM  ((SELECT Sessions.*, (Select Name FROM Companies WHERE ID = Sessions.LocationID) As [Company], (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] )  FROM [Persons] INNER JOIN [Companies] ON [Companies].[ID] = [Persons].[CompanyID]   WHERE Persons.ID = [Sessions].[ChairmanID] ) As [Chairman] , (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] )  FROM [Persons] INNER JOIN [Companies] ON [Companies].[ID] = [Persons].[CompanyID]   WHERE Persons.ID = [Sessions].[SecretaryID] ) As [Secretary]  FROM [Sessions] )  AS [Session] LEFT JOIN  [Session Participants] ON [Session Participants].[SessionID]  = [Session].[ID]  ) LEFT JOIN [Persons] ON [Session Participants].[PersonID] = [Persons].[ID] ", "", "", ""))
            ' Left joins keep drawings that have no nodes, giving one row per drawing and node
            ' pair.
            .StandardQueries.Add(New StandardQuery("Drawings", "Drawings and associated nodes", "SELECT Drawings.*, Nodes.* FROM ([Drawings] LEFT JOIN [Node Drawings] ON [Drawings].[ID] = [Node Drawings].[DrawingID]) LEFT JOIN [Nodes] ON  [Node Drawings].[NodeID] = [Nodes].[ID]", "", "", ""))
            .StandardQueries.Add(New StandardQuery("Parameter Guide Words", "Parameters and associated guide words", "SELECT * FROM ([Parameter Guide Words]  INNER JOIN [Guide Words] ON [Parameter Guide Words].[GuideWordID] = [Guide Words].[ID] ) INNER JOIN [Parameters]  ON [Parameter Guide Words].[ParameterID] = [Parameters].[ID] ", "", "", ""))
            .StandardQueries.Add(New StandardQuery("Deviations", "Deviations", "SELECT * FROM Deviations", "", "", ""))
            ' Nodes is aliased as Node so the subquery can look up the parent node's name in the
            ' same table; a node without a matching parent gets an empty Parent Name.
            .StandardQueries.Add(New StandardQuery("Nodes", "Nodes", "SELECT  Node.*, (SELECT Name FROM Nodes WHERE ID=Node.ParentID) AS [Parent Name] , Drawings.* FROM  (Nodes As Node  LEFT JOIN  [Node Drawings]  ON [Node].[ID] = [Node Drawings].[NodeID] ) LEFT JOIN Drawings ON Drawings.ID = [Node Drawings].[DrawingID] ", "", "", ""))
            ' Inner joins drop nodes that have no parameters and parameters that have no guide
            ' words; each remaining row is one node, parameter and guide word combination.
            .StandardQueries.Add(New StandardQuery("Node Parameters", "Nodes and associated parameters and guide words", "SELECT * FROM ((([Nodes] INNER JOIN [Node Parameters] ON [Node Parameters].[NodeID] = [Nodes].[ID]) INNER JOIN [Parameters] ON [Node Parameters].[ParameterID] = [Parameters].[ID] ) INNER JOIN [Parameter Guide Words] ON [Node Parameters].[ParameterID] = [Parameter Guide Words].[ParameterID] ) INNER JOIN [Guide Words] ON [Parameter Guide Words].[GuideWordID] = [Guide Words].[ID] ", "", "", ""))
            .StandardQueries.Add(New StandardQuery("Node Deviations", "Nodes and associated deviations", "SELECT * FROM ([Nodes] INNER JOIN [Node Deviations] ON [Node Deviations].[NodeID] = [Nodes].[ID]) INNER JOIN [Deviations] ON [Node Deviations].[DeviationID] = [Deviations].[ID] ", "", "", ""))
            ' One row per risk ranking matrix cell, joined to its two input values, its ranking
            ' and its output value; the field names come from correlated subqueries keyed on the
            ' ranking's field IDs.
            .StandardQueries.Add(New StandardQuery("Risk Ranking", "Risk ranking and associated inputs and outputs", "SELECT  [Risk Rankings].[Name] , [Risk Rankings].[Locked] , [Risk Ranking Output Field Values].[Name] , [Risk Ranking Matrix Values].[Critical] , [Risk Ranking Input Field 1 Values].[Name],  [Risk Ranking Input Field 2 Values].[Name] , (SELECT DISTINCT Name FROM [Risk Ranking Input Fields] WHERE [Risk Rankings].[Inputfield1ID] = [Risk Ranking Input Fields].[ID] ) AS [Input Field 1 Name], (SELECT DISTINCT Name FROM [Risk Ranking Input Fields] WHERE [Risk Rankings].[Inputfield2ID] = [Risk Ranking Input Fields].[ID] ) AS [Input Field 2 Name], ( SELECT DISTINCT Name FROM [Risk Ranking Output Fields] WHERE  [Risk Ranking Output Fields].[ID] = [Risk Rankings].[OutputFieldID] ) AS [Output Field Name] FROM (((([Risk Ranking Matrix Values] INNER JOIN [Risk Ranking Input Field 1 Values]  ON [Risk Ranking Input Field 1 Values].[ID] = [Risk Ranking Matrix Values].[InputField1ValueID] ) INNER JOIN [Risk Ranking Input Field 2 Values] ON [Risk Ranking Input Field 2 Values].[ID] = [Risk Ranking Matrix Values].[InputField2ValueID] ) INNER JOIN [Risk Rankings] ON [Risk Rankings].[ID] = [Risk Ranking Matrix Values].[RiskRankingID] ) INNER JOIN [Risk Ranking Output Field Values] ON [Risk Ranking Output Field Values].[ID] = [Risk Ranking Matrix Values].[OutputFieldValueID] ) ", "", "", ""))
            ' Lookup columns are formatted as number, full stop and name; for example Number 3 and
            ' Name "Flow" give "3. Flow". Secretary and chairman are resolved by joining Sessions
            ' on the record's SessionID.
            .StandardQueries.Add(New StandardQuery("Study Records", "Study Records", "SELECT *,  ( SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM ( [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID)  INNER JOIN Sessions ON Sessions.SecretaryID = Persons.ID  WHERE   [Sessions].[ID]  = [Study Records].SessionID  )   AS [Session Secretary]  , ( SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM ( [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID)   INNER JOIN Sessions ON Sessions.ChairmanID = Persons.ID  WHERE   [Sessions].[ID]  = [Study Records].SessionID  )   AS [Session Chairman], (Select Name From Sessions WHERE ID = SessionID) as [Session] , (Select (Cstr(Number)+'. ' + Name) From Nodes WHERE ID = NodeID) as [Node], (Select (Cstr(Number)+'. ' + Name) From [Parameters] WHERE ID = ParameterID)  as [Parameter], (Select (Cstr(Number)+'. ' + Name) From [Guide Words] WHERE ID = GuideWordID) as [Guide Word], (Select (Cstr(Number)+'. ' + Name) From [Deviations] WHERE ID = DeviationID) as [Deviation] FROM [Study Records]  ", "", "", ""))
            ' Starts from Causes and left-joins through the link table, so causes with no study
            ' record still appear, with empty study record and lookup columns.
            .StandardQueries.Add(New StandardQuery("Causes", "Causes and associated study records", "SELECT *, (Select Name From Sessions WHERE ID = SessionID) as [Session] , (Select (Cstr(Number)+'. ' + Name) From Nodes WHERE ID = NodeID) as [Node], (Select (Cstr(Number)+'. ' + Name) From [Parameters] WHERE ID = ParameterID)  as [Parameter], (Select (Cstr(Number)+'. ' + Name) From [Guide Words] WHERE ID = GuideWordID) as [Guide Word], (Select (Cstr(Number)+'. ' + Name) From [Deviations] WHERE ID = DeviationID) as [Deviation] FROM ([Causes] LEFT JOIN [Study Record Causes] ON [Study Record Causes].[CauseID] = [Causes].[ID] )  LEFT JOIN [Study Records] ON [Study Record Causes].[StudyRecordID] = [Study Records].[ID] ", "", "", ""))
            .StandardQueries.Add(New StandardQuery("Consequences", "Consequences and associated study records", "SELECT *, (Select Name From Sessions WHERE ID = SessionID) as [Session] , (Select (Cstr(Number)+'. ' + Name) From Nodes WHERE ID = NodeID) as [Node], (Select (Cstr(Number)+'. ' + Name) From [Parameters] WHERE ID = ParameterID)  as [Parameter], (Select (Cstr(Number)+'. ' + Name) From [Guide Words] WHERE ID = GuideWordID) as [Guide Word], (Select (Cstr(Number)+'. ' + Name) From [Deviations] WHERE ID = DeviationID) as [Deviation] FROM ([Consequences] LEFT JOIN [Study Record Consequences] ON [Study Record Consequences].[ConsequenceID] = [Consequences].[ID] )  LEFT JOIN [Study Records] ON [Study Record Consequences].[StudyRecordID] = [Study Records].[ID] ", "", "", ""))
            .StandardQueries.Add(New StandardQuery("Safeguards", "Safeguards and associated study records", "SELECT *, (Select Name From Sessions WHERE ID = SessionID) as [Session] , (Select (Cstr(Number)+'. ' + Name) From Nodes WHERE ID = NodeID) as [Node], (Select (Cstr(Number)+'. ' + Name) From [Parameters] WHERE ID = ParameterID)  as [Parameter], (Select (Cstr(Number)+'. ' + Name) From [Guide Words] WHERE ID = GuideWordID) as [Guide Word], (Select (Cstr(Number)+'. ' + Name) From [Deviations] WHERE ID = DeviationID) as [Deviation] FROM ([Safeguards] LEFT JOIN [Study Record Safeguards] ON [Study Record Safeguards].[SafeguardID] = [Safeguards].[ID] )  LEFT JOIN [Study Records] ON [Study Record Safeguards].[StudyRecordID] = [Study Records].[ID] ", "", "", ""))
            ' Adds the responsible person's formatted name to every action row.
            .StandardQueries.Add(New StandardQuery("Actions", "Actions and associated causes, consequences and safeguards", "SELECT *, (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID WHERE  [Persons].[ID]  =   [Actions].[ResponsiblePersonID] ) AS [Responsible Person] FROM [Actions]", "", "", ""))
            .StandardQueries.Add(New StandardQuery("Action Study Records", "Actions and associated study records", "SELECT *, (Select Name From Sessions WHERE ID = SessionID) as [Session] , (Select (Cstr(Number)+'. ' + Name) From Nodes WHERE ID = NodeID) as [Node], (Select (Cstr(Number)+'. ' + Name) From [Parameters] WHERE ID = ParameterID)  as [Parameter], (Select (Cstr(Number)+'. ' + Name) From [Guide Words] WHERE ID = GuideWordID) as [Guide Word], (Select (Cstr(Number)+'. ' + Name) From [Deviations] WHERE ID = DeviationID) as [Deviation], (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID WHERE  [Persons].[ID]  =   [Actions].[ResponsiblePersonID] ) AS [Responsible Person]  FROM ([Actions] LEFT JOIN [Study Record Actions] ON [Study Record Actions].[ActionID] = [Actions].[ID] )  LEFT JOIN [Study Records] ON [Study Record Actions].[StudyRecordID] = [Study Records].[ID] ", "", "", ""))
            ' The left join keeps actions that have no tasks; the responsible person is resolved
            ' separately for the action and for the task.
            .StandardQueries.Add(New StandardQuery("Action Tasks", "Actions and associated tasks", "SELECT Actions.*, Tasks.*, (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID WHERE  [Persons].[ID]  =   [Actions].[ResponsiblePersonID] ) AS [Action Responsible Person], (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID WHERE  [Persons].[ID]  =   [Tasks].[ResponsiblePersonID] ) AS [Task Responsible Person] FROM [Actions] LEFT JOIN [Tasks] ON [Actions].[ID] = [Tasks].[ActionID] ", "", "", ""))
            ' Inner joins keep only actions whose responsible person and that person's company
            ' both exist.
            .StandardQueries.Add(New StandardQuery("Personnel Actions", "Personnel and associated actions", "SELECT *, (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID WHERE  [Persons].[ID]  =   [Actions].[ResponsiblePersonID] ) AS Person FROM (Actions INNER JOIN Persons ON [Actions].[ResponsiblePersonID] = [Persons].[ID] ) INNER JOIN Companies ON [Persons].[CompanyID] = [Companies].[ID] ", "", "", ""))
            ' Like Personnel Actions but per task; the extra join on Actions drops tasks whose
            ' action is missing.
            .StandardQueries.Add(New StandardQuery("Personnel Tasks", "Personnel and associated tasks", "SELECT *, (SELECT ( [Persons].[Title] + ' ' + [Persons].[First Name] + ' ' + [Persons].[Last Name] +  ' ' + [Companies].[Name] ) FROM [Persons] INNER JOIN Companies ON Persons.CompanyID = Companies.ID WHERE  [Persons].[ID]  =   [Tasks].[ResponsiblePersonID] ) AS Person FROM ((Tasks INNER JOIN Persons ON [Tasks].[ResponsiblePersonID] = [Persons].[ID] ) INNER JOIN Companies ON [Persons].[CompanyID] = [Companies].[ID]) INNER JOIN Actions ON [Tasks].[ActionID] = [Actions].[ID]  ", "", "", ""))
            .StandardQueries.Add(New StandardQuery("Analysis Summary", "Analysis summary", "SELECT * FROM [Analysis Summary]", "", "", ""))
            .StandardQueries.Add(New StandardQuery("Node Summary", "Node summary", "SELECT * FROM [Node Summary]", "", "", ""))
        End With

    End Sub

    ''' <summary>
    ''' Handles the designer's request to write data. Only the hazop database type is served: the
    ''' owner supplies the data through HazopDataNeeded, and it is written into the requested table.
    ''' Other request types are ignored.
    ''' </summary>
    Private Sub repDesigner_WriteDatabase(ByVal sender As Object, ByVal e As WriteDatabaseEventArgs)
        Try
            If e.Type = WriteDatabaseEventArgs.EventType.HazopDatabase Then
                Dim args As New HazopDataNeededEventArgs

                ' Raise the event
                RaiseEvent HazopDataNeeded(Me, args)

                ' Update the databases with the data
                m_Database.Populate(New Translation, args.HazopData, e.TableName)
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Triggered when the designer asks to exit. The DialogResult is assigned after Close has been
    ''' called.
    ''' </summary>
    Private Sub repDesigner_Close(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Close()
            DialogResult = DialogResult.OK
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' On completion the close is sent through Invoke, so CloseForm runs on the thread that owns
    ''' the form whichever thread raised the status event; other status types are ignored.
    ''' </summary>
    Private Sub repDesigner_PrintUpdate(ByVal sender As Object, ByVal e As Reporting.PrinterControllerStatus.PrintStatusEventArgs)
        Try
            If e.Type = Reporting.PrinterControllerStatus.PrintStatusEventArgs.PrintStatusType.Complete Then
                Dim del As New DelegateContainer.VoidCallback(AddressOf CloseForm)
                Me.Invoke(del)
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Public so the Invoke in repDesigner_PrintUpdate can reach it through a delegate.
    ''' </summary>
    Public Sub CloseForm()
        Close()
    End Sub

    ''' <summary>
    ''' Preview only: the report is copied, optionally rewritten by the owner, and the copy is then
    ''' opened, so the stored report file is not the one opened. Settings are not saved, so a
    ''' preview does not change the designer's remembered layout.
    ''' </summary>
    Public Sub OpenPreview()
        With repDesigner
            ' Don't save settings for the preview
            .SaveSettings = False

            ' Load calls this only in preview mode, but the method is public, so the check stops
            ' it from acting in other modes.
            If Mode = ReportMode.Preview Then
                ' Load the report
                OpenReport(ReportInfo)

                ' Run the dynamic update code
                Dim args As New DynamicReportEventArgs(repDesigner, ReportInfo.Name, m_TempFile)
                ' The arguments are built even for static reports; in that case no handler runs,
                ' so whether the form closes depends only on the Cancel value the arguments start
                ' with.
                If ReportInfo.Dynamic Then RaiseEvent DynamicReport(Me, args)

                ' Close if the cancel flag was set
                If args.Cancel Then
                    Close()
                Else
                    ' Open the report in preview mode
                    .OpenReport(m_TempFile, True, False, ReportInfo.Name, False, False)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Design mode: unlike preview, settings are saved, and the previously open reports and
    ''' component settings are restored.
    ''' </summary>
    Public Sub OpenRecentReports()
        With repDesigner
            ' Set up the report designer, load recent reports,  and load settings
            .SaveSettings = True
            .OpenRecentReports()
            .LoadComponentSettings()
        End With
    End Sub

    ''' <summary>
    ''' Print mode follows the same copy, dynamic update and cancel sequence as OpenPreview. If the
    ''' designer's PrintReport returns False the form closes at once; otherwise it stays hidden
    ''' until repDesigner_PrintUpdate reports completion.
    ''' </summary>
    Public Sub PrintReport()
        With repDesigner
            ' Load the report
            OpenReport(ReportInfo)

            ' Run the dynamic update code
            Dim args As New DynamicReportEventArgs(repDesigner, ReportInfo.Name, m_TempFile)
            If ReportInfo.Dynamic Then RaiseEvent DynamicReport(Me, args)

            ' Close if the cancel flag was set
            If args.Cancel Then
                Close()
            Else
                If Not .PrintReport(m_Parent, m_TempFile) Then Close()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the report into a new temporary file and records that path in m_TempFile. A dynamic
    ''' report is read from a "Dynamic-" prefixed file; for example Path "Reports", Name "Nodes" and
    ''' Dynamic set give Reports\Dynamic-Nodes.haz-repx.
    ''' </summary>
    Private Sub OpenReport(ByVal info As ReportInfo)
        With My.Computer.FileSystem
            ' Copy the file to the temporary directory
            Dim tempFile As String = .GetTempFileName()
            Dim path As String = info.Path

            If info.Dynamic Then
                path = .CombinePath(path, "Dynamic-" & info.Name)
            Else
                path = .CombinePath(path, info.Name)
            End If

            path = path & ".haz-repx"
            Try
                ' GetTempFileName has already created the file, so the copy must overwrite it.
                .CopyFile(path, tempFile, True)
            Catch
                ' On a failed copy the empty temporary file is removed and the exception is
                ' rethrown to the Load handler; m_TempFile is then left unchanged.
                .DeleteFile(tempFile)
                Throw
            End Try
            m_TempFile = tempFile
        End With
    End Sub

    ''' <summary>
    ''' Sets the window title to the translated word "Report", a colon and the selected report's
    ''' title, e.g. "Report: Node Summary".
    ''' </summary>
    Private Sub repDesigner_ReportSelected(ByVal sender As Object, ByVal e As ReportSelectedEventArgs)
        Try
            ' Change the title to have "Report: <report name>"
            Me.Text = Translation.TranslateText("Report") + ": " + e.ReportTitle
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

End Class
