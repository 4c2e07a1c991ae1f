<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgImport_HQS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.lblGuide = New System.Windows.Forms.Label()
        Me.chkREQS = New System.Windows.Forms.CheckBox()
        Me.chkDELIV = New System.Windows.Forms.CheckBox()
        Me.chkCSMD = New System.Windows.Forms.CheckBox()
        Me.chkMaster = New System.Windows.Forms.CheckBox()
        Me.chkIHMData = New System.Windows.Forms.CheckBox()
        Me.ProgBar = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblGuide
        '
        Me.lblGuide.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblGuide.Location = New System.Drawing.Point(12, 12)
        Me.lblGuide.Name = "lblGuide"
        Me.lblGuide.Size = New System.Drawing.Size(330, 18)
        Me.lblGuide.TabIndex = 0
        Me.lblGuide.Text = "Select the data to import from the Shipboard System."
        Me.lblGuide.ForeColor = System.Drawing.Color.Navy
        '
        'chkREQS
        '
        Me.chkREQS.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkREQS.Location = New System.Drawing.Point(24, 40)
        Me.chkREQS.Name = "chkREQS"
        Me.chkREQS.Size = New System.Drawing.Size(300, 20)
        Me.chkREQS.TabIndex = 1
        Me.chkREQS.Text = "Requisition"
        '
        'chkDELIV
        '
        Me.chkDELIV.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkDELIV.Location = New System.Drawing.Point(24, 62)
        Me.chkDELIV.Name = "chkDELIV"
        Me.chkDELIV.Size = New System.Drawing.Size(300, 20)
        Me.chkDELIV.TabIndex = 2
        Me.chkDELIV.Text = "Delivery"
        '
        'chkCSMD
        '
        Me.chkCSMD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkCSMD.Location = New System.Drawing.Point(24, 84)
        Me.chkCSMD.Name = "chkCSMD"
        Me.chkCSMD.Size = New System.Drawing.Size(300, 20)
        Me.chkCSMD.TabIndex = 3
        Me.chkCSMD.Text = "Consumption"
        '
        'chkMaster
        '
        Me.chkMaster.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkMaster.Location = New System.Drawing.Point(24, 106)
        Me.chkMaster.Name = "chkMaster"
        Me.chkMaster.Size = New System.Drawing.Size(300, 20)
        Me.chkMaster.TabIndex = 4
        Me.chkMaster.Text = "Master data (Parts / Stores / Equipment)"
        '
        'chkIHMData
        '
        Me.chkIHMData.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkIHMData.Location = New System.Drawing.Point(24, 128)
        Me.chkIHMData.Name = "chkIHMData"
        Me.chkIHMData.Size = New System.Drawing.Size(300, 20)
        Me.chkIHMData.TabIndex = 5
        Me.chkIHMData.Text = "IHM data"
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(12, 158)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(260, 16)
        Me.ProgBar.TabIndex = 6
        Me.ProgBar.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(278, 157)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 18)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = ""
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnOK.Location = New System.Drawing.Point(170, 188)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 28)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "Import"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.Location = New System.Drawing.Point(260, 188)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 28)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'dlgImport_HQS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(360, 230)
        Me.Controls.Add(Me.lblGuide)
        Me.Controls.Add(Me.chkREQS)
        Me.Controls.Add(Me.chkDELIV)
        Me.Controls.Add(Me.chkCSMD)
        Me.Controls.Add(Me.chkMaster)
        Me.Controls.Add(Me.chkIHMData)
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.Name = "dlgImport_HQS"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblGuide As System.Windows.Forms.Label
    Friend WithEvents chkREQS As System.Windows.Forms.CheckBox
    Friend WithEvents chkDELIV As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSMD As System.Windows.Forms.CheckBox
    Friend WithEvents chkMaster As System.Windows.Forms.CheckBox
    Friend WithEvents chkIHMData As System.Windows.Forms.CheckBox
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
