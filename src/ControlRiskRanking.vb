' Edits one risk-ranking matrix: its name, its lock flag, two input fields and one output field,
' each chosen from combo boxes filled from the study's risk-ranking field collections. LoadData
' fills the combos, loads the bindings built in the constructor, and copies field colours and
' study-grid column labels into the form. EnableControls then decides what can be edited from the
' lock state and the current selections. Each control is checked on its own through
' HandlerValidating, and the whole form through ValidateData. SaveData writes the labels back to
' the study grid's custom columns and updates the matrix values for this ranking.
Imports Calbezo.Reporting

Public Class ControlRiskRanking

    ''' <summary>
    ''' True only inside LoadData, so CheckBox_CheckChanged shows no unlock message while the
    ''' bindings set chkStudyLocked from code.
    ''' </summary>
    Private isLoading As Boolean
    ''' <summary>
    ''' Binds the name, the lock flag and the three field-ID combos to the risk ranking object. The
    ''' ID bindings carry GetType(Guid) so that each ListItem value is handled as a Guid.
    ''' </summary>
    Private dataBindings As DataBinding.DataBindings
    ''' <summary>
    ''' Set in LoadData. While it is Nothing, ValidateCustomLabelTextBox skips the
    ''' standard-field-name check and only checks the label's format.
    ''' </summary>
    Private delegateCheckColumnName As Data.ObjectBaseCollection.DelegateCheckColumnName

    Public Sub New()
        InitializeComponent()

        ' The binding set is built once per control. LoadData clears and reloads it for each
        ' object shown.
        dataBindings = New DataBinding.DataBindings
        dataBindings.Add(New DataBinding.DataBinding(New Control() {NameTextBox}, "Name"))
        dataBindings.Add(New DataBinding.DataBinding(New Control() {chkStudyLocked}, "Locked", DataBinding.DataBinding.ControlTypeOptions.BooleanValue, False))
        dataBindings.Add(New DataBinding.DataBinding(New Control() {cmbInput1}, "Inputfield1ID", DataBinding.DataBinding.ControlTypeOptions.ListItemValue, False, GetType(Guid)))
        dataBindings.Add(New DataBinding.DataBinding(New Control() {cmbInput2}, "InputField2ID", DataBinding.DataBinding.ControlTypeOptions.ListItemValue, False, GetType(Guid)))
        dataBindings.Add(New DataBinding.DataBinding(New Control() {cmbOutput}, "OutputFieldID", DataBinding.DataBinding.ControlTypeOptions.ListItemValue, False, GetType(Guid)))

        Reporting.Service.SetControlsLanguage(Controls, True)

        ' All five buttons share one handler, which works out which button was clicked from the
        ' sender. Despite the handler's name, it also opens the value-selection dialogs.
        AddHandler btnInputColor1.Click, AddressOf btnSelectColor_Click
        AddHandler btnInputColor2.Click, AddressOf btnSelectColor_Click
        AddHandler btnInputValues1.Click, AddressOf btnSelectColor_Click
        AddHandler btnInputValues2.Click, AddressOf btnSelectColor_Click
        AddHandler btnOutputValues.Click, AddressOf btnSelectColor_Click
        ' SelectionChangeCommitted fires only when the user changes the selection, not when code
        ' sets SelectedItem. Loading the bindings therefore does not run SelectionChanged.
        AddHandler cmbInput1.SelectionChangeCommitted, AddressOf SelectionChanged
        AddHandler cmbInput2.SelectionChangeCommitted, AddressOf SelectionChanged
        AddHandler cmbOutput.SelectionChangeCommitted, AddressOf SelectionChanged
        ' Validating can cancel the focus change, so a failed check keeps the user on the combo or
        ' name box.
        AddHandler cmbInput1.Validating, New System.ComponentModel.CancelEventHandler(AddressOf HandlerValidating)
        AddHandler cmbInput2.Validating, New System.ComponentModel.CancelEventHandler(AddressOf HandlerValidating)
        AddHandler cmbOutput.Validating, New System.ComponentModel.CancelEventHandler(AddressOf HandlerValidating)
        AddHandler NameTextBox.Validating, New System.ComponentModel.CancelEventHandler(AddressOf HandlerValidating)
        AddHandler chkStudyLocked.CheckedChanged, AddressOf CheckBox_CheckChanged

    End Sub

    ''' <summary>
    ''' Order matters here. The combos must be filled before dataBindings.Load, so the ListItemValue
    ''' bindings can find the item whose value is the stored Guid. The delegate must also be set
    ''' before any label is validated.
    ''' </summary>
    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)

        MyBase.LoadData(HazopData, ObjectData)
        ' Set after the base LoadData but before the bindings change chkStudyLocked.
        isLoading = True
        ' Custom labels are checked against the study grid's standard field names.
        delegateCheckColumnName = AddressOf HazopData.StudyRecords.ColumnNameExists
        FillInputFieldComboBox(cmbInput1)
        FillInputFieldComboBox(cmbInput2)
        FillOutputFieldComboBox(cmbOutput)
        dataBindings.Clear(True)
        Initialise(ObjectData, dataBindings, Nothing)
        dataBindings.Load(ObjectData)

        Dim riskRanking = CType(ObjectData, Data.RiskRanking)
        ' If a stored ID is Guid.Empty, SetInputFieldPictureBoxColor does nothing, and the picture
        ' keeps its previous colour.
        SetInputFieldPictureBoxColor(pctInput1Color, riskRanking.Inputfield1ID)
        SetInputFieldPictureBoxColor(pctInput2color, riskRanking.InputField2ID)
        ' The labels are those of the study-grid columns the fields map to (see SaveData).
        Dim columns = HazopData.Setup.SetupStudyGrid.CustomColumns
        ' GetRiskRankingInputFieldFromCombobox returns Nothing for a field without a custom column
        ' index. Such a field gets an empty label here, and EnableControls disables its label box.
        Dim inputField = GetRiskRankingInputFieldFromCombobox(cmbInput1)
        txtInputLabel1.Text = If(inputField IsNot Nothing, columns(inputField.CustomFieldIndex).CustomField.Label, "")
        inputField = GetRiskRankingInputFieldFromCombobox(cmbInput2)
        txtInputLabel2.Text = If(inputField IsNot Nothing, columns(inputField.CustomFieldIndex).CustomField.Label, "")
        Dim outputField = GetRiskRankingOutputFieldFromCombobox(cmbOutput)
        txtOutputLabel.Text = If(outputField IsNot Nothing, columns(outputField.CustomFieldIndex).CustomField.Label, "")
        ' Runs while isLoading is still True, after every combo selection and label is in place.
        EnableControls()
        isLoading = False

    End Sub

    ''' <summary>
    ''' Runs the checks only if the base validation passes. Each failed check sets IsValidData to
    ''' False and puts an icon on its own error provider, so several problems can show at once. The
    ''' label uniqueness check runs last, and only when everything else has passed.
    ''' </summary>
    Public Overrides Function ValidateData() As Boolean

        If MyBase.ValidateData() Then

            ' The name is trimmed in the text box itself, so the value saved through the binding
            ' has no surrounding blanks.
            NameTextBox.Text = NameTextBox.Text.Trim

            'Check if the input fields are selected
            Dim inputField1ID As Guid
            If cmbInput1.SelectedItem Is Nothing Then
                IsValidData = False
                errInput1.SetIconPadding(btnInputValues1, 5)
                errInput1.SetError(btnInputValues1, Translation.TranslateText("Select input field 1."))
            Else
                inputField1ID = CType(CType(cmbInput1.SelectedItem, ListItem).Value, Guid)
                ' A field must also have at least one value in the shared values collection. For
                ' example, if the user picks a field whose GetSubset count is 0, the error is
                ' shown next to its values button.
                If HazopData.RiskRankingInputFieldValues.GetSubset(inputField1ID).Count = 0 Then
                    IsValidData = False
                    errInput1.SetIconPadding(btnInputValues1, 5)
                    errInput1.SetError(btnInputValues1, Translation.TranslateText("Select values for input field 1."))
                End If
            End If

            Dim inputField2ID As Guid
            If cmbInput2.SelectedItem Is Nothing Then
                IsValidData = False
                errInput2.SetIconPadding(btnInputValues2, 5)
                errInput2.SetError(btnInputValues2, Translation.TranslateText("Select input field 2."))
            Else
                inputField2ID = CType(CType(cmbInput2.SelectedItem, ListItem).Value, Guid)
                If HazopData.RiskRankingInputFieldValues.GetSubset(inputField2ID).Count = 0 Then
                    IsValidData = False
                    errInput2.SetIconPadding(btnInputValues2, 5)
                    errInput2.SetError(btnInputValues2, Translation.TranslateText("Select values for input field 2."))
                End If
            End If

            Dim outputFieldID As Guid
            If cmbOutput.SelectedItem Is Nothing Then
                IsValidData = False
                errOutput.SetIconPadding(btnOutputValues, 5)
                errOutput.SetError(btnOutputValues, Translation.TranslateText("Select output field 2."))
            Else
                outputFieldID = CType(CType(cmbOutput.SelectedItem, ListItem).Value, Guid)
                If HazopData.RiskRankingOutputFieldValues.GetSubset(outputFieldID).Count = 0 Then
                    IsValidData = False
                    errOutput.SetIconPadding(btnOutputValues, 5)
                    errOutput.SetError(btnOutputValues, Translation.TranslateText("Select values for output field 2."))
                End If
            End If

            ' A label stays empty when its field has no custom column. An empty label never takes
            ' part in the uniqueness comparison below.
            Dim input1Label As String = ""
            Dim input2Label As String = ""
            Dim outputLabel As String = ""
            If GetRiskRankingInputFieldFromCombobox(cmbInput1) IsNot Nothing Then
                If ValidateCustomLabelTextBox(txtInputLabel1, txtInputLabel1, errInputLabel1) = False Then
                    IsValidData = False
                Else
                    input1Label = txtInputLabel1.Text
                End If
            End If
            If GetRiskRankingInputFieldFromCombobox(cmbInput2) IsNot Nothing Then
                If ValidateCustomLabelTextBox(txtInputLabel2, txtInputLabel2, errInputLabel2) = False Then
                    IsValidData = False
                Else
                    input2Label = txtInputLabel2.Text
                End If
            End If
            If GetRiskRankingOutputFieldFromCombobox(cmbOutput) IsNot Nothing Then
                If ValidateCustomLabelTextBox(txtOutputLabel, txtOutputLabel, errOutputLabel) = False Then
                    IsValidData = False
                Else
                    outputLabel = txtOutputLabel.Text
                End If
            End If

            ' Each label is compared with the other two, so a clash marks both boxes involved. For
            ' example, input 1 "Severity", input 2 empty and output "Severity" mark input 1 and
            ' the output, while input 2 is skipped.
            If IsValidData Then
                If input1Label <> "" Then
                    If input1Label = input2Label Or input1Label = outputLabel Then
                        IsValidData = False
                        errInputLabel1.SetIconPadding(txtInputLabel1, 5)
                        errInputLabel1.SetError(txtInputLabel1, Translation.TranslateText("Custom field label must be unique."))
                    End If
                End If
                If input2Label <> "" Then
                    If input2Label = input1Label Or input2Label = outputLabel Then
                        IsValidData = False
                        errInputLabel2.SetIconPadding(txtInputLabel2, 5)
                        errInputLabel2.SetError(txtInputLabel2, Translation.TranslateText("Custom field label must be unique."))
                    End If
                End If
                If outputLabel <> "" Then
                    If outputLabel = input1Label Or outputLabel = input2Label Then
                        IsValidData = False
                        errOutputLabel.SetIconPadding(txtOutputLabel, 5)
                        errOutputLabel.SetError(txtOutputLabel, Translation.TranslateText("Custom field label must be unique."))
                    End If
                End If
            End If

        End If

        Return IsValidData

    End Function

    Public Overrides Function SaveData() As Boolean

        ' Locked is read before the base save and written back after it. Any change made to it
        ' during MyBase.SaveData is undone, so the stored flag stays as it was before the save.
        Dim ObjectData = CType(MyBase.ObjectData, Data.RiskRanking)
        Dim lock As Boolean = ObjectData.Locked

        If MyBase.SaveData() Then

            ObjectData.Locked = lock

            Dim setupStudyGrid = HazopData.Setup.SetupStudyGrid

            ' Each field with a custom column index gets that study-grid column's label set from
            ' the text box, its type set to a risk-ranking input or output, and the column made
            ' visible. The same variable is reused for the second input field.
            Dim inputField1 = GetRiskRankingInputFieldFromCombobox(cmbInput1)
            If inputField1 IsNot Nothing Then
                setupStudyGrid.CustomColumns(inputField1.CustomFieldIndex).CustomField.Label = txtInputLabel1.Text
                setupStudyGrid.CustomColumns(inputField1.CustomFieldIndex).CustomField.Type = Data.CustomFieldType.RiskRankingInput
                setupStudyGrid.CustomColumns(inputField1.CustomFieldIndex).CustomField.Visible = True
            End If
            inputField1 = GetRiskRankingInputFieldFromCombobox(cmbInput2)
            If inputField1 IsNot Nothing Then
                setupStudyGrid.CustomColumns(inputField1.CustomFieldIndex).CustomField.Label = txtInputLabel2.Text
                setupStudyGrid.CustomColumns(inputField1.CustomFieldIndex).CustomField.Type = Data.CustomFieldType.RiskRankingInput
                setupStudyGrid.CustomColumns(inputField1.CustomFieldIndex).CustomField.Visible = True
            End If
            Dim outputField = GetRiskRankingOutputFieldFromCombobox(cmbOutput)
            If outputField IsNot Nothing Then
                setupStudyGrid.CustomColumns(outputField.CustomFieldIndex).CustomField.Label = txtOutputLabel.Text
                setupStudyGrid.CustomColumns(outputField.CustomFieldIndex).CustomField.Type = Data.CustomFieldType.RiskRankingOutput
                setupStudyGrid.CustomColumns(outputField.CustomFieldIndex).CustomField.Visible = True
            End If
            setupStudyGrid = Nothing

            ' Reached only when the base save succeeded, and runs after the column labels are
            ' written. It is passed this ranking's ID.
            HazopData.RiskRankingMatrixValues.Update(ObjectData.ID)

            Return True

        End If

        ' When the base save fails, the study-grid columns are not changed.
        Return False

    End Function

    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit risk ranking")
        End Get
    End Property

