<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplash
    Inherits System.Windows.Forms.Form

    'フォームが破棄されるときにアンマネージ コードのクリーンアップを実行するために
    'オーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 次のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplash))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSYSMODE = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblClientID = New System.Windows.Forms.Label()
        Me.lblLicenseTo = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblCopylight = New System.Windows.Forms.Label()
        Me.lblPWD = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblTradeMark = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSYSMODE)
        Me.Panel1.Controls.Add(Me.lblVersion)
        Me.Panel1.Controls.Add(Me.lblClientID)
        Me.Panel1.Controls.Add(Me.lblLicenseTo)
        Me.Panel1.Controls.Add(Me.txtPassword)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblCopylight)
        Me.Panel1.Controls.Add(Me.lblPWD)
        Me.Panel1.Controls.Add(Me.lblTitle)
        Me.Panel1.Controls.Add(Me.lblTradeMark)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(409, 367)
        Me.Panel1.TabIndex = 0
        '
        'lblSYSMODE
        '
        Me.lblSYSMODE.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblSYSMODE.ForeColor = System.Drawing.Color.Navy
        Me.lblSYSMODE.Location = New System.Drawing.Point(29, 122)
        Me.lblSYSMODE.Name = "lblSYSMODE"
        Me.lblSYSMODE.Size = New System.Drawing.Size(279, 18)
        Me.lblSYSMODE.TabIndex = 18
        Me.lblSYSMODE.Text = "[Headquarters System]"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.SystemColors.Control
        Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion.Location = New System.Drawing.Point(249, 103)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.Size = New System.Drawing.Size(147, 24)
        Me.lblVersion.TabIndex = 17
        Me.lblVersion.Text = "Ver.5.0.0"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblClientID
        '
        Me.lblClientID.BackColor = System.Drawing.SystemColors.Control
        Me.lblClientID.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblClientID.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblClientID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblClientID.Location = New System.Drawing.Point(107, 297)
        Me.lblClientID.Name = "lblClientID"
        Me.lblClientID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblClientID.Size = New System.Drawing.Size(50, 19)
        Me.lblClientID.TabIndex = 16
        Me.lblClientID.Text = "xxx"
        Me.lblClientID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblClientID.Visible = False
        '
        'lblLicenseTo
        '
        Me.lblLicenseTo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLicenseTo.BackColor = System.Drawing.Color.Transparent
        Me.lblLicenseTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLicenseTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLicenseTo.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblLicenseTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLicenseTo.Location = New System.Drawing.Point(29, 146)
        Me.lblLicenseTo.Name = "lblLicenseTo"
        Me.lblLicenseTo.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblLicenseTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLicenseTo.Size = New System.Drawing.Size(352, 136)
        Me.lblLicenseTo.TabIndex = 15
        Me.lblLicenseTo.Text = "ABC Shipping"
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = True
        Me.txtPassword.BackColor = System.Drawing.SystemColors.Window
        Me.txtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPassword.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPassword.Location = New System.Drawing.Point(295, 294)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPassword.Size = New System.Drawing.Size(82, 26)
        Me.txtPassword.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(29, 297)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(79, 19)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Client ID:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Visible = False
        '
        'lblCopylight
        '
        Me.lblCopylight.BackColor = System.Drawing.SystemColors.Control
        Me.lblCopylight.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCopylight.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblCopylight.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblCopylight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCopylight.Location = New System.Drawing.Point(0, 324)
        Me.lblCopylight.Name = "lblCopylight"
        Me.lblCopylight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCopylight.Size = New System.Drawing.Size(409, 43)
        Me.lblCopylight.TabIndex = 13
        Me.lblCopylight.Text = "Copyright© 2014 ZALVERO Co., Ltd. All right reserved."
        Me.lblCopylight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPWD
        '
        Me.lblPWD.BackColor = System.Drawing.SystemColors.Control
        Me.lblPWD.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPWD.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblPWD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPWD.Location = New System.Drawing.Point(79, 297)
        Me.lblPWD.Name = "lblPWD"
        Me.lblPWD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPWD.Size = New System.Drawing.Size(213, 19)
        Me.lblPWD.TabIndex = 12
        Me.lblPWD.Text = "Password --->"
        Me.lblPWD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(0, 67)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(409, 36)
        Me.lblTitle.TabIndex = 10
        Me.lblTitle.Text = "Spare Parts Inventory Control System"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTradeMark
        '
        Me.lblTradeMark.BackColor = System.Drawing.SystemColors.Control
        Me.lblTradeMark.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTradeMark.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTradeMark.Font = New System.Drawing.Font("Georgia", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTradeMark.ForeColor = System.Drawing.Color.Blue
        Me.lblTradeMark.Location = New System.Drawing.Point(0, 0)
        Me.lblTradeMark.Name = "lblTradeMark"
        Me.lblTradeMark.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTradeMark.Size = New System.Drawing.Size(409, 67)
        Me.lblTradeMark.TabIndex = 9
        Me.lblTradeMark.Text = "CMAXS"
        Me.lblTradeMark.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(409, 367)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "- [Login]"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents lblLicenseTo As System.Windows.Forms.Label
    Public WithEvents txtPassword As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblCopylight As System.Windows.Forms.Label
    Public WithEvents lblPWD As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents lblTradeMark As System.Windows.Forms.Label
    Public WithEvents lblClientID As System.Windows.Forms.Label
    Public WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblSYSMODE As System.Windows.Forms.Label
End Class
