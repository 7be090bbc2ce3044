' Edit panel for a deviation: it binds the name text box to the loaded object's Name, offers
' autocomplete from the main form's deviation names, and validates the name. LoadData builds
' custom-field controls from the deviation setup, then clears, initialises and reloads the shared
' bindings. ValidateData trims the name and marks the data invalid when the name duplicates
' another deviation's or is blank, then returns the base validity flag.
Imports Calbezo.Hazop.DataBinding
Imports System.ComponentModel

Partial Public Class ControlDeviation
    Inherits ControlBase

    ''' <summary>
    ''' One binding set reused for every load; it is also handed to custom-control creation and to
    ''' the base Initialise.
    ''' </summary>
    Private mDataBindings As DataBindings

#Region " Constructor "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'set data bindings
        mDataBindings = New DataBindings
        mDataBindings.Add(New DataBinding.DataBinding(New Control() {NameTextBox}, "Name"))

        'set autocompletes
        With My.Forms.FormMain.AutoComplete
            ' Suggestions come from the DeviationNames list of the default FormMain instance.
            AutoCompleteBindings.Add(New AutoCompleteEntry(NameTextBox, .DeviationNames))
        End With

        'set localised text
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)
    End Sub

#End Region

#Region " Override Events "

    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)

        'set controls visiblity
        Me.CreateCustomControls(HazopData, HazopData.Setup.SetupCustomDeviation, mDataBindings, NameTextBox, NameLabel)

        'load the object and bind it to the form
        mDataBindings.Clear(True)
        MyBase.Initialise(ObjectData, mDataBindings, HazopData.Setup.SetupCustomDeviation)
        ' Values are copied in only after Clear and Initialise, so nothing from a previously
        ' loaded object remains.
        mDataBindings.Load(ObjectData)

        AutoCompleteBindings.ApplyAutoComplete(True)

        'set focus
        If MyBase.AddMode Then
            NameTextBox.Focus()
        End If

    End Sub

    Public Overrides Function ValidateData() As Boolean
        If MyBase.ValidateData Then
            ' The trimmed text is written back first, so whitespace-only names count as blank and
            ' duplicate checks ignore surrounding spaces.
            NameTextBox.Text = NameTextBox.Text.Trim

            'check name for duplicates
            If HazopData.Deviations.ValidateUniqueNameEx(NameTextBox, MyBase.ObjectData, Translation.TranslateText("The deviation is already in use."), False) Then
                ' These validators return True when they find an error.
                MyBase.IsValidData = False
            End If

            'check name is not blank
            If Data.ObjectBaseCollection.ValidateRequiredTextEx(NameTextBox, Translation.TranslateText("The name must be non-blank."), False) Then
                MyBase.IsValidData = False
            End If

            'if not an error clear it
            If MyBase.IsValidData Then
                ' The name box's error is cleared only when every check passed.
                NameTextBox.ClearError()
            End If
        End If

        'return data validity status
        Return MyBase.IsValidData
    End Function

    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit deviation")
        End Get
    End Property

    Public Overrides Sub SpellCheckClick()
        Dim lCancel As Boolean
        Dim ControlList() As TextBox = {NameTextBox}
        Spelling.CheckTextBoxes(Me.Handle, MyBase.GetTextBoxesWithCustomFields(ControlList, HazopData.Setup.SetupCustomDeviation), lCancel)
        MyBase.SpellCheckClick()
    End Sub

#End Region

End Class
