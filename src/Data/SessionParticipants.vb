' Holds the participants of HAZOP sessions, each item linking one session to one person, and
' offers typed access, filtering, copying, guarded removal and report output. Removal, role lookup
' and text building all read the shared ParentHazop, which supplies session participant roles,
' setup roles, sessions, persons and companies. CreateReportDatabaseColumns defines four report
' columns whose order matches the field indexes that SetDatabaseValue answers.
' BuildParticipantText joins participants with their sessions, persons, companies and roles to
' produce one display string per session.
Imports System.Collections.Generic
Imports Calbezo.Hazop.Data.SessionParticipants
Imports Calbezo.Hazop.Reports
Imports Calbezo.Hazop.Import
Imports System.Linq

Namespace Data

    Public Class SessionParticipants
        Inherits ObjectBaseCollection

        '****************************************************************************************************
        '	Implementation of standard object collection
        '****************************************************************************************************
        Default Public Shadows Property Item(ByVal index As Integer) As SessionParticipant
            Get
                ' DirectCast fails with an exception if the stored item is not a
                ' SessionParticipant.
                Return DirectCast(Me.List(index), SessionParticipant)
            End Get
            Set(ByVal Value As SessionParticipant)
                Me.List(index) = Value
            End Set
        End Property
        Public Function Add(ByVal value As SessionParticipant) As Integer
            ' Returns the index at which the participant was stored.
            Return MyBase.List.Add(value)
        End Function
        Public Overloads Function IndexOf(ByVal value As SessionParticipant) As Integer
            Return MyBase.List.IndexOf(value)
        End Function
        Public Sub Insert(ByVal index As Integer, ByVal value As SessionParticipant)
            MyBase.List.Insert(index, value)
        End Sub
        Public Sub Remove(ByVal value As SessionParticipant)
            MyBase.List.Remove(value)
        End Sub
        ''' <summary>
        ''' Vetoes a removal by throwing before the call reaches the base class, so a blocked
        ''' participant stays in the list and the exception reaches the caller.
        ''' </summary>
        Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)

            ' With no parent HAZOP there is nothing to check, and the removal always goes ahead.
            If Not ParentHazop Is Nothing Then
                Dim errorString As String = ""
                ' Any role assignment that references this participant's ID, even a single one,
                ' blocks the removal.
                With CType(value, SessionParticipant)

                    'check SessionParticipantRole
                    If ParentHazop.SessionParticipantRoles.GetSubset(.ID).Count > 0 Then errorString = Translation.TranslateText("Cannot delete session participant, in use by Session Participants Roles.") & vbCrLf


                End With
                ' Only a non-blank message throws; an empty message means no references were
                ' found.
                If errorString.Trim <> "" Then
                    Throw New ApplicationException(errorString)
                End If

            End If

            ' Reached only when no role assignment refers to the participant.
            MyBase.OnRemove(index, value)
        End Sub

        '****************************************************************************************************
        'Delete objects that match the specified filter
        '****************************************************************************************************
        Public Sub Delete(ByVal sessionID As Guid, ByVal personID As Guid)

            ' Walks from the end so that removing an item does not shift items not yet visited.
            ' For example, with three items, removing index 2 and then index 1 leaves index 0
            ' untouched.
            For index As Long = (Me.Count - 1) To 0 Step -1

                ' An empty personID acts as a wildcard, and every participant of the session is
                ' removed.
                If (personID = System.Guid.Empty) Then
                    If ((Me(CInt(index)).SessionID = sessionID)) Then
                        Me.RemoveAt(CInt(index))
                    End If
                ElseIf (((Me(CInt(index)).SessionID = sessionID) And (Me(CInt(index)).PersonID = personID))) Then
                    ' Otherwise both the session and the person must match, so at most the exact
                    ' pairings are removed.
                    Me.RemoveAt(CInt(index))
                End If
            Next

        End Sub

        '****************************************************************************************************
        'Create new instances of all items in the specified collection
        '****************************************************************************************************
        Public Sub Copy(ByVal Source As SessionParticipants)

            'Delete all items
            Me.DeleteAll(False)

            'Create a new instance of each item
            For Each tmpItem As SessionParticipant In Source
                ' Each source item gets a new instance filled by its own Copy, so this collection
                ' holds none of the source's objects.
                Dim tmpCopy As New SessionParticipant
                tmpCopy.Copy(tmpItem)
                Me.Add(tmpCopy)
            Next

        End Sub

        '****************************************************************************************************
        'Find the specified object
        '****************************************************************************************************
        Public Overloads Function FindByID(ByVal SessionID As Guid, ByVal PersonID As Guid) As SessionParticipant
            ' Returns the first participant matching both IDs, or Nothing when no pairing exists.
            For Each tmpObject As SessionParticipant In Me
                If tmpObject.SessionID = SessionID And tmpObject.PersonID = PersonID Then Return tmpObject
            Next
            Return Nothing
        End Function

        '****************************************************************************************************
        'Return subset of objects that match the specified ID
        '****************************************************************************************************
        Public Overloads Function FindByID(ByVal BySession As Boolean, ByVal ID As Guid) As SessionParticipants

            ' The subset holds the same participant objects as this collection, not copies, so
            ' edits to its items show in both.
            Dim tmpSubset As New SessionParticipants

            For Each tmpObject As SessionParticipant In Me
                ' When BySession is True, ID is compared with SessionID; when it is False, ID is
                ' compared with PersonID.
                If BySession Then
                    If tmpObject.SessionID = ID Then tmpSubset.Add(tmpObject)
                Else
                    If tmpObject.PersonID = ID Then tmpSubset.Add(tmpObject)
                End If
            Next

            Return tmpSubset

        End Function

        '****************************************************************************************************
        'Get subset of records that match the specified criteria
        '****************************************************************************************************
        Public Function GetSubset(ByVal SessionID As Guid) As SessionParticipants

            ' Gives the same result as FindByID(True, SessionID).
            Dim tmpSubset As New SessionParticipants

            For Each tmpObject As SessionParticipant In Me
                If tmpObject.SessionID = SessionID Then tmpSubset.Add(tmpObject)
            Next

            Return tmpSubset

        End Function

        '****************************************************************************************************
        'Create database columns
        '****************************************************************************************************
        Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As List(Of Calbezo.Hazop.Reports.Column)

            ' Cleared first so that repeated calls do not append duplicate columns.
            ReportColumns.Clear()

            ' The order of these four columns gives the FieldIndex values 0 to 3 used by
            ' SetDatabaseValue.
            ReportColumns.Add(New Reports.Column("ID", translation.Translate("ID"), ReportColumnType.Guid, True))
            ReportColumns.Add(New Reports.Column("SessionID", translation.Translate("Session"), ReportColumnType.Guid, True, "Sessions", "ID"))
            ReportColumns.Add(New Reports.Column("PersonID", translation.Translate("Person"), ReportColumnType.Guid, True, "Persons", "ID"))
            ' The Roles column is text and is filled by case 3 of SetDatabaseValue.
            ReportColumns.Add(New Reports.Column("Roles", translation.Translate("Roles"), ReportColumnType.Text, False))

            Return ReportColumns

        End Function

        '****************************************************************************************************
        'Create import columns
        '****************************************************************************************************
        Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of ApplicationColumn))

        End Sub

        '****************************************************************************************************
        'Return database value of the specified field
        '****************************************************************************************************
        Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object

            ' FieldIndex follows the column order. The GUIDs are wrapped in braces, giving "{"
            ' plus the hyphenated GUID plus "}". Any index above 3 yields an empty string.
            Select Case FieldIndex
                Case 0 : Return "{" + Me(RowIndex).ID.ToString + "}"
                Case 1 : Return "{" + Me(RowIndex).SessionID.ToString + "}"
                Case 2 : Return "{" + Me(RowIndex).PersonID.ToString + "}"
                Case 3 ' Roles
                    Dim rolesString As String = ""
                    ' Collects the role links for this row's participant, keeping the order of the
                    ' roles collection.
                    Dim SessionParticipantRoles = (From role1 As SessionParticipantRole In Me.ParentHazop.SessionParticipantRoles Where role1.SessionParticipantID = Me(RowIndex).ID).ToList
                    For Each participantRole In SessionParticipantRoles
                        ' Single throws if no setup role, or more than one, has this RoleID.
                        Dim matchedRole As Role = (From rol As Role In Me.ParentHazop.Setup.SetupRoles Where rol.ID = participantRole.RoleID).Single
                        ' The last link is found by reference and gets no trailing separator.
                        ' Roles A and B give "A, B", and no roles give an empty string.
                        If participantRole IsNot SessionParticipantRoles.Last Then
                            rolesString = rolesString & matchedRole.DisplayName & ", "
                        Else
                            rolesString = rolesString & matchedRole.DisplayName
                        End If
                    Next
                    Return rolesString
                Case Else : Return ""
            End Select

        End Function

        ''' <summary>
        ''' Chooses how much detail BuildParticipantText writes for each participant.
        ''' </summary>
        Friend Enum ParticipantDisplayMode
            Name = 0
            FullName = 1
            FullNameWithCompany = 2
            FullNameWithRoles = 3
        End Enum

        ''' <summary>
        ''' The function's own name serves as the accumulator, and text is appended to it on every
        ''' pass.
        ''' </summary>
        Friend Function BuildParticipantText(ByVal translation As Translation, ByVal displayMode As ParticipantDisplayMode, ByVal sessionID As Guid) As String

            BuildParticipantText = String.Empty


            ' The inner joins drop any participant whose session, person or company is missing
            ' from the parent lists. The query is deferred, so it runs again on each enumeration
            ' and on each Last call.
            Dim personsList = (From Session As Session In Me.ParentHazop.Sessions
                               Join SessionParticipant As SessionParticipant In Me On Session.ID Equals SessionParticipant.SessionID
                               Join Person As Person In Me.ParentHazop.Persons On SessionParticipant.PersonID Equals Person.ID
                               Join Company As Company In Me.ParentHazop.Companies On Person.CompanyID Equals Company.ID
                               Where SessionParticipant.SessionID = sessionID
                               Select Session, SessionParticipant, Person, Company).Select(Function(x) New With {.Id = x.Person.ID,
                                    .SessionParticipantId = x.SessionParticipant.ID,
                                    .FirstName = x.Person.FirstName,
                                    .LastName = x.Person.Lastname,
                                    .Initials = x.Person.Initials,
                                    .CompanyName = x.Company.Name})


            ' The role names for this participant come from joining its role links to the setup
            ' roles.
            For Each participant In personsList
                Dim permissions = (From ParticipantRole As SessionParticipantRole In Me.ParentHazop.SessionParticipantRoles
                                   Join Role As Role In Me.ParentHazop.Setup.SetupRoles On ParticipantRole.RoleID Equals Role.ID
                                   Where ParticipantRole.SessionParticipantID = participant.SessionParticipantId
                                   Select ParticipantRole, Role).Select(Function(x) New With {.DisplayName = x.Role.DisplayName, .Id = x.Role.ID})
                Select Case displayMode
                    Case ParticipantDisplayMode.Name
                        ' Name mode writes only the person's initials.
                        BuildParticipantText = BuildParticipantText & participant.Initials
                    Case ParticipantDisplayMode.FullName,
                         ParticipantDisplayMode.FullNameWithCompany,
                         ParticipantDisplayMode.FullNameWithRoles
                        BuildParticipantText = BuildParticipantText & participant.FirstName & " " & participant.LastName
                        ' The company follows the name in both the company and the roles modes,
                        ' for example "Ann Lee, Acme".
                        If displayMode = ParticipantDisplayMode.FullNameWithCompany Or displayMode = ParticipantDisplayMode.FullNameWithRoles Then
                            BuildParticipantText = BuildParticipantText & ", " & participant.CompanyName
                            If displayMode = ParticipantDisplayMode.FullNameWithRoles Then
                                For Each permission In permissions
                                    ' Roles are wrapped in braces, opened at the first role ID and
                                    ' closed at the last. Roles X and Y give " {X, Y}", and no
                                    ' roles add nothing.
                                    If permission.Id = permissions.First.Id Then BuildParticipantText = BuildParticipantText & " {"
                                    BuildParticipantText = BuildParticipantText & permission.DisplayName
                                    If permission.Id <> permissions.Last.Id Then BuildParticipantText = BuildParticipantText & ", "
                                    If permission.Id = permissions.Last.Id Then BuildParticipantText = BuildParticipantText & "}"
                                Next
                            End If
                        End If

                    Case Else
                End Select
                ' No separator follows the participant whose person ID equals the last one's. Name
                ' mode separates with commas, for example "AL, BK", and the other modes put each
                ' participant on its own CRLF line.
                If participant.Id <> personsList.Last.Id Then
                    If displayMode = ParticipantDisplayMode.Name Then
                        BuildParticipantText = BuildParticipantText & ", "
                    Else
                        BuildParticipantText = BuildParticipantText & vbCrLf
                    End If

                End If
            Next

        End Function

    End Class

End Namespace
