' Edits a hazop's summary: company, manager, description, location, comments and any custom
' summary fields. A DataBindings list ties each textbox to a named property and is filled from the
' object in LoadData. The two ID fields hold a Guid in their textbox Tag and show a name derived
' from it. The select buttons replace that Guid through a company or person picker.
Option Strict On

Imports Calbezo.Hazop.Data
Imports Calbezo.Hazop.DataBinding

Public Class ControlSummaryDetail

#Region " Member Variables "

  Private summaryBindings As DataBinding.DataBindings

#End Region

#Region "Constructor"

  Public Sub New()

    ' Required for Windows Form Designer support
    InitializeComponent()

    Me.summaryBindings = New DataBinding.DataBindings()

    ' The two ID bindings use the IDValue option, unlike the three plain text bindings below;
    ' their visible text is set separately from the Tag Guid.
    Me.summaryBindings.Add(New DataBinding.DataBinding(New Control() {Me.CompanyIDTextbox}, "CompanyID", _
                               DataBinding.DataBinding.ControlTypeOptions.IDValue, False))
    Me.summaryBindings.Add(New DataBinding.DataBinding(New Control() {Me.HazopManagerIDTextBox}, "HazopManagerID", _
                               DataBinding.DataBinding.ControlTypeOptions.IDValue, False))
    Me.summaryBindings.Add(New DataBinding.DataBinding(New Control() {Me.DescriptionTextBox}, "Description"))
    Me.summaryBindings.Add(New DataBinding.DataBinding(New Control() {Me.LocationTextBox}, "Location"))
    Me.summaryBindings.Add(New DataBinding.DataBinding(New Control() {Me.CommentsTextBox}, "Comments"))

    'Title any title controls
    Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)

    AddHandler Me.btnSelectCompany.Click, AddressOf SelectButtonClick
    AddHandler Me.btnSelectManager.Click, AddressOf SelectButtonClick

  End Sub

#End Region

#Region "ControlBase Overrides"

  Public Overloads Overrides Sub LoadData(ByVal HazopData As Data.Hazop, _
                                          ByVal ObjectData As Data.ObjectBase)


    ' Custom controls are built first from the same bindings list and placed relative to the
    ' comments textbox and label, before the bindings are cleared, initialised and loaded.
    MyBase.CreateCustomControls(HazopData, HazopData.Setup.SetupCustomSummary, _
                                Me.summaryBindings, Me.CommentsTextBox, Me.CommentsLabel)

    Me.summaryBindings.Clear(True)

    Me.Initialise(ObjectData, Me.summaryBindings, _
                  HazopData.Setup.SetupCustomSummary)

    Me.summaryBindings.Load(ObjectData)

    ' The company and manager names are derived from the Guids held in each Tag, so this must
    ' follow Load.
    AppUtilities.SetCompanyText(Me.CompanyIDTextbox, Me.HazopData, _
                CType(Me.CompanyIDTextbox.Tag, Guid))
    AppUtilities.SetPersonText(Me.HazopManagerIDTextBox, Me.HazopData, _
                CType(Me.HazopManagerIDTextBox.Tag, Guid))

  End Sub

  Public Overrides ReadOnly Property UndoLabel() As String
    Get
      Return Translation.TranslateText("Edit summary")
    End Get
  End Property

#End Region

#Region "Private Methods"

  Private Sub SelectButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)

    Dim selectDialog As FormSelectCompany

    Try

      ' One handler serves both buttons: the company button opens a company picker, and any other
      ' sender opens the person picker for the manager.
      If sender Is btnSelectCompany Then
        'Displays the select company dialogue

        selectDialog = New FormSelectCompany(ControlCompanies.DisplayMode.SelectCompany, _
                                            Me.HazopData, Nothing)

        Using selectDialog
            ' On cancel the Tag and text stay as they were; on OK the chosen ID goes into the Tag
            ' and the text is refreshed from it.
            If selectDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
              'Shows the select dialogue box

              Me.CompanyIDTextbox.Tag = selectDialog.ID
              AppUtilities.SetCompanyText(Me.CompanyIDTextbox, Me.HazopData, _
                          CType(Me.CompanyIDTextbox.Tag, Guid))

            End If
        End Using

      Else

        Using selectCompanyDialog As _
            New FormSelectCompany(ControlCompanies.DisplayMode.SelectPerson, _
                                  Me.HazopData, Nothing)
        If selectCompanyDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
          Me.HazopManagerIDTextBox.Tag = selectCompanyDialog.ID
          AppUtilities.SetPersonText(Me.HazopManagerIDTextBox, _
                Me.HazopData, CType(Me.HazopManagerIDTextBox.Tag, Guid))
        End If
        End Using
      End If

    Catch ex As Exception
      AppUtilities.ShowExceptionDialog(ex)
    End Try
  End Sub

  Public Overrides Sub SpellCheckClick()

    Dim ReloadData As Boolean = False

    ' The description, location and comments boxes are joined with the custom summary field
    ' textboxes before checking, and then the base spell check runs.
    Spelling.CheckTextBoxes(Me.Handle, _
      Me.GetTextBoxesWithCustomFields(New TextBox() {DescriptionTextBox, LocationTextBox, CommentsTextBox}, _
                           HazopData.Setup.SetupCustomSummary), ReloadData)

    MyBase.SpellCheckClick()
  End Sub

  Public Overrides ReadOnly Property UpdateMenuState() As MenuState
    Get
      ' Only Spelling is set here; the outer summary control returns this same state for the menu.
      UpdateMenuState = New MenuState()

      UpdateMenuState.Spelling = True
    End Get
  End Property

#End Region

End Class
