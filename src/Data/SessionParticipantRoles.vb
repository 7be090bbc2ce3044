' A typed collection of session participant roles, each pairing a session participant ID with a
' role ID, stored in the base class's List. Every removal passes through OnRemove, which, when
' ParentHazop is set and applyBusinessRules is on, refuses to drop the Chairman or Secretary role
' held by the person named as that session's chairman or secretary. EnsureSessionRoles rebuilds
' those two roles for one session: it first removes the existing Chairman/Secretary role rows for
' that session's participants with the flag cleared, then adds rows for the participants matching
' the session's ChairmanID and SecretaryID. EnsureAllSessionRoles runs this for each session, and
' the lookup and report members read the same list.
Namespace Data
    Public Class SessionParticipantRoles
        Inherits ObjectBaseCollection

        ''' <summary>
        ''' When False, OnRemove skips the chairman/secretary check; EnsureSessionRoles clears it
        ''' only around each removal and restores it.
        ''' </summary>
        Private applyBusinessRules As Boolean = True
        ''' <summary>
        ''' Items are cast back from the untyped base List, so any non-SessionParticipantRole stored
        ''' there fails on read.
        ''' </summary>
        Default Public Property Item(ByVal index As Integer) As SessionParticipantRole
            Get
                Return CType(MyBase.List(index), SessionParticipantRole)
            End Get
            Set(ByVal Value As SessionParticipantRole)
                MyBase.List(index) = Value
            End Set
        End Property
        Public Function Add(ByVal value As SessionParticipantRole) As Integer
            Return MyBase.List.Add(value)
        End Function
        Public Overloads Function IndexOf(ByVal value As SessionParticipantRole) As Integer
            Return MyBase.List.IndexOf(value)
        End Function
        Public Sub Insert(ByVal index As Integer, ByVal value As SessionParticipantRole)
            MyBase.List.Insert(index, value)
        End Sub
        Public Sub Remove(ByVal value As SessionParticipantRole)
            MyBase.List.Remove(value)
        End Sub

        ''' <summary>
        ''' Runs before the base removal handling, so throwing here leaves the item in place and the
        ''' exception reaches the caller of Remove or RemoveAt.
        ''' </summary>
        Protected Overrides Sub OnRemove(index As Integer, value As Object)
            If Not ParentHazop Is Nothing Then
                If applyBusinessRules = True Then
                    Dim strMessage As String = ""
                    Dim participantRole As SessionParticipantRole = DirectCast(value, SessionParticipantRole)
                    ' The role's participant is resolved first, then that participant's session,
                    ' so the check compares people, not participant rows.
                    Dim sessionParticipant As SessionParticipant = CType(ParentHazop.SessionParticipants.FindByID(participantRole.SessionParticipantID), SessionParticipant)
                    Dim session As Session = CType(ParentHazop.Sessions.FindByID(sessionParticipant.SessionID), Session)
                    ' Example: if the session's SecretaryID is person P, the participant row for P
                    ' cannot lose its role whose Mode is Secretary, while P's other roles can
                    ' still be removed.
                    If session.SecretaryID = sessionParticipant.PersonID And CType(ParentHazop.Setup.SetupRoles.FindByID(participantRole.RoleID), Role).Mode = Role.ModeOptions.Secretary Then
                        strMessage = Translation.TranslateText("Cannot delete session participant role, in use by the Session Secretry")
                    End If
                    ' Checked after the secretary test, so if both conditions held the chairman
                    ' message would be the one thrown.
                    If session.ChairmanID = sessionParticipant.PersonID And CType(ParentHazop.Setup.SetupRoles.FindByID(participantRole.RoleID), Role).Mode = Role.ModeOptions.Chairman Then
                        strMessage = Translation.TranslateText("Cannot delete session participant role, in use by the Session Chairman")
                    End If
                    If strMessage.Trim <> "" Then Throw New ApplicationException(strMessage)
                End If
            End If
            MyBase.OnRemove(index, value)
        End Sub

        Public Sub Delete(ByVal sessionParticipantID As System.Guid)
            ' Walks backwards so RemoveAt does not shift indexes that have not been visited yet;
            ' if OnRemove throws partway, removals at higher indexes already happened.
            For n As Long = Me.Count - 1 To 0 Step -1
                If Me.Item(n).SessionParticipantID = sessionParticipantID Then
                    Me.RemoveAt(n)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Calls DeleteAll(False) first, then adds a freshly constructed SessionParticipantRole per
        ''' source item, so this collection holds its own instances rather than Source's.
        ''' </summary>
        Public Sub Copy(ByVal Source As SessionParticipantRoles)
            Me.DeleteAll(False)
            Dim obj As Object
            For Each obj In Source
                Dim tempObject As SessionParticipantRole = CType(obj, SessionParticipantRole)
                Dim NewObject As New SessionParticipantRole
                NewObject.Copy(tempObject)
                Me.Add(NewObject)
            Next

        End Sub
        ''' <summary>
        ''' Returns the first item matching both IDs, or Nothing; EnsureSessionRoles uses this to
        ''' avoid adding a duplicate pair.
        ''' </summary>
        Public Overloads Function FindByID(ByVal sessionParticipantID As System.Guid, ByVal roleID As System.Guid) As SessionParticipantRole
            For Each sessionParticipantRole As SessionParticipantRole In Me
                If sessionParticipantRole.SessionParticipantID = sessionParticipantID And sessionParticipantRole.RoleID = roleID Then
                    Return sessionParticipantRole
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' bySessionParticipant True filters on SessionParticipantID, False on RoleID; the result
        ''' is a new collection holding the same item references.
        ''' </summary>
        Public Overloads Function FindByID(bySessionParticipant As Boolean, ByVal guid As System.Guid) As SessionParticipantRoles
            Dim sessionParticipantRoles As New SessionParticipantRoles
            For Each sessionParticipantRole As SessionParticipantRole In Me
                If bySessionParticipant Then
                    If sessionParticipantRole.SessionParticipantID = guid Then
                        sessionParticipantRoles.Add(sessionParticipantRole)
                    End If
                Else
                    If sessionParticipantRole.RoleID = guid Then
                        sessionParticipantRoles.Add(sessionParticipantRole)
                    End If

                End If

            Next
            Return sessionParticipantRoles

        End Function
        ''' <summary>
        ''' Same result as FindByID(True, sessionParticipantID).
        ''' </summary>
        Public Function GetSubset(ByVal sessionParticipantID As System.Guid) As SessionParticipantRoles
            Dim sessionParticipantRoles As New SessionParticipantRoles
            For Each sessionParticipantRole As SessionParticipantRole In Me
                If sessionParticipantRole.SessionParticipantID = sessionParticipantID Then
                    sessionParticipantRoles.Add(sessionParticipantRole)
                End If
            Next
            Return sessionParticipantRoles
        End Function
        ''' <summary>
        ''' The column order ID, SessionParticipantID, RoleID must match FieldIndex 0, 1 and 2 in
        ''' SetDatabaseValue.
        ''' </summary>
        Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As System.Collections.Generic.List(Of Reports.Column)
            ReportColumns.Clear()
            ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), Reports.ReportColumnType.Guid, True))
            ReportColumns.Add(New Reports.Column("SessionParticipantID", translation.Translate("Session Participant"), Reports.ReportColumnType.Guid, True, "Session Participants", "ID"))
            ReportColumns.Add(New Reports.Column("RoleID", translation.Translate("Role"), Reports.ReportColumnType.Guid, True, "Roles", "ID"))
            Return ReportColumns

        End Function
        ''' <summary>
        ''' Adds no import columns, so this collection contributes nothing to imports.
        ''' </summary>
        Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of Calbezo.Hazop.Import.ApplicationColumn))

        End Sub
        ''' <summary>
        ''' Returns the chosen Guid in braces, e.g. field 2 of row 0 gives "{" + RoleID + "}"; any
        ''' other FieldIndex gives an empty string.
        ''' </summary>
        Public Overloads Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Data.Hazop, ByVal SetupCustomFields As Data.SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
            Dim obj As New Object
            Select Case FieldIndex
                Case 0
                    obj = "{" & Me(RowIndex).ID.ToString & "}"
                Case 1
                    obj = "{" & Me(RowIndex).SessionParticipantID.ToString & "}"
                Case 2
                    obj = "{" & Me(RowIndex).RoleID.ToString & "}"
                Case Else
                    obj = ""
            End Select
            Return obj
        End Function
        Friend Sub EnsureSessionRoles(hazop As Hazop, session As Session)
            ' Looks up the participant rows for the session's chairman and secretary people;
            ' Nothing means that person is not a participant, and no role is added for them below.
            Dim sessionParticipantChairman As SessionParticipant = hazop.SessionParticipants.FindByID(session.ID, session.ChairmanID)
            Dim sessionParticipantSecretary As SessionParticipant = hazop.SessionParticipants.FindByID(session.ID, session.SecretaryID)
            ' The query is deferred, so each SingleOrDefault call below re-evaluates it against
            ' the current collections.
            Dim sql = From sessionParticipantRole As SessionParticipantRole In hazop.SessionParticipantRoles Join sessionParticipant As SessionParticipant In hazop.SessionParticipants On sessionParticipantRole.SessionParticipantID Equals sessionParticipant.ID Where (sessionParticipantRole.RoleID = hazop.Setup.SetupRoles.GetSecretaryId Or sessionParticipantRole.RoleID = hazop.Setup.SetupRoles.GetChairmanId) And sessionParticipant.SessionID = session.ID
            ' Walks backwards because matching items are removed while indexing by n.
            For n As Integer = hazop.SessionParticipantRoles.Count - 1 To 0 Step -1
                ' SingleOrDefault expects at most one query row per role ID and throws if there
                ' are more.
                If sql.SingleOrDefault(Function(sqlitem) sqlitem.sessionParticipantRole.ID = hazop.SessionParticipantRoles(n).ID) IsNot Nothing Then
                    Me.applyBusinessRules = False
                    Try
                        hazop.SessionParticipantRoles.Remove(hazop.SessionParticipantRoles(n))
                    Finally
                        ' Finally restores the flag even when Remove throws, so later removals are
                        ' still checked.
                        Me.applyBusinessRules = True
                    End Try
                End If
            Next
            ' Single throws unless exactly one setup role has Chairman mode; the same holds for
            ' Secretary below.
            Dim chairmanRoleId As System.Guid = hazop.Setup.SetupRoles.Cast(Of Role)().Single(Function(setupRole) setupRole.Mode = Role.ModeOptions.Chairman).ID
            Dim secretaryRoleId As System.Guid = hazop.Setup.SetupRoles.Cast(Of Role)().Single(Function(setupRole) setupRole.Mode = Role.ModeOptions.Secretary).ID
            If sessionParticipantChairman IsNot Nothing Then
                ' Adds the chairman role only when that participant/role pair is not already
                ' present.
                If hazop.SessionParticipantRoles.FindByID(sessionParticipantChairman.ID, chairmanRoleId) Is Nothing Then
                    hazop.SessionParticipantRoles.Add(New SessionParticipantRole(sessionParticipantChairman.ID, chairmanRoleId))
                End If
            End If
            If sessionParticipantSecretary IsNot Nothing Then
                If hazop.SessionParticipantRoles.FindByID(sessionParticipantSecretary.ID, secretaryRoleId) Is Nothing Then
                    hazop.SessionParticipantRoles.Add(New SessionParticipantRole(sessionParticipantSecretary.ID, secretaryRoleId))
                End If
            End If


        End Sub
        ''' <summary>
        ''' Applies EnsureSessionRoles to each session in turn, all against the same hazop
        ''' collections.
        ''' </summary>
        Friend Sub EnsureAllSessionRoles(hazop As Hazop)
            For Each session As Session In hazop.Sessions
                Me.EnsureSessionRoles(hazop, session)
            Next

        End Sub


    End Class
End Namespace
