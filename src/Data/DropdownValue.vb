' Wraps a single string that starts empty rather than Nothing, readable by field or property.
Namespace Data

Public Class DropdownValue
  Public m_Value As String

  Public Property Value() As String
    Get
      Return m_Value
    End Get
    Set(ByVal NewValue As String)
      m_Value = NewValue
    End Set
  End Property

  Public Sub New()
    Me.Value = ""
  End Sub
End Class

End Namespace
