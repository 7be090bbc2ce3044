' Draws a thin grip bar that can stand horizontally or vertically, with a handle centred along it
' that the user clicks or activates with Enter to raise Selected. Every property setter stores its
' value and repaints only when the value changed. GetMinimiseBarRegion computes the handle
' rectangle from the control's size, Orientation, Show3DBorder and AutoMinimiseHandleHeight.
' OnPaint, the cursor logic and the mouse-up test all use that rectangle. The control does not
' change IsMinimised itself; it only reads it to choose the cursor, so whoever handles Selected
' decides what to toggle.
Imports System.ComponentModel
Public Class ControlMinimiserBar


#Region "  Class - CursorEventArgs  "
    ''' <summary>
    ''' Carries a CursorMode value that tells listeners whether the pointer is over the bar or over
    ''' the auto-minimise handle.
    ''' </summary>
    Public Class CursorEventArgs
        Public Enum CursorMode
            OnAutoMinimise
            OnBar
        End Enum

        Public Mode As CursorMode
        Public Sub New(ByVal mode As CursorMode)
            Me.Mode = mode
        End Sub
    End Class
#End Region
#Region "  Events  "

    ''' <summary>
    ''' Raised on a mouse release inside the handle rectangle or on the Enter key. Both raise it
    ''' with an empty EventArgs.
    ''' </summary>
    Public Event Selected As SelectedEventHandler
    Delegate Sub SelectedEventHandler(ByVal sender As Object, ByVal e As EventArgs)


#End Region
#Region "  Variables  "
    Dim m_isMinimised As Boolean
    Dim m_show3DBorder As Boolean
    Dim m_minimiseBarWidth As Integer
    Dim m_orientation As System.Windows.Forms.Orientation
    ''' <summary>
    ''' Length of the handle along the bar, in pixels. GetMinimiseBarRegion centres a rectangle of
    ''' this length on the bar.
    ''' </summary>
    Private m_minimiseHandleHeight As Integer

