' Describes a study node with a parent ID, description, design intent and a number that starts at
' 1.
Imports System

Namespace Data
Public Class Node
	Inherits ObjectBaseCustom
	Public ParentID As System.Guid
	Public Property Description As String
	Public Property DesignIntent As String
	Public Number As Integer

	Public Overrides Function Label() As String
		Return Name
	End Function

	Public Sub New()
		ParentID = System.Guid.Empty

		Number = 1
	End Sub

	''' <summary>
	''' Copies the source's data but restores the ID this instance held before, so the result is a
	''' distinct node.
	''' </summary>
	Public Sub New(ByVal Source As Node)
		Dim ID As System.Guid = me.ID
		Copy(Source)
		me.ID = ID
	End Sub
	Public Sub New(ByVal Name As String, ByVal CustomFields As SetupCustomFields)
		Me.New()
		Me.Name = Name
		SetDefaultValues(CustomFields.GetCustomFields())
	End Sub

	Public Overloads Sub Copy(ByVal Source As Node)
		MyBase.Copy(Source)
		ParentID = Source.ParentID
		Description = Source.Description
		DesignIntent = Source.DesignIntent
		Number = Source.Number
	End Sub
End Class
End Namespace
