' Describes one binding between one or more WinForms controls and a named property, tagged with a
' ControlTypeOptions kind. Every constructor sets all the settings, defaulting ValueType to
' Object, and then calls ValidateControlType. That check throws ApplicationException when the
' controls do not suit the kind. ControlValues is filled only by the constructor that takes it and
' otherwise stays Nothing.
Namespace DataBinding
Public Class DataBinding
    ''' <summary>
    ''' ValidateControlType pairs each kind with the control class it accepts, and most kinds check
    ''' only the first control.
    ''' </summary>
    Public Enum ControlTypeOptions
        TextValue
        IntegerValue
        SingleValue
        DoubleValue
        BooleanValue
        DateValue
        TimeValue
        IDValue
        ListOfIDValue
        PersonnelIDValue
        ListItemValue
        ListEnums
    End Enum

    ''' <summary>
    ''' Array of bound controls. BooleanValue and ListEnums are the only kinds whose checks look
    ''' past the first element.
    ''' </summary>
    Private _Control() As Control
    Private _Custom As Boolean
    Private _PropertyName As String
    Private _ControlType As ControlTypeOptions
    Private _ValueType As Type
    Private _ControlValues As Object()

    Public Property Control As Control()
        Get
            Return _Control
        End Get
        Set(value As Control())
            _Control = value
        End Set
    End Property

    Public Property Custom As Boolean
        Get
            Return _Custom
        End Get
        Set(value As Boolean)
            _Custom = value
        End Set
    End Property

    Public Property PropertyName As String
        Get
            Return _PropertyName
        End Get
        Set(value As String)
            _PropertyName = value
        End Set
    End Property

    Public Property ControlType As ControlTypeOptions
        Get
            Return _ControlType
        End Get
        Set(value As ControlTypeOptions)
            _ControlType = value
        End Set
    End Property

    Public Property ValueType As Type
        Get
            Return _ValueType
        End Get
        Set(value As Type)
            _ValueType = value
        End Set
    End Property

    Public ReadOnly Property ControlValues As Object()
        Get
            Return _ControlValues
        End Get
    End Property

    ''' <summary>
    ''' Defaults to TextValue with Custom False, so the first control must be a TextBox or the
    ''' constructor throws.
    ''' </summary>
    Public Sub New(control As Control(), propertyName As String)
        Me.Control = control
        Me.PropertyName = propertyName
        Me.Custom = False
        Me.ControlType = ControlTypeOptions.TextValue
        Me.ValueType = GetType(Object)

        ValidateControlType()
    End Sub

    ''' <summary>
    ''' Wraps a single control in a one-element array and takes the defaults of the constructor
    ''' above.
    ''' </summary>
    Public Sub New(control As Control, propertyName As String)
        Me.New(New Control() {control}, propertyName)
    End Sub

    Public Sub New(control As Control(), propertyName As String, controlType As ControlTypeOptions, custom As Boolean)
        Me.Control = control
        Me.PropertyName = propertyName
        Me.ControlType = controlType
        Me.Custom = custom
        Me.ValueType = GetType(Object)

        ValidateControlType()
    End Sub

    Public Sub New(control As Control(), controlValues As Object(), propertyName As String, controlType As ControlTypeOptions, custom As Boolean)
        Me.Control = control
        Me.PropertyName = propertyName
        Me.ControlType = controlType
        Me.Custom = custom
        Me.ValueType = GetType(Object)
        _ControlValues = controlValues

        ValidateControlType()
    End Sub

    ''' <summary>
    ''' Only this constructor sets ValueType; the others leave it as Object.
    ''' </summary>
    Public Sub New(control As Control(), propertyName As String, controlType As ControlTypeOptions, custom As Boolean, valueType As Type)
        Me.Control = control
        Me.PropertyName = propertyName
        Me.ControlType = controlType
        Me.Custom = custom
        Me.ValueType = valueType

        ValidateControlType()
    End Sub

    ''' <summary>
    ''' Checks run only from the constructors, so later assignments to Control or ControlType are
    ''' not re-checked. An empty control array throws IndexOutOfRangeException at _Control(0) for
    ''' every kind except BooleanValue, which reaches its length test first.
    ''' </summary>
    Private Sub ValidateControlType()
        Select Case _ControlType
            Case ControlTypeOptions.TextValue
                If Not TypeOf _Control(0) Is TextBox Then
                    Throw New ApplicationException("Text value must be bound to TextBox")
                End If

            Case ControlTypeOptions.IntegerValue
                If Not TypeOf _Control(0) Is TextBox Then
                    Throw New ApplicationException("Integer value must be bound to TextBox")
                End If

            Case ControlTypeOptions.SingleValue
                If Not TypeOf _Control(0) Is TextBox Then
                    Throw New ApplicationException("Single value must be bound to TextBox")
                End If

            Case ControlTypeOptions.DoubleValue
                If Not TypeOf _Control(0) Is TextBox Then
                    Throw New ApplicationException("Double value must be bound to TextBox")
                End If

            Case ControlTypeOptions.BooleanValue
                ' A single control must be a CheckBox, and two controls must both be RadioButtons.
                ' A count of zero, or of three or more, is rejected.
                If Control.Length = 1 Then
                    If Not TypeOf _Control(0) Is CheckBox Then
                        Throw New ApplicationException("Boolean value must be bound to a single CheckBox control")
                    End If
                ElseIf Control.Length = 2 Then
                    If Not (TypeOf _Control(0) Is RadioButton And TypeOf _Control(1) Is RadioButton) Then
                        Throw New ApplicationException("Boolean value must be bound to two RadioButton controls")
                    End If
                Else
                    Throw New ApplicationException("Boolean value must be bound to CheckBox or RadioButton controls")
                End If

            Case ControlTypeOptions.DateValue
                If Not TypeOf _Control(0) Is DateTimePicker Then
                    Throw New ApplicationException("Date value must be bound to DateTimePicker")
                End If

            Case ControlTypeOptions.TimeValue
                If Not TypeOf _Control(0) Is TimePicker Then
                    Throw New ApplicationException("Time value must be bound to DateTimePickerErr")
                End If

            Case ControlTypeOptions.IDValue
                If Not TypeOf _Control(0) Is TextBox Then
                    Throw New ApplicationException("ID value must be bound to TextBox")
                End If

            Case ControlTypeOptions.ListOfIDValue
                If Not TypeOf _Control(0) Is ComboBox Then
                    Throw New ApplicationException("List Of ID value must be bound to ComboBox")
                End If

            Case ControlTypeOptions.PersonnelIDValue
                If Not TypeOf _Control(0) Is ControlPersonSelect Then
                    Throw New ApplicationException("Personnel value must be bound to ControlPersonSelect")
                End If

            Case ControlTypeOptions.ListItemValue
                If Not TypeOf _Control(0) Is ComboBox Then
                    Throw New ApplicationException("List Item ID  value must be bound to ComboBox")
                End If

            Case ControlTypeOptions.ListEnums
                Dim Type = _Control(0).GetType
                If Not TypeOf _Control(0) Is RadioButton Then
                    Throw New ApplicationException("List enums  value must be bound to RadioButton")
                End If

                ' Types are compared exactly, so a RadioButton subclass mixed with plain
                ' RadioButtons counts as a different type and is rejected.
                If (From n As Control In _Control Where n.GetType IsNot Type).Count > 0 Then
                    Throw New ApplicationException("List enums controls must be of the same type")
                End If
        End Select
    End Sub
End Class

End Namespace
