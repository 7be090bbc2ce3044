' Defines a risk ranking as a matrix that maps each pair of values from two input fields to one
' value of an output field, plus typed collections for the input fields, output fields and matrix
' cells that also export themselves as report rows. CreatePredefinedType builds a ready-made
' four-by-four Safety or Cost ranking. It looks up existing Likelihood, Severity and output fields
' by name, makes sure each has its four named values, records their positions in the Hazop-wide
' value collections, and adds sixteen cells linking those value IDs. Rankings, fields, values and
' cells refer to each other only by Guid. RiskRankingMatrixValues.Update brings one ranking's
' cells back in line with its input field values, and each collection's
' CreateReportDatabaseColumns and SetDatabaseValue must list columns in the same order.
Imports Calbezo.Reporting
Imports Calbezo.Hazop.Reports
Imports Calbezo.Hazop.Import

Namespace Data

    ''' <summary>
    ''' A ranking holds only the IDs of its two input fields and its output field; its cells live
    ''' separately in the Hazop's RiskRankingMatrixValues, each pointing back through RiskRankingID
    ''' to this object's ID.
    ''' </summary>
    Public Class RiskRanking
        Inherits ObjectBase

        ''' <summary>
        ''' Every field ID starts as Guid.Empty, so a ranking built this way points at no fields
        ''' until the IDs are assigned, as CreatePredefinedType does.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Inputfield1ID = Guid.Empty
            InputField2ID = Guid.Empty
            OutputFieldID = Guid.Empty
            Locked = False
            VisibleName = ""
        End Sub

        ''' <summary>
        ''' CreatePredefinedType relies on RiskRankings.FindByName matching this Name to refuse a
        ''' second ranking of the same kind.
        ''' </summary>
        Public Sub New(ByVal name As String)
            Me.New()
            Me.Name = name
        End Sub

        ''' <summary>
        ''' Returns the untranslated internal Name, not VisibleName, unlike the input and output
        ''' field classes, whose Label returns VisibleName.
        ''' </summary>
        Public Overrides Function Label() As String
            Return Name
        End Function

        ''' <summary>
        ''' Builds a fixed four-by-four ranking inside HazopData, adds it to RiskRankings and
        ''' returns it. Preconditions: input fields named Likelihood and Severity and an output
        ''' field named after the ranking already exist in HazopData, and no ranking of that name
        ''' exists. A field with no values gets its four values created; a field with values has
        ''' them checked, and a mismatch throws ApplicationException. Values added before a later
        ''' check throws stay in the Hazop.
        ''' </summary>
        Public Shared Function CreatePredefinedType(ByVal Type As PredefinedType, ByVal HazopData As Hazop) As RiskRanking
            Dim NewRiskRanking As New RiskRanking
            Dim Hazop As Hazop
            Dim VisibleName As String = ""

            Hazop = HazopData
            Dim InputFieldName1 As String = "Likelihood" 'Field is not localized
            Dim InputFieldName2 As String = "Severity" 'Field is not localized
            Dim OutputFieldName1 As String = ""

            ' Only CostRanking is tested for, so SafetyRanking and any other value build the
            ' safety ranking.
            If Type = PredefinedType.CostRanking Then
                OutputFieldName1 = "Cost Ranking" 'Field is not localized
                VisibleName = Translation.TranslateText("Cost Ranking")
            Else
                OutputFieldName1 = "Safety Ranking" 'Field is not localized
                VisibleName = Translation.TranslateText("Safety Ranking")
            End If

            ' This check runs before anything is added, so a repeated call throws and leaves the
            ' Hazop unchanged.
            If Hazop.RiskRankings.FindByName(OutputFieldName1) IsNot Nothing Then
                Throw New ApplicationException(Translation.TranslateText("The risk ranking matrix already exists."))
            End If

            NewRiskRanking.Name = OutputFieldName1
            NewRiskRanking.VisibleName = VisibleName

            ' The declared sizes are replaced by the arrays the helpers return; each holds four
            ' positions in the Hazop-wide value collections, ordered like the helper's name list.
            Dim InputFieldValueIndices1(3) As Integer
            Dim InputFieldValueIndices2(3) As Integer
            Dim OutputFieldIndex1() As Integer

            'Create input field 1
            Dim InputField1 As RiskRankingInputField = HazopData.RiskRankingInputFields.FindByName(InputFieldName1)
            ' The lookup result is used directly, so a Likelihood field must already exist in
            ' HazopData before this method is called.
            NewRiskRanking.Inputfield1ID = InputField1.ID

            ' Likelihood is input 1, so InputFieldValueIndices1 runs Remote, Occasional, Probable,
            ' Frequent.
            InputFieldValueIndices1 = CreateInputField(RankingScale.Likelihood, HazopData, InputField1.ID)

            'Create input field 2
            Dim InputField2 As RiskRankingInputField = HazopData.RiskRankingInputFields.FindByName(InputFieldName2)
            NewRiskRanking.InputField2ID = InputField2.ID

            ' Severity is input 2, so InputFieldValueIndices2 runs Minor, Moderate, High,
            ' Critical.
            InputFieldValueIndices2 = CreateInputField(RankingScale.Severity, HazopData, InputField2.ID)

            'Create output field
            Dim OutputField As RiskRankingOutputField = Hazop.RiskRankingOutputFields.FindByName(OutputFieldName1)
            ' The output field must already exist under the untranslated ranking name, for example
            ' Safety Ranking.
            NewRiskRanking.OutputFieldID = OutputField.ID

            ' The returned positions are ordered Low, Medium, High, Unacceptable because they come
            ' from name lookups, not from the order in which values were inserted.
            OutputFieldIndex1 = CreateOutputField(HazopData, OutputField.ID)

            'Add the risk ranking
            Hazop.RiskRankings.Add(NewRiskRanking)

            'Insert the matrix values
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(0)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(0)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(0)).ID, False))
            ' The sixteen cells come in four groups, one per severity value, with likelihood
            ' running Remote to Frequent inside each group. In this Minor group, Remote,
            ' Occasional and Probable map to Low and Frequent to Medium. Each cell stores value
            ' IDs read through the recorded positions, so those positions must refer to the same
            ' full collections, and each cell starts with Critical set to False.
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(1)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(0)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(0)).ID, False))
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(2)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(0)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(0)).ID, False))
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(3)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(0)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(1)).ID, False))

            ' Moderate severity: Remote and Occasional give Low, Probable gives Medium, Frequent
            ' gives High.
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(0)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(1)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(0)).ID, False))
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(1)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(1)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(0)).ID, False))
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(2)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(1)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(1)).ID, False))
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(3)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(1)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(2)).ID, False))

            ' High severity: Remote gives Medium, Occasional and Probable give High, Frequent
            ' gives Unacceptable.
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(0)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(2)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(1)).ID, False))
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(1)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(2)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(2)).ID, False))
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(2)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(2)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(2)).ID, False))
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(3)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(2)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(3)).ID, False))

            ' Critical severity: Remote gives High and the other three likelihoods give
            ' Unacceptable. Across the whole table the result never falls as either input rises.
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(0)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(3)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(2)).ID, False))
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(1)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(3)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(3)).ID, False))
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(2)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(3)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(3)).ID, False))
            Hazop.RiskRankingMatrixValues.Add(New RiskRankingMatrixValue(NewRiskRanking.ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices1(3)).ID, Hazop.RiskRankingInputFieldValues.Item(InputFieldValueIndices2(3)).ID, Hazop.RiskRankingOutputFieldValues.Item(OutputFieldIndex1(3)).ID, False))

            ' Only the local reference is cleared; everything added through it stays in HazopData.
            Hazop = Nothing

            Return NewRiskRanking
        End Function

        ''' <summary>
        ''' Chooses which fixed set of four value names CreateInputField uses. Being private to this
        ''' class, it is used only by CreatePredefinedType.
        ''' </summary>
        Private Enum RankingScale
            Severity = 0
            Likelihood = 1
        End Enum

        'Creates the 4 values of a risk ranking input field, or finds them if the field already has them
        Private Shared Function CreateInputField(ByVal Type As RankingScale, ByVal HazopData As Hazop, ByVal FieldID As Guid) As Integer()
            ' Returns four positions in the full HazopData.RiskRankingInputFieldValues collection,
            ' ordered like the name list, not positions within the field's own subset.
            Dim InputFieldValueIndices() As Integer = Nothing
            ' The value names are translated, so both creation and the check against existing
            ' values use the current language's text.
            Dim InputFieldValueNames(3) As String
            Dim InputFieldValueVisibleNames(3) As String

            If Type = RankingScale.Severity Then
                'Severity
                InputFieldValueNames(0) = Translation.TranslateText("Minor")
                InputFieldValueNames(1) = Translation.TranslateText("Moderate")
                InputFieldValueNames(2) = Translation.TranslateText("High")
                InputFieldValueNames(3) = Translation.TranslateText("Critical")
                ' Severity values get blank visible names; only the likelihood values carry a
                ' descriptive visible name.
                InputFieldValueVisibleNames(0) = ""
                InputFieldValueVisibleNames(1) = ""
                InputFieldValueVisibleNames(2) = ""
                InputFieldValueVisibleNames(3) = ""
            ElseIf Type = RankingScale.Likelihood Then
                'Likelihood
                InputFieldValueNames(0) = Translation.TranslateText("Remote")
                InputFieldValueNames(1) = Translation.TranslateText("Occasional")
                InputFieldValueNames(2) = Translation.TranslateText("Probable")
                InputFieldValueNames(3) = Translation.TranslateText("Frequent")
                InputFieldValueVisibleNames(0) = Translation.TranslateText("Not in the plant lifetime")
                InputFieldValueVisibleNames(1) = Translation.TranslateText("Once in every 25 years")
                InputFieldValueVisibleNames(2) = Translation.TranslateText("Once every 4 years")
                InputFieldValueVisibleNames(3) = Translation.TranslateText("More than once a year")
            End If

            ' Turns the Nothing array into four zeroed slots, one per name; each slot is filled
            ' below unless an exception is thrown first.
            Array.Resize(InputFieldValueIndices, InputFieldValueNames.Length)

            Dim InputFieldValues As Values
            Dim Hazop As Hazop
            Hazop = HazopData

            InputFieldValues = New Values
            ' Only values belonging to FieldID are considered, in the order the collection holds
            ' them.
            InputFieldValues = Hazop.RiskRankingInputFieldValues.GetSubset(FieldID)

            ' A field with no values gets all four. A field with any values must match exactly, so
            ' a partly filled field is rejected rather than completed.
            If InputFieldValues.Count > 0 Then
                'The field already exists. Check that it has the required values.
                If InputFieldValues.Count <> InputFieldValueNames.Length Then
                    Throw New ApplicationException(Translation.TranslateText("One of the required risk ranking input fields exists but has the wrong number of values."))
                End If
                ' The comparison is positional: the subset's first value must carry name 0, and so
                ' on. The same four names in another order therefore also throw.
                If InputFieldValues(0).Name <> InputFieldValueNames(0) OrElse InputFieldValues(1).Name <> InputFieldValueNames(1) OrElse InputFieldValues(2).Name <> InputFieldValueNames(2) OrElse InputFieldValues(3).Name <> InputFieldValueNames(3) Then
                    Throw New ApplicationException(Translation.TranslateText("One of the required risk ranking input fields has existing values which do not match the required values."))
                Else
                    'The correct input field exists, get the indices of the values
                    InputFieldValueIndices(0) = FindInputValueIndexByName(Hazop.RiskRankingInputFieldValues, FieldID, InputFieldValueNames(0))
                    InputFieldValueIndices(1) = FindInputValueIndexByName(Hazop.RiskRankingInputFieldValues, FieldID, InputFieldValueNames(1))
                    InputFieldValueIndices(2) = FindInputValueIndexByName(Hazop.RiskRankingInputFieldValues, FieldID, InputFieldValueNames(2))
                    InputFieldValueIndices(3) = FindInputValueIndexByName(Hazop.RiskRankingInputFieldValues, FieldID, InputFieldValueNames(3))
                End If
            Else
                'Add the field values
                For i As Integer = 0 To InputFieldValueNames.Length - 1
                    ' The result of Add is stored as the new value's position, which the caller
                    ' later passes to Item.
                    InputFieldValueIndices(i) = Hazop.RiskRankingInputFieldValues.Add(New Value(FieldID, InputFieldValueNames(i), InputFieldValueVisibleNames(i)))
                Next
            End If

            Hazop = Nothing

            Return InputFieldValueIndices
        End Function

        'Creates a new risk ranking output field
        Private Shared Function CreateOutputField(ByVal HazopData As Hazop, ByVal FieldID As Guid) As Object
            ' Same create-or-verify rule as CreateInputField, applied to the output field's four
            ' values. Here, however, the positions are always found by name afterwards, whichever
            ' branch ran, and the four-slot array is returned typed as Object.
            Dim OutputFieldValueIndices(3) As Integer
            Dim InputFieldValueNames(3) As String

            'Risk ranking
            InputFieldValueNames(0) = Translation.TranslateText("Low")
            InputFieldValueNames(1) = Translation.TranslateText("Medium")
            InputFieldValueNames(2) = Translation.TranslateText("High")
            InputFieldValueNames(3) = Translation.TranslateText("Unacceptable")

            Dim Hazop As Hazop
            Hazop = HazopData

            Dim OutputFieldValues As New RiskRankingOutputFieldValues
            OutputFieldValues = Hazop.RiskRankingOutputFieldValues.GetSubset(FieldID)

            ' An existing set must hold exactly four values, named Low, Medium, High and
            ' Unacceptable in that subset order, or an ApplicationException is thrown.
            If OutputFieldValues.Count > 0 Then
                If OutputFieldValues.Count <> InputFieldValueNames.Length Then
                    Throw New ApplicationException(Translation.TranslateText("The required risk ranking output field exists but has the wrong number of values."))
                End If
                If OutputFieldValues(0).Name <> InputFieldValueNames(0) OrElse OutputFieldValues(1).Name <> InputFieldValueNames(1) OrElse OutputFieldValues(2).Name <> InputFieldValueNames(2) OrElse OutputFieldValues(3).Name <> InputFieldValueNames(3) Then
                    Throw New ApplicationException(Translation.TranslateText("The required risk ranking output field has existing values which do not match the required values."))
                End If
            Else
                'Add the field values
                Hazop.RiskRankingOutputFieldValues.Add(New RiskRankingOutputFieldValue(FieldID, InputFieldValueNames(3), "", New Color(System.Drawing.Color.Tomato)))
                ' New values are added highest risk first, Unacceptable then High, Medium and Low,
                ' each with its own display colour.
                Hazop.RiskRankingOutputFieldValues.Add(New RiskRankingOutputFieldValue(FieldID, InputFieldValueNames(2), "", New Color(System.Drawing.Color.Plum)))
                Hazop.RiskRankingOutputFieldValues.Add(New RiskRankingOutputFieldValue(FieldID, InputFieldValueNames(1), "", New Color(System.Drawing.Color.Khaki)))
                Hazop.RiskRankingOutputFieldValues.Add(New RiskRankingOutputFieldValue(FieldID, InputFieldValueNames(0), "", New Color(System.Drawing.Color.PaleGreen)))
            End If

            'Get the field values
            OutputFieldValueIndices(0) = FindOutputValueIndexByName(Hazop.RiskRankingOutputFieldValues, FieldID, InputFieldValueNames(0))
            OutputFieldValueIndices(1) = FindOutputValueIndexByName(Hazop.RiskRankingOutputFieldValues, FieldID, InputFieldValueNames(1))
            OutputFieldValueIndices(2) = FindOutputValueIndexByName(Hazop.RiskRankingOutputFieldValues, FieldID, InputFieldValueNames(2))
            OutputFieldValueIndices(3) = FindOutputValueIndexByName(Hazop.RiskRankingOutputFieldValues, FieldID, InputFieldValueNames(3))

            Hazop = Nothing

            Return OutputFieldValueIndices
        End Function

        'Finds the index of an input field value by its field and name
        Private Shared Function FindInputValueIndexByName(ByVal FieldValues As Values, ByVal FieldID As Guid, ByVal ValueName As String) As Integer
            ' Linear scan of the whole collection. The first value matching both parent field and
            ' exact name wins, so duplicates resolve to the earliest position, and -1 means no
            ' match.
            For i As Integer = 0 To FieldValues.Count - 1
                If FieldValues(i).ParentID = FieldID And FieldValues(i).Name = ValueName Then
                    Return i
                End If
            Next
            Return -1
        End Function

        'Finds the index of an output field value by its field and name
        Private Shared Function FindOutputValueIndexByName(ByVal FieldValues As RiskRankingOutputFieldValues, ByVal FieldID As Guid, ByVal ValueName As String) As Integer
            ' Same scan as FindInputValueIndexByName, over output values: the earliest match on
            ' parent field and name is returned, or -1.
            For i As Integer = 0 To FieldValues.Count - 1
                If FieldValues(i).ParentID = FieldID And FieldValues(i).Name = ValueName Then
                    Return i
                End If
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Selects which predefined matrix CreatePredefinedType builds.
        ''' </summary>
        Public Enum PredefinedType
            SafetyRanking = 0
            CostRanking = 1
        End Enum

        ''' <summary>
        ''' Copies the three field IDs, Locked and VisibleName after the base copy. The ranking's
        ''' matrix cells live in RiskRankingMatrixValues and are not copied here.
        ''' </summary>
        Public Overloads Sub Copy(ByVal Source As RiskRanking)
            MyBase.Copy(Source)

            Inputfield1ID = Source.Inputfield1ID
            InputField2ID = Source.InputField2ID
            OutputFieldID = Source.OutputFieldID
            Locked = Source.Locked
            VisibleName = Source.VisibleName
        End Sub

        ''' <summary>
        ''' ID of the input field whose values fill InputField1ValueID of this ranking's cells;
        ''' RiskRankingMatrixValues.Update reads it to list the valid values.
        ''' </summary>
        Public Property Inputfield1ID As Guid
        ''' <summary>
        ''' ID of the input field whose values fill InputField2ValueID of this ranking's cells.
        ''' </summary>
        Public Property InputField2ID As Guid
        ''' <summary>
        ''' ID of the output field whose values the cells' OutputFieldValueID points to.
        ''' </summary>
        Public Property OutputFieldID As Guid
        Public Property Locked As Boolean
        ''' <summary>
        ''' Translated display name; Name stays untranslated and is what lookups match on.
        ''' </summary>
        Public Property VisibleName As String
    End Class

