' Links one parameter to one guide word by their IDs and records whether that pairing is selected;
' ParameterGuideWords holds these links and checks them.
Namespace Data
Public Class ParameterGuideWord
    Inherits ObjectBaseSimple

    Private guidParameterID As Guid
    Private guidGuideWordID As Guid
    Private boolSelected As Boolean

    Public Property Selected() As Boolean
        Get
            Return boolSelected
        End Get
        Set(ByVal value As Boolean)
            boolSelected = value
        End Set
    End Property

    Public Property ParameterID() As Guid
        Get
            Return guidParameterID
        End Get
        Set(ByVal Value As Guid)
            guidParameterID = Value
        End Set
    End Property

    Public Property GuideWordID() As Guid
        Get
            Return guidGuideWordID
        End Get
        Set(ByVal Value As Guid)
            guidGuideWordID = Value
        End Set
    End Property

    Public Overrides Function Label() As String
        Return ""
    End Function

    ''' <summary>
    ''' A new link starts with empty IDs and is selected, so links made for a new parameter or guide
    ''' word are on until cleared.
    ''' </summary>
    Public Sub New()
        Me.ParameterID = Guid.Empty
        Me.GuideWordID = Guid.Empty
        Me.Selected = True
    End Sub

    Public Sub New(ByVal ParameterID As Guid, ByVal GuideWordID As Guid)
        Me.New()
        Me.GuideWordID = GuideWordID
        Me.ParameterID = ParameterID
    End Sub

    ''' <summary>
    ''' Copies base fields first, then both IDs and the Selected flag, so the clone matches Source
    ''' in every value this class keeps.
    ''' </summary>
    Public Overloads Sub Copy(ByVal Source As ParameterGuideWord)
        MyBase.Copy(Source)
        Me.GuideWordID = Source.GuideWordID
        Me.ParameterID = Source.ParameterID
        Me.Selected = Source.Selected
    End Sub

End Class
End Namespace
