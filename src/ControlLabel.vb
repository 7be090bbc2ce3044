Imports Calbezo.Reporting.TextAlignment

''' <summary>
''' Holds label text, alignment and direction. Every setter calls Refresh, so a change repaints
''' immediately.
''' </summary>
Public Class ControlLabel

    Private m_Direction As TextDirection

    Private m_Label As String

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

#End Region

    Private m_HorizontalAlignment As HorizontalAlignment

    Private m_VerticalAlignment As VerticalAlignment

    Public Property HorizontalAlignment() As HorizontalAlignment
        Get
            Return Me.m_HorizontalAlignment
        End Get
        Set(ByVal value As HorizontalAlignment)
            Me.m_HorizontalAlignment = value
            Me.Refresh()
        End Set
    End Property

    Public Property VerticalAlignment() As VerticalAlignment
        Get
            Return Me.m_VerticalAlignment
        End Get
        Set(ByVal value As VerticalAlignment)
            Me.m_VerticalAlignment = value
            Me.Refresh()
        End Set
    End Property

    Public Property Label() As String
        Get
            Return Me.m_Label
        End Get
        Set(ByVal sValue As String)
            Me.m_Label = sValue
            Me.Refresh()
        End Set
    End Property

    Public Property Direction() As TextDirection
        Get
            Return Me.m_Direction
        End Get
        Set(ByVal value As TextDirection)
            Me.m_Direction = value
            Me.Refresh()
        End Set
    End Property


    ''' <summary>
    ''' Defaults are assigned through the properties, so each assignment also triggers Refresh.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Label = ""
        Me.VerticalAlignment = VerticalAlignment.Top
        Me.HorizontalAlignment = HorizontalAlignment.Left
        Me.Direction = TextDirection.horizontal

    End Sub

#Region "Overloads (e.g. Inherited methods)"

    ''' <summary>
    ''' Repaints on resize so alignment follows the new size. Errors are shown in a dialog instead
    ''' of escaping the resize.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        Try
            Me.Refresh()
            MyBase.OnSizeChanged(e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the label in the control's font and colour, aligned as set. RotateLeft reads from
    ''' bottom to top and RotateRight from top to bottom; the alignments then apply to the turned text.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Using format As New StringFormat, brush As New SolidBrush(Me.ForeColor)
            ' Left/Top, Center and Right/Bottom have the values of Near, Center and Far.
            format.Alignment = CType(Me.m_HorizontalAlignment, StringAlignment)
            format.LineAlignment = CType(Me.m_VerticalAlignment, StringAlignment)
            Dim area As New RectangleF(0, 0, Me.Width, Me.Height)
            If Me.m_Direction = TextDirection.RotateLeft Then
                e.Graphics.TranslateTransform(0, Me.Height)
                e.Graphics.RotateTransform(-90)
                area = New RectangleF(0, 0, Me.Height, Me.Width)
            ElseIf Me.m_Direction = TextDirection.RotateRight Then
                e.Graphics.TranslateTransform(Me.Width, 0)
                e.Graphics.RotateTransform(90)
                area = New RectangleF(0, 0, Me.Height, Me.Width)
            End If
            e.Graphics.DrawString(Me.m_Label, Me.Font, brush, area, format)
        End Using
    End Sub

#End Region

End Class