#Region "RiskRankingInputField"
    Partial Public Class RiskRankingInputField
        Inherits ObjectBase

        ''' <summary>
        ''' CustomFieldIndex is exported as the CustomField report column of the input field
        ''' collection.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal VisibleName As String, ByVal CustomFieldIndex As Integer)
            Me.New()
            Me.Name = Name
            Me.VisibleName = VisibleName
            Me.CustomFieldIndex = CustomFieldIndex
        End Sub

        Public Overrides Function Label() As String
            Return VisibleName
        End Function

        ''' <summary>
        ''' Color is copied along with the other fields, although the report columns do not include
        ''' it.
        ''' </summary>
        Public Overloads Sub Copy(Source As RiskRankingInputField)
            MyBase.Copy(Source)
            Color = Source.Color
            CustomFieldIndex = Source.CustomFieldIndex
            VisibleName = Source.VisibleName
        End Sub
        Public Color As Color
        Public CustomFieldIndex As Integer
        Public VisibleName As String
    End Class
#End Region

#Region "RiskRankingInputFields"
    ''' <summary>
    ''' Typed wrapper over the base list for RiskRankingInputField items; Add, IndexOf, Insert and
    ''' Remove cast and forward to the underlying List.
    ''' </summary>
    Public Class RiskRankingInputFields
        Inherits ObjectBaseCollection

        Default Public Overloads Property Item(ByVal index As Integer) As RiskRankingInputField
            Get
                Return CType(Me.List(index), RiskRankingInputField)
            End Get

            Set(ByVal value As RiskRankingInputField)
                Me.List(index) = value
            End Set
        End Property

        Public Overloads Function Add(ByVal value As RiskRankingInputField) As Integer
            Return (Me.List.Add(value))
        End Function

        Public Overloads Function IndexOf(ByVal value As RiskRankingInputField) As Integer
            Return (Me.List.IndexOf(value))
        End Function

        Public Overloads Sub Insert(ByVal index As Integer, ByVal value As RiskRankingInputField)
            Me.List.Insert(index, value)
        End Sub

        Public Overloads Sub Remove(ByVal value As RiskRankingInputField)
            Me.List.Remove(value)
        End Sub

        ''' <summary>
        ''' Removal passes through to the base class unless the collection belongs to a Hazop and
        ''' the message is non-blank, in which case an ApplicationException stops it.
        ''' </summary>
        Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
            If ParentHazop IsNot Nothing Then
                Dim message As String = ""
                If message.Trim <> "" Then
                    Throw New ApplicationException(message)
                End If
            End If
            MyBase.OnRemove(index, value)
        End Sub

        Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
            MyBase.OnInsert(index, value)
        End Sub

        ''' <summary>
        ''' Clears this collection, then fills it with new RiskRankingInputField objects, each
        ''' copied from the Source item at the same position, so the two collections hold distinct
        ''' item objects.
        ''' </summary>
        Public Sub Copy(Source As RiskRankingInputFields)
            Me.DeleteAll(False)
            For Each source1 As RiskRankingInputField In Source
                Dim riskRankingInputField As RiskRankingInputField = New RiskRankingInputField()
                riskRankingInputField.Copy(source1)
                Me.Add(riskRankingInputField)
            Next
        End Sub

        ''' <summary>
        ''' Column order must match the FieldIndex cases in SetDatabaseValue: 0 is ID, 1 is Name, 2
        ''' is CustomField.
        ''' </summary>
        Public Overrides Function CreateReportDatabaseColumns(translation As Calbezo.Hazop.Translation) As List(Of Calbezo.Hazop.Reports.Column)
            Me.ReportColumns.Clear()
            Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("ID", translation.Translate("ID"), Calbezo.Hazop.Reports.ReportColumnType.Guid, True))
            Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Name", translation.Translate("Name"), Calbezo.Hazop.Reports.ReportColumnType.Text, False))
            Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("CustomField", translation.Translate("Custom Field"), Calbezo.Hazop.Reports.ReportColumnType.Int, False))
            Return Me.ReportColumns
        End Function

        Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of ApplicationColumn))
        End Sub

        ''' <summary>
        ''' Returns one cell for report export, chosen by RowIndex and FieldIndex. Any FieldIndex
        ''' outside 0 to 2 yields an empty string.
        ''' </summary>
        Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
            Select Case FieldIndex
                Case 0
                    ' Guid.ToString gives the hyphenated 36-character form, so the result is that
                    ' text wrapped in braces.
                    Return "{" + Me.Item(RowIndex).ID.ToString + "}"
                Case 1
                    Return AppUtilities.ToDbValueOrNull(Me.Item(RowIndex).Name)
                Case 2
                    Return Me.Item(RowIndex).CustomFieldIndex
            End Select
            Return ""
        End Function

    End Class
