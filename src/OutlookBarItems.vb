''' <summary>
''' Typed list of OutlookBarItem built on CollectionBase. Each member forwards to the inner List, so
''' indexing, inserting and removing follow that list's rules. Add returns the new item's position.
''' </summary>
Public Class OutlookBarItems
	Inherits System.Collections.CollectionBase
	Default Public Property Item(ByVal index As Integer) As OutlookBarItem
		Get
			Return CType(List(index), OutlookBarItem)
		End Get
		Set(ByVal Value As OutlookBarItem)
			List(index) = Value
		End Set
	End Property

	Public Function Add(ByVal value As OutlookBarItem) As Integer
		Return List.Add(value)
	End Function

	Public Function IndexOf(ByVal value As OutlookBarItem) As Integer
		Return List.IndexOf(value)
	End Function

	Public Sub Insert(ByVal index As Integer, ByVal value As OutlookBarItem)
		List.Insert(index, value)
	End Sub

	Public Sub Remove(ByVal value As OutlookBarItem)
		List.Remove(value)
	End Sub
End Class
