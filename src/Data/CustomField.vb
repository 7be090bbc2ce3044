' Describes one user-defined field: its position (Index), data type, visibility, label, default,
' and the limits or dropdown choices that constrain its values. GetInitialValue supplies the
' starting value for new data, and ValidateExistingData checks stored values against edited
' limits. GetListItemValue renders the definition as a row of ten display columns.
' GetTypeListItems and GetReportDataType map the type to a translated display name and to a report
' column type.
Namespace Data

    Public Class CustomField
        Private m_Index As Integer
        Private m_Type As CustomFieldType
        Private m_Visible As Boolean
        Private m_Label As String
        Private m_TextHeight As Integer
        Private m_DefaultValue As Object
        Private m_DropdownValues As Values
        Private m_MaximumFloatValue As Double
        Private m_MinimumFloatValue As Double
        Private m_MaximumIntegerValue As Integer
        Private m_MinimumIntegerValue As Integer

        ''' <summary>
        ''' By default the field is hidden single-line text at index 1, with an empty default and
        ''' label and a text height of 100. Both number kinds get a range of 0 to 1, and the
        ''' dropdown list starts empty.
        ''' </summary>
        Public Sub New()
            Index = 1
            Type = Data.CustomFieldType.SingleLineText
            Visible = False
            DropdownValues = New Values()
            TextHeight = 100
            DefaultValue = ""
            ' The single-precision literals widen to Double, so the float range starts as 0.0 to
            ' 1.0.
            MaximumFloatValue = 1.0F
            MinimumFloatValue = 0.0F
            MaximumIntegerValue = 1
            MinimumIntegerValue = 0
            Label = ""
        End Sub

        Public Sub New(ByVal Index As Integer)
            Me.New()

            Me.Index = Index
        End Sub

        ''' <summary>
        ''' Date fields start at the current time, and risk-ranking and personnel fields start at
        ''' Guid.Empty. Every other type starts from DefaultValue.
        ''' </summary>
        Friend Function GetInitialValue() As Object
            If Type = CustomFieldType.DateTime Then
                Return Date.Now
            ElseIf Type = CustomFieldType.RiskRankingInput Or Type = Data.CustomFieldType.RiskRankingOutput Then
                Return Guid.Empty
            ElseIf Type = CustomFieldType.Personnel Then
                Return Guid.Empty
            Else
                Return DefaultValue
            End If
        End Function

        ''' <summary>
        ''' Copies every setting. DropdownValues is filled through its own Copy rather than by
        ''' taking the source's object, so this field keeps its own Values instance.
        ''' </summary>
        Sub Copy(ByVal Source As CustomField)
            DefaultValue = Source.DefaultValue
            DropdownValues.Copy(Source.DropdownValues)
            Index = Source.Index
            Label = Source.Label
            MaximumFloatValue = Source.MaximumFloatValue
            MaximumIntegerValue = Source.MaximumIntegerValue
            MinimumFloatValue = Source.MinimumFloatValue
            MinimumIntegerValue = Source.MinimumIntegerValue
            TextHeight = Source.TextHeight
            Type = Source.Type
            Visible = Source.Visible
        End Sub

        ''' <summary>
        ''' Checks one stored value against this definition after it has been edited; on failure it
        ''' sets Message and returns False. Dropdown values are cast to Guid and must still exist in
        ''' DropdownValues. Number ranges are inclusive: with a minimum of 0 and a maximum of 10, a
        ''' stored 10 passes and 11 fails. Every other type passes.
        ''' </summary>
        Friend Function ValidateExistingData(ByVal Value As Object, ByRef Message As String) As Boolean
            If Type = CustomFieldType.DropdownList Then
                If DropdownValues.FindByID(CType(Value, Guid)) Is Nothing Then
                    Message = Translation.TranslateText("A dropdown list value has been deleted which in is in use by the existing data. The changes have been discarded.")
                    Return False
                End If
            ElseIf Type = CustomFieldType.FloatNumber Then
                ' Value is typed as Object, so this comparison is late-bound and converts the
                ' value at run time.
                If Value > MaximumFloatValue Or Value < MinimumFloatValue Then
                    Message = Translation.TranslateText("The existing data contains values outside the new minimum or maximum. The changes have been discarded.")
                    Return False
                End If
            ElseIf Type = CustomFieldType.IntegerNumber Then
                If Value > MaximumIntegerValue Or Value < MinimumIntegerValue Then
                    Message = Translation.TranslateText("The existing data contains values outside the new minimum or maximum. The changes have been discarded.")
                    Return False
                End If
            End If

            Return True
        End Function

        ''' <summary>
        ''' Lists each field type once, alphabetically by its display text, with the enum value
        ''' attached. GetListItemValue uses this list to turn Type back into a name.
        ''' </summary>
        Friend Shared Function GetTypeListItems() As Calbezo.Reporting.ListItems
            Dim list As New Calbezo.Reporting.ListItems

            list.Add(New Calbezo.Reporting.ListItem(Translation.TranslateText("Date"), Data.CustomFieldType.DateTime))
            list.Add(New Calbezo.Reporting.ListItem(Translation.TranslateText("Dropdown List"), Data.CustomFieldType.DropdownList))
            list.Add(New Calbezo.Reporting.ListItem(Translation.TranslateText("Floating Point Number"), Data.CustomFieldType.FloatNumber))
            list.Add(New Calbezo.Reporting.ListItem(Translation.TranslateText("Integer Number"), Data.CustomFieldType.IntegerNumber))
            list.Add(New Calbezo.Reporting.ListItem(Translation.TranslateText("Multi-Line Text"), Data.CustomFieldType.MultiLineText))
            list.Add(New Calbezo.Reporting.ListItem(Translation.TranslateText("Personnel"), Data.CustomFieldType.Personnel))
            list.Add(New Calbezo.Reporting.ListItem(Translation.TranslateText("Risk Ranking Input"), Data.CustomFieldType.RiskRankingInput))
            list.Add(New Calbezo.Reporting.ListItem(Translation.TranslateText("Risk Ranking Output"), Data.CustomFieldType.RiskRankingOutput))
            list.Add(New Calbezo.Reporting.ListItem(Translation.TranslateText("Single Line Text"), Data.CustomFieldType.SingleLineText))

            Return list
        End Function

        ''' <summary>
        ''' Returns one cell of the field's row in a listing: 0 is visible, 1 label, 2 type name, 3
        ''' text height, 4 default, 5 to 8 the integer and float limits, and 9 the joined dropdown
        ''' names. Any other index returns Nothing.
        ''' </summary>
        Friend Function GetListItemValue(ByVal translation As Calbezo.Hazop.Translation, ByVal FieldIndex As Integer) As Object
            Select Case FieldIndex
                Case 0 : Return Visible
                Case 1 : Return Label
                Case 2 : Return GetTypeListItems().FindByValue(Type).Name
                Case 3 : Return TextHeight
                ' The default column depends on the type. Dates show the translated "Current
                ' Date", matching GetInitialValue. A dropdown shows the name of the entry whose ID
                ' matches DefaultValue, or empty text if DefaultValue is not a Guid or no entry
                ' matches. Personnel shows empty text.
                Case 4
                    Select Case Type
                        Case CustomFieldType.DateTime : Return translation.Translate("Current Date")
                        Case CustomFieldType.DropdownList
                            If TypeOf DefaultValue Is Guid AndAlso Not DropdownValues.FindByID(CType(DefaultValue, Guid)) Is Nothing Then Return DropdownValues.FindByID(CType(DefaultValue, Guid)).Name
                            Return ""
                        Case CustomFieldType.Personnel : Return ""
                        Case Else : Return DefaultValue
                    End Select
                Case 5 : Return MinimumIntegerValue
                Case 6 : Return MaximumIntegerValue
                Case 7 : Return MinimumFloatValue
                Case 8 : Return MaximumFloatValue
                Case 9 : Return DropdownValues.JoinNames()
            End Select

            Return Nothing
        End Function

        ''' <summary>
        ''' Multi-line text becomes Memo, dates become DateTime, and numbers become Double or
        ''' Integer. Dropdown, risk-ranking, personnel and single-line text fields become Text, as
        ''' does any unlisted type.
        ''' </summary>
        Friend Shared Function GetReportDataType(ByVal FieldType As CustomFieldType) As Calbezo.Reporting.DataSource.Column.DataType
            Select Case FieldType
                Case CustomFieldType.MultiLineText : Return Calbezo.Reporting.DataSource.Column.DataType.Memo
                Case CustomFieldType.DateTime : Return Calbezo.Reporting.DataSource.Column.DataType.DateTime
                Case CustomFieldType.FloatNumber : Return Calbezo.Reporting.DataSource.Column.DataType.[Double]
                Case CustomFieldType.IntegerNumber : Return Calbezo.Reporting.DataSource.Column.DataType.[Integer]
                Case CustomFieldType.SingleLineText, CustomFieldType.DropdownList, CustomFieldType.RiskRankingInput, CustomFieldType.RiskRankingOutput, CustomFieldType.Personnel
                    Return Calbezo.Reporting.DataSource.Column.DataType.Text
                Case Else : Return Calbezo.Reporting.DataSource.Column.DataType.Text
            End Select
        End Function

        Public Property Index() As Integer
            Get
                Return m_Index
            End Get
            Set(ByVal Value As Integer)
                m_Index = Value
            End Set
        End Property

        Public Property Type() As CustomFieldType
            Get
                Return m_Type
            End Get
            Set(ByVal Value As CustomFieldType)
                m_Type = Value
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal Value As Boolean)
                m_Visible = Value
            End Set
        End Property

        Public Property Label() As String
            Get
                Return m_Label
            End Get
            Set(ByVal Value As String)
                m_Label = Value
            End Set
        End Property

        Public Property TextHeight() As Integer
            Get
                Return m_TextHeight
            End Get
            Set(ByVal Value As Integer)
                m_TextHeight = Value
            End Set
        End Property

        Public Property DropdownValues() As Values
            Get
                Return m_DropdownValues
            End Get
            Set(ByVal Value As Values)
                m_DropdownValues = Value
            End Set
        End Property

        Public Property DefaultValue() As Object
            Get
                Return m_DefaultValue
            End Get
            Set(ByVal Value As Object)
                m_DefaultValue = Value
            End Set
        End Property

        Public Property MaximumFloatValue() As Double
            Get
                Return m_MaximumFloatValue
            End Get
            Set(ByVal Value As Double)
                m_MaximumFloatValue = Value
            End Set
        End Property

        Public Property MinimumFloatValue() As Double
            Get
                Return m_MinimumFloatValue
            End Get
            Set(ByVal Value As Double)
                m_MinimumFloatValue = Value
            End Set
        End Property

        Public Property MaximumIntegerValue() As Integer
            Get
                Return m_MaximumIntegerValue
            End Get
            Set(ByVal Value As Integer)
                m_MaximumIntegerValue = Value
            End Set
        End Property

        Public Property MinimumIntegerValue() As Integer
            Get
                Return m_MinimumIntegerValue
            End Get
            Set(ByVal Value As Integer)
                m_MinimumIntegerValue = Value
            End Set
        End Property

    End Class

End Namespace