#End Region

#Region "RiskRankingMatrixValue"
    ''' <summary>
    ''' One matrix cell: for ranking RiskRankingID, the value pair (InputField1ValueID,
    ''' InputField2ValueID) maps to OutputFieldValueID. Cells that Update adds carry Guid.Empty as
    ''' their output.
    ''' </summary>
    Public Class RiskRankingMatrixValue
        Inherits ObjectBase

        ''' <summary>
        ''' All IDs start as Guid.Empty and Critical as False, the same state Update uses for cells
        ''' it adds.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            RiskRankingID = Guid.Empty
            InputField1ValueID = Guid.Empty
            InputField2ValueID = Guid.Empty
            OutputFieldValueID = Guid.Empty
            Critical = False
        End Sub

        Public Sub New(ByVal RiskRankingID As Guid, ByVal InputField1ValueID As Guid, ByVal InputField2ValueID As Guid, ByVal OutputFieldValueID As Guid, ByVal Critical As Boolean)
            Me.New()
            Me.RiskRankingID = RiskRankingID
            Me.InputField1ValueID = InputField1ValueID
            Me.InputField2ValueID = InputField2ValueID
            Me.OutputFieldValueID = OutputFieldValueID
            Me.Critical = Critical
        End Sub

        ''' <summary>
        ''' A cell has no name of its own, so its label is empty.
        ''' </summary>
        Public Overrides Function Label() As String
            Return ""
        End Function

        Public Overloads Sub Copy(Source As RiskRankingMatrixValue)
            MyBase.Copy(Source)
            RiskRankingID = Source.RiskRankingID
            InputField1ValueID = Source.InputField1ValueID
            InputField2ValueID = Source.InputField2ValueID
            OutputFieldValueID = Source.OutputFieldValueID
            Critical = Source.Critical
        End Sub

        Public RiskRankingID As Guid
        Public InputField1ValueID As Guid
        Public InputField2ValueID As Guid
        Public OutputFieldValueID As Guid
        ''' <summary>
        ''' Exported as the Critical report column; CreatePredefinedType and Update both create
        ''' cells with it set to False.
        ''' </summary>
        Public Critical As Boolean
    End Class
#End Region

#Region "RiskRankingMatrixValues"
    ''' <summary>
    ''' Typed collection of matrix cells for all rankings in a Hazop; most methods filter by
    ''' RiskRankingID.
    ''' </summary>
    Public Class RiskRankingMatrixValues
        Inherits ObjectBaseCollection

        Default Public Overloads Property Item(ByVal index As Integer) As RiskRankingMatrixValue
            Get
                Return CType(Me.List(index), RiskRankingMatrixValue)
            End Get

            Set(ByVal value As RiskRankingMatrixValue)
                Me.List(index) = value
            End Set
        End Property

        Public Overloads Function Add(ByVal value As RiskRankingMatrixValue) As Integer
            Return (Me.List.Add(value))
        End Function

        Public Overloads Function IndexOf(ByVal value As RiskRankingMatrixValue) As Integer
            Return (Me.List.IndexOf(value))
        End Function

        Public Overloads Sub Insert(ByVal index As Integer, ByVal value As RiskRankingMatrixValue)
            Me.List.Insert(index, value)
        End Sub

        Public Overloads Sub Remove(ByVal value As RiskRankingMatrixValue)
            Me.List.Remove(value)
        End Sub

        'Delete all the matrix values for a particular risk ranking matrix
        Public Sub Delete(ByVal RiskRankingID As Guid)
            ' Walks from the end so that RemoveAt does not shift cells still to be visited; cells
            ' of other rankings are left alone.
            For index As Integer = Me.Count - 1 To 0 Step -1
                If CType(Me.Item(index), RiskRankingMatrixValue).RiskRankingID = RiskRankingID Then
                    Me.RemoveAt(index)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Clears this collection, then adds a new cell object copied from each Source cell,
        ''' keeping Source order.
        ''' </summary>
        Public Sub Copy(ByVal Source As RiskRankingMatrixValues)
            Me.DeleteAll(False)
            For Each Source1 As RiskRankingMatrixValue In Source
                Dim AddValue As New RiskRankingMatrixValue
                AddValue.Copy(Source1)
                Me.Add(AddValue)
            Next
        End Sub

        ''' <summary>
        ''' Returns a new collection of the cells whose RiskRankingID matches, in this collection's
        ''' order; an ID with no cells gives an empty collection.
        ''' </summary>
        Public Function GetSubset(ByVal RiskRankingID As Guid) As RiskRankingMatrixValues
            Dim Result As New RiskRankingMatrixValues
            For Each MatrixValue As RiskRankingMatrixValue In Me
                If MatrixValue.RiskRankingID = RiskRankingID Then Result.Add(MatrixValue)
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Re-syncs one ranking's cells with the current values of its two input fields. The first
        ''' pass drops cells whose value pair is no longer valid; the second adds a cell for each
        ''' missing pair. Example: 4 likelihood and 4 severity values give 16 cells; adding a fifth
        ''' severity value adds 4 cells with Guid.Empty output, and removing one likelihood value
        ''' deletes its 4 cells. ParentHazop must be set and the ranking must exist.
        ''' </summary>
        Public Sub Update(RiskRankingID As Guid)
            'Remove all matrix values for field 1 or 2 which have been used
            Dim riskRanking As RiskRanking = CType(ParentHazop.RiskRankings.FindByID(RiskRankingID), RiskRanking)
            Dim values1 As Values = ParentHazop.RiskRankingInputFieldValues.GetSubset(riskRanking.Inputfield1ID)
            Dim values2 As Values = ParentHazop.RiskRankingInputFieldValues.GetSubset(riskRanking.InputField2ID)
            ' Runs backwards so that removing a cell does not skip the one after it.
            For index As Integer = Me.Count - 1 To 0 Step -1
                If CType(Me.Item(index), RiskRankingMatrixValue).RiskRankingID = RiskRankingID Then
                    ' Set when the cell's two IDs occur together among the current value pairs;
                    ' cells belonging to other rankings are never examined.
                    Dim flag1 As Boolean = False
                    For Each value1 As Value In values1
                        For Each value2 As Value In values2
                            If value1.ID = Me.Item(index).InputField1ValueID And value2.ID = Me.Item(index).InputField2ValueID Then
                                flag1 = True
                            End If
                        Next
                    Next
                    If Not flag1 Then Me.RemoveAt(index)
                End If
            Next
            'Add any combinations of field 1 and 2 values which haven't been added
            For Each Value1 As Value In values1
                ' Each pair of current values is checked against this ranking's cells. A pair
                ' already present, even more than once, is not added again, so duplicate cells
                ' survive both passes.
                For Each Value2 As Value In values2
                    Dim flag2 As Boolean = False
                    For index As Integer = 0 To Me.Count - 1
                        If CType(Me.Item(index), RiskRankingMatrixValue).RiskRankingID = RiskRankingID AndAlso (Value1.ID = CType(Me.Item(index), RiskRankingMatrixValue).InputField1ValueID And Value2.ID = CType(Me.Item(index), RiskRankingMatrixValue).InputField2ValueID) Then
                            flag2 = True
                        End If
                    Next
                    If Not flag2 Then Me.Add(New RiskRankingMatrixValue(RiskRankingID, Value1.ID, Value2.ID, Guid.Empty, False))
                Next
            Next
        End Sub

        ''' <summary>
        ''' Returns the first cell of the ranking with exactly this input pair, or Nothing if there
        ''' is none, for example for a new value before Update has run.
        ''' </summary>
        Public Function FindByInputIDs(ByVal RiskRankingID As Guid, ByVal Input1FieldValueID As Guid, ByVal Input2FieldValueID As Guid) As RiskRankingMatrixValue
            For Each MatrixValue As RiskRankingMatrixValue In Me
                If MatrixValue.RiskRankingID = RiskRankingID And MatrixValue.InputField1ValueID = Input1FieldValueID And MatrixValue.InputField2ValueID = Input2FieldValueID Then
                    Return MatrixValue
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Column order must match SetDatabaseValue: ID, RiskRankingID, the two input value IDs,
        ''' the output value ID, then Critical.
        ''' </summary>
        Public Overrides Function CreateReportDatabaseColumns(translation As Calbezo.Hazop.Translation) As List(Of Calbezo.Hazop.Reports.Column)
            Me.ReportColumns.Clear()
            Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("ID", translation.Translate("ID"), Calbezo.Hazop.Reports.ReportColumnType.Guid, True))
            Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("RiskRankingID", translation.Translate("Risk Ranking"), Calbezo.Hazop.Reports.ReportColumnType.Guid, True, "Risk Rankings", "ID"))
            Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("InputField1ValueID", translation.Translate("Input Field 1"), Calbezo.Hazop.Reports.ReportColumnType.Guid, True, "Risk Ranking Input Field Values", "ID"))
            Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("InputField2ValueID", translation.Translate("Input Field 2"), Calbezo.Hazop.Reports.ReportColumnType.Guid, True, "Risk Ranking Input Field Values", "ID"))
            Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("OutputFieldValueID", translation.Translate("Output Field"), Calbezo.Hazop.Reports.ReportColumnType.Guid, True, "Risk Ranking Output Field Values", "ID"))
            Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Critical", translation.Translate("Critical"), Calbezo.Hazop.Reports.ReportColumnType.Bool, False))
            Return Me.ReportColumns
        End Function

        Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of ApplicationColumn))

        End Sub

        ''' <summary>
        ''' Exports one cell field: GUID columns as braced text, Critical as a Boolean, and an empty
        ''' string for any FieldIndex outside 0 to 5.
        ''' </summary>
        Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
            Select Case FieldIndex
                Case 0
                    Return "{" + Me.Item(RowIndex).ID.ToString + "}"
                Case 1
                    Return "{" + Me.Item(RowIndex).RiskRankingID.ToString + "}"
                Case 2
                    Return "{" + Me.Item(RowIndex).InputField1ValueID.ToString + "}"
                Case 3
                    Return "{" + Me.Item(RowIndex).InputField2ValueID.ToString + "}"
                Case 4
                    Return "{" + Me.Item(RowIndex).OutputFieldValueID.ToString + "}"
                Case 5
                    Return Me.Item(RowIndex).Critical
            End Select
            Return ""
        End Function

    End Class
