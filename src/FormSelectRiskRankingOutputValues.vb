''' <summary>
''' A dialog for editing a grid of risk ranking output field values, with add, delete and close
''' buttons. The constructor stores the lock flag, loads the grid with the full values, the subset
''' and the parent ID, and routes the grid's error tooltips to this form. Grid selection changes
''' then decide whether delete is enabled, and a set lock always keeps it disabled. The dialog
''' cannot close while validation or the grid's edit fails.
''' </summary>
Public Class FormSelectRiskRankingOutputValues

#Region " Variables "

    ''' <summary>
    ''' Set once in the constructor; when True, the status label shows the lock message and
    ''' selection updates keep delete disabled.
    ''' </summary>
    Private lockedByStudy As Boolean

#End Region

#Region " Constructor "

    Sub New(ByVal Parent As Control, _
            ByVal Values As Data.RiskRankingOutputFieldValues, _
            ByVal SubsetValues As Data.RiskRankingOutputFieldValues, _
            ByVal ParentID As Guid, _
            ByVal Locked As Boolean)

        ' Stored before ctlGrid.Load so that any SelectionUpdated raised while loading already
        ' sees the lock.
        lockedByStudy = Locked

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Apply language.
        Reporting.Service.SetFormLanguage(Me, False)

        ' Load the grid.
        ctlGrid.Load(Values, SubsetValues, ParentID)

        ' Position the form.
        Me.DesktopLocation = Reporting.Service.FormDesktopPosition(Parent, Me.Size, Reporting.TextAlignment.HorizontalAlignment.Center, Reporting.TextAlignment.VerticalAlignment.Top)

        If lockedByStudy Then
            lblStatus.Text = Translation.TranslateText("Delete locked by study records.")
        Else
            ' The label is hidden when unlocked, so it appears only to explain the lock.
            lblStatus.Visible = False
        End If

        ' Added by hand, unlike the other grid events, which use Handles; row errors then reach
        ' tipTooltip through this handler.
        AddHandler ctlGrid.ShowErrorTooltip, AddressOf ctlGrid_ShowErrorTooltip
        ctlGrid.ShowRowErrorsEx = False
        ctlGrid.ShowRowErrors = True
    End Sub

#End Region

#Region " Grid "

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            ' Grid errors go to a dialog instead of escaping the click handler.
            Me.ctlGrid.Add()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            Me.ctlGrid.Delete()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Try
            ' DialogResult is set before Close, and the FormClosing check may still cancel the
            ' close.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub FormSelectRiskRankingOutputValues_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' This runs on every close path, not only btnClose; if the focused control fails
            ' validation, the dialog stays open. Mono does not implement Validate; ending the
            ' grid's edit runs its checks there.
            If Not Me.Validate OrElse Not CType(ctlGrid, DataGridView).EndEdit() Then
                e.Cancel = True
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub updateDeleteButton()
        ' Uses only the lock flag and ignores the current selection.
        If lockedByStudy Then btnDelete.Enabled = False Else btnDelete.Enabled = True
    End Sub

    Private Sub ctlGrid_SelectionUpdated(ByVal sender As Object, ByVal e As SelectionEventArgs) Handles ctlGrid.SelectionUpdated
        If lockedByStudy Then
            btnDelete.Enabled = False
            Return
        End If

        ' A count of 2 enables delete, and a count of 0 disables it.
        If e.Count > 0 Then
            btnDelete.Enabled = True
        Else
            btnDelete.Enabled = False
        End If
    End Sub

    Private Sub ctlGrid_ShowErrorTooltip(ByVal sender As Object, ByVal e As Calbezo.Hazop.DataGridRowErrorEventArgs)
        Try
            ' Shows e.ErrorText at e.Location relative to this form, or hides the tooltip.
            If e.Show Then
                tipTooltip.Show(e.ErrorText, Me, e.Location)
            Else
                tipTooltip.Hide(Me)
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

#End Region

End Class
