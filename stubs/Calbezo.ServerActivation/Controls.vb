' Stands in for the activation, return, repair, borrow and status controls of Calbezo.ServerActivation
' (FlexNet Publisher). Plain UserControls: each offers its one action, and the action is always refused.
Imports System.Windows.Forms

Namespace Calbezo.ServerActivation

    ''' <summary>One labelled input and one button; pressing the button reports the refusal.</summary>
    Public Class ControlLicenseAction
        Inherits UserControl

        Public Event UpdateStatus(ByVal Message As String)
        Public Event ClearStatus()

        Protected ReadOnly lblPrompt As New Label With {.AutoSize = True, .Location = New Drawing.Point(8, 12)}
        Protected ReadOnly txtInput As New TextBox With {.Location = New Drawing.Point(8, 32), .Width = 300}
        Protected ReadOnly btnAction As New Button With {.Location = New Drawing.Point(8, 62), .Width = 100}
        Protected ReadOnly lblResult As New Label With {.AutoSize = True, .Location = New Drawing.Point(8, 96)}
        Protected Sub New(ByVal prompt As String, ByVal action As String)
            lblPrompt.Text = prompt
            btnAction.Text = action
            Controls.AddRange(New Control() {lblPrompt, txtInput, btnAction, lblResult})
            AddHandler btnAction.Click, AddressOf ActionClick
        End Sub

        Public Sub LoadData(ByVal mode As Activation.TrustedStorageMode)
            lblResult.Text = ""
        End Sub

        Public Sub LoadData(ByVal licenseServer As String)
            txtInput.Text = licenseServer
            lblResult.Text = ""
        End Sub

        Private Sub ActionClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent ClearStatus()
            lblResult.Text = btnAction.Text & ": " & Activation.RefusalText
            RaiseEvent UpdateStatus(lblResult.Text & vbCrLf)
        End Sub
    End Class

    Public Class ControlWebActivate
        Inherits ControlLicenseAction
        Public Sub New()
            MyBase.New("Activation ID", "Activate")
        End Sub
    End Class

    Public Class ControlFileActivate
        Inherits ControlLicenseAction
        Public Sub New()
            MyBase.New("Activation response file", "Activate")
        End Sub
    End Class

    Public Class ControlShortCodeActivate
        Inherits ControlLicenseAction
        Public Sub New()
            MyBase.New("Short code response", "Activate")
        End Sub
    End Class

    Public Class ControlWebReturn
        Inherits ControlLicenseAction
        Public Sub New()
            MyBase.New("Fulfillment ID", "Return")
        End Sub
    End Class

    Public Class ControlFileReturn
        Inherits ControlLicenseAction
        Public Sub New()
            MyBase.New("Return response file", "Return")
        End Sub
    End Class

    Public Class ControlWebRepair
        Inherits ControlLicenseAction
        Public Sub New()
            MyBase.New("Fulfillment ID", "Repair")
        End Sub
    End Class

    Public Class ControlFileRepair
        Inherits ControlLicenseAction
        Public Sub New()
            MyBase.New("Repair response file", "Repair")
        End Sub
    End Class

    Public Class ControlShortCodeReturnRepair
        Inherits ControlLicenseAction
        Public Sub New()
            MyBase.New("Short code response", "Return")
        End Sub

        Public Overloads Sub LoadData(ByVal repair As Boolean, ByVal mode As Activation.TrustedStorageMode)
            btnAction.Text = If(repair, "Repair", "Return")
            LoadData(mode)
        End Sub
    End Class

    Public Class ControlBorrowActivate
        Inherits ControlLicenseAction
        Public Sub New()
            MyBase.New("Licence server", "Borrow")
        End Sub
    End Class

    Public Class ControlBorrowReturn
        Inherits ControlLicenseAction
        Public Sub New()
            MyBase.New("Licence server", "Return")
        End Sub
    End Class

    ''' <summary>Lists the licences in trusted storage: there are none here.</summary>
    Public Class ControlStatus
        Inherits UserControl

        Private ReadOnly lstStatus As New ListBox With {.Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(lstStatus)
        End Sub

        Public Sub LoadData(ByVal mode As Activation.TrustedStorageMode)
            lstStatus.Items.Clear()
            lstStatus.Items.Add("No licences are held in trusted storage.")
        End Sub
    End Class

End Namespace
