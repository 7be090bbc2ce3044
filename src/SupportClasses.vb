''' <summary>
''' Supporting classes for a Windows Forms application: a list that manages autocomplete on a group
''' of text boxes, a recursive folder copier that reports each file through an event, a pairing of a
''' control with a custom field, a holder for a delegate type, and a date picker that acts as a
''' DataGridView cell editor. For autocomplete, ApplyAutoComplete loads each entry's source list
''' into its box and can record the box's current text. AddTypedTextToSources later compares the
''' current text with that recorded text and adds new text to the list. That addition reaches the
''' box only on the next ApplyAutoComplete, because the box gets a copy of the list through
''' AddRange.
''' </summary>
Class AutoCompleteEntryList
    Inherits List(Of AutoCompleteEntry)
    Private _autoCompleteMode As TextBoxEx.AutoCompleteModeOptions

    Friend Function GetAutoCompleteMode() As TextBoxEx.AutoCompleteModeOptions
        Return _autoCompleteMode
    End Function

    ''' <summary>
    ''' Pushes the mode only to entries already in the list; entries added afterwards keep their own
    ''' mode until this is called again.
    ''' </summary>
    Friend Sub SetAutoCompleteMode(ByVal value As TextBoxEx.AutoCompleteModeOptions)
        _autoCompleteMode = value
        For Each myX As AutoCompleteEntry In Me
            myX.GetTextBox().AutoCompleteMode = _autoCompleteMode
        Next
    End Sub
    ''' <summary>
    ''' Passing True makes the current text the baseline that AddTypedTextToSources compares
    ''' against. Each box is set to StartsWith here, whatever mode SetAutoCompleteMode stored.
    ''' </summary>
    Friend Sub ApplyAutoComplete(ByVal savexText As Boolean)
        For Each myx As AutoCompleteEntry In Me
            If savexText Then
                myx.SetOriginalText(myx.GetTextBox().Text)
            End If
            myx.GetTextBox().AutoCompleteSource = True
            myx.GetTextBox().AutoCompleteMode = TextBoxEx.AutoCompleteModeOptions.StartsWith
            ' Clearing first keeps repeated calls from stacking duplicate suggestions in the box.
            myx.GetTextBox().AutoCompleteCustomSource.Clear()
            myx.GetTextBox().AutoCompleteCustomSource.AddRange(myx.GetCustomSources())
        Next
    End Sub
    ''' <summary>
    ''' Adds a box's trimmed text to its sources only when it is non-blank and differs from the
    ''' baseline once case and outer spaces are ignored. For example, with baseline "Pump", typing "
    ''' pump " is skipped. Typing "Valve " when the sources already hold "Valve" is also skipped.
    ''' </summary>
    Friend Sub AddTypedTextToSources()
        For Each myx As AutoCompleteEntry In Me
            If myx.GetOriginalText().Trim.ToLower <> CType(myx.GetTextBox(), TextBox).Text.Trim.ToLower AndAlso CType(myx.GetTextBox(), TextBox).Text.Trim <> "" Then
                ' Unlike the baseline test, this duplicate check is case-sensitive, so "valve" is
                ' still added when only "Valve" exists.
                Dim CountX = (From z In myx.GetCustomSources() Where (z.Trim = myx.GetTextBox().Text.Trim)).Count

                If CountX = 0 Then
                    myx.GetCustomSources().Add(CType(myx.GetTextBox(), TextBox).Text.Trim)
                End If
            End If
        Next


    End Sub
End Class

''' <summary>
''' Pairs one text box with its suggestion list and the baseline text used to spot newly typed
''' values.
''' </summary>
Class AutoCompleteEntry

    Private _textBox As TextBoxEx
    Private _customSources As List(Of String)
    Private _originalText As String

    Friend Function GetTextBox() As TextBoxEx
        Return _textBox
    End Function

    Friend Function GetCustomSources() As List(Of String)
        Return _customSources
    End Function

    Friend Function GetOriginalText() As String
        Return _originalText
    End Function

    Friend Sub SetOriginalText(ByVal value As String)
        _originalText = value
    End Sub

    ''' <summary>
    ''' The list reference is stored as given, so the caller's list and this entry share the
    ''' additions made by AddTypedTextToSources. The baseline starts empty until
    ''' ApplyAutoComplete(True) records one.
    ''' </summary>
    Public Sub New(ByVal textLink As TextBoxEx, ByVal itemList As List(Of String))
        Me._textBox = textLink
        Me._customSources = itemList
        SetOriginalText("")
    End Sub
End Class

Class DelegateContainer
    Friend Delegate Sub VoidCallback()

End Class

