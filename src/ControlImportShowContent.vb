''' <summary>
''' Previews a text source file by copying its first lines into a text box; for any other source
''' type it shows a translated notice instead.
''' </summary>
Public Class ControlImportShowContent

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Reporting.Service.SetControlsLanguage(Me.Controls, True)

    End Sub

    Public Sub LoadData(ByVal sourceType As Import.SourceData.SourceType, ByVal Filename As String)

        Me.txtContent.Text = ""

        If sourceType = Import.SourceData.SourceType.Text Then

            Using delimReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(Filename)

                Dim iLine As Integer = 0
                While Not delimReader.EndOfData And iLine < 200
                    Dim currentRow As String = delimReader.ReadLine()
                    Me.txtContent.Text &= currentRow & vbCrLf
                    iLine += 1
                End While

            End Using

        Else
            Me.txtContent.Text = Translation.TranslateText("Content is only displayed for text files.")
        End If

    End Sub

End Class
