''' <summary>
''' Shows a drop-down list of undo or redo actions and lets the user choose how many to apply, by
''' mouse or keyboard, reporting the choice through the SelectUndo event. LoadList must run first:
''' it fills the list from the Undo history, records the mode and history position, sizes the box
''' and selects the first row. The keyboard and mouse-move handlers grow or shrink the selection
''' from the top row, and they track its end in iCurrentItem. Two flags stop SelectedIndexChanged
''' from treating these programmatic changes as a final pick. Hiding the parent marks the choice as
''' made.
''' </summary>
Public Class ControlUndoBox
    Public Event SelectUndo(ByVal sender As Object, ByVal e As UndoEventArgs)
    ''' <summary>
    ''' True while MouseMove changes the selection, so SelectedIndexChanged ignores those changes.
    ''' </summary>
    Private bIsListBoxBeingScrolled As Boolean = False
    ''' <summary>
    ''' True while KeyDown changes the selection, for the same reason.
    ''' </summary>
    Private bIgnoreAnnoyingUndoEvents As Boolean = False
    ''' <summary>
    ''' Index of the last selected row; -1 when the list is empty.
    ''' </summary>
    Private iCurrentItem As Integer = -1
    Private bIsUndo As Boolean
    ''' <summary>
    ''' History position captured in LoadList; redo targets are counted from it.
    ''' </summary>
    Private iUndoPosition As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Fills the list for one mode and resets the selection. In undo mode row 0 is
    ''' Undo.Item(Position), and the rows run down to Item(1). In redo mode row 0 is Item(Position +
    ''' 1), and the rows run up to Item(Count - 1). Item 0 of the history is never listed.
    ''' </summary>
    Public Sub LoadList(ByVal Undo As Calbezo.Hazop.Undo.Undo, _
        ByVal IsUndo As Boolean)

        Dim iCounter As Integer
        Dim iNumberOfItems As Integer

        Try
            bIsUndo = IsUndo
            iUndoPosition = Undo.Position

            Me.lstUndo.Items.Clear()

            If bIsUndo Then
                If Undo.Position > 0 Then
                    For iCounter = Undo.Position To 1 Step -1
                        lstUndo.Items.Add(Undo.Item(iCounter))
                    Next

                    Me.lblState.Text = Translation.TranslateText("Undo last") & " 1 " & Translation.TranslateText("actions")
                Else
                    Me.lblState.Text = Translation.TranslateText("No actions to undo")
                End If

                ' The box gets one more row of height than there are items, at least 2 and at most
                ' 20 rows. For example, Position 5 lists 5 rows and gets a height of 6 rows, while
                ' Position 0 gets 2.
                If Undo.Position < 1 Then
                    iNumberOfItems = 2
                ElseIf Undo.Position < 20 Then
                    iNumberOfItems = Undo.Position + 1
                Else
                    iNumberOfItems = 20
                End If

            Else
                If Undo.Position < Undo.Count - 1 Then
                    Dim iStartPoint As Integer = Undo.Position
                    If iStartPoint < 1 Then
                        iStartPoint = 1
                    End If

                    For iCounter = Undo.Position + 1 To Undo.Count - 1
                        lstUndo.Items.Add(Undo.Item(iCounter))
                    Next

                    Me.lblState.Text = Translation.TranslateText("Redo last") & " 1 " & Translation.TranslateText("actions")
                Else
                    Me.lblState.Text = Translation.TranslateText("No actions to redo")
                End If

                ' Redo sizing: with Count 10 and Position 3 there are 6 rows, and the height is
                ' Count - Position = 7 rows. Nothing to redo gives 2.
                If Undo.Count - Undo.Position - 1 < 1 Then
                    iNumberOfItems = 2
                ElseIf Undo.Count - Undo.Position < 20 Then
                    iNumberOfItems = Undo.Count - Undo.Position
                Else
                    iNumberOfItems = 20
                End If
            End If

            If iNumberOfItems < 20 Then
                Me.lstUndo.MinimumSize = New Size(200, iNumberOfItems * lstUndo.ItemHeight)
            Else
                Me.lstUndo.MinimumSize = New Size(200, 20 * lstUndo.ItemHeight)
            End If
            ' Equal minimum and maximum sizes fix the list height before the layout pass.
            lstUndo.MaximumSize = lstUndo.MinimumSize

            Me.PerformLayout()

            ' Focus lets the arrow keys and Enter reach KeyDown straight away. Selecting row 0
            ' matches the "last 1" label set above.
            Me.lstUndo.Focus()
            If lstUndo.Items.Count > 0 Then
                iCurrentItem = 0
                lstUndo.SelectedItems.Add(lstUndo.Items.Item(0))
            Else
                iCurrentItem = -1
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Up and Down shrink or grow the selection one row at a time from the top, and Enter applies
    ''' it.
    ''' </summary>
    Private Sub lstUndo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstUndo.KeyDown
        Dim iStepstobacktrack As Integer
        Dim iTargetUndoOperation As Integer

        Try
            ' Set while the selection is changed here, so SelectedIndexChanged does not raise
            ' SelectUndo for each step.
            bIgnoreAnnoyingUndoEvents = True

            If e.KeyCode = Keys.Down Then
                If iCurrentItem < lstUndo.Items.Count - 1 Then
                    iCurrentItem = iCurrentItem + 1
                    lstUndo.SelectedItems.Add(lstUndo.Items.Item(iCurrentItem))
                End If

            ElseIf e.KeyCode = Keys.Up Then
                If iCurrentItem > 0 Then
                    lstUndo.SelectedItems.Remove(lstUndo.Items.Item(iCurrentItem))
                    iCurrentItem = iCurrentItem - 1
                End If

            ElseIf e.KeyCode = Keys.Enter Then
                If iCurrentItem >= 0 And iCurrentItem < lstUndo.Items.Count Then
                    ' Hiding the parent first also makes SelectedIndexChanged exit early if it
                    ' fires afterwards.
                    Me.Parent.Visible = False

                    If bIsUndo Then
                        ' The count passed is the number of rows below the current one: with 5
                        ' rows and row 1 current, it is 3.
                        iStepstobacktrack = lstUndo.Items.Count - 1 - iCurrentItem
                        RaiseEvent SelectUndo(sender, New UndoEventArgs(True, iStepstobacktrack))
                    Else
                        ' Turns the row back into a history index. With Position 3, row 0 shows
                        ' Item 4, so picking it gives 4.
                        iTargetUndoOperation = iCurrentItem + iUndoPosition + 1
                        RaiseEvent SelectUndo(sender, New UndoEventArgs(False, iTargetUndoOperation))
                    End If
                End If
            End If
            bIgnoreAnnoyingUndoEvents = False

            ' The label counts rows 0 to iCurrentItem, so with row 2 current it reads 3 actions.
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
                If bIsUndo Then
                    lblState.Text = Translation.TranslateText("Undo last") & " " & (iCurrentItem + 1).ToString & " " & Translation.TranslateText("actions")
                Else
                    lblState.Text = Translation.TranslateText("Redo last") & " " & (iCurrentItem + 1).ToString & " " & Translation.TranslateText("actions")
                End If
            End If

        Catch ex As Exception
            bIgnoreAnnoyingUndoEvents = False
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the row under the click to the selection; the pick itself is made in
    ''' SelectedIndexChanged.
    ''' </summary>
    Private Sub lstUndo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstUndo.MouseDown
        Dim p As Point
        Dim iIndex As Integer

        Try
            p = New Point(e.X, e.Y)
            iIndex = lstUndo.IndexFromPoint(p)

            If iIndex > -1 Then
                lstUndo.SelectedItems.Add(lstUndo.Items.Item(iIndex))
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub lstUndo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstUndo.MouseMove
        Dim p As Point
        Dim iIndex As Integer

        Try
            bIsListBoxBeingScrolled = True

            ' Reads the cursor from Control.MousePosition in screen coordinates and converts it to
            ' list coordinates, rather than using e.X and e.Y.
            p = Windows.Forms.Control.MousePosition
            p = lstUndo.PointToClient(p)
            iIndex = lstUndo.IndexFromPoint(p)

            If iIndex <> -1 And iIndex < lstUndo.Items.Count Then
                ' Treats SelectedItems.Count as the length of a selected block starting at row 0.
                ' With 2 selected and the cursor on row 4, rows 2 to 4 are added. With 3 selected
                ' and the cursor on row 0, rows 2 and 1 are removed.
                If iIndex > lstUndo.SelectedItems.Count - 1 Then
                    For iCounter As Integer = lstUndo.SelectedItems.Count To iIndex
                        lstUndo.SelectedItems.Add(lstUndo.Items(iCounter))
                    Next
                ElseIf iIndex < lstUndo.SelectedItems.Count - 1 Then
                    For iCounter As Integer = lstUndo.SelectedItems.Count - 1 To iIndex + 1 Step -1
                        lstUndo.SelectedItems.Remove(lstUndo.Items(iCounter))
                    Next

                End If

                iCurrentItem = iIndex

                If bIsUndo Then
                    lblState.Text = Translation.TranslateText("Undo last") & " " & (iIndex + 1).ToString & " " & Translation.TranslateText("actions")
                Else
                    lblState.Text = Translation.TranslateText("Redo last") & " " & (iIndex + 1).ToString & " " & Translation.TranslateText("actions")
                End If

            End If

            bIsListBoxBeingScrolled = False


        Catch ex As Exception
            bIsListBoxBeingScrolled = False
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    Private Sub lstUndo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstUndo.SelectedIndexChanged
        Dim p As Point
        Dim iIndex As Integer
        Dim iStepstobacktrack As Integer
        Dim iTargetUndoOperation As Integer

        Try
            ' Ignores changes made once the drop-down is hidden, and changes made while MouseMove
            ' or KeyDown is editing the selection.
            If Me.Parent.Visible = False Then Exit Sub
            If bIsListBoxBeingScrolled Then Exit Sub
            If bIgnoreAnnoyingUndoEvents Then Exit Sub

            ' The row is taken from the cursor position, not from SelectedIndex, so a click picks
            ' the row under the mouse. IndexFromPoint gives -1 when the cursor is off the rows.
            p = Windows.Forms.Control.MousePosition
            p = lstUndo.PointToClient(p)
            iIndex = lstUndo.IndexFromPoint(p)

            If iIndex <> -1 And iIndex < lstUndo.Items.Count Then
                Me.Parent.Visible = False

                If bIsUndo Then
                    ' Same conversions as the Enter key in KeyDown, applied to the row under the
                    ' cursor.
                    iStepstobacktrack = lstUndo.Items.Count - 1 - iIndex
                    RaiseEvent SelectUndo(sender, New UndoEventArgs(True, iStepstobacktrack))
                Else
                    iTargetUndoOperation = iUndoPosition + iIndex + 1
                    RaiseEvent SelectUndo(sender, New UndoEventArgs(False, iTargetUndoOperation))
                End If
            Else
                If iIndex = lstUndo.Items.Count - 1 Then
                    lstUndo.SelectedItems.Remove(lstUndo.Items.Item(lstUndo.Items.Count - 1))
                End If
            End If

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub
End Class
