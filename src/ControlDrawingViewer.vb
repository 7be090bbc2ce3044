''' <summary>
''' Shows a preview of a drawing's image file and lets the user open that file from a button.
''' LoadData stores the object and calls LoadControls, which first hides both picture boxes and the
''' message label. It then shows one of them: the stretching or the auto-sized picture box for a
''' supported image extension, or the "cannot be displayed" label when the file is missing, has
''' another extension or fails to load. The button handler opens the same path through the shell.
''' Both routines cast the stored object to Data.Drawing, so LoadData must receive a drawing before
''' either runs.
''' </summary>
Public Class ControlDrawingViewer

#Region " Constructor "
    ''================================================================================
    '' New
    ''================================================================================
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        'Translate the control to the selected language
        Calbezo.Reporting.Service.SetControlsLanguage(Me.Controls, True)
        ' Add any initialization after the InitializeComponent() call.
        AddHandler btnView.Click, AddressOf Me.OnSelection

    End Sub
#End Region


#Region " Subroutines "
    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)

        ' LoadControls reads the stored object, so it must be assigned before the call below.
        Me.ObjectData = ObjectData
        LoadControls()

    End Sub
    Private Sub OnSelection(ByVal sender As Object, ByVal e As EventArgs)
        Try

            If sender Is Me.btnView Then
                Dim drawing As Data.Drawing = CType(Me.ObjectData, Data.Drawing)
                ' Process.Start hands the path to the shell, which opens it with the program
                ' associated with its extension. A Win32Exception, such as a missing file or no
                ' association, is shown as a plain message, and any other exception in the full
                ' dialog.
                Process.Start(drawing.DrawingFile)
            End If

        Catch ex As System.ComponentModel.Win32Exception
            AppUtilities.ShowMessage(ex.Message)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    ''================================================================================
    '' LoadControls
    ''  
    ''================================================================================
    Private Sub LoadControls()

        Dim drawing As Data.Drawing = CType(Me.ObjectData, Data.Drawing)

        Try
            ' Reset everything first so that a preview from a previously loaded drawing never
            ' stays visible.
            Me.pctPreviewStretch.ImageLocation = ""
            Me.pctPreviewStretch.Visible = False
            Me.pctPreviewAuto.ImageLocation = ""
            Me.pctPreviewAuto.Visible = False
            lblNoPreview.Visible = False

            With My.Computer.FileSystem
                If Not .FileExists(drawing.DrawingFile) Then
                    ImageCantBeDisplayed(drawing)
                Else
                    Dim Extn As String = .GetFileInfo(drawing.DrawingFile).Extension

                    ' Extension keeps the leading dot and the file's case, so "Plan.PNG" gives
                    ' ".PNG", which is lowercased to ".png" and accepted.
                    Select Case Extn.ToLowerInvariant()
                        Case ".jpg", ".jpeg", ".bmp", ".emf", ".tiff", ".wmf", ".png", ".gif"
                            'Picture type supported
                        Case Else
                            'Picture type not supported
                            ImageCantBeDisplayed(drawing)
                            Exit Sub
                    End Select

                    If drawing.StretchImageToFit Then
                        Me.pctPreviewStretch.ImageLocation = drawing.DrawingFile
                        ' Load reads the file synchronously, so a file that exists but cannot be
                        ' decoded throws here and is caught below.
                        Me.pctPreviewStretch.Load()
                        Me.pctPreviewStretch.Visible = True

                    Else
                        Me.pctPreviewAuto.ImageLocation = drawing.DrawingFile
                        Me.pctPreviewAuto.Load()
                        Me.pctPreviewAuto.Visible = True
                    End If

                End If
            End With

        Catch
            ' Any failure after the reset ends in the message label rather than in an error
            ' dialog.
            ImageCantBeDisplayed(drawing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Builds the message from two translated fragments, with the file path on its own line between
    ''' blank lines.
    ''' </summary>
    Private Sub ImageCantBeDisplayed(ByVal drawing As Hazop.Data.Drawing)
        lblNoPreview.Visible = True
        lblNoPreview.Text = Translation.TranslateText("The image file") & ControlChars.NewLine & ControlChars.NewLine & drawing.DrawingFile & ControlChars.NewLine & ControlChars.NewLine & Translation.TranslateText("cannot be displayed")
    End Sub



End Class