''' <summary>
''' Plain pairing of a form control with the custom field it shows; it has no behaviour.
''' </summary>
Class ControlFieldBinding

    Friend BoundControl As Control
    Friend BoundCustomField As Calbezo.Hazop.Data.CustomField

    Friend Sub New(ByVal myControl As Control, ByVal myCustomField As Calbezo.Hazop.Data.CustomField)
        Me.BoundControl = myControl
        Me.BoundCustomField = myCustomField
    End Sub
End Class

Class FileCopier
    Friend Delegate Sub ProgressHandler(ByVal sender As Object, ByVal filetocopy As String)

    Friend Event FileCopyProcess As ProgressHandler

    ''' <summary>
    ''' Copies the files of one folder first, then recurses depth-first into each subfolder,
    ''' creating it at the destination when absent.
    ''' </summary>
    Friend Sub CopyDirectoryContents(ByVal sourceFolder As String, ByVal destFolder As String, ByVal Overwritefile As Boolean)
        With My.Computer.FileSystem
            For Each fileX In .GetFiles(sourceFolder)
                ' Without overwrite, a file already at the destination is left as is. The event
                ' below is still raised for it.
                If Overwritefile Or Not .FileExists(.CombinePath(destFolder, .GetFileInfo(fileX).Name)) Then
                    .CopyFile(fileX, .CombinePath(destFolder, .GetFileInfo(fileX).Name), Overwritefile)
                End If
                Dim myFilename = .CombinePath(destFolder, .GetFileInfo(fileX).Name)

                ' Only destination paths over 56 characters are shortened: the root before the
                ' first directory separator (or the server name of a UNC path) plus "..." plus the last 56
                ' characters. For example, "C:\" followed by 70 more characters becomes "C:" +
                ' "..." + the last 56, which is 61 characters.
                If myFilename.Length > 56 Then
                    Dim myIndex As Integer

                    ' For a UNC path, the search starts after the leading "\\", so the kept root
                    ' is the server name.
                    If myFilename.Substring(0, 2) = "\\" Then
                        myIndex = myFilename.IndexOf("\"c, 2)
                    Else
                        myIndex = myFilename.IndexOf(IO.Path.DirectorySeparatorChar)
                    End If
                    myFilename = myFilename.Substring(0, myIndex) + "..." + myFilename.Substring(myFilename.Length - 56)

                End If

                RaiseEvent FileCopyProcess(Me, myFilename)
            Next



            For Each subfolder In .GetDirectories(sourceFolder)
                Dim newDestname As String
                newDestname = .CombinePath(destFolder, (.GetDirectoryInfo(subfolder).Name))
                If Not .DirectoryExists(newDestname) Then .CreateDirectory(newDestname)
                CopyDirectoryContents(subfolder, newDestname, Overwritefile)
            Next

        End With
    End Sub

End Class

''' <summary>
''' Editing control that the DataGridView hosts in a cell. The grid sets the row and grid fields,
''' and reads the changed flag, through the interface members.
''' </summary>
Class DataGridDateTimeEditingControl
    Inherits Windows.Forms.DateTimePicker
    Implements Windows.Forms.IDataGridViewEditingControl

    Private mvarDataGridView As DataGridView

    Private mvarChanged As Boolean = False
    Private mvarRow As Integer

    Private Property EditingControlFormattedValue As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Value.ToShortDateString
        End Get
        Set(ByVal Value As Object)
            ' Only strings are parsed; other value types are ignored. DateTime.Parse throws on
            ' text that is not a date.
            If TypeOf Value Is String Then
                Me.Value = DateTime.Parse(CType(Value, String))
            End If
        End Set
    End Property

    Private Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Value.ToShortDateString
    End Function


    Private Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Font = dataGridViewCellStyle.Font
        Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
        Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor
    End Sub

    Private Property EditingControlRowIndex As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return mvarRow
        End Get
        Set(ByVal Value As Integer)
            mvarRow = Value
        End Set
    End Property

    ''' <summary>
    ''' Claims the arrow, page, Home and End keys so that they move inside the picker instead of
    ''' between cells. It hands every other key to the grid, whatever dataGridViewWantsInputKey
    ''' says.
    ''' </summary>
    Private Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
        Select Case keyData And Keys.KeyCode
            Case Keys.Left, Keys.Up, Keys.Right, Keys.Down, Keys.Prior, Keys.Next, Keys.End, Keys.Home
                Return True
            Case Else
                Return False
        End Select
    End Function

    Private Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit

    End Sub
    Private ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Private Property EditingControlDataGridView As DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return mvarDataGridView
        End Get
        Set(ByVal Value As DataGridView)
            mvarDataGridView = Value
        End Set
    End Property
    Private Property EditingControlValueChanged As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return mvarChanged
        End Get
        Set(ByVal Value As Boolean)
            mvarChanged = Value
        End Set
    End Property

    Private ReadOnly Property EditingPanelCursor As Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    ''' <summary>
    ''' Marking the cell dirty lets the grid know to commit the new date. It needs
    ''' EditingControlDataGridView to be assigned before any value change.
    ''' </summary>
    Protected Overloads Overrides Sub OnValueChanged(ByVal eventargs As System.EventArgs)
        mvarChanged = True
        EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)
    End Sub

    Public Sub New()
        ' Short format matches the ToShortDateString text that the formatted-value members return.
        Me.Format = DateTimePickerFormat.Short
    End Sub
End Class
