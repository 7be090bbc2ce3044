' Edits one action record in a user control. The constructor ties each input control to a named
' property through actionBindings, attaches autocomplete lists and fills the priority and status
' lists. LoadData then adds custom-field controls, pushes the object's values into the bound
' controls and formats the person and date fields. ValidateData adds name checks on top of the
' base validation. The person picker keeps the chosen person's ID in the responsible-person text
' box's Tag rather than its Text.
Imports Calbezo.Hazop.Data
Imports Calbezo.Hazop.DataBinding
Imports Calbezo.Reporting

Partial Public Class ControlAction
    Inherits ControlBase

    Private responsiblePersonDisabled As Boolean = False
    ''' <summary>
    ''' Holds the fixed bindings from the constructor; LoadData passes the same collection on for
    ''' custom controls and then reloads it for each object.
    ''' </summary>
    Private actionBindings As DataBindings

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        actionBindings = New DataBindings
        actionBindings.Add(New DataBinding.DataBinding(New Control() {NameTextBox}, "Name"))
        actionBindings.Add(New DataBinding.DataBinding(New Control() {CommentsTextBox}, "Comments"))
        ' The completion date and the person ID use typed binding modes, so they are bound through
        ' the control's value or Tag rather than as plain text.
        actionBindings.Add(New DataBinding.DataBinding(New Control() {CompletionDateDateTimePicker}, "CompletionDate", DataBinding.DataBinding.ControlTypeOptions.DateValue, False))
        actionBindings.Add(New DataBinding.DataBinding(New Control() {ResponsiblePersonIDTextBox}, "ResponsiblePersonID", DataBinding.DataBinding.ControlTypeOptions.IDValue, False))
        ' The enum type passed here lets the bound list item map back to an Action.StatusMode
        ' value; priority does the same with PriorityMode.
        actionBindings.Add(New DataBinding.DataBinding(New Control() {StatusComboBox}, "Status", DataBinding.DataBinding.ControlTypeOptions.ListItemValue, False, GetType(Data.Action.StatusMode)))
        actionBindings.Add(New DataBinding.DataBinding(New Control() {PriorityComboBox}, "Priority", DataBinding.DataBinding.ControlTypeOptions.ListItemValue, False, GetType(Data.Action.PriorityMode)))

        With My.Forms.FormMain.AutoComplete
            AutoCompleteBindings.Add(New AutoCompleteEntry(NameTextBox, .ActionNames))
            AutoCompleteBindings.Add(New AutoCompleteEntry(CommentsTextBox, .ActionComments))
        End With

        ' Translates the control captions before the combo boxes are filled, and each list starts
        ' at its first item.
        Service.SetControlsLanguage(Me.Controls, True)

        Service.ComboBoxLoad(PriorityComboBox, Data.Action.BuildPriorityItems(New Translation()), 0)
        Service.ComboBoxLoad(StatusComboBox, Data.Action.BuildStatusItems(New Translation()), 0)

        AddHandler btnSelectPerson.Click, AddressOf btnSelectPersonClick
    End Sub

    Public Overloads Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As ObjectBase)
        ' Custom-field controls are created before the bindings are cleared and loaded, so they
        ' take part in the same load.
        CreateCustomControls(HazopData, HazopData.Setup.SetupCustomAction, actionBindings, ResponsiblePersonIDTextBox, ResponsiblePersonIDLabel)

        Me.actionBindings.Clear(True)

        Initialise(ObjectData, actionBindings, HazopData.Setup.SetupCustomAction)

        Me.actionBindings.Load(ObjectData)

        AutoCompleteBindings.ApplyAutoComplete(True)

        ' The Tag is read as a Guid only after the bindings have loaded, so the shown name matches
        ' the loaded ID.
        AppUtilities.SetPersonText(ResponsiblePersonIDTextBox, Me.HazopData, CType(ResponsiblePersonIDTextBox.Tag, Guid))

        'add some specific formatting
        CompletionDateDateTimePicker.Format = AppUserSettings.InstanceSettings.DateFormatAsDatePickerFormat

        If AddMode Then
            NameTextBox.Focus()
        End If
    End Sub

    Public Overrides Function ValidateData() As Boolean
        ' Custom validation for ControlActions
        If MyBase.ValidateData = True Then

            ' Trimming happens before the checks, so a name of only spaces counts as blank and
            ' stray spaces cannot slip past the uniqueness check.
            NameTextBox.Text = NameTextBox.Text.Trim()

            ' A True result here means a failure; both checks always run, so both errors can be
            ' marked at once.
            If HazopData.Actions.ValidateUniqueNameEx(NameTextBox, ObjectData, Translation.TranslateText("The action is already in use."), False) Then
                IsValidData = False
            End If

            If ObjectBaseCollection.ValidateRequiredTextEx(NameTextBox, Translation.TranslateText("The name must be non-blank."), False) Then
                IsValidData = False
            End If

            ' Clears the name error only when nothing, including the base validation, has failed.
            If IsValidData Then
                NameTextBox.ClearError()
            End If

        End If
        Return IsValidData
    End Function

    Private Sub btnSelectPersonClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Using form As New FormSelectCompany(ControlCompanies.DisplayMode.SelectPerson, HazopData, Nothing)
                ' On Cancel the earlier person stays; on OK the new ID goes into the Tag and the
                ' text is rebuilt from it.
                If form.ShowDialog() = DialogResult.OK Then
                    ResponsiblePersonIDTextBox.Tag = form.ID
                    AppUtilities.SetPersonText(ResponsiblePersonIDTextBox, Me.HazopData, CType(ResponsiblePersonIDTextBox.Tag, Guid))
                End If
            End Using
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit action")
        End Get
    End Property

    Public Overrides Sub SpellCheckClick()
        Spelling.CheckTextBoxes(Me.Handle, GetTextBoxesWithCustomFields(New System.Windows.Forms.TextBox() {NameTextBox, CommentsTextBox}, HazopData.Setup.SetupCustomAction), False)
        MyBase.SpellCheckClick()
    End Sub

    Public Property DisableResponsiblePerson() As Boolean
        Get
            Return responsiblePersonDisabled
        End Get
        Set(ByVal value As Boolean)
            ' One flag enables or disables the label, text box and picker button together, so the
            ' person cannot be changed by any route while it is set.
            responsiblePersonDisabled = value
            ResponsiblePersonIDLabel.Enabled = Not value
            ResponsiblePersonIDTextBox.Enabled = Not value
            btnSelectPerson.Enabled = Not value
        End Set
    End Property
End Class
