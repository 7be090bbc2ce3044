' Adapts the risk ranking matrix value control so a DataGridView can host it as a cell editing
' control. The grid assigns the formatted value, row index and owning grid through the interface
' members. The formatted value is the data object itself, with no string conversion. Each user
' edit reaches the overridden OnValueChanged hook, which marks the control changed and reports the
' current cell as dirty so the grid will commit the edited object.
Imports Calbezo.Reporting

Public Class ControlRiskRankingMatrixValueEditor
    Inherits ControlRiskRankingMatrixValue
    Implements IDataGridViewEditingControl


    Dim editingDataGridView As DataGridView
    ''' <summary>
    ''' Backs EditingControlValueChanged. It starts False, becomes True on any user edit, and the
    ''' grid can reset it through the property.
    ''' </summary>
    Dim dataTypeChanged As Boolean
    Dim rowIndex As Integer

    Public Property EditingControlFormattedValue As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
        Get

            ' Returns the very object the base control mutates, so the grid receives the edited
            ' fields.
            Return Value

        End Get
        Set(ByVal value As Object)

            ' Values of any other type are ignored, so the current object stays in place.
            If TypeOf value Is Data.RiskRankingMatrixValue Then
                Me.Value = DirectCast(value, Data.RiskRankingMatrixValue)
            End If
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue

        Return Value

    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
    End Sub

    Public Property EditingControlRowIndex As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndex
        End Get
        Set(ByVal value As Integer)
            rowIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Because every key is claimed, the grid does not use keys such as arrows or Tab to move
    ''' between cells while this editor is active.
    ''' </summary>
    Public Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey

        ' This control will take all the keys.
        Return True

    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit

    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            ' False tells the grid not to move or resize the editor after a value change.
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return Me.editingDataGridView
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridView)
            Me.editingDataGridView = value
        End Set
    End Property

    Public Property EditingControlValueChanged As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return Me.dataTypeChanged
        End Get
        Set(ByVal value As Boolean)
            Me.dataTypeChanged = value
        End Set
    End Property

    Private ReadOnly Property EditingPanelCursor As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
        Get
            ' The editing panel uses whatever cursor this control currently has.
            Return Cursor
        End Get
    End Property


    Public Sub New()
        MyBase.New()
        ' A fresh editor counts as unchanged until the user edits something.
        dataTypeChanged = False

    End Sub

    ''' <summary>
    ''' Called from the base change handler, so any exception here ends up in its exception dialog.
    ''' </summary>
    Protected Overrides Sub OnValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' Marking the change first lets EditingControlValueChanged report True when the grid later
        ' decides whether to commit.
        dataTypeChanged = True

        ' Notify the DataGridView that the contents of the cell have changed.
        EditingControlDataGridView.NotifyCurrentCellDirty(True)

    End Sub

End Class
