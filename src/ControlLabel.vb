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

#End Region

End Class
