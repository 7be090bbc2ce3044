' A DataGridView subclass that draws its own row-error icon in the row header, reports the hovered
' error through the ShowErrorTooltip event, and starts cell editing on cell entry, on navigation
' keys or on clicks. Turning on ShowRowErrorsEx switches off the base row-error display.
' OnCellPainting then paints header cells without an error icon, OnRowPostPaint draws the first
' image of imgImages on rows with error text, and OnMouseMove raises the event with a point
' relative to the nearest enclosing UserControl or Form. Under Mono, the focus and row-leave
' overrides raise the row enter, leave and validation steps themselves.
Partial Public Class ControlDataViewGridEx
	Inherits DataGridView


#Region " Private Members "

	''' <summary>
	''' Backing field for ShowRowErrorsEx; OnCellPainting reads it directly instead of the property.
	''' </summary>
	Private mbShowRowErrorsEx As Boolean
	Private mbEditOnCellEntry As Boolean
	''' <summary>
	''' Set once a show event has been raised, so that leaving every error header raises exactly one
	''' hide event.
	''' </summary>
	Private mbToolTipDisplaying As Boolean = False

#End Region

#Region " Constructor "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region

#Region " Events "
    Public Event ShowErrorTooltip(ByVal sender As Object, ByVal e As Calbezo.Hazop.DataGridRowErrorEventArgs)
#End Region

#Region " Override Methods "

	''' <summary>
	''' Mono's grid never raises RowValidating or RowValidated; there they follow RowLeave, as on
	''' Windows. A cancel cannot keep the current row there.
	''' </summary>
	Protected Overrides Sub OnRowLeave(ByVal e As DataGridViewCellEventArgs)
		' The base RowLeave runs first, so handlers see the leave before the emulated validation.
		MyBase.OnRowLeave(e)
		' The index guard skips header or out-of-range row indexes, such as a row that no longer
		' exists.
		If AppUtilities.IsMonoRuntime AndAlso e.RowIndex >= 0 AndAlso e.RowIndex < Me.Rows.Count Then
			Dim validating As New DataGridViewCellCancelEventArgs(e.ColumnIndex, e.RowIndex)
			Me.OnRowValidating(validating)
			If Not validating.Cancel Then Me.OnRowValidated(e)
		End If
	End Sub

	''' <summary>
	''' On Windows the current row is entered and left again as focus comes to and goes from the
	''' grid; Mono raises neither.
	''' </summary>
	Protected Overrides Sub OnEnter(ByVal e As EventArgs)
		MyBase.OnEnter(e)
		' The synthetic RowEnter uses the current cell's coordinates, and is skipped when there is
		' no current cell.
		If AppUtilities.IsMonoRuntime AndAlso Me.CurrentCell IsNot Nothing Then Me.OnRowEnter(New DataGridViewCellEventArgs(Me.CurrentCell.ColumnIndex, Me.CurrentCell.RowIndex))
	End Sub

	Protected Overrides Sub OnLeave(ByVal e As EventArgs)
		' Raised before the base Leave, so row leave and its emulated validation come ahead of the
		' grid's Leave event.
		If AppUtilities.IsMonoRuntime AndAlso Me.CurrentCell IsNot Nothing Then Me.OnRowLeave(New DataGridViewCellEventArgs(Me.CurrentCell.ColumnIndex, Me.CurrentCell.RowIndex))
		MyBase.OnLeave(e)
	End Sub

	Protected Overrides Sub OnRowPostPaint(ByVal e As DataGridViewRowPostPaintEventArgs)
		Try
			' Reset on every row paint, so cell-level error icons never show, whatever
			' ShowRowErrorsEx is.
			ShowCellErrors = False
			'don't display user generated errors 
			If ShowRowErrorsEx = True Then
				If Me.Rows(e.RowIndex).ErrorText <> "" Then
					Dim sized As Size = Me.imgImages.ImageSize
					Dim rect As Rectangle = Me.GetCellDisplayRectangle(-1, e.RowIndex, True)
					' The icon sits 8 px left of the header's right edge and is centred
					' vertically. For example, with Right=40, Top=100, Height=22 and a 16x16
					' image, the result is X=16, Y=100+3=103.
					rect = New Rectangle(rect.Right - sized.Width - 8, rect.Top + (rect.Height - sized.Height) / 2, sized.Width, sized.Height)
					e.Graphics.DrawImage(Me.imgImages.Images(0), rect)
				End If
			End If
			MyBase.OnRowPostPaint(e)
		Catch ex As Exception
			' Paint errors are shown in a dialog and not rethrown.
			AppUtilities.ShowExceptionDialog(ex)
		End Try
	End Sub
    Protected Overrides Sub OnMouseMove(ByVal mouseEventArgs As System.Windows.Forms.MouseEventArgs)
        Try
            If ShowRowErrorsEx = True Then
                ' MousePosition is in screen coordinates, so it is converted to client coordinates
                ' before hit-testing the headers.
                Dim mouseLocation As Point = MousePosition
                Dim bDisplayToolTip As Boolean = False
                Dim sTooltipText As String = ""
                Dim clientLocation As Point = Me.PointToClient(mouseLocation)
                For Each Row As DataGridViewRow In Rows
                    If Row.ErrorText <> "" Then
                        Dim r As Rectangle = GetCellDisplayRectangle(-1, Row.Index, True)
                        If r.Contains(clientLocation.X, clientLocation.Y) Then
                            ' The anchor moves to the icon (8 px inside the right edge, at the top
                            ' of a vertically centred 16-pixel icon), so the tooltip sits by the
                            ' icon and not by the cursor.
                            clientLocation = New Point(r.Right - 8, r.Top + (r.Height - 16) / 2)
                            bDisplayToolTip = True
                            sTooltipText = Row.ErrorText
                        End If
                    End If
                Next
                If bDisplayToolTip Then
                    mbToolTipDisplaying = True
                    Dim tooltipPoint As Point = PointToScreen(clientLocation)
                    ' The point is re-expressed relative to the enclosing UserControl or Form, so
                    ' a handler can place a tooltip hosted there.
                    tooltipPoint = GetParent().PointToClient(tooltipPoint)
                    RaiseEvent ShowErrorTooltip(Me, New DataGridRowErrorEventArgs(True, sTooltipText, tooltipPoint))
                Else
                    If mbToolTipDisplaying Then
                        ' A hide event is raised only on the change from showing to not showing,
                        ' not on every move.
                        RaiseEvent ShowErrorTooltip(Me, New DataGridRowErrorEventArgs(False, "", Nothing))
                        mbToolTipDisplaying = False
                    End If
                End If
            End If
            MyBase.OnMouseMove(mouseEventArgs)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    'We dont BeginEdit when the control is disabled.
    Protected Overrides Sub OnCellEnter(e As DataGridViewCellEventArgs)
        Try
            If Not Me.Enabled Then
                MyBase.OnCellEnter(e)
                Return
            End If
            ' Editing starts only if it is not already active and not inside the shadowing
            ' EndEdit, which would otherwise reopen the editor during a commit.
            If EditOnCellEntry And Not (IsCurrentCellInEditMode Or IsEndEdit) Then
                Me.BeginEdit(False)
            End If
            MyBase.OnCellEnter(e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

	'Make Sure we dont begin editing in OnCellEnter when in EndEdit()
    Public IsEndEdit As Boolean = False
    ''' <summary>
    ''' Shadows: only calls made through a ControlDataViewGridEx reference set the flag. Finally
    ''' clears it even if the base commit throws.
    ''' </summary>
    Public Shadows Sub EndEdit()
        Try
            IsEndEdit = True
            MyBase.EndEdit()
        Finally
            IsEndEdit = False
        End Try
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        Try
            ' With entry editing off, a navigation key first opens the current cell for editing,
            ' before the base moves on.
            If Not EditOnCellEntry Then
                If AppUtilities.IsNavigationKey(e) Then
                    If CurrentRow IsNot Nothing Then
                        BeginEdit(False)
                    End If
                End If
            End If
            MyBase.OnKeyDown(e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overrides Sub OnMouseDown(mouseEventArgs As MouseEventArgs)
        Try
            If EditOnCellEntry = False Then
                ' A left click inside the current cell's display rectangle starts editing before
                ' the base handles the click.
                If mouseEventArgs.Button = MouseButtons.Left Then
                    If Me.CurrentCell IsNot Nothing Then
                        Dim r As Rectangle = GetCellDisplayRectangle(Me.CurrentCell.ColumnIndex, Me.CurrentCell.RowIndex, True)
                        If r.Contains(mouseEventArgs.X, mouseEventArgs.Y) Then
                            BeginEdit(False)
                        End If
                    End If
                End If
            End If
            MyBase.OnMouseDown(mouseEventArgs)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

	Protected Overrides Sub OnCellPainting(ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
		' Row header cells are painted with every part except the error icon, leaving
		' OnRowPostPaint to draw its own icon.
		If e.ColumnIndex = -1 And mbShowRowErrorsEx = True Then
			e.Paint(e.ClipBounds, DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.ContentBackground Or DataGridViewPaintParts.ContentForeground Or DataGridViewPaintParts.Focus Or DataGridViewPaintParts.SelectionBackground)
			e.Handled = True
		Else
			MyBase.OnCellPainting(e)
		End If
	End Sub

#End Region

#Region " Private Methods "

	''' <summary>
	''' The grid must sit within a UserControl or Form. Otherwise the walk reaches Nothing, and the
	''' exception lands in OnMouseMove's handler.
	''' </summary>
	Private Function GetParent() As Control
		Dim ctrl As Control = Me.Parent
		While Not (TypeOf ctrl Is UserControl) And Not (TypeOf ctrl Is Form)
			ctrl = ctrl.Parent
		End While
		Return ctrl
	End Function

#End Region

#Region " Properties "

	Public Property ShowRowErrorsEx() As Boolean
		Get
			Return mbShowRowErrorsEx
		End Get
		Set(ByVal Value As Boolean)
			mbShowRowErrorsEx = Value
			' Turning this off does not turn the base ShowRowErrors back on.
			If mbShowRowErrorsEx = True Then
				MyBase.ShowRowErrors = False
			End If
		End Set
	End Property

	Public Property EditOnCellEntry() As Boolean
		Get
			Return mbEditOnCellEntry
		End Get
		Set(ByVal Value As Boolean)
			mbEditOnCellEntry = Value
		End Set
	End Property
#End Region

End Class
