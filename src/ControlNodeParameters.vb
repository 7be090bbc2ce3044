' Shows a grid of the current node's parameters or deviations and lets the user tick which ones
' the study uses. The setup flag UseParameterGuideWords picks the list, and every member branches
' on that same flag. LoadData must run first: it fills the subset field and sets the row count.
' The grid's cell events then read and write that subset by row index. Each tick marks the control
' as modified and raises SelectionChanged with the item's ID and the new state.
Imports Calbezo.Hazop.Data
Imports Calbezo.Hazop.DataBinding
Imports Calbezo.Reporting
Public Class ControlNodeParameters
    Inherits ControlBase


    Public Event SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)

#Region " Variables "

    ''' <summary>
    ''' Filled by LoadData only when parameter guide words are used; grid row i maps to item i of
    ''' this subset.
    ''' </summary>
    Private _NodeParameters As NodeParameters
    ''' <summary>
    ''' Filled by LoadData only when guide words are off, mapped to grid rows the same way as
    ''' _NodeParameters.
    ''' </summary>
    Private _NodeDeviations As NodeDeviations
    Private _DataBindings As New DataBindings
#End Region

#Region " Methods "

    Sub New()
        InitializeComponent()
        Service.SetControlsLanguage(Controls, True)
        ' Grid cells are not bound to data; their values come from these handlers, which index the
        ' subsets loaded in LoadData.
        AddHandler NodeParameterDataGridView.CellValueNeeded, AddressOf CellValueNeeded
        AddHandler NodeParameterDataGridView.CellValuePushed, AddressOf CellValuePushed

    End Sub

    Public Overrides Sub LoadData(ByVal HazopData As Hazop.Data.Hazop, ByVal ObjectData As Hazop.Data.ObjectBase)

        CreateCustomControls(HazopData, Nothing, _DataBindings, Nothing, Nothing)

        'Populate controls from the data
        '-------------------------------
        _DataBindings.Clear(True)
        Initialise(ObjectData, _DataBindings, Nothing)


        _DataBindings.Load(ObjectData)

        '- Populate custom controls with data
        '------------------------------------
        Dim Node As Node = DirectCast(ObjectData, Node)

        ' Rows are added empty and their content comes from CellValueNeeded. For example, 3
        ' parameters give 3 rows, and row 2 shows _NodeParameters(2). The Count check matters
        ' because Rows.Add with a count of 0 throws.
        NodeParameterDataGridView.Rows.Clear()
        If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
            _NodeParameters = HazopData.NodeParameters.GetSubset(NodeParameters.Mode.ByNode, Node.ID)
            If _NodeParameters.Count > 0 Then NodeParameterDataGridView.Rows.Add(_NodeParameters.Count)
            NodeParameterDataGridView.Columns(0).HeaderText = Translation.TranslateText("Parameter")
        Else
            _NodeDeviations = HazopData.NodeDeviations.GetSubset(NodeDeviations.Mode.ByNode, Node.ID)
            If _NodeDeviations.Count > 0 Then NodeParameterDataGridView.Rows.Add(_NodeDeviations.Count)
            NodeParameterDataGridView.Columns(0).HeaderText = Translation.TranslateText("Deviation")
        End If

        If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
            lblTitle.Text = Translation.TranslateText("Select the parameters to be used in the study for this node") & ":"
        Else
            lblTitle.Text = Translation.TranslateText("Select the deviation to be used in the study for this node") & ":"
        End If
        ' Reset after populating so that loading data does not count as a user edit.
        IsModified = False

    End Sub

    ''' <summary>
    ''' Only column 1, the selection box, is written back. The new value goes to the subset item at
    ''' the same row, and the item's ID goes out with SelectionChanged. Errors are shown in a dialog
    ''' and are not raised from the grid event.
    ''' </summary>
    Private Sub CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            Select Case e.ColumnIndex
                Case 1 ' Selection of an element
                    IsModified = True
                    If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
                        _NodeParameters(e.RowIndex).Selected = CBool(e.Value)
                        RaiseEvent SelectionChanged(Me, New SelectedChangedEventArgs(SelectedChangedEventArgs.SelectionType.Parameter, _NodeParameters(e.RowIndex).ParameterID, CBool(e.Value)))
                    Else
                        _NodeDeviations(e.RowIndex).Selected = CBool(e.Value)
                        RaiseEvent SelectionChanged(Me, New SelectedChangedEventArgs(SelectedChangedEventArgs.SelectionType.Deviation, _NodeDeviations(e.RowIndex).DeviationID, CBool(e.Value)))
                    End If
            End Select
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Column 0 looks up the name by ID in the full parameter or deviation list. Column 1 returns
    ''' the stored Selected flag. Other columns get no value.
    ''' </summary>
    Private Sub CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            Select Case e.ColumnIndex
                Case 0 ' Name
                    If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
                        e.Value = HazopData.Parameters.FindByID(_NodeParameters(e.RowIndex).ParameterID).Name
                    Else
                        e.Value = HazopData.Deviations.FindByID(_NodeDeviations(e.RowIndex).DeviationID).Name
                    End If
                Case 1 ' Selection Box
                    If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
                        e.Value = _NodeParameters(e.RowIndex).Selected
                    Else
                        e.Value = _NodeDeviations(e.RowIndex).Selected
                    End If


            End Select
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same flag as the grid, so the undo text names whichever list is being edited.
    ''' </summary>
    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            If HazopData.Setup.SetupDeviations.UseParameterGuideWords Then
                Return Translation.TranslateText("Edit node parameters")
            Else
                Return Translation.TranslateText("Edit node deviations")
            End If
        End Get
    End Property

#End Region

End Class
