''' <summary>
''' Edits one parameter in a form that is reused across objects. LoadData builds the
''' custom-attribute controls and binds the name and custom fields to the object. It then fetches
''' this parameter's guide-word links into parameterGuideWords, which the grid reads and writes
''' through its CellValueNeeded and CellValuePushed handlers. Ticking a guide word updates its link,
''' marks the form modified and raises SelectionChanged. ValidateData trims the name and rejects
''' duplicate or blank names. LoadData must run before the grid asks for any cell values.
''' </summary>
Public Class ControlParameter

    Public Event SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dataBindings = New DataBinding.DataBindings

        dataBindings.Add(New DataBinding.DataBinding(New Control() {NameTextBox}, "Name"))

        AutoCompleteBindings.Add(New AutoCompleteEntry(NameTextBox, My.Forms.FormMain.AutoComplete.ParameterNames))
        ' our dataBindings for custom attributes are added upon LoadData

        AddHandler ParameterGuideWordsDataGridView.CellValueNeeded, AddressOf ParameterGuideWordsDataGridView_CellValueNeeded
        AddHandler ParameterGuideWordsDataGridView.CellValuePushed, AddressOf ParameterGuideWordsDataGridView_CellValuePushed
    End Sub

    Public Overloads Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)
        CreateCustomControls(HazopData, HazopData.Setup.SetupCustomParameter, dataBindings, Me.refText, Me.refLabel)

        dataBindings.Clear(True)

        Initialise(ObjectData, dataBindings, HazopData.Setup.SetupCustomParameter)

        dataBindings.Load(ObjectData)

        AutoCompleteBindings.ApplyAutoComplete(True)

        ' must always look it up as forms are reused and not re-initialised
        parameterGuideWords = HazopData.ParameterGuideWords.GetSubset(Data.ParameterGuideWords.Mode.ByParameter, DirectCast(ObjectData, Data.Parameter).ID)

        ParameterGuideWordsDataGridView.Rows.Clear()
        ' Rows.Add(count) needs a count of at least 1, hence the guard. The rows it adds are
        ' empty, and each row N takes its cells from parameterGuideWords(N) through
        ' CellValueNeeded.
        If parameterGuideWords.Count > 0 Then
            ParameterGuideWordsDataGridView.Rows.Add(parameterGuideWords.Count)
        End If

        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

        If Me.AddMode Then
            NameTextBox.Focus()
        End If
    End Sub

    Public Overloads Overrides Function ValidateData() As Boolean
        If MyBase.ValidateData Then
            ' Trimming first means a name of only spaces fails the blank check, and names
            ' differing only in outer spaces count as duplicates.
            NameTextBox.Text = NameTextBox.Text.Trim

            ' Each check only ever sets IsValidData to False, so both checks run and either
            ' failure keeps the form invalid. The error mark is cleared only when both checks
            ' pass.
            If HazopData.Parameters.ValidateUniqueNameEx(NameTextBox, ObjectData, Translation.TranslateText("The parameter is already in use."), False) Then
                Me.IsValidData = False
            End If

            If Data.ObjectBaseCollection.ValidateRequiredTextEx(NameTextBox, Translation.TranslateText("The name must be non-blank."), False) Then
                Me.IsValidData = False
            End If

            If IsValidData Then
                NameTextBox.ClearError()
            End If
        End If

        Return Me.IsValidData
    End Function

    Private Sub ParameterGuideWordsDataGridView_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            If e.ColumnIndex = 0 Then
                ' Column 0 shows the guide word's name, looked up by ID. Any exception, such as a
                ' failed lookup, goes to the dialog instead of escaping the grid event.
                e.Value = Me.HazopData.GuideWords.FindByID(Me.parameterGuideWords(e.RowIndex).GuideWordID).Name
            ElseIf e.ColumnIndex = 1 Then
                e.Value = Me.parameterGuideWords(e.RowIndex).Selected
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub ParameterGuideWordsDataGridView_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            If e.ColumnIndex = 1 Then
                ' Only column 1 is written back. For example, ticking row 2 sets
                ' parameterGuideWords(2).Selected to True and raises SelectionChanged with that
                ' guide word's ID and True.
                parameterGuideWords(e.RowIndex).Selected = CBool(e.Value)
                IsModified = True
                RaiseEvent SelectionChanged(Me, New SelectedChangedEventArgs(SelectedChangedEventArgs.SelectionType.GuideWord, parameterGuideWords(e.RowIndex).GuideWordID, CBool(e.Value)))
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub


    Public Overloads Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit parameter")
        End Get
    End Property

    Private parameterGuideWords As Data.ParameterGuideWords
    Private dataBindings As DataBinding.DataBindings

    Public Overrides Sub SpellCheckClick()
        Dim wasModified As Boolean = False
        ' The name box is checked together with the text boxes for this parameter's custom fields,
        ' before the base handling runs.
        Spelling.CheckTextBoxes(Me.Handle, Me.GetTextBoxesWithCustomFields(New TextBox() {Me.NameTextBox}, Me.HazopData.Setup.SetupCustomParameter), wasModified)
        MyBase.SpellCheckClick()
    End Sub

End Class
