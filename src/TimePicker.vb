Imports System.ComponentModel

Partial Public Class TimePicker
	Inherits DateTimePicker

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
		errError.SetIconPadding(Me, 5)
		'Add any initialization after the InitializeComponent() call

	End Sub

	Public Function ValidateDateValue(ByVal ValueName As String, ByRef ErrorText As String, ByRef Value As Date) As Boolean
		' Validates the typed Text rather than Value, then shows or clears the error icon to
		' match.
		If AppUtilities.ValidateDateTime(Me.Text, ValueName, ErrorText, Value) Then
			ClearError()
			Return True
		Else
			SetError(ErrorText)
			Return False
		End If
	End Function

	Public Sub SetError(ByVal ErrorText As String)
		errError.SetIconPadding(Me, 5)
		errError.SetError(Me, ErrorText)
	End Sub

	Public Sub ClearError()
		' Clears every error on this provider, which is attached only to this picker.
		errError.Clear()
	End Sub

End Class
