' Holds a study's configurable setup and serves it as rows and columns for reports. The setup
' consists of one custom-field definition set per record kind, plus deviation, study grid, action
' sheet and role settings. Copy deep-copies the setup member by member. Each Get...Columns method
' builds an ordered column list, and the matching Get...ColumnValue method returns one cell for a
' row index and a property number, where the property number is the column's position in that
' list. For custom fields, a flat row index is split into a table slot and a field slot using
' CustomFieldsPerRecord, and the GetMin/GetMax index methods give the row range a caller should
' walk.
Imports Calbezo.Hazop.Reports

Namespace Data

Public Class Setup
  ''' <summary>
  ''' These fifteen field sets hold the custom-field definitions, one set per record kind, and their
  ''' count matches intColumnCount below. Each is created with New, so a fresh Setup never holds a
  ''' null set and Copy can write straight into them.
  ''' </summary>
  Public SetupCustomSummary As New SetupCustomFields
  Public SetupCustomCompany As New SetupCustomFields
  Public SetupCustomPerson As New SetupCustomFields
  Public SetupCustomDrawing As New SetupCustomFields
  Public SetupCustomSession As New SetupCustomFields
  Public SetupCustomNode As New SetupCustomFields
  Public SetupCustomParameter As New SetupCustomFields
  Public SetupCustomGuideWord As New SetupCustomFields
  Public SetupCustomDeviation As New SetupCustomFields
  Public SetupCustomDeviationDetail As New SetupCustomFields
  Public SetupCustomCause As New SetupCustomFields
  Public SetupCustomConsequence As New SetupCustomFields
  Public SetupCustomSafeguard As New SetupCustomFields
  Public SetupCustomAction As New SetupCustomFields
  Public SetupCustomTask As New SetupCustomFields
  ''' <summary>
  ''' These four objects hold the non-custom-field settings, and Copy also copies them into the
  ''' existing instances.
  ''' </summary>
  Public SetupDeviations As New SetupDeviations
  Public SetupStudyGrid As New SetupStudyGrid
  Public SetupActions As New SetupActionSheet
  Public SetupRoles As New SetupRoles

  ''' <summary>
  ''' Calls Copy on each of this object's existing members instead of reassigning the fields, so any
  ''' reference already held to a member object stays valid and sees the copied values. All nineteen
  ''' members are covered, and a Nothing Source fails on the first line.
  ''' </summary>
  Public Sub Copy(Source As Setup)
    Me.SetupDeviations.Copy(Source.SetupDeviations)
    Me.SetupStudyGrid.Copy(Source.SetupStudyGrid)
    Me.SetupCustomAction.Copy(Source.SetupCustomAction)
    Me.SetupCustomDeviationDetail.Copy(Source.SetupCustomDeviationDetail)
    Me.SetupCustomCause.Copy(Source.SetupCustomCause)
    Me.SetupCustomCompany.Copy(Source.SetupCustomCompany)
    Me.SetupCustomConsequence.Copy(Source.SetupCustomConsequence)
    Me.SetupCustomDeviation.Copy(Source.SetupCustomDeviation)
    Me.SetupCustomGuideWord.Copy(Source.SetupCustomGuideWord)
    Me.SetupCustomDrawing.Copy(Source.SetupCustomDrawing)
    Me.SetupCustomNode.Copy(Source.SetupCustomNode)
    Me.SetupCustomParameter.Copy(Source.SetupCustomParameter)
    Me.SetupCustomPerson.Copy(Source.SetupCustomPerson)
    Me.SetupCustomSafeguard.Copy(Source.SetupCustomSafeguard)
    Me.SetupCustomSession.Copy(Source.SetupCustomSession)
    Me.SetupCustomSummary.Copy(Source.SetupCustomSummary)
    Me.SetupCustomTask.Copy(Source.SetupCustomTask)
    Me.SetupActions.Copy(Source.SetupActions)
    Me.SetupRoles.Copy(Source.SetupRoles)
  End Sub

  ''' <summary>
  ''' One list is reused across calls, so each call clears and refills the same instance, and a
  ''' caller that kept an earlier result sees it change.
  ''' </summary>
  Private m_listSummary As New List(Of Reports.Column)

  ''' <summary>
  ''' Builds the custom-field definition report layout. The first argument of each column is its
  ''' fixed key and the second is the heading translated at call time. Only Index is passed True.
  ''' Positions matter: Index is property 0 and Table Name is property 1, and from Field Name on,
  ''' position p is answered by GetFieldLabel with property p - 2 in GetCustomColumnValue.
  ''' </summary>
  Friend Function GetFieldDefinitionColumns(Translation As Translation) As List(Of Reports.Column)
    m_listSummary.Clear()

    m_listSummary.Add(New Reports.Column("Index", Translation.Translate("Index"), ReportColumnType.Int, True))
    m_listSummary.Add(New Reports.Column("Table Name", Translation.Translate("Table Name"), ReportColumnType.Text, False))
    m_listSummary.Add(New Reports.Column("Field Name", Translation.Translate("Field Name"), ReportColumnType.Text, False))
    m_listSummary.Add(New Reports.Column("Visible", Translation.Translate("Visible"), ReportColumnType.Bool, False))
    m_listSummary.Add(New Reports.Column("Label", Translation.Translate("Label"), ReportColumnType.Text, False))
    m_listSummary.Add(New Reports.Column("Type", Translation.Translate("Type"), ReportColumnType.Text, False))
    m_listSummary.Add(New Reports.Column("Text Height", Translation.Translate("Text Height"), ReportColumnType.Int, False))
    m_listSummary.Add(New Reports.Column("Default Value", Translation.Translate("Default Value"), ReportColumnType.Text, False))
    m_listSummary.Add(New Reports.Column("Minimum Integer Value", Translation.Translate("Minimum Integer Value"), ReportColumnType.Int, False))
    m_listSummary.Add(New Reports.Column("Maximum Integer Value", Translation.Translate("Maximum Integer Value"), ReportColumnType.Int, False))
    m_listSummary.Add(New Reports.Column("Minimum Floating Point Value", Translation.Translate("Minimum Floating Point Value"), ReportColumnType.Float, False))
    m_listSummary.Add(New Reports.Column("Maximum Floating Point Value", Translation.Translate("Maximum Floating Point Value"), ReportColumnType.Float, False))
    m_listSummary.Add(New Reports.Column("Dropdown Values", Translation.Translate("Dropdown Values"), ReportColumnType.Text, False))

    Return m_listSummary
  End Function

  ''' <summary>
  ''' Reused list with the same sharing behaviour as m_listSummary.
  ''' </summary>
  Private m_listCustomFields As New List(Of Reports.Column)

  ''' <summary>
  ''' Same layout as GetFieldDefinitionColumns without the Table Name column, so every column after
  ''' Index moves down by one. The Index key keeps its name but is headed with the translated "ID".
  ''' From Field Name on, this matches the offset of one that GetStudyGridCustomColumnValue
  ''' subtracts before calling GetColumnHeading.
  ''' </summary>
  Friend Function GetFieldDefinitionIdColumns(Translation As Translation) As List(Of Reports.Column)
    m_listCustomFields.Clear()

    m_listCustomFields.Add(New Reports.Column("Index", Translation.Translate("ID"), ReportColumnType.Int, True))
    m_listCustomFields.Add(New Reports.Column("Field Name", Translation.Translate("Field Name"), ReportColumnType.Text, False))
    m_listCustomFields.Add(New Reports.Column("Visible", Translation.Translate("Visible"), ReportColumnType.Bool, False))
    m_listCustomFields.Add(New Reports.Column("Label", Translation.Translate("Label"), ReportColumnType.Text, False))
    m_listCustomFields.Add(New Reports.Column("Type", Translation.Translate("Type"), ReportColumnType.Text, False))
    m_listCustomFields.Add(New Reports.Column("Text Height", Translation.Translate("Text Height"), ReportColumnType.Int, False))
    m_listCustomFields.Add(New Reports.Column("Default Value", Translation.Translate("Default Value"), ReportColumnType.Text, False))
    m_listCustomFields.Add(New Reports.Column("Minimum Integer Value", Translation.Translate("Minimum Integer Value"), ReportColumnType.Int, False))
    m_listCustomFields.Add(New Reports.Column("Maximum Integer Value", Translation.Translate("Maximum Integer Value"), ReportColumnType.Int, False))
    m_listCustomFields.Add(New Reports.Column("Minimum Floating Point Value", Translation.Translate("Minimum Floating Point Value"), ReportColumnType.Float, False))
    m_listCustomFields.Add(New Reports.Column("Maximum Floating Point Value", Translation.Translate("Maximum Floating Point Value"), ReportColumnType.Float, False))
    m_listCustomFields.Add(New Reports.Column("Dropdown Values", Translation.Translate("Dropdown Values"), ReportColumnType.Text, False))

    Return m_listCustomFields
  End Function

  ''' <summary>
  ''' Reused list, refilled on every GetStudyGridColumns call.
  ''' </summary>
  Private m_listDeviationsAndGrid As New List(Of Reports.Column)

  ''' <summary>
  ''' Builds the single-row study grid settings report. The order of Add calls must match the Case
  ''' numbers in GetStudyGridColumnValue, for example "Report Line Spacing" is the 24th column,
  ''' position 23, and Case 23 answers it. Inserting a column here without shifting those cases puts
  ''' values under the wrong headings.
  ''' </summary>
  Friend Function GetStudyGridColumns(Translation As Translation) As List(Of Reports.Column)
    m_listDeviationsAndGrid.Clear()

    m_listDeviationsAndGrid.Add(New Reports.Column("Index", Translation.Translate("Index"), ReportColumnType.Int, True))
    m_listDeviationsAndGrid.Add(New Reports.Column("Display Deviations As", Translation.Translate("Display Deviations As"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Show Record Number", Translation.Translate("Show Record Number"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Show Comments", Translation.Translate("Show Comments"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Show Likelihood", Translation.Translate("Show Likelihood"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Show Severity", Translation.Translate("Show Severity"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Show Safety Ranking", Translation.Translate("Show Safety Ranking"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Show Cost Ranking", Translation.Translate("Show Cost Ranking"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Show Deviation Details", Translation.Translate("Show Deviation Details"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Show Causes", Translation.Translate("Show Causes"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Show Consequences", Translation.Translate("Show Consequences"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Show Safeguards", Translation.Translate("Show Safeguards"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Show Actions", Translation.Translate("Show Actions"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Alternate Heading Comments", Translation.Translate("Alternate Heading Comments"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Alternate Heading Likelihood", Translation.Translate("Alternate Heading Likelihood"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Alternate Heading Severity", Translation.Translate("Alternate Heading Severity"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Alternate Heading Safety Ranking", Translation.Translate("Alternate Heading Safety Ranking"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Alternate Heading Cost Ranking", Translation.Translate("Alternate Heading Cost Ranking"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Alternate Heading Deviation Details", Translation.Translate("Alternate Heading Deviation Details"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Alternate Heading Causes", Translation.Translate("Alternate Heading Causes"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Alternate Heading Consequences", Translation.Translate("Alternate Heading Consequences"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Alternate Heading Safeguards", Translation.Translate("Alternate Heading Safeguards"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Alternate Heading Actions", Translation.Translate("Alternate Heading Actions"), ReportColumnType.Text, False))
    ' The key says line spacing, but the heading is translated from a different phrase. The value
    ' shown is the spacing item's display name (Case 23), not the raw stored setting.
    m_listDeviationsAndGrid.Add(New Reports.Column("Report Line Spacing", Translation.Translate("Disable Extra Line Feed in Reports"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Display Action Numbers in Reports", Translation.Translate("Display Action Numbers in Reports"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Display Deviation Detail Numbers in Reports", Translation.Translate("Display Deviation Detail  Numbers in Reports"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Display Cause Numbers in Reports", Translation.Translate("Display Cause  Numbers in Reports"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Display Consequence Numbers in Reports", Translation.Translate("Display Consequence  Numbers in Reports"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Display Safeguard Numbers in Reports", Translation.Translate("Display Safeguard Numbers in Reports"), ReportColumnType.Bool, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Deviation Detail Numbering Mode", Translation.Translate("Deviation Detail Numbering Mode"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Cause Numbering Mode", Translation.Translate("Cause Numbering Mode"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Consequence Numbering Mode", Translation.Translate("Consequence Numbering Mode"), ReportColumnType.Text, False))
    m_listDeviationsAndGrid.Add(New Reports.Column("Safeguard Numbering Mode", Translation.Translate("Safeguard Numbering Mode"), ReportColumnType.Text, False))

    Return m_listDeviationsAndGrid
  End Function

  ''' <summary>
  ''' Reused list, refilled on every GetActionSheetColumns call.
  ''' </summary>
  Private m_listActionSheet As New List(Of Reports.Column)

  ''' <summary>
  ''' Two columns whose positions 0 and 1 match the cases in GetActionSheetColumnValue.
  ''' </summary>
  Friend Function GetActionSheetColumns(Translation As Translation) As List(Of Reports.Column)
    m_listActionSheet.Clear()

    m_listActionSheet.Add(New Reports.Column("Index", Translation.Translate("Index"), ReportColumnType.Int, True))
    m_listActionSheet.Add(New Reports.Column("Show Record Number", Translation.Translate("Show Record Number"), ReportColumnType.Bool, False))

    Return m_listActionSheet
  End Function

  ''' <summary>
  ''' These are 1-based table numbers for the custom-field record kinds, in alphabetical order.
  ''' GetCustomColumnValue compares each one minus 1, because integer division of the row index
  ''' yields a 0-based table slot.
  ''' </summary>
  Const intActions = 1
  Const intCauses = 2
  Const intCompanies = 3
  Const intConsequences = 4
  Const intDeviations = 5
  Const intDeviationDetails = 6
  Const intDrawings = 7
  Const intGuideWords = 8
  Const intNodes = 9
  Const intParameters = 10
  Const intPersons = 11
  Const intSafeguards = 12
  Const intSessions = 13
  Const intSummaries = 14
  Const intTasks = 15
  ''' <summary>
  ''' The number of custom-field tables above. GetMaxCustomColumnIndex multiplies by it, so adding a
  ''' table means updating both this value and the Select Case.
  ''' </summary>
  Const intColumnCount = 15

  ''' <summary>
  ''' Returns one cell of the custom-field definition report. The row index is treated as table slot
  ''' times CustomFieldsPerRecord plus field slot. For example, if CustomFieldsPerRecord were 10,
  ''' index 23 gives table slot 2 (intCompanies - 1) and field slot 3, so property 1 returns the
  ''' translated "Companies". Values are read from the passed Hazop's Setup, not from this instance.
  ''' </summary>
  Friend Function GetCustomColumnValue(Translation As Translation, intIndex As Integer, intProperty As Integer, Hazop As Hazop, Type As SetupCustomFieldsBase, blnRunning As Boolean) As Object

    ' Integer division and Mod split the flat index. Any index at or above intColumnCount *
    ' CustomFieldsPerRecord lands on a table slot with no Case and returns an empty string.
    Dim intTable As Integer = intIndex \ CustomColumnLimits.CustomFieldsPerRecord
    Dim intField As Integer = intIndex Mod CustomColumnLimits.CustomFieldsPerRecord

    Select Case intTable
      Case intActions - 1
        Select Case intProperty
          ' Property 0 returns the flat row index, not the field slot within its table.
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Actions")
          ' Properties from 2 upward are shifted down by 2 so that the field set's own numbering
          ' starts at 0 with the Field Name column.
          Case Else : Return Hazop.Setup.SetupCustomAction.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intCauses - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Causes")
          ' Each table's branch follows the same pattern and differs only in the translated table
          ' name and the field set it reads.
          Case Else : Return Hazop.Setup.SetupCustomCause.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intCompanies - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Companies")
          Case Else : Return Hazop.Setup.SetupCustomCompany.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intConsequences - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Consequences")
          Case Else : Return Hazop.Setup.SetupCustomConsequence.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intDeviations - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Deviations")
          Case Else : Return Hazop.Setup.SetupCustomDeviation.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intDeviationDetails - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Deviation Details")
          Case Else : Return Hazop.Setup.SetupCustomDeviationDetail.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intDrawings - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Drawings")
          Case Else : Return Hazop.Setup.SetupCustomDrawing.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intGuideWords - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Guide Words")
          Case Else : Return Hazop.Setup.SetupCustomGuideWord.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intNodes - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Nodes")
          Case Else : Return Hazop.Setup.SetupCustomNode.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intParameters - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Parameters")
          Case Else : Return Hazop.Setup.SetupCustomParameter.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intPersons - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Persons")
          Case Else : Return Hazop.Setup.SetupCustomPerson.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intSafeguards - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Safeguards")
          Case Else : Return Hazop.Setup.SetupCustomSafeguard.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intSessions - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Sessions")
          Case Else : Return Hazop.Setup.SetupCustomSession.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intSummaries - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Summary")
          Case Else : Return Hazop.Setup.SetupCustomSummary.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      Case intTasks - 1
        Select Case intProperty
          Case 0 : Return intIndex
          Case 1 : Return Translation.Translate("Tasks")
          Case Else : Return Hazop.Setup.SetupCustomTask.GetFieldLabel(Translation, intField, intProperty - 2)
        End Select
      ' Rows outside the known tables return an empty string rather than Nothing.
      Case Else : Return ""
    End Select
  End Function

  ''' <summary>
  ''' Returns one cell for a study grid custom column row. The row index is passed through
  ''' unchanged, and every property after 0 is shifted down by one to the heading object's own
  ''' numbering. It reads the passed Hazop's setup.
  ''' </summary>
  Friend Function GetStudyGridCustomColumnValue(Translation As Translation, intIndex As Integer, intProperty As Integer, Hazop As Hazop, Type As SetupCustomFieldsBase, blnRunning As Boolean) As Object

    Select Case intProperty
      Case 0 : Return intIndex
      Case Else : Return Hazop.Setup.SetupStudyGrid.CustomColumns.GetColumnHeading(Translation, intIndex, intProperty - 1)
    End Select
  End Function

  ''' <summary>
  ''' Returns one cell of the single study grid settings row. Case numbers are column positions in
  ''' GetStudyGridColumns, and the row index argument is not consulted. Booleans and alternate
  ''' headings come back as stored values, while choice settings come back as translated display
  ''' text.
  ''' </summary>
  Friend Function GetStudyGridColumnValue(Translation As Translation, intIndex As Integer, intProperty As Integer, Hazop As Hazop, Type As SetupCustomFieldsBase, blnRunning As Boolean) As Object

    Select Case intProperty
      ' The report has one row, so the Index cell is always 0.
      Case 0 : Return 0
      ' The stored flag is shown as one of two translated phrases instead of True or False.
      Case 1 : If Hazop.Setup.SetupDeviations.UseParameterGuideWords Then Return Translation.Translate("Parameters and guide words") Else Return Translation.Translate("Deviations")
      Case 2 : Return Hazop.Setup.SetupStudyGrid.RecordNumber.Visible
      Case 3 : Return Hazop.Setup.SetupStudyGrid.Comments.Visible
      Case 4 : Return Hazop.Setup.SetupStudyGrid.Likelihood.Visible
      Case 5 : Return Hazop.Setup.SetupStudyGrid.Severity.Visible
      Case 6 : Return Hazop.Setup.SetupStudyGrid.SafetyRanking.Visible
      Case 7 : Return Hazop.Setup.SetupStudyGrid.CostRanking.Visible
      Case 8 : Return Hazop.Setup.SetupStudyGrid.DeviationDetails.Visible
      Case 9 : Return Hazop.Setup.SetupStudyGrid.Causes.Visible
      Case 10 : Return Hazop.Setup.SetupStudyGrid.Consequences.Visible
      Case 11 : Return Hazop.Setup.SetupStudyGrid.Safeguards.Visible
      Case 12 : Return Hazop.Setup.SetupStudyGrid.Actions.Visible
      Case 13 : Return Hazop.Setup.SetupStudyGrid.Comments.AlternateHeading
      Case 14 : Return Hazop.Setup.SetupStudyGrid.Likelihood.AlternateHeading
      Case 15 : Return Hazop.Setup.SetupStudyGrid.Severity.AlternateHeading
      Case 16 : Return Hazop.Setup.SetupStudyGrid.SafetyRanking.AlternateHeading
      Case 17 : Return Hazop.Setup.SetupStudyGrid.CostRanking.AlternateHeading
      Case 18 : Return Hazop.Setup.SetupStudyGrid.DeviationDetails.AlternateHeading
      Case 19 : Return Hazop.Setup.SetupStudyGrid.Causes.AlternateHeading
      Case 20 : Return Hazop.Setup.SetupStudyGrid.Consequences.AlternateHeading
      Case 21 : Return Hazop.Setup.SetupStudyGrid.Safeguards.AlternateHeading
      Case 22 : Return Hazop.Setup.SetupStudyGrid.Actions.AlternateHeading
      ' The spacing item list is rebuilt with the current translation on each call, so the stored
      ' value is looked up and returned by its localized name.
      Case 23 : Return SetupStudyGrid.BuildReportLineSpacingItems(Translation).FindByValue(Hazop.Setup.SetupStudyGrid.ReportLineSpacing).Name
      Case 24 : Return Hazop.Setup.SetupStudyGrid.DisplayActionNumbersInReports
      Case 25 : Return Hazop.Setup.SetupStudyGrid.DisplayDeviationDetailNumbersInReports
      Case 26 : Return Hazop.Setup.SetupStudyGrid.DisplayCauseNumbersInReports
      Case 27 : Return Hazop.Setup.SetupStudyGrid.DisplayConsequenceNumbersInReports
      Case 28 : Return Hazop.Setup.SetupStudyGrid.DisplaySafeguardNumbersInReports
      ' Only the Deviation option reads "By deviation", and every other mode value is reported as
      ' "By study record". The same rule applies to the next three numbering modes.
      Case 29 : If Hazop.Setup.SetupStudyGrid.DeviationDetailNumberingMode = SetupStudyGrid.NumberingModeOptions.Deviation Then Return Translation.Translate("By deviation") Else Return Translation.Translate("By study record")
      Case 30 : If Hazop.Setup.SetupStudyGrid.CauseNumberingMode = SetupStudyGrid.NumberingModeOptions.Deviation Then Return Translation.Translate("By deviation") Else Return Translation.Translate("By study record")
      Case 31 : If Hazop.Setup.SetupStudyGrid.ConsequenceNumberingMode = SetupStudyGrid.NumberingModeOptions.Deviation Then Return Translation.Translate("By deviation") Else Return Translation.Translate("By study record")
      Case 32 : If Hazop.Setup.SetupStudyGrid.SafeguardNumberingMode = SetupStudyGrid.NumberingModeOptions.Deviation Then Return Translation.Translate("By deviation") Else Return Translation.Translate("By study record")
      ' Properties past the last column return Nothing.
      Case Else : Return Nothing
    End Select
  End Function

  ''' <summary>
  ''' Returns one cell of the single action sheet row, reading the passed Hazop's SetupActions.
  ''' Property 0 is always 0, property 1 is the record number flag, and anything else is Nothing.
  ''' </summary>
  Friend Function GetActionSheetColumnValue(Translation As Translation, intIndex As Integer, intProperty As Integer, Hazop As Hazop, Type As SetupCustomFieldsBase, blnRunning As Boolean) As Object

    Select Case intProperty
      Case 0 : Return 0
      Case 1 : Return Hazop.Setup.SetupActions.ShowRecordNumber
      Case Else : Return Nothing
    End Select
  End Function

  ''' <summary>
  ''' Gives the last valid flat row index over all custom-field tables. For example, if
  ''' CustomFieldsPerRecord were 10, this is 10 * 15 - 1 = 149, which splits in GetCustomColumnValue
  ''' to table slot 14 (Tasks) and field slot 9.
  ''' </summary>
  Friend Function GetMaxCustomColumnIndex() As Integer
    Return CustomColumnLimits.CustomFieldsPerRecord * intColumnCount - 1
  End Function

  ''' <summary>
  ''' Covers only one table's worth of field slots, so the range 0 to CustomFieldsPerRecord - 1 maps
  ''' to table slot 0, the Actions table in GetCustomColumnValue.
  ''' </summary>
  Friend Function GetMaxActionColumnIndex() As Integer
    Return CustomColumnLimits.CustomFieldsPerRecord * 1 - 1
  End Function

  ''' <summary>
  ''' Custom-field rows start at flat index 0, which is field 0 of the Actions table.
  ''' </summary>
  Friend Function GetMinCustomColumnIndex() As Integer
    Return 0
  End Function

  ''' <summary>
  ''' Action column rows also start at 0.
  ''' </summary>
  Friend Function GetMinActionColumnIndex() As Integer
    Return 0
  End Function

End Class

''' <summary>
''' Holds the action sheet options. At present the only option is whether the record number is
''' shown.
''' </summary>
Public Class SetupActionSheet
  Inherits ObjectBase

  ''' <summary>
  ''' Defaults to showing the record number, so a new setup shows it until a Copy or user change
  ''' turns it off.
  ''' </summary>
  Public Property ShowRecordNumber As Boolean = True


  ''' <summary>
  ''' Copies the base state first and then this class's own field. Overloads keeps the base Copy
  ''' available alongside this typed version.
  ''' </summary>
  Public Overloads Sub Copy(Source As SetupActionSheet)
    MyBase.Copy(Source)
    Me.ShowRecordNumber = Source.ShowRecordNumber
  End Sub

  ''' <summary>
  ''' Returns Nothing, so this object supplies no display label.
  ''' </summary>
  Public Overrides Function Label() As String
    Return Nothing
  End Function

End Class

End Namespace
