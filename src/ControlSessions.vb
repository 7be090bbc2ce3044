Imports Calbezo.Reporting
Imports Calbezo.Reporting.Data
Imports Calbezo.Reporting.Reports
Imports Calbezo.Hazop.Data

''' <summary>
''' Lists sessions as top-level tree nodes with their participants as children. Panel2 of the
''' splitter hosts the editor for the selected node.
''' </summary>
Public Class ControlSessions
    Inherits ControlTreeviewBase

    Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Set the translated description of all controls on this form.
        Service.SetControlsLanguage(Me.Controls, True)

        ' Setup the event handlers.
        AddHandler Me.lnkAddSession.Click, AddressOf lnkAddSession_Click
        AddHandler Me.lnkDelete.Click, AddressOf lnkDelete_Click
        AddHandler Me.lnkSelectParticipants.Click, AddressOf lnkSelectParticipants_Click
        AddHandler Me.lnkSpelling.Click, AddressOf lnkSpelling_Click
        AddHandler Me.tvwTree.AfterSelect, AddressOf tvwTree_AfterSelect
        AddHandler Me.tvwTree.BeforeSelect, AddressOf tvwTree_BeforeSelect
        AddHandler Me.lnkHelp.Click, AddressOf lnkHelp_Click
        Me.BindAutocompleteMode(Me.ctlAutocompleteMode, Me.splSplit.Panel2)

        Me.splSplit.SplitterWidth = CInt(AppUtilities.DefaultIndex)
    End Sub

    ''' <summary>
    ''' The splitter state is restored before anything else, and the detail panel is emptied. The
    ''' tree is then rebuilt with every node expanded.
    ''' </summary>
    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop)

        ' Restore the controls state.
        AppUtilities.ApplySplitterState(Me.splSplit, AppUserSettings.InstanceSettings.SessionsState)

        ' Save a reference to the Hazop data.
        Me.Initialise(HazopData, Me.tvwTree)

        ' Reset control to default state.
        AppUtilities.ClearSplitPanel2(Me.splSplit)

        ' Clear the tree view.
        Me.tvwTree.Nodes.Clear()

        ' Nodes follow the order of HazopData.Sessions. SaveData sorts that list, so the sorted
        ' order shows on the next load.
        For Each session As Session In HazopData.Sessions
            ' Create the new node.
            Dim node As TreeNode = Me.CreateNode(Me.tvwTree, Nothing, session, session.Name, NodeItem.NodeType.Session, -1, True)
            Me.AddSessionParticipants(node, session.ID)
        Next

        ' Expand all nodes.
        Me.tvwTree.ExpandAll()

        ' Update states.
        Me.UpdateEditMenus()
        Me.UpdateCutState()

    End Sub

    ''' <summary>
    ''' Works from tvwTree.SelectedNode, not from the argument. With no selection, the default
    ''' NodeItem of kind None falls through to clearing the panel.
    ''' </summary>
    Private Sub tvwTree_Select(ByVal node As TreeNode)
        Try
            Dim selectedNodeItem As New NodeItem(NodeItem.NodeType.None, Nothing)
            If tvwTree.SelectedNode IsNot Nothing Then
                selectedNodeItem = CType(tvwTree.SelectedNode.Tag, NodeItem)
            End If

            If selectedNodeItem.NodeKind = NodeItem.NodeType.Session Then

                ' Show the session control.
                Dim controlCreated As Boolean
                ' ShowHostedControl reuses an editor that is already hosted. The handler is
                ' attached only when the editor is newly created, so each UpdateParticipants event
                ' refreshes the tree once.
                Dim m_ControlSessions As ControlSession = CType(AppUtilities.ShowHostedControl(Me.splSplit.Panel2.Controls, "Hazop.ControlSession", Project.OperationModeOptions.Project, controlCreated, False), ControlSession)
                ' AddMode is copied before LoadData, so it is in effect while the editor loads. It
                ' is True only while Add selects a newly created session.
                m_ControlSessions.AddMode = Me.AddMode
                If controlCreated Then
                    AddHandler m_ControlSessions.UpdateParticipants, AddressOf ControlSessions_UpdateParticipants
                End If
                m_ControlSessions.NodeName = Me.tvwTree.SelectedNode.Text
                m_ControlSessions.LoadData(Me.HazopData, selectedNodeItem.ObjectData)
                m_ControlSessions.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)

            ElseIf selectedNodeItem.NodeKind = NodeItem.NodeType.Participant Then

                ' Show the session participant control.
                Dim participantControlCreated As Boolean
                ' The participant editor raises no tree refresh, so no handler is attached here.
                Dim m_ControlSessionParticipant As ControlSessionParticipant = CType(AppUtilities.ShowHostedControl(Me.splSplit.Panel2.Controls, "Hazop.ControlSessionParticipant", Project.OperationModeOptions.Project, participantControlCreated, False), ControlSessionParticipant)
                m_ControlSessionParticipant.AddMode = Me.AddMode
                m_ControlSessionParticipant.NodeName = Me.tvwTree.SelectedNode.Text
                m_ControlSessionParticipant.LoadData(Me.HazopData, selectedNodeItem.ObjectData)
                m_ControlSessionParticipant.AutoCompleteBindings.SetAutoCompleteMode(AppUserSettings.InstanceSettings.AutoCompleteMode)

            Else
                ' Either no node selected or multiselect is on. Either way collapse the panel.
                AppUtilities.ClearSplitPanel2(Me.splSplit)
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the editor shown for the current node. False means the save failed, and callers then
    ''' abandon their action.
    ''' </summary>
    Private Function SaveSelectedData() As Boolean
        Return Me.SaveData(Me.tvwTree, Me.splSplit.Panel2)
    End Function

    ''' <summary>
    ''' The splitter state is stored and the sessions sorted only after a successful save. The tree
    ''' keeps its order until the next LoadData.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean
        If Me.SaveSelectedData() Then
            ' Save the controls state.
            AppUserSettings.InstanceSettings.SessionsState = New ControlState(Me.splSplit.SplitterDistance, Me.splSplit.SplitterDistanceNormal, Me.splSplit.Minimised)
            Me.HazopData.Sessions.Sort(Data.Sessions.SortMode.Ascending)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the child nodes from scratch by scanning every participant in the study. Call it
    ''' after any change to a session's participants.
    ''' </summary>
    Private Sub AddSessionParticipants(ByVal sessionNode As TreeNode, ByVal sessionID As Guid)
        sessionNode.Nodes.Clear()
        For Each sessionParticipant As SessionParticipant In Me.HazopData.SessionParticipants
            If sessionParticipant.SessionID = sessionID Then
                Me.CreateNode(Me.tvwTree, sessionNode, sessionParticipant, sessionParticipant.Label(Me.HazopData), NodeItem.NodeType.Participant, -1, True)
            End If
        Next
        sessionNode.ExpandAll()
    End Sub

#Region " Control Events "

    ''' <summary>
    ''' Only enabled for session nodes (menuState.Add2), so the selected tag holds a Session.
    ''' Cancelling the dialog changes nothing.
    ''' </summary>
    Private Sub lnkSelectParticipants_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Dim session As Session = CType(CType(Me.tvwTree.SelectedNode.Tag, NodeItem).ObjectData, Session)

            Using formSelectCompany As New FormSelectCompany(ControlCompanies.DisplayMode.SelectParticipant, Me.HazopData, session.ID)
                If formSelectCompany.ShowDialog = Windows.Forms.DialogResult.OK Then

                    ' Get the participants in the session at the moment.
                    Dim existingParticipants As List(Of SessionParticipant) = (From s As SessionParticipant In Me.HazopData.SessionParticipants
                                                                              Where s.SessionID = session.ID).ToList

                    ' Remove any participants from the database that do not exist in the Select control.
                    ' Do this going backwards because we are deleting as we go.
                    For i As Integer = existingParticipants.Count - 1 To 0 Step -1
                        ' Participants are matched by PersonID and SessionID. SingleOrDefault throws
                        ' if the dialog list holds the same person twice for this session.
                        Dim sessionParticipant As SessionParticipant = existingParticipants.Item(i)
                        ' See if the participant is still in the list of proposed participants.
                        Dim proposedParticipant As SessionParticipant = (From Participant As SessionParticipant In formSelectCompany.SessionParticipants
                                                                                 Where Participant.PersonID = sessionParticipant.PersonID _
                                                                                 And Participant.SessionID = sessionParticipant.SessionID).SingleOrDefault
                        ' Roles are deleted before the participant because they are keyed by the
                        ' participant ID.
                        If proposedParticipant Is Nothing Then
                            ' We need to delete this one.
                            ' Delete all associated roles.
                            Me.HazopData.SessionParticipantRoles.Delete(sessionParticipant.ID)
                            ' Delete the person.
                            Me.HazopData.SessionParticipants.Delete(sessionParticipant.SessionID, sessionParticipant.PersonID)
                        End If
                    Next

                    ' Add any new participants if they do not already exist.
                    For i As Integer = 0 To formSelectCompany.SessionParticipants.Count - 1
                        ' See if the participant already exists.
                        Dim sessionParticipant As SessionParticipant = (From Participant As SessionParticipant In existingParticipants
                                                                                 Where Participant.SessionID = formSelectCompany.SessionParticipants.Item(i).SessionID _
                                                                                 And Participant.PersonID = formSelectCompany.SessionParticipants.Item(i).PersonID).SingleOrDefault
                        ' Participants already present keep their ID and roles; only new people get a
                        ' new SessionParticipant. existingParticipants was taken before the deletions,
                        ' but deleted entries never match the dialog list.
                        If sessionParticipant Is Nothing Then
                            ' We need to add this one.
                            ' Add the person.
                            Me.HazopData.SessionParticipants.Add(New SessionParticipant(formSelectCompany.SessionParticipants.Item(i).SessionID, formSelectCompany.SessionParticipants.Item(i).PersonID))
                        End If
                    Next
                    ' A single undo entry covers all removals and additions, and it is recorded even
                    ' when nothing changed.
                    Me.HazopData._undo.AddStep(Translation.TranslateText("Select session participants"))

                    Me.AddSessionParticipants(Me.tvwTree.SelectedNode, session.ID)

                End If
            End Using

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkAddSession_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Add(NodeItem.NodeType.Session)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.DeleteClick()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lnkSpelling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.SpellCheckClick()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Link enablement mirrors UpdateMenuState. Add2 drives Select Participants, and it is only set
    ''' for session nodes.
    ''' </summary>
    Private Sub UpdateEditMenus()
        Dim menuState As MenuState = (Me.UpdateMenuState)
        Me.lnkDelete.Enabled = menuState.Delete
        Me.lnkAddSession.Enabled = menuState.Add
        Me.lnkSelectParticipants.Enabled = menuState.Add2
        Me.lnkSpelling.Enabled = menuState.Spelling
        Me.OnUpdateEditMenus(New EventArgs)
    End Sub

    Private Sub tvwTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Try
            Me.tvwTree_Select(e.Node)
            Me.UpdateEditMenus()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the selection change when the current editor fails to save. The user stays on the
    ''' node whose data did not save.
    ''' </summary>
    Private Sub tvwTree_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
        Try
            If Not Me.SaveSelectedData() Then
                e.Cancel = True
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Raised only by the session editor, which is shown only for session nodes. So the selected
    ''' tag holds a session here.
    ''' </summary>
    Private Sub ControlSessions_UpdateParticipants(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.AddSessionParticipants(Me.tvwTree.SelectedNode, CType(Me.tvwTree.SelectedNode.Tag, NodeItem).ObjectData.ID)
    End Sub

#Region " Range Members "

    ''' <summary>
    ''' Add the given session to the list.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Sub Add(ByVal Mode As Calbezo.Hazop.NodeItem.NodeType)
        ' The current editor must save first; if it does not, no session is added.
        Try
            If Me.SaveSelectedData() Then
                ' Create the object.
                MyBase.Add(Mode)
                ' Set the mode before adding the new object.
                Me.AddMode = True
                ' AddMode stays True while the new node is selected, so AfterSelect loads the
                ' editor in add mode. Finally turns it off even if adding throws.
                Try
                    ' Get a new session object.
                    Dim session As Session = Me.HazopData.Sessions.Unique()
                    ' Find a date and time not used by another session.
                    session.DateTime = Me.HazopData.Sessions.FindUnusedDateTime(session.DateTime)
                    ' Add the session.
                    Me.HazopData.Sessions.Add(session)
                    ' Add this to the undo/redo store.
                    Me.HazopData._undo.AddStep(Translation.TranslateText("Add session"))
                    ' Cause the treeview to select the new node.
                    Me.tvwTree.SelectedNode = Nothing
                    ' Add the new session to the treeview.
                    Me.tvwTree.SelectedNode = Me.CreateNode(Me.tvwTree, Nothing, session, session.Name, NodeItem.NodeType.Session, -1, True)
                Finally
                    ' Make sure the AddMode is off.
                    Me.AddMode = False
                End Try
            End If
        Catch ex As System.ApplicationException
            ' Only ApplicationException is shown as a message here. Other exceptions reach the
            ' caller, such as the link handler's exception dialog.
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected item from the data store.
    ''' </summary>
    ''' <remarks>This is a generic wrapper to delete a node and associated node.
    ''' </remarks>
    Public Overrides Sub DeleteClick()
        ' The confirmation is asked only when the session has participants. A session without
        ' participants is deleted with no prompt here.
        Try
            ' Delete the object.
            MyBase.DeleteClick()

            ' Get the tag of the selected node.
            Dim selectedNodeItem As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
            If selectedNodeItem.NodeKind = NodeItem.NodeType.Session Then
                ' Get the session
                Dim session As Session = CType(selectedNodeItem.ObjectData, Session)

                ' Get the participants associated with the session and check the user wants to delete them.
                If Me.HazopData.SessionParticipants.GetSubset(session.ID).Count > 0 Then
                    ' Answering No leaves the data and tree untouched and skips the menu update
                    ' below.
                    If AppUtilities.ConfirmYesNoOwned(Me, Translation.TranslateText("Do you wish to continue and delete the associated participants and roles?")) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                ' Clear the table with references to company tables.
                session.SecretaryID = Guid.Empty
                ' The chairman and secretary references are cleared together with the
                ' participants, before the session is removed.
                session.ChairmanID = Guid.Empty
                ' Delete all associated roles and participants.
                Dim sessionParticipants As SessionParticipants = Me.HazopData.SessionParticipants.GetSubset(session.ID)
                ' Runs backwards over the subset, deleting each participant's roles before the
                ' participant itself.
                For i As Integer = sessionParticipants.Count - 1 To 0 Step -1
                    ' Delete all the roles for the person.
                    Me.HazopData.SessionParticipantRoles.Delete(sessionParticipants.Item(i).ID)
                    ' Delete the person.
                    Me.HazopData.SessionParticipants.Delete(session.ID, sessionParticipants.Item(i).PersonID)
                Next
                ' Delete the selected object.
                Me.HazopData.Sessions.Remove(session)
                ' Add this to the undo/redo store.
                Me.HazopData._undo.AddStep(Translation.TranslateText("Delete session"))
                ' Delete the current node.
                Me.tvwTree.SelectedNode.Remove()
                ' When removal leaves nothing selected, no select event refreshes the detail
                ' panel, so it is cleared here.
                If Me.tvwTree.SelectedNode Is Nothing Then
                    ' Reset the detail panel.
                    Me.tvwTree_Select(Nothing)
                End If

            ElseIf selectedNodeItem.NodeKind = NodeItem.NodeType.Participant Then
                ' Get the participant
                Dim sessionParticipant As SessionParticipant = CType(selectedNodeItem.ObjectData, SessionParticipant)

                ' Delete all the roles for the person.
                Me.HazopData.SessionParticipantRoles.Delete(sessionParticipant.ID)
                ' Delete the person.
                Me.HazopData.SessionParticipants.Delete(sessionParticipant.SessionID, sessionParticipant.PersonID)
                ' Add this to the undo/redo store.
                Me.HazopData._undo.AddStep(Translation.TranslateText("Delete session participant"))
                ' Delete the current node.
                Me.tvwTree.SelectedNode.Remove()
                If Me.tvwTree.SelectedNode Is Nothing Then Me.tvwTree_Select(Nothing)

            End If
            ' Runs after either kind of deletion so the links match the new selection.
            Me.UpdateEditMenus()
        Catch ex As System.ApplicationException
            AppUtilities.ShowOwnedMessage(Me, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Always adds a session, whatever node is selected.
    ''' </summary>
    Public Overrides Sub AddClick()
        Me.Add(NodeItem.NodeType.Session)
    End Sub

    ''' <summary>
    ''' Checks the spelling of the current text box.
    ''' </summary>
    ''' <remarks>This is a generic wrapper.
    ''' </remarks>
    Public Overrides Sub SpellCheckClick()
        ' Get a reference to the control.
        Dim m_ControlBase As ControlBase = CType(Me.splSplit.Panel2.Controls.Item(0), ControlBase)
        ' Assumes the editor is the first control in Panel2. Spelling is only enabled when a
        ' session node shows its editor.
        m_ControlBase.SpellCheckClick()
    End Sub

    Public Overrides ReadOnly Property UpdateAddMenuState() As Calbezo.Hazop.AddMenuState
        Get
            Dim addMenuState As New AddMenuState(True, False)
            addMenuState.AddText = Translation.TranslateText("&Add Session")
            Return addMenuState
        End Get
    End Property

    ''' <summary>
    ''' With nothing selected, only Add is enabled. Participant nodes can only be deleted, so the
    ''' clipboard only ever holds whole sessions.
    ''' </summary>
    Public Overrides ReadOnly Property UpdateMenuState() As Calbezo.Hazop.MenuState
        Get
            Dim menuState As New MenuState
            menuState.Add = True
            If Me.tvwTree.SelectedNode IsNot Nothing Then
                Dim selectedNodeItem As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
                If selectedNodeItem.NodeKind = NodeItem.NodeType.Session Then
                    ' Only sessions can be copied.
                    menuState.Cut = False
                    menuState.Copy = True
                    menuState.Delete = True
                    menuState.Spelling = True
                    menuState.Add2 = True
                ElseIf selectedNodeItem.NodeKind = NodeItem.NodeType.Participant Then
                    menuState.Delete = True
                End If
            End If
            Return menuState
        End Get
    End Property

    ''' <summary>
    ''' Copies one session with its participants and roles. The persons and companies they refer to
    ''' go into the dependency store, so a paste can rebuild them in another study. Companies are
    ''' added once per ID.
    ''' </summary>
    Public Overrides Sub PrepareDataForClipboard(ByVal CopyMode As Calbezo.Hazop.Clipboard.CopyMode, ByVal Clipboard As Clipboard)
        With Clipboard
            Dim selectedNodeItem As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
            ' Build the clipboard tag and load the data.
            .DataFormat = Calbezo.Hazop.Clipboard.FormatNameFor(Calbezo.Hazop.Clipboard.DataMode.Session)
            Dim session As Session = CType(selectedNodeItem.ObjectData, Session)
            .Sessions.Add(session)
            For Each sessionParticipant As SessionParticipant In Me.HazopData.SessionParticipants
                If sessionParticipant.SessionID = session.ID Then
                    .SessionParticipants.Add(sessionParticipant)
                    ' Add all the session participants and roles.
                    For Each sessionParticipantRole As SessionParticipantRole In Me.HazopData.SessionParticipantRoles.GetSubset(sessionParticipant.ID)
                        .SessionParticipantRoles.Add(sessionParticipantRole)
                    Next
                    ' Get the person.
                    Dim person As Person = CType(Me.HazopData.Persons.FindByID(sessionParticipant.PersonID), Person)
                    ' And add to the dependency store in the clipboard.
                    .Dependencies.Persons.Add(person)

                    ' Get the dependency company information.
                    Dim dependencyCompany As Company = CType(Me.HazopData.Companies.FindByID(person.CompanyID), Company)
                    ' Add the company to the dependency store in the clipboard.
                    ' First check to see if this company has already been added to the clipboard.
                    If .Dependencies.Companies.FindByID(dependencyCompany.ID) Is Nothing Then
                        .Dependencies.Companies.Add(dependencyCompany)
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Companies, persons, sessions, participants and roles must be handled in this order. Each
    ''' step looks up the results of the step before by name.
    ''' </summary>
    Public Overrides Sub ExtractDataFromClipboard(ByVal Clipboard As Clipboard)
        With Clipboard
            ' First add the companies...
            For Each dependencyCompany As Company In .Dependencies.Companies
                ' Does it exist?
                If Me.HazopData.Companies.FindByName(dependencyCompany.Name) Is Nothing Then
                    ' No so add the company.
                    Dim company As New Company(dependencyCompany)
                    ' Companies are matched by name, not ID. A company with the same name already
                    ' in the study is reused, and pasted people join it.
                    Me.HazopData.Companies.Add(company)
                End If
            Next

            ' Then add the persons...
            For Each dependencyPerson As Person In .Dependencies.Persons
                ' The clipboard company is found by ID, then matched by name in this study. It
                ' always exists there because of the loop above.
                Dim company As Company = CType(Me.HazopData.Companies.FindByName(.Dependencies.Companies.FindByID(dependencyPerson.CompanyID).Name), Company)
                ' Does it exist?
                If Me.HazopData.Persons.FindByName(company.ID, dependencyPerson.Title, dependencyPerson.FirstName, dependencyPerson.MiddleName, dependencyPerson.Lastname) Is Nothing Then
                    ' No so add the person.
                    Dim person As New Person(dependencyPerson)
                    ' The person is re-pointed to this study's company, whose ID may differ from
                    ' the copied one.
                    person.CompanyID = company.ID
                    Me.HazopData.Persons.Add(person)
                End If
            Next

            ' Now deal with the sessions.
            For Each session As Session In .Sessions
                ' First add the session...
                Dim newSession As New Session(session)
                ' A unique name and an unused date and time let a session be pasted into the study
                ' it came from without clashing.
                newSession.Name = Me.HazopData.Sessions.MakeUniqueName(newSession.Name)
                newSession.DateTime = Me.HazopData.Sessions.FindUnusedDateTime(newSession.DateTime)
                Me.HazopData.Sessions.Add(newSession)

                ' Cause the treeview to select the new node.
                Me.tvwTree.SelectedNode = Nothing
                ' Add the new session to the treeview.
                Me.tvwTree.SelectedNode = Me.CreateNode(Me.tvwTree, Nothing, newSession, newSession.Name, NodeItem.NodeType.Session, -1, True)

                ' Then add the participants...
                For Each sessionParticipant As SessionParticipant In .SessionParticipants
                    ' Compares with the copied session's ID, not the new one, because clipboard
                    ' participants still carry the original IDs.
                    If sessionParticipant.SessionID = session.ID Then
                        ' Add the new sessionParticipant.
                        Dim newSessionParticipant As New SessionParticipant
                        ' Get the real person, new or original.
                        Dim dependencyPerson As Person = CType(.Dependencies.Persons.FindByID(sessionParticipant.PersonID), Person)
                        Dim dependencyCompany As Company = CType(.Dependencies.Companies.FindByID(dependencyPerson.CompanyID), Company)
                        Dim company As Company = CType(Me.HazopData.Companies.FindByName(dependencyCompany.Name), Company)
                        ' Found by company and full name. The person loop above made sure the
                        ' person exists.
                        Dim person As Person = Me.HazopData.Persons.FindByName(company.ID, dependencyPerson.Title, dependencyPerson.FirstName, dependencyPerson.MiddleName, dependencyPerson.Lastname)
                        newSessionParticipant.SessionID = newSession.ID
                        ' The new participant gets a new ID. Roles below are linked through that
                        ' ID, not the copied one.
                        newSessionParticipant.PersonID = person.ID
                        Me.HazopData.SessionParticipants.Add(newSessionParticipant)

                        ' Now add all its roles.
                        For Each sessionParticipantRole As SessionParticipantRole In .SessionParticipantRoles.GetSubset(sessionParticipant.ID)
                            Dim newSessionParticipantRole As New SessionParticipantRole
                            newSessionParticipantRole.SessionParticipantID = newSessionParticipant.ID
                            ' RoleID is carried over unchanged; roles themselves are not part of
                            ' the clipboard dependencies.
                            newSessionParticipantRole.RoleID = sessionParticipantRole.RoleID
                            Me.HazopData.SessionParticipantRoles.Add(newSessionParticipantRole)
                        Next
                    End If
                Next
                ' Now add all the participants to the treeview.
                Me.AddSessionParticipants(Me.tvwTree.SelectedNode, newSession.ID)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Reading this property also updates the context menu's Paste item as a side effect.
    ''' </summary>
    Public Overrides ReadOnly Property PasteEnabled() As Boolean
        Get
            Dim enabled As Boolean = False
            ' Does the clipboard contain session data?
            If Clipboard.CurrentDataMode() = Clipboard.DataMode.Session Then
                enabled = True
            End If
            ' Update the context popup menu if required.
            Me.mnuPopPaste.Enabled = enabled
            ' Return the value.
            Return enabled
        End Get
    End Property

    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("sessions")
        End Get
    End Property

    Protected Overrides Sub OnAddClick(ByVal eventArgs As System.EventArgs)
        Me.Add(NodeItem.NodeType.Company)
    End Sub

    Protected Overrides Sub OnDeleteClick(ByVal eventArgs As System.EventArgs)
        Me.DeleteClick()
    End Sub

#End Region

    Public Overrides Sub CreateCustomColumns(ByVal ReportDesign As Calbezo.Reporting.Reports.Design)

    End Sub

    Private Sub lnkHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.RaiseHelpRequested()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handle the help required event.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Protected Overrides Sub OnHelpRequested(ByVal hevent As System.Windows.Forms.HelpEventArgs)
        Try
            ' Do not allow help if this is the wizard.
            If Not Me.WizardMode Then
                ' Works out which help file to display.
                If Me.tvwTree.SelectedNode IsNot Nothing Then
                    Dim selectedNodeItem As NodeItem = CType(Me.tvwTree.SelectedNode.Tag, NodeItem)
                    If selectedNodeItem.NodeKind = NodeItem.NodeType.None Then
                        Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_SessionsParticipants.htm")
                    ElseIf selectedNodeItem.NodeKind = NodeItem.NodeType.Session Then
                        Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Sessions.htm")
                    ElseIf selectedNodeItem.NodeKind = NodeItem.NodeType.Participant Then
                        Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_Participants.htm")
                    End If
                Else
                    Calbezo.Reporting.Service.ShowHelp(Me, "Hazop", "User_interface/data_sheets/UI_DS_SessionsParticipants.htm")
                End If
                hevent.Handled = True
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

End Class
