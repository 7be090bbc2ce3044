' Provides the edit panel for a company record, moving values between its text boxes and the
' record's named properties. The constructor pairs each text box with a property name and with a
' suggestion list from the main form. LoadData adds custom-field controls to those bindings, then
' fills the controls from the object and turns on suggestions. ValidateData applies the base
' checks first, then the company-name checks. SpellCheckClick checks the address and comment boxes
' plus any custom fields.
Imports System.ComponentModel
Imports Calbezo.Hazop.Data

Public Class ControlCompany

    Private companyDataBindings As DataBinding.DataBindings

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Each binding pairs a text box with the property name it reads and writes; LoadData later
        ' adds custom-field controls to this same set.
        companyDataBindings = New DataBinding.DataBindings
        companyDataBindings.Add(New DataBinding.DataBinding({NameTextBox}, "Name"))
        companyDataBindings.Add(New DataBinding.DataBinding({Address1TextBox}, "Address1"))
        companyDataBindings.Add(New DataBinding.DataBinding({Address2TextBox}, "Address2"))
        companyDataBindings.Add(New DataBinding.DataBinding({Address3TextBox}, "Address3"))
        companyDataBindings.Add(New DataBinding.DataBinding({Address4TextBox}, "Address4"))
        companyDataBindings.Add(New DataBinding.DataBinding({Address5TextBox}, "Address5"))
        companyDataBindings.Add(New DataBinding.DataBinding({PostCodeTextBox}, "PostCode"))
        companyDataBindings.Add(New DataBinding.DataBinding({TelephoneTextBox}, "Telephone"))
        companyDataBindings.Add(New DataBinding.DataBinding({FAXTextBox}, "FAX"))
        companyDataBindings.Add(New DataBinding.DataBinding({CommentsTextBox}, "Comments"))

        ' Each text box takes suggestions from the matching list on the main form; the suggestions
        ' only take effect when LoadData calls ApplyAutoComplete.
        With My.Forms.FormMain.AutoComplete
            AutoCompleteBindings.Add(New AutoCompleteEntry(NameTextBox, .CompanyNames))
            AutoCompleteBindings.Add(New AutoCompleteEntry(Address1TextBox, .Address1))
            AutoCompleteBindings.Add(New AutoCompleteEntry(Address2TextBox, .Address2))
            AutoCompleteBindings.Add(New AutoCompleteEntry(Address3TextBox, .Address3))
            AutoCompleteBindings.Add(New AutoCompleteEntry(Address4TextBox, .Address4))
            AutoCompleteBindings.Add(New AutoCompleteEntry(Address5TextBox, .Address5))
            AutoCompleteBindings.Add(New AutoCompleteEntry(PostCodeTextBox, .PostCodes))
            AutoCompleteBindings.Add(New AutoCompleteEntry(TelephoneTextBox, .PhoneNumbers))
            AutoCompleteBindings.Add(New AutoCompleteEntry(FAXTextBox, .FAXNumbers))
            AutoCompleteBindings.Add(New AutoCompleteEntry(CommentsTextBox, .CompanyComments))
        End With

        Calbezo.Reporting.Service.SetControlsLanguage(Controls, True)

        AddHandler Validating, AddressOf HandlerValidating

    End Sub

    Public Overrides Sub LoadData(ByVal hazopData As Calbezo.Hazop.Data.Hazop, ByVal ObjectData As ObjectBase)

        ' Custom controls are created before the bindings are cleared, initialised and loaded, so
        ' the load step also covers the custom fields for this company.
        CreateCustomControls(hazopData, hazopData.Setup.SetupCustomCompany, companyDataBindings, CommentsTextBox, CommentsLabel)

        companyDataBindings.Clear(True)

        Initialise(ObjectData, companyDataBindings, hazopData.Setup.SetupCustomCompany)

        companyDataBindings.Load(ObjectData)
        AutoCompleteBindings.ApplyAutoComplete(True)

        ' In add mode the cursor starts in the name box, the only field that validation requires.
        If AddMode Then
            NameTextBox.Focus()
        End If
    End Sub

    Public Overrides Function ValidateData() As Boolean
        ' The name checks run only if the base checks pass. The name is trimmed first, so " Acme "
        ' is stored as "Acme" and a name of only spaces fails the non-blank check. A failed check
        ' sets IsValidData to False and nothing here sets it back.
        If MyBase.ValidateData() Then
            ' Just store the trimmed name
            NameTextBox.Text = NameTextBox.Text.Trim
            ' Make the name unique
            If HazopData.Companies.ValidateUniqueNameEx(NameTextBox, ObjectData, Translation.TranslateText("The company name is already in use."), False) Then IsValidData = False
            ' Check we have a valid name
            If ObjectBaseCollection.ValidateRequiredTextEx(NameTextBox, Translation.TranslateText("The name must be non-blank."), False) Then IsValidData = False
            ' The name box's error is cleared only when every check has passed.
            If IsValidData Then
                NameTextBox.ClearError()
            End If
        End If

        Return IsValidData
    End Function

    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit company")
        End Get
    End Property

    Public Overrides Sub SpellCheckClick()
        Dim Changed As Boolean = False
        ' The name box is not in this list, so its text is not spell checked.
        Dim AllTextboxes As TextBox() = {Address1TextBox, _
            Address2TextBox, _
            Address3TextBox, _
            Address4TextBox, _
            Address5TextBox, _
            PostCodeTextBox, _
            TelephoneTextBox, _
            FAXTextBox, _
            CommentsTextBox}

        Spelling.CheckTextBoxes(Handle, GetTextBoxesWithCustomFields(AllTextboxes, HazopData.Setup.SetupCustomCompany), Changed)

        MyBase.SpellCheckClick()
    End Sub

End Class
