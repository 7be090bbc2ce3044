Namespace Data

Public Class GuideWord
  Inherits ObjectBaseCustom

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' ID is saved before Copy and restored after it, so the new GuideWord keeps its own ID.
  ''' </summary>
  Public Sub New(ByVal Source As GuideWord)
    Dim ID As Guid

    ' Create a new GuideWord by copying an existing GuideWord.
    ' The ID is retained.
    ID = Me.ID
    Me.Copy(Source)
    Me.ID = ID

  End Sub

  Public Sub New(ByVal Name As String, ByVal CustomFields As SetupCustomFields)
    ' Create a new GuideWord.  Name cannot be blank.
    Me.Name = Name
    Me.SetDefaultValues(CustomFields.GetCustomFields)
  End Sub

  Public Overrides Function Label() As String
    Return Me.Name
  End Function

End Class

End Namespace
