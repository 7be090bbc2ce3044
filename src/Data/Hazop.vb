' Holds one complete study: setup, people, sessions, nodes, parameters, guide words, risk ranking
' data, study records and libraries, each in its own collection. It serialises as an XML root,
' with the runtime-only fields excluded. The constructor only creates empty collections and the
' undo handler, so PostRead must run after loading to give the collections their ParentHazop
' back-link; until then, collections such as GuideWords skip their cross-checks and link updates.
' PostRead then prepares report columns, restores the undo state, forwards undo updates through
' UpdateUndoControls and applies the demonstration limits. Copy refills each collection from
' another study.
Option Strict Off
Imports System.Xml.Serialization
Imports Calbezo.Hazop.Undo
Imports Calbezo.Hazop.Reports
Imports System

Namespace Data
<XmlRoot(Namespace:="Hazop")> _
Public Class Hazop

#Region "Class Variables"
	'   Simple Declarations
	Public ProjectID As Guid
	Public Setup As Setup

	'Summary data
	Public Summary As Summary

	'Define Company handler
	Public Companies As Companies
	Public Persons As Persons
	Public Sessions As Sessions
	Public SessionParticipants As SessionParticipants
	Public SessionParticipantRoles As SessionParticipantRoles

	'Define node data handler
	Public Drawings As Drawings
	Public Nodes As Nodes
	Public NodeParameters As NodeParameters
	Public NodeDeviations As NodeDeviations
	Public NodeDrawings As NodeDrawings

	'Define parameter data handler
	Public Parameters As Parameters
	Public GuideWords As GuideWords
	Public Deviations As Deviations
	Public ParameterGuideWords As ParameterGuideWords

	' Risk Ranking
	Public RiskRankings As RiskRankings
	Public RiskRankingInputFields As RiskRankingInputFields
	Public RiskRankingOutputFields As RiskRankingOutputFields
	Public RiskRankingInputFieldValues As Values
	Public RiskRankingOutputFieldValues As RiskRankingOutputFieldValues
	Public RiskRankingMatrixValues As RiskRankingMatrixValues

	Public StudyRecords As StudyRecords
	Public DeviationDetails As DeviationDetails
	Public Causes As Causes
	Public Consequences As Consequences
	Public Safeguards As Safeguards
	Public Actions As Actions
	Public Tasks As Tasks
	Public StudyRecordDeviationDetails As StudyRecordDeviationDetails
	Public StudyRecordCauses As StudyRecordCauses
	Public StudyRecordConsequences As StudyRecordConsequences
	Public StudyRecordSafeguards As StudyRecordSafeguards
	Public StudyRecordActions As StudyRecordActions

	Public Libraries As Libraries
	Public Settings As Settings

	''' <summary>
	''' Excluded from XML, so these summaries and the runtime links below come from the constructor
	''' or PostRead rather than from the study file.
	''' </summary>
	<XmlIgnore()> Public AnalysisSummary As AnalysisSummary
	<XmlIgnore()> Public NodeSummary As NodeSummary

	''' <summary>
	''' Only set by PostRead; the guide word insert check reads IsLicensed through it.
	''' </summary>
	<XmlIgnore()> Friend _formMain As FormMain
	<XmlIgnore()> Friend _undo As Undo.Undo
	<XmlIgnore()> Friend _project As ProjectLibraryClient.ProjectLibraryServer.Project
	''' <summary>
	''' Not serialised, so a loaded study starts unmodified.
	''' </summary>
	<XmlIgnore()> Public Property Modified As Boolean = False
#End Region

#Region "Class Events"
	''' <summary>
	''' Raised from Undo_Update with this study as the sender, so listeners need not subscribe to
	''' the undo object itself.
	''' </summary>
	Public Event UpdateUndoControls(ByVal sender As Object, ByVal e As UndoUpdateEventArgs)
