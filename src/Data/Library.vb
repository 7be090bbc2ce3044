' Keeps the study's list of library files and drops entries whose file cannot be found. Each
' Library records a name, a path, whether it is standard and whether it is selected. Resolve
' relocates standard libraries into the application's libraries folder by their file name.
Imports Calbezo.Hazop.Reports
Imports System

Namespace Data
Public Class Libraries
	Inherits ObjectBaseCollection

	Default Public Property Item(ByVal index As Integer) As Library
		Get
			Return CType(List(index), Library)
		End Get
		Set(ByVal Value As Library)
			List(index) = Value
		End Set
	End Property

	Public Function Add(ByVal value As Library) As Integer
		Add = List.Add(value)
	End Function

	Public Overloads Function IndexOf(ByVal value As Library) As Integer
		IndexOf = List.IndexOf(value)
	End Function

	Public Sub Insert(ByVal index As Integer, ByVal value As Library)
		List.Insert(index, value)
	End Sub

	''' <summary>
	''' Overridden with an empty body, so the base insert handling is not run for libraries.
	''' </summary>
	Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
	End Sub

	Public Sub Remove(ByVal value As Library)
		List.Remove(value)
	End Sub

	Public Sub Copy(ByVal Source As Libraries)
		DeleteAll(False)

		For Each SourceLibrary As Library In Source
			Dim Library As New Library
			Library.Copy(SourceLibrary)
			Add(Library)
		Next
	End Sub

	''' <summary>
	''' Libraries take no part in report export or import, so no columns are produced.
	''' </summary>
	Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As System.Collections.Generic.List(Of Column)
		Return Nothing
	End Function

	Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of Global.Calbezo.Hazop.Import.ApplicationColumn))
	End Sub

	Public Sub Resolve()
		With My.Computer.FileSystem
			' Walks backwards so that RemoveAt does not shift the entries still to be visited.
			For Index As Integer = Count - 1 To 0 Step -1
				Dim Library As Library = Item(Index)
				If Library.Standard Then
					Dim LibraryPath As String
					' Only the file name is kept: a standard library stored as old\a.lib is looked
					' up as a.lib inside the folder from GetLibrariesPath, and removed if it is
					' not there.
					Dim FileName As String = .GetName(Library.Path)
					LibraryPath = .CombinePath(AppUtilities.GetLibrariesPath(), FileName)
					If .FileExists(LibraryPath) Then
						Library.Path = LibraryPath
					Else
						RemoveAt(Index)
					End If
				ElseIf Not .FileExists(Library.Path) Then
					' A non-standard library keeps its own path and is dropped only when that file
					' is missing.
					RemoveAt(Index)
				End If
			Next
		End With
	End Sub
End Class

Public Class Library
	Inherits ObjectBase

	Public Standard As Boolean
	Public Path As String
	Public Selected As Boolean

	Public Sub New()
		' A new entry counts as standard until it is set otherwise.
		Standard = True
		Path = ""
		Name = ""
		Selected = False
	End Sub

	''' <summary>
	''' Does not call the parameterless constructor, so Selected keeps the Boolean default of False.
	''' </summary>
	Public Sub New(ByVal Standard As Boolean, ByVal Name As String, ByVal Path As String)
		Me.Standard = Standard
		Me.Name = Name
		Me.Path = Path
	End Sub

	Public Overrides Function Label() As String
		Return ""
	End Function

	Public Overloads Sub Copy(ByVal Source As Library)
		MyBase.Copy(Source)
		Standard = Source.Standard
		Path = Source.Path
		Selected = Source.Selected
	End Sub

	Public Enum SelectionMode As Integer
		Parameters = 0
		GuideWords = 1
		Deviations = 2
		Drawings = 3
		Nodes = 4
		Actions = 5
		Causes = 6
		Safeguards = 7
		Consequences = 8
		DeviationDetails = 9
	End Enum
End Class
End Namespace
