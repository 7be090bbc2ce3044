' Edits a grid cell format's font, colors, alignment and margins. LoadData fills the controls from
' a Data.GridCellFormat and clears IsModified. SaveData writes the controls back only when
' IsModified is set and child validation passes, then records an undo entry. The font methods
' share the style combo and effect checkboxes: SetFont rebuilds them for a family, SetStyleCombo
' picks the entry, and SaveFontData reads them back, so SetFont must run before SetStyleCombo
' whenever the family changes. Colors move through the picture boxes' Tag values, and ButtonReset
' restores the defaults for the format's type and reloads.
Imports Calbezo.Hazop.DataBinding

Public Class ControlGridCellFormat
    Inherits ControlBase

    ''' <summary>
    ''' Passed to CreateCustomControls and Initialise in LoadData, and cleared between those two
    ''' calls on every load.
    ''' </summary>
    Private formatBindings As New DataBindings

#Region "New"
    Public Sub New()
        InitializeComponent()

        Reporting.Service.SetControlsLanguage(Me.Controls, True)

        ' Fills the size list once, here. LoadData does not repeat it, so the predefined sizes
        ' stay in place across loads.
        SetupFont()

        ' The three buttons share one handler, which branches on the sender.
        AddHandler Me.btnFamily.Click, AddressOf ButtonClicked
        AddHandler Me.btnBackgroundColor.Click, AddressOf ButtonClicked
        AddHandler Me.btnForegroundColor.Click, AddressOf ButtonClicked
        AddHandler Me.cmbSize.Validating, New System.ComponentModel.CancelEventHandler(AddressOf HandlerValidating)
        ' cmbSize and the control itself both route here, but HandlerValidating acts only when the
        ' sender is cmbSize.
        AddHandler Me.Validating, New System.ComponentModel.CancelEventHandler(AddressOf HandlerValidating)
        AddHandler Me.btnReset.Click, AddressOf ButtonReset

        AddModifiedEventHandlers()

    End Sub
#End Region

#Region "SetStudyData"
    Public Overloads Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.GridCellFormat)
        CreateCustomControls(HazopData, Nothing, formatBindings, Nothing, Nothing)
        formatBindings.Clear(True)

        ' Add any user Bindings needed
        Initialise(ObjectData, formatBindings, Nothing)

        ' SetFont must come before SetStyleCombo, because SetStyleCombo searches the items SetFont
        ' has just rebuilt. The effect checkboxes are set after it, from the stored style.
        SetFont(ObjectData.Font.FamilyName)
        Me.txtFamilyName.Text = ObjectData.Font.FamilyName
        Me.cmbSize.Text = ObjectData.Font.Size.ToString()

        SetStyleCombo(ObjectData.Font.Style)

        ' Underline and Strikeout are flag bits inside the style. Bold|Underline (1|4 = 5) And
        ' Underline gives 4, which is not 0, so the box is checked, while SetStyleCombo reduces
        ' the same style to Bold.
        Me.chkStrikeout.Checked = (ObjectData.Font.Style And Drawing.FontStyle.Strikeout) <> 0
        Me.chkUnderline.Checked = (ObjectData.Font.Style And Drawing.FontStyle.Underline) <> 0

        Reporting.Service.SetPictureBoxColor(Me.pctForegroundColor, ObjectData.Font.Color)
        Reporting.Service.SetPictureBoxColor(Me.pctBackgroundColor, ObjectData.BackColor)

        ' Any horizontal value other than Centre or Left selects Right. Below, any vertical value
        ' other than Bottom or Centre selects Top.
        If (ObjectData.Alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Centre) Then
            Me.rdbHorCentre.Checked = True
        ElseIf (ObjectData.Alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Left) Then
            Me.rdbHorLeft.Checked = True
        Else
            Me.rdbHorRight.Checked = True
        End If

        If (ObjectData.Alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Bottom) Then
            Me.rdbVerBottom.Checked = True
        ElseIf (ObjectData.Alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Centre) Then
            Me.rdbVerCentre.Checked = True
        Else
            Me.rdbVerTop.Checked = True
        End If

        With ObjectData
            ' The numeric margins are converted to text implicitly by Visual Basic.
            Me.txtMarLeft.Text = .Alignment.Margins.Left
            Me.txtMarTop.Text = .Alignment.Margins.Top
            Me.txtMarRight.Text = .Alignment.Margins.Right
            Me.txtMarBottom.Text = .Alignment.Margins.Bottom
        End With

        ' Cleared after every control is filled, so SaveData treats the freshly loaded form as
        ' unchanged and returns True without writing.
        Me.IsModified = False
    End Sub
