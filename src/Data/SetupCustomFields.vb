Imports System
Imports System.Xml.Serialization

Namespace Data
    ''' <summary>
    ''' Holds twenty fixed custom field slots. Each slot is built with its own number from 1 to 20,
    ''' and the slot's property name carries the same number.
    ''' </summary>
    Public Class SetupCustomFields
        Inherits SetupCustomFieldsBase

        ''' <summary>
        ''' Each slot starts with an instance, so Copy and GetCustomFields work on a new object. A
        ''' setter that stores Nothing breaks both, because Copy calls through the slot.
        ''' </summary>
        Private mCustomField1 As New CustomField(1)
        ''' <summary>
        ''' Slots 2 to 20 repeat the pattern of slot 1: the constructor number equals the name
        ''' suffix, so mCustomField7 is built with 7. A slot's list position and its caption in
        ''' GetFieldLabel do not read that number. They come from its place in GetCustomFields and
        ''' from RowIndex + 1, so keeping all three in step is up to the declarations.
        ''' </summary>
        Private mCustomField2 As New CustomField(2)
        Private mCustomField3 As New CustomField(3)
        Private mCustomField4 As New CustomField(4)
        Private mCustomField5 As New CustomField(5)
        Private mCustomField6 As New CustomField(6)
        Private mCustomField7 As New CustomField(7)
        Private mCustomField8 As New CustomField(8)
        Private mCustomField9 As New CustomField(9)
        Private mCustomField10 As New CustomField(10)
        Private mCustomField11 As New CustomField(11)
        Private mCustomField12 As New CustomField(12)
        Private mCustomField13 As New CustomField(13)
        Private mCustomField14 As New CustomField(14)
        Private mCustomField15 As New CustomField(15)
        Private mCustomField16 As New CustomField(16)
        Private mCustomField17 As New CustomField(17)
        Private mCustomField18 As New CustomField(18)
        Private mCustomField19 As New CustomField(19)
        Private mCustomField20 As New CustomField(20)

        ''' <summary>
        ''' The getter returns the stored instance itself, not a copy. A caller that edits the
        ''' returned object edits this slot, and the list from GetCustomFields holds that same
        ''' instance.
        ''' </summary>
        Public Property CustomField1() As CustomField
            Get
                Return mCustomField1
            End Get
            Set(ByVal Value As CustomField)
                ' The setter stores the given instance as is, with no copy and no check. A list
                ' already returned by GetCustomFields keeps the old instance, so it no longer
                ' reflects this slot after a set. Call GetCustomFields again to see the new one.
                mCustomField1 = Value
            End Set
        End Property

        ''' <summary>
        ''' CustomField2 to CustomField20 behave exactly like CustomField1: the getter returns the
        ''' shared stored instance and the setter does a plain reference store.
        ''' </summary>
        Public Property CustomField2() As CustomField
            Get
                Return mCustomField2
            End Get
            Set(ByVal Value As CustomField)
                mCustomField2 = Value
            End Set
        End Property

        Public Property CustomField3() As CustomField
            Get
                Return mCustomField3
            End Get
            Set(ByVal Value As CustomField)
                mCustomField3 = Value
            End Set
        End Property

        Public Property CustomField4() As CustomField
            Get
                Return mCustomField4
            End Get
            Set(ByVal Value As CustomField)
                mCustomField4 = Value
            End Set
        End Property

        Public Property CustomField5() As CustomField
            Get
                Return mCustomField5
            End Get
            Set(ByVal Value As CustomField)
                mCustomField5 = Value
            End Set
        End Property

        Public Property CustomField6() As CustomField
            Get
                Return mCustomField6
            End Get
            Set(ByVal Value As CustomField)
                mCustomField6 = Value
            End Set
        End Property

        Public Property CustomField7() As CustomField
            Get
                Return mCustomField7
            End Get
            Set(ByVal Value As CustomField)
                mCustomField7 = Value
            End Set
        End Property

        Public Property CustomField8() As CustomField
            Get
                Return mCustomField8
            End Get
            Set(ByVal Value As CustomField)
                mCustomField8 = Value
            End Set
        End Property

        Public Property CustomField9() As CustomField
            Get
                Return mCustomField9
            End Get
            Set(ByVal Value As CustomField)
                mCustomField9 = Value
            End Set
        End Property

        Public Property CustomField10() As CustomField
            Get
                Return mCustomField10
            End Get
            Set(ByVal Value As CustomField)
                mCustomField10 = Value
            End Set
        End Property

        Public Property CustomField11() As CustomField
            Get
                Return mCustomField11
            End Get
            Set(ByVal Value As CustomField)
                mCustomField11 = Value
            End Set
        End Property

        Public Property CustomField12() As CustomField
            Get
                Return mCustomField12
            End Get
            Set(ByVal Value As CustomField)
                mCustomField12 = Value
            End Set
        End Property

        Public Property CustomField13() As CustomField
            Get
                Return mCustomField13
            End Get
            Set(ByVal Value As CustomField)
                mCustomField13 = Value
            End Set
        End Property

        Public Property CustomField14() As CustomField
            Get
                Return mCustomField14
            End Get
            Set(ByVal Value As CustomField)
                mCustomField14 = Value
            End Set
        End Property

        Public Property CustomField15() As CustomField
            Get
                Return mCustomField15
            End Get
            Set(ByVal Value As CustomField)
                mCustomField15 = Value
            End Set
        End Property

        Public Property CustomField16() As CustomField
            Get
                Return mCustomField16
            End Get
            Set(ByVal Value As CustomField)
                mCustomField16 = Value
            End Set
        End Property

        Public Property CustomField17() As CustomField
            Get
                Return mCustomField17
            End Get
            Set(ByVal Value As CustomField)
                mCustomField17 = Value
            End Set
        End Property

        Public Property CustomField18() As CustomField
            Get
                Return mCustomField18
            End Get
            Set(ByVal Value As CustomField)
                mCustomField18 = Value
            End Set
        End Property

        Public Property CustomField19() As CustomField
            Get
                Return mCustomField19
            End Get
            Set(ByVal Value As CustomField)
                mCustomField19 = Value
            End Set
        End Property

        ''' <summary>
        ''' CustomField20 is the last slot. The declarations, GetCustomFields and Copy all stop at
        ''' 20, so a further slot would need a field, a property, a list entry and a Copy line to
        ''' stay in step.
        ''' </summary>
        Public Property CustomField20() As CustomField
            Get
                Return mCustomField20
            End Get
            Set(ByVal Value As CustomField)
                mCustomField20 = Value
            End Set
        End Property

        ''' <summary>
        ''' Builds a new list on every call. Index 0 holds CustomField1 and index 19 holds
        ''' CustomField20. GetFieldLabel and the role report code look up a slot by position, so
        ''' this order must stay 1 to 20.
        ''' </summary>
        Public Overrides Function GetCustomFields() As List(Of CustomField)
            ' This overrides the base class declaration, so code holding a SetupCustomFieldsBase
            ' reference gets this same list. The entries are the slot instances themselves, so
            ' editing an element changes this object. Adding, removing or reordering list entries
            ' changes nothing here, because the next call builds a fresh list.
            Dim fields As List(Of CustomField)

            fields = New List(Of CustomField)
            fields.Add(mCustomField1)
            fields.Add(mCustomField2)
            fields.Add(mCustomField3)
            fields.Add(mCustomField4)
            fields.Add(mCustomField5)
            fields.Add(mCustomField6)
            fields.Add(mCustomField7)
            fields.Add(mCustomField8)
            fields.Add(mCustomField9)
            fields.Add(mCustomField10)
            fields.Add(mCustomField11)
            fields.Add(mCustomField12)
            fields.Add(mCustomField13)
            fields.Add(mCustomField14)
            fields.Add(mCustomField15)
            fields.Add(mCustomField16)
            fields.Add(mCustomField17)
            fields.Add(mCustomField18)
            fields.Add(mCustomField19)
            ' After this add the list has exactly 20 entries. Any index outside 0 to 19 makes the
            ' List indexer throw ArgumentOutOfRangeException, which is what GetFieldLabel hits for
            ' a bad RowIndex.
            fields.Add(mCustomField20)

            Return fields
        End Function
        ''' <summary>
        ''' Copies into the existing slot instances one by one rather than replacing them. Every
        ''' slot in both this object and Source must be non-Nothing, or the call for that slot
        ''' fails.
        ''' </summary>
        Public Sub Copy(ByVal Source As SetupCustomFields)
            ' The left side reads through each property, so if a setter has replaced a slot, the
            ' data goes into the replacement instance. Slots are copied in order 1 to 20. If one
            ' call throws, the slots before it are already overwritten and the later ones keep
            ' their old values. A Source of Nothing fails here, before anything is copied.
            CustomField1.Copy(Source.CustomField1)
            CustomField2.Copy(Source.CustomField2)
            CustomField3.Copy(Source.CustomField3)
            CustomField4.Copy(Source.CustomField4)
            CustomField5.Copy(Source.CustomField5)
            CustomField6.Copy(Source.CustomField6)
            CustomField7.Copy(Source.CustomField7)
            CustomField8.Copy(Source.CustomField8)
            CustomField9.Copy(Source.CustomField9)
            CustomField10.Copy(Source.CustomField10)
            CustomField11.Copy(Source.CustomField11)
            CustomField12.Copy(Source.CustomField12)
            CustomField13.Copy(Source.CustomField13)
            CustomField14.Copy(Source.CustomField14)
            CustomField15.Copy(Source.CustomField15)
            CustomField16.Copy(Source.CustomField16)
            CustomField17.Copy(Source.CustomField17)
            CustomField18.Copy(Source.CustomField18)
            CustomField19.Copy(Source.CustomField19)
            ' Slot 20 is copied last, so once this line returns every slot of this object has
            ' received its data from the matching slot of Source.
            CustomField20.Copy(Source.CustomField20)
        End Sub

        ''' <summary>
        ''' Column 0 is the row caption. The remaining columns are list item values of the custom
        ''' field at RowIndex, so RowIndex must be 0 to 19.
        ''' </summary>
        Friend Function GetFieldLabel(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer) As Object
            ' The caption column and the item columns take different paths. Only the Case Else
            ' path builds the slot list, so only it range-checks RowIndex.
            Select Case FieldIndex
                ' RowIndex is never checked on this path. RowIndex 25 returns "Custom Field 26"
                ' without error, even though no such slot exists.
                Case 0
                    ' The caption is 1-based to match the slot numbering. RowIndex 0 gives "Custom
                    ' Field 1".
                    Return translation.Translate("Custom Field") & " " & (RowIndex + 1).ToString
                ' Every FieldIndex other than 0 lands here, negatives included. FieldIndex -1
                ' passes -2 to GetListItemValue, so whatever range that method accepts limits
                ' FieldIndex - 1. Each call here builds a new 20-entry list just to read one slot.
                Case Else
                    ' Column 1 reads list item 0, so FieldIndex 3 reads list item 2.
                    Return GetCustomFields()(RowIndex).GetListItemValue(translation, (FieldIndex - 1))
            End Select
        End Function

    End Class
End Namespace
