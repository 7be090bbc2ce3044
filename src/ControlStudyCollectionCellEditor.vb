''' <summary>
''' Lets a grid cell hold a reference to one item of ObjectBases, shown by its name in the inherited
''' text box. SetSelectedGuid stores the GuidEx and writes the matching item's name into TextValue,
''' or empty text when there is no selection. EditingControlFormattedValue looks the name up again
''' from the stored ID. Both typed changes and assignments from the grid set the changed flag and
''' mark the current cell dirty. ObjectBases must be set before a non-empty GuidEx is selected or
''' read, because the name lookup goes through it.
''' </summary>
Friend Class ControlStudyCollectionCellEditor
    Inherits Calbezo.Hazop.ControlGridTextbox
    Implements IDataGridViewEditingControl

    Friend ObjectBases As Calbezo.Hazop.Data.ObjectBaseCollection
    Private m_GuidEx As Calbezo.Hazop.Data.GuidEx

    Public Function GetSelectedGuid() As Calbezo.Hazop.Data.GuidEx
        Return m_GuidEx
    End Function

    Public Sub SetSelectedGuid(ByVal Value As Calbezo.Hazop.Data.GuidEx)
        Me.m_GuidEx = Value
        ' Nothing and an empty Guid are treated alike, as no selection.
        If Value Is Nothing OrElse Value.ID = System.Guid.Empty Then
            Me.TextValue = ""
        Else
            Me.TextValue = Me.ObjectBases.FindByID(Me.m_GuidEx.ID).Name
        End If
    End Sub

    Public Sub New()
    End Sub

    Public Sub StartEditing()
        Me.Initialise()
    End Sub

#Region "IDataGridViewEditingControl Implementation"

    Property EditingControlFormattedValue() As Object Implements  _
    IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            If Me.m_GuidEx Is Nothing OrElse Me.m_GuidEx.ID = System.Guid.Empty Then
                Return ""
            End If
            Return Me.ObjectBases.FindByID(Me.m_GuidEx.ID).Name
        End Get
        Set(ByVal value As Object)
            ' Every assignment from the grid counts as a change, even one equal to the current
            ' value.
            Me.m_EditingControlValueChanged = True
            Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)

            If value = "" Then
                ' Only empty text clears the selection; other text leaves the stored GuidEx as it
                ' is.
                Me.SetSelectedGuid(Nothing)
            End If

        End Set
    End Property

    Function GetEditingControlFormattedValue( _
        ByVal context As DataGridViewDataErrorContexts) As Object _
        Implements IDataGridViewEditingControl.GetEditingControlFormattedValue

        ' Returns the displayed text rather than a fresh lookup, so it reflects what is currently
        ' in the text box.
        Return TextValue

    End Function

    Sub ApplyCellStyleToEditingControl( _
        ByVal dataGridViewCellStyle As DataGridViewCellStyle) _
        Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl

        Me.Font = dataGridViewCellStyle.Font
        Me.BackColor = dataGridViewCellStyle.BackColor

    End Sub

    Property EditingControlRowIndex() As Integer Implements  _
    IDataGridViewEditingControl.EditingControlRowIndex

    Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean _
    Implements IDataGridViewEditingControl.EditingControlWantsInputKey

        ' Masking with Keys.KeyCode drops the modifier bits, so Shift+Left is matched as Left.
        ' Navigation keys, Enter and Tab stay with the text box.
        Select Case keyData And Keys.KeyCode
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown, Keys.Enter, Keys.Shift

                Return True
            Case Keys.Tab
                Return True
            Case Else

                ' Any other key goes to the text box only when the grid does not want it.
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit

        ' Mono's grid leaves focusing the editing control to the control itself.
        If AppUtilities.IsMonoRuntime Then Me.txtText.Focus()
        If selectAll Then
            Me.txtText.SelectAll()
        Else
            Me.txtText.SelectionStart = Me.txtText.ToString().Length
        End If
    End Sub

    ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
        Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange

        Get
            ' Asks the grid to reposition the editing control when the value changes.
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

    Protected Overrides Sub OnValueChanged(ByVal eventargs As System.EventArgs)
        ' Reached through the inherited TextChanged handling, so text set by SetSelectedGuid or
        ' re-run by Initialise also marks the cell dirty.
        m_EditingControlValueChanged = True
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
    End Sub

End Class
