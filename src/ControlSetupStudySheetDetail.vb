Imports Calbezo.Reporting
Imports Calbezo.Hazop.Data

''' <summary>
''' Edits the study sheet setup: which optional columns the study grid shows, their alternate
''' headings, and the report options. The column rows are bound through dotted property paths,
''' for example "Causes.Visible".
''' </summary>
Public Class ControlSetupStudySheetDetail
    Inherits ControlBase

    Private sheetDataBindings As DataBinding.DataBindings

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.sheetDataBindings = New DataBinding.DataBindings

        ' Record numbers take no alternate heading.
        AddColumnRow("Record Number", "RecordNumber", False)
        AddColumnRow("Comments", "Comments", True)
        AddColumnRow("Likelihood", "Likelihood", True)
        AddColumnRow("Severity", "Severity", True)
        AddColumnRow("Safety Ranking", "SafetyRanking", True)
        AddColumnRow("Cost Ranking", "CostRanking", True)
        AddColumnRow("Deviation Details", "DeviationDetails", True)
        AddColumnRow("Causes", "Causes", True)
        AddColumnRow("Consequences", "Consequences", True)
        AddColumnRow("Safeguards", "Safeguards", True)
        AddColumnRow("Actions", "Actions", True)

        Service.ComboBoxLoad(Me.ReportLineSpacingComboBox, SetupStudyGrid.BuildReportLineSpacingItems(New Translation), 0)
        Me.sheetDataBindings.Add(New DataBinding.DataBinding(New Control() {Me.ReportLineSpacingComboBox}, "ReportLineSpacing", DataBinding.DataBinding.ControlTypeOptions.ListItemValue, False, GetType(SetupStudyGrid.ReportLineSpacingOptions)))
        Me.sheetDataBindings.Add(New DataBinding.DataBinding(New Control() {Me.DisplayActionNumbersCheckBox}, "DisplayActionNumbersInReports", DataBinding.DataBinding.ControlTypeOptions.BooleanValue, False))
        Me.sheetDataBindings.Add(New DataBinding.DataBinding(New Control() {Me.DisplayDeviationDetailNumbersCheckBox}, "DisplayDeviationDetailNumbersInReports", DataBinding.DataBinding.ControlTypeOptions.BooleanValue, False))
        Me.sheetDataBindings.Add(New DataBinding.DataBinding(New Control() {Me.DisplayCauseNumbersCheckBox}, "DisplayCauseNumbersInReports", DataBinding.DataBinding.ControlTypeOptions.BooleanValue, False))
        Me.sheetDataBindings.Add(New DataBinding.DataBinding(New Control() {Me.DisplayConsequenceNumbersCheckBox}, "DisplayConsequenceNumbersInReports", DataBinding.DataBinding.ControlTypeOptions.BooleanValue, False))
        Me.sheetDataBindings.Add(New DataBinding.DataBinding(New Control() {Me.DisplaySafeguardNumbersCheckBox}, "DisplaySafeguardNumbersInReports", DataBinding.DataBinding.ControlTypeOptions.BooleanValue, False))

        Service.SetControlsLanguage(Controls, True)

    End Sub

    ''' <summary>
    ''' One grid row per optional study column: its caption, a Visible check box and, where the
    ''' column takes one, an alternate heading text box.
    ''' </summary>
    Private Sub AddColumnRow(ByVal caption As String, ByVal columnName As String, ByVal hasHeading As Boolean)

        Dim row As Integer = Me.ColumnsTableLayoutPanel.RowCount
        Me.ColumnsTableLayoutPanel.RowCount = row + 1
        Me.ColumnsTableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.AutoSize))

        Dim columnLabel As New Label With {.Text = caption & ":", .AutoSize = True, .Anchor = AnchorStyles.Right}
        Me.ColumnsTableLayoutPanel.Controls.Add(columnLabel, 0, row)

        Dim visibleCheckBox As New CheckBox With {.Name = columnName & "VisibleCheckBox", .Text = "", .AutoSize = True}
        Me.ColumnsTableLayoutPanel.Controls.Add(visibleCheckBox, 1, row)
        Me.sheetDataBindings.Add(New DataBinding.DataBinding(New Control() {visibleCheckBox}, columnName & ".Visible", DataBinding.DataBinding.ControlTypeOptions.BooleanValue, False))

        If hasHeading Then
            Dim headingTextBox As New TextBox With {.Name = columnName & "HeadingTextBox", .Width = 200}
            Me.ColumnsTableLayoutPanel.Controls.Add(headingTextBox, 2, row)
            Me.sheetDataBindings.Add(New DataBinding.DataBinding(New Control() {headingTextBox}, columnName & ".AlternateHeading"))
        End If

    End Sub

    Public Overloads Sub LoadData(ByVal HazopData As Calbezo.Hazop.Data.Hazop, ByVal Data As SetupStudyGrid)

        MyBase.CreateCustomControls(HazopData, Nothing, Me.sheetDataBindings, Nothing, Nothing)
        Me.sheetDataBindings.Clear(True)
        MyBase.Initialise(Data, Me.sheetDataBindings, Nothing)

        ' Runs after Initialise so the controls reflect the data just bound.
        Me.sheetDataBindings.Load(Me.ObjectData)

    End Sub

    Public Overrides ReadOnly Property UndoLabel() As String
        Get
            Return Translation.TranslateText("Edit setup study sheet")
        End Get
    End Property

End Class
