' A dialog for editing a list of values: the grid is loaded with the full values, a subset and a
' parent ID, and the Add and Delete buttons pass straight to the grid. Delete stays off while the
' dialog is locked or nothing is selected. Every close path must pass validation before the dialog
' will close.
Imports Calbezo.Hazop.Data
Imports Calbezo.Reporting
Public Class FormSelectValues
    ''' <summary>
    ''' Set once in the constructor and read by the selection handler, which keeps Delete disabled
    ''' whatever is selected.
    ''' </summary>
    Private m_Locked As Boolean
    Public Sub New(ByVal Parent As System.Windows.Forms.Control, ByVal Values As Values, ByVal SubsetValues As Values, ByVal ParentID As Guid, ByVal Locked As Boolean)
        ' Stored before the grid is loaded, so the selection handler sees the right value whenever
        ' it runs.
        Me.m_Locked = Locked
        Me.InitializeComponent()
        Calbezo.Reporting.Service.SetFormLanguage(DirectCast(Me, Form), False)
        ctlValueGrid.Load(Values, SubsetValues, ParentID)
        ' Placed after InitializeComponent, so Me.Size is the final size used to centre the dialog
        ' on Parent.
        Me.DesktopLocation = Calbezo.Reporting.Service.FormDesktopPosition(Parent, Me.Size, TextAlignment.HorizontalAlignment.Centre, TextAlignment.VerticalAlignment.Centre)
        ' When locked, the status label gives the reason Delete is unavailable; otherwise the
        ' label is hidden.
        If Me.m_Locked Then
            Me.lblStatus.Text = Translation.TranslateText("Delete locked by study records.")
        Else
            Me.lblStatus.Visible = False
        End If
        Me.ctlValueGrid.ShowRowErrorsEx = False
        Me.ctlValueGrid.ShowRowErrors = True
    End Sub
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Try
            ctlValueGrid.Add()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        Try
            ctlValueGrid.Delete()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Try
            ' OK is set first, but Close still runs FormClosing, which can cancel and keep the
            ' dialog open.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub FormSelectValues_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Runs on every close path, including the title bar, so invalid input keeps the dialog
            ' open. Mono does not implement Validate; ending the grid's edit runs its checks there.
            If Not Me.Validate() OrElse Not CType(ctlValueGrid, DataGridView).EndEdit() Then
                e.Cancel = True
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    Private Sub ctlValueGrid_SelectionUpdated(ByVal sender As Object, ByVal e As SelectionEventArgs) Handles ctlValueGrid.SelectionUpdated
        ' v7.0.0: Locking
        If m_Locked Then
            Me.btnDelete.Enabled = False

            ' v7.0.0: Disable Delete button when no items selected
        ElseIf e.Count > 0 Then
            Me.btnDelete.Enabled = True
        Else
            Me.btnDelete.Enabled = False
        End If
    End Sub
    Private Sub ctlValuesGrid_ShowRowErrors(ByVal sender As Object, ByVal e As DataGridRowErrorEventArgs)
        Try
            ' The tooltip is anchored to the grid at e.Location; any other event hides it.
            If e.Show Then
                tipTooltip.Show(e.ErrorText, ctlValueGrid, e.Location)
                Return
            End If
            tipTooltip.Hide(ctlValueGrid)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
End Class
