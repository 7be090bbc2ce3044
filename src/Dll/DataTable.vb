' Pairs a list of column definitions with a list of rows. DataSet.Read fills both so that each
' row's Values line up with Columns by index.
Namespace Dll
  Public Class DataTable
    Public Property Id As String
    Public Property Description As String
    Private m_Columns As New List(Of DataColumn)
    Private m_Rows As New List(Of DataRow)

    Public ReadOnly Property Columns() As List(Of DataColumn)
      Get
        Return m_Columns
      End Get
    End Property


    Public ReadOnly Property Rows() As List(Of DataRow)
      Get
        Return m_Rows
      End Get
    End Property
  End Class
End Namespace
