' Abstract base adding only a protected constructor to ObjectBase.
Namespace Data
Public MustInherit Class ObjectBaseSimple
	Inherits ObjectBase

	Protected Sub New()

	End Sub

End Class
End Namespace
