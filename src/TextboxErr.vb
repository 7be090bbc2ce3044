Imports System.IO

Partial Public Class TextboxErr

    ''' <summary>
    ''' ErrorText and Value are filled by the range check, and on failure ErrorText is shown on the
    ''' error icon.
    ''' </summary>
    Public Function ValidateInt32Value(ByVal Min As Int32, ByVal Max As Int32, ByVal ValueName As String, _
                                       ByRef ErrorText As String, ByRef Value As Int32) As Boolean
        'validates an int32 values and clears or sets its error

        'validate field
        If AppUtilities.ValidateIntegerRange(Me.Text, Min, Max, ValueName, ErrorText, Value) = True Then
            'value is valid
            ClearError()
            Return True
        Else
            'value is not valid
            SetError(ErrorText)
            Return False
        End If
    End Function

    Public Function ValidateDoubleValue(ByVal Min As Double, ByVal Max As Double, ByVal ValueName As String, _
                                        ByRef ErrorText As String, ByRef Value As Double) As Boolean
        'validates a double value and clears or sets its error

        'validate field
        If AppUtilities.ValidateDoubleRange(Me.Text, Min, Max, ValueName, ErrorText, Value) = True Then
            'value is valid
            ClearError()
            Return True
        Else
            'value is not valid
            SetError(ErrorText)
            Return False
        End If
    End Function

    Public Function ValidateDirectory(ByVal valueName As String, ByRef errorText As String, _
                                      ByRef value As String) As Boolean
        ' Validate an value to check if its a valid directory
        If Directory.Exists(Me.Text.Trim()) Then
            ' Check if you can write into the directory
            Try
                ' Writability is tested by creating and then deleting a randomly named file, so no
                ' existing file is overwritten; a failure in either step lands in the Catch.
                Dim fileName As String = Path.Combine(Me.Text.Trim(), Path.GetRandomFileName())
                Using testFile As FileStream = File.Create(fileName)
                End Using
                File.Delete(fileName)
            Catch
                errorText = valueName + ": " + Translation.TranslateText("You do not have permission to access") _
                            + " " + Me.Text.Trim()
                ' Both failure paths share the tail below, so the error icon is set either way.
                GoTo ErrorExit
            End Try
            'directory is valid
            value = Me.Text.Trim()
            ClearError()
            Return True
        Else
            'this valueName does not exist
            errorText = valueName + " " + Translation.TranslateText("does not exist.")
        End If
ErrorExit:
        'value is not valid
        SetError(errorText)
        Return False
    End Function

    Public Sub SetError(ByVal ErrorText As String)
        errError.SetIconPadding(Me, 5)
        errError.SetError(Me, ErrorText)
    End Sub

    Public Sub ClearError()
        ' Clear removes every error held by this box's own provider.
        errError.Clear()
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        errError.SetIconPadding(Me, 5)

    End Sub

End Class
