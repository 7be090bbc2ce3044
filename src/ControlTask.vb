' Edit panel for a task: the constructor binds the name, description, date, responsible-person and
' status controls to task property names, wires auto-complete lists, translates the controls and
' fills the status list. Each LoadData call then adds the task setup's custom controls, resets and
' reloads the shared m_DataBindings from the given object, and clears IsModified. ValidateData
' trims the name and checks that it is unique and non-blank. The person picker keeps the chosen
' person's Guid in the text box Tag and shows that person's text in the box.
Partial Public Class ControlTask

    Dim m_bDisableResponsiblePerson As Boolean = False
    Private m_DataBindings As DataBinding.DataBindings

    Public Property DisableResponsiblePerson() As Boolean
        Get
            Return m_bDisableResponsiblePerson
        End Get
        Set(ByVal value As Boolean)
            ' Setting True disables the label, text box and picker button together; setting False
            ' enables all three again.
            m_bDisableResponsiblePerson = value
            ResponsiblePersonIDLabel.Enabled = Not value
            ResponsiblePersonIDTextBox.Enabled = Not value
            btnSelectPerson.Enabled = Not value
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_DataBindings = New DataBinding.DataBindings()
        m_DataBindings.Add(New DataBinding.DataBinding(New Control() {NameTextBox}, "Name"))
        m_DataBindings.Add(New DataBinding.DataBinding(New Control() {DescriptionTextBox}, "Description"))
        m_DataBindings.Add(New DataBinding.DataBinding(New Control() {CompletionDateDateTimePicker}, "CompletionDate", DataBinding.DataBinding.ControlTypeOptions.DateValue, False))
        m_DataBindings.Add(New DataBinding.DataBinding(New Control() {StartDateDateTimePicker}, "StartDate", DataBinding.DataBinding.ControlTypeOptions.DateValue, False))
        m_DataBindings.Add(New DataBinding.DataBinding(New Control() {ResponsiblePersonIDTextBox}, "ResponsiblePersonID", DataBinding.DataBinding.ControlTypeOptions.IDValue, False))
        ' Status is bound as a list item of the Data.Action.StatusMode type, and its combo items
        ' are loaded further down in this constructor.
        m_DataBindings.Add(New DataBinding.DataBinding(New Control() {StatusComboBox}, "Status", DataBinding.DataBinding.ControlTypeOptions.ListItemValue, False, GetType(Data.Action.StatusMode)))

        Dim autoCompleteData As AutoComplete.AutoComplete = My.Forms.FormMain.AutoComplete
        AutoCompleteBindings.Add(New AutoCompleteEntry(NameTextBox, autoCompleteData.TaskNames))
        AutoCompleteBindings.Add(New AutoCompleteEntry(DescriptionTextBox, autoCompleteData.TaskDescriptions))
        autoCompleteData = Nothing

        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)
        Calbezo.Reporting.Service.ComboBoxLoad(StatusComboBox, Data.Action.BuildStatusItems(New Translation()), 0)

        AddHandler btnSelectPerson.Click, AddressOf btnSelectPerson_Click
    End Sub

    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)
        ' CreateCustomControls receives m_DataBindings, so it runs before the bindings are
        ' cleared, initialised and loaded from ObjectData.
        CreateCustomControls(HazopData, HazopData.Setup.SetupCustomTask, m_DataBindings, ResponsiblePersonIDTextBox, ResponsiblePersonIDLabel)
        m_DataBindings.Clear(True)
        Initialise(ObjectData, m_DataBindings, HazopData.Setup.SetupCustomTask)
        m_DataBindings.Load(ObjectData)
        AutoCompleteBindings.ApplyAutoComplete(True)
        ' The Tag holds the person's Guid and the text box shows the text derived from it, the
        ' same way the picker handler refreshes it.
        AppUtilities.SetPersonText(ResponsiblePersonIDTextBox, Me.HazopData, CType(ResponsiblePersonIDTextBox.Tag, Guid))
        CompletionDateDateTimePicker.Format = AppUserSettings.InstanceSettings.DateFormatAsDatePickerFormat
        StartDateDateTimePicker.Format = AppUserSettings.InstanceSettings.DateFormatAsDatePickerFormat
        ' Reset after filling the controls so the values just loaded are not reported as edits.
        IsModified = False
        If AddMode Then
            NameTextBox.Focus()
        End If
    End Sub

    Public Overrides Function ValidateData() As Boolean
        If MyBase.ValidateData() Then
            ' Trimming is written back first, so a name of spaces becomes empty and fails the
            ' non-blank check.
            NameTextBox.Text = NameTextBox.Text.Trim()
            ' A True result here means the name failed, and both checks always run, so both errors
            ' can be found in one pass; the error is cleared only if everything passed.
            If HazopData.Tasks.ValidateUniqueNameEx(NameTextBox, ObjectData, Translation.TranslateText("The task is already in use."), False) Then
                IsValidData = False
            End If
            If Data.ObjectBaseCollection.ValidateRequiredTextEx(NameTextBox, Translation.TranslateText("The name must be non-blank."), False) Then
                IsValidData = False
            End If
            If IsValidData Then
                NameTextBox.ClearError()
            End If
        End If
        Return IsValidData
    End Function

    Private Sub btnSelectPerson_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim frm As FormSelectCompany
        Try
            frm = New FormSelectCompany(ControlCompanies.DisplayMode.SelectPerson, HazopData, Nothing)
            Using frm
                ' On Cancel the Tag and text stay as they were; any exception goes to the error
                ' dialog instead of escaping the click.
                If frm.ShowDialog() = DialogResult.OK Then
                    ResponsiblePersonIDTextBox.Tag = frm.ID
                    AppUtilities.SetPersonText(ResponsiblePersonIDTextBox, HazopData, CType(ResponsiblePersonIDTextBox.Tag, Guid))
                End If
            End Using
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit task")
        End Get
    End Property

    Public Overrides Sub SpellCheckClick()
        Dim cancelled As Boolean = False
        Dim textBoxes() As TextBox
        textBoxes = New TextBox() {NameTextBox, DescriptionTextBox}
        ' Checks the name and description boxes plus the custom-field text boxes of the task
        ' setup.
        Spelling.CheckTextBoxes(Me.Handle, GetTextBoxesWithCustomFields(textBoxes, HazopData.Setup.SetupCustomTask), cancelled)
    End Sub
End Class
