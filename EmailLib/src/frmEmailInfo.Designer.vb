<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmailInfo
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.lblProfile = New System.Windows.Forms.Label()
        Me.txtProfile = New System.Windows.Forms.TextBox()
        Me.lblServer = New System.Windows.Forms.Label()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.numPort = New System.Windows.Forms.NumericUpDown()
        Me.chkSSL = New System.Windows.Forms.CheckBox()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.lblPwd = New System.Windows.Forms.Label()
        Me.txtPwd = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.numPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Dim rows As System.Windows.Forms.Control()() = {
            New System.Windows.Forms.Control() {Me.lblFrom, Me.txtFrom},
            New System.Windows.Forms.Control() {Me.lblProfile, Me.txtProfile},
            New System.Windows.Forms.Control() {Me.lblServer, Me.txtServer},
            New System.Windows.Forms.Control() {Me.lblPort, Me.numPort},
            New System.Windows.Forms.Control() {Me.lblUser, Me.txtUser},
            New System.Windows.Forms.Control() {Me.lblPwd, Me.txtPwd}}
        Dim names As String() = {"From address", "Outlook profile", "SMTP server", "Port", "User", "Password"}
        For i As Integer = 0 To rows.Length - 1
            rows(i)(0).Text = names(i)
            rows(i)(0).Location = New System.Drawing.Point(12, 15 + i * 28)
            rows(i)(0).Size = New System.Drawing.Size(110, 20)
            rows(i)(1).Location = New System.Drawing.Point(128, 12 + i * 28)
            rows(i)(1).Size = New System.Drawing.Size(240, 20)
            Me.Controls.Add(rows(i)(0))
            Me.Controls.Add(rows(i)(1))
        Next
        Me.lblFrom.Name = "lblFrom" : Me.txtFrom.Name = "txtFrom"
        Me.lblProfile.Name = "lblProfile" : Me.txtProfile.Name = "txtProfile"
        Me.lblServer.Name = "lblServer" : Me.txtServer.Name = "txtServer"
        Me.lblPort.Name = "lblPort" : Me.numPort.Name = "numPort"
        Me.lblUser.Name = "lblUser" : Me.txtUser.Name = "txtUser"
        Me.lblPwd.Name = "lblPwd" : Me.txtPwd.Name = "txtPwd"
        Me.numPort.Maximum = 65535
        Me.numPort.Value = 25
        Me.numPort.Size = New System.Drawing.Size(80, 20)
        Me.txtPwd.UseSystemPasswordChar = True
        '
        'chkSSL
        '
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Text = "SSL"
        Me.chkSSL.Location = New System.Drawing.Point(220, 96)
        Me.chkSSL.Size = New System.Drawing.Size(80, 20)
        Me.Controls.Add(Me.chkSSL)
        '
        'btnOK / btnCancel
        '
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Text = "OK"
        Me.btnOK.Location = New System.Drawing.Point(212, 185)
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.Location = New System.Drawing.Point(293, 185)
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        '
        'frmEmailInfo
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(380, 222)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEmailInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.numPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents txtProfile As System.Windows.Forms.TextBox
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents numPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkSSL As System.Windows.Forms.CheckBox
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents lblPwd As System.Windows.Forms.Label
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
