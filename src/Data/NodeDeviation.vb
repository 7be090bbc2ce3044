' Links one node to one deviation by their IDs, with a selected flag that is on by default.
Imports System

Namespace Data
Public Class NodeDeviation
	Inherits ObjectBaseSimple

	Public Property Selected As Boolean
	Public Property DeviationID As System.Guid
	Public Property NodeID As System.Guid

	Public Overrides Function Label() As String
		Return ""
	End Function

	Public Sub New()
		DeviationID = System.Guid.Empty
		NodeID = System.Guid.Empty
		Selected = True
	End Sub

	Public Sub New(ByVal NodeID As System.Guid, ByVal DeviationID As System.Guid)
		' Chains to the parameterless constructor, so Selected is still True for new links.
		Me.New()
		Me.NodeID = NodeID
		Me.DeviationID = DeviationID
	End Sub

	Public Overloads Sub Copy(ByVal Source As NodeDeviation)
		MyBase.Copy(Source)
		NodeID = Source.NodeID
		DeviationID = Source.DeviationID
		Selected = Source.Selected
	End Sub

End Class
End Namespace
