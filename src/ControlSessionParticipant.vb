Imports Calbezo.Hazop.Data

''' <summary>
''' Edits the roles one session participant holds. The chairman and secretary roles follow the
''' session's chairman and secretary, so they are shown but cannot be changed here.
''' </summary>
Public Class ControlSessionParticipant
    Inherits ControlBase

    Private roles As New List(Of Role)
    Private participantDataBindings As New DataBinding.DataBindings

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

        AddHandler Me.RolesCheckedListBox.ItemCheck, AddressOf RolesCheckedListBox_ItemCheck

    End Sub

    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)

        MyBase.LoadData(HazopData, ObjectData)
        Me.Initialise(ObjectData, Me.participantDataBindings, Nothing)
        Me.participantDataBindings.Load(ObjectData)

        Dim participant As SessionParticipant = CType(ObjectData, SessionParticipant)
        Me.PersonTextBox.Text = HazopData.Persons.FindByID(participant.PersonID).Label(HazopData)

        ' The list is filled before the modified flag is cleared, since checking items raises
        ' ItemCheck.
        Me.roles.Clear()
        Me.RolesCheckedListBox.Items.Clear()
        For Each setupRole As Role In HazopData.Setup.SetupRoles
            Me.roles.Add(setupRole)
            Me.RolesCheckedListBox.Items.Add(setupRole.DisplayName, HazopData.SessionParticipantRoles.FindByID(participant.ID, setupRole.ID) IsNot Nothing)
        Next
        Me.IsModified = False

    End Sub

    ''' <summary>
    ''' The role links are brought in line with the check boxes before the base save, so the undo
    ''' step it records holds them.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean

        Dim participant As SessionParticipant = CType(Me.ObjectData, SessionParticipant)

        If Me.IsModified Then
            For i As Integer = 0 To Me.roles.Count - 1
                Dim existing As SessionParticipantRole = Me.HazopData.SessionParticipantRoles.FindByID(participant.ID, Me.roles(i).ID)
                If Me.RolesCheckedListBox.GetItemChecked(i) And existing Is Nothing Then
                    Me.HazopData.SessionParticipantRoles.Add(New SessionParticipantRole(participant.ID, Me.roles(i).ID))
                ElseIf Not Me.RolesCheckedListBox.GetItemChecked(i) And existing IsNot Nothing Then
                    Me.HazopData.SessionParticipantRoles.Remove(existing)
                End If
            Next
        End If

        If MyBase.SaveData() Then
            ' The participant's own Label is empty; the tree shows the person with their session
            ' roles.
            Me.NodeName = participant.Label(Me.HazopData)
            Return True
        End If

        Return False

    End Function

    Private Sub RolesCheckedListBox_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs)

        Dim mode As Role.ModeOptions = Me.roles(e.Index).Mode
        If mode = Role.ModeOptions.Chairman Or mode = Role.ModeOptions.Secretary Then
            e.NewValue = e.CurrentValue
        ElseIf e.NewValue <> e.CurrentValue Then
            Me.IsModified = True
        End If

    End Sub

    Public Overrides ReadOnly Property UndoLabel As String
        Get
            Return Translation.TranslateText("Edit session participant")
        End Get
    End Property

End Class
