Imports System.Windows.Forms
Imports Calbezo.Hazop.Data

''' <summary>
'''  Represents a column that hosts Person Cells
''' </summary>
''' <remarks></remarks>
Public Class PersonColumn
    Inherits System.Windows.Forms.DataGridViewColumn

    ''' <summary>
    ''' Every cell in the column shares this list for label lookup and editor setup. Assign it
    ''' before the grid paints or edits.
    ''' </summary>
    Private _Persons As Persons


#Region "Properties"

    Public Property Persons() As Persons
        Get

            Return _Persons

        End Get

        Set(ByVal value As Persons)

            _Persons = value

        End Set
    End Property

    Public Overrides Property CellTemplate() As System.Windows.Forms.DataGridViewCell
        Get

            Return MyBase.CellTemplate


        End Get
        Set(ByVal value As System.Windows.Forms.DataGridViewCell)

            ' Ensure that the cell used for the template is a PersonCell.
            If value IsNot Nothing AndAlso Not GetType(PersonCell).IsAssignableFrom(value.[GetType]()) Then

                Throw New InvalidCastException("Must be a PersonCell")

            End If

            MyBase.CellTemplate = value

        End Set
    End Property


#End Region

    ''' <summary>
    ''' Cells in this column are cloned from a PersonCell template.
    ''' </summary>
    Public Sub New()

        ' Call parent
        MyBase.New(New PersonCell())

    End Sub

End Class