#Region "Controls"

    ''' <summary>
    ''' Only the two input combos have a colour picture to refresh. Any exception, for example from
    ''' a cast, is shown in the exception dialog instead of being raised to the caller.
    ''' </summary>
    Private Sub SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender Is cmbInput1 Then
                SetInputFieldPictureBoxColor(pctInput1Color, CType(CType(cmbInput1.SelectedItem, ListItem).Value, Guid))
            ElseIf sender Is cmbInput2 Then
                SetInputFieldPictureBoxColor(pctInput2color, CType(CType(cmbInput2.SelectedItem, ListItem).Value, Guid))
            ElseIf sender Is cmbOutput Then
            End If
            EnableControls()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The message appears only when the user unticks the box outside of loading. EnableControls
    ''' then allows value editing, but the field combos stay disabled while the ranking is locked.
    ''' </summary>
    Private Sub CheckBox_CheckChanged(sender As Object, e As EventArgs)
        Try
            If isLoading Then Return
            If chkStudyLocked.Checked = False Then
                AppUtilities.ShowOwnedMessage(Me, Translation.TranslateText("This will allow you to modify and add values. You will not be able to delete values.") & vbNewLine & vbNewLine & Translation.TranslateText("The modified values will be reflected in the study."))
            End If
            EnableControls()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub btnSelectColor_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender Is btnInputColor1 Then
                ' The current colour is read from the picture box's Tag. A confirmed choice is
                ' written straight onto the shared input field object found by ID, not through the
                ' bindings. The colour therefore belongs to the field, and any ranking that
                ' references that field ID shares it.
                Using form = New FormSelectColor(btnInputColor1, CType(pctInput1Color.Tag, Reporting.Color), True)
                    If form.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Reporting.Service.SetPictureBoxColor(pctInput1Color, form.SelectedColor)
                        Dim inputfield = CType(HazopData.RiskRankingInputFields.FindByID(CType(CType(cmbInput1.SelectedItem, ListItem).Value, Guid)), Data.RiskRankingInputField)
                        inputfield.Color = form.SelectedColor
                        ' Colour changes bypass the bindings, so IsModified is set by hand to mark
                        ' the form as changed.
                        IsModified = True
                    End If
                End Using

            ElseIf sender Is btnInputColor2 Then
                Using form = New FormSelectColor(btnInputColor2, CType(pctInput2color.Tag, Reporting.Color), True)
                    If form.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Reporting.Service.SetPictureBoxColor(pctInput2color, form.SelectedColor)
                        Dim inputfield = CType(HazopData.RiskRankingInputFields.FindByID(CType(CType(cmbInput2.SelectedItem, ListItem).Value, Guid)), Data.RiskRankingInputField)
                        inputfield.Color = form.SelectedColor
                        IsModified = True
                    End If
                End Using

            ElseIf sender Is btnInputValues1 Then
                Dim inputFieldID As Guid = CType(CType(cmbInput1.SelectedItem, ListItem).Value, Guid)
                ' The dialog gets the whole shared values collection, this field's subset, the
                ' field ID, and whether the rankings report the field as locked. IsModified is set
                ' whatever the dialog returns.
                Dim form = New FormSelectValues(btnInputValues1, HazopData.RiskRankingInputFieldValues, HazopData.RiskRankingInputFieldValues.GetSubset(inputFieldID), inputFieldID, HazopData.RiskRankings.IsInputFieldLocked(inputFieldID))
                form.ShowDialog()
                IsModified = True

            ElseIf sender Is btnInputValues2 Then
                Dim inputFieldID As Guid = CType(CType(cmbInput2.SelectedItem, ListItem).Value, Guid)
                Dim form = New FormSelectValues(btnInputValues2, HazopData.RiskRankingInputFieldValues, HazopData.RiskRankingInputFieldValues.GetSubset(inputFieldID), inputFieldID, HazopData.RiskRankings.IsInputFieldLocked(inputFieldID))
                form.ShowDialog()
                IsModified = True

            ElseIf sender Is btnOutputValues Then
                Dim outputFieldID As Guid = CType(CType(cmbOutput.SelectedItem, ListItem).Value, Guid)
                Dim form = New FormSelectRiskRankingOutputValues(btnOutputValues, HazopData.RiskRankingOutputFieldValues, HazopData.RiskRankingOutputFieldValues.GetSubset(outputFieldID), outputFieldID, HazopData.RiskRankings.IsOutputFieldLocked(outputFieldID))
                form.ShowDialog()
                IsModified = True

            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each item shows the field's VisibleName and holds its ID as its value. Every other method
    ''' casts that value back to a Guid.
    ''' </summary>
    Private Sub FillInputFieldComboBox(ByVal comboBox As ComboBox)
        comboBox.Items.Clear()
        For Each inputField As Data.RiskRankingInputField In HazopData.RiskRankingInputFields
            comboBox.Items.Add(New ListItem(inputField.VisibleName, inputField.ID))
        Next
    End Sub

    Private Sub FillOutputFieldComboBox(ByVal comboBox As ComboBox)
        comboBox.Items.Clear()
        For Each outputField As Data.RiskRankingOutputField In HazopData.RiskRankingOutputFields
            comboBox.Items.Add(New ListItem(outputField.VisibleName, outputField.ID))
        Next
    End Sub

    ''' <summary>
    ''' comboBox1 is the box being validated and comboBox2 is the other input. If both hold the same
    ''' field ID, the selection of the box being validated is cleared. For example, picking field X
    ''' in input 2 when input 1 already holds X clears input 2. A valid result clears the error
    ''' provider.
    ''' </summary>
    Private Function ValidateInputFieldComboBox(ByVal comboBox1 As ComboBox, ByVal comboBox2 As ComboBox, ByVal control As Control, ByVal errorProvider As ErrorProvider) As Boolean

        If comboBox1.SelectedItem Is Nothing Then
            errorProvider.SetIconPadding(control, 5)
            errorProvider.SetError(control, Translation.TranslateText("Input field must be selected."))
            Return False
        End If

        Dim inputField1ID As Guid = CType(CType(comboBox1.SelectedItem, ListItem).Value, Guid)

        If comboBox2.SelectedItem IsNot Nothing Then

            Dim inputField2ID As Guid = CType(CType(comboBox2.SelectedItem, ListItem).Value, Guid)
            If inputField1ID = inputField2ID Then
                errorProvider.SetIconPadding(control, 5)
                errorProvider.SetError(control, Translation.TranslateText("Input field 1 same as input field 2."))
                comboBox1.SelectedItem = Nothing
                Return False
            End If

        End If

        errorProvider.Clear()
        Return True

    End Function

    ''' <summary>
    ''' Output and input fields live in separate collections, so they are compared by Name, not by
    ''' ID. Each later conflict overwrites the message, so only the last conflict found is shown.
    ''' </summary>
    Private Function ValidateOutputFieldComboBox() As Boolean

        Dim message As String = ""

        If cmbOutput.SelectedItem Is Nothing Then
            message = Translation.TranslateText("Output field must be selected.")
        Else
            Dim outputFieldID As Guid = CType(CType(cmbOutput.SelectedItem, ListItem).Value, Guid)
            Dim outputField As Data.RiskRankingOutputField = CType(HazopData.RiskRankingOutputFields.FindByID(outputFieldID), Data.RiskRankingOutputField)
            Dim inputfield = GetSelectedRiskRankingInputField(cmbInput1)
            If inputfield IsNot Nothing Then
                If inputfield.Name = outputField.Name Then
                    message = Translation.TranslateText("Output field same as input field 1.")
                End If
            End If
            inputfield = GetSelectedRiskRankingInputField(cmbInput2)
            If inputfield IsNot Nothing Then
                If inputfield.Name = outputField.Name Then
                    message = Translation.TranslateText("Output field same as to input field 2.")
                End If
            End If

            ' Every other ranking is checked, skipping the current one by ID, so that the chosen
            ' output field's name is not used as any field of another matrix.
            For Each outputRiskRanking As Data.RiskRanking In HazopData.RiskRankings
                Dim ObjectData = CType(MyBase.ObjectData, Data.RiskRanking)
                If ObjectData.ID <> outputRiskRanking.ID Then

                    If HazopData.RiskRankingInputFields.FindByID(outputRiskRanking.Inputfield1ID).Name = outputField.Name Then
                        message = Translation.TranslateText("Output field same as input field 1 in risk ranking matrix") & " " & outputRiskRanking.Name & "."
                    End If
                    If HazopData.RiskRankingInputFields.FindByID(outputRiskRanking.InputField2ID).Name = outputField.Name Then
                        message = Translation.TranslateText("Output field same as input field 1 in risk ranking matrix") & " " & outputRiskRanking.Name & "."
                    End If
                    If HazopData.RiskRankingOutputFields.FindByID(outputRiskRanking.OutputFieldID).Name = outputField.Name Then
                        message = Translation.TranslateText("Output field same as output field in risk ranking matrix") & " " & outputRiskRanking.Name & "."
                    End If

                End If
            Next

        End If

        If message <> "" Then
            errOutput.SetIconPadding(btnOutputValues, 5)
            errOutput.SetError(btnOutputValues, message)
            Return False
        End If

        errOutput.Clear()

        Return True

    End Function

    ''' <summary>
    ''' There are three states. If the ranking is locked and the box is ticked, everything except
    ''' the name and lock controls is disabled. If it is locked and unticked, all controls are
    ''' enabled except the three field combos. If it is unlocked, only the lock box is disabled.
    ''' </summary>
    Private Sub EnableControls()

        Dim ObjectData = CType(MyBase.ObjectData, Data.RiskRanking)

        Dim validityCheck As Boolean = True

        If ObjectData.Locked = True Then
            If chkStudyLocked.Checked = True Then
                validityCheck = False
            End If
        Else
            chkStudyLocked.Enabled = False
        End If

        If Not validityCheck Then
            EnableAllControls(False)
            Return
        End If

        EnableAllControls(True)

        If ObjectData.Locked = True Then
            cmbInput1.Enabled = False
            cmbInput2.Enabled = False
            cmbOutput.Enabled = False
        End If

        ' After the state is set, each field's controls follow its own selection. The values and
        ' colour controls need a selected item, while the label box also needs a custom column
        ' index.
        Dim controlSet As Boolean
        controlSet = False
        If cmbInput1.SelectedItem IsNot Nothing Then controlSet = True
        btnInputValues1.Enabled = controlSet
        pctInput1Color.Enabled = controlSet
        btnInputColor1.Enabled = controlSet
        lblInputColor1.Enabled = controlSet

        controlSet = False
        If GetRiskRankingInputFieldFromCombobox(cmbInput1) IsNot Nothing Then controlSet = True
        txtInputLabel1.Enabled = controlSet
        lblInput1.Enabled = controlSet

        controlSet = False
        If cmbInput2.SelectedItem IsNot Nothing Then controlSet = True
        btnInputValues2.Enabled = controlSet
        pctInput2color.Enabled = controlSet
        btnInputColor2.Enabled = controlSet
        lblInputColor2.Enabled = controlSet

        controlSet = False
        If GetRiskRankingInputFieldFromCombobox(cmbInput2) IsNot Nothing Then controlSet = True
        txtInputLabel2.Enabled = controlSet
        lblInput2.Enabled = controlSet

        controlSet = False
        If cmbOutput.SelectedItem IsNot Nothing Then controlSet = True
        btnOutputValues.Enabled = controlSet

        controlSet = False
        If GetRiskRankingOutputFieldFromCombobox(cmbOutput) IsNot Nothing Then controlSet = True
        txtOutputLabel.Enabled = controlSet
        lblOutput.Enabled = controlSet

    End Sub

    ''' <summary>
    ''' Disabled controls are skipped, so the locked field combos can never block a focus change.
    ''' </summary>
    Public Overrides Sub HandlerValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Try

            If CType(sender, Control).Enabled = False Then
                Return
            End If

            If sender Is NameTextBox Then
                Dim result = True

                ' Both helpers are treated as returning True when a check fails. Either failure
                ' sets result to False, and the error icon is cleared only when both pass.
                If HazopData.RiskRankings.ValidateUniqueName(NameTextBox, CType(ObjectData, Data.ObjectBase), Translation.TranslateText("The risk ranking is already in use."), False) Then
                    result = False
                End If
                If Data.ObjectBaseCollection.ValidateRequiredText(NameTextBox, Translation.TranslateText("The name must be non-blank."), False) Then
                    result = False
                End If

                If result Then
                    NameTextBox.ClearError()
                End If
                e.Cancel = Not result

            ElseIf sender Is cmbInput1 Then
                ' The error goes next to the values button, not the combo, and is shown by the
                ' same provider that ValidateData uses for this field.
                If ValidateInputFieldComboBox(cmbInput1, cmbInput2, btnInputValues1, errInput1) = False Then
                    e.Cancel = True
                End If

            ElseIf sender Is cmbInput2 Then
                If ValidateInputFieldComboBox(cmbInput2, cmbInput1, btnInputValues2, errInput2) = False Then
                    e.Cancel = True
                End If

            ElseIf sender Is cmbOutput Then
                If ValidateOutputFieldComboBox() = False Then
                    e.Cancel = True
                End If

            ElseIf sender Is Me Then


            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Guid.Empty means no field is chosen. In that case the picture is left unchanged and no
    ''' lookup is made.
    ''' </summary>
    Private Sub SetInputFieldPictureBoxColor(ByVal pictureBox As PictureBox, ByVal inputfieldID As Guid)
        If inputfieldID <> Guid.Empty Then
            Dim riskRankingInputField As Data.RiskRankingInputField = CType(HazopData.RiskRankingInputFields.FindByID(inputfieldID), Data.RiskRankingInputField)
            Reporting.Service.SetPictureBoxColor(pictureBox, riskRankingInputField.Color)
        End If
    End Sub

    ''' <summary>
    ''' Unlike GetRiskRankingInputFieldFromCombobox, this returns the field even when it has no
    ''' custom column. The output-name checks compare against any selected input.
    ''' </summary>
    Private Function GetSelectedRiskRankingInputField(ByVal combobox As ComboBox) As Data.RiskRankingInputField
        If combobox.SelectedItem Is Nothing Then
            Return Nothing
        End If
        Dim inputfieldID = CType(CType(combobox.SelectedItem, ListItem).Value, Guid)
        Return CType(HazopData.RiskRankingInputFields.FindByID(inputfieldID), Data.RiskRankingInputField)
    End Function

    ''' <summary>
    ''' Goes through this control's direct children only. The name box, its label and the lock box
    ''' are never changed, so the user can still rename the ranking and toggle the lock.
    ''' </summary>
    Private Sub EnableAllControls(ByVal value As Boolean)
        For Each ctl As Control In Controls
            If Not ctl Is chkStudyLocked And Not ctl Is NameTextBox And Not ctl Is NameLabel Then
                ctl.Enabled = value
            End If
        Next
    End Sub

    ''' <summary>
    ''' A CustomFieldIndex of -1 means the field has no study-grid column, and the method returns
    ''' Nothing. Callers use that to skip label handling.
    ''' </summary>
    Private Function GetRiskRankingInputFieldFromCombobox(combobox As ComboBox) As Data.RiskRankingInputField
        If combobox.SelectedItem IsNot Nothing Then
            Dim inputfieldID = CType(CType(combobox.SelectedItem, ListItem).Value, Guid)
            Dim inputField = CType(HazopData.RiskRankingInputFields.FindByID(inputfieldID), Data.RiskRankingInputField)
            If inputField.CustomFieldIndex > -1 Then Return inputField
        End If
        Return Nothing
    End Function

    Private Function GetRiskRankingOutputFieldFromCombobox(combobox As ComboBox) As Data.RiskRankingOutputField
        If combobox.SelectedItem IsNot Nothing Then
            Dim outputFieldID = CType(CType(combobox.SelectedItem, ListItem).Value, Guid)
            Dim outputField = CType(HazopData.RiskRankingOutputFields.FindByID(outputFieldID), Data.RiskRankingOutputField)
            If outputField.CustomFieldIndex > -1 Then Return outputField
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Checks two things in order: the format rule of Reports.Database.IsValidName, then a clash
    ''' with standard study-grid column names through the delegate. The box that is checked and the
    ''' control that shows the error are separate parameters. The error is cleared only when both
    ''' checks pass.
    ''' </summary>
    Private Function ValidateCustomLabelTextBox(ByVal textBox As TextBox, ByVal control As Control, ByVal errorProvider As ErrorProvider) As Boolean
        Dim validity = True
        If Reports.Database.IsValidName(textBox.Text) = False Then
            errorProvider.SetIconPadding(control, 5)
            errorProvider.SetError(control, Translation.TranslateText("This is not a valid label."))
            validity = False
        ElseIf delegateCheckColumnName IsNot Nothing Then
            If delegateCheckColumnName.Invoke(textBox.Text) = True Then
                errorProvider.SetIconPadding(control, 5)
                errorProvider.SetError(control, Translation.TranslateText("The custom field label already exists as a standard field name."))
                validity = False
            End If
        End If
        If validity Then
            errorProvider.Clear()
        End If
        Return validity
    End Function
End Class
