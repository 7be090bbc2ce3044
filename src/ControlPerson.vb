' Edits a person record: the constructor pairs each text box with a field name in one binding set
' and with an autocomplete list held by the main form, then applies language settings and hooks
' validation. LoadData builds custom controls from the setup, then clears, initialises and reloads
' the bindings from the object and applies autocomplete. ValidateData runs the base checks first,
' then trims the name fields and rejects a duplicate person in the same company, a blank name or a
' malformed email, all through IsValidData. Spell checking sends the standard boxes plus
' custom-field boxes to the spelling service before the base class runs.
Imports Calbezo.Hazop.DataBinding
Public Class ControlPerson
    Inherits ControlBase

    ''' <summary>
    ''' Built once in the constructor and reused by every LoadData call, so it holds one binding per
    ''' standard text box.
    ''' </summary>
    Private personBindings As DataBindings
    Public Sub New()
        MyBase.new()

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        Me.personBindings = New DataBindings
        ' Each string names the data field its box is bound to and must match it exactly, e.g.
        ' "Lastname" as written, the same casing as Person.Lastname used in ValidateData.
        With Me.personBindings
            .Add(New DataBinding.DataBinding({Me.TitleTextBox}, "Title"))
            .Add(New DataBinding.DataBinding({Me.FirstNameTextBox}, "FirstName"))
            .Add(New DataBinding.DataBinding({Me.MiddleNameTextBox}, "MiddleName"))
            .Add(New DataBinding.DataBinding({Me.LastNameTextBox}, "Lastname"))
            .Add(New DataBinding.DataBinding({Me.InitialsTextBox}, "Initials"))
            .Add(New DataBinding.DataBinding({Me.JobTitleTextBox}, "JobTitle"))
            .Add(New DataBinding.DataBinding({Me.Address1TextBox}, "Address1"))
            .Add(New DataBinding.DataBinding({Me.Address2TextBox}, "Address2"))
            .Add(New DataBinding.DataBinding({Me.Address3TextBox}, "Address3"))
            .Add(New DataBinding.DataBinding({Me.Address4TextBox}, "Address4"))
            .Add(New DataBinding.DataBinding({Me.Address5TextBox}, "Address5"))
            .Add(New DataBinding.DataBinding({Me.PostCodeTextBox}, "PostCode"))
            .Add(New DataBinding.DataBinding({Me.TelephoneTextBox}, "Telephone"))
            .Add(New DataBinding.DataBinding({Me.FAXTextBox}, "FAX"))
            .Add(New DataBinding.DataBinding({Me.EMailTextBox}, "EMail"))
            .Add(New DataBinding.DataBinding({Me.CommentsTextBox}, "Comments"))
        End With
        ' Middle names draw on the same FirstNames list as first names; every other box has its
        ' own list.
        With My.Forms.FormMain.AutoComplete
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.TitleTextBox, .Titles)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.FirstNameTextBox, .FirstNames)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.MiddleNameTextBox, .FirstNames)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.LastNameTextBox, .LastNames)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.InitialsTextBox, .Initials)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.JobTitleTextBox, .JobTitles)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.Address1TextBox, .Address1)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.Address2TextBox, .Address2)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.Address3TextBox, .Address3)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.Address4TextBox, .Address4)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.Address5TextBox, .Address5)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.PostCodeTextBox, .PostCodes)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.TelephoneTextBox, .PhoneNumbers)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.FAXTextBox, .FAXNumbers)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.EMailTextBox, .Emails)))
            Me.AutoCompleteBindings.Add( _
             (New AutoCompleteEntry(Me.CommentsTextBox, .PersonComments)))
        End With

        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' Wired once here, so validation runs for the life of the control without re-registering
        ' on each load.
        AddHandler Me.Validating, AddressOf Me.HandlerValidating

    End Sub

    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)

        ' Custom controls are created before the bindings are cleared and loaded, so Load at the
        ' end fills whatever bindings exist by then, and Initialise receives the same setup.
        CreateCustomControls(HazopData, HazopData.Setup.SetupCustomPerson, Me.personBindings, Me.CommentsTextBox,
            Me.CommentsLabel)

        Me.personBindings.Clear(True)
        Me.Initialise(ObjectData, Me.personBindings, HazopData.Setup.SetupCustomPerson)
        Me.personBindings.Load(ObjectData)
        Me.AutoCompleteBindings.ApplyAutoComplete(True)

        ' Focus goes to the title only for a new record; editing an existing one leaves focus
        ' where it is.
        If Me.AddMode Then
            Me.TitleTextBox.Focus()
        End If

    End Sub

    Public Overrides Function ValidateData() As Boolean

        Dim Person As Data.Person
        Dim CompanyID As System.Guid

        ' If the base checks fail, none of the person checks run and the base result is returned
        ' unchanged.
        If MyBase.ValidateData Then

            ' The company comes from the edited object, not from a control, so duplicates are
            ' judged within that company only.
            With CType(Me.ObjectData, Data.Person)
                CompanyID = .CompanyID
            End With

            ' Trimming writes back into the boxes, so both the duplicate test and the saved values
            ' ignore surrounding spaces.
            Me.TitleTextBox.Text = Me.TitleTextBox.Text.Trim
            Me.FirstNameTextBox.Text = Me.FirstNameTextBox.Text.Trim
            Me.MiddleNameTextBox.Text = Me.MiddleNameTextBox.Text.Trim
            Me.LastNameTextBox.Text = Me.LastNameTextBox.Text.Trim
            Me.JobTitleTextBox.Text = Me.JobTitleTextBox.Text.Trim

            ' Names compare case-insensitively: "Mr John Smith" matches a stored "mr john smith"
            ' in the same company, and the ID test keeps the record from matching itself. The loop
            ' does not stop at the first match.
            For Each Person In Me.HazopData.Persons

                If CompanyID = Person.CompanyID _
                    And Me.TitleTextBox.Text.ToLower = Person.Title.ToLower _
                    And Me.FirstNameTextBox.Text.ToLower = Person.FirstName.ToLower _
                    And Me.MiddleNameTextBox.Text.ToLower = Person.MiddleName.ToLower _
                    And Me.LastNameTextBox.Text.ToLower = Person.Lastname.ToLower _
                    And CType(Me.ObjectData, Object).ID <> Person.ID Then

                    Me.TitleTextBox.SetError(Translation.
                        TranslateText("The person is already in use."))
                    Me.IsValidData = False

                End If

            Next 'Person 

            ' At least one of first or last name must be filled; with both empty the error is
            ' shown on the first-name box.
            If Me.FirstNameTextBox.Text.Trim = "" _
                And Me.LastNameTextBox.Text.Trim = "" Then

                Me.FirstNameTextBox.SetError(Translation.
                   TranslateText("The first name or the last name must be non-blank."))
                Me.IsValidData = False

            End If

            ' Cleared first so a corrected or emptied address drops its old message; an empty
            ' email is accepted.
            Me.EMailTextBox.ClearError()
            If Me.EMailTextBox.Text <> String.Empty Then

                If Not Hazop.Messaging.EMailAddress.IsValidEmailAddress(Me.EMailTextBox.Text) Then

                    With Me.EMailTextBox
                        .SetError(Translation.
                            TranslateText("The email address is not valid."))
                        Me.IsValidData = False
                    End With

                End If

            End If

            ' Title and first-name errors are cleared only when every check passed, so any failure
            ' keeps them shown.
            If Me.IsValidData Then

                With Me.TitleTextBox
                    .ClearError()
                    Me.FirstNameTextBox.ClearError()
                End With

            End If


        End If 'ValidateData 
        
        Return Me.IsValidData

    End Function

    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit person")
        End Get
    End Property 'UndoLabel 

    Public Overrides Sub SpellCheckClick()

        Dim [Continue] As Boolean = False

        ' The standard boxes are merged with the custom-field boxes from the person setup and
        ' checked under this control's window handle.
        Hazop.Spelling.CheckTextBoxes( _
            Me.Handle, _
            Me.GetTextBoxesWithCustomFields( _
            New TextBox() {Me.TitleTextBox, Me.FirstNameTextBox, Me.MiddleNameTextBox, _
                Me.LastNameTextBox, Me.JobTitleTextBox, Me.Address1TextBox, Me.Address2TextBox, _
                Me.Address3TextBox, Me.Address4TextBox, Me.Address5TextBox, Me.PostCodeTextBox, _
                Me.TelephoneTextBox, Me.FAXTextBox, Me.EMailTextBox, Me.CommentsTextBox}, _
                Me.HazopData.Setup.SetupCustomPerson), _
            [Continue])

        MyBase.SpellCheckClick()

    End Sub 'SpellCheckClick 

End Class
