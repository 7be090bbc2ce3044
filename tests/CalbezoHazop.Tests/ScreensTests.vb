Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Calbezo.Hazop

''' <summary>
''' The editing screens as the main form hosts them: a new empty project, the outlook-bar item
''' selected, then the screen's own Edit menu commands and Undo. Each test runs on its own UI
''' thread, where a timer answers every dialog the program raises and keeps its text.
''' </summary>
Public Class ScreensTests

    Private Shared Sub OnUiThread(ByVal work As Action(Of FormMain, List(Of String)))
        Dim failure As Exception = Nothing
        Dim thread As New Thread(
            Sub()
                Dim dialogs As New List(Of String)
                Dim dismisser As New System.Windows.Forms.Timer With {.Interval = 300}
                AddHandler dismisser.Tick, Sub() CloseDialogs(dialogs)
                dismisser.Start()
                Dim main As FormMain = Nothing
                Try
                    main = Global.Calbezo.Hazop.My.MyProject.Forms.FormMain
                    main.Show()
                    Application.DoEvents()
                    main.mnuHazopFileNewProject.PerformClick()
                    work(main, dialogs)
                    Assert.DoesNotContain(dialogs, Function(text) text.Contains("Exception"))
                Catch ex As Exception
                    failure = ex
                Finally
                    dismisser.Dispose()
                    If main IsNot Nothing AndAlso Not main.IsDisposed Then
                        ActiveStudy(main).Modified = False
                        main.Dispose()
                    End If
                End Try
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        thread.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Shared Sub CloseDialogs(ByVal dialogs As List(Of String))
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If dialog.Modal OrElse dialog.GetType().Name = "MessageBoxForm" Then
                Dim texts = From field In dialog.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                            Where field.FieldType Is GetType(String) Select CStr(field.GetValue(dialog))
                dialogs.Add(dialog.Text & ": " & String.Join(" ", texts))
                dialog.DialogResult = If(dialogs.Last.Contains("?"), DialogResult.Yes, DialogResult.Cancel)
                dialog.Close()
            End If
        Next
    End Sub

    Private Shared Function ActiveStudy(ByVal main As FormMain) As Data.Hazop
        Return CType(GetType(FormMain).GetField("ActiveHazop", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), Data.Hazop)
    End Function

    ''' <summary>Selects an outlook-bar item as a click on it does, and returns the hosted screen.</summary>
    Private Shared Function Show(Of T As Control)(ByVal main As FormMain, ByVal mode As FormMain.OutlookBarMode) As T
        Dim index As Integer = 0
        While CInt(main.olbControl.Items(index).Key) <> mode
            index += 1
        End While
        main.olbControl.SelectedIndex = index
        Application.DoEvents()
        Return Assert.IsType(Of T)(main.pnlControls.Controls(0))
    End Function

    Private Shared Sub Undo(ByVal main As FormMain)
        main.mnuHazopEditUndo.PerformClick()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub PersonnelAddsCompanyAndPersonDeletesAndUndoes()
        OnUiThread(
            Sub(main, dialogs)
                Dim screen = Show(Of ControlCompanies)(main, FormMain.OutlookBarMode.Personnel)
                Dim study = ActiveStudy(main)
                main.mnuHazopEditAdd.PerformClick()
                main.mnuHazopEditAdd2.PerformClick()
                Assert.Equal(1, study.Companies.Count)
                Assert.Equal(1, study.Persons.Count)
                Assert.IsType(Of ControlPerson)(screen.splSplit.Panel2.Controls(0))

                main.mnuHazopEditDelete.PerformClick()
                Assert.Equal(0, study.Persons.Count)
                Console.WriteLine("SEL=" & If(screen.tvwTree.SelectedNode Is Nothing, "nothing", screen.tvwTree.SelectedNode.Text))
                Assert.IsNotType(Of ControlPerson)(If(screen.splSplit.Panel2.Controls.Cast(Of Control).FirstOrDefault, New Control))

                Undo(main)
                Assert.Equal(1, ActiveStudy(main).Persons.Count)
            End Sub)
    End Sub

End Class
