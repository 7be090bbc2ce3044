' Holds the study grid's column layout and its report numbering and line-spacing settings.
' SetupStudyGrid owns sixteen standard StudyColumn objects at display positions 0 to 15, plus a
' StudyCustomColumns set whose twenty custom columns are placed at 15 plus their one-based number.
' Each column keeps a DisplayIndex and an InitialDisplayIndex. PostRead refreshes
' InitialDisplayIndex, and ResetDisplayIndices later restores DisplayIndex from it. Copy cascades
' from SetupStudyGrid through StudyCustomColumns to each StudyColumn and its CustomField, writing
' into the existing instances.
Imports System.ComponentModel
Imports Calbezo.Reporting
Namespace Data

    Public Class SetupStudyGrid
        Inherits ObjectBase

        ''' <summary>
        ''' Values listed by BuildReportLineSpacingItems; the constructor picks DoubleLine.
        ''' </summary>
        Enum ReportLineSpacingOptions
            SingleLine
            DoubleLine
        End Enum

        ''' <summary>
        ''' Chosen separately for causes, consequences, safeguards and deviation details; here the
        ''' choice is only stored and copied.
        ''' </summary>
        Enum NumberingModeOptions
            StudyRecord
            Deviation
        End Enum

        ''' <summary>
        ''' Created empty by the constructor; only PostCreate adds the two default formats.
        ''' </summary>
        Public CellFormats As GridCellFormats

        ''' <summary>
        ''' The first argument sets Visible and the second sets both DisplayIndex and
        ''' InitialDisplayIndex. These positions 0 to 15 must match SetInitialDisplayIndices,
        ''' because custom columns start at 16.
        ''' </summary>
        Public Property RecordNumber As New StudyColumn(False, 0)
        Public Sessions As New StudyColumn(True, 1)
        Public Nodes As New StudyColumn(True, 2)
        Public Parameters As New StudyColumn(True, 3)
        Public GuideWords As New StudyColumn(True, 4)
        Public Deviations As New StudyColumn(True, 5)
        Public Property DeviationDetails As New StudyColumn(False, 6)
        Public Property Comments As New StudyColumn(False, 7)
        Public Property Likelihood As New StudyColumn(False, 8)
        Public Property Severity As New StudyColumn(False, 9)
        Public Property SafetyRanking As New StudyColumn(False, 10)
        Public Property CostRanking As New StudyColumn(False, 11)
        Public Property Causes As New StudyColumn(True, 12)
        Public Property Consequences As New StudyColumn(True, 13)
        Public Property Safeguards As New StudyColumn(True, 14)
        Public Property Actions As New StudyColumn(True, 15)

        ''' <summary>
        ''' Built by the constructor; its columns are repositioned there after construction.
        ''' </summary>
        Public CustomColumns As StudyCustomColumns

        ''' <summary>
        ''' DeviationDetailNumberingMode is not set by the constructor, so it starts at the enum's
        ''' first value, StudyRecord.
        ''' </summary>
        Public Property CauseNumberingMode As NumberingModeOptions
        Public Property ConsequenceNumberingMode As NumberingModeOptions
        Public Property SafeguardNumberingMode As NumberingModeOptions
        Public Property DeviationDetailNumberingMode As NumberingModeOptions

        Public Property ReportLineSpacing As ReportLineSpacingOptions
        Public Property DisplayActionNumbersInReports As Boolean
        Public Property DisplayDeviationDetailNumbersInReports As Boolean
        Public Property DisplayCauseNumbersInReports As Boolean
        Public Property DisplayConsequenceNumbersInReports As Boolean
        Public Property DisplaySafeguardNumbersInReports As Boolean

        ''' <summary>
        ''' Sets up a new grid: hidden custom columns after the standard ones, multi-line custom
        ''' fields, and report numbers shown in double-spaced reports.
        ''' </summary>
        Public Sub New()
            CellFormats = New GridCellFormats

            CustomColumns = New StudyCustomColumns()
            Dim iField As Integer
            ' Moves custom column N from the index 1 it was built with to 15+N; column 1 lands at
            ' 16 and column 3 at 18. InitialDisplayIndex stays at 1 until SetInitialDisplayIndices
            ' runs. Item returns Nothing for N outside 1 to 20.
            For iField = 1 To CustomColumnLimits.NumberOfCustomFields
                CustomColumns.Item(iField).DisplayIndex = 15 + iField
                ' Repeats the type that the StudyCustomColumns constructor already gave every
                ' field.
                CustomColumns.Item(iField).CustomField.Type = CustomFieldType.MultiLineText
            Next iField

            ' Causes default to Deviation numbering, while consequences and safeguards default to
            ' StudyRecord.
            CauseNumberingMode = NumberingModeOptions.Deviation
            ConsequenceNumberingMode = NumberingModeOptions.StudyRecord
            SafeguardNumberingMode = NumberingModeOptions.StudyRecord

            ReportLineSpacing = ReportLineSpacingOptions.DoubleLine
            DisplayActionNumbersInReports = True
            DisplayDeviationDetailNumbersInReports = True
            DisplayCauseNumbersInReports = True
            DisplayConsequenceNumbersInReports = True
            DisplaySafeguardNumbersInReports = True
        End Sub

        ''' <summary>
        ''' Restores the default column order without touching Visible, Width or formats. Standard
        ''' columns read their InitialDisplayIndex, so they depend on SetInitialDisplayIndices (via
        ''' PostRead) having run.
        ''' </summary>
        Public Sub ResetDisplayIndices()
            RecordNumber.DisplayIndex = RecordNumber.InitialDisplayIndex
            Sessions.DisplayIndex = Sessions.InitialDisplayIndex
            Nodes.DisplayIndex = Nodes.InitialDisplayIndex
            GuideWords.DisplayIndex = GuideWords.InitialDisplayIndex
            Parameters.DisplayIndex = Parameters.InitialDisplayIndex
            Deviations.DisplayIndex = Deviations.InitialDisplayIndex
            Comments.DisplayIndex = Comments.InitialDisplayIndex
            Likelihood.DisplayIndex = Likelihood.InitialDisplayIndex
            Severity.DisplayIndex = Severity.InitialDisplayIndex
            SafetyRanking.DisplayIndex = SafetyRanking.InitialDisplayIndex
            CostRanking.DisplayIndex = CostRanking.InitialDisplayIndex
            DeviationDetails.DisplayIndex = DeviationDetails.InitialDisplayIndex
            Causes.DisplayIndex = Causes.InitialDisplayIndex
            Consequences.DisplayIndex = Consequences.InitialDisplayIndex
            Safeguards.DisplayIndex = Safeguards.InitialDisplayIndex
            Actions.DisplayIndex = Actions.InitialDisplayIndex
            Dim iField As Integer
            ' Custom columns get the fixed 15+N rather than their stored InitialDisplayIndex;
            ' after SetInitialDisplayIndices the two agree.
            For iField = 1 To CustomColumnLimits.NumberOfCustomFields
                CustomColumns.Item(iField).DisplayIndex = 15 + iField
            Next iField
        End Sub

        Overrides Function Label() As String
            ' The grid settings supply no label of their own.
            Return Nothing
        End Function

        ''' <summary>
        ''' Writes the default position of each column into InitialDisplayIndex, whatever values the
        ''' columns were loaded or copied with. Parameters is 3 and GuideWords is 4, the same as the
        ''' constructor arguments, so a later reset puts them back in that order.
        ''' </summary>
        Friend Sub SetInitialDisplayIndices()
            RecordNumber.InitialDisplayIndex = 0
            Sessions.InitialDisplayIndex = 1
            Nodes.InitialDisplayIndex = 2
            Parameters.InitialDisplayIndex = 3
            GuideWords.InitialDisplayIndex = 4
            Deviations.InitialDisplayIndex = 5
            DeviationDetails.InitialDisplayIndex = 6
            Comments.InitialDisplayIndex = 7
            Likelihood.InitialDisplayIndex = 8
            Severity.InitialDisplayIndex = 9
            SafetyRanking.InitialDisplayIndex = 10
            CostRanking.InitialDisplayIndex = 11
            Causes.InitialDisplayIndex = 12
            Consequences.InitialDisplayIndex = 13
            Safeguards.InitialDisplayIndex = 14
            Actions.InitialDisplayIndex = 15
            Dim iField As Integer
            For iField = 1 To CustomColumnLimits.NumberOfCustomFields
                ' Custom column N defaults to 15+N, for example 17 for column 2, matching the
                ' constructor and ResetDisplayIndices.
                CustomColumns.Item(iField).InitialDisplayIndex = 15 + iField
            Next iField
        End Sub

        ''' <summary>
        ''' Makes this grid match Source, so Source must not be Nothing. Each column is copied into
        ''' the instance this grid already holds, so references to those columns stay valid and pick
        ''' up the new values.
        ''' </summary>
        Overloads Sub Copy(ByVal Source As SetupStudyGrid)
            ' Base-class state is copied before the grid-specific members.
            MyBase.Copy(Source)
            CellFormats.Copy(Source.CellFormats)
            RecordNumber.Copy(Source.RecordNumber)
            Sessions.Copy(Source.Sessions)
            Nodes.Copy(Source.Nodes)
            Parameters.Copy(Source.Parameters)
            GuideWords.Copy(Source.GuideWords)
            Deviations.Copy(Source.Deviations)
            Actions.Copy(Source.Actions)
            DeviationDetails.Copy(Source.DeviationDetails)
            Causes.Copy(Source.Causes)
            Comments.Copy(Source.Comments)
            Consequences.Copy(Source.Consequences)
            CostRanking.Copy(Source.CostRanking)
            Likelihood.Copy(Source.Likelihood)
            Safeguards.Copy(Source.Safeguards)
            SafetyRanking.Copy(Source.SafetyRanking)
            Severity.Copy(Source.Severity)
            ' Copies the twenty custom columns one by one, including each one's CustomField when
            ' both sides have one.
            CustomColumns.Copy(Source.CustomColumns)
            CauseNumberingMode = Source.CauseNumberingMode
            ConsequenceNumberingMode = Source.ConsequenceNumberingMode
            SafeguardNumberingMode = Source.SafeguardNumberingMode
            DeviationDetailNumberingMode = Source.DeviationDetailNumberingMode
            ReportLineSpacing = Source.ReportLineSpacing
            DisplayActionNumbersInReports = Source.DisplayActionNumbersInReports
            DisplayDeviationDetailNumbersInReports = Source.DisplayDeviationDetailNumbersInReports
            DisplayCauseNumbersInReports = Source.DisplayCauseNumbersInReports
            DisplayConsequenceNumbersInReports = Source.DisplayConsequenceNumbersInReports
            DisplaySafeguardNumbersInReports = Source.DisplaySafeguardNumbersInReports
        End Sub

        Public Sub PostCreate()
            'Called only when the database is created (not on connection)
            Dim pCellFormat As GridCellFormat
            ' Adds one default format for data cells and one for column headings. Columns whose
            ' Inherit flags stay True, as a new StudyColumn's do, rely on these.
            pCellFormat = New GridCellFormat(GridCellFormat.FormatType.DefaultCell)
            CellFormats.Add(pCellFormat)
            pCellFormat = New GridCellFormat(GridCellFormat.FormatType.DefaultColumnHeading)
            CellFormats.Add(pCellFormat)
        End Sub

        ''' <summary>
        ''' Called after a study is read or created. The default formats come from PostCreate and are
        ''' stored with the study.
        ''' </summary>
        Public Sub PostRead()
            ' Only the initial indices are refreshed; DisplayIndex keeps whatever the study held,
            ' so the user's order survives reading.
            SetInitialDisplayIndices()
        End Sub

        ''' <summary>
        ''' Builds the spacing choices for a list control: translated text paired with the enum
        ''' value, Single before Double.
        ''' </summary>
        Friend Shared Function BuildReportLineSpacingItems(ByVal Translation As Translation) As ListItems
            Dim listItems As New ListItems

            listItems.Add(New ListItem(Translation.Translate("Single Line Spacing"), ReportLineSpacingOptions.SingleLine))
            listItems.Add(New ListItem(Translation.Translate("Double Line Spacing"), ReportLineSpacingOptions.DoubleLine))
            Return listItems

        End Function

    End Class

    ''' <summary>
    ''' Twenty custom grid columns reached either by name or through the one-based Item indexer.
    ''' </summary>
    Public Class StudyCustomColumns

        Inherits SetupCustomFieldsBase

        ''' <summary>
        ''' Each is built hidden, at display index 1, with its own CustomField numbered 1 to 20.
        ''' SetupStudyGrid's constructor then moves column N to 15+N.
        ''' </summary>
        Public Property CustomField1 As New StudyColumn(False, 1, 1)
        Public Property CustomField2 As New StudyColumn(False, 1, 2)
        Public Property CustomField3 As New StudyColumn(False, 1, 3)
        Public Property CustomField4 As New StudyColumn(False, 1, 4)
        Public Property CustomField5 As New StudyColumn(False, 1, 5)
        Public Property CustomField6 As New StudyColumn(False, 1, 6)
        Public Property CustomField7 As New StudyColumn(False, 1, 7)
        Public Property CustomField8 As New StudyColumn(False, 1, 8)
        Public Property CustomField9 As New StudyColumn(False, 1, 9)
        Public Property CustomField10 As New StudyColumn(False, 1, 10)
        Public Property CustomField11 As New StudyColumn(False, 1, 11)
        Public Property CustomField12 As New StudyColumn(False, 1, 12)
        Public Property CustomField13 As New StudyColumn(False, 1, 13)
        Public Property CustomField14 As New StudyColumn(False, 1, 14)
        Public Property CustomField15 As New StudyColumn(False, 1, 15)
        Public Property CustomField16 As New StudyColumn(False, 1, 16)
        Public Property CustomField17 As New StudyColumn(False, 1, 17)
        Public Property CustomField18 As New StudyColumn(False, 1, 18)
        Public Property CustomField19 As New StudyColumn(False, 1, 19)
        Public Property CustomField20 As New StudyColumn(False, 1, 20)

        ''' <summary>
        ''' One-based index: Item(3) is CustomField3. For any index outside 1 to 20, Get returns
        ''' Nothing.
        ''' </summary>
        Default Public Property Item(ByVal Index As Integer) As StudyColumn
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
            Set(ByVal value As StudyColumn)
                ' Set replaces the column object itself, so later calls to GetCustomFields see the
                ' new column's CustomField. An index outside 1 to 20 is ignored without error.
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
        ''' GetCustomFields hands back the CustomField objects held by the columns, so setting Type
        ''' here changes every column's own field.
        ''' </summary>
        Sub New()
            For Each NC As CustomField In GetCustomFields()
                NC.Type = CustomFieldType.MultiLineText
            Next

        End Sub


        ''' <summary>
        ''' Builds a new list on each call in a fixed order, zero-based: position 0 is CustomField1
        ''' and position 19 is CustomField20. GetColumnHeading indexes this list, so the order must
        ''' stay in step with Item.
        ''' </summary>
        Public Overrides Function GetCustomFields() As List(Of CustomField)
            Dim CustomFields As New List(Of CustomField)
            CustomFields.Add(CustomField1.CustomField)
            CustomFields.Add(CustomField2.CustomField)
            CustomFields.Add(CustomField3.CustomField)
            CustomFields.Add(CustomField4.CustomField)
            CustomFields.Add(CustomField5.CustomField)
            CustomFields.Add(CustomField6.CustomField)
            CustomFields.Add(CustomField7.CustomField)
            CustomFields.Add(CustomField8.CustomField)
            CustomFields.Add(CustomField9.CustomField)
            CustomFields.Add(CustomField10.CustomField)
            CustomFields.Add(CustomField11.CustomField)
            CustomFields.Add(CustomField12.CustomField)
            CustomFields.Add(CustomField13.CustomField)
            CustomFields.Add(CustomField14.CustomField)
            CustomFields.Add(CustomField15.CustomField)
            CustomFields.Add(CustomField16.CustomField)
            CustomFields.Add(CustomField17.CustomField)
            CustomFields.Add(CustomField18.CustomField)
            CustomFields.Add(CustomField19.CustomField)
            CustomFields.Add(CustomField20.CustomField)
            Return CustomFields
        End Function

        ''' <summary>
        ''' Copies each of the twenty columns into the matching column here rather than replacing
        ''' the objects. Source must not be Nothing.
        ''' </summary>
        Public Overloads Sub Copy(ByVal Source As StudyCustomColumns)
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
            CustomField20.Copy(Source.CustomField20)
        End Sub

        ''' <summary>
        ''' FieldIndex is zero-based and indexes GetCustomFields, so values outside 0 to 19 make the
        ''' list indexer throw. ItemIndex 0 gives the generic heading, for example FieldIndex 0
        ''' gives the translated "Custom Column " followed by 1. Any other ItemIndex k asks that
        ''' field for list item k-1, so ItemIndex 2 reads item 1.
        ''' </summary>
        Friend Function GetColumnHeading(ByVal Translation As Translation, ByVal FieldIndex As Integer, ByVal ItemIndex As Integer) As Object
            Select Case ItemIndex
                Case 0
                    Return Translation.Translate("Custom Column ") & (FieldIndex + 1).ToString()
                Case Else
                    Return GetCustomFields()(FieldIndex).GetListItemValue(Translation, ItemIndex - 1)
            End Select
        End Function

    End Class

    ''' <summary>
    ''' Settings for one grid column. Standard columns have no CustomField; custom columns own one,
    ''' created by the three-argument constructor.
    ''' </summary>
    Public Class StudyColumn
        Public Enum ColumnType
            Standard
            Custom
        End Enum
        Public Type As ColumnType
        Public Width As Integer
        ''' <summary>
        ''' Guid.Empty by default, paired with the Inherit flags set to True in the constructor.
        ''' </summary>
        Public CellFormatID As Guid
        Public ColumnHeadingFormatID As Guid
        ''' <summary>
        ''' Current position in the grid; InitialDisplayIndex holds the position ResetDisplayIndices
        ''' returns to.
        ''' </summary>
        Public DisplayIndex As Integer
        Private _Visible As Boolean
        Public CustomField As CustomField
        Private _InheritDefaultCellFormat As Boolean
        Private _InheritDefaultColumnHeadingFormat As Boolean
        Private _AlternateHeading As String
        Private _InitialDisplayIndex As Integer

        Public Property Visible() As Boolean
            <DefaultValue(True)>
            Get
                Return _Visible
            End Get
            Set(ByVal value As Boolean)
                _Visible = value
            End Set
        End Property

        Public Property InheritDefaultCellFormat() As Boolean
            Get
                Return _InheritDefaultCellFormat
            End Get
            Set(ByVal value As Boolean)
                _InheritDefaultCellFormat = value
            End Set
        End Property

        Public Property InheritDefaultColumnHeadingFormat() As Boolean
            Get
                Return _InheritDefaultColumnHeadingFormat
            End Get
            Set(ByVal value As Boolean)
                _InheritDefaultColumnHeadingFormat = value
            End Set
        End Property

        Public Property AlternateHeading() As String
            Get
                Return _AlternateHeading
            End Get
            Set(ByVal value As String)
                _AlternateHeading = value
            End Set
        End Property

        ''' <summary>
        ''' Friend, so only this assembly sets it: through the constructors, Copy and
        ''' SetupStudyGrid.SetInitialDisplayIndices.
        ''' </summary>
        Friend Property InitialDisplayIndex() As Integer
            Get
                Return _InitialDisplayIndex
            End Get
            Set(ByVal value As Integer)
                _InitialDisplayIndex = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults: width 100, hidden, position 0, no format IDs of its own, both default formats
        ''' inherited and no alternate heading. Type keeps the enum's first value, Standard, and
        ''' CustomField stays Nothing.
        ''' </summary>
        Sub New()
            Width = 100
            Visible = False
            DisplayIndex = 0
            InitialDisplayIndex = 0
            CellFormatID = Guid.Empty
            ColumnHeadingFormatID = Guid.Empty
            InheritDefaultCellFormat = True
            InheritDefaultColumnHeadingFormat = True
            AlternateHeading = ""
        End Sub

        ''' <summary>
        ''' A standard column whose initial position equals its starting position, so a reset
        ''' returns it here.
        ''' </summary>
        Sub New(ByVal Visible As Boolean, ByVal DisplayIndex As Integer)
            Me.New()
            Type = ColumnType.Standard
            Me.Visible = Visible
            Me.DisplayIndex = DisplayIndex
            Me.InitialDisplayIndex = DisplayIndex
        End Sub

        ''' <summary>
        ''' A custom column; Index is the field's one-based number and is passed to the new
        ''' CustomField.
        ''' </summary>
        Sub New(ByVal Visible As Boolean, ByVal DisplayIndex As Integer, ByVal Index As Integer)
            Me.New()
            Type = ColumnType.Custom
            Me.Visible = Visible
            Me.DisplayIndex = DisplayIndex
            Me.InitialDisplayIndex = DisplayIndex
            CustomField = New CustomField(Index)
        End Sub

        ''' <summary>
        ''' Does not call the parameterless constructor; Copy fills every field instead. A blank
        ''' CustomField is created first when the source has one, because Copy only copies into an
        ''' existing CustomField; without it, a copied custom column would lose its field data.
        ''' </summary>
        Sub New(ByVal source As StudyColumn)
            If Not source.CustomField Is Nothing Then
                CustomField = New CustomField
            End If
            Copy(source)
        End Sub

        ''' <summary>
        ''' Copies every setting, including Type and both display indices. The CustomField reference
        ''' is never reassigned: its contents are copied only when both sides already have one,
        ''' otherwise this column keeps what it had.
        ''' </summary>
        Overloads Sub Copy(ByVal Source As StudyColumn)
            Type = Source.Type
            Width = Source.Width
            Visible = Source.Visible
            DisplayIndex = Source.DisplayIndex
            InitialDisplayIndex = Source.InitialDisplayIndex
            CellFormatID = Source.CellFormatID
            ColumnHeadingFormatID = Source.ColumnHeadingFormatID
            InheritDefaultCellFormat = Source.InheritDefaultCellFormat
            InheritDefaultColumnHeadingFormat = Source.InheritDefaultColumnHeadingFormat
            AlternateHeading = Source.AlternateHeading
            ' VB's And evaluates both sides, which is harmless here because each side is only a
            ' Nothing test.
            If Not CustomField Is Nothing And Not Source.CustomField Is Nothing Then
                CustomField.Copy(Source.CustomField)
            End If
        End Sub
    End Class
End Namespace
