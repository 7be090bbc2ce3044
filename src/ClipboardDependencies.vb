Imports System

''' <summary>
''' Holds items that the copied items refer to, kept apart from the items being copied.
''' </summary>
Public Class ClipboardDependencies
	' For the node view (where all the data is seen together we have to do things a little differently.
	' So while it remains possible to copy and paste nodes between diffrent projects it is not possible to copy
	' dependencies between projects this must be done by the user.
	' It should be possible to cut all dependencies so that they can be pasted into existing study.
	Public Companies As New Data.Companies
	Public Persons As New Data.Persons

	Public Guidewords As New Data.GuideWords
	''' <summary>
	''' Kept next to Guidewords so that links between parameters and guide words can travel with
	''' them.
	''' </summary>
	Public ParameterGuidewords As New Data.ParameterGuideWords

	Public StudyRecordDeviationDetails As New Data.StudyRecordDeviationDetails

	Public StudyRecordCauses As New Data.StudyRecordCauses
	Public StudyRecordConsequences As New Data.StudyRecordConsequences
	Public StudyRecordSafeguards As New Data.StudyRecordSafeguards
	Public StudyRecordActions As New Data.StudyRecordActions

	Public Drawings As New Data.Drawings
	''' <summary>
	''' Links between nodes and drawings, kept with the drawings they point to.
	''' </summary>
	Public NodeDrawings As New Data.NodeDrawings

End Class
