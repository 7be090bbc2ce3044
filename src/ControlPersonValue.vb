''' <summary>
''' Shows a person's label in a text box and lets the user pick another person from a selection
''' dialog, keeping the chosen person's ID. Initialise must be called first, because both the label
''' lookup and the selection dialog use the Hazop data it stores. After a confirmed pick,
''' OnValueChanged is called. It does nothing here, but ControlPersonValueEditor overrides it to
''' record the change and mark the grid's current cell dirty. The editor implements
''' IDataGridViewEditingControl so that a DataGridView can host the control, and it passes the
''' person ID as the cell's formatted value in both directions.
''' </summary>
Public Class ControlPersonValue

#Region " Variables "

    Private mrData As Hazop.Data.Hazop
    Private mrPersonID As Guid
#End Region

#Region " Properties "
    ''' <summary>
    ''' Setting PersonID only stores the ID and leaves the text box as it was; only Initialise and
    ''' OnSelect update the shown label.
    ''' </summary>
    Public Property PersonID() As Guid
        Get
            Return mrPersonID
        End Get
        Set(ByVal value As Guid)
            mrPersonID = value
        End Set
    End Property
#End Region

    ''================================================================================
    '' New
    ''================================================================================
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler btnSelect.Click, AddressOf Me.OnSelect

    End Sub

    Public Sub Initialise(ByVal HazopData As Data.Hazop, ByVal PersonID As Guid)

        mrData = HazopData
        mrPersonID = PersonID

        ' An empty Guid means no person and leaves the text blank. Any other ID is looked up in
        ' the Hazop's persons to build the label that is shown.
        If PersonID <> Guid.Empty Then
            txtText.Text = mrData.Persons.FindByID(PersonID).Label(mrData)
        Else
            txtText.Text = ""
        End If
    End Sub

    Private Sub OnSelect(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The Using block disposes the dialog once it closes. Cancel, or any result other than
            ' OK, keeps the previous ID and text.
            Using f As New FormSelectCompany(ControlCompanies.DisplayMode.SelectPerson, mrData, Nothing)
                If f.ShowDialog(Me) = DialogResult.OK Then
                    mrPersonID = f.ID
                    txtText.Text = mrData.Persons.FindByID(f.ID).Label(mrData)
                    ' This runs only after a confirmed selection, including when the same person
                    ' is picked again, so a cancelled dialog never marks a grid cell dirty.
                    Me.OnValueChanged(Me, New EventArgs)
                End If
            End Using

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This hook does nothing in the base class, so the control used on its own sends no
    ''' notification.
    ''' </summary>
    Protected Overridable Sub OnValueChanged(ByVal sender As Object, ByVal eventargs As EventArgs)

    End Sub

End Class

Public Class ControlPersonValueEditor
    Inherits ControlPersonValue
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
    ''' <summary>
    ''' The grid passes the cell value in through the setter. Anything that is not a Guid, such as
    ''' DBNull, is ignored and the previous ID is kept, and the displayed text is not refreshed. The
    ''' getter returns the Guid that the grid writes back to the cell.
    ''' </summary>
    Public Property EditingControlFormattedValue() As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return PersonID
        End Get
        Set(ByVal Value As Object)
            If TypeOf Value Is Guid Then
                Me.PersonID = CType(Value, Guid)
            End If
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return PersonID
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        ' Copies the cell font's name, size and style in points onto the whole control.
        Me.Font = New Font(dataGridViewCellStyle.Font.Name, dataGridViewCellStyle.Font.Size, _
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

    ''' <summary>
    ''' Returning True for every key keeps all keystrokes in the control, including navigation keys
    ''' that the grid would otherwise handle.
    ''' </summary>
    Public Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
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

    ''' <summary>
    ''' Because this is private, it is reachable only through the interface; it reports the
    ''' control's own cursor.
    ''' </summary>
    Private ReadOnly Property EditingPanelCursor As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

#End Region

    Protected Overrides Sub OnValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Notify the DataGridView that the contents of the cell
        ' have changed.
        ctrlValueChanged = True
        ' Marking the cell dirty lets the grid commit the new ID. EditingControlDataGridView must
        ' already be set by the grid when a selection is confirmed.
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)

    End Sub
End Class
