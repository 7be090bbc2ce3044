Imports System.Windows.Forms
Imports Calbezo.Hazop.Data

''' <summary>
'''   Represents a column that hosts Risk Ranking Matrix Value Cells
''' </summary>
''' <remarks></remarks>
Public Class RiskRankingMatrixValueColumn
    Inherits System.Windows.Forms.DataGridViewColumn

    ''' <summary>
    ''' Both lists must be set before cells paint or edit. Each matrix value names its output value
    ''' through OutputFieldValueID.
    ''' </summary>
    Public OutputFieldValues As RiskRankingOutputFieldValues
    Public MatrixValues As RiskRankingMatrixValues

#Region "Properties"

    Public Overrides Property CellTemplate() As System.Windows.Forms.DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridViewCell)

            ' Ensure that the cell used for the template is a RiskRankingMatrixValueCell
            If value IsNot Nothing AndAlso Not GetType(RiskRankingMatrixValueCell).IsAssignableFrom(value.[GetType]()) Then

                Throw New InvalidCastException("Must be a Risk Ranking Matrix Value Cell")

            End If

            MyBase.CellTemplate = value

        End Set
    End Property

#End Region

    ''' <summary>
    ''' Cells in this column are cloned from a RiskRankingMatrixValueCell template.
    ''' </summary>
    Public Sub New()

        ' Call parent
        MyBase.New(New RiskRankingMatrixValueCell())


    End Sub

End Class
