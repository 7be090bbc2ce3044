''' <summary>
''' Event argument classes passed between the program's controls and forms, plus one plain record
''' for selecting a study row. Each constructor copies its parameters into public fields, which
''' handlers read and, as public fields, may also change, as with the Cancel flags. Fields a
''' constructor does not take, such as HazopData, SourceData and Tag, start as Nothing. The nested
''' enums have no explicit values, so their members count up from zero in declared order, and
''' inserting a member renumbers those after it.
''' </summary>
Public Class AutocompleteModeEventArgs
  Inherits EventArgs
  ''' <summary>
  ''' Holds one of None, StartsWith or Wildcard from TextBoxEx's own option enum, not the Windows
  ''' Forms AutoCompleteMode.
  ''' </summary>
  Public Mode As TextBoxEx.AutoCompleteModeOptions

  Public Sub New(ByVal mode As TextBoxEx.AutoCompleteModeOptions)
    MyBase.New()
    Me.Mode = mode
  End Sub
End Class

Public Class LibraryTreeEventArgs
  Inherits EventArgs
  Public Libraries As Data.Libraries

  Public Sub New(ByVal Libraries As Data.Libraries)
    MyBase.New()
    Me.Libraries = Libraries
  End Sub
End Class

Public Class LibraryAddEventArgs
  Inherits EventArgs

  ''' <summary>
  ''' Numbered from Drawings as 0 to DeviationDetails as 9.
  ''' </summary>
  Public Enum AddMode
    Drawings
    Parameters
    GuideWords
    Deviations
    Nodes
    Safeguards
    Consequences
    Causes
    Actions
    DeviationDetails
  End Enum

  Public Mode As AddMode
  Public Objects As Data.ObjectBaseCollection

  Public Sub New(ByVal Mode As AddMode, ByVal Objects As Data.ObjectBaseCollection)
    MyBase.New()
    Me.Mode = Mode
    Me.Objects = Objects
  End Sub
End Class

Public Class MaximiseEventArgs
  Inherits EventArgs
  Public Maximised As Boolean

  Public Sub New(ByVal Maximised As Boolean)
    MyBase.New()
    Me.Maximised = Maximised
  End Sub
End Class

Public Class ModifyStudyStateEventArgs
  Inherits EventArgs
  Public Text As String

  Public Sub New(ByVal Text As String)
    MyBase.New()
    Me.Text = Text
  End Sub
End Class

Public Class MessageEventArgs
  Inherits EventArgs
  ''' <summary>
  ''' The constructor always takes both a message and a progress value, whichever Mode is sent.
  ''' </summary>
  Public Enum MessageMode
    Text
    Progress
    Clear
  End Enum

  Public Message As String
  Public Mode As MessageMode
  Public Progress As Integer

  Public Sub New(ByVal Mode As MessageMode, ByVal Message As String, ByVal Progress As Integer)
    MyBase.New()
    Me.Mode = Mode
    Me.Message = Message
    Me.Progress = Progress
  End Sub
End Class

Public Class ProjectSelectionEventArgs
  Inherits EventArgs

  ''' <summary>
  ''' Numbered from EmptyProject as 0 to NoOperation as 4.
  ''' </summary>
  Public Enum SelectionMode
    EmptyProject
    ProjectWizard
    ProjectTemplate
    OpenProject
    NoOperation
  End Enum

  Public Mode As SelectionMode
  Public Filename As String
  Public Data As Data.Hazop

  Public Sub New(ByVal Mode As SelectionMode, ByVal Filename As String, ByVal Data As Data.Hazop)
    MyBase.New()
    Me.Mode = Mode
    Me.Filename = Filename
    Me.Data = Data
  End Sub
End Class

Public Class ReadDataEventArgs
  Inherits EventArgs
  Public RowIndex As Integer
  Public TableMap As Import.TableMap
  Public RowValue As Import.RowValue

  ''' <summary>
  ''' The Row parameter is stored in RowValue.
  ''' </summary>
  Public Sub New(ByVal RowIndex As Integer, ByVal TableMap As Import.TableMap, ByVal Row As Import.RowValue)
    MyBase.New()

    Me.RowIndex = RowIndex
    Me.RowValue = Row
    Me.TableMap = TableMap
  End Sub
End Class

Public Class HazopDataNeededEventArgs
  Inherits EventArgs
  Public HazopData As Data.Hazop

  ''' <summary>
  ''' Takes no arguments; HazopData stays Nothing until some code assigns it.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub
End Class

Public Class SelectionEventArgs
  Inherits EventArgs
  Public Count As Integer
  Public Tag As Object

  ''' <summary>
  ''' Tag always starts as Nothing; only the count is set here.
  ''' </summary>
  Public Sub New(ByVal Count As Integer)
    MyBase.New()
    Me.Count = Count
    Me.Tag = Nothing
  End Sub
End Class

Public Class SelectAndEventArgs
  Inherits System.EventArgs
  Public Checked As Boolean

  Public Sub New(ByVal Checked As Boolean)
    MyBase.New()
    Me.Checked = Checked
  End Sub
End Class

Public Class StudyUpdatedEventArgs
  Inherits EventArgs
  Public AllNodes As Boolean

  Public Sub New(ByVal AllNodes As Boolean)
    MyBase.New()
    Me.AllNodes = AllNodes
  End Sub
End Class

Public Class StudyUpdateEditMenusEventArgs
  Inherits EventArgs
  Public MenuState As MenuState

  Public Sub New(ByVal MenuState As MenuState)
    MyBase.New()

    Me.MenuState = MenuState
  End Sub
End Class

Public Class UndoEventArgs
  Inherits EventArgs
  Public Undo As Boolean
  Public Position As Integer

  Public Sub New(ByVal Undo As Boolean, ByVal Position As Integer)
    MyBase.New()
    Me.Undo = Undo
    Me.Position = Position
  End Sub
End Class

Public Class UndoUpdateEventArgs
  Inherits EventArgs
  Public UndoEnabled As Boolean
  Public RedoEnabled As Boolean

  ''' <summary>
  ''' Both flags are set together, so each event carries the state of undo and redo at once.
  ''' </summary>
  Public Sub New(ByVal UndoEnabled As Boolean, ByVal RedoEnabled As Boolean)
    MyBase.New()
    Me.UndoEnabled = UndoEnabled
    Me.RedoEnabled = RedoEnabled
  End Sub
