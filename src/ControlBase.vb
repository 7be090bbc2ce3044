' Provides a base user control for editing one Hazop data object. It keeps the current Hazop and
' object, tracks whether the user changed anything, and drives validation, saving and undo through
' overridable hooks. A derived control first calls CreateCustomControls to build editors for the
' configured custom fields below a reference control. It then calls Initialise to bind those
' editors into the form's DataBindings, and AddModifiedEventHandlers to hook the change events
' that set IsModified. SaveData runs ValidateData, saves the bindings, adds an undo step and flags
' the Hazop as modified, while PasteClick coordinates cut-and-paste, plain paste, undo steps and
' clearing the clipboard after a cut.
Imports Calbezo.Hazop.Data

Public Class ControlBase
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Raised only through OnMessage, with this control as the sender.
    ''' </summary>
    Public Event Message(sender As Object, e As MessageEventArgs)
    ''' <summary>
    ''' Set by the change handlers through IsModified and reset by Initialise and
    ''' AddModifiedEventHandlers. SaveData combines it with the bindings' own modified state to
    ''' decide whether anything needs saving.
    ''' </summary>
    Private m_bIsModified As Boolean = False
    Private m_bInitialised As Boolean = False
    ''' <summary>
    ''' Guard that lets CreateCustomControls add the custom editors only once per instance, even if
    ''' it is called again for another object.
    ''' </summary>
    Private m_bAddedCustomControls As Boolean = False
    ''' <summary>
    ''' Pairs each created custom editor with its CustomField. Filled by CreateCustomControls, read
    ''' by Initialise to create bindings and by ValidateData for the numeric range checks.
    ''' </summary>
    Private m_lstCustomControls As New List(Of ControlFieldBinding)
    Private m_SetupCustomFields As SetupCustomFields
    ''' <summary>
    ''' The form-owned DataBindings assigned in Initialise. SaveData dereferences it, so Initialise
    ''' must run before any save.
    ''' </summary>
    Private m_DataBindings As Calbezo.Hazop.DataBinding.DataBindings
    ''' <summary>
    ''' Text typed into auto-complete boxes is pushed to its sources only after SaveData() succeeds.
    ''' </summary>
    Private m_AutoCompleteBindings As New AutoCompleteEntryList

    ''' <summary>
    ''' Untyped on purpose of use: SaveData reads its Label late-bound, so whatever object is stored
    ''' must expose a Label member at run time.
    ''' </summary>
    Public ObjectData As Object
    Public HazopData As Data.Hazop
    ''' <summary>
    ''' Result of the last ValidateData. It starts True, so a control that was never validated
    ''' counts as valid, and SaveData(undo) writes bindings only while it is True.
    ''' </summary>
    Private m_bIsValid As Boolean = True

    Friend Property AddMode As Boolean = False

    Friend Property WizardMode As Boolean = False

    Friend ReadOnly Property AutoCompleteBindings() As AutoCompleteEntryList
        Get
            Return m_AutoCompleteBindings
        End Get
    End Property

    ''' <summary>
    ''' The base ValidateData resets this field to True on every call, so a value set here is
    ''' replaced unless an override skips the base validation.
    ''' </summary>
    Public Property IsValidData As Boolean
        Get
            Return m_bIsValid
        End Get
        Set(ByVal value As Boolean)
            m_bIsValid = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to no paste support; a derived control returns True to allow PasteClick.
    ''' </summary>
    Public Overridable ReadOnly Property PasteEnabled As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable Property NodeName As String

    ''' <summary>
    ''' Overridable, and all change handlers go through this property rather than the field, so an
    ''' override sees every change notification.
    ''' </summary>
    Public Overridable Property IsModified As Boolean
        Get

            Return m_bIsModified
        End Get
        Set(ByVal bValue As Boolean)

            m_bIsModified = bValue

        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Only records the references. SaveData later reads ObjectData.Label and HazopData, and the
    ''' clipboard and undo members use HazopData, so both must be set before those run.
    ''' </summary>
    Public Overridable Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As ObjectBase)

        Me.HazopData = HazopData
        Me.ObjectData = ObjectData

    End Sub

    ''' <summary>
    ''' Replaces only the Hazop; ObjectData keeps whatever was stored before.
    ''' </summary>
    Public Overridable Sub LoadData(ByVal HazopData As Data.Hazop)

        Me.HazopData = HazopData

    End Sub

    Public Overridable Sub HandlerValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    '**********************************************************************************************
    '* The SaveData function calls SaveData(True) providing the derived control with the ability
    '* to save the data, update undo and set data modified. On success the typed auto complete
    '* text is added to its sources.
    '**********************************************************************************************
    Public Overridable Function SaveData() As Boolean

        ' Calls the overridable SaveData(True), so an override of either overload takes effect.
        ' Auto-complete sources are updated only when the save succeeds, so text from a rejected
        ' save is not added to the lists.
        If SaveData(True) Then
            m_AutoCompleteBindings.AddTypedTextToSources()
            Return True

        Else
            Return False

        End If

    End Function

    '**********************************************************************************************
    '* The SaveData function calls ValidateData(), provided this passes then all data bindings
    '* are saved for this top control, this will include all data bindings for sub controls.
    '**********************************************************************************************
    Public Overridable Function SaveData(ByVal undo As Boolean) As Boolean

        ' Parameter:    undo = If true then the derived method should update undo (can use the function UpdateUndo() to achieve this)
        '                      = If false updata of undo is not required, either because it has already been requested or because the
        '                        save in being done as part of a multi state process - where only the initial call of the process requires
        '                        undo state modification.

        Dim bIsModified As Boolean

        ' Captured before Save so the pre-save modified state of the bindings is still known at
        ' the end, whatever Save does to that flag.
        bIsModified = m_DataBindings.IsModified

        ' If ValidateData() fails then the derived class should have reported the error to the user, it can then "not save data" - that's why it returns on this point and does not try to save"
        If ValidateData() = False Then

            ' Leaves undo, the node name and the Hazop modified flag untouched.
            Return False

        ElseIf m_bIsValid Then

            ' No changes made = nothing to save
            If Not m_DataBindings.IsModified And Not m_bIsModified Then

                ' With no edits, the method returns without adding an undo step or marking the
                ' Hazop modified. Opening and leaving a node unchanged therefore does not dirty
                ' the project.
                Return True

            End If

            m_DataBindings.Save()

        End If

        ' This point is also reached when a passing ValidateData is followed by m_bIsValid being
        ' False, in which case no bindings were saved but the undo step, label refresh and
        ' modified flag still happen.
        If undo Then

            UpdateUndo()

        End If

        ' Refreshes the node's display name from the object's (possibly edited) Label, read
        ' late-bound.
        NodeName = ObjectData.Label
        HazopData.Modified = True

        ' Only ever raises the flag, never clears it. For example, bindings modified True before
        ' the save make m_bIsModified True even if no change event fired.
        If bIsModified Then m_bIsModified = True
        Return True

    End Function

    '**********************************************************************************************
    '* The ValidateData function defines if object has good data (returns true) or if it has bad
    '* data (false). The derived form MUST report the error status to the user as they are
    '* not doing that from here, and the form that calls this function will *NOT* inform them
    '* due to needing to continue without interaction until it is known if ALL derived forms
    '* can be successfully saved.
    '**********************************************************************************************
    Public Overridable Function ValidateData() As Boolean

        Dim CustomField As CustomField
        Dim ErrText As String
        Dim DTctl As TextboxErr
        Dim Value As Double
        Dim ITctl As TextboxErr
        Dim IntValue As Int32

        ' Reset so each call reflects the current values. The loop does not stop at the first
        ' failure, so every numeric field is checked on every call.
        m_bIsValid = True

        For Each CustomControl As ControlFieldBinding In m_lstCustomControls
            CustomField = CustomControl.BoundCustomField

            ErrText = ""

            ' Only FloatNumber and IntegerNumber fields are range-checked; text, date, dropdown,
            ' risk ranking and personnel fields always pass. The error text and parsed values are
            ' discarded here.
            Select Case CustomField.Type
                Case CustomFieldType.FloatNumber
                    ' The cast holds because CreateCustomControls creates a TextboxErr for both
                    ' numeric types.
                    DTctl = CType(CustomControl.BoundControl, TextboxErr)
                    If Not DTctl.ValidateDoubleValue(CustomField.MinimumFloatValue, CustomField.MaximumFloatValue, CustomField.Label, ErrText, Value) Then
                        m_bIsValid = False
                    End If

                Case CustomFieldType.IntegerNumber
                    ITctl = CType(CustomControl.BoundControl, TextboxErr)
                    If Not ITctl.ValidateInt32Value(CustomField.MinimumIntegerValue, CustomField.MaximumIntegerValue, CustomField.Label, ErrText, IntValue) Then
                        m_bIsValid = False
                    End If

                Case Else
                    ' ignore
            End Select
        Next

        Return m_bIsValid

    End Function

    ''' <summary>
    ''' Adds one undo step labelled with UndoLabel. The base label is empty, so derived controls
    ''' supply a meaningful one.
    ''' </summary>
    Public Overridable Sub UpdateUndo()

        HazopData._undo.AddStep(UndoLabel)

    End Sub

    Public Overridable ReadOnly Property UndoLabel() As String

        Get
            Return ""
        End Get

    End Property

    '**********************************************************************************************
    '* Initialise - method called by the derived form - do not override me.
    '**********************************************************************************************
    Public Sub Initialise(ByVal ObjectData As Object, ByVal DataBindings As Calbezo.Hazop.DataBinding.DataBindings, ByVal SetupCustomFields As Data.SetupCustomFields)
        ' Binds the editors created by CreateCustomControls to the form's DataBindings.
        ' CreateCustomControls must therefore run first, or the list is empty and nothing is
        ' bound.
        Dim ObjectBaseCustom As ObjectBaseCustom
        Dim ControlPersonSelect As ControlPersonSelect

        Me.ObjectData = ObjectData
        ' Cleared so a modified state left over from a previously shown object is not carried into
        ' this one.
        m_bIsModified = False

        m_DataBindings = DataBindings     ' This is the real data binding object owned by the form calling this function.
        m_SetupCustomFields = SetupCustomFields

        If m_SetupCustomFields IsNot Nothing Then

            ' Whenever custom field setup is given, ObjectData must be an ObjectBaseCustom; its
            ' values are read directly only for Personnel fields.
            ObjectBaseCustom = CType(ObjectData, ObjectBaseCustom)

            ' The custom controls were created in CreateCustomControls, but not bound
            ' Now bind them
            For Each CustomControl As ControlFieldBinding In m_lstCustomControls

                ' Each binding targets the property named "CustomField" plus the field index, so
                ' index 3 binds to "CustomField3". The ControlTypeOptions value chooses the
                ' conversion, and DropdownList and both risk ranking types share ListOfIDValue
                ' because they store IDs.
                Select Case CustomControl.BoundCustomField.Type
                    Case CustomFieldType.SingleLineText, CustomFieldType.MultiLineText
                        DataBindings.Add(New DataBinding.DataBinding(New System.Windows.Forms.Control() {CustomControl.BoundControl}, "CustomField" & CustomControl.BoundCustomField.Index.ToString, DataBinding.DataBinding.ControlTypeOptions.TextValue, True))

                    Case CustomFieldType.DateTime
                        DataBindings.Add(New DataBinding.DataBinding(New System.Windows.Forms.Control() {CustomControl.BoundControl}, "CustomField" & CustomControl.BoundCustomField.Index.ToString, DataBinding.DataBinding.ControlTypeOptions.DateValue, True))

                    Case CustomFieldType.DropdownList
                        DataBindings.Add(New DataBinding.DataBinding(New System.Windows.Forms.Control() {CustomControl.BoundControl}, "CustomField" & CustomControl.BoundCustomField.Index.ToString, DataBinding.DataBinding.ControlTypeOptions.ListOfIDValue, True))

                    Case CustomFieldType.FloatNumber
                        DataBindings.Add(New DataBinding.DataBinding(New System.Windows.Forms.Control() {CustomControl.BoundControl}, "CustomField" & CustomControl.BoundCustomField.Index.ToString, DataBinding.DataBinding.ControlTypeOptions.DoubleValue, True))

                    Case CustomFieldType.IntegerNumber
                        DataBindings.Add(New DataBinding.DataBinding(New System.Windows.Forms.Control() {CustomControl.BoundControl}, "CustomField" & CustomControl.BoundCustomField.Index.ToString, DataBinding.DataBinding.ControlTypeOptions.IntegerValue, True))

                    Case CustomFieldType.RiskRankingInput
                        DataBindings.Add(New DataBinding.DataBinding(New System.Windows.Forms.Control() {CustomControl.BoundControl}, "CustomField" & CustomControl.BoundCustomField.Index.ToString, DataBinding.DataBinding.ControlTypeOptions.ListOfIDValue, True))

                    Case CustomFieldType.RiskRankingOutput
                        DataBindings.Add(New DataBinding.DataBinding(New System.Windows.Forms.Control() {CustomControl.BoundControl}, "CustomField" & CustomControl.BoundCustomField.Index.ToString, DataBinding.DataBinding.ControlTypeOptions.ListOfIDValue, True))

                    Case CustomFieldType.Personnel
                        ' The person selector is given its PersonID directly from the object
                        ' before the binding is added. The stored custom value must therefore
                        ' unbox as a Guid.
                        ControlPersonSelect = CType(CustomControl.BoundControl, Hazop.ControlPersonSelect)
                        ControlPersonSelect.PersonID = CType(ObjectBaseCustom.CustomField(CustomControl.BoundCustomField.Index), Guid)
                        DataBindings.Add(New DataBinding.DataBinding(New System.Windows.Forms.Control() {CustomControl.BoundControl}, "CustomField" & CustomControl.BoundCustomField.Index.ToString, DataBinding.DataBinding.ControlTypeOptions.PersonnelIDValue, True))

                End Select
            Next

        End If

    End Sub

    '**********************************************************************************************
    '* AddModifiedEventhandlers/AddChildModifiedEventHandlers
    '*
    '* Used to add the functionality that ensures the control is marked 'changed' when the
    '* data within is modified. Thus the validator knowing if it needs to look for other changes.
    '**********************************************************************************************
    Protected Sub AddModifiedEventHandlers()

        Dim Control As Control

        ' Cleared before hooking so only changes made after this call mark the control as
        ' modified.
        m_bIsModified = False

        For Each Control In Me.Controls

            AddChildModifiedEventHandlers(Control)

        Next

    End Sub

    Protected Sub AddChildModifiedEventHandlers(ByVal Control As System.Windows.Forms.Control)
        Dim ChildControl As Control
        Try
            ' Each supported control type is hooked to the event that signals a user change.
            ' ListView and any type not listed get no handler, so changes in them do not set
            ' IsModified.
            If TypeOf Control Is TextBox Then
                Dim TextBox As TextBox = CType(Control, TextBox)
                AddHandler TextBox.TextChanged, AddressOf ControlIsModified

            ElseIf TypeOf Control Is CheckBox Then
                Dim CheckBox As CheckBox = CType(Control, CheckBox)
                AddHandler CheckBox.CheckedChanged, AddressOf ControlIsModified

            ElseIf TypeOf Control Is ComboBox Then
                Dim ComboBox As ComboBox = CType(Control, ComboBox)
                AddHandler ComboBox.SelectedIndexChanged, AddressOf ControlIsModified
                ' Both events are hooked: SelectedIndexChanged covers choosing from the list and
                ' TextChanged covers typing into an editable combo.
                AddHandler ComboBox.TextChanged, AddressOf ControlIsModified

            ElseIf TypeOf Control Is ListView Then

            ElseIf TypeOf Control Is System.Windows.Forms.DateTimePicker Then
                Dim DateTimePicker As System.Windows.Forms.DateTimePicker = CType(Control, System.Windows.Forms.DateTimePicker)
                AddHandler DateTimePicker.ValueChanged, AddressOf ControlIsModified

            ElseIf TypeOf Control Is RadioButton Then
                Dim radioButton As RadioButton = CType(Control, RadioButton)
                AddHandler radioButton.CheckedChanged, AddressOf ControlIsModified

            ElseIf TypeOf Control Is DataGridView Then
                Dim dataGridView As DataGridView = CType(Control, DataGridView)
                ' Grids mark the control modified on a user row add, a user row delete, or the end
                ' of a cell edit.
                AddHandler dataGridView.UserDeletedRow, AddressOf dataGridView_UserDeletedRow
                AddHandler dataGridView.UserAddedRow, AddressOf dataGridView_UserAddedRow
                AddHandler dataGridView.CellEndEdit, AddressOf dataGridView_CellEndEdit

            ElseIf TypeOf Control Is PictureBox Then
                Dim pictureBox As System.Windows.Forms.PictureBox = CType(Control, System.Windows.Forms.PictureBox)
                ' Picture boxes count as changed when their back colour changes.
                AddHandler pictureBox.BackColorChanged, AddressOf ControlIsModified

            End If

            ' Recurses into every control's children, hooked or not, so editors nested in panels
            ' or group boxes are covered.
            For Each ChildControl In Control.Controls
                AddChildModifiedEventHandlers(ChildControl)
            Next

        Catch ex As Exception
            ' Each recursive call has its own handler, so a failure in one subtree is shown to the
            ' user and the remaining siblings are still processed.
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub ControlIsModified(ByVal sender As Object, ByVal e As System.EventArgs)

        IsModified = True

    End Sub

    Private Sub dataGridView_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs)

        IsModified = True

    End Sub

    Private Sub dataGridView_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs)

        IsModified = True

    End Sub

    Private Sub dataGridView_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        IsModified = True

    End Sub

    ''' <summary>
    ''' Builds one editor and one label for each visible custom field, stacked below
    ''' ReferenceControl and aligned with ReferenceControl and ReferenceLabel. Each editor is
    ''' recorded for later binding and validation.
    ''' </summary>
    Protected Sub CreateCustomControls(ByVal hazopData As Data.Hazop, ByVal Data As Data.SetupCustomFields, ByVal DataBindings As Calbezo.Hazop.DataBinding.DataBindings, ByVal ReferenceControl As Control, ByVal ReferenceLabel As Label)
        Dim Top As Integer
        Dim Control As Control
        Dim CustomControl As ControlPersonSelect
        Dim ComboBox As ComboBox
        Dim Label As Label

        Me.HazopData = hazopData

        If Not m_bAddedCustomControls And Not Data Is Nothing Then

            m_bAddedCustomControls = True
            ' The first custom editor sits 6 pixels below the reference control. For example, a
            ' reference bottom of 100 gives a top of 106.
            Top = ReferenceControl.Bottom + 6

            For Each CustomField As CustomField In Data.GetCustomFields

                With CustomField
                    ' Invisible fields get no control, label or list entry, so ValidateData and
                    ' Initialise ignore them.
                    If .Visible Then
                        ' Reset so the control from the previous field is never reused.
                        Control = Nothing

                        Select Case .Type
                            Case CustomFieldType.SingleLineText, CustomFieldType.MultiLineText
                                Dim textbox As TextBox = New TextBox
                                Control = textbox
                                If CustomField.Type = CustomFieldType.MultiLineText Then
                                    textbox.Multiline = True
                                    textbox.Height = CustomField.TextHeight
                                    ' A MaxLength of 0 removes the usual character limit for
                                    ' multi-line text, while single-line text is capped at 254
                                    ' characters.
                                    textbox.MaxLength = 0
                                Else
                                    textbox.Multiline = False
                                    textbox.MaxLength = 254
                                End If

                            Case CustomFieldType.DateTime
                                Dim dateTimePicker As System.Windows.Forms.DateTimePicker = New System.Windows.Forms.DateTimePicker
                                ' The date format follows the user's settings; the value starts at
                                ' the current date and time.
                                dateTimePicker.Format = AppUserSettings.InstanceSettings.DateFormatAsDatePickerFormat

                                dateTimePicker.Value = Date.Now

                                Control = dateTimePicker

                            Case CustomFieldType.DropdownList
                                ComboBox = New ComboBox
                                Control = ComboBox

                                ComboBox.DropDownStyle = ComboBoxStyle.DropDownList
                                For Each Item As Calbezo.Hazop.Data.Value In .DropdownValues
                                    ' Items hold the value IDs, not names, matching the
                                    ' ListOfIDValue binding. The names are painted by
                                    ' ComboBoxX_DrawItem.
                                    ComboBox.Items.Add(Item.ID)
                                Next

                                ' With OwnerDrawFixed the DrawItem handler must paint every item.
                                ' It finds the field's values through the Tag set below.
                                ComboBox.DrawMode = DrawMode.OwnerDrawFixed
                                AddHandler ComboBox.DrawItem, AddressOf ComboBoxX_DrawItem

                            Case CustomFieldType.FloatNumber, CustomFieldType.IntegerNumber
                                Dim TextboxErr As New TextboxErr
                                Control = TextboxErr
                                ' Numeric boxes are checked when focus leaves them;
                                ' CausesValidation is set True below so the Validating event
                                ' fires.
                                AddHandler TextboxErr.Validating, AddressOf ValidateTextboxErrValue

                            Case CustomFieldType.Personnel
                                CustomControl = New ControlPersonSelect
                                CustomControl.HazopData = hazopData
                                Control = CustomControl

                        End Select

                        ' The name is "customField" plus the index, and
                        ' GetTextBoxesWithCustomFields finds text boxes by exactly this name.
                        Control.Name = "customField" & .Index.ToString
                        Control.CausesValidation = True

                        Control.Left = ReferenceControl.Left
                        Control.Top = Top
                        Control.Width = ReferenceControl.Width

                        Control.Visible = True
                        ' ComboBoxX_DrawItem and ValidateTextboxErrValue read the CustomField back
                        ' from Tag.
                        Control.Tag = CustomField

                        ' Height is read after the type-specific setup, so a multi-line box of
                        ' TextHeight pushes the next editor lower. A 20-pixel box at 106 puts the
                        ' next one at 131.
                        Top = Top + (Control.Height + 5)

                        Me.Controls.Add(Control)

                        ' Make its label
                        Label = New Label
                        Me.Controls.Add(Label)
                        Label.TextAlign = ContentAlignment.BottomLeft
                        ' Keeps the same vertical offset that ReferenceLabel has from
                        ' ReferenceControl. With the reference label at 103, the reference control
                        ' at 100 and this editor at 131, the label goes to 134.
                        Label.Top = Control.Top + (ReferenceLabel.Top - ReferenceControl.Top)
                        Label.Text = .Label & ":"
                        Label.AutoSize = True
                        ' AutoSize has already sized the label to its text, so subtracting its
                        ' width right-aligns it with the reference label's right edge.
                        Label.Left = ReferenceLabel.Right - Label.Width

                        ' Add to list managed by this control
                        m_lstCustomControls.Add(New ControlFieldBinding(Control, CustomField))

                    End If
                End With

            Next

        End If

    End Sub

    ''' <summary>
    ''' Paints a dropdown custom field item by showing the name that belongs to the stored ID.
    ''' </summary>
    Private Sub ComboBoxX_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim ComboBox As ComboBox
        Dim Item As Data.CustomField

        Try
            ComboBox = CType(sender, ComboBox)
            Item = CType(ComboBox.Tag, Data.CustomField)

            e.DrawBackground()

            If e.State = DrawItemState.Selected Then
            End If

            ' Index is -1 when there is no item to draw, for example an empty selection, so only
            ' the background is painted.
            If e.Index > -1 Then
                ' The item is a Guid ID, looked up in the field's DropdownValues to get its Name.
                ' The name is drawn in black inside the item bounds using the combo's font.
                e.Graphics.DrawString(Item.DropdownValues.FindByID(CType(ComboBox.Items.Item(e.Index), Guid)).Name, ComboBox.Font, System.Drawing.Brushes.Black, CType(e.Bounds, RectangleF))
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the focus in the numeric box until its value falls within the field's
    ''' minimum and maximum.
    ''' </summary>
    Private Sub ValidateTextboxErrValue(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim Control As Control
        Dim CustomField As CustomField
        Dim ErrText As String
        Dim DTctl As TextboxErr
        Dim Value As Double
        Dim ITctl As TextboxErr
        Dim IntValue As Int32

        Try
            ErrText = ""

            Control = CType(sender, Control)
            CustomField = CType(Control.Tag, Data.CustomField)

            ' Controls without a CustomField in Tag are left unchecked.
            If CustomField IsNot Nothing Then

                Select Case CustomField.Type
                    Case CustomFieldType.FloatNumber
                        DTctl = CType(sender, TextboxErr)
                        If DTctl.ValidateDoubleValue(CustomField.MinimumFloatValue, CustomField.MaximumFloatValue, CustomField.Label, ErrText, Value) = False Then
                            e.Cancel = True
                        End If

                    Case CustomFieldType.IntegerNumber
                        ITctl = CType(sender, TextboxErr)
                        If ITctl.ValidateInt32Value(CustomField.MinimumIntegerValue, CustomField.MaximumIntegerValue, CustomField.Label, ErrText, IntValue) = False Then
                            e.Cancel = True
                        End If

                    Case Else
                        ' ignore
                End Select
            End If


        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try


    End Sub

    ''' <summary>
    ''' By default all eight menu flags are off; derived controls override to enable their commands.
    ''' </summary>
    Public Overridable ReadOnly Property UpdateMenuState() As MenuState
        Get
            Return New MenuState(False, False, False, False, False, False, False, False)

        End Get
    End Property

    Public Overridable ReadOnly Property UpdateAddMenuState() As AddMenuState
        Get
            Return New AddMenuState(False, False)    '  Must be overriden

        End Get
    End Property

    ''' <summary>
    ''' Builds a clipboard object for the project, passing PrepareDataForClipboard as a callback so
    ''' a derived control can fill in its data. The result is stored on the main form's clipboard.
    ''' The wait cursor is restored in Finally, and exceptions propagate to the caller.
    ''' </summary>
    Public Overridable Sub CopyClick(ByVal CopyMode As Clipboard.CopyMode)
        ' Can be overridden
        Dim Clipboard As Clipboard

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Clipboard = Clipboard.CopyToClipboard(CopyMode, HazopData.ProjectID, AddressOf PrepareDataForClipboard)

            HazopData._formMain.Clipboard.Copy(Clipboard)

        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Not overridable, so every control pastes through the same cut, paste and undo sequence;
    ''' derived controls take part through CutAndPaste, RemoveCutNodes, ExtractDataFromClipboard and
    ''' UpdateCutState.
    ''' </summary>
    Public Sub PasteClick()
        ' Sub cannot be overridden
        Dim Modified As Object
        Dim Clipboard As Clipboard

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Modified = False

            With HazopData._formMain


                ' Reads the clipboard without an extraction callback, only to learn its mode and
                ' project before deciding how to paste.
                Clipboard = Clipboard.CopyFromClipboard(Nothing)

                ' Takes the cut path only when the main form's clipboard is in Cut mode and the
                ' project IDs match. A cut from another project falls through to a plain paste.
                If .Clipboard.Mode = Calbezo.Hazop.Clipboard.CopyMode.Cut _
                And Clipboard.ProjectID = .Clipboard.ProjectID Then
                    ' The requirement to paste comes from a cut
                    If CutAndPaste(.Clipboard) Then
                        ' True - Cut and Paste done
                        Modified = True

                        ' Only modify undo if update occurs
                        HazopData._undo.AddStep(Clipboard.UndoCutAndPasteLabel)

                    Else
                        ' False - Not cut & past, cut & delete required
                        .Clipboard.CutFromProject(HazopData)
                        ' When CutAndPaste declines, the cut items are removed from the project
                        ' and their nodes. Because Modified stays False, the data is then pasted
                        ' below, so the cut becomes a delete plus a paste with two undo steps.
                        RemoveCutNodes(.Clipboard)

                        ' The real implentation of the copy paste when a cut
                        ' comes in off the clipboard is via cut and paste where possible
                        ' and cut and delete with paste when not possible.
                        HazopData._undo.AddStep(Clipboard.UndoCutLabel)

                    End If

                End If

                ' A plain paste, also used after the cut-and-delete fallback, fills the control
                ' through the ExtractDataFromClipboard callback.
                If Not Modified Then

                    Clipboard.CopyFromClipboard(AddressOf ExtractDataFromClipboard)

                    HazopData._undo.AddStep(Clipboard.UndoPasteLabel)

                End If

                ' Uses the mode of the clipboard read at the start of the paste.
                If Clipboard.Mode = Clipboard.CopyMode.Cut Then

                    ' Now cut has been activated, need to clear the clipboard after it's first paste
                    .Clipboard.Clear()
                    ' The application's own clipboard record and the system clipboard are both
                    ' cleared, so a cut can be pasted only once.
                    My.Computer.Clipboard.Clear()
                    UpdateCutState()

                End If

            End With


        Catch ex As ApplicationException
            ' An ApplicationException is shown as a message owned by this control; other exception
            ' types propagate after the cursor is restored.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            AppUtilities.ShowOwnedMessage(Me, ex.Message)

        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Callback for CopyClick where derived controls put their data into the clipboard object.
    ''' </summary>
    Public Overridable Sub PrepareDataForClipboard(ByVal CopyMode As Calbezo.Hazop.Clipboard.CopyMode, ByVal Clipboard As Calbezo.Hazop.Clipboard)
        ' Can be overridden

    End Sub

    ''' <summary>
    ''' Callback for PasteClick where derived controls read pasted data back out.
    ''' </summary>
    Public Overridable Sub ExtractDataFromClipboard(ByVal Clipboard As Calbezo.Hazop.Clipboard)
        ' Can be overridden

    End Sub

    Public Overridable Sub RecordUpDownClick(ByVal Up As Boolean)
        ' Can be overridden

    End Sub

    ''' <summary>
    ''' Returning False by default makes PasteClick use the cut, delete and paste route instead.
    ''' </summary>
    Public Overridable Function CutAndPaste(ByVal clipboard As Clipboard) As Boolean

        ' Can be overriden

        Return False

    End Function

    ''' <summary>
    ''' Clears a pending cut because, after a delete, the cut data can no longer be pasted.
    ''' </summary>
    Public Overridable Sub DeleteClick()
        ' Called by the formMain DeleteClick - Must allow for this
        ' Can be overridden

        ' If last command was cut, nolonger can be pasted, so must clear it.
        If HazopData._formMain.Clipboard.Mode = Clipboard.CopyMode.Cut Then
            My.Computer.Clipboard.Clear()
            HazopData._formMain.Clipboard.Clear()
            UpdateCutState()

        End If

    End Sub

    Public Overridable Sub Cut()
        ' Can be overriden
    End Sub

    ''' <summary>
    ''' Clears any pending cut in the same way as DeleteClick.
    ''' </summary>
    Public Overridable Sub Add(ByVal Mode As NodeItem.NodeType)

        ' If last command was cut, nolonger can be pasted, so must clear it.
        ' Can be overriden but must be called by it
        If HazopData._formMain.Clipboard.Mode = Clipboard.CopyMode.Cut Then
            My.Computer.Clipboard.Clear()
            HazopData._formMain.Clipboard.Clear()
            UpdateCutState()

        End If

    End Sub

    ''' <summary>
    ''' Called by PasteClick after CutFromProject so derived controls can drop the nodes of cut
    ''' items.
    ''' </summary>
    Public Overridable Sub RemoveCutNodes(ByVal Clipboard As Clipboard)
        ' Can be overriden

    End Sub

    ''' <summary>
    ''' Called by PasteClick, DeleteClick and Add after a pending cut is cleared.
    ''' </summary>
    Public Overridable Sub UpdateCutState()
        ' Can be overridden

    End Sub

    Public Overridable Sub AddClick()
        ' Can be overridden

    End Sub

    Public Overridable Sub Add2Click()
        ' Can be overridden

    End Sub

    ''' <summary>
    ''' The base version only sets the status text. HazopData is checked for Nothing because
    ''' LoadData may not have run yet.
    ''' </summary>
    Public Overridable Sub SpellCheckClick()

        ' Can be overridden

        If Not HazopData Is Nothing Then
            HazopData._formMain.UpdateStatusText = Translation.TranslateText("Spelling check complete.")

        End If

    End Sub

    ''' <summary>
    ''' Returns the supplied text boxes first, then the text boxes of visible text custom fields in
    ''' setup order. A field whose control is not found by name is skipped, and an empty setup just
    ''' returns a copy of the supplied boxes.
    ''' </summary>
    Friend Function GetTextBoxesWithCustomFields(ByVal TextBoxes() As TextBox, ByVal CustomFields As SetupCustomFields) As List(Of System.Windows.Forms.TextBox)
        Dim textBoxList As New List(Of System.Windows.Forms.TextBox)

        For Each textBox As System.Windows.Forms.TextBox In TextBoxes
            textBoxList.Add(textBox)
        Next

        For Each customField As CustomField In CustomFields.GetCustomFields
            If customField.Visible And (customField.Type = CustomFieldType.MultiLineText Or customField.Type = CustomFieldType.SingleLineText) Then
                ' The type filter above guarantees that a control found under this name was
                ' created as a TextBox by CreateCustomControls.
                Dim control As System.Windows.Forms.TextBox = CType(Me.Controls("customField" & customField.Index.ToString), System.Windows.Forms.TextBox)
                If control IsNot Nothing Then
                    textBoxList.Add(control)
                End If
            End If
        Next

        Return textBoxList
    End Function

    ''' <summary>
    ''' Lets code outside this class raise Message with this control as the sender.
    ''' </summary>
    Friend Sub OnMessage(ByVal e As MessageEventArgs)

        RaiseEvent Message(Me, e)

    End Sub


    Friend Sub RaiseHelpRequested()

        ' Me.OnHelpRequested goes through any override in a derived control, then
        ' MyBase.OnHelpRequested runs the inherited implementation directly. Both calls share one
        ' HelpEventArgs at point (0,0).
        Dim e As New HelpEventArgs(New Point(0, 0))

        Me.OnHelpRequested(e)
        MyBase.OnHelpRequested(e)

    End Sub


End Class
