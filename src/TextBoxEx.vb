' Text box with its own autocomplete popup and error-icon validation. On each text change, when
' AutoCompleteSource is on and some entry of AutoCompleteCustomSource matches the text
' case-insensitively by prefix or substring (per AutoCompleteMode), an owned borderless form is
' placed below the box and its ListBox refilled; otherwise the form is hidden. Choosing an item by
' mouse, arrow keys, Enter, Escape or Tab copies it into Text with m_AutoCompleteIsSelecting set,
' so the write does not reopen the popup. The Validate functions check Text and show or clear an
' ErrorProvider icon beside the box.
Imports System.ComponentModel
Imports System.Drawing.Text
Imports Calbezo.Hazop.AutoComplete

Public Class TextBoxEx
    Inherits TextBox

#Region " Member "

    ''' <summary>
    ''' Matching reads only this list, which callers fill through the shadowing
    ''' AutoCompleteCustomSource property.
    ''' </summary>
    Private m_AutoCompleteCustomSource As List(Of String) = New List(Of String)
    ''' <summary>
    ''' One popup form per box, 100 by 100 at first; its owner is set in OnCreateControl and it is
    ''' disposed in Dispose.
    ''' </summary>
    Private m_AutoCompleteForm As New ResizeableBorderlessForm With {.Size = New Size(100, 100), .BackColor = Color.White, .StartPosition = FormStartPosition.Manual}
    Private m_AutoCompleteListBox As ListBox
    ''' <summary>
    ''' Nearest Form among the box's ancestors, found in OnCreateControl; stays Nothing if there is
    ''' none.
    ''' </summary>
    Private m_Form As Form = Nothing
    Private m_ErrorProvider As ErrorProvider = New ErrorProvider()
    ''' <summary>
    ''' True only inside ApplyCustomSource, so its write to Text skips OnTextChanged entirely.
    ''' </summary>
    Private m_AutoCompleteIsSelecting As Boolean = False
    ''' <summary>
    ''' True only while the popup is being shown, so OnLostFocus keeps the popup open if showing it
    ''' moves the focus.
    ''' </summary>
    Private m_AutoCompleteShowing As Boolean = False
    Private m_AutoCompleteMode As AutoCompleteModeOptions
    ''' <summary>
    ''' Must be true, alongside a mode other than None, before text changes open the popup; the Down
    ''' key also needs it.
    ''' </summary>
    Private m_AutoCompleteSource As Boolean
#End Region

#Region " Property "
    Public Shadows ReadOnly Property AutoCompleteCustomSource() As List(Of String)
        Get
            Return m_AutoCompleteCustomSource
        End Get
    End Property

    Public Shadows Property AutoCompleteMode() As AutoCompleteModeOptions
        Get
            Return m_AutoCompleteMode
        End Get
        Set(ByVal value As AutoCompleteModeOptions)
            m_AutoCompleteMode = value
        End Set
    End Property

    Public Shadows Property AutoCompleteSource() As Boolean
        Get
            Return m_AutoCompleteSource
        End Get
        Set(ByVal value As Boolean)
            m_AutoCompleteSource = value
        End Set
    End Property

    Public ReadOnly Property ErrorProvider() As ErrorProvider
        Get
            Return m_ErrorProvider
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The defaults None and False keep the popup off until a caller sets both properties; the
    ''' form's SizeChanged handler sizes the list.
    ''' </summary>
    Sub New()
        AddHandler m_AutoCompleteForm.SizeChanged, AddressOf resizeableBorderlessForm_SizeChanged
        m_AutoCompleteListBox = New ListBox()
        m_AutoCompleteListBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        m_AutoCompleteForm.Controls.Add(m_AutoCompleteListBox)
        AddHandler m_AutoCompleteListBox.SelectedIndexChanged, AddressOf m_AutoCompleteListBox_SelectedIndexChanged
        AddHandler m_AutoCompleteListBox.KeyUp, AddressOf m_AutoCompleteListBox_KeyUp
        AddHandler m_AutoCompleteListBox.MouseClick, AddressOf m_AutoCompleteListBox_MouseClick
        AutoCompleteMode = AutoCompleteModeOptions.None
        AutoCompleteSource = False
    End Sub

#Region " Value Check "

    ''' <summary>
    ''' Passes Text, the range and the ByRef outputs to AppUtilities; a pass clears the error icon
    ''' and a failure shows ErrorText beside the box.
    ''' </summary>
    Public Function ValidateInt32Value(ByVal Min As Int32, ByVal Max As Int32, ByVal ValueName As String, ByRef ErrorText As String, ByRef Value As Int32) As Boolean
        If AppUtilities.ValidateIntegerRange(Text, Min, Max, ValueName, ErrorText, Value) Then
            ClearError()
            Return True
        Else
            SetError(ErrorText)
            Return False
        End If
    End Function

    Public Function ValidateDoubleValue(ByVal Min As Double, ByVal Max As Double, ByVal ValueName As String, ByRef ErrorText As String, ByRef Value As Double) As Boolean
        If AppUtilities.ValidateDoubleRange(Text, Min, Max, ValueName, ErrorText, Value) Then
            ClearError()
            Return True
        Else
            SetError(ErrorText)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only the trimmed text is tested, and value receives it only when the directory exists; the
    ''' failure message goes through Translation.
    ''' </summary>
    Public Function ValidateDirectory(ByVal valueName As String, ByRef errorText As String, ByRef value As String) As Boolean
        If System.IO.Directory.Exists(Text.Trim()) Then
            value = Text.Trim()
            ClearError()
            Return True
        Else
            SetError(valueName & " " & Translation.TranslateText("does not exist."))
            Return False
        End If
    End Function

    Public Sub SetError(ByVal ErrorText As String)
        m_ErrorProvider.SetIconPadding(Me, 5)
        m_ErrorProvider.SetError(Me, ErrorText)
    End Sub

    ''' <summary>
    ''' Each box has its own ErrorProvider, so clearing it removes only this box's icon.
    ''' </summary>
    Public Sub ClearError()
        m_ErrorProvider.Clear()
    End Sub


