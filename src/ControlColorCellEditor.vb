''' <summary>
''' Hosts the colour picker inside a DataGridView cell by giving ControlColor the grid's
''' editing-control contract. The grid reads and writes the cell value through
''' EditingControlFormattedValue as a Calbezo.Reporting.Color. When the user accepts a colour, the
''' overridden OnValueChanged sets the changed flag and marks the current grid cell dirty, so the
''' grid knows to commit the new value.
''' </summary>
Friend Class ControlColorCellEditor
    Inherits Calbezo.Hazop.ControlColor
    Implements IDataGridViewEditingControl

#Region "IDataGridViewEditingControl Implementation"

    Property EditingControlFormattedValue() As Object Implements  _
    IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Color
        End Get
        Set(ByVal value As Object)

            ' Values of any other type, Nothing included, are ignored and the current colour
            ' stays.
            If TypeOf value Is Calbezo.Reporting.Color Then
                Me.Color = CType(value, Calbezo.Reporting.Color)
            End If

        End Set
    End Property

    Function GetEditingControlFormattedValue( _
        ByVal context As DataGridViewDataErrorContexts) As Object _
        Implements IDataGridViewEditingControl.GetEditingControlFormattedValue

        Return Color

    End Function

    Sub ApplyCellStyleToEditingControl( _
        ByVal dataGridViewCellStyle As DataGridViewCellStyle) _
        Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl

    End Sub

    Property EditingControlRowIndex() As Integer Implements  _
    IDataGridViewEditingControl.EditingControlRowIndex

    Function EditingControlWantsInputKey(ByVal keyData As Keys,  _
        ByVal dataGridViewWantsInputKey As Boolean) As Boolean _
        Implements IDataGridViewEditingControl.EditingControlWantsInputKey

        ' Claims every key, so the grid handles no navigation keys while this editor is active.
        Return True
    End Function

    Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit

    End Sub

    ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
        Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange

        Get
            ' Picking a colour does not change the editor's layout, so the grid is not asked to
            ' reposition it.
            Return False
        End Get
    End Property

    Property EditingControlDataGridView() As DataGridView Implements _
        IDataGridViewEditingControl.EditingControlDataGridView

    Property EditingControlValueChanged() As Boolean Implements _
        IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return m_EditingControlValueChanged
        End Get
        Set(ByVal value As Boolean)
            m_EditingControlValueChanged = value
        End Set
    End Property

    ReadOnly Property EditingPanelCursor() As Cursor Implements _
        IDataGridViewEditingControl.EditingPanelCursor

        Get
            Return MyBase.Cursor
        End Get
    End Property

    Private m_EditingControlValueChanged As Boolean = False

#End Region   ' IDataGridViewEditingControl implementation

    Protected Overrides Sub OnValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The flag is set first so that it already reads True when the grid handles the dirty
        ' notification.
        m_EditingControlValueChanged = True
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
    End Sub

End Class
