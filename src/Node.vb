' Tree payloads: NodeItem pairs a node kind with the ObjectBase it shows and a selection flag.
' NodeItemFind carries only a kind and a Guid, matching the ObjectBase ID field, without holding
' the object.
Imports Calbezo.Hazop.Data

Public Class NodeItem
	Enum NodeType
		Company
		Person
		Session
		Participant
		Drawing
		Node
		NodeChild
		Parameters
		Parameter
		GuideWords
		GuideWord
		ParameterGuideWord
		Deviations
		Deviation
		AllNodes							'Select All Nodes in the Tree Control
		Cause
		Causes
		Consequence
		Safeguard
		Action
		StudyRecord
		StudyRecords
		Tasks
		Task
		RiskRanking
		RiskRankingMatrix
		LibraryRoot
		LibraryStandard	
		LibraryBrowse
		LibraryBrowseAdded
		RiskRankingPredefined
		RiskRankingEmpty
		NodeDrawings
		DeviationDetail
		CustomField
		CustomFields
		CellFormat
		CellFormats
		Roles
		Actions
		''' <summary>
		''' None is fixed at 9999 while the other members number from 0 in order, so inserting a
		''' member shifts the values of all members after it, but not None.
		''' </summary>
		None = 9999
	End Enum

	Friend NodeKind As NodeType
	Friend ObjectData As ObjectBase
	Friend Selected As Boolean
	''' <summary>
	''' This two-argument form marks the item selected; use the three-argument form to create it
	''' unselected.
	''' </summary>
	Public Sub New(ByVal Type As NodeType, ByVal ObjectBase As ObjectBase)
		NodeKind = Type
		ObjectData = ObjectBase
		Selected = True
	End Sub

	Public Sub New(ByVal Type As NodeType, ByVal ObjectBase As ObjectBase, ByVal isSelected As Boolean)
		NodeKind = Type
		ObjectData = ObjectBase
		Selected = isSelected
	End Sub
End Class

Public Class NodeItemFind
	Friend NodeKind As NodeItem.NodeType
	Friend ItemId As Guid

	Public Sub New(ByVal Type As NodeItem.NodeType, ByVal ID As Guid)
		NodeKind = Type
		ItemId = ID
	End Sub
End Class
