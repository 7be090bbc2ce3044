' Typed list built on CollectionBase, where every member forwards to List. Since no hook is
' overridden, adding Nothing is rejected by the base class, and a foreign object put in through
' the untyped IList surface makes Item's cast throw.
Namespace Data

Public Class DropdownValues
  Inherits System.Collections.CollectionBase


  Default Public Overloads Property Item(ByVal Index As Integer) As DropdownValue
    Get
      Return CType(List.Item(Index), DropdownValue)
    End Get
    Set(ByVal Value As DropdownValue)
      List.Item(Index) = Value
    End Set
  End Property

  Public Overloads Function Add(ByVal Value As DropdownValue) As Integer
    Return List.Add(Value)
  End Function

  Public Overloads Function IndexOf(ByVal Value As DropdownValue) As Integer
    Return List.IndexOf(Value)
  End Function

  Public Overloads Sub Insert(ByVal Index As Integer, ByVal Value As DropdownValue)
    List.Insert(Index, Value)
  End Sub

  Public Overloads Sub Remove(ByVal Value As DropdownValue)
    List.Remove(Value)
  End Sub

End Class

End Namespace
