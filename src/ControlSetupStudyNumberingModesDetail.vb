' A setup control where the user picks, for deviation details, causes, consequences and
' safeguards, whether each is numbered by deviation or by study record. Four radio-button pairs
' are bound to enum properties of a SetupStudyGrid. LoadData must run before SaveData because it
' attaches that object. A modified save then renumbers all four record collections.
Imports Utilities
Imports Calbezo.Reporting
Imports Calbezo.Hazop.DataBinding
Imports Calbezo.Hazop.Data

Public Class ControlSetupStudyNumberingModesDetail
    Inherits ControlBase

	Private numberingDataBindings As DataBinding.DataBindings
	''' <summary>
	''' When True, SaveData skips the notice to the user but still renumbers.
	''' </summary>
	Friend Property WizardMode() As Boolean = False

	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		Me.numberingDataBindings = New DataBinding.DataBindings
		' Buttons map by position to the enum array, so the first button stores Deviation and the
		' second stores StudyRecord. The string names the bound property.
		Me.numberingDataBindings.Add(New DataBinding.DataBinding(New Control() {Me.rdbDeviationDetailNumberingDeviation, Me.rdbDeviationDetailNumberingStudyRecord}, New Object() {SetupStudyGrid.NumberingModeOptions.Deviation, SetupStudyGrid.NumberingModeOptions.StudyRecord}, "DeviationDetailNumberingMode", DataBinding.DataBinding.ControlTypeOptions.ListEnums, False))
		Me.numberingDataBindings.Add(New DataBinding.DataBinding(New Control() {Me.rdbCauseNumberingDeviation, Me.rdbCauseNumberingStudyRecord}, New Object() {SetupStudyGrid.NumberingModeOptions.Deviation, SetupStudyGrid.NumberingModeOptions.StudyRecord}, "CauseNumberingMode", DataBinding.DataBinding.ControlTypeOptions.ListEnums, False))
		Me.numberingDataBindings.Add(New DataBinding.DataBinding(New Control() {Me.rdbConsequenceNumberingDeviation, Me.rdbConsequenceNumberingStudyRecord}, New Object() {SetupStudyGrid.NumberingModeOptions.Deviation, SetupStudyGrid.NumberingModeOptions.StudyRecord}, "ConsequenceNumberingMode", DataBinding.DataBinding.ControlTypeOptions.ListEnums, False))
		Me.numberingDataBindings.Add(New DataBinding.DataBinding(New Control() {Me.rdbSafeguardNumberingDeviation, Me.rdbSafeguardNumberingStudyRecord}, New Object() {SetupStudyGrid.NumberingModeOptions.Deviation, SetupStudyGrid.NumberingModeOptions.StudyRecord}, "SafeguardNumberingMode", DataBinding.DataBinding.ControlTypeOptions.ListEnums, False))

        Service.SetControlsLanguage(Controls, True)
    End Sub
    'load form data 
    Public Overloads Sub LoadData(ByVal HazopData As Calbezo.Hazop.Data.Hazop, ByVal Data As SetupStudyGrid)


        MyBase.CreateCustomControls(HazopData, Nothing, Me.numberingDataBindings, Nothing, Nothing)
        Me.numberingDataBindings.Clear(True)
        ' Initialise attaches Data only after the bindings are cleared, so the Load below reads
        ' from this object.
        MyBase.Initialise(Data, Me.numberingDataBindings, Nothing)

        ' Runs last so the radio buttons show the values of the object just attached.
        Me.numberingDataBindings.Load(Me.ObjectData)
    End Sub

    Public Overrides Function SaveData() As Boolean
        If MyBase.SaveData Then
            ' Renumbering needs both a successful base save and a change. An unchanged save
            ' returns True without renumbering.
            If IsModified Then
                If Not WizardMode Then
                    AppUtilities.ShowMessage(Translation.TranslateText("The study record setup has been modified. The deviation detail, cause, consequence and safeguard numbering will be updated."))
                End If
                ' All four collections are renumbered even if only one mode changed.
                HazopData.StudyRecordDeviationDetails.UpdateNumbers()
                HazopData.StudyRecordCauses.UpdateNumbers()
                HazopData.StudyRecordConsequences.UpdateNumbers()
                HazopData.StudyRecordSafeguards.UpdateNumbers()
            End If
            Return True
        Else
            ' A failed base save leaves existing numbers untouched.
            Return False
        End If
    End Function

	Public Overrides ReadOnly Property UndoLabel() As String
		Get
			Return Translation.TranslateText("Edit setup study numbering modes")
		End Get
    End Property
End Class
