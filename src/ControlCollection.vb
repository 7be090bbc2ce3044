' Edits the name of one HAZOP item (deviation detail, cause, consequence or safeguard), picking
' its custom-field setup, autocomplete name list, validation message and undo label by the
' object's runtime type. The constructor binds NameTextBox to the "Name" property once. LoadData
' then builds the custom controls, clears and reinitialises the bindings, and loads the object's
' values. ValidateData runs only after the base checks pass, and it can only turn IsValidData off.
Imports System.ComponentModel

Public Class ControlCollection

	''' <summary>
	''' Shared by the constructor's Name binding, LoadData and the custom controls that LoadData
	''' creates.
	''' </summary>
	Dim controlBindings As New Calbezo.Hazop.DataBinding.DataBindings
	Public Sub New()
		InitializeComponent()
		controlBindings.Add(New DataBinding.DataBinding(New Control() {Me.NameTextBox}, "Name"))

		Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

		AddHandler Me.Validating, New CancelEventHandler(AddressOf HandlerValidating)
	End Sub

	''' <summary>
	''' For any other object type, SetupCustomFields and the autocomplete list stay Nothing and are
	''' passed on unchanged.
	''' </summary>
	Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)
		AutoCompleteBindings.Clear()

		With My.Forms.FormMain.AutoComplete
			Dim SetupCustomFields As Data.SetupCustomFields = Nothing
			Dim autoCompleteCollection As List(Of String) = Nothing
			If TypeOf (ObjectData) Is Data.DeviationDetail Then
				SetupCustomFields = HazopData.Setup.SetupCustomDeviationDetail
				autoCompleteCollection = .DeviationDetailNames
			ElseIf TypeOf (ObjectData) Is Data.Cause Then
				SetupCustomFields = HazopData.Setup.SetupCustomCause
				autoCompleteCollection = .CauseNames
			ElseIf TypeOf (ObjectData) Is Data.Consequence Then
				SetupCustomFields = HazopData.Setup.SetupCustomConsequence
				autoCompleteCollection = .ConsequenceNames
			ElseIf TypeOf (ObjectData) Is Data.Safeguard Then
				SetupCustomFields = HazopData.Setup.SetupCustomSafeguard
				autoCompleteCollection = .SafeguardNames
			End If
			AutoCompleteBindings.Add(New AutoCompleteEntry(Me.NameTextBox, autoCompleteCollection))
			Me.CreateCustomControls(HazopData, SetupCustomFields, Me.controlBindings, NameTextBox, NameLabel)

			' Clear(True) comes after CreateCustomControls and before Initialise and Load, so both
			' act on a freshly cleared binding set.
			Me.controlBindings.Clear(True)
			Me.Initialise(ObjectData, controlBindings, SetupCustomFields)
			Me.controlBindings.Load(ObjectData)
		End With

		AutoCompleteBindings.ApplyAutoComplete(True)

		' Focus moves to the name only when a new item is being added.
		If Me.AddMode Then
			Me.NameTextBox.Focus()
		End If
	End Sub

	Public Overrides Function ValidateData() As Boolean
		If MyBase.ValidateData = True Then
			' Trimming first means a name of only spaces becomes empty and then fails the
			' required-text check below.
			Me.NameTextBox.Text = Me.NameTextBox.Text.Trim

			' Deviation details get no uniqueness check. A True result from any check marks the
			' data invalid, but the later checks still run.
			If TypeOf (Me.ObjectData) Is Data.Cause Then
				If Me.HazopData.Causes.ValidateUniqueNameEx(Me.NameTextBox, Me.ObjectData, Translation.TranslateText("The cause is already in use."), False) Then Me.IsValidData = False
			ElseIf TypeOf (Me.ObjectData) Is Data.Consequence Then
				If Me.HazopData.Consequences.ValidateUniqueNameEx(Me.NameTextBox, Me.ObjectData, Translation.TranslateText("The consequence is already in use."), False) Then Me.IsValidData = False
			ElseIf TypeOf (Me.ObjectData) Is Data.Safeguard Then
				If Me.HazopData.Safeguards.ValidateUniqueNameEx(Me.NameTextBox, Me.ObjectData, Translation.TranslateText("The safeguard is already in use."), False) Then Me.IsValidData = False
			End If

			If Data.ObjectBaseCollection.ValidateRequiredTextEx(Me.NameTextBox, Translation.TranslateText("The name must be non-blank."), False) Then Me.IsValidData = False

			' The error is cleared only when every check has passed.
			If Me.IsValidData Then Me.NameTextBox.ClearError()
		End If
		Return Me.IsValidData
	End Function

	Public Overrides ReadOnly Property UndoLabel() As String
		Get
			If TypeOf (Me.ObjectData) Is Data.Cause Then
				Return Translation.TranslateText("Edit cause")
			ElseIf TypeOf (Me.ObjectData) Is Data.Consequence Then
				Return Translation.TranslateText("Edit consequence")
			ElseIf TypeOf (Me.ObjectData) Is Data.Safeguard Then
				Return Translation.TranslateText("Edit safeguard")
			ElseIf TypeOf (Me.ObjectData) Is Data.DeviationDetail Then
				Return Translation.TranslateText("Edit deviation detail")
			Else
				' Any other type falls through to an empty undo label.
				Return ""
			End If
		End Get
	End Property

	Public Overrides Sub SpellCheckClick()
		Dim textBoxes() As TextBox = {Me.NameTextBox}
		Dim cancelled As Boolean = False
		' The name box is joined by the custom-field boxes of the matching type. Other types get
		' no spell check here, only the base one.
		If TypeOf (ObjectData) Is Data.DeviationDetail Then
			Spelling.CheckTextBoxes(Me.Handle, GetTextBoxesWithCustomFields(textBoxes, Me.HazopData.Setup.SetupCustomDeviationDetail), cancelled)
		ElseIf TypeOf (Me.ObjectData) Is Data.Cause Then
			Spelling.CheckTextBoxes(Me.Handle, GetTextBoxesWithCustomFields(textBoxes, Me.HazopData.Setup.SetupCustomCause), cancelled)
		ElseIf TypeOf (Me.ObjectData) Is Data.Consequence Then
			Spelling.CheckTextBoxes(Me.Handle, GetTextBoxesWithCustomFields(textBoxes, Me.HazopData.Setup.SetupCustomConsequence), cancelled)
		ElseIf TypeOf (Me.ObjectData) Is Data.Safeguard Then
			Spelling.CheckTextBoxes(Me.Handle, GetTextBoxesWithCustomFields(textBoxes, Me.HazopData.Setup.SetupCustomSafeguard), cancelled)
		End If
		MyBase.SpellCheckClick()
	End Sub

End Class