#End Region

	Public Sub New()
		_undo = New Undo.Undo(Me)

		'   Initialise first record - need to give some info to user
		ProjectID = System.Guid.NewGuid
		Setup = New Setup()
		Summary = New Summary()
		Companies = New Companies()
		Persons = New Persons()
		Sessions = New Sessions()
		SessionParticipants = New SessionParticipants()
		SessionParticipantRoles = New SessionParticipantRoles()
		Drawings = New Drawings()
		Nodes = New Nodes()
		Parameters = New Parameters()
		GuideWords = New GuideWords()
		Deviations = New Deviations()
		ParameterGuideWords = New ParameterGuideWords()
		NodeParameters = New NodeParameters()
		NodeDeviations = New NodeDeviations()
		NodeDrawings = New NodeDrawings()
		RiskRankings = New RiskRankings()
		RiskRankingInputFields = New RiskRankingInputFields()
		RiskRankingInputFieldValues = New Values()
		RiskRankingOutputFields = New RiskRankingOutputFields()
		RiskRankingOutputFieldValues = New RiskRankingOutputFieldValues()
		RiskRankingMatrixValues = New RiskRankingMatrixValues()
		StudyRecords = New StudyRecords()
		DeviationDetails = New DeviationDetails()
		Causes = New Causes()
		Consequences = New Consequences()
		Safeguards = New Safeguards()
		Actions = New Actions()
		Tasks = New Tasks()
		StudyRecordDeviationDetails = New StudyRecordDeviationDetails()
		StudyRecordCauses = New StudyRecordCauses()
		StudyRecordConsequences = New StudyRecordConsequences()
		StudyRecordSafeguards = New StudyRecordSafeguards()
		StudyRecordActions = New StudyRecordActions()
		Libraries = New Libraries()
		AnalysisSummary = New AnalysisSummary()
		NodeSummary = New NodeSummary()
		Settings = New Settings()

		_project = Nothing

	End Sub

	''' <summary>
	''' Must follow reading or creating a study; mainForm may be Nothing, in which case the licence
	''' limits are not checked.
	''' </summary>
	Public Sub PostRead(ByVal mainForm As FormMain)
		Dim translator As New Translation

		'   Record back link to owner form
		_formMain = mainForm
		' The roles setup gets its back-link before EnsureBuiltinRoles runs on it.
		Setup.SetupRoles.ParentHazop = Me
		Setup.SetupRoles.EnsureBuiltinRoles()

		' Receives this study as an argument, since SessionParticipantRoles is only given its
		' ParentHazop below.
		SessionParticipantRoles.EnsureAllSessionRoles(Me)

		Setup.SetupStudyGrid.PostRead()

		' Without these back-links, collections such as GuideWords skip their usage checks, link
		' updates and licence limit.
		Companies.ParentHazop = Me
		Persons.ParentHazop = Me
		Sessions.ParentHazop = Me
		SessionParticipants.ParentHazop = Me
		SessionParticipantRoles.ParentHazop = Me

		Drawings.ParentHazop = Me
		Nodes.ParentHazop = Me
		Parameters.ParentHazop = Me
		GuideWords.ParentHazop = Me
		Deviations.ParentHazop = Me
		ParameterGuideWords.ParentHazop = Me
		NodeDrawings.ParentHazop = Me
		NodeParameters.ParentHazop = Me
		NodeDeviations.ParentHazop = Me
		RiskRankings.ParentHazop = Me
		RiskRankingInputFields.ParentHazop = Me
		RiskRankingInputFieldValues.ParentHazop = Me
		RiskRankingOutputFields.ParentHazop = Me
		RiskRankingOutputFieldValues.ParentHazop = Me
		RiskRankingMatrixValues.ParentHazop = Me
		StudyRecords.ParentHazop = Me
		DeviationDetails.ParentHazop = Me
		Causes.ParentHazop = Me
		Consequences.ParentHazop = Me
		Safeguards.ParentHazop = Me
		Actions.ParentHazop = Me
		Tasks.ParentHazop = Me
		StudyRecordDeviationDetails.ParentHazop = Me
		StudyRecordCauses.ParentHazop = Me
		StudyRecordConsequences.ParentHazop = Me
		StudyRecordActions.ParentHazop = Me
		StudyRecordSafeguards.ParentHazop = Me
		Libraries.ParentHazop = Me
		AnalysisSummary.ParentHazop = Me
		NodeSummary.ParentHazop = Me

		'   Check column widths have been set for all tables
		For Each reportTable As Table In TableList.GetTableList(translator)
			reportTable.GetDelegates(Me).CreateColumnsCallback.Invoke(translator)
		Next

		' Runs only after every collection has its back-link.
		_undo.RestoreCurrent()

		' Undo updates reach listeners through Undo_Update and the UpdateUndoControls event.
		AddHandler _undo.Update, AddressOf Undo_Update

		' Without a form there is no licence state to read, so the limits are skipped.
		If mainForm IsNot Nothing Then
			PostCheckLimits(mainForm)
		End If
	End Sub

	''' <summary>
	''' Adds the severity, likelihood and comments inputs and the safety and cost outputs, each with
	''' -1 as the last argument. It then adds AppUtilities.DefaultCount custom fields to each side,
	''' numbered from 1, for example CustomField1 labelled Custom Field 1. Finally it refreshes the
	''' study grid setup and the undo state.
	''' </summary>
	Friend Sub AddDefaultRankingFields()
		'   Create default variables
		RiskRankingInputFields.Add(New RiskRankingInputField("severity", Translation.TranslateText("Severity"), -1))
		RiskRankingInputFields.Add(New RiskRankingInputField("likelihood", Translation.TranslateText("Likelihood"), -1))
		RiskRankingInputFields.Add(New RiskRankingInputField("comments", Translation.TranslateText("Comments"), -1))
		For Index As Integer = 1 To AppUtilities.DefaultCount
			RiskRankingInputFields.Add(New RiskRankingInputField("CustomField" + Index.ToString, Translation.TranslateText("Custom Field") + " " + Index.ToString, Index))
		Next
		RiskRankingOutputFields.Add(New RiskRankingOutputField("safety ranking", Translation.TranslateText("Safety Ranking"), -1))
		RiskRankingOutputFields.Add(New RiskRankingOutputField("cost ranking", Translation.TranslateText("Cost Ranking"), -1))
		For Index As Integer = 1 To AppUtilities.DefaultCount
			RiskRankingOutputFields.Add(New RiskRankingOutputField("CustomField" + Index.ToString, Translation.TranslateText("Custom Field") + " " + Index.ToString, Index))
		Next

		Setup.SetupStudyGrid.PostCreate()

		_undo.RestoreCurrent()
	End Sub

	''' <summary>
	''' Uses strict greater-than, so seventeen guide words or forty-one deviations raise the
	''' demonstration error, while sixteen and forty still load. Every count is tested before the
	''' single exception is thrown, so the message does not say which collection is over.
	''' </summary>
	Private Sub PostCheckLimits(ByVal mainForm As FormMain)
		Dim ErrorMessage As Boolean = False
		If mainForm.IsLicensed = False Then
			If StudyRecords.Count > 16 Then ErrorMessage = True
			If Deviations.Count > 40 Then ErrorMessage = True
			If Parameters.Count > 16 Then ErrorMessage = True
			If GuideWords.Count > 16 Then ErrorMessage = True
			If Sessions.Count > 16 Then ErrorMessage = True
			If Drawings.Count > 16 Then ErrorMessage = True
			If Nodes.Count > 16 Then ErrorMessage = True
			If RiskRankings.Count > 16 Then ErrorMessage = True
			If DeviationDetails.Count > 16 Then ErrorMessage = True
			If Causes.Count > 16 Then ErrorMessage = True
			If Consequences.Count > 16 Then ErrorMessage = True
			If Safeguards.Count > 16 Then ErrorMessage = True
			If Actions.Count > 16 Then ErrorMessage = True
			If Tasks.Count > 16 Then ErrorMessage = True
		End If

		If ErrorMessage = True Then
			Throw New ApplicationException(Translation.TranslateText("Demonstration limit reached"))
		End If
	End Sub

	''' <summary>
	''' Copies collection by collection into this study's existing objects. ProjectID,
	''' AnalysisSummary, NodeSummary and the form, undo and project links are left as they are.
	''' Guide words are copied before the parameter links, and GuideWords.Copy suppresses its own
	''' link updates.
	''' </summary>
	Public Sub Copy(ByVal Source As Hazop)
		Setup.Copy(Source.Setup)
		Summary.Copy(Source.Summary)

		Companies.Copy(Source.Companies)
		Persons.Copy(Source.Persons)
		Sessions.Copy(Source.Sessions)
		SessionParticipants.Copy(Source.SessionParticipants)
		SessionParticipantRoles.Copy(Source.SessionParticipantRoles)

		Drawings.Copy(Source.Drawings)
		Nodes.Copy(Source.Nodes)
		NodeParameters.Copy(Source.NodeParameters)
		NodeDeviations.Copy(Source.NodeDeviations)
		NodeDrawings.Copy(Source.NodeDrawings)

		Parameters.Copy(Source.Parameters)
		GuideWords.Copy(Source.GuideWords)
		Deviations.Copy(Source.Deviations)
		ParameterGuideWords.Copy(Source.ParameterGuideWords)

		RiskRankings.Copy(Source.RiskRankings)
		RiskRankingInputFields.Copy(Source.RiskRankingInputFields)
		RiskRankingOutputFields.Copy(Source.RiskRankingOutputFields)
		RiskRankingInputFieldValues.Copy(Source.RiskRankingInputFieldValues)
		RiskRankingOutputFieldValues.Copy(Source.RiskRankingOutputFieldValues)
		RiskRankingMatrixValues.Copy(Source.RiskRankingMatrixValues)
		StudyRecords.Copy(Source.StudyRecords)
		DeviationDetails.Copy(Source.DeviationDetails)
		Causes.Copy(Source.Causes)
		Consequences.Copy(Source.Consequences)
		Safeguards.Copy(Source.Safeguards)
		Actions.Copy(Source.Actions)
		Tasks.Copy(Source.Tasks)

		StudyRecordDeviationDetails.Copy(Source.StudyRecordDeviationDetails)
		StudyRecordCauses.Copy(Source.StudyRecordCauses)
		StudyRecordConsequences.Copy(Source.StudyRecordConsequences)
		StudyRecordSafeguards.Copy(Source.StudyRecordSafeguards)
		StudyRecordActions.Copy(Source.StudyRecordActions)

		Libraries.Copy(Source.Libraries)

		Settings.Copy(Source.Settings)
	End Sub

	''' <summary>
	''' Exceptions from UpdateUndoControls handlers are shown in a dialog instead of propagating
	''' back to the undo handler that raised Update.
	''' </summary>
	Private Sub Undo_Update(ByVal sender As Object, ByVal e As UndoUpdateEventArgs)
		Try
			RaiseEvent UpdateUndoControls(Me, e)
		Catch ex As Exception
			AppUtilities.ShowExceptionDialog(ex)
		End Try
	End Sub
End Class
End Namespace
