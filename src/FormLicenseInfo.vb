' Shows a dialog that fills the list box with either user checkout information or license details,
' depending on the mode given to the constructor. The constructor stores the mode and the license
' context, then builds the controls. The Load handler reads the license data from the context once
' and walks its entries, adding translated lines to lstInfo. An exception raised while loading is
' shown in a dialog and does not escape the handler.
Imports System.Windows.Forms

Partial Friend Class FormLicenseInfo

#Region "Member Variables"

    ''' <summary>
    ''' Selects the Load branch: Users lists checkouts per feature, and any other value lists
    ''' license details.
    ''' </summary>
    Friend Enum LicenseMode
        Users = 0
        Licenses = 1
    End Enum

    Private m_mode As LicenseMode
    Private m_context As LicenseContext

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Mode and context are stored here because the Load handler reads both.
    ''' </summary>
    Friend Sub New(ByVal mode As LicenseMode, ByVal context As LicenseContext)
        Me.m_mode = mode
        Me.m_context = context
        Me.InitializeComponent()

        Global.Calbezo.Reporting.Service.SetFormLanguage(Me, False)
    End Sub

#End Region

    Private Sub FormLicenseInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Repaints the form before the license query runs.
            Refresh()

            Dim data As LicenseData = m_context.GetLicenseData()


            If m_mode = FormLicenseInfo.LicenseMode.Users Then
                Text = Global.Calbezo.Hazop.Translation.TranslateText("User Information")

                For Each entry As LicenseEntry In data.Entries
                    ' Entries that are not enabled add no lines at all.
                    If entry.Status.IsEnabled() Then

                        lstInfo.Items.Add(Global.Calbezo.Hazop.Translation.TranslateText("Feature") + " " + entry.Feature.Name)
                        lstInfo.Items.Add(" ")

                        ' Standalone licenses skip the user query and get a single explanatory
                        ' line.
                        If entry.Status.IsStandalone() = False Then
                            If data.BeginUserQuery(entry.Feature.Id) = True Then
                                Dim moreUsers As Boolean = True
                                Dim checkout As New LicenseData.UserCheckout()
                                Dim userCount As Integer = 0
                                ' The cursor is advanced before each read. A nonzero Result with
                                ' an empty user name is skipped without counting it. Only a zero
                                ' Result ends the loop.
                                While moreUsers
                                    data.NextUser()
                                    data.GetUser(checkout)
                                    If checkout.Result <> 0 Then
                                        If checkout.GetUserName() <> "" Then
                                            ' CheckoutTime counts seconds from 1 Jan 1970. For
                                            ' example, 86400 gives 2 Jan 1970 00:00. ToLocalTime
                                            ' then treats that unspecified-kind value as UTC and
                                            ' shifts it to local time.
                                            Dim dateTime As New DateTime(1970, 1, 1)
                                            Dim t As DateTime = dateTime.AddSeconds(checkout.CheckoutTime)
                                            Dim time As DateTime = t.ToLocalTime()
                                            lstInfo.Items.Add(vbTab + Global.Calbezo.Hazop.Translation.TranslateText("Checked out by") + " " + checkout.GetUserName() + " " + Global.Calbezo.Hazop.Translation.TranslateText("on") + " " + checkout.GetHostName() + " at " + time.ToShortDateString() + " " + time.ToShortTimeString() + ".")
                                            userCount += 1
                                        End If
                                    Else
                                        moreUsers = False
                                    End If
                                End While
                                ' Every feature block ends with a blank line. A "No users." line
                                ' comes first when no named checkout was counted.
                                If userCount = 0 Then
                                    lstInfo.Items.Add(vbTab + Global.Calbezo.Hazop.Translation.TranslateText("No users."))
                                    lstInfo.Items.Add(String.Empty)
                                Else
                                    lstInfo.Items.Add(String.Empty)
                                End If
                            Else
                                ' When the query cannot start, "No users." is added without the
                                ' tab indent used inside the loop.
                                lstInfo.Items.Add(Global.Calbezo.Hazop.Translation.TranslateText("No users."))
                                lstInfo.Items.Add(String.Empty)
                            End If
                        Else
                            lstInfo.Items.Add(vbTab + Global.Calbezo.Hazop.Translation.TranslateText("This is a standalone license and no user information is available."))
                            lstInfo.Items.Add(String.Empty)
                        End If
                    End If
                Next
            Else
                Text = Global.Calbezo.Hazop.Translation.TranslateText("License Information")

                For Each entry As LicenseEntry In data.Entries
                    Dim moreFeatures As Boolean = True
                    Dim details As New LicenseData.LicenseDetails()
                    ' The first details record is read before the Do loop. Because the test comes
                    ' after the body, that record is always printed, even if its Result is zero.
                    If data.BeginFeatureQuery(entry.Feature.Id) = True Then
                        data.GetFeatureDetails(details)
                        Do
                            ' LicenseType 1 is labelled as an increment. Every other value is
                            ' labelled as a feature.
                            If details.LicenseType = 1 Then
                                lstInfo.Items.Add(Global.Calbezo.Hazop.Translation.TranslateText("Increment") + " " + entry.Feature.Name)
                            Else
                                lstInfo.Items.Add(Global.Calbezo.Hazop.Translation.TranslateText("Feature") + " " + entry.Feature.Name)
                            End If
                            lstInfo.Items.Add(String.Empty)
                            lstInfo.Items.Add(vbTab + Global.Calbezo.Hazop.Translation.TranslateText("License Server") + " = " + entry.Status.GetServerName())
                            lstInfo.Items.Add(vbTab + Global.Calbezo.Hazop.Translation.TranslateText("Version") + " = " + details.GetVersion())
                            ' This exact expiry string is shown as "Permanent" instead of a date.
                            If details.GetExpiryDate() = "1-jan-0" Then
                                lstInfo.Items.Add(vbTab + Global.Calbezo.Hazop.Translation.TranslateText("Permanent"))
                            Else
                                lstInfo.Items.Add(vbTab + Global.Calbezo.Hazop.Translation.TranslateText("Expiry Date") + " = " + details.GetExpiryDate())
                            End If
                            lstInfo.Items.Add(vbTab + Global.Calbezo.Hazop.Translation.TranslateText("Number of Users") + " = " + details.UserCount.ToString())
                            lstInfo.Items.Add(String.Empty)
                            ' The next record for the same feature id is read after the cursor
                            ' moves. A zero Result stops the loop.
                            data.NextFeature(entry.Feature.Id)

                            data.GetFeatureDetails(details)
                            If details.Result = 0 Then
                                moreFeatures = False
                            End If
                        Loop While moreFeatures
                    End If
                Next
            End If
            data = Nothing
        Catch exception_0 As Exception
            ' Lines added before the failure stay in the list.
            AppUtilities.ShowExceptionDialog(exception_0)
        End Try
    End Sub


End Class