#End Region

#Region "RiskRankingOutputField"
    ''' <summary>
    ''' Names the field whose values are the results of a risk ranking; its values are held in the
    ''' Hazop's RiskRankingOutputFieldValues, linked by this field's ID.
    ''' </summary>
    Public Class RiskRankingOutputField
        Inherits ObjectBase

        ''' <summary>
        ''' Starts at -1 when no index is given and is exported as the CustomField report column.
        ''' </summary>
        Public CustomFieldIndex As Integer = -1
        Public VisibleName As String

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Name As String, ByVal VisibleName As String, ByVal CustomFieldIndex As Integer)
            Me.New()
            Me.Name = Name
            Me.VisibleName = VisibleName
            Me.CustomFieldIndex = CustomFieldIndex
        End Sub

        ''' <summary>
        ''' Returns the translated VisibleName, while lookups such as CreatePredefinedType's use the
        ''' untranslated Name.
        ''' </summary>
        Public Overrides Function Label() As String
            Return VisibleName
        End Function

        ''' <summary>
        ''' Copies the custom field index and visible name after the base copy.
        ''' </summary>
        Public Overloads Sub Copy(ByVal Source As RiskRankingOutputField)
            MyBase.Copy(Source)
            CustomFieldIndex = Source.CustomFieldIndex
            VisibleName = Source.VisibleName
        End Sub
    End Class
