<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMasterDetail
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
        Me.lblItem1 = New System.Windows.Forms.Label()
        Me.txtItem1 = New System.Windows.Forms.TextBox()
        Me.lblItem2 = New System.Windows.Forms.Label()
        Me.txtItem2 = New System.Windows.Forms.TextBox()
        Me.lblItem3 = New System.Windows.Forms.Label()
        Me.txtItem3 = New System.Windows.Forms.TextBox()
        Me.lblItem4 = New System.Windows.Forms.Label()
        Me.txtItem4 = New System.Windows.Forms.TextBox()
        Me.lblItem5 = New System.Windows.Forms.Label()
        Me.txtItem5 = New System.Windows.Forms.TextBox()
        Me.lblItem6 = New System.Windows.Forms.Label()
        Me.txtItem6 = New System.Windows.Forms.TextBox()
        Me.lblItem7 = New System.Windows.Forms.Label()
        Me.txtItem7 = New System.Windows.Forms.TextBox()
        Me.lblItem8 = New System.Windows.Forms.Label()
        Me.txtItem8 = New System.Windows.Forms.TextBox()
        Me.btnMailTemplate = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblItem1
        '
        Me.lblItem1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblItem1.Location = New System.Drawing.Point(12, 17)
        Me.lblItem1.Name = "lblItem1"
        Me.lblItem1.Size = New System.Drawing.Size(130, 18)
        Me.lblItem1.TabIndex = 0
        Me.lblItem1.Text = "Item 1"
        '
        'txtItem1
        '
        Me.txtItem1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtItem1.Location = New System.Drawing.Point(146, 14)
        Me.txtItem1.Name = "txtItem1"
        Me.txtItem1.Size = New System.Drawing.Size(300, 22)
        Me.txtItem1.TabIndex = 1
        Me.txtItem1.Text = ""
        '
        'lblItem2
        '
        Me.lblItem2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblItem2.Location = New System.Drawing.Point(12, 47)
        Me.lblItem2.Name = "lblItem2"
        Me.lblItem2.Size = New System.Drawing.Size(130, 18)
        Me.lblItem2.TabIndex = 2
        Me.lblItem2.Text = "Item 2"
        '
        'txtItem2
        '
        Me.txtItem2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtItem2.Location = New System.Drawing.Point(146, 44)
        Me.txtItem2.Name = "txtItem2"
        Me.txtItem2.Size = New System.Drawing.Size(300, 22)
        Me.txtItem2.TabIndex = 3
        Me.txtItem2.Text = ""
        '
        'lblItem3
        '
        Me.lblItem3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblItem3.Location = New System.Drawing.Point(12, 77)
        Me.lblItem3.Name = "lblItem3"
        Me.lblItem3.Size = New System.Drawing.Size(130, 18)
        Me.lblItem3.TabIndex = 4
        Me.lblItem3.Text = "Item 3"
        '
        'txtItem3
        '
        Me.txtItem3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtItem3.Location = New System.Drawing.Point(146, 74)
        Me.txtItem3.Name = "txtItem3"
        Me.txtItem3.Size = New System.Drawing.Size(300, 22)
        Me.txtItem3.TabIndex = 5
        Me.txtItem3.Text = ""
        '
        'lblItem4
        '
        Me.lblItem4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblItem4.Location = New System.Drawing.Point(12, 107)
        Me.lblItem4.Name = "lblItem4"
        Me.lblItem4.Size = New System.Drawing.Size(130, 18)
        Me.lblItem4.TabIndex = 6
        Me.lblItem4.Text = "Item 4"
        '
        'txtItem4
        '
        Me.txtItem4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtItem4.Location = New System.Drawing.Point(146, 104)
        Me.txtItem4.Name = "txtItem4"
        Me.txtItem4.Size = New System.Drawing.Size(300, 22)
        Me.txtItem4.TabIndex = 7
        Me.txtItem4.Text = ""
        '
        'lblItem5
        '
        Me.lblItem5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblItem5.Location = New System.Drawing.Point(12, 137)
        Me.lblItem5.Name = "lblItem5"
        Me.lblItem5.Size = New System.Drawing.Size(130, 18)
        Me.lblItem5.TabIndex = 8
        Me.lblItem5.Text = "Item 5"
        '
        'txtItem5
        '
        Me.txtItem5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtItem5.Location = New System.Drawing.Point(146, 134)
        Me.txtItem5.Name = "txtItem5"
        Me.txtItem5.Size = New System.Drawing.Size(300, 22)
        Me.txtItem5.TabIndex = 9
        Me.txtItem5.Text = ""
        '
        'lblItem6
        '
        Me.lblItem6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblItem6.Location = New System.Drawing.Point(12, 167)
        Me.lblItem6.Name = "lblItem6"
        Me.lblItem6.Size = New System.Drawing.Size(130, 18)
        Me.lblItem6.TabIndex = 10
        Me.lblItem6.Text = "Item 6"
        '
        'txtItem6
        '
        Me.txtItem6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtItem6.Location = New System.Drawing.Point(146, 164)
        Me.txtItem6.Name = "txtItem6"
        Me.txtItem6.Size = New System.Drawing.Size(300, 22)
        Me.txtItem6.TabIndex = 11
        Me.txtItem6.Text = ""
        '
        'lblItem7
        '
        Me.lblItem7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblItem7.Location = New System.Drawing.Point(12, 197)
        Me.lblItem7.Name = "lblItem7"
        Me.lblItem7.Size = New System.Drawing.Size(130, 18)
        Me.lblItem7.TabIndex = 12
        Me.lblItem7.Text = "Item 7"
        '
        'txtItem7
        '
        Me.txtItem7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtItem7.Location = New System.Drawing.Point(146, 194)
        Me.txtItem7.Name = "txtItem7"
        Me.txtItem7.Size = New System.Drawing.Size(300, 22)
        Me.txtItem7.TabIndex = 13
        Me.txtItem7.Text = ""
        '
        'lblItem8
        '
        Me.lblItem8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblItem8.Location = New System.Drawing.Point(12, 227)
        Me.lblItem8.Name = "lblItem8"
        Me.lblItem8.Size = New System.Drawing.Size(130, 18)
        Me.lblItem8.TabIndex = 14
        Me.lblItem8.Text = "Item 8"
        '
        'txtItem8
        '
        Me.txtItem8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtItem8.Location = New System.Drawing.Point(146, 224)
        Me.txtItem8.Name = "txtItem8"
        Me.txtItem8.Size = New System.Drawing.Size(300, 22)
        Me.txtItem8.TabIndex = 15
        Me.txtItem8.Text = ""
        '
        'btnMailTemplate
        '
        Me.btnMailTemplate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnMailTemplate.Location = New System.Drawing.Point(12, 262)
        Me.btnMailTemplate.Name = "btnMailTemplate"
        Me.btnMailTemplate.Size = New System.Drawing.Size(120, 28)
        Me.btnMailTemplate.TabIndex = 16
        Me.btnMailTemplate.Text = "Mail Template"
        Me.btnMailTemplate.UseVisualStyleBackColor = True
        Me.btnMailTemplate.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.Location = New System.Drawing.Point(272, 262)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(84, 28)
        Me.btnSave.TabIndex = 17
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnClose.Location = New System.Drawing.Point(362, 262)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 28)
        Me.btnClose.TabIndex = 18
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmMasterDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(460, 302)
        Me.Controls.Add(Me.lblItem1)
        Me.Controls.Add(Me.txtItem1)
        Me.Controls.Add(Me.lblItem2)
        Me.Controls.Add(Me.txtItem2)
        Me.Controls.Add(Me.lblItem3)
        Me.Controls.Add(Me.txtItem3)
        Me.Controls.Add(Me.lblItem4)
        Me.Controls.Add(Me.txtItem4)
        Me.Controls.Add(Me.lblItem5)
        Me.Controls.Add(Me.txtItem5)
        Me.Controls.Add(Me.lblItem6)
        Me.Controls.Add(Me.txtItem6)
        Me.Controls.Add(Me.lblItem7)
        Me.Controls.Add(Me.txtItem7)
        Me.Controls.Add(Me.lblItem8)
        Me.Controls.Add(Me.txtItem8)
        Me.Controls.Add(Me.btnMailTemplate)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.Name = "frmMasterDetail"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Master Detail"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblItem1 As System.Windows.Forms.Label
    Friend WithEvents txtItem1 As System.Windows.Forms.TextBox
    Friend WithEvents lblItem2 As System.Windows.Forms.Label
    Friend WithEvents txtItem2 As System.Windows.Forms.TextBox
    Friend WithEvents lblItem3 As System.Windows.Forms.Label
    Friend WithEvents txtItem3 As System.Windows.Forms.TextBox
    Friend WithEvents lblItem4 As System.Windows.Forms.Label
    Friend WithEvents txtItem4 As System.Windows.Forms.TextBox
    Friend WithEvents lblItem5 As System.Windows.Forms.Label
    Friend WithEvents txtItem5 As System.Windows.Forms.TextBox
    Friend WithEvents lblItem6 As System.Windows.Forms.Label
    Friend WithEvents txtItem6 As System.Windows.Forms.TextBox
    Friend WithEvents lblItem7 As System.Windows.Forms.Label
    Friend WithEvents txtItem7 As System.Windows.Forms.TextBox
    Friend WithEvents lblItem8 As System.Windows.Forms.Label
    Friend WithEvents txtItem8 As System.Windows.Forms.TextBox
    Friend WithEvents btnMailTemplate As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
