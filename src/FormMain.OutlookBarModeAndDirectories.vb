' Declares the outlook bar modes and two delegate types for the main form, and makes sure the
' user's document folders exist. EnsureDirectories reads the directory mode from the user settings
' and builds two parallel arrays: destination folders and source folders under the common
' documents path. It then walks the destinations by index, creates any that are missing, and has
' the given FileCopier copy the matching source contents into them. Copying runs for every folder
' when the update-on-startup or first-run setting is on; otherwise it runs only for folders just
' created.
Imports System
Imports System.Linq

Imports System.Drawing
Imports System.Windows.Forms
Imports Calbezo.SharedClass
Imports System.IO



Imports Calbezo.Hazop.Forms
Imports Calbezo.Hazop.Reports
Imports Calbezo.Reporting
Imports Calbezo.SharedApplication

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form
    Implements IPrintParent

    ''' <summary>
    ''' Members without explicit values count up from Setup = 0 to Actions = 11, while Parameters is
    ''' set apart at 112.
    ''' </summary>
    Public Enum OutlookBarMode As Integer
        Setup
        Messaging
        Summary
        Personnel
        Sessions
        Drawings
        Nodes
        Deviations
        RiskRanking
        Study
        Analysis
        Actions

        Parameters = 112
    End Enum

    Public Delegate Sub UpdateSplashStatusEventHandler(ByVal Sender As Object, ByVal Title As String, ByVal Text As String)
    Public Delegate Function ScreenLocationDelegate() As Rectangle

    Private Sub EnsureDirectories(ByVal copier As FileCopier)
        ' Both arrays start empty, so a directory mode not handled below leaves nothing to create
        ' or copy.
        Dim listOfUserDirectoryPaths() As String = New String() {}
        Dim listOfUserDirectories() As String = New String() {}

        With AppUserSettings.InstanceSettings
            Select Case .DirectoryMode
                Case UserSettings.DirectoryModeOptions.UseDefault, UserSettings.DirectoryModeOptions.Parent
                    ' Default and Parent modes copy the whole common documents folder into one
                    ' destination.
                    listOfUserDirectoryPaths = New String() {AppUtilities.GetCommonDocumentsPath()}
                    If .DirectoryMode = UserSettings.DirectoryModeOptions.UseDefault Then
                        listOfUserDirectories = New String() {AppUtilities.GetDocumentsRoot()}
                    ElseIf .DirectoryMode = UserSettings.DirectoryModeOptions.Parent Then
                        listOfUserDirectories = New String() {.DirectoryParent}
                    End If

                Case UserSettings.DirectoryModeOptions.Separate
                    ' These seven names must stay in the same order as the seven settings below,
                    ' because index i of one array is copied into index i of the other.
                    listOfUserDirectoryPaths = New String() {"Projects", "Libraries", "Templates", "Reports", "Messaging", "Enterprise Projects", "Enterprise Reports"}
                    listOfUserDirectories = New String() {.DirectoryProjects, _
                                                          .DirectoryLibraries, _
                                                          .DirectoryTemplates, _
                                                          .DirectoryReports, _
                                                          .DirectoryMessaging, _
                                                          .DirectoryEnterpriseProjects, _
                                                          .DirectoryEnterpriseReports}
                    ' Turns each bare name into a full path, so Reports becomes the common
                    ' documents path combined with Reports.
                    For directoryCount As Integer = 0 To (listOfUserDirectoryPaths.Count - 1)
                        listOfUserDirectoryPaths(directoryCount) = System.IO.Path.Combine(AppUtilities.GetCommonDocumentsPath(), listOfUserDirectoryPaths(directoryCount))
                    Next
            End Select

            For directoryCount As Integer = 0 To (listOfUserDirectories.Count - 1)
                Dim directoryIsNew As Boolean = False
                If (Directory.Exists(listOfUserDirectories(directoryCount)) = False) Then
                    directoryIsNew = True
                    System.IO.Directory.CreateDirectory(listOfUserDirectories(directoryCount))
                End If

                ' When either setting is on, existing folders are refreshed too; otherwise only a
                ' folder created just above receives the source contents.
                If (AppUserSettings.InstanceSettings.UpdateMyDocumentsOnStartUp = True Or AppUserSettings.InstanceSettings.IsFirstRun61 = True) Then
                    copier.CopyDirectoryContents(listOfUserDirectoryPaths(directoryCount), listOfUserDirectories(directoryCount), False)
                ElseIf (directoryIsNew = True) Then
                    copier.CopyDirectoryContents(listOfUserDirectoryPaths(directoryCount), listOfUserDirectories(directoryCount), False)
                End If
            Next
        End With
    End Sub

End Class
