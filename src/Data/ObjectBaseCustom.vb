' Gives derived data objects twenty untyped custom-field slots that can be reached by name or by a
' 1-based index, and relates those slots to an ordered list of custom-field definitions.
' Definition at list position i-1 governs slot i. SetDefaultValues fills empty visible slots from
' their definitions. GetCustomFieldValue turns a raw slot value into a display or typed value
' using the definition's type and lookup tables on the Hazop object. Copy duplicates the base data
' and then every slot.
Namespace Data

    Public MustInherit Class ObjectBaseCustom
        Inherits ObjectBase

        ''' <summary>
        ''' Slots hold raw stored values. For lookup types such as dropdown, personnel or risk
        ''' ranking, the value is the key that GetCustomFieldValue passes to the matching FindByID
        ''' or GetName call.
        ''' </summary>
        Public Property CustomField1 As Object
        Public Property CustomField2 As Object
        Public Property CustomField3 As Object
        Public Property CustomField4 As Object
        Public Property CustomField5 As Object
        Public Property CustomField6 As Object
        Public Property CustomField7 As Object
        Public Property CustomField8 As Object
        Public Property CustomField9 As Object
        Public Property CustomField10 As Object
        Public Property CustomField11 As Object
        Public Property CustomField12 As Object
        Public Property CustomField13 As Object
        Public Property CustomField14 As Object
        Public Property CustomField15 As Object
        Public Property CustomField16 As Object
        Public Property CustomField17 As Object
        Public Property CustomField18 As Object
        Public Property CustomField19 As Object
        Public Property CustomField20 As Object

        ''' <summary>
        ''' The index is 1-based and maps directly to CustomField1..CustomField20. Reading 0, a
        ''' negative number or anything above 20 returns Nothing, and writing such an index is
        ''' silently ignored, so callers looping past 20 lose nothing but store nothing either.
        ''' </summary>
        Default Public Property CustomField(ByVal Index As Integer) As Object
            Get
                Select Case Index
                    Case 1
                        Return CustomField1
                    Case 2
                        Return CustomField2
                    Case 3
                        Return CustomField3
                    Case 4
                        Return CustomField4
                    Case 5
                        Return CustomField5
                    Case 6
                        Return CustomField6
                    Case 7
                        Return CustomField7
                    Case 8
                        Return CustomField8
                    Case 9
                        Return CustomField9
                    Case 10
                        Return CustomField10
                    Case 11
                        Return CustomField11
                    Case 12
                        Return CustomField12
                    Case 13
                        Return CustomField13
                    Case 14
                        Return CustomField14
                    Case 15
                        Return CustomField15
                    Case 16
                        Return CustomField16
                    Case 17
                        Return CustomField17
                    Case 18
                        Return CustomField18
                    Case 19
                        Return CustomField19
                    Case 20
                        Return CustomField20
                    Case Else
                        Return Nothing
                End Select
            End Get
            Set(ByVal value As Object)
                Select Case Index
                    Case 1
                        CustomField1 = value
                    Case 2
                        CustomField2 = value
                    Case 3
                        CustomField3 = value
                    Case 4
                        CustomField4 = value
                    Case 5
                        CustomField5 = value
                    Case 6
                        CustomField6 = value
                    Case 7
                        CustomField7 = value
                    Case 8
                        CustomField8 = value
                    Case 9
                        CustomField9 = value
                    Case 10
                        CustomField10 = value
                    Case 11
                        CustomField11 = value
                    Case 12
                        CustomField12 = value
                    Case 13
                        CustomField13 = value
                    Case 14
                        CustomField14 = value
                    Case 15
                        CustomField15 = value
                    Case 16
                        CustomField16 = value
                    Case 17
                        CustomField17 = value
                    Case 18
                        CustomField18 = value
                    Case 19
                        CustomField19 = value
                    Case 20
                        CustomField20 = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Pairs definition i-1 with slot i. A value is filled only when the definition is visible
        ''' and the slot is still Nothing, so calling this again never overwrites an existing value.
        ''' With more than 20 definitions, the extra initial values are computed but the indexer
        ''' setter discards them.
        ''' </summary>
        Public Sub SetDefaultValues(ByVal CustomFields As List(Of Data.CustomField))
            For i As Integer = 1 To CustomFields.Count
                If CustomFields(i - 1).Visible = True And CustomField(i) Is Nothing Then CustomField(i) = CustomFields(i - 1).GetInitialValue()
            Next
        End Sub

        ''' <summary>
        ''' Index means different things depending on IncludeInvisibleFields. When it is False,
        ''' Index counts only visible definitions. When it is True, Index is the absolute definition
        ''' position, which is also the slot number.
        ''' </summary>
        Public Function GetCustomFieldValue(ByVal Index As Integer, ByVal CustomFields As List(Of Data.CustomField), ByVal hazopdata As Hazop, ByVal IncludeInvisibleFields As Boolean) As Object

            Dim ID As Guid
            Dim VisibleFieldCounter As Integer = 0
            Dim CustomFieldValue As Object = Nothing
            Dim customfield As Data.CustomField = Nothing

            ' Example: with visibility flags False, True, True and Index 2, the loop skips the
            ' first definition, counts the second as 1 and the third as 2, and so reads slot 3. If
            ' Index exceeds the number of visible definitions, customfield stays Nothing and the
            ' function returns Nothing.
            If IncludeInvisibleFields = False Then
                For i As Integer = 1 To CustomFields.Count
                    If CustomFields(i - 1).Visible = True Then
                        VisibleFieldCounter += 1
                        If VisibleFieldCounter = Index Then
                            customfield = CustomFields(i - 1)
                            CustomFieldValue = Me.CustomField(i)
                            Exit For
                        End If
                    End If
                Next
            Else
                ' No range check is made here, so an Index outside 1..CustomFields.Count makes the
                ' List indexer throw ArgumentOutOfRangeException.
                customfield = CustomFields(Index - 1)
                CustomFieldValue = Me.CustomField(Index)
            End If

            If Not customfield Is Nothing Then

                If customfield.Type = CustomFieldType.DropdownList Then
                    ' An unmatched or empty dropdown value yields an empty string rather than
                    ' Nothing.
                    Return If(customfield.DropdownValues.FindByID(CustomFieldValue)?.Name, "")
                ElseIf customfield.Type = CustomFieldType.RiskRankingInput Then
                    Return hazopdata.RiskRankingInputFieldValues.GetName(CustomFieldValue)
                ElseIf customfield.Type = CustomFieldType.RiskRankingOutput Then
                    ' Output values are reached in two steps: the slot holds a matrix-value key,
                    ' and that matrix entry's OutputFieldValueID is then resolved to a name.
                    Dim riskrankingmatrixvalue As RiskRankingMatrixValue = hazopdata.RiskRankingMatrixValues.FindByID(CustomFieldValue)
                    If Not riskrankingmatrixvalue Is Nothing Then
                        Return hazopdata.RiskRankingOutputFieldValues.GetName(riskrankingmatrixvalue.OutputFieldValueID)
                    Else
                        Return ""
                    End If
                ElseIf customfield.Type = CustomFieldType.Personnel Then
                    Dim person As Person = hazopdata.Persons.FindByID(CustomFieldValue)
                    If Not person Is Nothing Then Return person.Label Else Return ""
                ElseIf customfield.Type = CustomFieldType.DateTime Then
                    ' Accepts a stored DateTime or a parseable string. Any other content,
                    ' including Nothing, falls back to the current time, so the result can differ
                    ' from call to call.
                    If TypeOf (CustomFieldValue) Is DateTime Then
                        Return CustomFieldValue
                    ElseIf TypeOf (CustomFieldValue) Is String Then
                        Dim Value As DateTime
                        If DateTime.TryParse(CustomFieldValue, Value) = True Then
                            Return Value
                        Else
                            Return Now
                        End If
                    Else
                        Return Now
                    End If
                ElseIf customfield.Type = CustomFieldType.IntegerNumber Then
                    ' Only a boxed Integer or a parseable string is accepted. For example, "12"
                    ' gives 12, while "abc", Nothing or a boxed Double 12.0 all give 0.
                    If TypeOf (CustomFieldValue) Is Integer Then
                        Return CustomFieldValue
                    ElseIf TypeOf (CustomFieldValue) Is String Then
                        Dim Value As Integer
                        If Integer.TryParse(CustomFieldValue, Value) = True Then
                            Return Value
                        Else
                            Return 0
                        End If
                    Else
                        Return 0
                    End If
                ElseIf customfield.Type = CustomFieldType.FloatNumber Then
                    ' A boxed Double or a parseable string passes through. Other boxed numeric
                    ' types, such as Integer or Decimal, give 0.
                    If TypeOf (CustomFieldValue) Is Double Then
                        Return CustomFieldValue
                    ElseIf TypeOf (CustomFieldValue) Is String Then
                        Dim Value As Double
                        If Double.TryParse(CustomFieldValue, Value) = True Then
                            Return Value
                        Else
                            Return 0
                        End If
                    Else
                        Return 0
                    End If
                ElseIf customfield.Type = CustomFieldType.SingleLineText Or customfield.Type = CustomFieldType.MultiLineText Then
                    ' Nothing and DBNull both display as an empty string. A non-string value is
                    ' shown through its ToString.
                    If CustomFieldValue Is Nothing Or IsDBNull(CustomFieldValue) Then
                        Return ""
                    ElseIf TypeOf (CustomFieldValue) Is String Then
                        Return CustomFieldValue
                    Else
                        Return CustomFieldValue.ToString
                    End If
                Else
                    ' Any other field type returns the raw slot content unchanged.
                    Return CustomFieldValue
                End If

            Else
                ' Reached only in the visible-count path when no visible definition matched Index.
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' The base data is copied first, then slots 1 through CustomColumnLimits.MaxCustomFields.
        ''' This goes through the indexer, so any index above 20 reads Nothing and writes nothing.
        ''' </summary>
        Public Overloads Sub Copy(ByVal Source As ObjectBaseCustom)
            MyBase.Copy(Source)
            For i As Integer = 1 To CustomColumnLimits.MaxCustomFields
                CustomField(i) = Source.CustomField(i)
            Next
        End Sub

    End Class

End Namespace
