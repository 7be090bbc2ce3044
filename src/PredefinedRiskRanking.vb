' Data object with safety and cost ranking flags, both False initially, and an empty label.
Imports Calbezo.Hazop.Data

Public Class PredefinedRiskRanking
	Inherits ObjectBase
	Public SafetyRanking As Boolean = False
	Public CostRanking As Boolean = False

	Public Overrides Function Label() As String
		Return ""
	End Function
End Class
