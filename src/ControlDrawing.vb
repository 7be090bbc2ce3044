Imports Calbezo.Hazop.DataBinding
Imports Calbezo.Hazop.Data
Imports Microsoft.VisualBasic.FileIO

Public Class ControlDrawing

    ''' <summary>
    ''' Updated after each successful Select so the next dialog reopens on the filter last used.
    ''' FilterIndex counts from 1 into the Select dialog's filter list.
    ''' </summary>
    Private DefaultFilterIndex As Integer = 5        'Initially filter on pdf files
    Private dataBindings1 As DataBindings

#Region "Constructors and SetupData"
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Create data bindings
        dataBindings1 = New DataBindings
        With dataBindings1
            .Add(New DataBinding.DataBinding({NameTextBox}, "Name"))
            .Add(New DataBinding.DataBinding({RevisionDateDateTimePicker}, "RevisionDate", DataBinding.DataBinding.ControlTypeOptions.DateValue, False))
            .Add(New DataBinding.DataBinding({RevisionNumberTextBox}, "RevisionNumber", DataBinding.DataBinding.ControlTypeOptions.IntegerValue, False))
            .Add(New DataBinding.DataBinding({DescriptionTextBox}, "Description"))
            .Add(New DataBinding.DataBinding({DrawingFileTextBox}, "DrawingFile"))
            .Add(New DataBinding.DataBinding({chkStretch}, "StretchImageToFit", DataBinding.DataBinding.ControlTypeOptions.BooleanValue, False))
        End With


        ' AUTOCOMPLETE CONFIGURATION
        With My.Forms.FormMain.AutoComplete
            AutoCompleteBindings.Add(New AutoCompleteEntry(NameTextBox, .DrawingNames))
            AutoCompleteBindings.Add(New AutoCompleteEntry(DescriptionTextBox, .DrawingDescription))
        End With

        ' Ensure all controls are currently active language
        Calbezo.Reporting.Service.SetControlsLanguage(Controls, True)

        ' EVENT HANDLERS
        AddHandler Me.Validating, AddressOf HandlerValidating

        'Add event handlers
        AddHandler btnSelect.Click, AddressOf btnBrowse_Click
        ' Both buttons share one handler, and the sender decides whether to pick a file or open
        ' the current one.
        AddHandler btnView.Click, AddressOf btnBrowse_Click

        AddHandler chkStretch.CheckedChanged, AddressOf chkStretch_CheckedChanged
    End Sub

    Public Overrides Sub LoadData(ByVal HazopData As Hazop.Data.Hazop, ByVal ObjectData As ObjectBase)


        'Load custom fields
        CreateCustomControls(HazopData, HazopData.Setup.SetupCustomDrawing, dataBindings1, pnlPreview, lblPreview)

        'Load data
        dataBindings1.Clear(True)                           'Make sure the data bindings are not loaded more than once (clears any event handlers attached)
        Initialise(ObjectData, dataBindings1, HazopData.Setup.SetupCustomDrawing)  'Assign hazop data and loads data into controls
        dataBindings1.Load(ObjectData)

        'Set up AutoComplete list
        AutoCompleteBindings.ApplyAutoComplete(True)


        'Assign current locale and input format to date time control
        RevisionDateDateTimePicker.Format = AppUserSettings.InstanceSettings.DateFormatAsDatePickerFormat

        'Load image preview
        LoadPictureBox()
        ' Runs after the first preview load because it may swap in a relocated path and reload the
        ' preview itself.
        VerifyDrawingFile()
        ' Comes last so the View button reflects any path that VerifyDrawingFile replaced.
        GetDrawingButtonsStatus()

        If AddMode Then NameTextBox.Focus()

    End Sub

#End Region

