' An editing panel for one guide word, built on an overridable base panel. The constructor binds
' the name box to the "Name" property and attaches auto-complete from the main form's guide word
' names. LoadData adds custom-field controls for guide words, then rebinds everything to the given
' object. ValidateData runs the base checks first, then checks the trimmed name for uniqueness and
' blankness.
Imports System.ComponentModel

Public Class ControlGuideWord

    Dim controlDataBindings As DataBinding.DataBindings

    Public Sub New()

        InitializeComponent()

        controlDataBindings = New DataBinding.DataBindings

        'Load data bindings
        controlDataBindings.Add(New DataBinding.DataBinding(New Control() {NameTextBox}, "Name"))

        'Load auto complete bindings
        With My.Forms.FormMain.AutoComplete
            AutoCompleteBindings.Add(New AutoCompleteEntry(NameTextBox, .GuideWordNames))
        End With

        'Set language for controls on this panel
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)


        AddHandler Me.Validating, AddressOf HandlerValidating

    End Sub


    Public Overrides Sub LoadData(HazopData As Data.Hazop, ObjectData As Data.ObjectBase)

        'Create custom controls
        CreateCustomControls(HazopData, HazopData.Setup.SetupCustomGuideWord, controlDataBindings, NameTextBox, NameLabel)

        'Clear databindings
        controlDataBindings.Clear(True)

        'Initialise
        Initialise(ObjectData, controlDataBindings, HazopData.Setup.SetupCustomGuideWord)

        'Load databindings
        controlDataBindings.Load(ObjectData)

        'Load auto complete bindings.
        AutoCompleteBindings.ApplyAutoComplete(True)

        If AddMode Then NameTextBox.Focus()

    End Sub

    Public Overrides Function ValidateData() As Boolean

        If MyBase.ValidateData Then

            'Trim any leading or trailing spaces
            NameTextBox.Text = NameTextBox.Text.Trim


            ' A True result from either check clears IsValidData. Both checks run so both can flag
            ' errors. Because the name is trimmed first, a name of only spaces counts as blank.
            If HazopData.GuideWords.ValidateUniqueNameEx(NameTextBox, ObjectData, Translation.TranslateText("The guide word is already in use."), False) Then
                IsValidData = False
            End If

            If Data.ObjectBaseCollection.ValidateRequiredTextEx(NameTextBox, Translation.TranslateText("The name must be non-blank."), False) Then
                IsValidData = False
            End If


            'Clear error icon if valid
            If IsValidData Then
                ' The error icon is cleared only when every check, base ones included, passed.
                NameTextBox.ClearError()
            End If
        End If

        Return IsValidData

    End Function


    Public Overrides ReadOnly Property UndoLabel As String
        Get
            Return Translation.TranslateText("Edit guide word")
        End Get
    End Property

    ''' <summary>
    ''' Spell Check
    ''' </summary>
    Public Overrides Sub SpellCheckClick()

        Dim Changed As Boolean = False
        Dim TextBoxes As TextBox()
        TextBoxes = New TextBox() {NameTextBox}
        ' The custom-field text boxes are spell-checked along with the name.
        Spelling.CheckTextBoxes(Handle, GetTextBoxesWithCustomFields(TextBoxes, HazopData.Setup.SetupCustomGuideWord), Changed)

        MyBase.SpellCheckClick()
    End Sub

End Class