#End Region

#Region " Overrides "

    ''' <summary>
    ''' Walks up the Parent chain to the first Form; as the popup's owner that form keeps the popup
    ''' above it, and its Move event keeps the popup under the box. Nothing is done in design mode.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        If Not Me.DesignMode Then

            Dim po As Control = Me.Parent
            Do While Not po Is Nothing
                If TypeOf (po) Is Form Then
                    Exit Do
                ElseIf Not po.Parent Is Nothing Then
                    po = po.Parent
                Else
                    po = Nothing
                End If
            Loop
            m_Form = po
            m_AutoCompleteForm.Owner = m_Form
            If m_Form IsNot Nothing Then
                AddHandler m_Form.Move, AddressOf form_Move
            End If
        End If
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal eventArgs As EventArgs)
        ' Returning before the base call means TextChanged is not raised for text set from the
        ' list.
        If m_AutoCompleteIsSelecting Then Exit Sub
        ' With sources "Pump" and "Pipe", text "P" opens the popup in StartsWith mode, while "um"
        ' matches only "Pump" and only in Wildcard mode; empty text in StartsWith mode, or blank
        ' text in Wildcard mode, hides it.
        If AutoCompleteMode = AutoCompleteModeOptions.StartsWith And AutoCompleteSource And Not Text = "" And (From CustomSource In m_AutoCompleteCustomSource Where CustomSource.ToLower.StartsWith(Text.ToLower)).Count > 0 Then
            ValueChanged()
        ElseIf AutoCompleteMode = AutoCompleteModeOptions.Wildcard And AutoCompleteSource And Not Text.Trim = "" And (From CustomSource In m_AutoCompleteCustomSource Where CustomSource.ToLower.Contains(Text.ToLower)).Count > 0 Then
            ValueChanged()
        Else
            m_AutoCompleteForm.Hide()
        End If
        MyBase.OnTextChanged(eventArgs)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal keyEventArgs As System.Windows.Forms.KeyEventArgs)
        If keyEventArgs.KeyCode = Keys.Escape Then
            m_AutoCompleteForm.Hide()
        End If
        MyBase.OnKeyDown(keyEventArgs)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal keyEventArgs As System.Windows.Forms.KeyEventArgs)
        ' The list takes the focus with its first item selected, which writes that item into Text
        ' when the popup is visible and the selection changes.
        If keyEventArgs.KeyCode = Keys.Down And AutoCompleteSource Then
            If m_AutoCompleteListBox.Items.Count > 0 Then
                m_AutoCompleteListBox.SelectedIndex = 0
            End If
            m_AutoCompleteListBox.Select()
            m_AutoCompleteListBox.Focus()
        End If
        MyBase.OnKeyUp(keyEventArgs)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal eventArgs As EventArgs)
        ' The popup stays while it is being shown, or while the focus is in the popup, its list or
        ' this box.
        If Not (m_AutoCompleteShowing Or m_AutoCompleteForm.Focused Or m_AutoCompleteListBox.Focused Or Me.Focused) Then
            m_AutoCompleteForm.Hide()
        End If
        MyBase.OnLostFocus(eventArgs)
    End Sub

    Private Sub resizeableBorderlessForm_SizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The list fills the form less a one-pixel margin at top and left; a 100 by 100 form
            ' gives a 97 by 88 list.
            m_AutoCompleteListBox.Location = New Point(1, 1)
            m_AutoCompleteListBox.Size = New Size(m_AutoCompleteForm.Width - 3, m_AutoCompleteForm.Height - 12)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub form_Move(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Me.m_AutoCompleteForm.Visible Then
                ' Moves the popup with the form but keeps its width.
                Position(False)
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub m_AutoCompleteListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Me.m_AutoCompleteForm.Visible Then
                ' Each change of selection writes the item into Text at once, so arrowing through
                ' the list shows each choice in the box.
                ApplyCustomSource()
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub m_AutoCompleteListBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            ' All three keys keep the selected item; Escape also clears the text selection, and
            ' Tab moves on to the next tab stop on the form.
            If e.KeyCode = Keys.Enter Then
                ApplyCustomSource()
                m_AutoCompleteForm.Hide()
            ElseIf e.KeyCode = Keys.Escape Then
                ApplyCustomSource()
                m_AutoCompleteForm.Hide()
                Me.SelectionLength = 0
            ElseIf e.KeyCode = Keys.Tab Then
                ApplyCustomSource()
                m_AutoCompleteForm.Hide()
                If Not m_Form Is Nothing Then
                    Dim nextControl As Control = getNextControl()
                    If nextControl IsNot Nothing Then nextControl.Focus()
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub m_AutoCompleteListBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ApplyCustomSource()
                m_AutoCompleteForm.Hide()
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub

    Private Sub ValueChanged()
        Position(True)
        ' Showing the popup may take the focus from this box for a moment (it does under Mono); the
        ' list is not hidden for that.
        m_AutoCompleteShowing = True
        m_AutoCompleteForm.Show()
        m_AutoCompleteShowing = False
        ' Add the matching strings to the ListBox
        m_AutoCompleteListBox.BeginUpdate()
        Try
            m_AutoCompleteListBox.Items.Clear()
            If AutoCompleteMode = AutoCompleteModeOptions.StartsWith Then
                ' Take comes before OrderBy, so the list holds the first matches in source order,
                ' then sorted: with a limit of 2 and matches "c", "b", "a" it shows "b" and "c".
                ' Each item keeps the full value and displays it with line breaks turned into
                ' spaces.
                For Each Value In (From CustomSource In m_AutoCompleteCustomSource Where CustomSource.ToLower.StartsWith(Text.ToLower)).Take(AppUserSettings.InstanceSettings.AutoCompleteMaxListSize).OrderBy(Function(CustomSource) CustomSource)
                    m_AutoCompleteListBox.Items.Add(New AutoCompleteCustomSource(Value, Value.Replace(vbCrLf, " ")))
                Next
            Else
                For Each Value In (From CustomSource In m_AutoCompleteCustomSource Where CustomSource.ToLower.Contains(Text.ToLower)).Take(AppUserSettings.InstanceSettings.AutoCompleteMaxListSize).OrderBy(Function(CustomSource) CustomSource)
                    m_AutoCompleteListBox.Items.Add(New AutoCompleteCustomSource(Value, Value.Replace(vbCrLf, " ")))
                Next
            End If
        Finally
            m_AutoCompleteListBox.EndUpdate()
        End Try
        ' Now we simply assign the work back to the "controller" by shifting focus to the calling control
        Me.Focus()
    End Sub

    Private Sub Position(ByVal ApplySize As Boolean)
        If Multiline Then
            ' A multiline box puts the popup below the caret's line plus room for the longest
            ' source entry: caret at Y 30, entries of at most two lines and FontHeight 15 give Y
            ' 65.
            Dim charPos As System.Drawing.Point = GetPositionFromCharIndex(SelectionStart)
            Dim LineCount As Integer = 0
            For Each line In m_AutoCompleteCustomSource
                Dim ThisLineCount As Integer = line.Count(Function(ch) ch = vbLf) + 1
                If ThisLineCount > LineCount Then
                    LineCount = ThisLineCount
                End If
            Next
            m_AutoCompleteForm.Location = PointToScreen(New Point(0, charPos.Y + LineCount * FontHeight + 5))
        Else
            m_AutoCompleteForm.Location = PointToScreen(New Point(0, Height))
        End If
        If ApplySize Then
            ' Only ValueChanged passes True; moves of the form keep the popup's current width.
            m_AutoCompleteForm.Width = Width
        End If
    End Sub

    Private Sub ApplyCustomSource()
        ' Applies the selected item of the ListBox to the Text Property of the TextBox.
        Try
            ' The flag is cleared in Finally, so a failing write cannot leave later text changes
            ' ignored.
            m_AutoCompleteIsSelecting = True
            If Not m_AutoCompleteListBox.SelectedIndex = -1 Then
                Me.Text = CType(m_AutoCompleteListBox.SelectedItem, AutoCompleteCustomSource).Value
            End If
        Finally
            m_AutoCompleteIsSelecting = False
        End Try
    End Sub

    Private Function getNextControl() As Control
        ' Returns the next tab stop control on the parent Form.
        Dim c As Control

        ' Searches forward from the box, wraps to the start of the form when nothing follows and
        ' skips controls that are not tab stops; returns Nothing when no tab stop is found.
        c = m_Form.GetNextControl(Me, True)
        If c Is Nothing Then c = m_Form.GetNextControl(Nothing, True)
        Do Until c Is Nothing OrElse c.TabStop = True
            c = m_Form.GetNextControl(c, True)
        Loop

        getNextControl = c

    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Dispose the auto complete form if the TextBox is disposing
            If m_Form IsNot Nothing Then
                ' The form's Move event holds a delegate to this box, so it is unhooked before the
                ' box goes away.
                RemoveHandler m_Form.Move, AddressOf form_Move
            End If
            ' The popup is a separate form, not a child control of the box, so it is disposed
            ' here.
            m_AutoCompleteForm.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "Nested Types"

    Public Enum AutoCompleteModeOptions
        None = 0
        StartsWith = 1
        Wildcard = 2
    End Enum

#End Region

End Class