#Region " Validate Data "
    Public Overrides Function ValidateData() As Boolean

        Dim Msg As String
        ' Each check only clears IsValidData and never returns early, so all failing fields are
        ' marked in one pass.
        If MyBase.ValidateData Then

            'trim spaces
            NameTextBox.Text = NameTextBox.Text.Trim

            'validate that the revision number is an integer >=0
            Dim value As Integer
            Msg = ""
            ' Accepts 0 up to Int32.MaxValue. Negative or non-numeric text fails, and Msg carries
            ' the translated reason.
            If Not AppUtilities.ValidateIntegerRange(RevisionNumberTextBox.Text, 0, Int32.MaxValue, Translation.TranslateText("Revision number"), Msg, value) Then
                RevisionNumberTextBox.SetError(Msg)
                IsValidData = False
            Else
                RevisionNumberTextBox.ClearError()
            End If

            '-Check that the drawing name isn't already in use
            If HazopData.Drawings.ValidateUniqueNameEx(NameTextBox, ObjectData, Translation.TranslateText("The drawing number is already in use."), False) Then
                IsValidData = False
            End If

            '-Check name is not blank
            If Data.ObjectBaseCollection.ValidateRequiredTextEx(NameTextBox, Translation.TranslateText("The name must be non-blank."), False) Then
                IsValidData = False
            End If

            ' The name mark is cleared here only when every check passed. Otherwise the marks from this
            ' pass stay visible.
            If IsValidData Then
                'Mark validation errors (should be no problems - but just incase)
                RevisionNumberTextBox.ClearError()
                NameTextBox.ClearError()
            End If

        End If

        'Return data validation result
        Return IsValidData
    End Function

#End Region

#Region "Undo Label"
    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit drawing")
        End Get
    End Property
#End Region

#Region "Spell Check"
    Public Overrides Sub SpellCheckClick()

        'Checks for text resources and spells all of the text fields
        Dim retval As Boolean = False
        Spelling.CheckTextBoxes(Me.Handle, GetTextBoxesWithCustomFields({DescriptionTextBox}, HazopData.Setup.SetupCustomDrawing), retval)

        MyBase.SpellCheckClick()
    End Sub
#End Region