#End Region

#Region "SaveData"
    ''' <summary>
    ''' Returns True at once when nothing changed. Returns False before writing anything if
    ''' ValidateChildren fails, which happens, for example, when HandlerValidating cancels on a bad
    ''' size. Font, colors and alignment are written before the margins are checked, so a margin
    ''' failure returns False after those writes, with no undo entry.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean

        If (Not Me.IsModified) Then
            Return True
        End If

        If (Not MyBase.ValidateChildren()) Then
            Return False
        End If

        Dim OK As Boolean = True

        With CType(Me.ObjectData, Data.GridCellFormat)

            ' Font
            SaveFontData(.Font)

            ' Each picture box's Tag holds its chosen color, set through SetPictureBoxColor in
            ' LoadData and ButtonClicked.
            .Font.Color = Me.pctForegroundColor.Tag
            .BackColor = Me.pctBackgroundColor.Tag

            If (Me.rdbVerTop.Checked) Then
                .Alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Top
            ElseIf (Me.rdbVerCentre.Checked) Then
                .Alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Centre
            Else
                .Alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Bottom
            End If

            ' If no horizontal radio button is checked, the object keeps its existing value.
            If (Me.rdbHorCentre.Checked) Then
                .Alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Centre
            ElseIf (Me.rdbHorLeft.Checked) Then
                .Alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Left
            ElseIf (Me.rdbHorRight.Checked) Then
                .Alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Right
            End If

            ' Validate and save margins
            Dim iResult As Integer
            ' msg and iResult are reused as outputs by all four checks. Each margin must be a
            ' whole number from 0 to 24. For example, "30" fails, puts an error on that box and
            ' sets OK to False, but the remaining margins are still checked and saved, so every
            ' bad box is flagged in one pass.
            Dim msg As String = ""
            If (Not AppUtilities.ValidateIntegerRange(Me.txtMarLeft.Text, 0, 24, Translation.TranslateText("Left Margin"), msg, iResult)) Then
                Me.txtMarLeft.SetError(msg)
                OK = False
            Else
                Me.txtMarLeft.ClearError()
                .Alignment.Margins.Left = iResult
            End If

            If (Not AppUtilities.ValidateIntegerRange(Me.txtMarTop.Text, 0, 24, Translation.TranslateText("Top Margin"), msg, iResult)) Then
                Me.txtMarTop.SetError(msg)
                OK = False
            Else
                Me.txtMarTop.ClearError()
                .Alignment.Margins.Top = iResult
            End If

            If (Not AppUtilities.ValidateIntegerRange(Me.txtMarRight.Text, 0, 24, Translation.TranslateText("Right Margin"), msg, iResult)) Then
                Me.txtMarRight.SetError(msg)
                OK = False
            Else
                Me.txtMarRight.ClearError()
                .Alignment.Margins.Right = iResult
            End If

            If (Not AppUtilities.ValidateIntegerRange(Me.txtMarBottom.Text, 0, 24, Translation.TranslateText("Bottom Margin"), msg, iResult)) Then
                Me.txtMarBottom.SetError(msg)
                OK = False
            Else
                Me.txtMarBottom.ClearError()
                .Alignment.Margins.Bottom = iResult
            End If

        End With

        ' The undo entry is recorded only when all four margins are valid.
        If (Not OK) Then
            Return OK
        End If

        Me.UpdateUndo()
        Return True
    End Function
    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit study grid cell format")
        End Get
    End Property

#End Region

#Region "Validation"
    ''' <summary>
    ''' A size is accepted if it parses as a Single from 1 to 72, so "10.5" passes. Otherwise
    ''' ValidateIntegerValue is tried and supplies the message. "80" fails both tests, so the error
    ''' is shown and e.Cancel keeps focus in the combo.
    ''' </summary>
    Public Overrides Sub HandlerValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If (sender Is Me.cmbSize) Then
            Dim msg As String = ""
            Dim Size As Integer
            Dim fSize As Single
            If (Not (Single.TryParse(Me.cmbSize.Text, fSize) AndAlso fSize >= 1 AndAlso fSize <= 72) AndAlso _
                Not Reporting.Service.ValidateIntegerValue(Me.cmbSize.Text, 1, 72, Translation.TranslateText("Size"), msg, Size)) Then
                Me.errFontSize.SetError(Me.cmbSize, msg)
                e.Cancel = True
            Else
                Me.errFontSize.Clear()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Takes the base style from the selected combo entry and ORs in the checked effects. For
    ''' example, Bold-Italic (3) with underline checked gives 3|4 = 7. It relies on cmbStyle having
    ''' a selection and on cmbSize text that CSng can convert, which HandlerValidating checks.
    ''' </summary>
    Public Function SaveFontData(ByRef Value As Reporting.Font) As Boolean

        Value.Style = CType(Me.cmbStyle.SelectedItem, FontStyleItem).Style
        Value.Size = CSng(Me.cmbSize.Text)
        Value.FamilyName = Me.txtFamilyName.Text
        If (Me.chkUnderline.Checked) Then
            Value.Style = (Value.Style Or Drawing.FontStyle.Underline)
        End If
        If (Me.chkStrikeout.Checked) Then
            Value.Style = (Value.Style Or Drawing.FontStyle.Strikeout)
        End If
    End Function
#End Region

#Region "Setup Font"
    ''' <summary>
    ''' Pairs display text with a style value. ToString supplies the text the combo shows.
    ''' </summary>
    Private Class FontStyleItem

        Public Text As String
        Public Style As Drawing.FontStyle

        Public Sub New(ByVal styleText As String, _
                       ByVal styleValue As Drawing.FontStyle)
            Me.Text = styleText
            Me.Style = styleValue
        End Sub

        Public Overrides Function ToString() As String
            Return Me.Text
        End Function

    End Class
