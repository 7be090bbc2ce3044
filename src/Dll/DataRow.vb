' Holds one row's values, in the same order as the table's columns.
Namespace Dll
  Public Class DataRow
    Private m_Values As New List(Of DataValue)
    ReadOnly Property Values As List(Of DataValue)
      Get
        Return m_Values
      End Get
    End Property
  End Class
End Namespace
