''' <summary>
''' Holds thirteen public Boolean flags and has no logic of its own; each flag is False until a
''' caller sets it.
''' </summary>
Public Class SelectTemplateData
	Public Summary As Boolean
	Public Companies As Boolean
	Public Personnel As Boolean
	Public Sessions As Boolean
	Public SessionPersonnel As Boolean
	Public Deviations As Boolean
	Public Nodes As Boolean
	Public StudyRecords As Boolean
	Public Causes As Boolean
	Public Consequences As Boolean
	Public Safeguards As Boolean
	Public Actions As Boolean
	Public Tasks As Boolean
End Class
