Imports System.Windows.Forms
Imports Calbezo.Hazop.Data

''' <summary>
'''   Represents a column that hosts Risk Ranking Input Field Value Cells
''' </summary>
''' <remarks></remarks>
Public Class RiskRankingInputFieldValueColumn
    Inherits System.Windows.Forms.DataGridViewColumn

    ''' <summary>
    ''' Feeds the editor list, and also the names shown when ValuesEx is Nothing. Set it before
    ''' cells edit or paint.
    ''' </summary>
    Public Values As Values
    ''' <summary>
    ''' Optional. When it is set, only the names shown come from here, and the editor still lists
    ''' Values.
    ''' </summary>
    Public ValuesEx As Values

#Region "Properties"

    Public Overrides Property CellTemplate() As System.Windows.Forms.DataGridViewCell

        Get
            Return MyBase.CellTemplate

        End Get
        Set(ByVal value As System.Windows.Forms.DataGridViewCell)

            ' Ensure that the cell used for the template is a RiskRankingInputFieldValueCell
            If value IsNot Nothing AndAlso Not GetType(RiskRankingInputFieldValueCell).IsAssignableFrom(value.[GetType]()) Then

                Throw New InvalidCastException("Must be a Risk Ranking Input Field Value Cell")

            End If

            MyBase.CellTemplate = value

        End Set
    End Property

#End Region

    Public Sub New()

        ' Call parent
        MyBase.New(New RiskRankingInputFieldValueCell())


    End Sub

End Class
