Namespace Data

''' <summary>
'''Class defining a task belonging to an action
''' </summary>
''' <remarks></remarks>
Public Class Task
    Inherits ObjectBaseCustom

    ''' <summary>
    ''' This stays Guid.Empty until it is set, so a task made without an action ID belongs to no
    ''' action.
    ''' </summary>
    Public ActionID As Guid

    Public Property ResponsiblePersonID() As Guid
        Get
            Return _ResponsiblePersonID
        End Get
        Set(ByVal Value As Guid)
            _ResponsiblePersonID = Value
        End Set
    End Property
    Private _ResponsiblePersonID As Guid

    Public Property Status() As Action.StatusMode
        Get
            Return _Status
        End Get
        Set(ByVal Value As Action.StatusMode)
            _Status = Value
        End Set
    End Property
    Private _Status As Action.StatusMode


    Public Property StartDate() As Date
        Get
            Return _StartDate
        End Get
        Set(ByVal Value As Date)
            _StartDate = Value
        End Set
    End Property
    Private _StartDate As Date

    Public Property CompletionDate() As Date
        Get
            Return _CompletionDate
        End Get
        Set(ByVal Value As Date)
            _CompletionDate = Value
        End Set
    End Property
    Private _CompletionDate As Date

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal Value As String)
            _Description = Value
        End Set
    End Property
    Private _Description As String


    ''' <summary>
    '''Empty constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ResponsiblePersonID = Guid.Empty
        ' A new task starts as Outstanding and is due 30 days after the moment it is created.
        Status = Data.Action.StatusMode.Outstanding
        StartDate = Date.Now
        CompletionDate = Date.Now.AddDays(30)

    End Sub

    ''' <summary>
    ''' Constructor of the task with the fields to copy
    ''' </summary>    
    '''<param name="Source">Object to copy</param>  
    ''' <remarks></remarks>
    Sub New(ByVal Source As Task)
        ' The ID is saved before Copy and restored after it, so the new task keeps its own ID and
        ' does not take Source's.
        Dim myID As Guid = ID
        Me.Copy(Source)
        ID = myID
    End Sub

    ''' <summary>
    '''Constructor of the task with a name
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal name As String)
        Me.New()
        Me.Name = name
    End Sub

    ''' <summary>
    '''Constructor of the task with the ID of the parent action and a name
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal ActionID As Guid, ByVal name As String)
        Me.New()
        Me.ActionID = ActionID
        Me.Name = name
    End Sub

    ''' <summary>
    ''' Constructor of the task with the custom fields
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal Name As String, ByVal CustomFields As SetupCustomFields)
        Me.New()
        Me.Name = Name
        ' Custom field defaults are applied after the base constructor and the name are set.
        SetDefaultValues(CustomFields.GetCustomFields)
    End Sub

    ''' <summary>
    '''Returns the label of the object
    ''' </summary>
    Public Overrides Function Label() As String
        ' Unlike links and the summary, a task is labelled by its Name.
        Label = Name

    End Function

    ''' <summary>
    '''Copy method
    ''' </summary>
    ''' <param name="Source">Object to be copied</param>
    ''' <remarks></remarks>
    Public Overloads Sub Copy(ByVal Source As Task)

        'Assign common fields
        MyBase.Copy(Source)

        'Assign values
        Me.ActionID = Source.ActionID
        Me.Description = Source.Description
        Me.StartDate = Source.StartDate
        Me.CompletionDate = Source.CompletionDate
        Me.Status = Source.Status
        Me.ResponsiblePersonID = Source.ResponsiblePersonID

    End Sub

End Class
End Namespace
