' Copies values between the properties of one bound object and Windows Forms controls, using
' reflection over a list of binding entries. Each entry pairs a property name with one or more
' controls and a control kind. Load stores the object and pushes each property into its controls,
' Save pulls control state back into the properties, and IsModified compares the two without
' writing. Load must run first, because Save and IsModified work on the object it stored. Text and
' boolean bindings resolve dotted property paths through GetObject and SetObject, while every
' other kind reads a single property directly on the bound object.
Imports System.Data.SqlClient
Imports Calbezo.SecurityManager
Imports System.Windows.Forms
Imports Calbezo.Languages

Namespace DataBinding

    ''' <summary>
    ''' Each entry's ControlType chooses which branch handles it in Load, Save and IsModified.
    ''' Entries with more than one control, such as radio pairs and enum radio groups, rely on
    ''' Control and ControlValues lining up by index.
    ''' </summary>
    Public Class DataBindings
        Inherits List(Of DataBinding)

        ''' <summary>
        ''' Bound object captured by Load and used by Save and IsModified; before the first Load it
        ''' is Nothing, so those calls fail as soon as they reach an entry.
        ''' </summary>
        Private _objectData As Object


        ''' <summary>
        ''' When customOnly is True, only entries flagged Custom are removed; otherwise the whole
        ''' list is emptied.
        ''' </summary>
        Public Sub Clear(customOnly As Boolean)

            ' Walks from the end so RemoveAt never shifts an entry not yet visited. With entries
            ' A, B and C and only B custom, removing index 1 moves C to index 1, which the loop
            ' has already passed.
            For i As Integer = Me.Count - 1 To 0 Step -1
                If customOnly Then
                    If Me(i).Custom Then
                        Me.RemoveAt(i)
                    End If
                Else
                    Me.RemoveAt(i)
                End If
            Next
        End Sub


        ''' <summary>
        ''' Each control is cast to the type its kind expects, so binding the wrong control type
        ''' raises an invalid cast error here.
        ''' </summary>
        Public Sub Load(objectData As Object)
            _objectData = objectData

            For Each x As DataBinding In Me
                Select Case x.ControlType
                    Case DataBinding.ControlTypeOptions.TextValue
                        Dim ctr As TextBox = x.Control(0)
                        ' A dotted path is allowed here, and the value passes through CStr and
                        ' NullToEmpty before it reaches the box.
                        ctr.Text = AppUtilities.NullToEmpty(CStr(GetObject(_objectData, x.PropertyName)))
                    Case DataBinding.ControlTypeOptions.IntegerValue
                        Dim ctr As TextBox = x.Control(0)
                        ' The Integer, Single and Double kinds read the named property directly on
                        ' the object, so dotted paths are not resolved, and the number becomes
                        ' text by implicit conversion.
                        ctr.Text = CInt(objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing))
                    Case DataBinding.ControlTypeOptions.SingleValue
                        Dim ctr As TextBox = x.Control(0)
                        ctr.Text = CSng(objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing))
                    Case DataBinding.ControlTypeOptions.DoubleValue
                        Dim ctr As TextBox = x.Control(0)
                        ctr.Text = CDbl(objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing))
                    Case DataBinding.ControlTypeOptions.BooleanValue
                        ' One control means a check box. Otherwise the first control is the True
                        ' radio button and the second is the False one, and both are set so
                        ' exactly one ends up checked.
                        If x.Control.Length = 1 Then
                            Dim ctr As CheckBox = x.Control(0)
                            ctr.Checked = CBool(GetObject(_objectData, x.PropertyName))
                        Else
                            Dim ctr1 As RadioButton = x.Control(0) ' Is True
                            Dim ctr2 As RadioButton = x.Control(1)
                            Dim value As Boolean = CBool(GetObject(_objectData, x.PropertyName))
                            ctr1.Checked = value
                            ctr2.Checked = Not value
                        End If
                    Case DataBinding.ControlTypeOptions.DateValue
                        Dim ctr As DateTimePicker = x.Control(0)
                        ctr.Value = CDate(_objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing))
                    ' The Time kind loads the full date and time; only Save and IsModified narrow
                    ' it to hour and minute.
                    Case DataBinding.ControlTypeOptions.TimeValue
                        Dim ctr As DateTimePicker = x.Control(0)
                        ctr.Value = CDate(_objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing))
                    Case DataBinding.ControlTypeOptions.IDValue
                        Dim ctr As TextBox = x.Control(0)
                        ' The Guid is kept in Tag and is not shown as text; Save and IsModified
                        ' read it back from there.
                        ctr.Tag = CType(_objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing), Guid)
                    Case DataBinding.ControlTypeOptions.ListOfIDValue
                        Dim ctr As ComboBox = x.Control(0)
                        ctr.SelectedItem = CType(_objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing), Guid)
                    Case DataBinding.ControlTypeOptions.PersonnelIDValue
                        Dim ctr As ControlPersonSelect = x.Control(0)
                        ctr.PersonID = CType(_objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing), Guid)
                    Case DataBinding.ControlTypeOptions.ListItemValue
                        Dim ctr As ComboBox = x.Control(0)
                        Dim value As Object = _objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing)
                        Dim found As Boolean
                        found = False
                        ' Every item is compared after converting both sides to the entry's
                        ' ValueType. The loop does not stop at a match, so if several items match,
                        ' the last one stays selected. For example, a property value of 3 with
                        ' ValueType Integer selects an item whose Value is 3 or the string "3".
                        For Each i As Calbezo.Reporting.ListItem In ctr.Items
                            If CTypeDynamic(i.Value, x.ValueType) = CTypeDynamic(value, x.ValueType) Then
                                ctr.SelectedItem = i
                                found = True
                            End If
                        Next
                        ' With no matching item, the selection is cleared and the raw value is
                        ' shown as text, so Save later writes that text back. Nothing shows as an
                        ' empty box.
                        If Not found Then
                            ctr.SelectedItem = Nothing
                            ctr.Text = If(value Is Nothing, "", value.ToString)
                        End If
                    Case DataBinding.ControlTypeOptions.ListEnums
                        Dim listValue As Integer
                        listValue = objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing)
                        ' Each radio button is checked only when its paired ControlValues entry,
                        ' as an integer, equals the property, so a value matching none leaves them
                        ' all cleared.
                        For i As Integer = 0 To x.Control.GetUpperBound(0)
                            Dim ctr As RadioButton = x.Control(i)
                            If CInt(x.ControlValues(i)) = listValue Then
                                ctr.Checked = True
                            Else
                                ctr.Checked = False
                            End If
                        Next
                End Select
            Next
        End Sub


        ''' <summary>
        ''' Writes every entry back to the object stored by the last Load, in list order. A numeric
        ''' text that cannot be converted raises a conversion error, and entries before it are
        ''' already written.
        ''' </summary>
        Public Sub Save()

            For Each x As DataBinding In Me
                Select Case x.ControlType
                    Case DataBinding.ControlTypeOptions.TextValue
                        Dim ctr As TextBox = x.Control(0)
                        SetObject(_objectData, x.PropertyName, ctr.Text)
                    Case DataBinding.ControlTypeOptions.IntegerValue
                        Dim ctr As TextBox = x.Control(0)
                        _objectData.GetType.GetProperty(x.PropertyName).SetValue(_objectData, CInt(ctr.Text), Nothing)
                    Case DataBinding.ControlTypeOptions.SingleValue
                        Dim ctr As TextBox = x.Control(0)
                        _objectData.GetType.GetProperty(x.PropertyName).SetValue(_objectData, CSng(ctr.Text), Nothing)
                    Case DataBinding.ControlTypeOptions.DoubleValue
                        Dim ctr As TextBox = x.Control(0)
                        _objectData.GetType.GetProperty(x.PropertyName).SetValue(_objectData, CDbl(ctr.Text), Nothing)
                    Case DataBinding.ControlTypeOptions.BooleanValue
                        If x.Control.Length = 1 Then
                            Dim ctr As CheckBox = x.Control(0)
                            SetObject(_objectData, x.PropertyName, ctr.Checked)
                        Else
                            Dim ctr1 As RadioButton = x.Control(0) ' Is True
                            ' Only the True button is read; its partner is assumed to hold the
                            ' opposite state.
                            SetObject(_objectData, x.PropertyName, ctr1.Checked)
                        End If
                    Case DataBinding.ControlTypeOptions.DateValue 'This may not ever get used as it is unlikely we will
                        'want date only with time value stripped off.  Also CDate check in IsModified will return false positive.
                        Dim ctr As DateTimePicker = x.Control(0)
                        _objectData.GetType.GetProperty(x.PropertyName).SetValue(_objectData, ctr.Value, Nothing)
                    Case DataBinding.ControlTypeOptions.TimeValue
                        Dim ctr As DateTimePicker = x.Control(0)
                        Dim existing As Date
                        existing = _objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing)
                        ' Keeps the existing date, replaces hour and minute, and zeroes the
                        ' seconds. An existing 09:15:30 with the picker showing 14:40 becomes
                        ' 14:40:00 on the same day.
                        Dim newValue As New Date(existing.Year, existing.Month, existing.Day, ctr.Value.Hour, ctr.Value.Minute, 0)
                        _objectData.GetType.GetProperty(x.PropertyName).SetValue(_objectData, newValue, Nothing)
                    Case DataBinding.ControlTypeOptions.IDValue
                        Dim ctr As TextBox = x.Control(0)
                        _objectData.GetType.GetProperty(x.PropertyName).SetValue(_objectData, CType(ctr.Tag, Guid), Nothing)
                    Case DataBinding.ControlTypeOptions.ListOfIDValue
                        Dim ctr As ComboBox = x.Control(0)
                        _objectData.GetType.GetProperty(x.PropertyName).SetValue(_objectData, CType(ctr.SelectedItem, Guid), Nothing)
                    Case DataBinding.ControlTypeOptions.PersonnelIDValue
                        Dim ctr As ControlPersonSelect = x.Control(0)
                        _objectData.GetType.GetProperty(x.PropertyName).SetValue(_objectData, ctr.PersonID, Nothing)
                    Case DataBinding.ControlTypeOptions.ListItemValue
                        Dim ctr As ComboBox = x.Control(0)
                        ' A selected item writes its Value. Free text, whether typed or left by
                        ' Load, is written as a string instead.
                        If ctr.SelectedItem IsNot Nothing Then
                            Dim value As Object = CType(ctr.SelectedItem, Calbezo.Reporting.ListItem).Value
                            _objectData.GetType.GetProperty(x.PropertyName).SetValue(_objectData, value, Nothing)
                        Else
                            _objectData.GetType.GetProperty(x.PropertyName).SetValue(_objectData, ctr.Text, Nothing)
                        End If
                    Case DataBinding.ControlTypeOptions.ListEnums
                        ' Writes the ControlValues entry of the checked button. If none is checked
                        ' the property keeps its value, and if several are checked the last one
                        ' wins.
                        For i As Integer = 0 To x.Control.GetUpperBound(0)
                            Dim ctr As RadioButton = x.Control(i)
                            If ctr.Checked Then
                                _objectData.GetType.GetProperty(x.PropertyName).SetValue(_objectData, CInt(x.ControlValues(i)), Nothing)
                            End If
                        Next
                End Select
            Next
        End Sub


        ''' <summary>
        ''' Returns True at the first entry whose control differs from the object's property or
        ''' whose numeric text fails validation. Returns False only when every entry matches, and
        ''' writes nothing either way.
        ''' </summary>
        Public Function IsModified() As Boolean
            Dim singleValue As Single
            Dim doubleValue As Double
            Dim integerValue As Integer
            Dim errorMessage As String
            ' Validation messages and parsed numbers land in these locals and are discarded; only
            ' the pass or fail result matters.
            errorMessage = ""

            For Each x As DataBinding In Me
                Select Case x.ControlType
                    Case DataBinding.ControlTypeOptions.TextValue
                        Dim ctr As TextBox = x.Control(0)
                        If ctr.Text <> AppUtilities.NullToEmpty(CStr(GetObject(_objectData, x.PropertyName))) Then
                            Return True
                        End If
                    Case DataBinding.ControlTypeOptions.IntegerValue
                        Dim ctr As TextBox = x.Control(0)
                        ' Text that fails the full-range check counts as a change, so an empty or
                        ' non-numeric box reports modified instead of reaching CInt.
                        If AppUtilities.ValidateIntegerRange(ctr.Text, Integer.MinValue, Integer.MaxValue, x.PropertyName, errorMessage, integerValue) Then
                            If CInt(ctr.Text) <> CInt(_objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing)) Then
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case DataBinding.ControlTypeOptions.SingleValue
                        Dim ctr As TextBox = x.Control(0)
                        If AppUtilities.ValidateSingleRange(ctr.Text, Single.MinValue, Single.MaxValue, x.PropertyName, errorMessage, singleValue) Then
                            If CSng(ctr.Text) <> CSng(_objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing)) Then
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case DataBinding.ControlTypeOptions.DoubleValue
                        Dim ctr As TextBox = x.Control(0)
                        If AppUtilities.ValidateDoubleRange(ctr.Text, Double.MinValue, Double.MaxValue, x.PropertyName, errorMessage, doubleValue) Then
                            If CDbl(ctr.Text) <> CDbl(_objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing)) Then
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case DataBinding.ControlTypeOptions.BooleanValue
                        If x.Control.Length = 1 Then
                            Dim ctr As CheckBox = x.Control(0)
                            If ctr.Checked <> CBool(GetObject(_objectData, x.PropertyName)) Then
                                Return True
                            End If
                        Else
                            ' Only the True button is compared, matching what Save writes.
                            Dim ctr As RadioButton = x.Control(0) ' Is True
                            If ctr.Checked <> CBool(GetObject(_objectData, x.PropertyName)) Then
                                Return True
                            End If
                        End If
                    Case DataBinding.ControlTypeOptions.DateValue
                        Dim ctr As DateTimePicker = x.Control(0)
                        If ctr.Value <> CDate(_objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing)) Then
                            Return True
                        End If
                    Case DataBinding.ControlTypeOptions.TimeValue
                        Dim ctr As DateTimePicker = x.Control(0)
                        Dim existing As Date
                        existing = _objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing)
                        ' Only hour and minute are compared, matching how Save rebuilds the value,
                        ' so a stored value that differs only in seconds is not reported.
                        If ctr.Value.Hour <> existing.Hour Or ctr.Value.Minute <> existing.Minute Then 'In cases where services rounds time to nearest minute, keep original seconds (normally 0)
                            Return True
                        End If
                    Case DataBinding.ControlTypeOptions.IDValue
                        Dim ctr As TextBox = x.Control(0)
                        If CType(ctr.Tag, Guid) <> CType(_objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing), Guid) Then
                            Return True
                        End If
                    Case DataBinding.ControlTypeOptions.ListOfIDValue
                        Dim ctr As ComboBox = x.Control(0)
                        If CType(ctr.SelectedItem, Guid) <> CType(_objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing), Guid) Then
                            Return True
                        End If
                    Case DataBinding.ControlTypeOptions.PersonnelIDValue
                        Dim ctr As ControlPersonSelect = x.Control(0)
                        If ctr.PersonID <> CType(_objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing), Guid) Then
                            Return True
                        End If
                    Case DataBinding.ControlTypeOptions.ListItemValue
                        Dim ctr As ComboBox = x.Control(0)
                        Dim controlValue As Object
                        If ctr.SelectedItem IsNot Nothing Then
                            controlValue = CType(ctr.SelectedItem, Calbezo.Reporting.ListItem).Value
                        Else
                            controlValue = ctr.Text
                            ' For Guid lists, free text is compared as Guid.Empty instead of being
                            ' converted.
                            If x.ValueType Is GetType(Guid) Then
                                controlValue = Guid.Empty
                            End If
                        End If
                        Dim textValue As Object = _objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing)
                        ' Both sides are converted to ValueType before comparing, so the integer 3
                        ' and the string "3" count as equal for an Integer binding.
                        If CTypeDynamic(controlValue, x.ValueType) <> CTypeDynamic(textValue, x.ValueType) Then Return True
                    Case DataBinding.ControlTypeOptions.ListEnums
                        ' -1 stands for no button checked, so it reports a change unless the
                        ' property itself holds -1.
                        Dim listValue As Integer = -1
                        For i As Integer = 0 To x.Control.GetUpperBound(0)
                            Dim ctr As RadioButton = x.Control(i)
                            If ctr.Checked Then
                                listValue = CInt(x.ControlValues(i))
                            End If
                        Next
                        If listValue <> CInt(_objectData.GetType.GetProperty(x.PropertyName).GetValue(_objectData, Nothing)) Then
                            Return True
                        End If
                End Select
            Next

            Return False
        End Function


        ''' <summary>
        ''' Follows a dotted path one property at a time: for "Owner.Name" it reads Owner from the
        ''' object, then Name from that result. Every segment must name an existing property and
        ''' every intermediate value must be non-null, or the call throws.
        ''' </summary>
        Private Function GetObject(objectData As Object, propertyList As String) As Object
            Dim properties() As String
            properties = propertyList.Split(CChar("."))
            Dim currentObject As Object
            currentObject = objectData
            ' Stops one short of the last segment; a path with no dot skips the loop and reads
            ' straight off the object.
            For i As Integer = 0 To properties.Length - 2
                currentObject = currentObject.GetType.GetProperty(properties(i)).GetValue(currentObject, Nothing)
            Next
            Return currentObject.GetType.GetProperty(properties(properties.Length - 1)).GetValue(currentObject, Nothing)
        End Function


        ''' <summary>
        ''' Walks the same path as GetObject and sets only the last property, on whatever object the
        ''' earlier segments lead to.
        ''' </summary>
        Private Sub SetObject(objectData As Object, propertyList As String, value As Object)
            Dim properties() As String
            properties = propertyList.Split(CChar("."))
            Dim currentObject As Object
            currentObject = objectData
            ' Same walk as in GetObject: all segments but the last are read, never written.
            For i As Integer = 0 To properties.Length - 2
                currentObject = currentObject.GetType.GetProperty(properties(i)).GetValue(currentObject, Nothing)
            Next
            currentObject.GetType.GetProperty(properties(properties.Length - 1)).SetValue(currentObject, value, Nothing)
        End Sub

    End Class

End Namespace
