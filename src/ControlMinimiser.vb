''' <summary>
''' A control for minimizing its child control to a small bar.
''' </summary>
Public Class ControlMinimiser
    Inherits System.Windows.Forms.ContainerControl

    ''' <summary>
    ''' Raised after each click on the bar, once Minimised has been toggled.
    ''' </summary>
    Public Event Selected()

    ''' <summary>
    ''' Initializes a new instance of the ControlMinimiser class.
    ''' </summary>
    Public Sub New()
        ' The ContainerControl class requires this style set to
        ' true and mouse clicks to raise the Click and DoubleClick 
        ' events.
        Me.SetStyle(System.Windows.Forms.ControlStyles.Selectable, True)

        ' The bar is added before any other child, so it sits at index 0. MinimiseBar and
        ' OnSizeChanged rely on that position, and the hosted user control ends up at index 1.
        Dim dockableBar As ControlMinimiserBar = New ControlMinimiserBar
        AddHandler dockableBar.Selected, AddressOf Me.minimiserBar_Selected
        Me.Controls.Add(dockableBar)

        ' These property setters forward to the bar through MinimiseBar, so they can only run
        ' after the bar has been added above.
        Me.MinimiseBarWidth = 8
        Me.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.Show3DBorder = False
        Me.AutoMinimiseHandleHeight = 60

    End Sub

    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        ' A count of three means a second child was just added. It is removed again before the
        ' exception, so the collection goes back to the bar plus one child.
        If (Me.Controls.Count = 3) Then
            Me.Controls.RemoveAt(2)
            Throw New System.ApplicationException("Minimise control only allows one child control")
        End If
        ' Index 1 is the newly added child, because the bar always occupies index 0.
        If (Me.Controls.Count = 2) Then
            If (Not TypeOf (Me.Controls(1)) Is System.Windows.Forms.UserControl) Then
                Me.Controls.RemoveAt(1)
                Throw New System.ApplicationException("Minimise control only allows child user controls")
            End If

            Dim userControl As System.Windows.Forms.UserControl = Me.Controls(1)
            ' AutoSize and PerformLayout let the child size itself to its content. Dock is then
            ' cleared so that OnSizeChanged positions and sizes it instead.
            userControl.AutoSize = True
            userControl.PerformLayout()
            userControl.Dock = System.Windows.Forms.DockStyle.None
            AddHandler userControl.SizeChanged, AddressOf Me.userControl_SizeChanged
        End If
        MyBase.OnControlAdded(e)
    End Sub

    ''' <summary>
    ''' The minimisation type of the control
    ''' </summary>
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.DefaultValue(System.Windows.Forms.Orientation.Horizontal)> _
    Public Property Orientation() As System.Windows.Forms.Orientation
        Get
            Return Me.MinimiseBar.Orientation
        End Get
        Set(value As System.Windows.Forms.Orientation)
            Me.MinimiseBar.Orientation = value
        End Set
    End Property

    ''' <summary>
    ''' Show the minimiser control 3D border or not
    ''' </summary>
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.DefaultValue(False)> _
    Public Property Show3DBorder() As Boolean
        Get
            Return Me.MinimiseBar.Show3DBorder
        End Get
        Set(value As Boolean)
            Me.MinimiseBar.Show3DBorder = value
        End Set
    End Property

    ''' <summary>
    ''' The width of the minimise bar
    ''' </summary>
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.DefaultValue(8)> _
    Public Property MinimiseBarWidth() As Integer
        Get
            Return Me.MinimiseBar.MinimiseBarWidth
        End Get
        Set(show3DBorder As Integer)
            Me.MinimiseBar.MinimiseBarWidth = show3DBorder
        End Set
    End Property

    ''' <summary>
    ''' The size of the minimise bar when AutoMinimise is enabled
    ''' </summary>
    <System.ComponentModel.Category("Layout")> _
    <System.ComponentModel.DefaultValue(60)> _
    Public Property AutoMinimiseHandleHeight() As Integer
        Get
            Return Me.MinimiseBar.AutoMinimiseHandleHeight
        End Get
        Set(autoMinimiseHeight As Integer)
            Me.MinimiseBar.AutoMinimiseHandleHeight = autoMinimiseHeight
        End Set
    End Property

    ''' <summary>
    ''' Only in design mode, the container resizes to the child plus the bar along the orientation.
    ''' For example, a horizontal child 100 high with a bar width of 8 gives a height of 108. Any
    ''' exception is swallowed.
    ''' </summary>
    Private Sub userControl_SizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Me.DesignMode Then
                Dim userControl As System.Windows.Forms.Control = Me.Controls(1)
                userControl.Location = Point.Empty
                If (Me.Orientation = Orientation.Horizontal) Then
                    Me.Height = userControl.Height + Me.MinimiseBarWidth
                Else
                    Me.Width = userControl.Width + Me.MinimiseBarWidth
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' If the toggle throws, for example because Controls(1) does not exist, the error is swallowed
    ''' and Selected is not raised.
    ''' </summary>
    Private Sub minimiserBar_Selected(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Swap value
            Me.Minimised = Not Me.Minimised
            RaiseEvent Selected()
        Catch
        End Try
    End Sub

    Private Function MinimiseBar() As ControlMinimiserBar
        ' Assumes the bar is the first child, as set up in the constructor.
        Return Me.Controls(0)
    End Function

    ''' <summary>
    ''' Get or set whether this control is minimised or not
    ''' </summary>
    Public Property Minimised() As Boolean
        Get
            Return Me.MinimiseBar.IsMinimised
        End Get
        Set(ByVal Value As Boolean)
            ' The bar state is set first, because the size branches below read it back. A
            ' horizontal minimise shrinks the height to the bar width, e.g. 8. Restoring sets the
            ' height to the child height plus 8.
            Me.MinimiseBar.IsMinimised = Value

            Dim userControl As System.Windows.Forms.Control = Me.Controls(1)
            If (Me.Orientation = Orientation.Horizontal) Then
                If Me.MinimiseBar.IsMinimised Then
                    userControl.Visible = False
                    Me.Size = New System.Drawing.Size(Me.Width, Me.MinimiseBarWidth)
                Else
                    userControl.Visible = True
                    Me.Size = New System.Drawing.Size(Me.Width, userControl.Height + Me.MinimiseBarWidth)
                End If
            Else
                If Me.MinimiseBar.IsMinimised Then
                    userControl.Visible = False
                    Me.Size = New System.Drawing.Size(Me.MinimiseBarWidth, Me.Height)
                Else
                    userControl.Visible = True
                    Me.Size = New System.Drawing.Size(userControl.Width + Me.MinimiseBarWidth, Me.Height)
                End If
            End If

            ' Called explicitly so the layout is redone even when the new Size equals the old one.
            ' In that case setting Size raises no size change by itself.
            Me.OnSizeChanged(New EventArgs())

        End Set
    End Property

    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)

        ' The layout only runs when there is a hosted child. With only the bar present, this block
        ' is skipped.
        If (Me.Controls.Count = 2) Then
            Dim userControl As System.Windows.Forms.Control
            userControl = Me.Controls(1)
            userControl.Location = New System.Drawing.Point(0, 0)

            If (Me.Orientation = Orientation.Horizontal) Then
                ' The child fills everything except the bar strip. For example, a horizontal
                ' control of 200×108 with a bar width of 8 gives the child 200×100 and puts the
                ' bar at (0,100) with a size of 200×8.
                userControl.Size = New System.Drawing.Size(Me.Width, Me.Height - Me.MinimiseBarWidth)
            Else
                userControl.Size = New System.Drawing.Size(Me.Width - Me.MinimiseBarWidth, Me.Height)
            End If

            userControl = Me.Controls(0)
            If (Me.Orientation = Orientation.Horizontal) Then
                userControl.Location = New System.Drawing.Point(0, Me.Height - Me.MinimiseBarWidth)
                userControl.Size = New System.Drawing.Size(Me.Width, Me.MinimiseBarWidth)
            Else
                userControl.Location = New System.Drawing.Point(Me.Width - Me.MinimiseBarWidth, 0)
                userControl.Size = New System.Drawing.Size(Me.MinimiseBarWidth, Me.Height)
            End If
        End If

        ' When horizontal and minimised, the control is only as high as the bar, so the bar moves
        ' to the top. Otherwise it goes back to the bottom edge. The vertical orientation keeps
        ' the placement set above.
        If (Me.Orientation = Orientation.Horizontal) Then
            If Me.MinimiseBar.IsMinimised Then
                Me.MinimiseBar.Location = New System.Drawing.Point(0, 0)
            Else
                Me.MinimiseBar.Location = New System.Drawing.Point(0, Me.Height - Me.MinimiseBarWidth)
            End If
        End If

        MyBase.OnSizeChanged(e)
    End Sub


End Class
