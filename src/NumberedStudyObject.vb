' Numbering records for study rows, a comparer that orders them, and a typed collection that sorts
' them and joins them into text. Each record carries node, parameter, guide word, deviation and a
' running number. A UseParameterGuideWords flag chooses whether parameter and guide word, or
' deviation, take part in ordering and in the text.
Imports System.Collections
Imports System.Collections.Generic

Namespace Data

Public Class NumberedStudyObject
  Public Node As Integer
  Public Parameter As Integer
  Public GuideWord As Integer
  Public Deviation As Integer
  Public Number As Integer
End Class

Public Class SortNumberedStudyObject
  Implements IComparer

  ''' <summary>
  ''' Holds the Boolean from the constructor as Object; Compare converts it back when testing it.
  ''' </summary>
  Private _UseParameterGuideWords As Object

  Public Sub New(ByVal UseParameterGuideWords As Boolean)
    _UseParameterGuideWords = UseParameterGuideWords
  End Sub

  ''' <summary>
  ''' Both arguments must be NumberedStudyObject. With the flag set, (1, 2, 3, number 5) sorts
  ''' before (1, 2, 4, number 1) because guide word 3 is less than 4; without it Parameter and
  ''' GuideWord play no part, and fully equal keys give 0.
  ''' </summary>
  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
    Dim Object1 As NumberedStudyObject
    Dim Object2 As NumberedStudyObject

    Object1 = x
    Object2 = y
    With Object1
      ' With parameters and guide words, Node, Parameter, GuideWord and Number are compared in turn.
      ' Without them, Node, Deviation and Number are compared in turn.
      If _UseParameterGuideWords Then
        If .Node <> Object2.Node Then Return .Node.CompareTo(Object2.Node)
        If .Parameter <> Object2.Parameter Then Return .Parameter.CompareTo(Object2.Parameter)
        If .GuideWord <> Object2.GuideWord Then Return .GuideWord.CompareTo(Object2.GuideWord)
      Else
        If .Node <> Object2.Node Then Return .Node.CompareTo(Object2.Node)
        If .Deviation <> Object2.Deviation Then Return .Deviation.CompareTo(Object2.Deviation)
      End If
      Return .Number.CompareTo(Object2.Number)
    End With
  End Function
End Class

Public Class NumberedStudyObjects
  Inherits CollectionBase

  Private _UseParameterGuideWords As Boolean
  Private _Separator As String

  Public Sub New(ByVal UseParameterGuideWords As Boolean, ByVal Separator As String)
    MyBase.New()

    _UseParameterGuideWords = UseParameterGuideWords
    _Separator = Separator
  End Sub

  Default Public Property Item(ByVal index As Integer) As NumberedStudyObject
    Get
      Return CType(Me.List(index), NumberedStudyObject)
    End Get
    Set(ByVal Value As NumberedStudyObject)
      Me.List(index) = Value
    End Set
  End Property

  Public Function Add(ByVal value As NumberedStudyObject) As Integer
    Return (Me.List.Add(value))
  End Function

  Public Function IndexOf(ByVal value As NumberedStudyObject) As Integer
    Return Me.List.IndexOf(value)
  End Function

  Public Sub Insert(ByVal index As Integer, ByVal value As NumberedStudyObject)
    Me.List.Insert(index, value)
  End Sub

  Public Sub Remove(ByVal value As NumberedStudyObject)
    Me.List.Remove(value)
  End Sub

  ''' <summary>
  ''' Sorts by the flag passed here, not the one given to the constructor, which only ToString uses.
  ''' </summary>
  Public Sub Sort(ByVal UseParameterGuideWords As Boolean)
    Me.InnerList.Sort(New SortNumberedStudyObject(UseParameterGuideWords))
  End Sub

  Public Overrides Function ToString() As String
    Dim Text As String = ""

    If _UseParameterGuideWords Then
      For Each Number As NumberedStudyObject In Me
        Text += Number.Node.ToString & "." & Number.Parameter.ToString & _
          "." & Number.GuideWord.ToString & "." & Number.Number.ToString & _
          _Separator
      Next
    Else
      For Each Number As NumberedStudyObject In Me
        Text += Number.Node.ToString & "." & Number.Deviation.ToString & _
          "." & Number.Number.ToString & _
          _Separator
      Next
    End If
    Return Text
  End Function
End Class
End Namespace
