' Abstract base that gives each data object a new Guid identity when constructed, a name, and a
' label that subclasses must supply.
Namespace Data
Public MustInherit Class ObjectBase
	Public ID As Guid
	Friend Tag As Object
	Private m_Name As String

	Public MustOverride Function Label() As String
	Public Overridable Function Label(ByVal HazopData As Hazop) As String
		Return ""
	End Function

	Public Property Name() As String
		Get
			Return Me.m_Name
		End Get
		Set(ByVal Value As String)
			Me.m_Name = Value
		End Set
	End Property

	Public Sub New()
		ID = Guid.NewGuid()
	End Sub

	Public Overridable Sub Copy(ByVal Source As ObjectBase)
		' Copy also takes the source's ID, so both objects then share one identity.
		ID = Source.ID
		Name = Source.Name
	End Sub
End Class
End Namespace
