' Stand-in for the UI pieces of the maker's report library Calbezo.Reporting: the split container
' with a minimise handle, the colour picker dialog and the window-list control with its events.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Calbezo.Reporting

    ''' <summary>A SplitContainer whose first panel can be minimised (double-click the splitter) and restored.</summary>
    Public Class SplitContainerEx
        Inherits SplitContainer

        Private _minimised As Boolean
        Public Property SplitterDistanceNormal As Integer = -1
        Public Property ShowAutoMinimiseHandle As Boolean
        Public Property SplitterBorderColor As System.Drawing.Color = SystemColors.ControlDark
        Public Property SplitterBackColor As System.Drawing.Color = SystemColors.Control

        Public Property Minimised As Boolean
            Get
                Return _minimised
            End Get
            Set(ByVal value As Boolean)
                If value = _minimised Then Return
                _minimised = value
                Try
                    If value Then
                        SplitterDistanceNormal = SplitterDistance
                        SplitterDistance = Panel1MinSize
                    ElseIf SplitterDistanceNormal > Panel1MinSize Then
                        SplitterDistance = SplitterDistanceNormal
                    End If
                Catch ex As InvalidOperationException
                Catch ex As ArgumentException
                End Try
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If ShowAutoMinimiseHandle AndAlso SplitterRectangle.Contains(PointToClient(Cursor.Position)) Then Minimised = Not Minimised
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim rect As Rectangle = SplitterRectangle
            Using brush As New SolidBrush(SplitterBackColor)
                e.Graphics.FillRectangle(brush, rect)
            End Using
            Using pen As New Pen(SplitterBorderColor)
                e.Graphics.DrawRectangle(pen, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
            End Using
        End Sub
    End Class

    ''' <summary>Colour picker shown next to the button that opened it.</summary>
    Public Class FormSelectColor
        Inherits Form

        Private ReadOnly _dialog As New ColorDialog()
        Public Property SelectedColor As Color

        Public Sub New(ByVal owner As Control, ByVal color As Color, ByVal fullOpen As Boolean)
            SelectedColor = color
            _dialog.Color = color.ToColor()
            _dialog.FullOpen = fullOpen
        End Sub

        Public Shadows Function ShowDialog() As DialogResult
            Dim result As DialogResult = _dialog.ShowDialog()
            If result = DialogResult.OK Then SelectedColor = New Color(_dialog.Color)
            Return result
        End Function
    End Class

    Public Class Window
        Public Enum WindowType
            MainProgram
            DesignReport
        End Enum

        Public Type As WindowType
        Public Name As String
        Public Report As Object

        Public Sub New(ByVal type As WindowType, ByVal name As String, ByVal report As Object)
            Me.Type = type
            Me.Name = name
            Me.Report = report
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public Class UpdateWindowListEventArgs
        Inherits EventArgs
        Public Windows As List(Of Window)

        Public Sub New(ByVal windows As List(Of Window))
            Me.Windows = windows
        End Sub
    End Class

    Public Class SelectWindowEventArgs
        Inherits EventArgs
        Public Window As Window

        Public Sub New(ByVal window As Window)
            Me.Window = window
        End Sub
    End Class

    ''' <summary>Lists the main program and the open report windows; picking one raises SelectWindow.</summary>
    Public Class ControlWindowControl
        Inherits UserControl

        Public Delegate Sub SelectWindowEventHandler(ByVal sender As Object, ByVal e As SelectWindowEventArgs)
        Public Event SelectWindow As SelectWindowEventHandler

        Private ReadOnly _list As New ComboBox()
        Private _updating As Boolean

        Public Sub New()
            _list.DropDownStyle = ComboBoxStyle.DropDownList
            _list.Dock = DockStyle.Fill
            _list.DropDownWidth = 300
            Controls.Add(_list)
            AddHandler _list.SelectedIndexChanged, AddressOf ListSelectedIndexChanged
            Visible = False
        End Sub

        ''' <summary>Shows the main program entry and the given windows; hidden when there are none.</summary>
        Public Sub UpdateApplicationWindows(ByVal windows As List(Of Window), ByVal applicationName As String)
            _updating = True
            _list.Items.Clear()
            _list.Items.Add(New Window(Window.WindowType.MainProgram, applicationName, Nothing))
            If windows IsNot Nothing Then
                For Each item As Window In windows
                    _list.Items.Add(item)
                Next
            End If
            _list.SelectedIndex = 0
            _updating = False
            Visible = _list.Items.Count > 1
            ' Under Mono an anchored control laid out while hidden can end up outside its host.
            If Visible AndAlso Parent IsNot Nothing AndAlso Right > Parent.ClientSize.Width Then Left = Math.Max(0, Parent.ClientSize.Width - Width)
        End Sub

        ''' <summary>Whether the window list shows; the stand-in has no close button, CloseVisible is only kept.</summary>
        Public Property WindowVisible As Boolean
            Get
                Return _list.Visible
            End Get
            Set(ByVal value As Boolean)
                _list.Visible = value
            End Set
        End Property

        Public Property CloseVisible As Boolean

        ''' <summary>The list fills the size the host gives; AutoSize leaves it (and its anchoring) as it is.</summary>
        Public Overrides Function GetPreferredSize(ByVal proposedSize As Size) As Size
            Return Size
        End Function

        Public Sub SelectApplication()
            _updating = True
            If _list.Items.Count > 0 Then _list.SelectedIndex = 0
            _updating = False
        End Sub

        Private Sub ListSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not _updating AndAlso _list.SelectedItem IsNot Nothing Then
                RaiseEvent SelectWindow(Me, New SelectWindowEventArgs(CType(_list.SelectedItem, Window)))
            End If
        End Sub
    End Class

End Namespace
