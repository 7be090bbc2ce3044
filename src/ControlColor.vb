''' <summary>
''' Shows a Calbezo.Reporting.Color as the control's background and lets the user choose another
''' through a colour dialog opened from btnColor. An accepted choice updates Color and then calls
''' the overridable OnValueChanged, which does nothing here so subclasses can react.
''' </summary>
Public Class ControlColor
    Inherits UserControl
    Private m_Color As Calbezo.Reporting.Color

    Public Property Color() As Calbezo.Reporting.Color
        Get
            Return m_Color
        End Get
        Set(ByVal Value As Calbezo.Reporting.Color)
            m_Color = Value
            ' Keeps the visible background in step with the stored value on every assignment.
            Me.BackColor = Value.ToColor
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        AddHandler btnColor.Click, New EventHandler(AddressOf btnColor_Click)
    End Sub

    Private Sub btnColor_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using frm As New Calbezo.Reporting.FormSelectColor(Me.btnColor, Me.Color, True)
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.Color = frm.SelectedColor
                    Me.OnValueChanged(Me, New System.EventArgs)
                End If
            End Using

        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Protected Overridable Sub OnValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


End Class
