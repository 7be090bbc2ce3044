' Wraps one cell's value as an untyped Object.
Namespace Dll
  Public Class DataValue
    Private m_Value As Object
    Public Property Value() As Object
      Get
        Return m_Value
      End Get
      Set(ByVal value As Object)
        m_Value = value
      End Set
    End Property
  End Class
End Namespace
