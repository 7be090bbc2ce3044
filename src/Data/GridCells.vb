' Keeps grid cell formats made of a font, alignment and back colour, each tagged with a type. The
' type marks two built-in defaults and any number of user formats. The collection refuses to
' remove built-in entries, creates new entries only as Other, and finds each default by scanning
' for its type. It offers nothing to reports or import.
Namespace Data

Partial Public Class GridCellFormat
  Inherits Data.ObjectBase

  Public Enum FormatType As Integer
    DefaultColumnHeading = 0
    DefaultCell = 1
    Other = 2
  End Enum

  Public Type As FormatType
  Public Font As Calbezo.Reporting.Font
  Public Alignment As Calbezo.Reporting.TextAlignment
  Public BackColor As Calbezo.Reporting.Color

  Public Overrides Function Label() As String
    Return ""
  End Function

  Public Overloads Sub Copy(ByVal Source As GridCellFormat)

    MyBase.Copy(Source)
    Me.Type = Source.Type
    Me.Font = Source.Font
    Me.Alignment = Source.Alignment
    Me.BackColor = Source.BackColor

  End Sub

End Class

Public Class GridCellFormats
  Inherits Data.ObjectBaseCollection

  Default Public Overloads Property Item(ByVal Index As Integer) As GridCellFormat
    Get
      Return CType(List.Item(Index), GridCellFormat)
    End Get
    Set(ByVal Value As GridCellFormat)
      List.Item(Index) = Value
    End Set
  End Property

  Public Overloads Function Add(ByVal Value As GridCellFormat) As Integer
    Return List.Add(Value)
  End Function

  Public Overloads Function IndexOf(ByVal Value As GridCellFormat) As Integer
    Return List.IndexOf(Value)
  End Function

  Public Overloads Sub Insert(ByVal Index As Integer, ByVal Value As GridCellFormat)
    List.Insert(Index, Value)
  End Sub

  Public Overloads Sub Remove(ByVal Value As GridCellFormat)
    List.Remove(Value)
  End Sub

  Protected Overrides Sub OnRemove(ByVal Index As Integer, ByVal Value As Object)
    ' Check it is okay to delete the format.
    Dim GridCellFormat As GridCellFormat = CType(Value, GridCellFormat)
    ' Only Other formats get past this check. Removing a DefaultColumnHeading or DefaultCell entry
    ' throws before MyBase.OnRemove, so it stays in the list.
    If GridCellFormat.Type <> GridCellFormat.FormatType.Other Then Throw New ApplicationException(Translation.TranslateText("Cannot remove built-in grid cell format."))
    MyBase.OnRemove(Index, Value)
  End Sub

  ''' <summary>
  ''' Rebuilds from Source with new GridCellFormat objects. Each keeps Source's Type, so built-in
  ''' entries arrive as built-ins and remain protected from removal.
  ''' </summary>
  Public Sub Copy(ByVal Source As GridCellFormats)
    Dim Old As GridCellFormat, New2 As GridCellFormat

    ' Delete all existing entries then add a new entry for each old entry.
    Me.DeleteAll(False)
    For Each Old In Source
      New2 = New GridCellFormat
      New2.Copy(Old)
      Me.Add(New2)
    Next

  End Sub

  Public Function Unique() As GridCellFormat
    ' Fixing Type as Other at construction keeps user-created formats removable. The name comes
    ' from MakeUniqueName, and the format is not added.
    Unique = New GridCellFormat(GridCellFormat.FormatType.Other)
    Unique.Name = Me.MakeUniqueName(Translation.TranslateText("New Format"))
  End Function

  Public Overrides Function CreateReportDatabaseColumns(ByVal translation As Translation) As System.Collections.Generic.List(Of Reports.Column)

    ' No report columns: the result is Nothing, not an empty list.
    Return Nothing

  End Function

  ''' <summary>
  ''' Adds no columns, so this collection offers nothing for import.
  ''' </summary>
  Public Overrides Sub CreateImportColumns(ByVal Columns As System.Collections.Generic.List(Of Calbezo.Hazop.Import.ApplicationColumn))

  End Sub

  ''' <summary>
  ''' Returns the first DefaultColumnHeading entry in list order, or Nothing when the list has none.
  ''' </summary>
  Public Function GetDefaultColumnHeadingFormat() As GridCellFormat
    Dim Result As GridCellFormat

    For Each Result In Me
      If Result.Type = GridCellFormat.FormatType.DefaultColumnHeading Then Return Result
    Next

    Return Nothing

  End Function

  ''' <summary>
  ''' Returns the first DefaultCell entry in list order, or Nothing when the list has none.
  ''' </summary>
  Public Function GetDefaultCellFormat() As GridCellFormat
    Dim Result As GridCellFormat

    For Each Result In Me
      If Result.Type = GridCellFormat.FormatType.DefaultCell Then Return Result
    Next

    Return Nothing

  End Function

End Class

End Namespace
