' Shared helpers for the application's forms and controls. They cover message and confirmation
' boxes, which are owned by the main form when one exists, and text-to-number and date checks that
' return a translated reason through a ByRef argument. Path builders resolve each data folder from
' the user's DirectoryMode setting and the current culture. ShowHostedControl keeps one docked
' control in a container: it reuses that control while its type still matches, and otherwise
' disables, disposes and replaces it. The cell measuring and drawing helpers share one set of
' margins and text flags, so measured sizes agree with drawn text.
Imports System.ComponentModel
Imports System.Globalization
Imports Calbezo.Hazop.Data
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Reporting = Calbezo.Reporting

Friend Class AppUtilities

    ''' <summary>
    ''' Splitter distance that ApplySplitterState falls back to when the saved state holds neither a
    ''' distance nor a normal distance of 0 or more.
    ''' </summary>
    Private Const Int_MaxFieldSizeReports As Integer = 150

#Region "Constants"

    ''' <summary>
    ''' Title of every message and confirmation box raised from this class.
    ''' </summary>
    Friend Shared ReadOnly ProductCaption As String = "Hazop+ 7.0"

    ''' <summary>
    ''' ProductVersion and ProductName are joined into folder paths by GetDocumentsRoot,
    ''' GetMyDocumentsPath and the two data roots, so changing either one moves every folder derived
    ''' from them.
    ''' </summary>
    Friend Shared ReadOnly ProductVersion As Object = "7.0"

    Friend Shared ReadOnly ReleaseVersion As Object = "7.0"

    Friend Shared ReadOnly ProductName As Object = "Hazop+"

    Friend Shared DefaultCount As Integer = 20

    Friend Shared DefaultIndex As Object = 8

    ''' <summary>
    ''' Mono's text box cell puts its own text box in as the grid's editing control when its
    ''' InitializeEditingControl runs, so the cells with editors of their own skip that call there.
    ''' </summary>
    Friend Shared ReadOnly IsMonoRuntime As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    Private Shared Translations As New Dictionary(Of String, Translation)

#End Region

