''' <summary>
''' Plain holder of an action's ID, responsible person, completion date and priority.
''' </summary>
Public Class StudyGridAction
    Public ActionID As Guid
    Public ResponsiblePersonID As Guid
    Public CompletionDate As Date
    Public Priority As Data.Action.PriorityMode
End Class
