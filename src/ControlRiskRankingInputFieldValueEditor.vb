''' <summary>
''' Hosts the dropdown as a DataGridView cell editor. The cell value is the selected Guid.
''' </summary>
Public Class ControlRiskRankingInputFieldValueEditor
    Inherits ControlRiskRankingInputFieldValue
    Implements IDataGridViewEditingControl

#Region " Private Variables "
    ' The grid that we are embedded in
    Private ctrlDataGridView As DataGridView

    ' Indicates whether or not the value has changed in the editor,
    ' such that we will need to update the data in the cell.
    Private ctrlValueChanged As Boolean = False

    ' The row in which we are embedded.
    Private ctrlRowIndex As Integer
#End Region

#Region " Implements IDataGridViewEditingControl "
    Public Property EditingControlFormattedValue() As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Value
        End Get
        Set(ByVal Value As Object)
            ' A value that is not a Guid, such as DBNull in a new row, clears the value and the
            ' selection so that nothing from a previous row is shown or kept.
            If TypeOf Value Is Guid Then
                Me.Value = CType(Value, Guid)
            Else
                Me.Value = Guid.Empty
            End If
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Value
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        ' Only the combo gets the font. Its size is read as points whatever unit the cell font
        ' uses.
        Me.cmbInputFields.Font = New Font(dataGridViewCellStyle.Font.Name, dataGridViewCellStyle.Font.Size, _
            dataGridViewCellStyle.Font.Style, GraphicsUnit.Point)
    End Sub

    Public Property EditingControlRowIndex() As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return ctrlRowIndex
        End Get
        Set(ByVal Value As Integer)
            ctrlRowIndex = Value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Returns True for every key, so arrows and Enter go to the dropdown instead of moving the
        ' grid's current cell.
        Return True
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return ctrlDataGridView
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridView)
            ctrlDataGridView = value
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return ctrlValueChanged
        End Get
        Set(ByVal Value As Boolean)
            ctrlValueChanged = Value
        End Set
    End Property

    Private ReadOnly Property EditingPanelCursor() As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Needs EditingControlDataGridView set before any selection. Marking the cell dirty makes the
    ''' grid read GetEditingControlFormattedValue when it commits.
    ''' </summary>
    Protected Overrides Sub OnValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Notify the DataGridView that the contents of the cell
        ' have changed.
        ctrlValueChanged = True
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        Me.EditingControlDataGridView.Invalidate()

    End Sub

End Class
