''' <summary>
''' Borderless form that draws its own border and bottom-right size grip. For hit-test and
''' mouse-move messages, WndProc converts the screen point packed in LParam to client coordinates.
''' If that point lies in the grip-sized bottom-right square, it answers HTBOTTOMRIGHT and skips the
''' base handler; on a 300 by 200 form that square covers x 290–299 and y 190–199. On paint and size
''' messages, DrawBorder fills the bounds with BackColor, outlines them in dim gray and draws the
''' grip before base processing runs. Size messages take their bounds from LParam through MakeWord
''' and Makeint.
''' </summary>
Public Class ResizeableBorderlessForm
	Inherits Form

	Private Const WM_NCHITTEST As UInt32 = &H84
	Private Const WM_MOUSEMOVE As UInt32 = &H200
	Private Const WM_PAINT As UInt32 = &HF
	Private Const WM_SIZE As UInt32 = 5
	Private Const HTBOTTOMRIGHT As UInt32 = 17
	Private Const grip As Integer = 10

	Public Sub New()
		Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
	End Sub

	Protected Overrides Sub WndProc(ByRef m As Message)

		If m.Msg = CInt(WM_NCHITTEST) Or m.Msg = CInt(WM_MOUSEMOVE) Then

			' Code to resize the Form
			'
			Dim cursorPos = New Point(m.LParam.ToInt32)
			cursorPos = PointToClient(cursorPos)
			Dim rect = New Rectangle(Me.Width - grip, Me.Height - grip, grip, grip)

			If rect.Contains(cursorPos) Then
				m.Result = CType(HTBOTTOMRIGHT, IntPtr)
				Exit Sub
			End If

		ElseIf m.Msg = CInt(WM_PAINT) Then
			DrawBorder(m.HWnd, New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))
		ElseIf m.Msg = CInt(WM_SIZE) Then
			DrawBorder(m.HWnd, New Rectangle(0, 0, MakeWord(m.LParam.ToInt64()) - 1, Makeint(m.LParam.ToInt64()) - 1))
		End If

		MyBase.WndProc(m)

	End Sub

	Private Sub DrawBorder(ByVal hwnd As IntPtr, ByVal bounds As Rectangle)
		Using g = Graphics.FromHwnd(hwnd)
			Using fillBrush As New SolidBrush(BackColor)
				g.FillRectangle(fillBrush, bounds)

                ControlPaint.DrawBorder(g, bounds, Color.DimGray, Windows.Forms.ButtonBorderStyle.Solid)
                ControlPaint.DrawSizeGrip(g, BackColor, New Rectangle(bounds.Width - grip - 2, bounds.Height - grip - 2, grip, grip))

            End Using
        End Using
    End Sub

    Private Shared Function Makeint(ByVal l As Long) As Integer
        If (l And -2147483648L) <> 0 Then
            Return CInt((l \ 65535 - 1))
        Else
            Return CInt((l \ 65535))
        End If
    End Function

    Private Shared Function MakeWord(ByVal l As Long) As Integer
        If (l And 32768L) <> 0 Then
            Return CInt((32768L Or (l And 32767L)))
        Else
            Return CInt((l And 65535L))
        End If
    End Function

End Class
