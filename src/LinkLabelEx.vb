''' <summary>
''' Link label that treats the Enter key as a click: ProcessCmdKey raises OnClick and reports the
''' key as handled, and passes every other key to the base handler.
''' </summary>
Public Class LinkLabelEx
    Inherits LinkLabel

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = (Keys.Enter) Then
            Me.OnClick(New EventArgs())
            Return True
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
