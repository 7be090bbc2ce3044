''' <summary>
''' Pairs a name with a source string. The constructor sets both through the properties, and both
''' remain writable afterwards.
''' </summary>
Public Class ProjectCollectionSelectName
	Private m_Name As String
	Private m_Source As String

	Public Property Name() As String
		Get
			Return Me.m_Name
		End Get
		Set(ByVal Value As String)
			Me.m_Name = Value
		End Set
	End Property

	Public Property Source() As String
		Get
			Return Me.m_Source
		End Get
		Set(ByVal Value As String)
			Me.m_Source = Value
		End Set
	End Property

	Public Sub New(ByVal name As String, ByVal source As String)
		Me.Name = name
		Me.Source = source
	End Sub
End Class
