Imports System.Windows.Forms
''' <summary>
''' This class implements a form to modify the grid cell format
''' </summary>
''' <remarks></remarks>
Public Class FormGridCellFormat
    ''' <summary>
    ''' This enum defines the mode of formatting
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum FormatMode
        ''' <summary>
        ''' Cell
        ''' </summary>
        ''' <remarks></remarks>
        Cell
        ''' <summary>
        ''' Column heading
        ''' </summary>
        ''' <remarks></remarks>
        ColumnHeading
    End Enum
    ''' <summary>
    ''' This object defines the grid cell format manipulated by this form
    ''' </summary>
    ''' <remarks></remarks>
    Dim cellFormat As Data.GridCellFormat
    ''' <summary>
    ''' This value stores the mode of formatting (cell or column heading)
    ''' </summary>
    ''' <remarks></remarks>
    Dim currentMode As FormatMode
    ''' <summary>
    ''' This object stores the hazop data 
    ''' </summary>
    ''' <remarks></remarks>
    Dim studyData As Data.Hazop
    ''' <summary>
    ''' This constructor initializes the form
    ''' </summary>
    ''' <param name="Mode"></param>
    ''' <param name="HazopData"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Mode As FormatMode, ByVal HazopData As Data.Hazop)

        ' This call is required by the designer.
        InitializeComponent()
        Reporting.Service.SetFormLanguage(Me, False)

        ' Add any initialization after the InitializeComponent() call.
        AddHandler btnCancel.Click, AddressOf button_Click
        AddHandler btnOK.Click, AddressOf button_Click
        currentMode = Mode
        studyData = HazopData
        ' create a default grid cell format
        cellFormat = New Data.GridCellFormat
        If Mode = FormatMode.Cell Then
            ' Edit a copy rather than the study's default format itself, so that cancelling leaves
            ' the study unchanged.
            cellFormat.Copy(HazopData.Setup.SetupStudyGrid.CellFormats.GetDefaultCellFormat)
        ElseIf Mode = FormatMode.ColumnHeading Then
            cellFormat.Copy(HazopData.Setup.SetupStudyGrid.CellFormats.GetDefaultColumnHeadingFormat)
        End If
        ' load the data
        ctlCellFormat.LoadData(HazopData, cellFormat)
    End Sub
    ''' <summary>
    '''  This sub-routine manages the click on the button ok or cancel
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub button_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Both buttons share this handler, so the sender tells which one was clicked.
            If sender Is btnOK Then
                ' When SaveData returns False nothing is copied and the dialog stays open.
                If ctlCellFormat.SaveData = True Then
                    If Me.currentMode = FormatMode.Cell Then
                        ' Only here, after SaveData has accepted the control's values, is the
                        ' edited copy written back into the study's default.
                        studyData.Setup.SetupStudyGrid.CellFormats.GetDefaultCellFormat.Copy(cellFormat)
                    Else
                        ' Any mode other than Cell writes to the column heading format.
                        studyData.Setup.SetupStudyGrid.CellFormats.GetDefaultColumnHeadingFormat.Copy(cellFormat)
                    End If
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            ElseIf sender Is btnCancel Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            ' An exception raised before DialogResult is set leaves the dialog open.
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
End Class
