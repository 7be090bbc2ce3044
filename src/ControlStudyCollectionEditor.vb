''' <summary>
''' Hosts the inherited study-collection control as a DataGridView editing control, exchanging the
''' cell value as a Calbezo.Hazop.Data.GuidExs through CollectionGuids. The inherited OnValueChanged
''' hook is overridden to set the changed flag and mark the current cell dirty, which lets the outer
''' grid commit edits. GetEditOnCellEntry and SetEditOnCellEntry pass straight through to the inner
''' dtgGrid. OnLoad hands the child controls to Calbezo.Reporting.Service.SetControlsLanguage after
''' the base load.
''' </summary>
Friend Class ControlStudyCollectionEditor
    Inherits Calbezo.Hazop.ControlStudyCollection
    Implements IDataGridViewEditingControl

#Region "IDataGridViewEditingControl Implementation"

    Property EditingControlFormattedValue() As Object Implements  _
    IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return CollectionGuids
        End Get
        Set(ByVal value As Object)

            ' Anything that is not a GuidExs, Nothing included, leaves the current collection
            ' unchanged.
            If TypeOf value Is Calbezo.Hazop.Data.GuidExs Then
                CollectionGuids = CType(value, Calbezo.Hazop.Data.GuidExs)
            End If

        End Set
    End Property

    Public Function GetEditOnCellEntry() As Boolean
        Return dtgGrid.EditOnCellEntry
    End Function

    Public Sub SetEditOnCellEntry(ByVal value As Boolean)
        dtgGrid.EditOnCellEntry = value
    End Sub

    Function GetEditingControlFormattedValue( _
        ByVal context As DataGridViewDataErrorContexts) As Object _
        Implements IDataGridViewEditingControl.GetEditingControlFormattedValue

        Return CollectionGuids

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

        ' Modifier bits are masked off first. Arrows, paging keys, Home, End, Enter and Tab are
        ' all kept by this control rather than the outer grid.
        Select Case keyData And Keys.KeyCode
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown, Keys.Enter, Keys.Shift, Keys.Tab

                Return True
            Case Keys.Return
                Return True
            Case Else

                ' Any other key stays here only when the outer grid does not want it.
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit

    End Sub

    ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
        Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange

        Get
            ' Asks the outer grid to reposition the editing control after each value change.
            Return True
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


    Protected Overrides Sub OnValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The flag is set before the notification, so the grid already reads
        ' EditingControlValueChanged as True.
        m_EditingControlValueChanged = True
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
    End Sub


    Public Sub New()

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Called after MyBase.OnLoad, so it acts on the controls as the base load leaves them.
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, False)
    End Sub

End Class
