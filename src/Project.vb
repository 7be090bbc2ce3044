Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports Microsoft.VisualBasic.MyServices
Imports Calbezo.Hazop.Data
Imports ProjectLibraryClient.Operations
Imports Calbezo.Hazop.Security
''' <summary>
''' Tracks the one open file: its path, whether it was ever saved, whether anything is open and its
''' mode. Reads and writes the hazop as XML through XmlSerializer.
''' </summary>
Public Class Project
	Enum OperationModeOptions
		Project
		Library
		Template
		' Pages hosted by the project wizard.
		View
	End Enum

	Public Event UndoUpdate(ByVal sender As Object, ByVal e As EventArgs)

	' Target operating mode for the current file/project
	'
	' Project means we are working as usual with a normal project (type .hazx)
	' Library means we have opened a library file (type .haz-libx)
	' Template means we have opened a template file (type .haz-tplx)
	'
	Property Filename As String
	Property Untitled As Boolean = True
	Property ProjectOpen As Boolean = False
	Property OperationMode As OperationModeOptions = OperationModeOptions.Project

	Public ReadOnly Property Title() As String
		Get
			' Filename is read only once saved, so an untitled project never touches the file
			' system here.
			If Untitled Then
				Return "Untitled"
			Else
				Return My.Computer.FileSystem.GetFileInfo(Filename).Name
			End If
		End Get
	End Property

	''' <summary>
	''' Starts a blank in-memory hazop. Filename is cleared and Untitled set, so the first save goes
	''' through Save As.
	''' </summary>
	Public Function Create(ByVal mainForm As FormMain, ByVal mode As OperationModeOptions) As Calbezo.Hazop.Data.Hazop
		Untitled 		= True
		ProjectOpen 	= True
		OperationMode 	= mode
		Filename 		= ""

		Dim hazopData 	= New Calbezo.Hazop.Data.Hazop()
		hazopData.PostRead(mainForm)

		hazopData.AddDefaultRankingFields()
		' Cleared last, so changes made by the setup calls above do not count as unsaved edits.
		hazopData.Modified 	= False

		Return hazopData
	End Function

	''' <summary>
	''' Only sets the flags. Filename and OperationMode keep their previous values.
	''' </summary>
	Public Sub CreateFromTemplate()
		Untitled 		= True
		ProjectOpen 	= True
	End Sub

	'---------------------------------------------------------------------------------------
	' Open & Read Standalone Project from .hazx -> *.hazx.bak
	'---------------------------------------------------------------------------------------
	'
    Public Function OpenStandardProject(ByVal mainForm As FormMain, ByVal mode As OperationModeOptions) As Calbezo.Hazop.Data.Hazop

		Dim selectedFile As String = ""

		' Returns Nothing when the dialog is cancelled. The remembered folder is updated before
		' reading, so it changes even if the read fails.
		If SelectFile(mode, selectedFile) Then

			' Remember the folder for the next time
			If mode = OperationModeOptions.Project Then
				LastProjectDirectory = My.Computer.FileSystem.GetParentPath(selectedFile)
			ElseIf mode = OperationModeOptions.Library Then
				LastLibraryDirectory = My.Computer.FileSystem.GetParentPath(selectedFile)
			ElseIf mode = OperationModeOptions.Template Then
				LastTemplateDirectory = My.Computer.FileSystem.GetParentPath(selectedFile)
			End If

			Return OpenStandardProject(mainForm, selectedFile, mode)
		Else
			Return Nothing
		End If
    End Function

	Public Function OpenStandardProject(ByVal mainForm As FormMain, ByVal Filename As String, ByVal mode As OperationModeOptions) As Calbezo.Hazop.Data.Hazop
		Dim hazopData As Calbezo.Hazop.Data.Hazop

		Try
			mainForm.Cursor = Cursors.WaitCursor

			' State is assigned only after the read succeeds, so a file that fails to deserialize
			' leaves Filename and the flags unchanged. The cursor is restored either way.
			hazopData = ReadData(mainForm, Filename)

			Me.Filename 	= Filename
			Untitled 		= False
			ProjectOpen 	= True
            OperationMode 	= mode

			Return hazopData

		Finally
			mainForm.Cursor = Cursors.Default
		End Try
	End Function

	''' <summary>
	''' Opens any of the three file types through the single-argument ReadData. The result is not
	''' prepared with PostRead, and Modified is left as deserialized.
	''' </summary>
	Public Shared Function OpenStandardAllTypes(ByVal form As System.Windows.Forms.Form) As Calbezo.Hazop.Data.Hazop
		Dim selectedFile As String = ""

		If SelectFile(selectedFile) Then

			Try
				form.Cursor 	= Cursors.WaitCursor
				Dim hazopData 	= ReadData(selectedFile)
				Return hazopData
			Finally
				form.Cursor 	= Cursors.Default
			End Try

		Else
			Return Nothing

		End If
	End Function

	'---------------------------------------------------------------------------------------
	' Open & Read Enterprise server project
	'---------------------------------------------------------------------------------------
	'
	Public Function OpenEnterpriseProject(ByVal mainForm As FormMain, ByVal Project As ProjectLibraryClient.ProjectLibraryServer.Project) As Calbezo.Hazop.Data.Hazop
		Try
			mainForm.Cursor = Cursors.WaitCursor
			Dim hazopData As Calbezo.Hazop.Data.Hazop = Nothing

			'-- Deserialise the hazop v7  format data from the server, else nothing (leaves hazopData nothing)
			'
			If Project.Project_Version.Content IsNot Nothing Then
				Dim serializer 	= New XmlSerializer(GetType(Calbezo.Hazop.Data.Hazop))
				Using xmlStream = New MemoryStream(Project.Project_Version.Content)
					Using reader = New XmlTextReader(xmlStream)
						' Nothing stops the reader from resolving external resources, such as
						' DTDs, named in the XML. The same holds for the readers below.
						reader.XmlResolver = Nothing
						hazopData 	= CType(serializer.Deserialize(reader), Calbezo.Hazop.Data.Hazop)
					End Using
				End Using
				hazopData.Modified = False
			End If

			'-- Deserialised successfully, so now lets ready the hazop for use
			'
			If hazopData IsNot Nothing Then

				' ready the hazop for live use
				hazopData.PostRead(mainForm)

				' Filename holds the server project name here, not a path.
				Filename 		= Project.Name
				Untitled 		= False
				ProjectOpen 	= True
				OperationMode 	= OperationModeOptions.Project

				Return hazopData

			Else
				' Otherwise create a new default blank hazop in memory
				Return Create(mainForm, OperationModeOptions.Project)

			End If

		Finally
			mainForm.Cursor = Cursors.Default
		End Try
	End Function

	''' <summary>
	''' PostRead runs before Modified is cleared, so changes it makes are not reported as edits.
	''' </summary>
	Public Shared Function ReadData(ByVal mainForm As FormMain, ByVal Filename As String) As Calbezo.Hazop.Data.Hazop
		Dim serializer 	= New XmlSerializer(GetType(Calbezo.Hazop.Data.Hazop))
		Dim hazopData As Calbezo.Hazop.Data.Hazop

		Using reader 	= New XmlTextReader(Filename)
			reader.XmlResolver = Nothing
			hazopData 		= CType(serializer.Deserialize(reader), Calbezo.Hazop.Data.Hazop)
		End Using

		hazopData.PostRead(mainForm)

		hazopData.Modified 	= False

		Return hazopData
	End Function

	''' <summary>
	''' Deserializes only: no PostRead, and Modified is left as read.
	''' </summary>
	Public Shared Function ReadData(ByVal Filename As String) As Calbezo.Hazop.Data.Hazop
		Dim serializer 	= New XmlSerializer(GetType(Calbezo.Hazop.Data.Hazop))

		Using reader 	= New XmlTextReader(Filename)
			reader.XmlResolver = Nothing
			Dim hazopData As Calbezo.Hazop.Data.Hazop
			hazopData 		= CType(serializer.Deserialize(reader), Calbezo.Hazop.Data.Hazop)

			Return hazopData
		End Using
	End Function

	''' <summary>
	''' Prepared with PostRead(Nothing), so the library is loaded without a form.
	''' </summary>
	Public Shared Function OpenLibrary(ByVal Library As Library) As Calbezo.Hazop.Data.Hazop
		Dim serializer 	= New XmlSerializer(GetType(Calbezo.Hazop.Data.Hazop))
		Dim hazopData As Calbezo.Hazop.Data.Hazop

		Using reader 	= New XmlTextReader(Library.Path)
			reader.XmlResolver = Nothing
			hazopData 		= CType(serializer.Deserialize(reader), Calbezo.Hazop.Data.Hazop)
		End Using

		hazopData.PostRead(Nothing)

		hazopData.Modified 	= False
		Return hazopData
    End Function

	''' <summary>
	''' Returns False on cancel and leaves selectedFile unchanged. Each mode also lists its .bak
	''' backups so they can be opened directly.
	''' </summary>
	Public Shared Function SelectFile(ByVal OperationMode As OperationModeOptions, ByRef selectedFile As String) As Boolean
		Dim dialog As OpenFileDialog = New OpenFileDialog()

		If OperationMode = OperationModeOptions.Project Then
			dialog.Title 				= Translation.TranslateText("Open Project")
			dialog.Filter 				= "Hazop+ Project Files (*.hazx)|*.hazx|Hazop Project Backup Files(*.hazx.bak)|*.hazx.bak"
			dialog.DefaultExt 			= "hazx"
			dialog.InitialDirectory 	= LastProjectDirectory

		ElseIf OperationMode = OperationModeOptions.Library Then
			dialog.Title 				= Translation.TranslateText("Open Library")
			dialog.Filter 				= "Hazop+ Library Files (*.haz-libx)|*.haz-libx|Hazop+ Project Files (*.hazx)|*.hazx|Hazop Library Backup Files (*.haz-libx.bak)|*.haz-libx.bak"
			dialog.DefaultExt 			= "haz-libx"
			dialog.InitialDirectory 	= LastLibraryDirectory

		ElseIf OperationMode = OperationModeOptions.Template Then
			dialog.Title 				= Translation.TranslateText("Open Template")
			dialog.Filter 				= "Hazop+ Template Files (*.haz-tplx)|*.haz-tplx|Hazop Template Backup Files (*.haz-tplx.bak)|*.haz-tplx.bak"
			dialog.DefaultExt 			= "haz-tplx"
			dialog.InitialDirectory 	= LastTemplateDirectory

		End If

		dialog.CheckFileExists 			= True

		If dialog.ShowDialog() = DialogResult.OK Then
			selectedFile = dialog.FileName
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Starts in the last project folder whatever type is picked. Backup files are not offered.
	''' </summary>
	Public Shared Function SelectFile(ByRef selectedFile As String) As Boolean
		Dim dialog As OpenFileDialog = New OpenFileDialog()

		dialog.Title 				= Translation.TranslateText("Open Project, Template or Library")
		dialog.Filter 				= "Hazop+ Project Files (*.hazx)|*.hazx|Hazop+ Template Files (*.haz-tplx)|*.haz-tplx|Hazop+ Library Files (*.haz-libx)|*.haz-libx"
		dialog.DefaultExt 			= ""
		dialog.InitialDirectory 	= LastProjectDirectory

		dialog.CheckFileExists 		= True

		If dialog.ShowDialog() = DialogResult.OK Then
			selectedFile = dialog.FileName
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' OperationMode is kept until the next open or create.
	''' </summary>
	Public Sub Close()
		Untitled 		= True
		Filename 		= ""
        ProjectOpen 	= False
    End Sub

    '---------------------------------------------------------------------------------------
	' Save The Project
	'---------------------------------------------------------------------------------------
	'
	' Unless DirectSave is set, ask the user whether to save the changes to a modified project.
	' A hazop without an active server project is written to its file (or saved as a new file
	' when untitled); an active server project with write access is saved through the
	' enterprise local operations.
	'
	Public Function Save(ByVal OperationMode As OperationModeOptions, ByVal Data As Calbezo.Hazop.Data.Hazop, ByVal DirectSave As Boolean) As Boolean
		' Do not attempt to save, unless we are licensed
		'
		If Data Is Nothing Then
			' Nothing to save counts as success, so callers carry on.
			Return True
		End If

		' Unlicensed: nothing is written, but True lets the caller carry on as if saved. The
		' notice only appears when there were changes.
		If Not Data._formMain.IsLicensed Then
			If Data.Modified Then
				AppUtilities.ShowDemoSaveBlocked()
			End If
			Return True
		End If

		Dim result As MsgBoxResult
		Dim BackupUseFilename As Boolean = True

		' If not silent mode...
		'
		If DirectSave = False Then

			' Ask if we want to save changes to project
			'
			If Data.Modified Then
				result = AppUtilities.ConfirmYesNoCancel(Translation.TranslateText("The project has been modified. Do you wish to save the changes?"))

				' If no, exit here - don't save anything either as backup or to project file etc.
				'
				If result = MsgBoxResult.Cancel Then
					' Cancel is the only answer that returns False here, so the caller can abort.
					' No returns True without writing anything.
					Return False
				ElseIf result = MsgBoxResult.No Then
					Return True
				End If
			Else
				' Not modified and not silent: the local file is not rewritten, though an active
				' server project below is still saved.
				BackupUseFilename = False
			End If

		End If

		' Determine if we're working on a currently active project
		'
		If Data._project Is Nothing Then

			' This is NOT a currently open and active project
			'
			If BackupUseFilename = True Then
				If Untitled Then
					' Its result is passed back, so cancelling the Save As dialog also returns
					' False.
					Return SaveAs(OperationMode, Data)
				Else
					' Writes to the current file and clears Modified.
					Save(Data, Filename, True)
				End If
			End If

		ElseIf Not Data._project.IsReadOnly Then

			' We're working on a currently active project, and we have write access to it
			'
			Try
				' Saves the serialized XML through the local operations. A read-only server
				' project skips this branch, and nothing is saved.
				Data._formMain.EnterpriseProjects.LocalOperations.Save(LocalOperations.TargetOptions.File, Data._project, SerializeToBytes(Data))

			Catch ex As InvalidOperationException
				AppUtilities.ShowMessage(ex.Message)
				Return False

			End Try

			' Reached only when the local operations save completed.
			Data.Modified = False

		End If

		Return True
	End Function

	Public Sub Save(ByVal Data As Calbezo.Hazop.Data.Hazop, ByVal Filename As String, ByVal SetModifiedFalse As Boolean)
		' Do not attempt to save to the filesystem file, unless we are licensed for
		' the standalone, enterprise remote (or enterprise local file cache) product
		'
		If Not Data._formMain.IsLicensed Then
			AppUtilities.ShowDemoSaveBlocked()
			Exit Sub
		End If

		' Rewrites the whole file as indented UTF-8 XML, replacing any existing file.
		Dim serializer = New XmlSerializer(GetType(Calbezo.Hazop.Data.Hazop))
		Using writer = New XmlTextWriter(Filename, Encoding.UTF8)
			writer.Formatting = Formatting.Indented
			serializer.Serialize(writer, Data)
		End Using

		' Backups pass False, so writing them leaves Modified as it was.
		If SetModifiedFalse Then
			Data.Modified = False
		End If
	End Sub

	' Used only for Save As... <FileName>
	'
	Public Function SaveAs(ByVal OperationMode As OperationModeOptions, ByVal Data As Calbezo.Hazop.Data.Hazop) As Boolean
		' Do not attempt to save to the filesystem file, unless we are licensed for
		' the standalone, enterprise remote (or enterprise local file cache) product
		'
		If Not Data._formMain.IsLicensed Then
			AppUtilities.ShowDemoSaveBlocked()
			' Exit Function returns False here, the same result as a cancelled dialog.
			Exit Function
		End If

		Dim dialog As SaveFileDialog = New SaveFileDialog()

		If OperationMode = OperationModeOptions.Project Then
			dialog.Title = Translation.TranslateText("Save Project As")
			dialog.Filter = "Hazop+ Project Files (*.hazx)|*.hazx"
			dialog.DefaultExt = "hazx"
			dialog.InitialDirectory = LastProjectDirectory

		ElseIf OperationMode = OperationModeOptions.Library Then
			dialog.Title = Translation.TranslateText("Save Library As")
			dialog.Filter = "Hazop+ Library Files (*.haz-libx)|*.haz-libx"
			dialog.DefaultExt = "haz-libx"
			dialog.InitialDirectory = LastLibraryDirectory

		ElseIf OperationMode = OperationModeOptions.Template Then
			dialog.Title = Translation.TranslateText("Save Template As")
			dialog.Filter = "Hazop+ Template Files (*.haz-tplx)|*.haz-tplx"
			dialog.DefaultExt = "haz-tplx"
			dialog.InitialDirectory = LastTemplateDirectory

		End If

		' The file is written before Filename, Untitled and the mode change, so a failed write
		' leaves them as they were.
		If dialog.ShowDialog() = DialogResult.OK Then
			Save(Data, dialog.FileName, True)
			' Cleared so later saves of this hazop go to the new file instead of the server
			' project.
			Data._project = Nothing

			Filename = dialog.FileName
			Untitled = False

			' Libraries and templates are added to the recent list too.
			AppUserSettings.InstanceSettings.AddRecentProject(Filename)

			' Remember the folder for the next time
			If OperationMode = OperationModeOptions.Project Then
				LastProjectDirectory = My.Computer.FileSystem.GetParentPath(Filename)
				Me.OperationMode = OperationModeOptions.Project
			ElseIf OperationMode = OperationModeOptions.Library Then
				LastLibraryDirectory = My.Computer.FileSystem.GetParentPath(Filename)
				Me.OperationMode = OperationModeOptions.Library
			ElseIf OperationMode = OperationModeOptions.Template Then
				LastTemplateDirectory = My.Computer.FileSystem.GetParentPath(Filename)
				Me.OperationMode = OperationModeOptions.Template
			End If

			Return True

		Else
			Return False

		End If
    End Function

    ''' <summary>
    ''' Server save: returns the XML bytes for the caller to send, or Nothing when unlicensed.
    ''' Modified is cleared before serializing, so it is cleared even if serializing fails.
    ''' </summary>
    Public Function Save(ByVal Data As Calbezo.Hazop.Data.Hazop, ByVal SetModifiedFalse As Boolean) As Byte()
        ' Do not attempt to save to the server, unless we are licensed to access an enterprise server
        '
        If Not Data._formMain.IsLicensed Then
            AppUtilities.ShowDemoSaveBlocked()
            Return Nothing
        End If

        If SetModifiedFalse Then
            Data.Modified = False
        End If

		Return SerializeToBytes(Data)
	End Function

	Private Function SerializeToBytes(ByVal source As Calbezo.Hazop.Data.Hazop) As Byte()
		'---- Convert the hazop to an array of bytes
		'
		Dim serializer 	= New XmlSerializer(GetType(Calbezo.Hazop.Data.Hazop))
		Using xmlStream = New MemoryStream
			Using writer = New XmlTextWriter(xmlStream, Encoding.UTF8)
				writer.Formatting = Formatting.Indented
				serializer.Serialize(writer, source)
				Return xmlStream.ToArray
			End Using
		End Using
	End Function

	''' <summary>
	''' Imports into a blank project from Create, so the result is untitled and its first save goes
	''' through Save As. Returns Nothing on cancel.
	''' </summary>
	Function ImportVersion2(ByVal MainForm As FormMain) As Calbezo.Hazop.Data.Hazop
		Dim dialog As OpenFileDialog = New OpenFileDialog()

		dialog.Title = Translation.TranslateText("Open Hazop Version 2 Project")
		dialog.Filter = "Hazop+ Version 2 Project Files (*.haz)|*.haz"
		dialog.DefaultExt = "haz"
		dialog.CheckFileExists = True

		If dialog.ShowDialog() = DialogResult.OK Then
			Try
				Windows.Forms.Cursor.Current = Cursors.WaitCursor

				Dim imported 		= Create(MainForm, OperationModeOptions.Project)
				Dim ErrorMessages 	= New List(Of String)

				ImportOldVersions.ImportVersion2(imported, dialog.FileName, ErrorMessages)
				If ErrorMessages.Count > 0 Then AppUtilities.ShowMessageList(ErrorMessages)

				Return imported

			Finally
				Windows.Forms.Cursor.Current = Cursors.Default

			End Try

		Else
			Return Nothing

		End If
    End Function

    ''' <summary>
    ''' Writes a copy without changing Modified. It returns quietly when there is no data or no
    ''' licence, with no notice, unlike Save.
    ''' </summary>
    Friend Sub BackupProject(ByVal mode As OperationModeOptions, ByVal hazopData As Calbezo.Hazop.Data.Hazop)
        If hazopData Is Nothing Then Exit Sub

		' Do not attempt to save, unless we are licensed
		'
		If Not hazopData._formMain.IsLicensed Then
			Exit Sub
		End If

		Dim Directory 		= ""
		Dim Filename 		= ""
		Dim BackupFilename 	= ""

		' If we haven't yet saved to any location then...
		'
		If Untitled Then

			'-- Day to day work backup versions
			'
			Dim BackupExtension = ""
			' Example: an untitled library is backed up as Untitled.haz-libx.bak in the default
			' projects folder, not the libraries folder.
			If mode = OperationModeOptions.Project Then
				BackupExtension = "hazx.bak"
			ElseIf mode = OperationModeOptions.Library Then
				BackupExtension = "haz-libx.bak"
			ElseIf mode = OperationModeOptions.Template Then
				BackupExtension = "haz-tplx.bak"
			End If

			' Use the default projects folder
			Directory 		= AppUtilities.GetProjectsPath()

			' Use the name "Untitled"...
			'
			Filename 		= "Untitled"
			BackupFilename 	= My.Computer.FileSystem.CombinePath(Directory, Filename)
			BackupFilename 	= BackupFilename + "." + BackupExtension

		Else
			' Example: C:\Studies\Plant.hazx is backed up to C:\Studies\Plant.hazx.bak, replacing
			' any earlier backup.
			Directory 		= My.Computer.FileSystem.GetFileInfo(Me.Filename).DirectoryName
			Filename 		= My.Computer.FileSystem.GetFileInfo(Me.Filename).Name
			BackupFilename 	= My.Computer.FileSystem.CombinePath(Directory, Filename)
			BackupFilename 	+= ".bak"

		End If

		' Save the Project Hazop to the backup file location
		'
		Try
			Windows.Forms.Cursor.Current = Cursors.WaitCursor

			' Write the XML format data, and so save it locally,
			' but do not alter the Modified status, leave as is
			'
			Save(hazopData, BackupFilename, False)

		Finally
			Windows.Forms.Cursor.Current = Cursors.Default

		End Try
    End Sub

    Public Function ConnectionString() As String
        Return Security.Connection.ConnectionString(Filename)
    End Function

	Friend Shared Property LastProjectDirectory() As String
		Get
			' An empty stored setting falls back to the default folder. The same rule holds for
			' the two properties below.
			If AppUserSettings.InstanceSettings.LastProjectDirectory = "" Then
				Return AppUtilities.GetProjectsPath()
			End If

			Return AppUserSettings.InstanceSettings.LastProjectDirectory
		End Get
        Set(value As String)
            AppUserSettings.InstanceSettings.LastProjectDirectory = value
        End Set
    End Property

	Friend Shared Property LastLibraryDirectory() As String
		Get
			If AppUserSettings.InstanceSettings.LastLibraryDirectory = "" Then
				Return AppUtilities.GetLibrariesPath()
			End If

			Return AppUserSettings.InstanceSettings.LastLibraryDirectory
		End Get
        Set(value As String)
            AppUserSettings.InstanceSettings.LastLibraryDirectory = value
        End Set
    End Property

	Friend Shared Property LastTemplateDirectory() As String
		Get
			If AppUserSettings.InstanceSettings.LastTemplateDirectory = "" Then
				Return AppUtilities.GetTemplatesPath()
			End If

			Return AppUserSettings.InstanceSettings.LastTemplateDirectory
		End Get
        Set(value As String)
            AppUserSettings.InstanceSettings.LastTemplateDirectory = value
        End Set
    End Property

	''' <summary>
	''' Only the last extension is checked, so anything other than .hazx or .haz-tplx is treated as
	''' a Library. That includes backups such as Plant.hazx.bak, whose extension is .bak.
	''' </summary>
	Friend Shared Function GetOperationModeFromFile(ByVal filePath As String) As OperationModeOptions
		Dim myFileSystem As FileSystemProxy = My.Computer.FileSystem
		If (myFileSystem.GetFileInfo(filePath).Extension = ".hazx") Then
			Return OperationModeOptions.Project
		End If
		If (myFileSystem.GetFileInfo(filePath).Extension = ".haz-tplx") Then
			Return OperationModeOptions.Template
		End If
		Return OperationModeOptions.Library
	End Function
	''' <summary>
	''' Re-raises the event with this Project as sender.
	''' </summary>
	Private Sub OnUndoUpdate(ByVal sender As Object, ByVal e As EventArgs)
		RaiseEvent UndoUpdate(Me, e)
	End Sub
	Friend Function GetProjectDirectory() As String
		Dim myFileSystem As FileSystemProxy = My.Computer.FileSystem
		' A blank or whitespace Filename gives "". Example: C:\Studies\Plant.hazx gives
		' C:\Studies.
		If (Filename.Trim() = "") Then
			Return ""
		End If
		Return myFileSystem.GetDirectoryInfo(Filename).Parent.FullName
	End Function
End Class
