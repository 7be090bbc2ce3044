Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting

Public Class ControlSetupCustomFields
    Inherits ControlBase

    ' This event is triggered when the user changes the value of the visible checkbox
    Event VisibleUpdated(ByVal sender As Object, ByVal e As VisibleUpdatedEventArgs)

    ''' <summary>
    ''' Set True by LoadCustomField when a CustomColumns field is used as a risk ranking input or
    ''' output. While True, every child control stays disabled and SaveData returns True without
    ''' writing anything. It is reset at the start of each load, so one field's state never carries
    ''' over to the next.
    ''' </summary>
    Private bDefinitionChanged As Boolean = False

    ' Private data
    Private SetupCustomFieldsBase As Data.SetupCustomFieldsBase
    ''' <summary>
    ''' LoadCustomField supplies these four delegates, so it must run before ValidateData or
    ''' SaveData. CheckColumnName is checked for Nothing before use. The other three are called in
    ''' SaveData without a check.
    ''' </summary>
    Private CheckColumnName As ObjectBaseCollection.DelegateCheckColumnName
    Private GetRowLimit As ObjectBaseCollection.DelegateGetRowLimit
    Private SetDefaultValue As ObjectBaseCollection.DelegateSetDefaultValue
    Private Checklimits As ObjectBaseCollection.DelegateChecklimits
    ''' <summary>
    ''' This tree item kind decides three things: which types SetTypeComboBox offers, whether the
    ''' risk ranking check runs, and whether the Study Records column names are reserved labels.
    ''' </summary>
    Private Database As ControlSetup.TreeNodeData.TreeItemKind
    ''' <summary>
    ''' cfEditingDatasheet holds the caller's own object and keeps the pre-edit state for the whole
    ''' of SaveData. cfOriginalDatasheet is a separate working copy that the bindings and the
    ''' dropdown grid edit. Only a successful SaveData copies it back into cfEditingDatasheet.
    ''' </summary>
    Dim cfEditingDatasheet As Calbezo.Hazop.Data.CustomField
    Dim cfOriginalDatasheet As Calbezo.Hazop.Data.CustomField = New Calbezo.Hazop.Data.CustomField
    ''' <summary>
    ''' One binding per editable property. The property names must match those of CustomField,
    ''' because dbs.Load fills the controls from the working copy by these names.
    ''' </summary>
    Dim dbs As DataBinding.DataBindings

    ''' <summary>
    ''' The constructor only wires controls and handlers. No field is shown until LoadCustomField is
    ''' called.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Bind the controls to the properties of the custom field
        dbs = New DataBinding.DataBindings
        ' Visible is bound as a boolean. Its CheckStateChanged handler drives UpdateVisibility and
        ' the VisibleUpdated event.
        dbs.Add(New DataBinding.DataBinding(New Control() {Me.VisibleCheckBox}, "Visible", DataBinding.DataBinding.ControlTypeOptions.BooleanValue, False))
        dbs.Add(New DataBinding.DataBinding(New Control() {Me.LabelTextboxErr}, "Label"))
        ' Type is bound through the ListItem values, so the combo must hold CustomFieldType items
        ' before dbs.Load runs. LoadCustomField calls SetTypeComboBox first for this reason.
        dbs.Add(New DataBinding.DataBinding(New Control() {Me.TypeComboBox}, "Type", DataBinding.DataBinding.ControlTypeOptions.ListItemValue, False, GetType(CustomFieldType)))
        ' DefaultValue starts with value type Object. TypeComboBox_SelectedIndexChanged retypes
        ' this binding whenever the chosen field type changes.
        dbs.Add(New DataBinding.DataBinding(New Control() {Me.DefaultValueComboBox}, "DefaultValue", DataBinding.DataBinding.ControlTypeOptions.ListItemValue, False, GetType(Object)))
        ' TextHeight is bound as an integer. HandlerValidating limits it to the range 20 to 500.
        dbs.Add(New DataBinding.DataBinding(New Control() {Me.TextHeightTextboxErr}, "TextHeight", DataBinding.DataBinding.ControlTypeOptions.IntegerValue, False))
        dbs.Add(New DataBinding.DataBinding(New Control() {Me.MinimumIntegerValueTextboxErr}, "MinimumIntegerValue", DataBinding.DataBinding.ControlTypeOptions.IntegerValue, False))
        dbs.Add(New DataBinding.DataBinding(New Control() {Me.MaximumIntegerValueTextboxErr}, "MaximumIntegerValue", DataBinding.DataBinding.ControlTypeOptions.IntegerValue, False))
        dbs.Add(New DataBinding.DataBinding(New Control() {Me.MinimumFloatValueTextboxErr}, "MinimumFloatValue", DataBinding.DataBinding.ControlTypeOptions.DoubleValue, False))
        dbs.Add(New DataBinding.DataBinding(New Control() {Me.MaximumFloatValueTextboxErr}, "MaximumFloatValue", DataBinding.DataBinding.ControlTypeOptions.DoubleValue, False))

        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

        AddHandler VisibleCheckBox.CheckStateChanged, AddressOf VisibleCheckBox_CheckStateChanged
        AddHandler TypeComboBox.SelectedIndexChanged, AddressOf TypeComboBox_SelectedIndexChanged
        ' Every Validating event is routed to HandlerValidating, which picks its check by
        ' comparing the sender with each control.
        AddHandler LabelTextboxErr.Validating, AddressOf HandlerValidating
        AddHandler ctlDropdownValues.Validating, AddressOf HandlerValidating
        AddHandler TextHeightTextboxErr.Validating, AddressOf HandlerValidating
        AddHandler MaximumFloatValueTextboxErr.Validating, AddressOf HandlerValidating
        AddHandler MinimumFloatValueTextboxErr.Validating, AddressOf HandlerValidating
        AddHandler MaximumIntegerValueTextboxErr.Validating, AddressOf HandlerValidating
        AddHandler MinimumIntegerValueTextboxErr.Validating, AddressOf HandlerValidating
        AddHandler DefaultValueComboBox.Validating, AddressOf HandlerValidating
        ' The control's own Validating event reaches HandlerValidating too. Me matches none of the
        ' sender branches there, so only the enabled and visible checks run for it.
        AddHandler Me.Validating, AddressOf HandlerValidating
        AddHandler ctlDropdownValues.SelectionUpdated, AddressOf ctlDropdownValues_SelectionUpdated
        AddHandler ctlDropdownValues.ShowErrorTooltip, AddressOf ctlDropdownValues_ShowErrorTooltip

        AddModifiedEventHandlers()
    End Sub

    ' This sub-routine is called when setting up custom fields for tables other than Datasheet
    Friend Sub LoadCustomField(ByVal Hazop As Data.Hazop, _
             ByVal CustomFieldOriginal As Data.CustomField, _
             ByVal SetupCustomFieldsBase As Data.SetupCustomFieldsBase, _
             ByVal Database As ControlSetup.TreeNodeData.TreeItemKind, _
             ByVal CheckColumnName As ObjectBaseCollection.DelegateCheckColumnName, _
             ByVal GetRowLimit As ObjectBaseCollection.DelegateGetRowLimit, _
             ByVal SetDefaultValue As ObjectBaseCollection.DelegateSetDefaultValue, _
             ByVal Checklimits As ObjectBaseCollection.DelegateChecklimits)
        ' The flag is cleared first because the same control instance is reloaded for different
        ' fields.
        bDefinitionChanged = False ' fix for bug 1017

        Me.CheckColumnName = CheckColumnName
        Me.GetRowLimit = GetRowLimit
        Me.SetDefaultValue = SetDefaultValue
        Me.Checklimits = Checklimits
        Me.Database = Database
        ' Only CustomColumns fields are checked against risk ranking. Fields for other tables are
        ' never locked this way.
        If Database = ControlSetup.TreeNodeData.TreeItemKind.CustomColumns Then
            ' Risk ranking refers to a field by "customfield" followed by its index. For example,
            ' Index 3 is looked up as "customfield3". Or does not short-circuit, so both lookups
            ' always run.
            If Not Hazop.RiskRankings.IsInputField("customfield" & CustomFieldOriginal.Index.ToString) Is Nothing _
            Or Not Hazop.RiskRankings.IsOutputField("customfield" & CustomFieldOriginal.Index.ToString) Is Nothing Then
                bDefinitionChanged = True
            End If
        End If

        ' The caller's object is kept by reference, and all editing happens on a copy taken with
        ' Copy. Cancelling or failing validation therefore leaves the caller's field untouched.
        cfEditingDatasheet = CustomFieldOriginal
        cfOriginalDatasheet.Copy(CustomFieldOriginal)
        Me.SetupCustomFieldsBase = SetupCustomFieldsBase
        ' The type list must exist before dbs.Load so the bound Type value can select a matching
        ' item. It also depends on Database, because CustomColumns omits two types.
        SetTypeComboBox(Database, Me.TypeComboBox)

        ' The grid is given the working copy's DropdownValues collection.
        ' PopulateDefaultValueCombo and GetDropDownValueNames read from that same collection
        ' afterwards.
        ctlDropdownValues.Load(Nothing, cfOriginalDatasheet.DropdownValues, Guid.Empty)

        ' The default value items are filled before the bindings load. A dropdown default can then
        ' match an existing list item when dbs.Load sets it.
        PopulateDefaultValueCombo()
        ' Initialise the DataBindings
        CreateCustomControls(Hazop, Nothing, dbs, Nothing, Nothing)

        ' Need to call clear on the databindings list and then initialise
        ' So that all the previous bindings are removed between calls to this method
        dbs.Clear(True)
        ' Clear(True) followed by Initialise drops any bindings left from a previous field before
        ' the new field's values are loaded.
        Initialise(cfOriginalDatasheet, dbs, Nothing)
        dbs.Load(cfOriginalDatasheet)

        ' Disable all the controls if the field is being used as a risk ranking field
        Dim i As Integer
        ' All child controls, including the visible checkbox, are disabled for a risk-ranking
        ' field and enabled otherwise. UpdateVisibility then narrows the enabled set in the
        ' non-locked case.
        For i = 0 To Me.Controls.Count - 1
            Me.Controls(i).Enabled = Not bDefinitionChanged
        Next


        ' A locked field shows the warning label and skips UpdateVisibility, so its controls stay
        ' disabled. VisibleUpdated is not raised for it.
        If bDefinitionChanged Then
            ' Show a warning message

            Me.lblRiskRanking.Text = Translation.TranslateText("This custom field is disabled as it is in use by risk ranking.")
            ' The loop above disabled every control, so the warning label has to be made visible
            ' and re-enabled here.
            Me.lblRiskRanking.Visible = True
            Me.lblRiskRanking.Enabled = True
        Else
            Me.lblRiskRanking.Visible = False

            ' UpdateVisibility re-disables everything except the checkbox, then enables only the
            ' controls that suit the loaded type and visibility.
            UpdateVisibility()

            ' Fire the visibleUpdated event to change the visibilty of the
            ' minimum table width and the scroll direction for configurable layout
            RaiseEvent VisibleUpdated(Me, New VisibleUpdatedEventArgs(Me.VisibleCheckBox.Checked))

        End If

        ' Filling the controls from the working copy is not a user edit. The modified flag is
        ' cleared last so that SaveData's IsModified check ignores the load.
        MyBase.IsModified = False
    End Sub

#Region "Database Design - Validation and Saving"

    ''' <summary>
    ''' Returns True at once for a hidden field. Otherwise it runs the base checks and, only if they
    ''' pass, adds label, dropdown and range checks. It keeps going after a failure, so several
    ''' error icons can show at the same time. The result is IsValidData, which any failed check
    ''' sets to False.
    ''' </summary>
    Public Overrides Function ValidateData() As Boolean
        Dim err As String = ""
        Dim min As Double
        Dim max As Double
        Dim LowestValue As Double
        Dim dropdownnames As Generic.List(Of String)
        Dim Lowestvalueinteger As Integer
        Dim HighestValueInteger As Integer
        Dim DefaultValueInteger As Integer
        Dim cfFind As Data.CustomField
        Dim CustomFieldType As Data.CustomFieldType

        If Not Me.VisibleCheckBox.Checked Then
            ' No data to validate
            Return True
        End If

        If MyBase.ValidateData Then
            ' The label is trimmed in the textbox itself, so the value later written to the field
            ' carries no surrounding spaces.
            Me.LabelTextboxErr.Text = Me.LabelTextboxErr.Text.Trim()
            ' This assumes the type combo has a selection. SetTypeComboBox always selects index 0,
            ' so one exists after a load.
            CustomFieldType = CType(CType(Me.TypeComboBox.SelectedItem, ListItem).Value, CustomFieldType)

            ' Check that the label is not the same as an existing label
            For Each cfFind In SetupCustomFieldsBase.GetCustomFields
                ' The field being edited is skipped by Index, so keeping its own label is not a
                ' clash. Comparison is on trimmed lower-case text, so "Pump " and "pump" count as
                ' duplicates.
                If cfFind.Index <> cfOriginalDatasheet.Index Then
                    If cfFind.Label.Trim.ToLower = Me.LabelTextboxErr.Text.Trim.ToLower Then
                        Me.LabelTextboxErr.SetError(Translation.TranslateText("The label must be unique for this data sheet."))
                        IsValidData = False
                    End If
                End If
            Next

            ' check whether the custom field already exists as a standard field name in the table
            If Not CheckColumnName Is Nothing Then
                ' CheckColumnName is optional and is only called when the caller passes one. A
                ' True result means the label collides with a standard column of the table.
                If CheckColumnName(Me.LabelTextboxErr.Text) Then
                    Me.LabelTextboxErr.SetError(Translation.TranslateText("The custom field label already exists as a standard field name."))
                    IsValidData = False
                End If
            End If

            If Database = ControlSetup.TreeNodeData.TreeItemKind.CustomColumns Then
                ' check whether the custom field is equal to the standard fields in the query
                Dim cols As New Generic.List(Of String) From {"session", _
                                                              "node", _
                                                              "deviation", _
                                                              "guide word", _
                                                              "parameter"}
                ' The reserved names are written in lower case and the label is trimmed and
                ' lowered before comparison. For example, "Node " matches "node". The entries are
                ' distinct, so SingleOrDefault returns the one match or Nothing.
                Dim match As String = cols.SingleOrDefault(Function(col As String) col = Me.LabelTextboxErr.Text.Trim.ToLower)
                If Not match Is Nothing Then
                    Me.LabelTextboxErr.SetError(Translation.TranslateText("The custom field label already exists as a column name in the Study Records standard query."))
                    IsValidData = False
                End If
            End If


            ' Check that the label is not in the reserved words list
            If Not Reports.Database.IsValidName(Me.LabelTextboxErr.Text) Then
                ' Reports.Database.IsValidName decides this. The label is blocked whenever that
                ' check fails, whatever the reason.
                Me.LabelTextboxErr.SetError(Translation.TranslateText("This is not a valid label."))
                IsValidData = False
            End If

            ' Check that the type has at least 1 dropdown value
            If CustomFieldType = CustomFieldType.DropdownList Then
                ' The names come from the working copy's dropdown collection, so they include
                ' values just added in the grid.
                dropdownnames = GetDropDownValueNames()
                If dropdownnames.Count = 0 Then
                    ' This message is not translated, unlike the other validation messages in the
                    ' file.
                    errDropdownValues.SetError(ctlDropdownValues, "Enter at least one dropdown value.")
                    IsValidData = False
                Else
                    errDropdownValues.Clear()
                End If
            End If


            ' Minimum, maximum and default are parsed here only to compare them. Format errors are
            ' reported by HandlerValidating, which ValidateChildren runs. All three parses share
            ' err and pass an empty caption, and their return values are not checked.
            If CustomFieldType = CustomFieldType.FloatNumber Then

                ' Check minimum float less than max float
                MinimumFloatValueTextboxErr.ValidateDoubleValue(Double.MinValue, _
                                                                Double.MaxValue, _
                                                                "", _
                                                                err, _
                                                                min)
                MaximumFloatValueTextboxErr.ValidateDoubleValue(Double.MinValue, _
                                                                Double.MaxValue, _
                                                                "", _
                                                                err, _
                                                                max)
                ' Value comes from the dropdown list
                ' Convert it from a string to a double 
                AppUtilities.ValidateDoubleRange(Me.DefaultValueComboBox.Text, _
                                            Double.MinValue, _
                                            Double.MaxValue, _
                                            "", _
                                            err, _
                                            LowestValue)

                ' Check maximum is less than minimum
                If min > max Then
                    ' With min 5 and max 1, this flags the maximum box. Any default value then
                    ' also fails the range test below, so both errors show.
                    Me.MaximumFloatValueTextboxErr.SetError(Translation.TranslateText("Maximum must be greater than minimum."))
                    IsValidData = False
                End If

                ' Check that the default value is within range
                If (LowestValue < min) Or (LowestValue > max) Then
                    ' Value is invalid
                    Me.errDefaultValue.SetIconPadding(Me.DefaultValueComboBox, 5) ' Bug 1233
                    Me.errDefaultValue.SetError(Me.DefaultValueComboBox, Translation.TranslateText("Default value must be between minimum and maximum."))
                    IsValidData = False
                Else
                    errDefaultValue.Clear()
                End If

            ElseIf CustomFieldType = CustomFieldType.IntegerNumber Then
                ' Check minimum integer less than max integer
                MinimumIntegerValueTextboxErr.ValidateInt32Value(Int32.MinValue, _
                                                                 Int32.MaxValue, _
                                                                 "", _
                                                                 err, _
                                                                 Lowestvalueinteger)
                ' These mirror the float checks using Int32 parsing. Lowestvalueinteger and
                ' HighestValueInteger receive the parsed minimum and maximum.
                MaximumIntegerValueTextboxErr.ValidateInt32Value(Int32.MinValue, _
                                                                Int32.MaxValue, _
                                                                "", _
                                                                err, _
                                                                HighestValueInteger)
                ' Value comes from the dropdown list
                ' Convert it from a string to an integer 
                AppUtilities.ValidateIntegerRange(Me.DefaultValueComboBox.Text, _
                                           Int32.MinValue, _
                                           Int32.MaxValue, _
                                           "", _
                                           err, _
                                           DefaultValueInteger)
                ' Check maximum is less than minimum
                If Lowestvalueinteger > HighestValueInteger Then
                    Me.MaximumIntegerValueTextboxErr.SetError(Translation.TranslateText("Maximum must be greater than minimum."))
                    IsValidData = False
                End If
                ' Check that the default value is within range
                If (DefaultValueInteger < Lowestvalueinteger) Or (DefaultValueInteger > HighestValueInteger) Then
                    ' Value is invalid
                    Me.errDefaultValue.SetIconPadding(Me.DefaultValueComboBox, 5) ' Bug 1233
                    Me.errDefaultValue.SetError(Me.DefaultValueComboBox, Translation.TranslateText("Default value must be between minimum and maximum."))
                    IsValidData = False
                Else
                    errDefaultValue.Clear()
                End If
            End If

        End If

        ' IsValidData can also have been set False by MyBase.ValidateData, whose result guards all
        ' the checks above.
        Return IsValidData

    End Function

    ' This method saves the data into the database
    Public Overrides Function SaveData() As Boolean
        ' This flag decides whether the edited copy is committed back to the caller's field. It
        ' starts True and is cleared when the user declines the reset or Checklimits rejects the
        ' change.
        Dim bCFDefinitionsChanged As Boolean
        Dim err As String
        ' Fix for bug 1017
        If bDefinitionChanged Then
            ' A locked risk-ranking field reports success so it does not block saving elsewhere.
            ' Nothing is written.
            Return True
        End If
        ' end fix

        If Not IsModified Then
            ' An unmodified field is treated as saved without running validation.
            Return True
        End If

        ' ValidateChildren raises Validating on each child control, which runs HandlerValidating's
        ' per-control checks. Any cancel there stops the save and makes the method return False.
        If ValidateChildren() Then

            ' After the base save, the code reads Visible and Type from the working copy, which
            ' now hold the edited values.
            If MyBase.SaveData(False) Then
                ' Save the data into the custom field object
                bCFDefinitionsChanged = True

                If Me.cfOriginalDatasheet.Visible Then
                    If Me.cfOriginalDatasheet.Type = CustomFieldType.DropdownList Then
                        ' For a dropdown field, the default is the selected item's Value.
                        ' PopulateDefaultValueCombo builds each item from a dropdown Value's ID,
                        ' so the default is that ID rather than its name.
                        Me.cfOriginalDatasheet.DefaultValue = CType(Me.DefaultValueComboBox.SelectedItem, ListItem).Value
                    ElseIf Me.cfOriginalDatasheet.Type = CustomFieldType.DateTime Then
                        ' Date fields take the moment of saving as their default, and Personnel
                        ' fields take Guid.Empty. Neither uses the default value combo's text.
                        Me.cfOriginalDatasheet.DefaultValue = DateTime.Now
                    ElseIf Me.cfOriginalDatasheet.Type = CustomFieldType.Personnel Then
                        Me.cfOriginalDatasheet.DefaultValue = Guid.Empty
                    Else
                        Me.cfOriginalDatasheet.DefaultValue = Me.DefaultValueComboBox.Text
                    End If
                    If Not Me.cfOriginalDatasheet.Type = CustomFieldType.DropdownList Then
                        ' Dropdown values only have meaning for the dropdown type. Any other type
                        ' discards them when it is saved.
                        Me.cfOriginalDatasheet.DropdownValues.DeleteAll(True)
                    End If
                    ' IF the custom field is visible there are these two situations that can occur in the two methods
                    ' 1. If it is not visible but now needs to be visible
                    ' 2. If the type has changed but is visible

                    If cfEditingDatasheet.Visible = False Then
                        If Me.GetRowLimit(New Translation()) > -1 Then
                            Me.SetDefaultValue(Me.cfOriginalDatasheet.Index, Me.cfOriginalDatasheet.DefaultValue)
                        End If
                    ElseIf cfEditingDatasheet.Visible = True Then
                        ' IF the custom field was visible but the data type has changed
                        If cfEditingDatasheet.Type <> Me.cfOriginalDatasheet.Type Then
                            ' have to check if there are no values or not
                            If Me.GetRowLimit(New Translation()) > -1 Then
                                ' Changing the type of a visible field that has rows needs the
                                ' user's consent. Yes overwrites that column in existing rows with
                                ' the new default. No keeps the old definition, but SaveData still
                                ' returns True.
                                If AppUtilities.ConfirmYesNoOwned(Me, Translation.TranslateText("There is existing data in this table and the custom field type has changed.") & vbCrLf & _
                                        vbCrLf & Translation.TranslateText("Select Yes to continue and reset the existing data for this custom field to the new default value.") & vbCrLf & _
                                        Translation.TranslateText("Select No to discard changes.")) = MsgBoxResult.Yes Then
                                    Me.SetDefaultValue(Me.cfOriginalDatasheet.Index, Me.cfOriginalDatasheet.DefaultValue)
                                Else
                                    bCFDefinitionsChanged = False
                                End If
                            End If
                        Else
                            ' have to check if there is a value for the custom field already
                            err = ""
                            ' The type is unchanged, so existing values are checked against the
                            ' new definition and limits by Checklimits. On failure its message is
                            ' shown and the definition is not committed.
                            If Not Me.Checklimits(Me.cfOriginalDatasheet, Me.cfEditingDatasheet.Index, err) Then
                                bCFDefinitionsChanged = False
                                AppUtilities.ShowOwnedMessage(Me, err)
                            End If
                        End If
                    End If
                Else
                    ' Clear out any dropdown list values and default
                    Me.cfOriginalDatasheet.DropdownValues.Clear()
                    Me.cfOriginalDatasheet.DefaultValue = ""
                End If

                ' Only here does the edited copy replace the caller's field. The undo step and
                ' HazopData.Modified are updated only when that happens.
                If bCFDefinitionsChanged Then
                    cfEditingDatasheet.Copy(cfOriginalDatasheet)

                    MyBase.UpdateUndo()
                    ' Update the date modified - not in the event handler, as that
                    ' doesn't fire when the node text is edited
                    HazopData.Modified = True
                    Return True
                End If


                ' A declined or rejected change also returns True. Only a failed ValidateChildren
                ' or base save makes SaveData return False.
                Return True
            End If
        End If

        Return False

    End Function

    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit custom field setup")
        End Get
    End Property

    ''' <summary>
    ''' Toggling Visible re-enables the right controls and tells listeners the new state through
    ''' VisibleUpdated.
    ''' </summary>
    Private Sub VisibleCheckBox_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            UpdateVisibility()

            ' Fire the visibleUpdated event to change the visibilty of the
            ' minimum table width and the scroll direction for configurable layout

            RaiseEvent VisibleUpdated(Me, New VisibleUpdatedEventArgs(Me.VisibleCheckBox.Checked))

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The DefaultValue binding must convert to the new type's value type. Single throws unless
    ''' exactly one binding has that property name. Personnel has no case here, so the binding keeps
    ''' its previous value type.
    ''' </summary>
    Private Sub TypeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Need to change the data type of the DefaultValue data binding
            Dim ddb As DataBinding.DataBinding
            ddb = Me.dbs.Single(Function(db As DataBinding.DataBinding) db.PropertyName = "DefaultValue")

            Dim CustomFieldType As CustomFieldType = CType(CType(Me.TypeComboBox.SelectedItem, ListItem).Value, CustomFieldType)

            Select Case CustomFieldType
                Case CustomFieldType.SingleLineText, CustomFieldType.MultiLineText
                    ddb.ValueType = GetType(String)
                Case CustomFieldType.DateTime
                    ddb.ValueType = GetType(DateTime)
                Case CustomFieldType.DropdownList
                    ddb.ValueType = GetType(Guid)
                Case CustomFieldType.FloatNumber
                    ddb.ValueType = GetType(Double)
                Case CustomFieldType.IntegerNumber
                    ddb.ValueType = GetType(Int32)

            End Select

            UpdateVisibility()

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The grid reports error positions in its own coordinates, but the tooltip is shown relative
    ''' to this control. A grid at (10, 40) and an error at (5, 5) therefore give a point of (15,
    ''' 45).
    ''' </summary>
    Private Sub ctlDropdownValues_ShowErrorTooltip(ByVal sender As Object, ByVal e As DataGridRowErrorEventArgs)
        Try
            If e.Show Then
                ' Need to offset the location of the rect from which the 
                ' tooltip is shown relative to the location of the datagridview
                Dim loc As Point = e.Location
                loc.Offset(Me.ctlDropdownValues.Left, Me.ctlDropdownValues.Top)
                Me.tipTooltip.Show(e.ErrorText, Me, loc)
            Else
                Me.tipTooltip.Hide(Me)
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' CustomColumns leaves out Single Line Text and Personnel. Index 0 is therefore Multi-Line
    ''' Text for CustomColumns and Single Line Text for any other table.
    ''' </summary>
    Private Sub SetTypeComboBox(ByVal Database As ControlSetup.TreeNodeData.TreeItemKind, ByVal cmb As System.Windows.Forms.ComboBox)
        cmb.Items.Clear()

        If Not Database = ControlSetup.TreeNodeData.TreeItemKind.CustomColumns Then
            cmb.Items.Add(New ListItem(Translation.TranslateText("Single Line Text"), Data.CustomFieldType.SingleLineText))
        End If
        cmb.Items.Add(New ListItem(Translation.TranslateText("Multi-Line Text"), Data.CustomFieldType.MultiLineText))
        cmb.Items.Add(New ListItem(Translation.TranslateText("Floating Point Number"), Data.CustomFieldType.FloatNumber))
        cmb.Items.Add(New ListItem(Translation.TranslateText("Integer Number"), Data.CustomFieldType.IntegerNumber))
        cmb.Items.Add(New ListItem(Translation.TranslateText("Date"), Data.CustomFieldType.DateTime))
        cmb.Items.Add(New ListItem(Translation.TranslateText("Dropdown List"), Data.CustomFieldType.DropdownList))

        If Not Database = ControlSetup.TreeNodeData.TreeItemKind.CustomColumns Then
            cmb.Items.Add(New ListItem(Translation.TranslateText("Personnel"), Data.CustomFieldType.Personnel))
        End If
        ' A selection always exists after this call, which the SelectedItem casts elsewhere rely
        ' on.
        cmb.SelectedIndex = 0
        Return

    End Sub

    ''' <summary>
    ''' Every child control except the visible checkbox is disabled first. Only the controls the
    ''' current type needs are then re-enabled, and only when the field is visible. Date and
    ''' Personnel fields end up with just the type and label controls enabled.
    ''' </summary>
    Private Sub UpdateVisibility()
        Dim i As Integer

        ' Update the enabled state of the controls
        For i = 0 To Me.Controls.Count - 1
            If Not Me.Controls(i) Is Me.VisibleCheckBox Then
                Me.Controls(i).Enabled = False
            End If
        Next

        If Me.VisibleCheckBox.Checked Then
            Me.TypeComboBox.Enabled = True
            Me.TypeLabel.Enabled = True
            Me.NameLabel.Enabled = True
            Me.LabelTextboxErr.Enabled = True

            Select Case CType(CType(Me.TypeComboBox.SelectedItem, ListItem).Value, CustomFieldType)
                Case Data.CustomFieldType.SingleLineText

                    ' Enable the default value controls
                    Me.DefaultValueComboBox.Enabled = True
                    Me.DefaultValueLabel.Enabled = True
                    ' Simple style makes the default value combo a plain text entry for free-typed
                    ' defaults.
                    Me.DefaultValueComboBox.DropDownStyle = Windows.Forms.ComboBoxStyle.Simple
                Case Data.CustomFieldType.MultiLineText
                    ' Enable the default value controls
                    Me.DefaultValueComboBox.Enabled = True
                    Me.DefaultValueLabel.Enabled = True
                    Me.DefaultValueComboBox.DropDownStyle = Windows.Forms.ComboBoxStyle.Simple

                    Me.TextHeightLabel.Enabled = True
                    Me.TextHeightTextboxErr.Enabled = True

                Case Data.CustomFieldType.DateTime

                Case Data.CustomFieldType.IntegerNumber
                    ' Enable and display the default value controls
                    Me.DefaultValueLabel.Enabled = True
                    With Me.DefaultValueComboBox
                        Me.DefaultValueComboBox.Enabled = True
                        Me.DefaultValueComboBox.DropDownStyle = Windows.Forms.ComboBoxStyle.Simple

                        ' Enable the minimum and maximum value controls
                        Me.MinimumIntegerValueLabel.Enabled = True
                        Me.MinimumIntegerValueTextboxErr.Enabled = True
                        Me.MaximumIntegerValueLabel.Enabled = True
                        Me.MaximumIntegerValueTextboxErr.Enabled = True

                    End With

                Case Data.CustomFieldType.DropdownList
                    Me.DefaultValueLabel.Enabled = True
                    With Me.DefaultValueComboBox
                        ' Save the selected item of the default value - so it doesn't get
                        ' reset when the list items are cleared
                        Dim DefaultValue As String = Me.DefaultValueComboBox.Text
                        ' Enable and display the default value controls
                        .Enabled = True

                        ' DropDownList style limits the default to the dropdown values. Restoring
                        ' the saved text then selects the item with that text, if one exists.
                        .DropDownStyle = Windows.Forms.ComboBoxStyle.DropDownList

                        .Sorted = True
                        PopulateDefaultValueCombo()
                        .Text = DefaultValue

                    End With
                    Me.ctlDropdownValues.Enabled = True
                    Me.DropdownLabel.Enabled = True
                    Me.btnAdd.Enabled = True

                Case Data.CustomFieldType.FloatNumber
                    ' Enable and display the default value controls
                    Me.DefaultValueLabel.Enabled = True
                    With Me.DefaultValueComboBox
                        Me.DefaultValueComboBox.Enabled = True
                        Me.DefaultValueComboBox.DropDownStyle = Windows.Forms.ComboBoxStyle.Simple

                    End With

                    ' Enable the minimum and maximum value controls
                    Me.MinimumFloatValueLabel.Enabled = True
                    ' Float and integer types have separate minimum and maximum boxes. Only the
                    ' pair for the current type is enabled.
                    Me.MinimumFloatValueTextboxErr.Enabled = True
                    Me.MaximumFloatValueLabel.Enabled = True
                    Me.MaximumFloatValueTextboxErr.Enabled = True
            End Select


        End If


    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            ' The default value list is rebuilt after adding, so the new value can be picked as
            ' the default.
            ctlDropdownValues.Add()
            ' Fix as per bug 1014. Added code below to populate the default value combobox
            ' When a new dropdown value is added
            PopulateDefaultValueCombo()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            ' After deleting, the default value list is rebuilt and focus returns to the grid. A
            ' deleted value therefore no longer appears as a default choice.
            ctlDropdownValues.Delete()
            PopulateDefaultValueCombo()
            ctlDropdownValues.Select()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub ctlDropdownValues_SelectionUpdated(ByVal sender As Object, ByVal e As SelectionEventArgs)
        ' The delete button is enabled only while at least one dropdown value is selected.
        If e.Count = 0 Then
            Me.btnDelete.Enabled = False
        Else
            Me.btnDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Disabled controls and hidden fields are never validated, so values in inactive fields cannot
    ''' cancel focus changes or ValidateChildren. Each branch sets e.Cancel on failure, which keeps
    ''' focus on that control. The float and integer default checks only parse the text; range
    ''' against minimum and maximum is checked in ValidateData.
    ''' </summary>
    Public Overrides Sub HandlerValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            Dim err As String = ""
            Dim IntValue As Int32
            Dim DoubleValue As Double
            Dim bAllNonBlank As Boolean
            Dim Dropdownnames As Generic.List(Of String)
            Dim CustomFieldType As CustomFieldType

            ' Fix for bug 1230
            If Not CType(sender, Control).Enabled Then
                Exit Sub
            End If
            ' End Fix for bug 1230

            If Not Me.VisibleCheckBox.Checked Then
                Exit Sub
            End If
            CustomFieldType = CType(CType(Me.TypeComboBox.SelectedItem, ListItem).Value, CustomFieldType)

            If sender Is Me.TextHeightTextboxErr Then
                ' Validate the text height
                If Not TextHeightTextboxErr.ValidateInt32Value(20, _
                                                               500, _
                                                               Translation.TranslateText("Text Height"), _
                                                               err, _
                                                               IntValue) Then
                    e.Cancel = True
                End If

            ElseIf sender Is Me.ctlDropdownValues Then
                ' Validate that the dropdown values are not blank
                Dropdownnames = GetDropDownValueNames()
                bAllNonBlank = True
                Dim str As String
                ' A single blank or whitespace-only dropdown name marks the whole list invalid.
                For Each str In Dropdownnames
                    If str.Trim = "" Then
                        bAllNonBlank = False
                    End If
                Next
                If Not bAllNonBlank Then
                    Me.errDropdownValues.SetError(Me.ctlDropdownValues, _
                                                  Translation.TranslateText("Dropdown values must be non-blank."))
                    e.Cancel = True
                Else
                    errDropdownValues.Clear()
                End If

            ElseIf sender Is Me.LabelTextboxErr Then
                ' Validating the label
                If Me.LabelTextboxErr.Text.Trim = "" Then
                    ' This only rejects a blank label. Uniqueness and reserved names are checked
                    ' in ValidateData.
                    Me.LabelTextboxErr.SetError(Translation.TranslateText("The label must be non-blank."))
                    e.Cancel = True
                Else
                    ' No validation error
                    Me.LabelTextboxErr.ClearError()
                End If

            ElseIf sender Is Me.MinimumFloatValueTextboxErr Then
                ' Validate for a minimum float value
                If Not MinimumFloatValueTextboxErr.ValidateDoubleValue(Double.MinValue, _
                                                                       Double.MaxValue, _
                                                                       Translation.TranslateText("Minimum floating point value"), _
                                                                       err, _
                                                                       DoubleValue) Then
                    e.Cancel = True
                End If

            ElseIf sender Is Me.MaximumFloatValueTextboxErr Then
                ' Validate the maximum float value
                If Not MaximumFloatValueTextboxErr.ValidateDoubleValue(Double.MinValue, _
                                                                       Double.MaxValue, _
                                                                       Translation.TranslateText("Maximum floating point value"), _
                                                                       err, _
                                                                       DoubleValue) Then
                    e.Cancel = True
                End If

            ElseIf sender Is Me.MinimumIntegerValueTextboxErr Then
                ' Validate the minimum integer value
                If Not MinimumIntegerValueTextboxErr.ValidateInt32Value(Int32.MinValue, _
                                                                        Int32.MaxValue, _
                                                                        Translation.TranslateText("Minimum integer value"), _
                                                                        err, _
                                                                        IntValue) Then
                    e.Cancel = True
                End If

            ElseIf sender Is Me.MaximumIntegerValueTextboxErr Then
                ' Validate the maximum integer value
                If Not MaximumIntegerValueTextboxErr.ValidateInt32Value(Int32.MinValue, _
                                                                        Int32.MaxValue, _
                                                                        Translation.TranslateText("Maximum integer value"), _
                                                                        err, _
                                                                        IntValue) Then
                    e.Cancel = True
                End If

            ElseIf sender Is Me.DefaultValueComboBox Then
                ' Validate the default value combo box
                If CustomFieldType = CustomFieldType.DropdownList Then
                    ' Value must be in the list
                    If GetDropDownValueNames.Count > 0 And GetDropDownValueNames.IndexOf(Me.DefaultValueComboBox.Text) = -1 Then
                        Me.errDefaultValue.SetIconPadding(Me.DefaultValueComboBox, 5) ' Bug 1233
                        Me.errDefaultValue.SetError(Me.DefaultValueComboBox, Translation.TranslateText("Select a default value from the list."))
                        e.Cancel = True
                    Else
                        errDefaultValue.Clear()
                    End If
                ElseIf CustomFieldType = CustomFieldType.FloatNumber Then
                    ' Value is a string coming from the dropdown list, thus must be converted from string to double
                    If Not AppUtilities.ValidateDoubleRange(Me.DefaultValueComboBox.Text, _
                                                       Double.MinValue, _
                                                       Double.MaxValue, _
                                                       Translation.TranslateText("Default value"), _
                                                       err, _
                                                       DoubleValue) Then
                        Me.errDefaultValue.SetIconPadding(Me.DefaultValueComboBox, 5) ' Bug 1233
                        Me.errDefaultValue.SetError(Me.DefaultValueComboBox, err)
                        e.Cancel = True
                    Else
                        errDefaultValue.Clear()
                    End If

                ElseIf CustomFieldType = CustomFieldType.IntegerNumber Then
                    ' Value is a string coming from the dropdown list, thus must be converted from string to an integer
                    If Not AppUtilities.ValidateIntegerRange(Me.DefaultValueComboBox.Text, _
                                                      Int32.MinValue, _
                                                      Int32.MaxValue, _
                                                      Translation.TranslateText("Default value"), _
                                                      err, _
                                                      IntValue) Then
                        Me.errDefaultValue.SetIconPadding(Me.DefaultValueComboBox, 5) ' Bug 1233
                        Me.errDefaultValue.SetError(Me.DefaultValueComboBox, err)
                        e.Cancel = True
                    Else
                        errDefaultValue.Clear()
                    End If
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Any data error from the dropdown grid refreshes the default value list.
    ''' </summary>
    Private Sub ctlDropdownValues_ValueDataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            PopulateDefaultValueCombo()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The items are rebuilt from the working copy's dropdown values, each showing its Name with
    ''' its ID as the value. The previous text is restored afterwards, so the chosen default
    ''' survives a rebuild when its name still exists.
    ''' </summary>
    Private Sub PopulateDefaultValueCombo()

        ' Repopulate the default value at the same time
        Dim ValueSelected As String = Me.DefaultValueComboBox.Text

        Me.DefaultValueComboBox.Items.Clear()
        For Each Value As Calbezo.Hazop.Data.Value In Me.cfOriginalDatasheet.DropdownValues
            Me.DefaultValueComboBox.Items.Add(New Calbezo.Reporting.ListItem(Value.Name, Value.ID))
        Next
        Me.DefaultValueComboBox.Text = ValueSelected

    End Sub

    ''' <summary>
    ''' Returns the names in collection order, including blanks and duplicates. An empty collection
    ''' gives an empty list, never Nothing.
    ''' </summary>
    Private Function GetDropDownValueNames() As Generic.List(Of String)
        Dim Dropdownnames As New Generic.List(Of String)

        For Each Value As Calbezo.Hazop.Data.Value In Me.cfOriginalDatasheet.DropdownValues
            Dropdownnames.Add(Value.Name)
        Next
        Return Dropdownnames
    End Function

    ''' <summary>
    ''' An edited cell may have renamed a value, so the default value list is rebuilt to show the
    ''' new name.
    ''' </summary>
    Private Sub ctlDropdownValues_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ctlDropdownValues.CellEndEdit
        PopulateDefaultValueCombo()
    End Sub

End Class