#End Region
#Region "  Properties  "


    ''' <summary>Gets or sets Whether the control is currently displaying inminimised.</summary>
    <Category("Layout")> _
    <DefaultValue(False)> _
    Public Property IsMinimised() As Boolean
        Get
            Return m_isMinimised
        End Get
        Set(ByVal Value As Boolean)
            ' Comparing with the old value first avoids a repaint when a caller assigns the
            ' current value again.
            Dim mustRedraw As Boolean = False

            If Value <> m_isMinimised Then
                mustRedraw = True
            End If

            m_isMinimised = Value

            'Display changes.
            If mustRedraw Then
                Refresh()
            End If
        End Set
    End Property
    ''' <summary>Gets or sets The semi-arbitrary height of the auto-hide handle.</summary>
    <DefaultValue(60)> _
    <Category("Layout")> _
    Public Property AutoMinimiseHandleHeight() As Integer
        Get
            Return m_minimiseHandleHeight
        End Get
        Set(ByVal Value As Integer)
            Dim mustRedraw As Boolean = False

            If Value <> m_minimiseHandleHeight Then
                mustRedraw = True
            End If

            m_minimiseHandleHeight = Value

            'Display changes.
            If mustRedraw Then
                Refresh()
            End If
        End Set
    End Property
    ''' <summary>Gets or sets The orientation of the control.</summary>
    <Category("Appearance")> _
    <DefaultValue(Orientation.Horizontal)> _
    Public Property Orientation() As System.Windows.Forms.Orientation
        Get
            Return m_orientation
        End Get
        Set(ByVal Value As System.Windows.Forms.Orientation)
            Dim mustRedraw As Boolean = False

            If Value <> m_orientation Then
                mustRedraw = True
            End If

            m_orientation = Value

            'Display changes.
            If mustRedraw Then
                ' Orientation changes the bar's geometry, so SizeChanged handling is raised before
                ' the repaint, and its handlers run with the new value.
                OnSizeChanged(New EventArgs)
                Refresh()
            End If
        End Set
    End Property
    ''' <summary>Gets or sets If minimiser bar is triple height and displays 3D border.</summary>
    <Category("Appearance")> _
    <DefaultValue(False)> _
    Public Property Show3DBorder() As Boolean
        Get
            Return m_show3DBorder
        End Get
        Set(ByVal Value As Boolean)
            Dim mustRedraw As Boolean = False

            If Value <> m_show3DBorder Then
                mustRedraw = True
            End If

            m_show3DBorder = Value

            'Display changes.
            If mustRedraw Then
                Refresh()
            End If
        End Set
    End Property
    ''' <summary>Gets or sets Width of the minimiser bar region.</summary>
    <Category("Appearance")> _
    <DefaultValue(8)> _
    Public Property MinimiseBarWidth() As Integer
        Get
            Return m_minimiseBarWidth
        End Get
        Set(ByVal Value As Integer)
            Dim mustRedraw As Boolean = False

            If Value <> m_minimiseBarWidth Then
                mustRedraw = True
            End If

            m_minimiseBarWidth = Value

            'Display changes.
            If mustRedraw Then
                ' The bar width is not read by the painting code here. Raising SizeChanged lets
                ' handlers react to the new width.
                OnSizeChanged(New EventArgs)
                Refresh()
            End If
        End Set
    End Property

#End Region
#Region "  Construction  "


    ''' <summary>
    ''' The fields start at 0/False, so only the assignments that differ from those defaults
    ''' repaint. MinimiseBarWidth (0→8) also raises SizeChanged. AutoMinimiseHandleHeight (0→60)
    ''' also repaints. Orientation.Horizontal is the enum's zero value, so assigning it, False and
    ''' False changes nothing.
    ''' </summary>
    Public Sub New()
        'Set minimiser defaults.
        MinimiseBarWidth = 8
        Orientation = Global.System.Windows.Forms.Orientation.Horizontal
        Show3DBorder = False
        AutoMinimiseHandleHeight = 60
        IsMinimised = False
    End Sub
#End Region
#Region "  Methods"


    Protected Overrides Sub OnGotFocus(ByVal eventArgs As System.EventArgs)
        ' The focus rectangle is drawn only while Focused, so the control must be repainted each
        ' time focus arrives or leaves.
        Invalidate()
        MyBase.OnGotFocus(eventArgs)
    End Sub
    Protected Overrides Sub OnLostFocus(ByVal eventArgs As System.EventArgs)
        Invalidate()
        MyBase.OnLostFocus(eventArgs)
    End Sub
    ''' <summary>
    ''' Layers are drawn in order: the raised 3D border, then the grip dots, then the focus
    ''' rectangle on top. Any drawing exception is swallowed, so the frame is simply left partly
    ''' drawn.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal paintEventArgs As System.Windows.Forms.PaintEventArgs)
        Try
            If Show3DBorder Then
                ControlPaint.DrawBorder3D(paintEventArgs.Graphics, GetBorderRectangle, Border3DStyle.Raised)
            End If

            DrawDots(paintEventArgs.Graphics)

            If Me.Focused Then
                ControlPaint.DrawFocusRectangle(paintEventArgs.Graphics, GetBorderRectangle)
            End If
        Catch
        End Try
    End Sub

    Private Function GetBorderRectangle() As Rectangle
        Return New Rectangle(0, 0, Width, Height)
    End Function

    ''' <summary>
    ''' Over the handle, the Pan cursor points the way a click would move the bar: east or south
    ''' when minimised, west or north when not. Anywhere else on the bar, a split cursor matching
    ''' the orientation is shown.
    ''' </summary>
    Private Sub SetCursor(ByVal x As Integer, ByVal y As Integer)
        'Sets the shape of the mouse cursor, dependant on the mouse position and the
        'location of the minimise handle.

        Try
            If IsOnMinimiseHandle(x, y) Then
                If IsMinimised Then
                    If Orientation = Orientation.Vertical Then
                        Cursor = Cursors.PanEast
                    Else
                        Cursor = Cursors.PanSouth
                    End If
                Else
                    If Orientation = Orientation.Vertical Then
                        Cursor = Cursors.PanWest
                    Else
                        Cursor = Cursors.PanNorth
                    End If
                End If
            Else
                If Orientation = Orientation.Vertical Then
                    Cursor = Cursors.VSplit
                Else
                    Cursor = Cursors.HSplit
                End If
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Tests only the axis along the bar: Y for vertical, x for horizontal. The comparisons are
    ''' strict, so a point on the handle's first or last pixel line counts as off it. When neither
    ''' test passes, the function reaches End Function and returns False, the Boolean default.
    ''' </summary>
    Private Function IsOnMinimiseHandle(ByVal x As Integer, ByVal Y As Integer) As Boolean

        Dim MinimiseBarRegion As Rectangle = GetMinimiseBarRegion()

        If Orientation = Orientation.Vertical Then
            If Y > MinimiseBarRegion.Top And Y < MinimiseBarRegion.Bottom Then
                Return True
            End If
        Else
            If x > MinimiseBarRegion.Left And x < MinimiseBarRegion.Right Then
                Return True
            End If
        End If

    End Function
    ''' <summary>
    ''' The "/" operator yields Double here, and the values are converted to Integer for Rectangle.
    ''' Example: horizontal, 200×8 control, handle 60, no 3D border: Left = 0 + 100 − 30 = 70,
    ''' giving (70, 0, 60, 8). With the 3D border, the 2-pixel inset gives Left = 2 + 98 − 30 = 70,
    ''' Top 2, height 4.
    ''' </summary>
    Private Function GetMinimiseBarRegion() As Rectangle

        'Find the array of pixels the size of handle bar region.
        If Orientation = Orientation.Vertical Then
            If Show3DBorder Then
                'Pixels are in 3D mode, so inset the handle.
                Return New Rectangle(GetBorderRectangle.Left + 2, GetBorderRectangle.Top + 2 + ((GetBorderRectangle.Height - 4) / 2) - (AutoMinimiseHandleHeight / 2), GetBorderRectangle.Width - 4, AutoMinimiseHandleHeight)
            Else
                'Pixels are in normal mode.
                Return New Rectangle(GetBorderRectangle.Left, GetBorderRectangle.Top + (GetBorderRectangle.Height / 2) - (AutoMinimiseHandleHeight / 2), GetBorderRectangle.Width, AutoMinimiseHandleHeight)
            End If
        Else
            If Show3DBorder Then
                'Pixels are in 3D mode, so inset the handle.
                Return New Rectangle(GetBorderRectangle.Left + 2 + ((GetBorderRectangle.Width - 4) / 2) - (AutoMinimiseHandleHeight / 2), GetBorderRectangle.Top + 2, AutoMinimiseHandleHeight, GetBorderRectangle.Height - 4)
            Else
                'Pixels are in normal mode.
                Return New Rectangle(GetBorderRectangle.Left + (GetBorderRectangle.Width / 2) - (AutoMinimiseHandleHeight / 2), GetBorderRectangle.Top, AutoMinimiseHandleHeight, GetBorderRectangle.Height)
            End If
        End If
    End Function
    ''' <summary>
    ''' The three overlapping fills build a small raised pip. A light 2×2 square is offset by one
    ''' pixel, a dark 2×2 square is drawn over it at (x, y), and a mid-dark pixel is drawn at the
    ''' overlap. The result is a highlight at the lower-right edge.
    ''' </summary>
    Private Sub DrawDot(ByVal graphics As Graphics, ByVal x As Integer, ByVal y As Integer)
        'Draws the minimiser dots to the specified graphics
        'context, up and left of the specified coordinates.

        Try
            Dim borderRectangle As Rectangle = GetBorderRectangle
            graphics.FillRectangle(SystemBrushes.ControlLightLight, x + 1, y + 1, 2, 2)
            graphics.FillRectangle(SystemBrushes.ControlDarkDark, x, y, 2, 2)
            graphics.FillRectangle(SystemBrushes.ControlDark, x + 1, y + 1, 1, 1)

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Dots are laid on a 5-pixel grid inside the handle rectangle. The loop steps along the bar,
    ''' and a fixed number of dots fit across it.
    ''' </summary>
    Private Sub DrawDots(ByVal graphics As Graphics)
        'Draws the dots centered in the border.

        Dim MinimiseBarRegion As Rectangle = GetMinimiseBarRegion()
        Dim dotCountCrossBar As Integer
        Dim x As Integer
        Dim y As Integer
        Dim dotCountAlongBar As Integer
        Dim i As Integer
        Dim j As Integer

        If Orientation = Orientation.Vertical Then
            ' Fix truncates. An 8-pixel-wide region gives 1 dot per row. A region narrower than 5
            ' pixels gives 0, so the inner loop never runs.
            dotCountCrossBar = Fix(MinimiseBarRegion.Width / 5)

            ' Example: the region's Top is 120 and its height is 60. The rows fall at y = 121,
            ' 126, …, 176, which is 12 rows before the limit of 179.
            For y = MinimiseBarRegion.Top + 1 To MinimiseBarRegion.Bottom - 1 Step 5
                If Show3DBorder Then
                    x = MinimiseBarRegion.Left + 1
                Else
                    x = MinimiseBarRegion.Left + 2
                End If

                For i = 0 To dotCountCrossBar - 1
                    DrawDot(graphics, x, y)
                    x = x + 5
                Next i
            Next y
        Else
            ' With the 3D border on an 8-pixel-high horizontal bar, the region is 4 pixels high.
            ' Fix(0.8) is 0, so no dots are drawn.
            dotCountAlongBar = Fix(MinimiseBarRegion.Height / 5)

            For x = MinimiseBarRegion.Left + 1 To MinimiseBarRegion.Right - 1 Step 5
                If Show3DBorder Then
                    y = MinimiseBarRegion.Top + 1
                Else
                    y = MinimiseBarRegion.Top + 2
                End If

                For j = 0 To dotCountAlongBar - 1
                    DrawDot(graphics, x, y)
                    y = y + 5
                Next j
            Next x
        End If
    End Sub
    Protected Overrides Sub OnMouseEnter(ByVal eventArgs As System.EventArgs)
        Try
            MyBase.OnMouseEnter(eventArgs)

            ' Control.MousePosition is in screen coordinates. It is converted to client
            ' coordinates because SetCursor compares it with the client-space handle rectangle.
            Dim currentMousePosition As Point = Control.MousePosition()
            currentMousePosition = PointToClient(currentMousePosition)

            SetCursor(currentMousePosition.X, currentMousePosition.Y)

        Catch
        End Try
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal eventArgs As System.EventArgs)
        MyBase.OnMouseLeave(eventArgs)

        ' Restores the normal pointer once the mouse is outside, because SetCursor left the Cursor
        ' property set.
        Cursor = Cursors.Default
    End Sub


    ''' <summary>Raises the OnMouseHover event.</summary>
    Protected Overrides Sub OnMouseHover(ByVal eventArgs As System.EventArgs)
        Try
            MyBase.OnMouseHover(eventArgs)

            Dim currentMousePosition As Point = Control.MousePosition()
            currentMousePosition = PointToClient(currentMousePosition)

            SetCursor(currentMousePosition.X, currentMousePosition.Y)

        Catch
        End Try
    End Sub
    ''' <summary>Raises the OnMouseUp event.</summary>
    Protected Overrides Sub OnMouseUp(ByVal mouseEventArgs As Windows.Forms.MouseEventArgs)
        Try
            ' Contains checks both axes, unlike IsOnMinimiseHandle. A release beside the handle
            ' but off the bar's thickness therefore raises nothing.
            If GetMinimiseBarRegion.Contains(mouseEventArgs.X, mouseEventArgs.Y) Then
                RaiseEvent Selected(Me, New EventArgs)
            End If
        Catch
        End Try
    End Sub
    ''' <summary>Raises the OnKeyDown event.</summary>
    Protected Overrides Sub OnKeyDown(ByVal keyEventArgs As Windows.Forms.KeyEventArgs)
        Try
            MyBase.OnKeyDown(keyEventArgs)

            'Fire Selected event on enter key.
            If keyEventArgs.KeyCode = Windows.Forms.Keys.Enter Then
                RaiseEvent Selected(Me, New EventArgs)
            End If

        Catch
        End Try
    End Sub
#End Region

End Class
