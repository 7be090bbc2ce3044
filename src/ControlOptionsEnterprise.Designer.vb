<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlOptionsEnterprise
    Inherits ControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnTestConnection = New System.Windows.Forms.Button()
        Me.grpDifferencing = New System.Windows.Forms.GroupBox()
        Me.txtDifferencingScheme = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDifferencingPort = New Calbezo.Hazop.TextboxErr()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDifferencingHost = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbDifferencingBindingName = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grpServer = New System.Windows.Forms.GroupBox()
        Me.txtServerScheme = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtServerUserPrincipalName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtServerPort = New Calbezo.Hazop.TextboxErr()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtServerHost = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbServerBindingName = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDownloadBufferSize = New Calbezo.Hazop.TextboxErr()
        Me.txtUploadBufferSize = New Calbezo.Hazop.TextboxErr()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.grpInfo = New System.Windows.Forms.GroupBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpDifferencing.SuspendLayout()
        Me.grpServer.SuspendLayout()
        Me.grpInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnTestConnection, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.grpDifferencing, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.grpServer, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.grpInfo, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(888, 478)
        Me.TableLayoutPanel1.TabIndex = 9
        '
        'btnTestConnection
        '
        Me.btnTestConnection.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnTestConnection.Location = New System.Drawing.Point(3, 453)
        Me.btnTestConnection.Name = "btnTestConnection"
        Me.btnTestConnection.Size = New System.Drawing.Size(141, 22)
        Me.btnTestConnection.TabIndex = 3
        Me.btnTestConnection.Text = "Test Connection"
        Me.btnTestConnection.UseVisualStyleBackColor = True
        '
        'grpDifferencing
        '
        Me.grpDifferencing.Controls.Add(Me.txtDifferencingScheme)
        Me.grpDifferencing.Controls.Add(Me.Label8)
        Me.grpDifferencing.Controls.Add(Me.txtDifferencingPort)
        Me.grpDifferencing.Controls.Add(Me.Label4)
        Me.grpDifferencing.Controls.Add(Me.txtDifferencingHost)
        Me.grpDifferencing.Controls.Add(Me.Label5)
        Me.grpDifferencing.Controls.Add(Me.cmbDifferencingBindingName)
        Me.grpDifferencing.Controls.Add(Me.Label6)
        Me.grpDifferencing.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDifferencing.Location = New System.Drawing.Point(3, 237)
        Me.grpDifferencing.Name = "grpDifferencing"
        Me.grpDifferencing.Size = New System.Drawing.Size(882, 154)
        Me.grpDifferencing.TabIndex = 1
        Me.grpDifferencing.TabStop = False
        Me.grpDifferencing.Text = "Differencing"
        '
        'txtDifferencingScheme
        '
        Me.txtDifferencingScheme.Location = New System.Drawing.Point(206, 48)
        Me.txtDifferencingScheme.Name = "txtDifferencingScheme"
        Me.txtDifferencingScheme.Size = New System.Drawing.Size(135, 20)
        Me.txtDifferencingScheme.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(15, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(185, 23)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Scheme (blank for default):"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDifferencingPort
        '
        Me.txtDifferencingPort.Location = New System.Drawing.Point(206, 101)
        Me.txtDifferencingPort.Name = "txtDifferencingPort"
        Me.txtDifferencingPort.Size = New System.Drawing.Size(135, 20)
        Me.txtDifferencingPort.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(15, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(185, 23)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Port:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDifferencingHost
        '
        Me.txtDifferencingHost.Location = New System.Drawing.Point(206, 75)
        Me.txtDifferencingHost.Name = "txtDifferencingHost"
        Me.txtDifferencingHost.Size = New System.Drawing.Size(135, 20)
        Me.txtDifferencingHost.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(15, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(185, 23)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Host:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbDifferencingBindingName
        '
        Me.cmbDifferencingBindingName.FormattingEnabled = True
        Me.cmbDifferencingBindingName.Location = New System.Drawing.Point(206, 19)
        Me.cmbDifferencingBindingName.Name = "cmbDifferencingBindingName"
        Me.cmbDifferencingBindingName.Size = New System.Drawing.Size(134, 21)
        Me.cmbDifferencingBindingName.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(11, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(188, 23)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Binding name:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'grpServer
        '
        Me.grpServer.AutoSize = True
        Me.grpServer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpServer.Controls.Add(Me.txtServerScheme)
        Me.grpServer.Controls.Add(Me.Label7)
        Me.grpServer.Controls.Add(Me.txtServerUserPrincipalName)
        Me.grpServer.Controls.Add(Me.Label3)
        Me.grpServer.Controls.Add(Me.txtServerPort)
        Me.grpServer.Controls.Add(Me.Label2)
        Me.grpServer.Controls.Add(Me.txtServerHost)
        Me.grpServer.Controls.Add(Me.Label1)
        Me.grpServer.Controls.Add(Me.cmbServerBindingName)
        Me.grpServer.Controls.Add(Me.Label9)
        Me.grpServer.Controls.Add(Me.txtDownloadBufferSize)
        Me.grpServer.Controls.Add(Me.txtUploadBufferSize)
        Me.grpServer.Controls.Add(Me.Label10)
        Me.grpServer.Controls.Add(Me.Label11)
        Me.grpServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpServer.Location = New System.Drawing.Point(3, 3)
        Me.grpServer.Name = "grpServer"
        Me.grpServer.Size = New System.Drawing.Size(882, 228)
        Me.grpServer.TabIndex = 0
        Me.grpServer.TabStop = False
        Me.grpServer.Text = "Server"
        '
        'txtServerScheme
        '
        Me.txtServerScheme.Location = New System.Drawing.Point(206, 46)
        Me.txtServerScheme.Name = "txtServerScheme"
        Me.txtServerScheme.Size = New System.Drawing.Size(135, 20)
        Me.txtServerScheme.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(15, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(185, 23)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Scheme (blank for default):"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtServerUserPrincipalName
        '
        Me.txtServerUserPrincipalName.Location = New System.Drawing.Point(205, 127)
        Me.txtServerUserPrincipalName.Name = "txtServerUserPrincipalName"
        Me.txtServerUserPrincipalName.Size = New System.Drawing.Size(198, 20)
        Me.txtServerUserPrincipalName.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(14, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(185, 23)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "User principal name:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtServerPort
        '
        Me.txtServerPort.Location = New System.Drawing.Point(205, 101)
        Me.txtServerPort.Name = "txtServerPort"
        Me.txtServerPort.Size = New System.Drawing.Size(135, 20)
        Me.txtServerPort.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(14, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(185, 23)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Port:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtServerHost
        '
        Me.txtServerHost.Location = New System.Drawing.Point(205, 74)
        Me.txtServerHost.Name = "txtServerHost"
        Me.txtServerHost.Size = New System.Drawing.Size(135, 20)
        Me.txtServerHost.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(185, 23)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Host:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbServerBindingName
        '
        Me.cmbServerBindingName.FormattingEnabled = True
        Me.cmbServerBindingName.Location = New System.Drawing.Point(205, 17)
        Me.cmbServerBindingName.Name = "cmbServerBindingName"
        Me.cmbServerBindingName.Size = New System.Drawing.Size(134, 21)
        Me.cmbServerBindingName.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(188, 23)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Binding name:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDownloadBufferSize
        '
        Me.txtDownloadBufferSize.Location = New System.Drawing.Point(205, 162)
        Me.txtDownloadBufferSize.Name = "txtDownloadBufferSize"
        Me.txtDownloadBufferSize.Size = New System.Drawing.Size(135, 20)
        Me.txtDownloadBufferSize.TabIndex = 5
        '
        'txtUploadBufferSize
        '
        Me.txtUploadBufferSize.Location = New System.Drawing.Point(205, 186)
        Me.txtUploadBufferSize.Name = "txtUploadBufferSize"
        Me.txtUploadBufferSize.Size = New System.Drawing.Size(135, 20)
        Me.txtUploadBufferSize.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(11, 189)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(188, 23)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Upload buffer size (bytes):"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(14, 165)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(185, 23)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Download buffer size (bytes):"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'grpInfo
        '
        Me.grpInfo.AutoSize = True
        Me.grpInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.grpInfo.Controls.Add(Me.lblInfo)
        Me.grpInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpInfo.Location = New System.Drawing.Point(3, 397)
        Me.grpInfo.Name = "grpInfo"
        Me.grpInfo.Size = New System.Drawing.Size(882, 50)
        Me.grpInfo.TabIndex = 2
        Me.grpInfo.TabStop = False
        Me.grpInfo.Text = "Information"
        Me.grpInfo.Visible = False
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(11, 21)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(39, 13)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Label7"
        '
        'ControlOptionsEnterprise
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlOptionsEnterprise"
        Me.Size = New System.Drawing.Size(888, 478)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.grpDifferencing.ResumeLayout(False)
        Me.grpDifferencing.PerformLayout()
        Me.grpServer.ResumeLayout(False)
        Me.grpServer.PerformLayout()
        Me.grpInfo.ResumeLayout(False)
        Me.grpInfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpDifferencing As System.Windows.Forms.GroupBox
    Friend WithEvents txtDifferencingPort As Calbezo.Hazop.TextboxErr
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDifferencingHost As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbDifferencingBindingName As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents grpServer As System.Windows.Forms.GroupBox
    Friend WithEvents txtServerUserPrincipalName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtServerPort As Calbezo.Hazop.TextboxErr
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtServerHost As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbServerBindingName As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDownloadBufferSize As Calbezo.Hazop.TextboxErr
    Friend WithEvents txtUploadBufferSize As Calbezo.Hazop.TextboxErr
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnTestConnection As System.Windows.Forms.Button
    Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents txtDifferencingScheme As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtServerScheme As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label

End Class
