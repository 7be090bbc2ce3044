' Holds one row of a HAZOP study grid: the node it belongs to, either a parameter and guide word
' pair or a deviation, and the risk values entered for it, plus custom field slots reached through
' the inherited default indexer. Shared Show functions decide from the grid setup and the risk
' rankings which built-in columns appear. The by-name getters and setters let risk ranking code
' read inputs and write outputs without knowing whether a field is built-in or custom. The
' equality operator compares the built-in values and every custom field slot.
Namespace Data

    Public Class StudyRecord
        Inherits ObjectBaseCustom

        ''' <summary>
        ''' Row height in the grid. The parameterless constructor sets it to -1 and Copy carries it
        ''' over, but the equality operator ignores it.
        ''' </summary>
        Public RowHeight As Integer
        Public Property SessionID As Guid
        Public Property NodeID As Guid
        Public Property ParameterID As Guid
        Public Property GuideWordID As Guid
        Public Property DeviationID As Guid

        ''' <summary>
        ''' These values are typed Object, so comparisons and conversions on them are late-bound.
        ''' The risk ranking methods below store and return Guids in them.
        ''' </summary>
        Public Property Severity As Object
        Public Property Likelihood As Object
        Public Property Comments As Object
        Public Property SafetyRanking As Object
        Public Property CostRanking As Object

        Public Overrides Function Label() As String
            Return ""
        End Function

        ''' <summary>
        ''' Builds a caption from names looked up in HazopData. A record with both a parameter and a
        ''' guide word gives, for example, "Node 1, Flow, No"; any other record gives the node and
        ''' deviation names, for example "Node 1, No Flow".
        ''' </summary>
        Public Overrides Function Label(ByVal HazopData As Hazop) As String
            If IsParameterGuideWordRecord() = True Then
                Return CStr(HazopData.Nodes.FindByID(NodeID).Name & ", " & _
                            HazopData.Parameters.FindByID(ParameterID).Name & ", " & _
                            HazopData.GuideWords.FindByID(GuideWordID).Name)
            Else
                Return CStr(HazopData.Nodes.FindByID(NodeID).Name & ", " & _
                             HazopData.Deviations.FindByID(DeviationID).Name)
            End If

        End Function

        Public Sub New()
            RowHeight = -1
        End Sub

        'copy constructor
        Public Sub New(ByVal Source As StudyRecord)
            ' The base construction has already given this instance an ID. It is saved before
            ' Copy, which goes through MyBase.Copy, and restored afterwards so the copy keeps its
            ' own ID rather than any ID brought over from Source.
            Dim id As Guid = MyBase.ID
            Copy(Source)
            MyBase.ID = id
        End Sub

        Public Sub New(ByVal CustomFields As StudyCustomColumns)
            ' Starts the custom field slots at the defaults the study's custom columns define.
            ' RowHeight is not set here, so it stays 0 rather than -1.
            SetDefaultValues(CustomFields.GetCustomFields)
        End Sub

        ''' <summary>
        ''' Base data is copied first. After that, only the fields declared in this class are
        ''' assigned, RowHeight included.
        ''' </summary>
        Public Overloads Sub Copy(ByVal Source As StudyRecord)
            MyBase.Copy(Source)
            SessionID = Source.SessionID
            NodeID = Source.NodeID
            GuideWordID = Source.GuideWordID
            ParameterID = Source.ParameterID
            DeviationID = Source.DeviationID
            Severity = Source.Severity
            Likelihood = Source.Likelihood
            Comments = Source.Comments
            SafetyRanking = Source.SafetyRanking
            CostRanking = Source.CostRanking
            RowHeight = Source.RowHeight
        End Sub

        Public Shared Operator =(ByVal Value1 As StudyRecord, ByVal Value2 As StudyRecord) As Boolean
            Dim d As Boolean = False
            With Value1
                ' Uses And rather than AndAlso, so every comparison runs even after one fails.
                If .ID = Value2.ID And _
                    .Comments = Value2.Comments And _
                    .CostRanking = Value2.CostRanking And _
                    .DeviationID = Value2.DeviationID And _
                    .GuideWordID = Value2.GuideWordID And _
                    .NodeID = Value2.NodeID And _
                    .Likelihood = Value2.Likelihood And _
                    .ParameterID = Value2.ParameterID And _
                    .SafetyRanking = Value2.SafetyRanking And _
                    .SessionID = Value2.SessionID And _
                    .Severity = Value2.Severity Then

                    d = True
                End If

                ' This loop can only clear d, never set it, so a mismatch in the built-in fields
                ' above always stands. Where Value2 holds a Guid in a slot, a Value1 slot whose
                ' text form is empty counts as unequal before the values are compared.
                For FieldIndex As Integer = 1 To CustomColumnLimits.MaxCustomFields
                    If TypeOf Value2(FieldIndex) Is Guid Then
                        If Value1(FieldIndex).ToString = "" Then
                            d = False
                        ElseIf Value1(FieldIndex) <> Value2(FieldIndex) Then
                            d = False
                        End If
                    Else
                        If Value1(FieldIndex) <> Value2(FieldIndex) Then d = False
                    End If
                Next
            End With

            Return d
        End Operator

        Public Shared Operator <>(ByVal Value1 As StudyRecord, ByVal Value2 As StudyRecord) As Boolean
            Return Not (Value1 = Value2)
        End Operator

        Public Function IsParameterGuideWordRecord() As Boolean
            ' A record counts as parameter plus guide word only when both IDs are set. With either
            ' one empty it is treated as a deviation record, which Label relies on.
            If ParameterID <> Guid.Empty And GuideWordID <> Guid.Empty Then Return True
            Return False
        End Function

        ''' <summary>
        ''' A column is shown if the grid setup makes it visible or the risk rankings use the field.
        ''' Comments, Severity and Likelihood are checked as input fields; Safety Ranking and Cost
        ''' Ranking below are checked as output fields.
        ''' </summary>
        Public Shared Function ShowComments(ByVal HazopData As Hazop) As Boolean
            With HazopData
                If .Setup.SetupStudyGrid.Comments.Visible = True Or Not .RiskRankings.IsInputField("Comments") Is Nothing Then
                    Return True
                Else
                    Return False
                End If
            End With
        End Function

        Public Shared Function ShowSeverity(ByVal HazopData As Hazop) As Boolean
            With HazopData
                If .Setup.SetupStudyGrid.Severity.Visible = True Or Not .RiskRankings.IsInputField("Severity") Is Nothing Then
                    Return True
                Else
                    Return False
                End If
            End With
        End Function

        Public Shared Function ShowLikelihood(ByVal HazopData As Hazop) As Boolean
            With HazopData
                If .Setup.SetupStudyGrid.Likelihood.Visible = True Or Not .RiskRankings.IsInputField("Likelihood") Is Nothing Then
                    Return True
                Else
                    Return False
                End If
            End With
        End Function

        Public Shared Function ShowSafetyRanking(ByVal HazopData As Hazop) As Boolean
            With HazopData
                If .Setup.SetupStudyGrid.SafetyRanking.Visible = True Or Not .RiskRankings.IsOutputField("Safety Ranking") Is Nothing Then
                    Return True
                Else
                    Return False
                End If
            End With
        End Function

        Public Shared Function ShowCostRanking(ByVal HazopData As Hazop) As Boolean
            With HazopData
                If .Setup.SetupStudyGrid.CostRanking.Visible = True Or Not .RiskRankings.IsOutputField("Cost Ranking") Is Nothing Then
                    Return True
                Else
                    Return False
                End If
            End With
        End Function

        ''' <summary>
        ''' Name is compared case-sensitively against lowercase built-in names, so callers pass
        ''' lowercased names. Any other name, including "Severity", falls through to the custom slot
        ''' at CustomFieldIndex; that index is ignored for built-in names.
        ''' </summary>
        Public Function GetValueByName(ByVal Name As String, ByVal CustomFieldIndex As Integer) As Object
            Dim val As Object = Nothing
            If Name = "severity" Then
                val = Severity
            ElseIf Name = "likelihood" Then
                val = Likelihood
            ElseIf Name = "comments" Then
                val = Comments
            ElseIf Name = "cost ranking" Then
                val = CostRanking
            ElseIf Name = "safety ranking" Then
                val = SafetyRanking
            Else
                val = Me(CustomFieldIndex)
            End If

            Return val
        End Function

        ''' <summary>
        ''' Mirror of GetValueByName, with the same lowercase matching and the same custom-slot
        ''' fallback.
        ''' </summary>
        Public Sub SetValueByName(ByVal Name As String, ByVal CustomFieldIndex As Integer, ByVal Value As Object)
            If Name = "severity" Then
                Severity = Value
            ElseIf Name = "likelihood" Then
                Likelihood = Value
            ElseIf Name = "comments" Then
                Comments = Value
            ElseIf Name = "cost ranking" Then
                CostRanking = Value
            ElseIf Name = "safety ranking" Then
                SafetyRanking = Value
            Else
                Me(CustomFieldIndex) = Value
            End If
        End Sub

        ''' <summary>
        ''' Lowercases the input field's name and returns the matching built-in value, converted to
        ''' Guid on return. For custom fields, only a slot that actually holds a Guid is returned;
        ''' anything else gives Guid.Empty.
        ''' </summary>
        Public Function GetRiskRankingStudyInputValue(ByVal HazopData As Hazop, ByVal InputFieldID As Guid) As Guid
            Dim inputField As RiskRankingInputField = HazopData.RiskRankingInputFields.FindByID(InputFieldID)
            Dim name As String = inputField.Name.ToLower
            Select Case name
                Case Is = "severity"
                    Return Severity
                Case Is = "likelihood"
                    Return Likelihood
                Case Is = "comments"
                    Return Comments
                Case Else
                    If TypeOf Me(inputField.CustomFieldIndex) Is Guid Then
                        Return Me(inputField.CustomFieldIndex)
                    End If

            End Select
            Return Guid.Empty
        End Function

        ''' <summary>
        ''' Stores a risk ranking result. Safety Ranking and Cost Ranking (matched after
        ''' lowercasing) go to their built-in properties; any other output field writes to the
        ''' custom slot the field points at.
        ''' </summary>
        Public Sub SetStudyRiskRankingMatrixValueID(ByVal HazopData As Hazop, ByVal OutputFieldID As Guid, ByVal Value As Guid)
            Dim riskRankingOutputFieldObj As RiskRankingOutputField = HazopData.RiskRankingOutputFields.FindByID(OutputFieldID)
            Dim name As String = riskRankingOutputFieldObj.Name.ToLower
            Select Case name
                Case Is = "safety ranking"
                    SafetyRanking = Value
                Case Is = "cost ranking"
                    CostRanking = Value
                Case Else
                    Me(riskRankingOutputFieldObj.CustomFieldIndex) = Value
            End Select
        End Sub

    End Class

End Namespace