End Class

Public Class VisibleUpdatedEventArgs
  Inherits EventArgs
  Public Visible As Boolean

  Public Sub New(ByVal Visible As Boolean)
    MyBase.New()
    Me.Visible = Visible
  End Sub
End Class

Public Class UpdateSourceDataEventArgs
  Inherits EventArgs
  Public Cancel As Boolean
  Public SourceData As Import.SourceData

  ''' <summary>
  ''' SourceData starts as Nothing whatever Cancel is.
  ''' </summary>
  Public Sub New(ByVal Cancel As Boolean)
    MyBase.New()
    Me.Cancel = Cancel
    Me.SourceData = Nothing
  End Sub
End Class

Public Class DataGridRowErrorEventArgs
  Inherits EventArgs
  Public Show As Boolean
  Public ErrorText As String
  Public Location As Point

  ''' <summary>
  ''' Location is a Point, a structure, so the field holds its own copy of the coordinates.
  ''' </summary>
  Public Sub New(ByVal Show As Boolean, ByVal ErrorText As String, ByVal Location As Point)
    MyBase.New()
    Me.Show = Show
    Me.ErrorText = ErrorText
    Me.Location = Location
  End Sub
End Class

Public Class DynamicReportEventArgs
  Inherits EventArgs
  Public Name As String
  Public Path As String
  Public ReportDesigner As Reporting.ControlReportDesigner
  Public Cancel As Boolean

  ''' <summary>
  ''' The designer comes first in the parameters though it is declared after Name and Path; Cancel
  ''' always starts false.
  ''' </summary>
  Public Sub New(ByVal ReportDesigner As Reporting.ControlReportDesigner, ByVal Name As String, ByVal Path As String)
    MyBase.New()
    Me.Name = Name
    Me.Path = Path
    Me.ReportDesigner = ReportDesigner
    Me.Cancel = False
  End Sub
End Class

''' <summary>
''' A plain record, not event arguments: Type defaults to Node and each ID to Guid.Empty until
''' assigned.
''' </summary>
Public Class StudyRecordSelect
  Public Enum EventType
    Session
    Node
    Parameter
    GuideWord
    Deviation
  End Enum
  Public Type As EventType = EventType.Node
  Public SessionID As Guid = Guid.Empty
  Public NodeID As Guid = Guid.Empty
  Public ParameterID As Guid = Guid.Empty
  Public GuideWordID As Guid = Guid.Empty
  Public DeviationID As Guid = Guid.Empty
  Public StudyRecordID As Guid = Guid.Empty
End Class

Public Class StudyRecordFindEventArgs
  Inherits EventArgs
  Public ID As Guid

  Public Sub New(ByVal ID As Guid)
    MyBase.New()
    Me.ID = ID
  End Sub
End Class

Public Class HeightChangeEventArgs
  Inherits EventArgs
  Public Increase As Boolean

  Public Sub New(ByVal Increase As Boolean)
    MyBase.New()
    Me.Increase = Increase
  End Sub
End Class

Public Class StudyEditOnCellEntryEventArgs
  Inherits EventArgs
  Public EditOnCellEntry As Boolean

  Public Sub New(ByVal EditOnCellEntry As Boolean)
    MyBase.New()
    Me.EditOnCellEntry = EditOnCellEntry
  End Sub
End Class

Public Class StudyEditAllSessionsEventArgs
  Inherits EventArgs
  Public Allowed As Boolean

  Public Sub New(ByVal Allowed As Boolean)
    MyBase.New()
    Me.Allowed = Allowed
  End Sub
End Class

Public Class StudyFontSizeIncreaseEventArgs
  Inherits EventArgs
  Public FontSizeIncrease As Integer

  Public Sub New(ByVal FontSizeIncrease As Integer)
    MyBase.New()
    Me.FontSizeIncrease = FontSizeIncrease
  End Sub
End Class

Public Class StudyPopupEventArgs
  Inherits EventArgs
  Public Enum PopupMode
    Copy
    Paste
    Cut
    Delete
    ColumnHeading
    Cell
  End Enum
  Public Mode As PopupMode

  Public Sub New(ByVal Mode As PopupMode)
    MyBase.New()
    Me.Mode = Mode
  End Sub
End Class

Public Class SelectedChangedEventArgs
  Inherits EventArgs
  ''' <summary>
  ''' Numbered from Deviation as 0 to GuideWord as 2.
  ''' </summary>
  Public Enum SelectionType
    Deviation
    Parameter
    GuideWord
  End Enum
  Public Type As SelectionType
  Public ID As Guid
  Public Selected As Boolean

  Public Sub New(ByVal Type As SelectionType, ByVal ID As Guid, ByVal Selected As Boolean)
    MyBase.New()
    Me.Type = Type
    Me.ID = ID
    Me.Selected = Selected
  End Sub
End Class
