' Defines a HAZOP action item: an ObjectBaseCustom with a responsible person ID, status, priority,
' due date and comments. The constructors and a Copy overload carry those fields, and two builders
' make translated list items for the status and priority choices.
Imports System.DateTime
Imports Calbezo.Reporting

Namespace Data

Public Class Action

  Inherits ObjectBaseCustom

#Region " Properties "

  Public Enum StatusMode
    Outstanding
    Completed
  End Enum

  Public Enum PriorityMode
    Low
    Medium
    High
  End Enum


  Public Property ResponsiblePersonID As Guid = Guid.Empty
  Public Property Status As StatusMode = StatusMode.Outstanding
  Public Property Priority As PriorityMode = PriorityMode.Medium
  ''' <summary>
  ''' Evaluated when each Action is created, so the due date is thirty days from that moment, time
  ''' of day included. Copy overwrites it.
  ''' </summary>
  Public Property CompletionDate As DateTime = System.DateTime.Now.AddDays(30)
  Public Property Comments As String
#End Region

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Source As Action)
    'Copy but don't create new ID.
    Dim idBackup As Guid = ID
    ' ID is read before Copy and written back after it, so whatever Copy assigns to ID is
    ' discarded.
    Copy(Source)
    ID = idBackup
  End Sub

  Public Sub New(ByVal name As String)
    MyClass.New()
    Me.Name = name
  End Sub

  Public Sub New(Name As String, CustomFields As SetupCustomFields)
    MyClass.New()
    Me.Name = Name
    ' Name is set before SetDefaultValues runs with the configured custom fields.
    SetDefaultValues(CustomFields.GetCustomFields())
  End Sub


#Region " Overrides "

  Public Overrides Function Label() As String
    'this method overrides the Label from the baseclass and shows the name.
    Return Me.Name
  End Function

#End Region

#Region " Copy "

  ''' <summary>
  ''' Runs the base copy first, then the Action-only fields. ID is handled only by the caller, as in
  ''' the copy constructor.
  ''' </summary>
  Public Overloads Sub Copy(ByVal Source As Action)
    MyBase.Copy(Source)

    Comments = Source.Comments
    CompletionDate = Source.CompletionDate
    Priority = Source.Priority
    ResponsiblePersonID = Source.ResponsiblePersonID
    Status = Source.Status
  End Sub

#End Region

#Region " ListItems "

  ''' <summary>
  ''' Items follow the enum's declared order. Each item pairs the translated label with its
  ''' StatusMode value.
  ''' </summary>
  Friend Shared Function BuildStatusItems(translator As Translation) As ListItems
    Dim result As New ListItems()

    result.Add(New ListItem(translator.Translate("Outstanding"), StatusMode.Outstanding))
    result.Add(New ListItem(translator.Translate("Completed"), StatusMode.Completed))

    Return result
  End Function

  Friend Shared Function BuildPriorityItems(translator As Translation) As ListItems
    Dim result As New ListItems()

    result.Add(New ListItem(translator.Translate("Low"), PriorityMode.Low))
    result.Add(New ListItem(translator.Translate("Medium"), PriorityMode.Medium))
    result.Add(New ListItem(translator.Translate("High"), PriorityMode.High))

    Return result
  End Function

#End Region

End Class

End Namespace