#End Region

#Region "RiskRankingOutputFields"
    ''' <summary>
    ''' Typed wrapper over the base list for RiskRankingOutputField items; the overloads cast and
    ''' forward to the underlying List.
    ''' </summary>
    Public Class RiskRankingOutputFields
        Inherits ObjectBaseCollection

        Default Public Overloads Property Item(ByVal index As Integer) As RiskRankingOutputField
            Get
                Return CType(Me.List(index), RiskRankingOutputField)
            End Get

            Set(ByVal value As RiskRankingOutputField)
                Me.List(index) = value
            End Set
        End Property

        Public Overloads Function Add(ByVal value As RiskRankingOutputField) As Integer
            Return (Me.List.Add(value))
        End Function

        Public Overloads Function IndexOf(ByVal value As RiskRankingOutputField) As Integer
            Return (Me.List.IndexOf(value))
        End Function

        Public Overloads Sub Insert(ByVal index As Integer, ByVal value As RiskRankingOutputField)
            Me.List.Insert(index, value)
        End Sub

        Public Overloads Sub Remove(ByVal value As RiskRankingOutputField)
            Me.List.Remove(value)
        End Sub

        ''' <summary>
        ''' Same removal guard as the input field collection: an ApplicationException is thrown only
        ''' when the collection has a ParentHazop and the message is non-blank.
        ''' </summary>
        Protected Overrides Sub OnRemove(ByVal index As Integer, ByVal value As Object)
            If ParentHazop IsNot Nothing Then
                Dim message As String = ""
                If message.Trim <> "" Then
                    Throw New ApplicationException(message)
                End If
            End If
            MyBase.OnRemove(index, value)
        End Sub

        Protected Overrides Sub OnInsert(ByVal index As Integer, ByVal value As Object)
            MyBase.OnInsert(index, value)
        End Sub

        ''' <summary>
        ''' Clears this collection, then adds a new output field object copied from each Source
        ''' item, keeping Source order.
        ''' </summary>
        Public Sub Copy(ByVal Source As RiskRankingOutputFields)
            Me.DeleteAll(False)
            For Each Source1 As RiskRankingOutputField In Source
                Dim AddValue As New RiskRankingOutputField
                AddValue.Copy(Source1)
                Me.Add(AddValue)
            Next
        End Sub

        ''' <summary>
        ''' Column order must match SetDatabaseValue: 0 is ID, 1 is Name, 2 is CustomField.
        ''' </summary>
        Public Overrides Function CreateReportDatabaseColumns(translation As Calbezo.Hazop.Translation) As List(Of Calbezo.Hazop.Reports.Column)
            Me.ReportColumns.Clear()
            Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("ID", translation.Translate("ID"), Calbezo.Hazop.Reports.ReportColumnType.Guid, True))
            Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("Name", translation.Translate("Name"), Calbezo.Hazop.Reports.ReportColumnType.Text, False))
            Me.ReportColumns.Add(New Calbezo.Hazop.Reports.Column("CustomField", translation.Translate("Custom Field"), Calbezo.Hazop.Reports.ReportColumnType.Int, False))
            Return Me.ReportColumns
        End Function

        Public Overrides Sub CreateImportColumns(ByVal Columns As List(Of ApplicationColumn))
        End Sub

        ''' <summary>
        ''' Returns the braced ID, the Name through ToDbValueOrNull, or the custom field index; any
        ''' other FieldIndex yields an empty string.
        ''' </summary>
        Public Function SetDatabaseValue(ByVal translation As Translation, ByVal RowIndex As Integer, ByVal FieldIndex As Integer, ByVal HazopData As Hazop, ByVal SetupCustomFields As SetupCustomFieldsBase, ByVal IncludeInvisibleFields As Boolean) As Object
            Select Case FieldIndex
                Case 0
                    Return "{" + Me.Item(RowIndex).ID.ToString + "}"
                Case 1
                    Return AppUtilities.ToDbValueOrNull(Me.Item(RowIndex).Name)
                Case 2
                    Return Me.Item(RowIndex).CustomFieldIndex
            End Select
            Return ""
        End Function

    End Class
#End Region

End Namespace