#Region "Image Preview"
    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If sender Is btnSelect Then
                Using openFileDialog As New OpenFileDialog
                    With openFileDialog
                        .Title = Translation.TranslateText("Select Image File")
                        .Filter = "Adobe PDF Files (*.pdf)|*.pdf|Microsoft Word Files (*.doc)|*.doc|Vision Files (*.vsd)|*.vsd|AutoCAD Files (*.dwg)|*.dwg|Image Files (*.jpg,*.jpeg,*.bmp,*.gif,*.tiff,*.png)|*.jpg;*.jpeg;*.bmp;*.gif;*.tiff;*.png|Windows Metafiles (*.wmf,*.emf)|*.wmf;*.emf|All Files (*.*)|*.*"
                        .FilterIndex = DefaultFilterIndex
                        .CheckFileExists = True
                        ' A cancelled dialog leaves the path, preview and buttons unchanged.
                        If .ShowDialog = DialogResult.OK Then
                            DrawingFileTextBox.Text = .FileName
                            'remember selected filter
                            DefaultFilterIndex = .FilterIndex
                            'Load new preview
                            LoadPictureBox()
                            'Change button to view, not select
                            GetDrawingButtonsStatus()
                            Exit Sub
                        End If
                    End With
                End Using
            Else
                ' Opens the file with its associated program. A missing file or missing
                ' association raises Win32Exception, which is shown as a plain message.
                Process.Start(DrawingFileTextBox.Text)
            End If

        Catch ex As ComponentModel.Win32Exception
            Call AppUtilities.ShowMessage(ex.Message)
        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub LoadPictureBox()

        Try

            'defult display message is no preview loaded
            lblPreview.Enabled = False
            lblNoPreview.Visible = False
            pnlPreview.Visible = False
            ' Reset first so a missing, non-image or unreadable file never leaves the previous
            ' image on screen.
            pctPreviewAuto.ImageLocation = ""
            pctPreviewStretch.ImageLocation = ""
            chkStretch.Enabled = False

            With My.Computer.FileSystem
                If .FileExists(DrawingFileTextBox.Text) Then
                    'Ensure image type is supported
                    Dim FileType = .GetFileInfo(DrawingFileTextBox.Text).Extension.ToLowerInvariant()
                    Select Case FileType
                        'List of image file types that display in picture box - Loading other types will throw an exception
                        Case ".jpg", ".jpeg", ".bmp", ".emf", ".tiff", ".wmf", ".png", ".gif"
                            'image file display OK in preview window
                        Case Else
                            'image file will not display in preview window - prevent exception
                            DisplayNoPreview()
                            Exit Sub
                    End Select

                    'Load preview image
                    pctPreviewAuto.ImageLocation = DrawingFileTextBox.Text
                    pctPreviewStretch.ImageLocation = DrawingFileTextBox.Text

                    'display preview
                    lblPreview.Enabled = True
                    pnlPreview.Visible = True
                    ' Both boxes load now so the stretch checkbox can switch views without
                    ' reloading. A corrupt image throws here and lands in the Catch.
                    pctPreviewAuto.Load()
                    pctPreviewStretch.Load()
                    chkStretch.Enabled = True
                    DisplayImage()
                Else
                    DisplayNoPreview()
                End If
            End With

        Catch
            'image not supported by MS Windows.Forms.PictureBox
            DisplayNoPreview()
        End Try
    End Sub

    Private Sub DisplayNoPreview()
        ' The label sits below the panel at design time and is moved up to take the panel's place.
        lblNoPreview.Top = pnlPreview.Top
        lblNoPreview.Visible = True
        pnlPreview.Visible = False
        lblNoPreview.Text = Translation.TranslateText("The image file") & vbCrLf & vbCrLf & DrawingFileTextBox.Text & vbCrLf & vbCrLf & Translation.TranslateText("cannot be displayed")
    End Sub

    Private Sub VerifyDrawingFile()

        With My.Computer.FileSystem
            ' A blank path is not treated as missing, so the user is only prompted for a non-blank
            ' path that no longer resolves.
            If DrawingFileTextBox.Text.Trim <> "" AndAlso Not .FileExists(DrawingFileTextBox.Text) Then

                'see if the file exists in the last known project location
                If HazopData._formMain.Project.GetProjectDirectory() <> "" Then
                    ' Only the file name is kept. For example, "C:\Old\P1.dwg" with project folder
                    ' "D:\Proj" becomes "D:\Proj\P1.dwg".
                    Dim fileName As String = .CombinePath(HazopData._formMain.Project.GetProjectDirectory(), .GetFileInfo(DrawingFileTextBox.Text).Name)
                    If .FileExists(fileName) Then
                        DrawingFileTextBox.Text = fileName
                        Call LoadPictureBox()
                        Exit Sub                        'found - no need to ask where it is
                    End If
                End If

                If AppUtilities.ConfirmYesNoOwned(Me, Translation.TranslateText("The specified drawing file does not exist. Do you wish to search for it?")) = MsgBoxResult.Yes Then

                    Using openFileDialog As New OpenFileDialog
                        With openFileDialog
                            .Title = Translation.TranslateText("Select Image File")
                            ' Pre-filled with the stale path so the dialog starts from the old name.
                            .FileName = DrawingFileTextBox.Text
                            .Filter = "All Files (*.*)|*.*"
                            .CheckFileExists = True

                            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                                DrawingFileTextBox.Text = .FileName
                                LoadPictureBox()
                            End If
                        End With
                    End Using
                End If
            End If
        End With
    End Sub
    Private Sub GetDrawingButtonsStatus()
        With My.Computer
            If .FileSystem.FileExists(DrawingFileTextBox.Text) Then
                btnView.Enabled = True
            Else
                btnView.Enabled = False
            End If
        End With
    End Sub

    Private Sub chkStretch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            DisplayImage()
        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub DisplayImage()
        ' Exactly one of the two picture boxes is visible at a time.
        If chkStretch.Checked Then
            pctPreviewAuto.Visible = False
            pctPreviewStretch.Visible = True
        Else
            pctPreviewStretch.Visible = False
            pctPreviewAuto.Visible = True
        End If
    End Sub

#End Region

End Class
