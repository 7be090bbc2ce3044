''' <summary>
''' Edits the source settings of an import: the file, its type, the text delimiter, whether the
''' first row holds column names, and the import mode. LoadData fills the controls from an
''' Import.ImportControl, and SaveData writes them back into it. SetScreenLayout enables only the
''' inputs that the chosen source type and text format use. It runs after loading and whenever
''' either combo changes. Both GetSourceData and the schema control's UpdateSourceData request
''' replace the stored SourceData with a new object of the selected type. Messages from the schema
''' control and from the source during a save are passed on through OnMessage.
''' </summary>
Public Class ControlImportSource

    Public Event HeightChange(ByVal sender As Object, ByVal e As HeightChangeEventArgs)

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call Reporting.Service.SetControlsLanguage(Me.Controls, True)

        'Populate Source Types
        Call Populate_SourceType_Combo()

        'Populate Import Mode combo
        Call Populate_ImportMode_Combo()

        'Populate Text Type Combo
        Call Populate_TextFormatCombo()

        'Handle the Select and Preview buttons
        AddHandler Me.btnSelect.Click, AddressOf btnSelectPreview_Click
        AddHandler Me.btnPreview.Click, AddressOf btnSelectPreview_Click

        'Detect changes to configuration that effect display layout
        AddHandler Me.cmbSourceType.SelectedIndexChanged, AddressOf Layout_SelectedIndexChanged
        AddHandler Me.cmbTextFormat.SelectedIndexChanged, AddressOf Layout_SelectedIndexChanged

        'Attach Schema event handlers
        AddHandler ctlSchema.Message, AddressOf ctlMessageHandler
        AddHandler ctlSchema.UpdateSourceData, AddressOf SchemaSource_UpdateSourceData

    End Sub

#Region "Load"

    ''' <summary>
    ''' Selects each combo by the stored value and then fills the check box and text boxes. Setting
    ''' the combos fires SelectedIndexChanged, so SetScreenLayout may already run part way through.
    ''' The final call makes sure the enabled states match every loaded value.
    ''' </summary>
    Public Overrides Sub LoadData(ByVal HazopData As Data.Hazop, ByVal ObjectData As Data.ObjectBase)

        MyBase.LoadData(HazopData, ObjectData)

        ' The cast assumes the base class was given an Import.ImportControl; any other type throws
        ' InvalidCastException here.
        Dim localData As Import.ImportControl = CType(ObjectData, Import.ImportControl)

        'Load our data values 
        Call Reporting.Service.ComboBoxSelectByValue(Me.cmbSourceType, localData.SourceData.GetClassAsType(), 0)

        Call Reporting.Service.ComboBoxSelectByValue(Me.cmbImportMode, localData.Mode, 0)

        Call Reporting.Service.ComboBoxSelectByValue(Me.cmbTextFormat, localData.SourceData.Delimiter, 0)

        Me.chkFirstRowAsColumnNames.Checked = localData.SourceData.FirstRowAsColumnNames

        Me.txtFilename.Text = localData.SourceData.Filename

        Me.txtTextDelimiter.Text = localData.SourceData.DelimiterChar

        localData = Nothing

        Call SetScreenLayout()

    End Sub

#End Region

