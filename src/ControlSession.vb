''' <summary>
''' An editor control for one session object. The constructor binds the name, date, time, location,
''' chairman, secretary and comments controls to properties of the object, and LoadData then adds
''' custom-field controls, reloads every binding from the object and fills display text for the ID
''' fields. ValidateData checks that the name is unique and non-blank and that the start time is
''' unique. SaveData saves through the base class and then ensures the session roles. Picking a
''' chairman or secretary also registers that person as a session participant, saves at once and
''' raises UpdateParticipants so listeners can refresh.
''' </summary>
Public Class ControlSession
    Inherits ControlBase

#Region "Objects, Variables, etc..."
    'events
    Public Event UpdateParticipants(ByVal sender As Object, ByVal e As EventArgs)

    'objects
    Private _objDataBindings As Hazop.DataBinding.DataBindings
#End Region

#Region "Constructors"
    Public Sub New()
        Me.InitializeComponent()

        '****************************
        'define controls data bindings
        '****************************
        Me._objDataBindings = New DataBinding.DataBindings
        Me._objDataBindings.Add(New Hazop.DataBinding.DataBinding(New Windows.Forms.Control() {Me.NameTextBox}, "Name"))
        ' The date and time pickers are both bound to the DateTime property, one with the
        ' DateValue option and the other with TimeValue.
        Me._objDataBindings.Add(New Hazop.DataBinding.DataBinding(New Windows.Forms.Control() {Me.DatePicker}, "DateTime", DataBinding.DataBinding.ControlTypeOptions.DateValue, False))
        Me._objDataBindings.Add(New Hazop.DataBinding.DataBinding(New Windows.Forms.Control() {Me.TimePicker}, "DateTime", DataBinding.DataBinding.ControlTypeOptions.TimeValue, False))
        ' These three text boxes have their Tag cast to a Guid in LoadData and ParticipantClick,
        ' so the bound ID lives in Tag and Text only shows the resolved company or person.
        Me._objDataBindings.Add(New Hazop.DataBinding.DataBinding(New Windows.Forms.Control() {Me.LocationIDTextBox}, "LocationID", DataBinding.DataBinding.ControlTypeOptions.IDValue, False))
        Me._objDataBindings.Add(New Hazop.DataBinding.DataBinding(New Windows.Forms.Control() {Me.ChairmanIDTextBox}, "ChairmanID", DataBinding.DataBinding.ControlTypeOptions.IDValue, False))
        Me._objDataBindings.Add(New Hazop.DataBinding.DataBinding(New Windows.Forms.Control() {Me.SecretaryIDTextBox}, "SecretaryID", DataBinding.DataBinding.ControlTypeOptions.IDValue, False))
        Me._objDataBindings.Add(New Hazop.DataBinding.DataBinding(New Windows.Forms.Control() {Me.CommentsTextBox}, "Comments"))

        ' Suggestion lists come from the main form's shared AutoComplete store, and LoadData
        ' applies them to the text boxes.
        With My.Forms.FormMain.AutoComplete
            Me.AutoCompleteBindings.Add(New AutoCompleteEntry(Me.NameTextBox, .SessionNames))
            Me.AutoCompleteBindings.Add(New AutoCompleteEntry(Me.CommentsTextBox, .SessionComments))
        End With

        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' All three select buttons share one handler, which branches on which button raised the
        ' click.
        AddHandler Me.btnSelectChairman.Click, AddressOf Me.ParticipantClick
        AddHandler Me.btnSelectLocation.Click, AddressOf Me.ParticipantClick
        AddHandler Me.btnSelectSecretary.Click, AddressOf Me.ParticipantClick

    End Sub
#End Region

#Region "Methods..."
    Public Overrides Sub LoadData(HazopData As Data.Hazop, ObjectData As Data.ObjectBase)


        ' Display formats come from the user's settings and are set before any value is loaded.
        Me.DatePicker.Format = AppUserSettings.InstanceSettings.DateFormatAsDatePickerFormat

        ' A DateTimePicker uses CustomFormat only when Format is Custom, so this line must stay
        ' ahead of the next one.
        Me.TimePicker.Format = DateTimePickerFormat.Custom
        Me.TimePicker.CustomFormat = AppUserSettings.InstanceSettings.TimeFormatAsDatePickerFormat

        ' The bindings collection is passed in so the custom session fields are in place before
        ' the bindings are cleared, initialised and loaded below.
        Me.CreateCustomControls(HazopData, HazopData.Setup.SetupCustomSession, Me._objDataBindings, Me.CommentsTextBox, Me.CommentsLabel)

        '****************************
        'load setup data
        '****************************

        Me._objDataBindings.Clear(True)
        Me.Initialise(ObjectData, Me._objDataBindings, HazopData.Setup.SetupCustomSession)
        Me._objDataBindings.Load(ObjectData)

        '***************************
        'load companies
        '***************************

        AppUtilities.SetCompanyText(Me.LocationIDTextBox, Me.HazopData, CType(Me.LocationIDTextBox.Tag, Guid))
        ' The text boxes only show text here, resolved from the Guid that the binding load just
        ' stored in Tag.
        AppUtilities.SetPersonText(Me.ChairmanIDTextBox, Me.HazopData, CType(Me.ChairmanIDTextBox.Tag, Guid))
        AppUtilities.SetPersonText(Me.SecretaryIDTextBox, Me.HazopData, CType(Me.SecretaryIDTextBox.Tag, Guid))

        '****************************
        'load title
        '****************************
        Me.ChairmanIDLabel.Text = HazopData.Setup.SetupRoles.GetChairmanLabel()
        ' Role captions come from the hazop's role setup, so they follow that configuration
        ' instead of fixed text.
        Me.SecretaryIDLabel.Text = HazopData.Setup.SetupRoles.GetSecretaryLabel()

        '****************************
        'load auto complete values
        '****************************
        Me.AutoCompleteBindings.ApplyAutoComplete(True)

        'select name
        If Me.AddMode Then
            ' Focus goes to the name only when a new session is being added.
            Me.NameTextBox.Focus()
        End If

    End Sub

    Public Overrides Function SaveData() As Boolean

        If MyBase.SaveData() Then
            ' Session roles are ensured only after the base save succeeds. A failed save returns
            ' False without touching them.
            Me.HazopData.SessionParticipantRoles.EnsureSessionRoles(Me.HazopData, DirectCast(Me.ObjectData, Data.Session))
            Return True
        End If

        Return False

    End Function

    Private Sub ParticipantClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' Choosing a location only updates the field, while the chairman and secretary
            ' branches also add a participant and save.
            If sender Is btnSelectLocation Then

                Using frm As New FormSelectCompany(ControlCompanies.DisplayMode.SelectCompany, HazopData, Nothing)
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        LocationIDTextBox.Tag = frm.ID
                        AppUtilities.SetCompanyText(Me.LocationIDTextBox, Me.HazopData, CType(Me.LocationIDTextBox.Tag, Guid))
                    End If
                End Using

            ElseIf sender Is Me.btnSelectChairman Then

                Using frm As New FormSelectCompany(ControlCompanies.DisplayMode.SelectPerson, HazopData, Nothing)
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ChairmanIDTextBox.Tag = frm.ID
                        AppUtilities.SetPersonText(Me.ChairmanIDTextBox, Me.HazopData, CType(Me.ChairmanIDTextBox.Tag, Guid))
                        ' The lookup by session ID and person ID stops a duplicate participant
                        ' when the same person is chosen again.
                        If HazopData.SessionParticipants.FindByID(ObjectData.ID, frm.ID) Is Nothing Then
                            HazopData.SessionParticipants.Add(New Data.SessionParticipant(ObjectData.ID, frm.ID))
                        End If
                        ' The save result is ignored, so UpdateParticipants is raised even if the
                        ' save fails.
                        SaveData()
                        RaiseEvent UpdateParticipants(Me, New EventArgs)
                    End If
                End Using

            Else

                ' Any sender other than the location or chairman button lands here and is treated
                ' as the secretary button.
                Using frm As New FormSelectCompany(ControlCompanies.DisplayMode.SelectPerson, HazopData, Nothing)
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        SecretaryIDTextBox.Tag = frm.ID
                        AppUtilities.SetPersonText(Me.SecretaryIDTextBox, Me.HazopData, CType(Me.SecretaryIDTextBox.Tag, Guid))
                        If HazopData.SessionParticipants.FindByID(ObjectData.ID, frm.ID) Is Nothing Then
                            HazopData.SessionParticipants.Add(New Data.SessionParticipant(ObjectData.ID, frm.ID))
                        End If
                        SaveData()
                        RaiseEvent UpdateParticipants(Me, New EventArgs)
                    End If
                End Using

            End If

        Catch ex As Exception
            ' Errors from the dialogs or the save are shown to the user instead of escaping the
            ' click handler.
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Public Overrides Function ValidateData() As Boolean


        '****************************
        'base validation
        '****************************
        If MyBase.ValidateData Then

            '****************************
            'validate sessions
            '****************************
            Me.NameTextBox.Text = Me.NameTextBox.Text.Trim
            ' Each validator returns True when the rule is broken. The checks run one after
            ' another without stopping, so every failing control can be flagged in one pass. The
            ' name was trimmed first, so "  A " is compared as "A".
            If HazopData.Sessions.ValidateUniqueNameEx(Me.NameTextBox, Me.ObjectData, Translation.TranslateText("The session is already in use."), False) Then
                Me.IsValidData = False
            End If

            If HazopData.Sessions.ValidateStartTime(Me.DatePicker, Me.TimePicker, Me.ObjectData, Translation.TranslateText("The session start time must be unique."), False) Then
                Me.IsValidData = False
            End If

            If Data.ObjectBaseCollection.ValidateRequiredTextEx(Me.NameTextBox, Translation.TranslateText("The name must be non-blank."), False) Then
                Me.IsValidData = False
            End If

            ' Errors on the name and time controls are cleared only when every check, including
            ' the base checks, has passed.
            If Me.IsValidData Then
                Me.NameTextBox.ClearError()
                Me.TimePicker.ClearError()
            End If

        End If

        '****************************
        'return value
        '****************************
        Return Me.IsValidData

    End Function

    Public Overrides ReadOnly Property UndoLabel As String
        Get
            ' The undo caption is translated each time it is read.
            Return Translation.TranslateText("Edit session")
        End Get
    End Property

    Public Overrides Sub SpellCheckClick()

        Dim bolCheck As Boolean = False

        ' The spell check covers the comments box together with the text boxes of the custom
        ' session fields, and then the base class runs its own check.
        Spelling.CheckTextBoxes(Me.Handle, Me.GetTextBoxesWithCustomFields(New Windows.Forms.TextBox() {Me.CommentsTextBox}, Me.HazopData.Setup.SetupCustomSession), bolCheck)

        MyBase.SpellCheckClick()

    End Sub
#End Region

End Class