#End Region

#Region "Functions"
    ''' <summary>
    ''' The effect bits are removed because the combo lists only the base styles. For example,
    ''' Bold|Strikeout (1|8 = 9) becomes Bold (1). Index 0 is selected first, so a style the family
    ''' lacks falls back to the first entry.
    ''' </summary>
    Private Sub SetStyleCombo(ByVal style As Drawing.FontStyle)
        Try
            style = style And (Not Drawing.FontStyle.Strikeout)
            style = style And (Not Drawing.FontStyle.Underline)

            Me.cmbStyle.SelectedIndex = 0
            For i As Integer = 0 To Me.cmbStyle.Items.Count - 1
                If (CType(Me.cmbStyle.Items(i), FontStyleItem).Style = style) Then
                    Me.cmbStyle.SelectedItem = Me.cmbStyle.Items(i)
                End If
            Next
        Catch ex As System.Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the predefined sizes as strings. The user can still type other sizes, which
    ''' HandlerValidating checks.
    ''' </summary>
    Private Sub SetupFont()
        Me.cmbSize.Items.Clear()
        For i As Integer = 0 To Reporting.Font.PredefinedSizes.Length - 1
            Me.cmbSize.Items.Add(Reporting.Font.PredefinedSizes(i).ToString())
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the style list from what the family supports. Bold-Italic is offered only when both
    ''' Bold and Italic are available. An unavailable effect has its checkbox disabled and
    ''' unchecked. The family is disposed at the end because it is only queried here.
    ''' </summary>
    Private Sub SetFont(ByVal FontFamilyName As String)
        Dim family As New FontFamily(FontFamilyName)
        Me.cmbStyle.Items.Clear()
        If (family.IsStyleAvailable(Drawing.FontStyle.Regular)) Then
            Me.cmbStyle.Items.Add(New FontStyleItem("Regular", Drawing.FontStyle.Regular))
        End If
        If (family.IsStyleAvailable(Drawing.FontStyle.Bold)) Then
            Me.cmbStyle.Items.Add(New FontStyleItem("Bold", Drawing.FontStyle.Bold))
        End If
        If (family.IsStyleAvailable(Drawing.FontStyle.Italic)) Then
            Me.cmbStyle.Items.Add(New FontStyleItem("Italic", Drawing.FontStyle.Italic))
        End If
        If (family.IsStyleAvailable(Drawing.FontStyle.Bold) And family.IsStyleAvailable(Drawing.FontStyle.Italic)) Then
            Me.cmbStyle.Items.Add(New FontStyleItem("Bold-Italic", Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic))
        End If
        If (family.IsStyleAvailable(Drawing.FontStyle.Strikeout)) Then
            Me.chkStrikeout.Enabled = True
        Else
            Me.chkStrikeout.Enabled = False
            Me.chkStrikeout.Checked = False
        End If
        If (family.IsStyleAvailable(Drawing.FontStyle.Underline)) Then
            Me.chkUnderline.Enabled = True
        Else
            Me.chkUnderline.Enabled = False
            Me.chkUnderline.Checked = False
        End If
        family.Dispose()
    End Sub
    ''' <summary>
    ''' For the family button, a temporary Reporting.Font is filled from the current controls so the
    ''' dialog opens on the current selection. After OK, SetFont runs before SetStyleCombo, and the
    ''' checkboxes are set from the dialog's font afterwards.
    ''' </summary>
    Private Sub ButtonClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If (sender Is Me.btnFamily) Then
                ' Family
                Dim gridCellFormat As New Reporting.Font
                SaveFontData(gridCellFormat)

                ' The size is interpreted in points, matching the numbers in cmbSize.
                Me.fntDialog.Font = New Drawing.Font(gridCellFormat.FamilyName, gridCellFormat.Size, gridCellFormat.Style, Drawing.GraphicsUnit.Point)

                Me.fntDialog.FontMustExist = True
                Me.fntDialog.AllowVerticalFonts = False
                Me.fntDialog.ShowEffects = True
                ' Color is hidden here because the foreground color has its own button and picture
                ' box.
                Me.fntDialog.ShowColor = False
                Me.fntDialog.AllowScriptChange = False

                If (Me.fntDialog.ShowDialog() = DialogResult.OK) Then
                    SetFont(Me.fntDialog.Font.Name)
                    Me.txtFamilyName.Text = Me.fntDialog.Font.Name
                    Me.cmbSize.Text = Me.fntDialog.Font.Size.ToString()
                    SetStyleCombo(Me.fntDialog.Font.Style)
                    Me.chkStrikeout.Checked = Me.fntDialog.Font.Strikeout
                    Me.chkUnderline.Checked = Me.fntDialog.Font.Underline
                End If

            ElseIf (sender Is Me.btnForegroundColor) Then
                ' Foreground Colour
                Using d As New Reporting.FormSelectColor(Me.btnForegroundColor, Me.pctForegroundColor.Tag, True)
                    ' The picker starts from the color in the Tag, and the picture box changes
                    ' only when OK is chosen.
                    If (d.ShowDialog() = DialogResult.OK) Then
                        Reporting.Service.SetPictureBoxColor(Me.pctForegroundColor, d.SelectedColor)
                    End If
                End Using
            ElseIf (sender Is Me.btnBackgroundColor) Then
                ' Background Colour
                Using d As New Reporting.FormSelectColor(Me.btnBackgroundColor, Me.pctBackgroundColor.Tag, True)
                    If (d.ShowDialog() = DialogResult.OK) Then
                        Reporting.Service.SetPictureBoxColor(Me.pctBackgroundColor, d.SelectedColor)
                    End If
                End Using
            End If

        Catch ex As System.Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Copies a freshly built default of the matching type into the edited object, so ObjectData
    ''' keeps the same reference. Any type other than the two default types is reset as Other.
    ''' </summary>
    Private Sub ButtonReset(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim oGridCellFormat As Data.GridCellFormat
            oGridCellFormat = Me.ObjectData
            If (oGridCellFormat.Type = Data.GridCellFormat.FormatType.DefaultCell) Then
                oGridCellFormat.Copy(New Data.GridCellFormat(Data.GridCellFormat.FormatType.DefaultCell))
            ElseIf (oGridCellFormat.Type = Data.GridCellFormat.FormatType.DefaultColumnHeading) Then
                oGridCellFormat.Copy(New Data.GridCellFormat(Data.GridCellFormat.FormatType.DefaultColumnHeading))
            Else
                oGridCellFormat.Copy(New Data.GridCellFormat(Data.GridCellFormat.FormatType.Other))
            End If

            LoadData(Me.HazopData, oGridCellFormat)
            ' LoadData clears the flag; the reset is an edit, so the next save records its undo
            ' entry.
            Me.IsModified = True
        Catch ex As System.Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
#End Region

End Class