#Region "Error and Message Control"

    ''' <summary>
    ''' Builds the text from the exception's message plus the messages of at most two nested inner
    ''' exceptions, one per line, followed by a blank line and the stack trace. Any deeper inner
    ''' exception is not shown. The box is owned by the main form.
    ''' </summary>
    Friend Shared Sub ShowExceptionDialog(ByVal ex As Exception)
        Dim String_Message As String = ex.Message
        If ex.InnerException IsNot Nothing Then
            String_Message = String_Message + vbNewLine + ex.InnerException.Message
            If ex.InnerException.InnerException IsNot Nothing Then
                String_Message = String_Message + vbNewLine + ex.InnerException.InnerException.Message
            End If
        End If
        MessageBox.Show(My.Forms.FormMain, String_Message + vbNewLine + vbNewLine + "Called from: " + vbNewLine + ex.StackTrace, ProductCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub 'ShowExceptionDialog

    ''' <summary>
    ''' Builds the same text as ShowExceptionDialog, but the box has no owner window, so it does not
    ''' depend on the main form.
    ''' </summary>
    Friend Shared Sub ShowExceptionMessage(ByVal ex As Exception)
        Dim String_Message As String = ex.Message
        If ex.InnerException IsNot Nothing Then
            String_Message = String_Message + vbNewLine + ex.InnerException.Message
            If ex.InnerException.InnerException IsNot Nothing Then
                String_Message = String_Message + vbNewLine + ex.InnerException.InnerException.Message
            End If
        End If
        MessageBox.Show(String_Message + vbNewLine + vbNewLine + "Called from: " + vbNewLine + ex.StackTrace, ProductCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub 'ShowExceptionMessage

    ''' <summary>
    ''' Joins the messages with a blank line between each pair and none after the last one, and
    ''' shows them in a single box owned by win32Window. An empty list shows an empty box.
    ''' </summary>
    Friend Shared Sub ShowExceptionList(ByVal win32Window As IWin32Window, ByVal exceptionList As List(Of Exception))
        Dim String_Message As String = String.Empty
        For Each ex As Exception In exceptionList
            String_Message += ex.Message
            ' The check compares each item with Last by reference, so the separator is left out
            ' only after the final item.
            If ex IsNot exceptionList.Last Then
                String_Message += vbNewLine + vbNewLine
            End If
        Next
        ShowOwnedMessage(win32Window, String_Message)
    End Sub

    ''' <summary>
    ''' Captures a stack trace here and shows the message followed by the method signatures of up to
    ''' nine calling frames, most recent first.
    ''' </summary>
    Friend Shared Sub ShowStackTraceMessage(ByVal string_Message As String)
        Dim frame As New System.Diagnostics.StackTrace
        Dim string_Frame As String = ""
        Dim frameCount As Integer = frame.FrameCount
        ' The count is capped at 10 and the loop starts at 1, so frame 0, which is this method
        ' itself, is skipped and frames 1 to 9 are listed. A stack of four frames lists frames 1
        ' to 3.
        If frameCount > 10 Then
            frameCount = 10
        End If
        For Int_Frame As Integer = 1 To frameCount - 1 Step 1
            string_Frame += frame.GetFrame(Int_Frame).GetMethod.ToString + vbNewLine
        Next
        ' Owned by the main form, like ShowExceptionDialog.
        MessageBox.Show(My.Forms.FormMain, string_Message + vbNewLine + vbNewLine + "Called from: " + vbNewLine + string_Frame, ProductCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub 'ShowStackTraceMessage

    ''' <summary>
    ''' value.ToString formats with the current culture, so 1.5 can appear as 1,5.
    ''' </summary>
    Friend Shared Sub ShowValueMessage(ByVal caption As String, ByVal value As Double)
        MessageBox.Show(caption + ", value: " + value.ToString, ProductCaption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub 'ShowValueMessage

    ''' <summary>
    ''' When the main form exists, the box is owned by it. Otherwise DefaultDesktopOnly shows an
    ''' unowned box on the active desktop.
    ''' </summary>
    Friend Shared Sub ShowMessage(ByVal string_Message As String)
        If My.Forms.FormMain Is Nothing = False Then
            MessageBox.Show(My.Forms.FormMain, string_Message, ProductCaption,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        Else
            MessageBox.Show(string_Message, ProductCaption,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End If
    End Sub

    ''' <summary>
    ''' Each string becomes one line followed by a line break, so the text always ends with a break.
    ''' The owner is chosen by the same rule as in ShowMessage.
    ''' </summary>
    Friend Shared Sub ShowMessageList(ByVal strings As List(Of String))
        Dim string_Message As String = ""
        For Each line As String In strings
            string_Message += line + vbNewLine
        Next
        If My.Forms.FormMain Is Nothing = False Then
            MessageBox.Show(My.Forms.FormMain, string_Message, ProductCaption,
               MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        Else
            MessageBox.Show(string_Message, ProductCaption,
               MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End If
    End Sub 'ShowMessageList

    Friend Shared Sub ShowOwnedMessage(ByVal win32Window As IWin32Window, ByVal string_Message As String)
        MessageBox.Show(win32Window, string_Message, ProductCaption,
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub 'ShowOwnedMessage

    ''' <summary>
    ''' MessageBox.Show returns a DialogResult, which converts to MsgBoxResult because both
    ''' enumerations give Cancel 2, Yes 6 and No 7. That is why the result can be compared with
    ''' MsgBoxResult.Yes.
    ''' </summary>
    Friend Shared Function ConfirmYesNo(ByVal string_Message As String) As MsgBoxResult
        If My.Forms.FormMain Is Nothing = False Then
            Return MessageBox.Show(My.Forms.FormMain, string_Message, ProductCaption,
                MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Else
            Return MessageBox.Show(string_Message, ProductCaption,
                MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End If
    End Function 'ConfirmYesNo

    ''' <summary>
    ''' Same as ConfirmYesNo, except that the box is always owned by the window passed in, whatever
    ''' the state of the main form.
    ''' </summary>
    Friend Shared Function ConfirmYesNoOwned(ByVal win32Window As IWin32Window, ByVal string_Message As String) As MsgBoxResult
        Return MessageBox.Show(win32Window, string_Message, ProductCaption,
            MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    End Function 'ConfirmYesNoOwned

    ''' <summary>
    ''' Three-way version of ConfirmYesNo. Cancel, or closing the box, comes back as
    ''' MsgBoxResult.Cancel.
    ''' </summary>
    Friend Shared Function ConfirmYesNoCancel(ByVal string_Message As String) As MsgBoxResult
        If My.Forms.FormMain Is Nothing = False Then
            Return MessageBox.Show(My.Forms.FormMain, string_Message, ProductCaption,
                MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        Else
            Return MessageBox.Show(string_Message, ProductCaption,
                MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        End If
    End Function 'ConfirmYesNoCancel

    ''' <summary>
    ''' Three-way version that is always owned by the window passed in.
    ''' </summary>
    Friend Shared Function ConfirmYesNoCancelOwned(ByVal win32Window As IWin32Window, ByVal string_Message As String) As MsgBoxResult
        Return MessageBox.Show(win32Window, string_Message, ProductCaption,
            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
    End Function 'ConfirmYesNoCancelOwned

    ''' <summary>
    ''' Wraps the text in single quotes for use as a literal inside an expression string. Each
    ''' embedded single quote is doubled and each vertical bar is replaced by a concatenated
    ''' Chr(124) call. For example, it's becomes 'it''s' and a|b becomes 'a' &amp; Chr(124) &amp;
    ''' 'b'.
    ''' </summary>
    Friend Shared Function QuoteLiteral(ByVal stringIn As String) As String
        Dim String_String As String
        ' In VB, Nothing compares equal to an empty string, so a Nothing argument also returns the
        ' two-quote literal.
        If stringIn = "" Then
            String_String = "''"
        Else
            String_String = "'"
            ' Mid is 1-based, so the loop runs from 1 to the length of the text.
            For i As Integer = 1 To Len(stringIn) Step 1
                Dim String_Char As String
                String_Char = Mid(stringIn, i, 1)
                If String_Char = "'" Then
                    String_String += "''"
                ElseIf String_Char = "|" Then
                    String_String += "' & Chr(124) & '"
                Else
                    String_String += String_Char
                End If
            Next i
            String_String += "'"
        End If
        Return String_String
    End Function 'QuoteLiteral

#End Region 'Error and Message Control

#Region "Validation Control"

    ''' <summary>
    ''' Returns True, with int_Value set, when the text is numeric and lies within Int_Minimum to
    ''' Int_Maximum inclusive. Otherwise it returns False, and string_Message holds the description
    ''' followed by a translated reason. Because string_Message is cleared first, a success leaves
    ''' it empty.
    ''' </summary>
    Friend Shared Function ValidateIntegerRange(ByVal string_Value As String,
    ByVal Int_Minimum As Integer, ByVal Int_Maximum As Integer,
        ByVal string_Description As String, ByRef string_Message As String, ByRef int_Value As Integer) As Boolean
        Try
            string_Message = ""
            If Not IsNumeric(string_Value) Then
                string_Message = string_Description + " " + Translation.TranslateText("is not a numeric value.")
                Return False
            Else
                ' CInt rounds fractional text, so 7.6 becomes 8 and passes a range of 1 to 10.
                ' Text beyond the Integer range throws, and the Catch reports it as not numeric.
                int_Value = CInt(string_Value)
                ' Example: with the description Count, a range of 1 to 10 and the text 12, the
                ' message reads Count is not in the valid range 1 to 10., in translation.
                ' int_Value still holds 12 after this failure.
                If int_Value < Int_Minimum Or int_Value > Int_Maximum Then
                    string_Message = string_Description + " " + Translation.TranslateText("is not in the valid range") + " " + CStr(Int_Minimum) + " " + Translation.TranslateText("to") + " " + CStr(Int_Maximum) + "."
                    Return False
                Else
                    Return True
                End If
            End If
        Catch
            string_Message = string_Description + " " + Translation.TranslateText("is not a numeric value.")
            Return False
        End Try
    End Function 'ValidateIntegerRange

    ''' <summary>
    ''' Same contract as ValidateIntegerRange, but for Double and with no rounding. Both bounds are
    ''' inclusive, so the maximum itself passes.
    ''' </summary>
    Friend Shared Function ValidateDoubleRange(ByVal string_Value As String,
        ByVal Double_Minimum As Double, ByVal Double_Maximum As Double,
        ByVal string_Description As String, ByRef string_Message As String, ByRef Double_Value As Double) As Boolean
        Try
            string_Message = ""
            If Not IsNumeric(string_Value) Then
                string_Message = string_Description + " " + Translation.TranslateText("is not a numeric value.")
                Return False
            Else
                ' CDbl reads the text using the current culture's number format.
                Double_Value = CDbl(string_Value)
                If Double_Value < Double_Minimum Or Double_Value > Double_Maximum Then
                    string_Message = string_Description + " " + Translation.TranslateText("is not in the valid range") + " " + CStr(Double_Minimum) + " " + Translation.TranslateText("to") + " " + CStr(Double_Maximum) + "."
                    Return False
                Else
                    Return True
                End If
            End If
        Catch
            string_Message = string_Description + " " + Translation.TranslateText("is not a numeric value.")
            Return False
        End Try
    End Function 'ValidateDoubleRange

    ''' <summary>
    ''' Single version of the same contract. The text is converted to Single precision before it is
    ''' compared with the bounds.
    ''' </summary>
    Friend Shared Function ValidateSingleRange(ByVal string_Value As String,
        ByVal Float_Minimum As Single, ByVal Float_Maximum As Single,
        ByVal string_Description As String, ByRef string_Message As String, ByRef Float_Value As Single) As Boolean
        Try
            string_Message = ""
            If Not IsNumeric(string_Value) Then
                string_Message = string_Description + " " + Translation.TranslateText("is not a numeric value.")
                Return False
            Else
                Float_Value = CSng(string_Value)
                If Float_Value < Float_Minimum Or Float_Value > Float_Maximum Then
                    string_Message = string_Description + " " + Translation.TranslateText("is not in the valid range") + " " + CStr(Float_Minimum) + " " + Translation.TranslateText("to") + " " + CStr(Float_Maximum) + "."
                    Return False
                Else
                    Return True
                End If
            End If
        Catch
            string_Message = string_Description + " " + Translation.TranslateText("is not a numeric value.")
            Return False
        End Try
    End Function 'ValidateSingleRange

    ''' <summary>
    ''' Checks only that IsDate accepts the text; there is no range check. On success DateTime_Value
    ''' holds the CDate result and string_Message is empty, and on failure the message says the
    ''' value is not a date/time.
    ''' </summary>
    Friend Shared Function ValidateDateTime(ByVal string_Value As String,
        ByVal string_Description As String, ByRef string_Message As String, ByRef DateTime_Value As DateTime) As Boolean
        Try
            string_Message = ""
            If Not IsDate(string_Value) Then
                string_Message = string_Description + " " + Translation.TranslateText("is not a date/time value.")
                Return False
            Else
                DateTime_Value = CDate(string_Value)
                Return True
            End If
        Catch
            string_Message = string_Description + " " + Translation.TranslateText("is not a date/time value.")
            Return False
        End Try
    End Function 'ValidateDateTime

#End Region 'Validation Control

    ''' <summary>
    ''' Guid.Empty means no company is chosen and shows the translated not-selected text. Any other
    ''' ID is looked up in the project's Companies, and that company's Name is shown.
    ''' </summary>
    Friend Shared Sub SetCompanyText(ByVal control As TextBox, ByVal hazopData As Calbezo.Hazop.Data.Hazop, ByVal guidValue As System.Guid)
        If guidValue = Guid.Empty Then
            control.Text = Translation.TranslateText("<Not Selected>")
        Else
            control.Text = hazopData.Companies.FindByID(guidValue).Name
        End If
    End Sub 'SetCompanyText

    ''' <summary>
    ''' Same rule as SetCompanyText, but the text shown is the person's Label, built with the
    ''' project data.
    ''' </summary>
    Friend Shared Sub SetPersonText(ByVal control As TextBox, ByVal hazopData As Calbezo.Hazop.Data.Hazop, ByVal guidValue As System.Guid)
        If guidValue = Guid.Empty Then
            control.Text = Translation.TranslateText("<Not Selected>")
        Else
            control.Text = hazopData.Persons.FindByID(guidValue).Label(hazopData)
        End If
    End Sub 'SetPersonText

    ''' <summary>
    ''' Asks, in a box owned by the given window, whether to drop a file that cannot be opened from
    ''' the recent list. On Yes the path is removed from the user settings' RecentProjects and True
    ''' is returned, so the caller knows the list has changed. On No nothing changes.
    ''' </summary>
    Friend Shared Function ConfirmRemoveRecent(ByVal iwin32lWindow As IWin32Window, ByVal string_File As String) As Boolean
        If ConfirmYesNoOwned(iwin32lWindow, Translation.TranslateText("The file") + " '" + string_File + "' " + Translation.TranslateText("cannot be opened.") + " " + Translation.TranslateText("Do you want to remove the reference to it from the Recent Files list?")) = MsgBoxResult.Yes Then
            AppUserSettings.InstanceSettings.RecentProjects.Remove(string_File)
            Return True
        Else
            Return False
        End If
    End Function 'ConfirmRemoveRecent

    ''' <summary>
    ''' Returns False for the keys listed, which include the arrows, paging keys, Tab, Enter,
    ''' Escape, Delete, Back, modifiers, lock keys, F1 and F3 to F19. It returns True for everything
    ''' else, such as letters, digits and F2. Only KeyCode is tested, so a letter typed with Ctrl
    ''' held down still gives True.
    ''' </summary>
    Friend Shared Function IsNavigationKey(ByVal e As KeyEventArgs) As Boolean
        Select Case e.KeyCode
            ' Several names here share one value (Enter and Return, PageDown and Next, PageUp and
            ' Prior, PrintScreen and Snapshot), so each such pair acts as a single case.
            Case Keys.Alt, Keys.Apps, Keys.Back, Keys.CapsLock, Keys.Clear, Keys.ControlKey, Keys.Delete, Keys.Down, Keys.End, Keys.Enter, Keys.Escape, Keys.F1, Keys.F10, Keys.F11, Keys.F12, Keys.F13, Keys.F14, Keys.F15, Keys.F16, Keys.F17, Keys.F18, Keys.F19, Keys.F3, Keys.F4, Keys.F5, Keys.F6, Keys.F7, Keys.F8, Keys.F9, Keys.Home, Keys.Left, Keys.LWin, Keys.Menu, Keys.NumLock, Keys.PageDown, Keys.Next, Keys.PageUp, Keys.Prior, Keys.Pause, Keys.Print, Keys.PrintScreen, Keys.Return, Keys.RWin, Keys.Right, Keys.Scroll, Keys.Shift, Keys.ShiftKey, Keys.Snapshot, Keys.Tab, Keys.Up
                Return False
        End Select
        Return True
    End Function 'IsNavigationKey

#Region "SuppressTooManyMessages"

    ''' <summary>
    ''' Caps a running message at two detail lines. int_Count is incremented on each call: calls 1
    ''' and 2 append the message and a line break, call 3 appends a blank line and the translated
    ''' and more..., and every later call returns the text unchanged. The same count variable,
    ''' starting at 0, must be passed on every call.
    ''' </summary>
    Friend Shared Function AppendSummaryLine(ByVal string_Message As String, ByVal message As String, ByRef int_Count As Integer) As String
        int_Count += 1
        If int_Count < 3 Then
            string_Message = string_Message + message + vbNewLine
        ElseIf int_Count = 3 Then
            string_Message = string_Message + vbNewLine + Translation.TranslateText("and more") + "..."
        End If
        Return string_Message
    End Function 'AppendSummaryLine

#End Region 'SuppressTooManyMessages

#Region "FindControl"

    ''' <summary>
    ''' Keeps one hosted control in the collection. The first child is reused when its type equals
    ''' Type.GetType(typeName); otherwise every child is shut down and a new control is built from
    ''' the name. boolean_Initialise comes back True when a new control was created, and passing it
    ''' in as True forces a rebuild even when the type matches. operationMode reaches only the
    ''' controls whose constructors take it, and wizardMode only the ControlBase ones.
    ''' </summary>
    Friend Shared Function ShowHostedControl(ByVal controls As Control.ControlCollection, ByVal typeName As String,
                              Optional ByVal operationMode As Project.OperationModeOptions = Project.OperationModeOptions.Project,
                              Optional ByRef boolean_Initialise As Boolean = False, Optional ByVal wizardMode As Boolean = False) As Control
        Dim hostedControl As Control = Nothing
        Dim baseControl As ControlBase = Nothing
        ' An empty collection has nothing to reuse, so it always leads to a rebuild.
        If controls.Count = 0 Then
            boolean_Initialise = True
        Else
            If controls.Item(0).GetType IsNot Type.GetType(typeName) Then
                boolean_Initialise = True
            End If
        End If
        If boolean_Initialise = True Then
            ' Each old control and all its descendants are disabled before the control is
            ' disposed. The collection is then cleared of anything still listed.
            For Each control_Dispose As Control In controls
                ShutDownControl(control_Dispose)
                control_Dispose.Dispose()
            Next
            controls.Clear()

            ' Names are compared after ToLower by exact equality, so the case of typeName does not
            ' matter and the order of the branches does not change which control is built.
            If typeName.ToLower = "hazop.controlaction" Then
                hostedControl = New ControlAction
            ElseIf typeName.ToLower = "hazop.controlmessaging" Then
                hostedControl = New ControlMessaging
            ElseIf typeName.ToLower = "hazop.controlsetupmessaging" Then
                hostedControl = New ControlMessagingSetup
            ElseIf typeName.ToLower = "hazop.controlmessagingactions" Then
                hostedControl = New ControlMessagingActions
            ElseIf typeName.ToLower = "hazop.controlmessagingreports" Then
                hostedControl = New ControlMessagingReports
            ElseIf typeName.ToLower = "hazop.controlstudyrecords" Then
                hostedControl = New ControlStudyRecords
            ElseIf typeName.ToLower = "hazop.controlcollection" Then
                hostedControl = New ControlCollection
            ElseIf typeName.ToLower = "hazop.controlcompany" Then
                hostedControl = New ControlCompany
            ElseIf typeName.ToLower = "hazop.controlguideword" Then
                hostedControl = New ControlGuideWord
            ElseIf typeName.ToLower = "hazop.controldrawing" Then
                hostedControl = New ControlDrawing
            ElseIf typeName.ToLower = "hazop.controlnode" Then
                hostedControl = New ControlNode
            ElseIf typeName.ToLower = "hazop.controlparameter" Then
                hostedControl = New ControlParameter
            ElseIf typeName.ToLower = "hazop.controlperson" Then
                hostedControl = New ControlPerson
            ElseIf typeName.ToLower = "hazop.controlsession" Then
                hostedControl = New ControlSession
            ElseIf typeName.ToLower = "hazop.controltask" Then
                hostedControl = New ControlTask
            ElseIf typeName.ToLower = "hazop.controlsetup" Then
                hostedControl = New ControlSetup
            ElseIf typeName.ToLower = "hazop.controlsummary" Then
                baseControl = New ControlSummary
                baseControl.WizardMode = wizardMode
            ElseIf typeName.ToLower = "hazop.controlcompanies" Then
                baseControl = New ControlCompanies
                baseControl.WizardMode = wizardMode
            ElseIf typeName.ToLower = "hazop.controlsessions" Then
                baseControl = New ControlSessions
                baseControl.WizardMode = wizardMode
            ElseIf typeName.ToLower = "hazop.controldrawings" Then
                baseControl = New ControlDrawings(operationMode)
                baseControl.WizardMode = wizardMode
            ElseIf typeName.ToLower = "hazop.controlnodes" Then
                baseControl = New ControlNodes(operationMode)
                baseControl.WizardMode = wizardMode
            ElseIf typeName.ToLower = "hazop.controlparameters" Then
                baseControl = New ControlParameters(operationMode)
                baseControl.WizardMode = wizardMode
            ElseIf typeName.ToLower = "hazop.controlriskrankings" Then
                hostedControl = New ControlRiskRankings
            ElseIf typeName.ToLower = "hazop.controlriskranking" Then
                hostedControl = New ControlRiskRanking
            ElseIf typeName.ToLower = "hazop.controlstudy" Then
                hostedControl = New ControlStudy
            ElseIf typeName.ToLower = "hazop.controlanalysis" Then
                hostedControl = New ControlAnalysis(operationMode)
            ElseIf typeName.ToLower = "hazop.controlactions" Then
                hostedControl = New ControlActions(operationMode)
            ElseIf typeName.ToLower = "hazop.controldeviation" Then
                hostedControl = New ControlDeviation
            ElseIf typeName.ToLower = "hazop.controldeviations" Then
                baseControl = New ControlDeviations(operationMode)
                baseControl.WizardMode = wizardMode
            ElseIf typeName.ToLower = "hazop.controlsetupcustomfields" Then
                hostedControl = New ControlSetupCustomFields
            ElseIf typeName.ToLower = "hazop.controlsetupdeviationsdetail" Then
                hostedControl = New ControlSetupDeviationsDetail
            ElseIf typeName.ToLower = "hazop.controlsetupdeviations" Then
                baseControl = New ControlSetupDeviations
                baseControl.WizardMode = wizardMode
            ElseIf typeName.ToLower = "hazop.controlsetupstudysheet" Then
                baseControl = New ControlSetupStudySheet
                baseControl.WizardMode = wizardMode
            ElseIf typeName.ToLower = "hazop.controlsetupstudynumberingmodes" Then
                baseControl = New ControlSetupStudyNumberingModes
                baseControl.WizardMode = wizardMode
            ElseIf typeName.ToLower = "hazop.controlsetupstudysheetdetail" Then
                hostedControl = New ControlSetupStudySheetDetail
            ElseIf typeName.ToLower = "hazop.controlsetupstudynumberingmodesdetail" Then
                hostedControl = New ControlSetupStudyNumberingModesDetail
            ElseIf typeName.ToLower = "hazop.controlsetupactionsheetdetail" Then
                hostedControl = New ControlSetupActionSheetDetail
            ElseIf typeName.ToLower = "hazop.controlanalysissummarydetail" Then
                hostedControl = New ControlAnalysisSummaryDetail
            ElseIf typeName.ToLower = "hazop.controlriskrankingmatrix" Then
                hostedControl = New ControlRiskRankingMatrix
            ElseIf typeName.ToLower = "hazop.controlpredefinedriskranking" Then
                baseControl = New ControlPredefinedRiskRanking
                baseControl.WizardMode = wizardMode
            ElseIf typeName.ToLower = "hazop.controlgridcellformat" Then
                hostedControl = New ControlGridCellFormat
            ElseIf typeName.ToLower = "hazop.controlimportsource" Then
                hostedControl = New ControlImportSource
            ElseIf typeName.ToLower = "hazop.controlimporttables" Then
                hostedControl = New ControlImportTables
            ElseIf typeName.ToLower = "hazop.controlimportcolumns" Then
                hostedControl = New ControlImportColumns
            ElseIf typeName.ToLower = "hazop.controlimportvalues" Then
                hostedControl = New ControlImportValues
            ElseIf typeName.ToLower = "hazop.controldrawingviewer" Then
                hostedControl = New ControlDrawingViewer
            ElseIf typeName.ToLower = "hazop.controlsetuproles" Then
                hostedControl = New ControlSetupRoles
            ElseIf typeName.ToLower = "hazop.controlsetuprolesdetail" Then
                hostedControl = New ControlSetupRolesDetail
            ElseIf typeName.ToLower = "hazop.controlsessionparticipant" Then
                hostedControl = New ControlSessionParticipant
            End If
            ' The ControlBase branches were built into baseControl so that WizardMode could be set
            ' on them. This step moves them into the common path below.
            If baseControl Is Nothing = False Then
                hostedControl = baseControl
            End If
            ' The new control is added hidden and filling the container, and is made visible only
            ' at the end.
            hostedControl.Visible = False
            hostedControl.Dock = DockStyle.Fill
            controls.Add(hostedControl)
        Else
            hostedControl = controls.Item(0)
        End If
        ' This line runs on both the new and the reused path, so a reused control that had been
        ' hidden is shown again.
        hostedControl.Visible = True
        Return hostedControl
    End Function 'ShowHostedControl

    ''' <summary>
    ''' Maps each grid content alignment to a reporting alignment with zero margins. NotSet maps to
    ''' Top and Left, the same result as TopLeft.
    ''' </summary>
    Friend Shared Function ToTextAlignment(ByVal alignment As System.Windows.Forms.DataGridViewContentAlignment) As Reporting.TextAlignment
        Select Case alignment
            Case DataGridViewContentAlignment.BottomCenter
                Return New Reporting.TextAlignment(Reporting.TextAlignment.VerticalAlignment.Bottom, Reporting.TextAlignment.HorizontalAlignment.Center, New Reporting.Margins(0, 0, 0, 0))
            Case DataGridViewContentAlignment.BottomLeft
                Return New Reporting.TextAlignment(Reporting.TextAlignment.VerticalAlignment.Bottom, Reporting.TextAlignment.HorizontalAlignment.Left, New Reporting.Margins(0, 0, 0, 0))
            Case DataGridViewContentAlignment.BottomRight
                Return New Reporting.TextAlignment(Reporting.TextAlignment.VerticalAlignment.Bottom, Reporting.TextAlignment.HorizontalAlignment.Right, New Reporting.Margins(0, 0, 0, 0))
            Case DataGridViewContentAlignment.MiddleCenter
                Return New Reporting.TextAlignment(Reporting.TextAlignment.VerticalAlignment.Middle, Reporting.TextAlignment.HorizontalAlignment.Center, New Reporting.Margins(0, 0, 0, 0))
            Case DataGridViewContentAlignment.MiddleLeft
                Return New Reporting.TextAlignment(Reporting.TextAlignment.VerticalAlignment.Middle, Reporting.TextAlignment.HorizontalAlignment.Left, New Reporting.Margins(0, 0, 0, 0))
            Case DataGridViewContentAlignment.MiddleRight
                Return New Reporting.TextAlignment(Reporting.TextAlignment.VerticalAlignment.Middle, Reporting.TextAlignment.HorizontalAlignment.Right, New Reporting.Margins(0, 0, 0, 0))
            Case DataGridViewContentAlignment.NotSet
                Return New Reporting.TextAlignment(Reporting.TextAlignment.VerticalAlignment.Top, Reporting.TextAlignment.HorizontalAlignment.Left, New Reporting.Margins(0, 0, 0, 0))
            Case DataGridViewContentAlignment.TopCenter
                Return New Reporting.TextAlignment(Reporting.TextAlignment.VerticalAlignment.Top, Reporting.TextAlignment.HorizontalAlignment.Center, New Reporting.Margins(0, 0, 0, 0))
            Case DataGridViewContentAlignment.TopLeft
                Return New Reporting.TextAlignment(Reporting.TextAlignment.VerticalAlignment.Top, Reporting.TextAlignment.HorizontalAlignment.Left, New Reporting.Margins(0, 0, 0, 0))
            Case DataGridViewContentAlignment.TopRight
                Return New Reporting.TextAlignment(Reporting.TextAlignment.VerticalAlignment.Top, Reporting.TextAlignment.HorizontalAlignment.Right, New Reporting.Margins(0, 0, 0, 0))
        End Select
    End Function 'ToTextAlignment

    ''' <summary>
    ''' Inverse of ToTextAlignment: each vertical and horizontal pair is tested in turn, and any
    ''' other combination gives NotSet. A round trip therefore turns NotSet into TopLeft rather than
    ''' back into NotSet.
    ''' </summary>
    Friend Shared Function ToContentAlignment(ByVal alignment As Reporting.TextAlignment) As System.Windows.Forms.DataGridViewContentAlignment
        Select Case True
            Case alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Top And alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Left
                Return DataGridViewContentAlignment.TopLeft
            Case alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Top And alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Center
                Return DataGridViewContentAlignment.TopCenter
            Case alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Top And alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Right
                Return DataGridViewContentAlignment.TopRight
            Case alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Middle And alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Left
                Return DataGridViewContentAlignment.MiddleLeft
            Case alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Middle And alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Center
                Return DataGridViewContentAlignment.MiddleCenter
            Case alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Middle And alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Right
                Return DataGridViewContentAlignment.MiddleRight
            Case alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Bottom And alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Left
                Return DataGridViewContentAlignment.BottomLeft
            Case alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Bottom And alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Center
                Return DataGridViewContentAlignment.BottomCenter
            Case alignment.VerticalJustification = Reporting.TextAlignment.VerticalAlignment.Bottom And alignment.HorizontalJustification = Reporting.TextAlignment.HorizontalAlignment.Right
                Return DataGridViewContentAlignment.BottomRight
            Case Else
                Return DataGridViewContentAlignment.NotSet
        End Select
    End Function 'ToContentAlignment

#End Region 'FindControl

#Region "Draw Text"

    ''' <summary>
    ''' Shrinks the cell rectangle by the border widths held in borderRectangle, then by the style's
    ''' padding when paintParts is True. borderRectangle's X and Y are the left and top widths, and
    ''' its Right and Bottom are the left-plus-right and top-plus-bottom totals. Example: a cell at
    ''' 10,20 sized 100 by 30 with border Rectangle(1,1,1,1) moves to 11,21 and becomes 98 by 28;
    ''' padding of 2,3,2,3 then gives 13,24 sized 94 by 22.
    ''' </summary>
    Friend Shared Function GetPaddedCellBounds(ByVal cellBounds As Rectangle, ByVal cellStyle As DataGridViewCellStyle, ByVal borderRectangle As Rectangle, ByVal paintParts As Boolean) As Rectangle
        'generate rectangle allow for alignment of text ...
        Dim rectangle_Text As Rectangle = cellBounds
        rectangle_Text.Offset(borderRectangle.X, borderRectangle.Y)
        rectangle_Text.Width -= borderRectangle.Right
        rectangle_Text.Height -= borderRectangle.Bottom
        ' The padding step is skipped when the padding is Padding.Empty or when paintParts is
        ' False, which leaves only the border adjustment.
        If cellStyle.Padding <> Padding.Empty And paintParts = True Then
            rectangle_Text.Offset(cellStyle.Padding.Left, cellStyle.Padding.Top)
            rectangle_Text.Width -= cellStyle.Padding.Horizontal
            rectangle_Text.Height -= cellStyle.Padding.Vertical
        End If
        Return rectangle_Text
    End Function 'GetPaddedCellBounds

    ''' <summary>
    ''' Applies the same border and padding steps as GetPaddedCellBounds, except that padding is
    ''' applied whenever it is set, then shifts the result 3 pixels right and 2 pixels down.
    ''' </summary>
    Friend Shared Function GetCellTextBounds(ByVal cellBounds As Rectangle, ByVal cellTemplateStyle As DataGridViewCellStyle, ByVal borderRectangle As Rectangle) As Rectangle
        'generate rectangle allow for alignment of text ...
        Dim rectangle_Text As Rectangle = cellBounds
        rectangle_Text.Offset(borderRectangle.X, borderRectangle.Y)
        rectangle_Text.Width -= borderRectangle.Right
        rectangle_Text.Height -= borderRectangle.Bottom
        If cellTemplateStyle.Padding <> Padding.Empty Then
            rectangle_Text.Offset(cellTemplateStyle.Padding.Left, cellTemplateStyle.Padding.Top)
            rectangle_Text.Width -= cellTemplateStyle.Padding.Horizontal
            rectangle_Text.Height -= cellTemplateStyle.Padding.Vertical
        End If
        ' Offset moves the rectangle without shrinking it, so its right and bottom edges also move
        ' out by 3 and 2.
        rectangle_Text.Offset(3, 2)
        Return rectangle_Text
    End Function 'GetCellTextBounds

    ''' <summary>
    ''' Space kept between the text and each edge of its rectangle, by the measuring and the
    ''' drawing below alike.
    ''' </summary>
    Private Const Int_TextMarginX As Integer = 2
    Private Const Int_TextMarginY As Integer = 2

    ''' <summary>
    ''' Text flags for the style: its alignment (NotSet is top left) and, when WrapMode is True,
    ''' word wrapping.
    ''' </summary>
    Private Shared Function GetTextFlags(ByVal cellStyle As DataGridViewCellStyle) As TextFormatFlags
        ' NoPrefix draws an ampersand as itself instead of as a mnemonic underline. NoPadding
        ' removes the renderer's own side padding, so only the margin constants separate the text
        ' from the edges.
        Dim flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.NoPadding
        ' Top and Left need no flag because they are TextRenderer's defaults, which is why NotSet
        ' and the Top and Left alignments have no case here.
        Select Case cellStyle.Alignment
            Case DataGridViewContentAlignment.MiddleLeft, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.MiddleRight
                flags = flags Or TextFormatFlags.VerticalCenter
            Case DataGridViewContentAlignment.BottomLeft, DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.BottomRight
                flags = flags Or TextFormatFlags.Bottom
        End Select
        Select Case cellStyle.Alignment
            Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                flags = flags Or TextFormatFlags.HorizontalCenter
            Case DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                flags = flags Or TextFormatFlags.Right
        End Select
        ' Any WrapMode other than True, including NotSet, keeps each line of text unwrapped.
        If cellStyle.WrapMode = DataGridViewTriState.True Then flags = flags Or TextFormatFlags.WordBreak
        Return flags
    End Function 'GetTextFlags

    ''' <summary>
    ''' Height the text needs in the style's font, wrapped to the rectangle's width when the style
    ''' wraps, margins included. Blank text measures as one line.
    ''' </summary>
    Friend Shared Function MeasureStringHeight(ByVal graphics As Graphics, ByVal rect As Rectangle, ByVal text As String, ByVal cellStyle As DataGridViewCellStyle) As Integer
        If String.IsNullOrEmpty(text) Then text = "^_"
        ' Without wrapping the width is unbounded, so only line breaks inside the text add lines.
        Dim width As Integer = Integer.MaxValue
        ' The wrapping width leaves out both side margins, the same inset DrawToGraphicsStringRect
        ' draws into; a 100-pixel rectangle wraps its text at 96. Math.Max keeps the width at 1 or
        ' more when the rectangle is narrower than the two margins.
        If cellStyle.WrapMode = DataGridViewTriState.True Then width = Math.Max(1, rect.Width - 2 * Int_TextMarginX)
        Dim size As Size = TextRenderer.MeasureText(graphics, text, cellStyle.Font, New Size(width, Integer.MaxValue), GetTextFlags(cellStyle))
        ' Adds the top and bottom margins, so a single 15-pixel line measures 19.
        Return size.Height + 2 * Int_TextMarginY
    End Function 'MeasureStringHeight

    ''' <summary>
    ''' Width of the text's widest line in the style's font, unwrapped, margins included.
    ''' </summary>
    Friend Shared Function MeasureStringWidth(ByVal graphics As Graphics, ByVal text As String, ByVal cellStyle As DataGridViewCellStyle) As Integer
        ' Empty or Nothing text measures only the two side margins, which is 4 pixels.
        If String.IsNullOrEmpty(text) Then Return 2 * Int_TextMarginX
        ' WordBreak is removed so that the width is the width of the longest unwrapped line, even
        ' when the style wraps.
        Dim flags As TextFormatFlags = GetTextFlags(cellStyle) And Not TextFormatFlags.WordBreak
        Return TextRenderer.MeasureText(graphics, text, cellStyle.Font, New Size(Integer.MaxValue, Integer.MaxValue), flags).Width + 2 * Int_TextMarginX
    End Function 'MeasureStringWidth

    ''' <summary>
    ''' Draws the text inside the rectangle in the style's font, alignment and wrapping, in the
    ''' selection fore colour when selected. The sides the border's Mode names get a line of its
    ''' colour and width; a border of Nothing draws none. The background is left to the caller.
    ''' </summary>
    Friend Shared Sub DrawToGraphicsStringRect(ByVal graphics As Graphics, ByVal rect As Rectangle, ByVal border As Reporting.Border, ByVal text As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal selected As Boolean)
        Dim foreColor As System.Drawing.Color = If(selected, cellStyle.SelectionForeColor, cellStyle.ForeColor)
        ' Inflating by the negative margins insets the text by 2 pixels on every side, so a 100 by
        ' 20 rectangle leaves 96 by 16 for the text.
        Dim textRect As Rectangle = Rectangle.Inflate(rect, -Int_TextMarginX, -Int_TextMarginY)
        ' When the text is Nothing, or the rectangle is too small to inset, the text is skipped
        ' but the border below is still drawn.
        If text IsNot Nothing AndAlso textRect.Width > 0 AndAlso textRect.Height > 0 Then
            TextRenderer.DrawText(graphics, text.ToString, cellStyle.Font, textRect, foreColor, GetTextFlags(cellStyle))
        End If
        ' Mode is a set of flags, and each side is tested on its own, so any combination of sides
        ' can be drawn.
        If border Is Nothing OrElse border.Mode = Reporting.Border.BorderMode.None Then Return
        ' Using disposes the pen once the lines are drawn.
        Using pen As New Pen(border.Color.ToColor, border.Width)
            ' Right minus 1 and Bottom minus 1 keep every line on the last pixel row or column
            ' inside the rectangle.
            If (border.Mode And Reporting.Border.BorderMode.Left) <> 0 Then graphics.DrawLine(pen, rect.Left, rect.Top, rect.Left, rect.Bottom - 1)
            If (border.Mode And Reporting.Border.BorderMode.Top) <> 0 Then graphics.DrawLine(pen, rect.Left, rect.Top, rect.Right - 1, rect.Top)
            If (border.Mode And Reporting.Border.BorderMode.Right) <> 0 Then graphics.DrawLine(pen, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
            If (border.Mode And Reporting.Border.BorderMode.Bottom) <> 0 Then graphics.DrawLine(pen, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
        End Using
    End Sub 'DrawToGraphicsStringRect

#End Region 'Draw Text

#Region "IsNull"

    ''' <summary>
    ''' Only Nothing becomes DBNull.Value. An empty string passes through as an empty string, so the
    ''' two stay distinct.
    ''' </summary>
    Friend Shared Function ToDbValueOrNull(ByVal str As String) As Object
        If str Is Nothing Then
            Return DBNull.Value
        Else
            Return str
        End If
    End Function

#End Region

#Region "Contains"

    ''' <summary>
    ''' Lowercases both strings with the current culture before the substring test. Nothing on
    ''' either side gives False, while an empty string_Compare with a non-null source gives True, as
    ''' String.Contains does for an empty string.
    ''' </summary>
    Friend Shared Function ContainsIgnoreCase(ByVal string_Source As String, ByVal string_Compare As String) As Boolean
        If string_Source Is Nothing Then
            Return False
        ElseIf string_Compare Is Nothing Then
            Return False
        Else
            If string_Source.ToLower.Contains(string_Compare.ToLower) Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

#End Region 'Contains

#Region "MySpecialFolders"

    ''' <summary>
    ''' The versioned documents folder: the product folder from GetMyDocumentsPath with
    ''' ProductVersion appended. Every UseDefault folder below is built under it.
    ''' </summary>
    Friend Shared Function GetDocumentsRoot() As String
        Dim string_SettingsFolder As String = My.Computer.FileSystem.CombinePath(GetMyDocumentsPath,
            ProductVersion)
        Return string_SettingsFolder
    End Function 'GetDocumentsRoot

    ''' <summary>
    ''' Predefined, Templates and User are subfolders of the locale root, so they follow both the
    ''' user's directory mode and the current culture.
    ''' </summary>
    Friend Shared Function GetLocalePredefinedPath() As String
        Return My.Computer.FileSystem.CombinePath(GetLocaleRootPath, "Predefined")
    End Function

    Friend Shared Function GetLocaleTemplatesPath() As String
        Return My.Computer.FileSystem.CombinePath(GetLocaleRootPath, "Templates")
    End Function 'GetLocaleTemplatesPath

    Friend Shared Function GetLocaleUserPath() As String
        Return My.Computer.FileSystem.CombinePath(GetLocaleRootPath, "User")
    End Function

    ''' <summary>
    ''' User queries also sit in the locale root; this one is joined with IO.Path.Combine instead of
    ''' CombinePath.
    ''' </summary>
    Friend Shared Function GetUserQueriesPath() As String
        Return IO.Path.Combine(GetLocaleRootPath, "User Queries")
    End Function

    Friend Shared Function GetReportsDefaultPath() As String
        Dim string_ReportsFolder As String = My.Computer.FileSystem.CombinePath(GetDocumentsRoot,
            "Reports")
        Return string_ReportsFolder
    End Function

    ''' <summary>
    ''' Resolves the reports folder from the user settings. UseDefault gives the Reports folder
    ''' under the documents root, Parent gives a Reports folder under DirectoryParent, and Separate
    ''' gives DirectoryReports as stored. Any other mode leaves the result empty.
    ''' </summary>
    Friend Shared Function GetReportsPath() As String
        Dim string_ReportsFolder As String = ""
        With AppUserSettings.InstanceSettings
            If .DirectoryMode = UserSettings.DirectoryModeOptions.UseDefault Then
                string_ReportsFolder = GetReportsDefaultPath()
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Parent Then
                string_ReportsFolder = IO.Path.Combine(.DirectoryParent, "Reports")
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Separate Then
                string_ReportsFolder = .DirectoryReports
            End If
        End With
        Return string_ReportsFolder
    End Function

    ''' <summary>
    ''' Prefers a folder named after the current culture in lower case, such as Reports\fr-fr, when
    ''' the culture has a name and that folder exists. Otherwise it falls back to the US or ISO
    ''' folder from GetLocaleFolderName; for en-GB with no en-gb folder present, the result is
    ''' Reports\ISO.
    ''' </summary>
    Friend Shared Function GetLocaleRootPath() As String
        With My.Computer.FileSystem
            Dim cultureFolder As Object = .CombinePath(GetReportsPath, Globalization.CultureInfo.CurrentCulture.Name.ToLower)
            If Globalization.CultureInfo.CurrentCulture.Name <> "" AndAlso .DirectoryExists(CStr(cultureFolder)) Then
                Return CStr(cultureFolder)
            End If
            Return .CombinePath(GetReportsPath, GetLocaleFolderName)
        End With
    End Function 'GetLocaleRootPath

    ''' <summary>
    ''' Enterprise reports folder used when DirectoryMode is UseDefault.
    ''' </summary>
    Friend Shared Function GetEnterpriseReportsDefaultPath() As String
        Dim string_ReportsFolder As String = My.Computer.FileSystem.CombinePath(GetDocumentsRoot, "Enterprise Reports")
        Return string_ReportsFolder
    End Function 'GetEnterpriseReportsDefaultPath

    ''' <summary>
    ''' Same three-mode rule as GetReportsPath. UseDefault builds the same path as
    ''' GetEnterpriseReportsDefaultPath, and Separate takes DirectoryEnterpriseReports.
    ''' </summary>
    Friend Shared Function GetEnterpriseReportsPath() As String
        Dim string_ReportsFolder As String = ""
        With AppUserSettings.InstanceSettings
            If .DirectoryMode = UserSettings.DirectoryModeOptions.UseDefault Then
                string_ReportsFolder = IO.Path.Combine(GetDocumentsRoot, "Enterprise Reports")
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Parent Then
                string_ReportsFolder = IO.Path.Combine(.DirectoryParent, "Enterprise Reports")
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Separate Then
                string_ReportsFolder = .DirectoryEnterpriseReports
            End If
        End With
        Return string_ReportsFolder
    End Function 'GetEnterpriseReportsPath

    ''' <summary>
    ''' Same culture-folder lookup and fallback as GetLocaleRootPath, applied under the enterprise
    ''' reports folder.
    ''' </summary>
    Friend Shared Function GetLocaleEnterpriseReportsPath() As String
        With My.Computer.FileSystem
            Dim cultureFolder As Object = .CombinePath(GetEnterpriseReportsPath, Globalization.CultureInfo.CurrentCulture.Name.ToLower)
            If Globalization.CultureInfo.CurrentCulture.Name <> "" AndAlso .DirectoryExists(CStr(cultureFolder)) Then
                Return CStr(cultureFolder)
            End If
            Return .CombinePath(GetEnterpriseReportsPath, GetLocaleFolderName)
        End With
    End Function 'GetLocaleEnterpriseReportsPath

    ''' <summary>
    ''' Product folder under the user's My Documents, without the version. GetDocumentsRoot adds the
    ''' version to it, and the user dictionaries sit directly in it, so their path does not change
    ''' with ProductVersion.
    ''' </summary>
    Friend Shared Function GetMyDocumentsPath() As String
        With My.Computer.FileSystem
            Dim folderPath As String = .SpecialDirectories.MyDocuments
            folderPath = .CombinePath(folderPath, ProductName)
            Return folderPath
        End With
    End Function

    Friend Shared Function GetUserDictionariesPath() As String
        Return My.Computer.FileSystem.CombinePath(GetMyDocumentsPath, "User Dictionaries")
    End Function 'GetUserDictionariesPath

#End Region 'MySpecialFolders

#Region "ProjectFolders"

    ''' <summary>
    ''' Projects folder used when DirectoryMode is UseDefault.
    ''' </summary>
    Friend Shared Function GetProjectsDefaultPath() As String
        Return IO.Path.Combine(GetDocumentsRoot, "Projects")
    End Function

    ''' <summary>
    ''' Resolves the projects folder for the live user settings instance.
    ''' </summary>
    Friend Shared Function GetProjectsPath() As String
        Return GetProjectsPathFor(AppUserSettings.InstanceSettings)
    End Function

    ''' <summary>
    ''' Same three-mode rule as GetReportsPath, applied to whichever settings object is passed in;
    ''' Separate takes DirectoryProjects.
    ''' </summary>
    Friend Shared Function GetProjectsPathFor(ByVal settings As UserSettings) As String
        Dim string_ProjectsFolder As String = ""
        With settings
            If .DirectoryMode = UserSettings.DirectoryModeOptions.UseDefault Then
                string_ProjectsFolder = GetProjectsDefaultPath()
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Parent Then
                string_ProjectsFolder = IO.Path.Combine(.DirectoryParent, "Projects")
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Separate Then
                string_ProjectsFolder = .DirectoryProjects
            End If
        End With
        Return string_ProjectsFolder
    End Function

    Friend Shared Function GetLibrariesDefaultPath() As String
        Return My.Computer.FileSystem.CombinePath(GetDocumentsRoot, "Libraries")
    End Function

    ''' <summary>
    ''' Resolves the libraries folder for the live user settings instance.
    ''' </summary>
    Friend Shared Function GetLibrariesPath() As String
        Return GetLibrariesPathFor(AppUserSettings.InstanceSettings)
    End Function

    ''' <summary>
    ''' Same three-mode rule, applied to the settings passed in; Separate takes DirectoryLibraries.
    ''' </summary>
    Friend Shared Function GetLibrariesPathFor(ByVal settings As UserSettings) As String
        Dim string_LibrariesFolder As String = ""
        With settings
            If .DirectoryMode = UserSettings.DirectoryModeOptions.UseDefault Then
                string_LibrariesFolder = GetLibrariesDefaultPath()
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Parent Then
                string_LibrariesFolder = IO.Path.Combine(.DirectoryParent, "Libraries")
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Separate Then
                string_LibrariesFolder = .DirectoryLibraries
            End If
        End With
        Return string_LibrariesFolder
    End Function

    Friend Shared Function GetTemplatesDefaultPath() As String
        Return My.Computer.FileSystem.CombinePath(GetDocumentsRoot, "Templates")
    End Function

    ''' <summary>
    ''' Resolves the templates folder for the live user settings instance.
    ''' </summary>
    Friend Shared Function GetTemplatesPath() As String
        Return GetTemplatesPathFor(AppUserSettings.InstanceSettings)
    End Function

    ''' <summary>
    ''' Same three-mode rule, applied to the settings passed in; Separate takes DirectoryTemplates.
    ''' </summary>
    Friend Shared Function GetTemplatesPathFor(ByVal settings As UserSettings) As String
        Dim string_TemplatesFolder As String = ""
        With settings
            If .DirectoryMode = UserSettings.DirectoryModeOptions.UseDefault Then
                string_TemplatesFolder = GetTemplatesDefaultPath()
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Parent Then
                string_TemplatesFolder = IO.Path.Combine(.DirectoryParent, "Templates")
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Separate Then
                string_TemplatesFolder = .DirectoryTemplates
            End If
        End With
        Return string_TemplatesFolder
    End Function

    Friend Shared Function GetEnterpriseProjectsDefaultPath() As String
        Return My.Computer.FileSystem.CombinePath(GetDocumentsRoot, "Enterprise Projects")
    End Function

    ''' <summary>
    ''' Same three-mode rule, read from the live settings; Separate takes
    ''' DirectoryEnterpriseProjects.
    ''' </summary>
    Friend Shared Function GetEnterpriseProjectsPath() As String
        Dim projectFolder As String = ""
        With AppUserSettings.InstanceSettings
            If .DirectoryMode = UserSettings.DirectoryModeOptions.UseDefault Then
                projectFolder = GetEnterpriseProjectsDefaultPath()
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Parent Then
                projectFolder = IO.Path.Combine(.DirectoryParent, "Enterprise Projects")
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Separate Then
                projectFolder = .DirectoryEnterpriseProjects
            End If
        End With
        Return projectFolder
    End Function 'GetEnterpriseProjectsPath

    ''' <summary>
    ''' Drafts and Backups sit inside the enterprise projects folder, so they move with its
    ''' directory mode.
    ''' </summary>
    Friend Shared Function GetDraftsPath() As String
        Return My.Computer.FileSystem.CombinePath(GetEnterpriseProjectsPath, "Drafts")
    End Function 'GetDraftsPath

    Friend Shared Function GetBackupsPath() As String
        Return My.Computer.FileSystem.CombinePath(GetEnterpriseProjectsPath, "Backups")
    End Function 'GetBackupsPath

#End Region 'ProjectFolders

#Region "Messaging Folder"

    Friend Shared Function GetMessagingDefaultPath() As String
        Return My.Computer.FileSystem.CombinePath(GetDocumentsRoot, "Messaging")
    End Function

    ''' <summary>
    ''' Same three-mode rule for the messaging folder; Separate takes DirectoryMessaging.
    ''' </summary>
    Friend Shared Function GetMessagingPath() As String
        Dim string_ActionSheetFolder As String = ""
        With AppUserSettings.InstanceSettings
            If .DirectoryMode = UserSettings.DirectoryModeOptions.UseDefault Then
                string_ActionSheetFolder = GetMessagingDefaultPath()
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Parent Then
                string_ActionSheetFolder = IO.Path.Combine(.DirectoryParent, "Messaging")
            ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Separate Then
                string_ActionSheetFolder = .DirectoryMessaging
            End If
        End With
        Return string_ActionSheetFolder
    End Function

    ''' <summary>
    ''' IO.Path.Combine returns string_File unchanged when it is already a rooted path.
    ''' </summary>
    Friend Shared Function GetMessagingFilePath(ByVal string_File As String) As String
        Return IO.Path.Combine(GetMessagingPath, string_File)
    End Function

#End Region 'Messaging Folder

#Region "CommonApplicationData"

    ''' <summary>
    ''' Machine-wide data under CommonApplicationData\Calbezo\Hazop+\7.0, shared by all users.
    ''' </summary>
    Friend Shared Function GetCommonDataRoot() As String
        With My.Computer.FileSystem
            Dim Folder_Path As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            Folder_Path = .CombinePath(Folder_Path, "Calbezo")
            Folder_Path = .CombinePath(Folder_Path, ProductName)
            Folder_Path = .CombinePath(Folder_Path, ProductVersion)
            Return Folder_Path
        End With
    End Function 'GetCommonDataRoot

    ''' <summary>
    ''' Per-user data under the roaming ApplicationData folder, using the same Calbezo\Hazop+\7.0
    ''' layout.
    ''' </summary>
    Friend Shared Function GetUserDataRoot() As String
        With My.Computer.FileSystem
            Dim strFolderPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            strFolderPath = .CombinePath(strFolderPath, "Calbezo")
            strFolderPath = .CombinePath(strFolderPath, ProductName)
            strFolderPath = .CombinePath(strFolderPath, ProductVersion)
            Return strFolderPath
        End With
    End Function 'GetUserDataRoot

    ''' <summary>
    ''' Documents folder inside the machine-wide data root rather than the user's profile.
    ''' </summary>
    Friend Shared Function GetCommonDocumentsPath() As String
        Return My.Computer.FileSystem.CombinePath(GetCommonDataRoot, "My Documents")
    End Function 'GetCommonDocumentsPath

    ''' <summary>
    ''' The common user dictionaries and the common dictionaries are two separate folders in the
    ''' machine-wide data root.
    ''' </summary>
    Friend Shared Function GetCommonUserDictionariesPath() As String
        Return My.Computer.FileSystem.CombinePath(GetCommonDataRoot, "User Dictionaries")
    End Function

    Friend Shared Function GetCommonDictionariesPath() As String
        Return My.Computer.FileSystem.CombinePath(GetCommonDataRoot, "Dictionaries")
    End Function

#End Region 'CommonApplicationData

    ''' <summary>
    ''' Takes the file name from the path and cuts off as many characters as FileInfo reports for
    ''' the extension. For C:\data\report.v1.xml the name is report.v1.xml and the extension is
    ''' .xml, so report.v1 is returned; a name without an extension comes back whole.
    ''' </summary>
    Friend Shared Function GetFileNameWithoutExtension(ByVal string_File As String) As String
        With My.Computer.FileSystem
            Dim string_Name As String = .GetName(string_File)
            Dim fileInfo_File As System.IO.FileInfo = .GetFileInfo(string_File)
            string_Name = string_Name.Substring(0, string_Name.Length - fileInfo_File.Extension.Length)
            Return string_Name
        End With
    End Function

    ''' <summary>
    ''' The en-US and en-CA cultures use the US folder. Every other culture, including the invariant
    ''' culture with its empty name, uses ISO.
    ''' </summary>
    Friend Shared Function GetLocaleFolderName() As String
        If Globalization.CultureInfo.CurrentCulture.Name.ToLower = "en-us" Or Globalization.CultureInfo.CurrentCulture.Name.ToLower = "en-ca" Then
            Return "US"
        Else
            Return "ISO"
        End If
    End Function

    ''' <summary>
    ''' Tells the user that saving is blocked in demonstration mode, through ShowMessage.
    ''' </summary>
    Friend Shared Sub ShowDemoSaveBlocked()
        ShowMessage(Translation.TranslateText("The project cannot be saved in demonstration mode."))
    End Sub

    ''' <summary>
    ''' Restores a splitter from saved state. A saved distance of 0 or more is used first, then the
    ''' saved normal distance, then the 150 from Int_MaxFieldSizeReports. The normal distance is
    ''' copied even when it is -1, and the minimised flag is applied last. Any exception, such as a
    ''' distance the container will not accept, is swallowed, and whatever was already set stays in
    ''' place.
    ''' </summary>
    Friend Shared Sub ApplySplitterState(ByVal splitContainerEx As Reporting.SplitContainerEx, ByVal state As Calbezo.Hazop.ControlState)
        Try
            If state.SplitterDistance > -1 Then
                splitContainerEx.SplitterDistance = state.SplitterDistance
            ElseIf state.SplitterDistanceNormal > -1 Then
                splitContainerEx.SplitterDistance = state.SplitterDistanceNormal
            Else
                splitContainerEx.SplitterDistance = Int_MaxFieldSizeReports
            End If
            splitContainerEx.SplitterDistanceNormal = state.SplitterDistanceNormal
            splitContainerEx.Minimised = state.SplitterMinimised
        Catch
        End Try
    End Sub 'ApplySplitterState

#Region "SQL"

    ''' <summary>
    ''' Returns the text up to, but not including, the first NUL character, or the whole text when
    ''' there is none; abc, NUL, def gives abc. 8192 is only the builder's starting capacity, not a
    ''' length limit.
    ''' </summary>
    Friend Shared Function ReadNullTerminated(ByVal string_Text As String) As String
        Dim stringbuilder_Result As New StringBuilder(8192)
        For i As Integer = 0 To string_Text.Length - 1 Step 1
            If string_Text.Chars(i) = ChrW(0) Then
                Exit For
            Else
                stringbuilder_Result.Append(string_Text.Chars(i))
            End If
        Next i
        Return stringbuilder_Result.ToString
    End Function

    ''' <summary>
    ''' Trims whitespace from both ends, then drops every space character inside; interior tabs and
    ''' other whitespace are kept. For example, a space, a, space, b, tab gives ab.
    ''' </summary>
    Friend Shared Function StripSpaces(ByVal string_Text As String) As String
        Dim string_Result As String = ""
        Dim string_Working As String = string_Text.Trim
        For i As Integer = 0 To string_Working.Length - 1 Step 1
            If Not string_Working.Chars(i) = " "c Then
                string_Result = string_Result + CStr(string_Working.Chars(i))
            End If
        Next i
        Return string_Result
    End Function 'StripSpaces

    ''' <summary>
    ''' Only Nothing is changed, to an empty string; any other string, including an empty one, is
    ''' returned as it is.
    ''' </summary>
    Friend Shared Function NullToEmpty(ByVal stringIn As String) As String
        If stringIn Is Nothing Then
            Return ""
        Else
            Return stringIn
        End If
    End Function

    ''' <summary>
    ''' Puts a line break between items and none after the last one. An empty list gives an empty
    ''' string, and a single item comes back alone.
    ''' </summary>
    Friend Shared Function JoinLines(ByVal list As List(Of String)) As String
        Dim String_List As String = ""
        For i As Integer = 0 To list.Count - 1 Step 1
            String_List += list(i)
            If i < list.Count - 1 Then
                String_List += vbNewLine
            End If
        Next
        Return String_List
    End Function

    ''' <summary>
    ''' Returns the height of one line of the sample text in the given font, measured on a Graphics
    ''' created from the window handle and disposed by Using. The maximum width of 999 matters only
    ''' for wrapping, which TextFormatFlags.Default does not request.
    ''' </summary>
    Friend Shared Function MeasureSampleTextHeight(ByVal handle As IntPtr, ByVal textFont As Font) As Integer
        Using graphics_Measure As Graphics = Graphics.FromHwnd(handle)
            Return DataGridViewCell.MeasureTextHeight(graphics_Measure, "^_", textFont, 999, TextFormatFlags.Default)
        End Using
    End Function 'MeasureSampleTextHeight

#End Region 'SQL

#Region "Data Access Layer Reader / Writer"

    ''' <summary>
    ''' A database null reads as an empty string, so null and empty text cannot be told apart
    ''' afterwards.
    ''' </summary>
    Friend Shared Function GetStringByIndex(ByVal reader As Common.DbDataReader, ByVal int_Column As Integer) As String
        If reader.IsDBNull(int_Column) Then Return ""
        Return reader.GetString(int_Column)
    End Function 'GetStringByIndex

    ''' <summary>
    ''' Looks up the column's ordinal by name for both the null test and the read. Null reads as an
    ''' empty string, as in GetStringByIndex.
    ''' </summary>
    Friend Shared Function GetStringByName(ByVal reader As Common.DbDataReader, ByVal string_Column As String) As String
        If reader.IsDBNull(reader.GetOrdinal(string_Column)) Then Return ""
        Return reader.GetString(reader.GetOrdinal(string_Column))
    End Function 'GetStringByName

    ''' <summary>
    ''' There is no null check here; the read is left to the reader's own handling of a null column.
    ''' </summary>
    Friend Shared Function GetInt32ByName(ByVal reader As Common.DbDataReader, ByVal string_Column As String) As Integer
        Return reader.GetInt32(reader.GetOrdinal(string_Column))
    End Function 'GetInt32ByName

    ''' <summary>
    ''' Reads a 16-bit column and widens it to Integer.
    ''' </summary>
    Friend Shared Function GetInt16ByName(ByVal reader As Common.DbDataReader, ByVal string_Column As String) As Integer
        Return reader.GetInt16(reader.GetOrdinal(string_Column))
    End Function 'GetInt16ByName

    Friend Shared Function GetInt32ByIndex(ByVal reader As Common.DbDataReader, ByVal int_Column As Integer) As Integer
        Return reader.GetInt32(int_Column)
    End Function 'GetInt32ByIndex

    ''' <summary>
    ''' A null column reads as -1; any other value is returned as a 64-bit integer.
    ''' </summary>
    Friend Shared Function GetInt64OrMinusOne(ByVal reader As Common.DbDataReader, ByVal string_Column As String) As Long
        If reader.IsDBNull(reader.GetOrdinal(string_Column)) Then
            Return -1
        Else
            Return reader.GetInt64(reader.GetOrdinal(string_Column))
        End If
    End Function

    Friend Shared Function GetBooleanByName(ByVal reader As Common.DbDataReader, ByVal string_Column As String) As Boolean
        Return reader.GetBoolean(reader.GetOrdinal(string_Column))
    End Function 'GetBooleanByName

    ''' <summary>
    ''' In VB, CLng of a Boolean gives -1 for True and 0 for False, so True reads as -1, not 1.
    ''' </summary>
    Friend Shared Function GetBooleanAsInt64(ByVal reader As Common.DbDataReader, ByVal int_Column As Integer) As Long
        Return CLng(reader.GetBoolean(int_Column))
    End Function 'GetBooleanAsInt64

    ''' <summary>
    ''' Reads the raw value and converts it with CType, so a column stored as Double or Decimal
    ''' still gives a Single, rounded to Single precision.
    ''' </summary>
    Friend Shared Function GetSingleByName(ByVal reader As Common.DbDataReader, ByVal string_Column As String) As Single
        Return CType(reader.GetValue(reader.GetOrdinal(string_Column)), Single)
    End Function 'GetSingleByName

    Friend Shared Function GetDoubleByName(ByVal reader As Common.DbDataReader, ByVal string_Column As String) As Double
        Return reader.GetDouble(reader.GetOrdinal(string_Column))
    End Function

    Friend Shared Function GetDateTimeByIndex(ByVal reader As Common.DbDataReader, ByVal int_Column As Integer) As DateTime
        Return reader.GetDateTime(int_Column)
    End Function

    Friend Shared Function GetDateTimeByName(ByVal reader As Common.DbDataReader, ByVal string_Column As String) As DateTime
        Return reader.GetDateTime(reader.GetOrdinal(string_Column))
    End Function

    ''' <summary>
    ''' Empties the second panel through ClearControls, disposing every control in it.
    ''' </summary>
    Friend Shared Sub ClearSplitPanel2(ByVal splitContainerValue As SplitContainer)
        ClearControls(splitContainerValue.Panel2.Controls)
    End Sub 'ClearSplitPanel2

    ''' <summary>
    ''' Disposing a child removes it from its parent's collection, so the loop walks down from the
    ''' last index; counting up would skip every other control. Clear then empties anything still
    ''' listed.
    ''' </summary>
    Friend Shared Sub ClearControls(ByVal controls As Control.ControlCollection)
        For i As Integer = controls.Count - 1 To 0 Step -1
            controls(i).Dispose()
        Next
        controls.Clear()
    End Sub

    ''' <summary>
    ''' Rows without a Tag carry their own italic font, released once the rows are gone.
    ''' </summary>
    Friend Shared Sub ClearListItems(ByVal lvw As ListView)
        ' Fonts are collected before the items are cleared and disposed only afterwards, so no
        ' item still in the list refers to a disposed font.
        Dim fonts As New List(Of Font)
        For Each lvwItem As ListViewItem In lvw.Items
            ' Items that carry a Tag are left out, so their fonts are not disposed here.
            If lvwItem.Tag Is Nothing Then fonts.Add(lvwItem.Font)
        Next
        lvw.Items.Clear()
        For Each fnt As Font In fonts
            fnt.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Disables the control and then each descendant, depth first. ShowHostedControl calls this
    ''' before it disposes the top control.
    ''' </summary>
    Private Shared Sub ShutDownControl(ByVal controlParent As Control)
        controlParent.Enabled = False
        For Each childControl As Control In controlParent.Controls
            ShutDownControl(childControl)
        Next
    End Sub 'ShutDownControl

#End Region 'Data Access Layer

#Region "CheckControlHasFocus"

    ''' <summary>
    ''' Searches the control tree for a focused control that accepts typed text: a TextBox, a
    ''' ComboBox that is not a DropDownList, or a DateTimePicker. The children of those three types
    ''' are not searched. It returns True at the first focused match and False when none is found.
    ''' </summary>
    Friend Shared Function HasFocusedTextInput(ByVal Control_Parent As Control) As Boolean
        If TypeOf Control_Parent Is TextBox Then
            If CType(Control_Parent, TextBox).Focused Then Return True
        ElseIf TypeOf Control_Parent Is ComboBox Then
            Dim comboBox_Parent As ComboBox = CType(Control_Parent, ComboBox)
            If Not comboBox_Parent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList And comboBox_Parent.Focused Then Return True
        ElseIf TypeOf Control_Parent Is DateTimePicker Then
            If CType(Control_Parent, DateTimePicker).Focused Then Return True
        Else
            Dim childControl As Control
            For Each childControl In Control_Parent.Controls
                If HasFocusedTextInput(childControl) Then Return True
            Next
        End If
        Return False
    End Function 'HasFocusedTextInput

#End Region 'CheckControlHasFocus

    ''' <summary>
    ''' True only when every bit of int_Keys is set in keyData. Keys.Control Or Keys.S passes a test
    ''' for Keys.Control, but Keys.Control alone fails a test for Keys.Control Or Keys.Shift.
    ''' </summary>
    Friend Shared Function HasKeyFlag(ByVal keyData As Keys, ByVal int_Keys As Integer) As Boolean
        If (keyData And int_Keys) = int_Keys Then
            Return True
        Else
            Return False
        End If
    End Function 'HasKeyFlag

End Class 'AppUtilities
