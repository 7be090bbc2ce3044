' Lets the user view and edit a hazop document's setup roles in a grid whose cells are filled
' through CellValueNeeded and written back through CellValuePushed, so the roles collection is the
' only store of values. LoadData must run before the grid is used, because every handler indexes
' the roles field by grid row. DisableCell decides which cells are editable, and the painting,
' begin-edit and push handlers all ask it, so builtin roles keep their list names and custom roles
' have no alternate name. Add and delete change the collection and the grid rows together, keeping
' row N matched to role N.
Imports Calbezo.Hazop.Data

Public Class ControlSetupRolesDetail
    Inherits ControlBase


    ''' <summary>
    ''' Grid row N shows the role at position N here; every handler relies on that match.
    ''' </summary>
    Private roles As Data.SetupRoles


    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit setup roles")
        End Get
    End Property

    ''' <summary>
    ''' Handlers are attached after InitializeComponent so the grid and buttons already exist; both
    ''' buttons share one click handler that tells them apart by sender.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()

        AddHandler dtgGrid.CellValueNeeded, AddressOf dtgGrid_CellValueNeeded
        AddHandler dtgGrid.CellValuePushed, AddressOf dtgGrid_CellValuePushed
        AddHandler dtgGrid.CellPainting, AddressOf dtgGrid_CellPainting
        AddHandler dtgGrid.CellBeginEdit, AddressOf dtgGrid_CellBeginEdit
        AddHandler dtgGrid.SelectionChanged, AddressOf dtgGrid_SelectionChanged
        AddHandler dtgGrid.CellValidating, AddressOf dtgGrid_CellValidating

        AddHandler btnAdd.Click, AddressOf btnAddDelete_Click
        AddHandler btnDelete.Click, AddressOf btnAddDelete_Click
    End Sub
    Public Overloads Sub LoadData(ByVal hazopData As Data.Hazop)

        MyBase.LoadData(hazopData, Nothing)

        Me.roles = hazopData.Setup.SetupRoles

        ' Rows are added blank and only their count matters, which must equal roles.Count; each
        ' cell's text comes later from CellValueNeeded.
        Me.dtgGrid.Rows.Clear()

        For Each setupRole As Role In Me.roles
            dtgGrid.Rows.Add()
        Next

        RefreshControls()

        ' Reset after filling the grid so freshly loaded data is not treated as an edit.
        IsModified = False

    End Sub
    Public Overrides Function SaveData() As Boolean

        If Not (IsModified = True) Then
            Return True
        End If

        ' Edits were already written into the roles collection as cells were pushed, so saving
        ' only records an undo step; the result is True in both branches.
        UpdateUndo()

        Return True

    End Function

    Private Sub dtgGrid_CellValueNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)

        Try
            ' Column 0 shows a custom role's own name or the translated list name of a builtin
            ' mode, column 1 shows Yes for builtin and No for custom, and column 2 shows the
            ' alternate name.
            If e.ColumnIndex = 0 Then
                If Me.roles(e.RowIndex).Mode = Role.ModeOptions.Custom Then
                    e.Value = Me.roles(e.RowIndex).Name
                Else
                    e.Value = Role.GetModeListItems(New Translation()).FindByValue(Me.roles(e.RowIndex).Mode).Name
                End If
            ElseIf e.ColumnIndex = 1 Then
                If Me.roles(e.RowIndex).Mode = Role.ModeOptions.Custom Then
                    e.Value = Translation.TranslateText("No")
                Else
                    e.Value = Translation.TranslateText("Yes")
                End If
            ElseIf e.ColumnIndex = 2 Then
                e.Value = Me.roles(e.RowIndex).AlternateName
            End If


        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub
    Private Sub dtgGrid_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            ' Skips any row index past the end of the collection, which has no role to write into.
            If e.RowIndex < Me.roles.Count Then

                ' Values pushed into read-only cells are dropped, so a builtin role's name or a
                ' custom role's alternate name is never changed here.
                If Me.DisableCell(e.RowIndex, e.ColumnIndex) Then
                    Exit Sub
                End If

                If e.ColumnIndex = 0 Then
                    Me.IsModified = True
                    Me.roles(e.RowIndex).Name = CStr(e.Value)
                ElseIf e.ColumnIndex = 2 Then
                    Me.IsModified = True
                    Me.roles(e.RowIndex).AlternateName = CStr(e.Value)
                End If
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub dtgGrid_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        Try
            ' Row -1 is the header row; only role rows are shaded grey when DisableCell reports
            ' them as read-only.
            If e.RowIndex < Me.roles.Count And e.RowIndex > -1 Then
                If Me.DisableCell(e.RowIndex, e.ColumnIndex) Then
                    e.CellStyle.BackColor = System.Drawing.Color.LightGray
                End If
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub dtgGrid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
        Try
            If Me.DisableCell(e.RowIndex, e.ColumnIndex) Then
                e.Cancel = True
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub dtgGrid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        Try
            If e.RowIndex > -1 Then
                Me.dtgGrid.Rows(e.RowIndex).ErrorText = ""

                ' Only a custom role's name is checked. The name is compared case-insensitively
                ' against the other roles, matched by ID so the role does not clash with itself,
                ' and against the builtin list names. For example, typing "New Role" while another
                ' role is named "new role" cancels the edit. If both checks fail, the builtin-name
                ' message replaces the duplicate message.
                If e.ColumnIndex = 0 And e.RowIndex > -1 Then
                    If Me.roles(e.RowIndex).Mode = Data.Role.ModeOptions.Custom Then
                        ' Check for name
                        Dim duplicateRole As Data.Role = (From role As Data.Role In Me.roles _
                                                          Where role.Name.ToLower = e.FormattedValue.ToString.ToLower And role.ID <> Me.roles(e.RowIndex).ID _
                                                          Select role).SingleOrDefault()
                        If duplicateRole IsNot Nothing Then
                            e.Cancel = True
                            Me.dtgGrid.Rows(e.RowIndex).ErrorText = Translation.TranslateText("The custom role name must be unique.")
                        End If

                        Dim builtinRole As Reporting.ListItem = (From listItem As Reporting.ListItem In Data.Role.GetModeListItems(New Translation()) _
                                                                 Where listItem.Name.ToLower = e.FormattedValue.ToString.ToLower _
                                                                 Select listItem).SingleOrDefault()
                        If builtinRole IsNot Nothing Then
                            e.Cancel = True
                            Me.dtgGrid.Rows(e.RowIndex).ErrorText = Translation.TranslateText("The custom role name must not be the same as a builtin role.")
                        End If
                    End If
                End If
            End If


        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Private Sub btnAddDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' New roles are always custom, so they can be renamed and deleted. On delete, the role
            ' is removed first and then the grid row, both at the selected row's index.
            If sender Is btnAdd Then
                Me.roles.Add(New Role(Me.roles.MakeUniqueName("new role"), Data.Role.ModeOptions.Custom))
                Me.dtgGrid.Rows.Add()
            Else
                ' Delete
                Me.roles.Remove(Me.roles(Me.dtgGrid.SelectedRows(0).Index))
                Me.dtgGrid.Rows.RemoveAt(Me.dtgGrid.SelectedRows(0).Index)
            End If
            Me.IsModified = True
        Catch ex As ApplicationException
            AppUtilities.ShowMessage(ex.Message)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub
    Private Sub dtgGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RefreshControls()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Column 1 is never editable, column 0 only for custom roles and column 2 only for builtin
    ''' roles; any other column is editable.
    ''' </summary>
    Private Function DisableCell(ByVal rowIndex As Integer, ByVal columnIndex As Integer) As Boolean
        If columnIndex = 0 Then
            If Me.roles(rowIndex).Mode <> Data.Role.ModeOptions.Custom Then
                Return True
            End If
        ElseIf columnIndex = 1 Then
            ' Always disabled
            Return True
        ElseIf columnIndex = 2 Then
            If Me.roles(rowIndex).Mode = Data.Role.ModeOptions.Custom Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Delete is enabled only while a custom role is selected, so builtin roles cannot be removed.
    ''' When nothing is selected it stays off, which the delete branch needs because it reads
    ''' SelectedRows(0).
    ''' </summary>
    Private Sub RefreshControls()
        btnDelete.Enabled = False

        If dtgGrid.SelectedRows.Count > 0 Then
            If roles(dtgGrid.SelectedRows(0).Index).Mode = Role.ModeOptions.Custom Then
                btnDelete.Enabled = True
            End If
        End If
    End Sub

End Class