#Region "Save"

    ''' <summary>
    ''' Returns False without changing anything if validation fails. After that, the source data and
    ''' mode are written first and the schema is read from the new source. Mappings are updated only
    ''' when GetSchema succeeds. Any exception is shown to the user and gives False.
    ''' </summary>
    Public Overrides Function SaveData() As Boolean

        'First do any validation
        If Me.Validation() = False Then Return False

        Dim localSource As Import.ImportControl = CType(Me.ObjectData, Import.ImportControl)

        'We always get a new source data object as then we can ensure that we have objects of the correct type
        Call GetSourceData()

        'Same with import mode
        localSource.Mode = CType(Reporting.Service.ComboBoxGetListItemValue(Me.cmbImportMode), Import.ImportControl.ImportMode)

        Try

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'Display what we are doing
            Call OnMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Text, Translation.TranslateText("Updating schema."), 0))

            ' This inner block is nested so that its Finally detaches the message handler on every
            ' exit, including the early Return False. The outer Finally then clears the status
            ' message.
            Try

                'Handler error message from source
                AddHandler localSource.SourceData.Message, AddressOf ctlMessageHandler

                'Update current object
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ' Mappings are updated only after a successful schema read, so they never reflect
                ' a source whose schema could not be loaded.
                If localSource.SourceData.GetSchema = True Then

                    'Update schema mappings
                    Call localSource.Mappings.UpdateFromSourceData(localSource.SourceData)

                Else
                    Return False
                End If
            Catch ex As Exception
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Call AppUtilities.ShowMessage(ex.Message)
                Return False
            Finally

                'Stop handling error message
                Me.Cursor = System.Windows.Forms.Cursors.Default
                RemoveHandler localSource.SourceData.Message, AddressOf ctlMessageHandler

            End Try

        Finally

            ' Clears the "Updating schema." text on every exit path, whether the save succeeded,
            ' was refused or threw.
            Call OnMessage(New MessageEventArgs(MessageEventArgs.MessageMode.Clear, Translation.TranslateText(""), 0))
            Me.Cursor = System.Windows.Forms.Cursors.Default

        End Try
        localSource = Nothing

        Return True

    End Function

#End Region

#Region "Helpers"

    ''' <summary>
    ''' Builds a new source object from the selected type and copies every setting into it. The
    ''' delimiter and header settings are copied even for source types whose controls are disabled.
    ''' If the combo holds no listed type, no case matches and the existing SourceData is the one
    ''' that gets overwritten.
    ''' </summary>
    Private Sub GetSourceData()

        Dim localData As Import.ImportControl = CType(Me.ObjectData, Import.ImportControl)

        Select Case CType(Reporting.Service.ComboBoxGetListItemValue(Me.cmbSourceType), Import.SourceData.SourceType)
            Case Import.SourceData.SourceType.AccessMdb
                localData.SourceData = New Import.AccessMdbSourceData
            Case Import.SourceData.SourceType.AccessAccdb
                localData.SourceData = New Import.AccessAccdbSourceData
            Case Import.SourceData.SourceType.Excel
                localData.SourceData = New Import.ExcelSourceData
            Case Import.SourceData.SourceType.Text
                localData.SourceData = New Import.TextSourceData
        End Select

        localData.SourceData.FirstRowAsColumnNames = Me.chkFirstRowAsColumnNames.Checked
        localData.SourceData.Filename = Me.txtFilename.Text
        localData.SourceData.Delimiter = CType(Reporting.Service.ComboBoxGetListItemValue(Me.cmbTextFormat), Import.SourceData.DelimiterType)
        ' CChar keeps only the first character of the text, so "ab" stores "a".
        localData.SourceData.DelimiterChar = CChar(Me.txtTextDelimiter.Text)

        localData = Nothing

    End Sub

    ''' <summary>
    ''' The item text is only a display label. The enum value stored in each ListItem is what
    ''' ComboBoxGetListItemValue reads back in GetSourceData, SetScreenLayout and the click handler.
    ''' </summary>
    Private Sub Populate_SourceType_Combo()

        Dim listItem As Reporting.ListItem

        'Populate source types
        cmbSourceType.Items.Clear()

        listItem = New Reporting.ListItem("Microsoft Access (Office 2003 Mdb Format)", Import.SourceData.SourceType.AccessMdb)
        cmbSourceType.Items.Add(listItem)

        listItem = New Reporting.ListItem("Microsoft Access (Office 2007/2010 Accdb Format)", Import.SourceData.SourceType.AccessAccdb)
        cmbSourceType.Items.Add(listItem)

        listItem = New Reporting.ListItem("Microsoft Excel", Import.SourceData.SourceType.Excel)
        cmbSourceType.Items.Add(listItem)

        listItem = New Reporting.ListItem(Translation.TranslateText("Text"), Import.SourceData.SourceType.Text)
        cmbSourceType.Items.Add(listItem)

        listItem = Nothing

    End Sub

    Private Sub Populate_TextFormatCombo()

        Dim listItem As Reporting.ListItem

        'Populate text formats
        cmbTextFormat.Items.Clear()

        listItem = New Reporting.ListItem(Translation.TranslateText("CSV Delimited"), Import.SourceData.DelimiterType.CSV)
        cmbTextFormat.Items.Add(listItem)

        listItem = New Reporting.ListItem(Translation.TranslateText("Tab Delimited"), Import.SourceData.DelimiterType.Tab)
        cmbTextFormat.Items.Add(listItem)

        listItem = New Reporting.ListItem(Translation.TranslateText("Other Delimiter"), Import.SourceData.DelimiterType.Other)
        cmbTextFormat.Items.Add(listItem)

        listItem = Nothing

    End Sub

    ''' <summary>
    ''' Item order sets what the user sees first, but saving reads the stored ImportMode value, not
    ''' the index.
    ''' </summary>
    Private Sub Populate_ImportMode_Combo()

        Dim listItem As Reporting.ListItem

        'Populate import modes
        cmbImportMode.Items.Clear()

        listItem = New Reporting.ListItem(Translation.TranslateText("Replace matching and append non-matching records"), Import.ImportControl.ImportMode.ReplaceAndAppend)
        cmbImportMode.Items.Add(listItem)

        listItem = New Reporting.ListItem(Translation.TranslateText("Replace matching records only"), Import.ImportControl.ImportMode.Replace)
        cmbImportMode.Items.Add(listItem)

        listItem = New Reporting.ListItem(Translation.TranslateText("Append non-matching records only"), Import.ImportControl.ImportMode.Append)
        cmbImportMode.Items.Add(listItem)

        listItem = Nothing

    End Sub

    ''' <summary>
    ''' One handler serves both buttons and tells them apart by sender. Select picks a file, and any
    ''' other sender toggles the preview. The source type is read before either branch so that the
    ''' dialog filter and the preview loader use the same type.
    ''' </summary>
    Private Sub btnSelectPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            'Get (new or existing) source data
            Dim SourceType As Import.SourceData.SourceType = CType(Reporting.Service.ComboBoxGetListItemValue(Me.cmbSourceType), Import.SourceData.SourceType)

            If sender Is Me.btnSelect Then

                'Select filename dialog
                Dim OpenFileDialog As New System.Windows.Forms.OpenFileDialog
                OpenFileDialog.Title = Translation.TranslateText("Select Import File")
                Select Case SourceType
                    Case Import.SourceData.SourceType.AccessMdb
                        OpenFileDialog.Filter = "Microsoft Access Files (*.mdb)|*.mdb|All Files (*.*)|*.*"
                        OpenFileDialog.DefaultExt = "mdb"
                    Case Import.SourceData.SourceType.AccessAccdb
                        OpenFileDialog.Filter = "Microsoft Access Files (*.accdb)|*.accdb|All Files (*.*)|*.*"
                        OpenFileDialog.DefaultExt = "accdb"
                    Case Import.SourceData.SourceType.Excel
                        OpenFileDialog.Filter = "Microsoft Excel Files (*.xls,*.xlsx)|*.xls;*.xlsx|All Files (*.*)|*.*"
                        OpenFileDialog.DefaultExt = "xlsx"
                    Case Import.SourceData.SourceType.Text
                        OpenFileDialog.Filter = "Text Files (*.csv, *.tab, *.txt)|*.csv;*.tab;*.txt|All Files (*.*)|*.*"
                        OpenFileDialog.DefaultExt = "txt"
                End Select
                ' CheckFileExists means only an existing file can be chosen here. A name typed
                ' into txtFilename is not checked by this control.
                OpenFileDialog.CheckFileExists = True

                ' The preview controls are reloaded only when the preview is showing. A hidden
                ' preview is loaded when the user next opens it.
                If OpenFileDialog.ShowDialog() = DialogResult.OK Then
                    Me.txtFilename.Text = OpenFileDialog.FileName
                    'Reload Preview tab
                    If Me.tbcPreview.Visible = True Then
                        Call ctlContent.LoadData(SourceType, Me.txtFilename.Text)
                        Call ctlSchema.LoadData()
                    End If
                End If

            Else

                'Toggle
                Me.tbcPreview.Visible = (Not Me.tbcPreview.Visible)
                ' The event carries the new visibility so the host can grow or shrink to fit the
                ' preview area.
                RaiseEvent HeightChange(Me, New HeightChangeEventArgs(Me.tbcPreview.Visible))

                'Load data when the preview is made visible
                If Me.tbcPreview.Visible = True Then
                    Call ctlContent.LoadData(SourceType, Me.txtFilename.Text)
                    Call ctlSchema.LoadData()
                End If

                ' Called again so the Preview button's arrow matches the new visibility: "<<"
                ' while shown and ">>" while hidden.
                Call SetScreenLayout()

            End If

        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Used both for the schema control's messages and, during SaveData, for the source object's
    ''' messages. Both end up in this control's OnMessage.
    ''' </summary>
    Private Sub ctlMessageHandler(ByVal sender As Object, ByVal e As MessageEventArgs)

        Try
            'Bubble up
            Call OnMessage(e)
        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Clears old errors first, then runs both checks without stopping early, so an empty filename
    ''' and an empty delimiter are reported together.
    ''' </summary>
    Private Function Validation() As Boolean

        Dim bReturn As Boolean = True

        'Clear errors
        Call Me.txtFilename.ClearError()
        Call Me.txtTextDelimiter.ClearError()

        'Filename
        If Me.txtFilename.Text.Trim() = "" Then
            'Add to textbox error provider but underline other control
            Me.txtTextDelimiter.errError.SetError(Me.btnSelect, Translation.TranslateText("You must specify a source filename."))
            bReturn = False
        End If

        ' The delimiter is required only while its box is enabled. SetScreenLayout enables it only
        ' for the Text source with the "Other Delimiter" format, so CSV, Tab and non-text sources
        ' skip this check.
        If Me.txtTextDelimiter.Enabled = True AndAlso Me.txtTextDelimiter.Text.Trim() = "" Then
            Me.txtTextDelimiter.SetError(Translation.TranslateText("You must specify a delimiter."))
            bReturn = False
        End If

        Return bReturn

    End Function

    Private Sub Layout_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Call SetScreenLayout()
        Catch ex As Exception
            Call AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Example: with Text and CSV selected, the header check box and format combo are enabled and
    ''' the delimiter box is disabled. Switching the format to Other enables the delimiter box.
    ''' Excel enables only the header check box, and both Access types disable all three. An
    ''' unlisted source type leaves the enabled states unchanged.
    ''' </summary>
    Private Sub SetScreenLayout()

        'Set layout according to source type selected
        Select Case CType(Reporting.Service.ComboBoxGetListItemValue(Me.cmbSourceType), Import.SourceData.SourceType)

            Case Import.SourceData.SourceType.AccessMdb, Import.SourceData.SourceType.AccessAccdb

                Me.chkFirstRowAsColumnNames.Enabled = False
                Me.cmbTextFormat.Enabled = False
                Me.txtTextDelimiter.Enabled = False

            Case Import.SourceData.SourceType.Excel

                Me.chkFirstRowAsColumnNames.Enabled = True
                Me.cmbTextFormat.Enabled = False
                Me.txtTextDelimiter.Enabled = False

            Case Import.SourceData.SourceType.Text

                Me.chkFirstRowAsColumnNames.Enabled = True
                Me.cmbTextFormat.Enabled = True
                ' This inner check runs only for text sources, because the format combo means
                ' nothing for the other types.
                Select Case CType(Reporting.Service.ComboBoxGetListItemValue(Me.cmbTextFormat), Import.SourceData.DelimiterType)
                    Case Import.SourceData.DelimiterType.CSV, Import.SourceData.DelimiterType.Tab
                        Me.txtTextDelimiter.Enabled = False
                    Case Else
                        Me.txtTextDelimiter.Enabled = True
                End Select

        End Select

        'Set Preview button text
        If Me.tbcPreview.Visible = True Then
            Me.btnPreview.Text = Translation.TranslateText("Preview") & " <<"
        Else
            Me.btnPreview.Text = Translation.TranslateText("Preview") & " >>"
        End If

    End Sub

#End Region

#Region "Schema handlers"

    ''' <summary>
    ''' Handles the schema control's request for up-to-date source settings. If validation fails,
    ''' the request is cancelled and the error markers are left showing. Otherwise SourceData is
    ''' rebuilt from the controls, and that new object is handed back in e.SourceData.
    ''' </summary>
    Private Sub SchemaSource_UpdateSourceData(ByVal sender As Object, ByVal e As UpdateSourceDataEventArgs)

        Try
            'Validate the control
            If Me.Validation() = False Then
                e.Cancel = True
            Else
                'Update our stored source data
                Call GetSourceData()

                'Pass back to schema
                e.SourceData = CType(ObjectData, Import.ImportControl).SourceData
            End If

        Catch ex As Exception
            ' Exceptions from validation or from building the source object are shown here and are
            ' not passed back to the schema control.
            Call AppUtilities.ShowExceptionDialog(ex)
        End Try

    End Sub

#End Region

End Class
