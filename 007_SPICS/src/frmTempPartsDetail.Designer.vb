<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTempPartsDetail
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
    Me.txtFinishedPlan = New System.Windows.Forms.TextBox()
    Me.lblFinishedPlan = New System.Windows.Forms.Label()
    Me.cmbUNIT = New System.Windows.Forms.ComboBox()
    Me.txtRemarks = New System.Windows.Forms.TextBox()
    Me.lblRemarks = New System.Windows.Forms.Label()
    Me.txtItemCode = New System.Windows.Forms.TextBox()
    Me.lblItemCode = New System.Windows.Forms.Label()
    Me.lblUnit = New System.Windows.Forms.Label()
    Me.txtDrawingNo2 = New System.Windows.Forms.TextBox()
    Me.txtDrawingNo1 = New System.Windows.Forms.TextBox()
    Me.lblDrawingNo = New System.Windows.Forms.Label()
    Me.txtMFGCode = New System.Windows.Forms.TextBox()
    Me.txtPartsName = New System.Windows.Forms.TextBox()
    Me.txtMaker = New System.Windows.Forms.TextBox()
    Me.lblMaker = New System.Windows.Forms.Label()
    Me.txtCost = New System.Windows.Forms.TextBox()
    Me.lbltEquipment = New System.Windows.Forms.Label()
    Me.lblEquipment = New System.Windows.Forms.Label()
    Me.lblPartCode = New System.Windows.Forms.Label()
    Me.lblPartsName = New System.Windows.Forms.Label()
    Me.lblCost = New System.Windows.Forms.Label()
    Me.pnlDetail = New System.Windows.Forms.Panel()
    Me.lblPartsCode = New System.Windows.Forms.Label()
    Me.lblEquipCode = New System.Windows.Forms.Label()
    Me.lblCode = New System.Windows.Forms.Label()
    Me.pnlBot = New System.Windows.Forms.Panel()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.btnClose = New System.Windows.Forms.Button()
    Me.btnSave = New System.Windows.Forms.Button()
    Me.btnPreview = New System.Windows.Forms.Button()
    Me.pnlDetail.SuspendLayout()
    Me.pnlBot.SuspendLayout()
    Me.SuspendLayout()
    '
    'txtFinishedPlan
    '
    Me.txtFinishedPlan.BackColor = System.Drawing.SystemColors.Window
    Me.txtFinishedPlan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtFinishedPlan.Location = New System.Drawing.Point(188, 187)
    Me.txtFinishedPlan.MaxLength = 50
    Me.txtFinishedPlan.Name = "txtFinishedPlan"
    Me.txtFinishedPlan.ReadOnly = True
    Me.txtFinishedPlan.Size = New System.Drawing.Size(618, 22)
    Me.txtFinishedPlan.TabIndex = 117
    Me.txtFinishedPlan.WordWrap = False
    '
    'lblFinishedPlan
    '
    Me.lblFinishedPlan.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblFinishedPlan.Location = New System.Drawing.Point(10, 187)
    Me.lblFinishedPlan.Name = "lblFinishedPlan"
    Me.lblFinishedPlan.Size = New System.Drawing.Size(174, 22)
    Me.lblFinishedPlan.TabIndex = 134
    Me.lblFinishedPlan.Text = "Finished Plan"
    Me.lblFinishedPlan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'cmbUNIT
    '
    Me.cmbUNIT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbUNIT.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbUNIT.FormattingEnabled = True
    Me.cmbUNIT.Location = New System.Drawing.Point(188, 239)
    Me.cmbUNIT.MaxDropDownItems = 20
    Me.cmbUNIT.MaxLength = 15
    Me.cmbUNIT.Name = "cmbUNIT"
    Me.cmbUNIT.Size = New System.Drawing.Size(76, 24)
    Me.cmbUNIT.TabIndex = 120
    '
    'txtRemarks
    '
    Me.txtRemarks.AcceptsReturn = True
    Me.txtRemarks.BackColor = System.Drawing.SystemColors.Window
    Me.txtRemarks.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtRemarks.Location = New System.Drawing.Point(188, 269)
    Me.txtRemarks.MaxLength = 255
    Me.txtRemarks.Multiline = True
    Me.txtRemarks.Name = "txtRemarks"
    Me.txtRemarks.ReadOnly = True
    Me.txtRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtRemarks.Size = New System.Drawing.Size(618, 63)
    Me.txtRemarks.TabIndex = 122
    '
    'lblRemarks
    '
    Me.lblRemarks.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRemarks.Location = New System.Drawing.Point(10, 269)
    Me.lblRemarks.Name = "lblRemarks"
    Me.lblRemarks.Size = New System.Drawing.Size(174, 22)
    Me.lblRemarks.TabIndex = 132
    Me.lblRemarks.Text = "Remarks"
    Me.lblRemarks.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'txtItemCode
    '
    Me.txtItemCode.BackColor = System.Drawing.SystemColors.Window
    Me.txtItemCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtItemCode.Location = New System.Drawing.Point(188, 115)
    Me.txtItemCode.MaxLength = 255
    Me.txtItemCode.Name = "txtItemCode"
    Me.txtItemCode.ReadOnly = True
    Me.txtItemCode.Size = New System.Drawing.Size(618, 22)
    Me.txtItemCode.TabIndex = 114
    Me.txtItemCode.WordWrap = False
    '
    'lblItemCode
    '
    Me.lblItemCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblItemCode.Location = New System.Drawing.Point(10, 115)
    Me.lblItemCode.Name = "lblItemCode"
    Me.lblItemCode.Size = New System.Drawing.Size(174, 22)
    Me.lblItemCode.TabIndex = 130
    Me.lblItemCode.Text = "Item Code"
    Me.lblItemCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lblUnit
    '
    Me.lblUnit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblUnit.Location = New System.Drawing.Point(124, 240)
    Me.lblUnit.Name = "lblUnit"
    Me.lblUnit.Size = New System.Drawing.Size(60, 22)
    Me.lblUnit.TabIndex = 129
    Me.lblUnit.Text = "Unit"
    Me.lblUnit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'txtDrawingNo2
    '
    Me.txtDrawingNo2.BackColor = System.Drawing.SystemColors.Window
    Me.txtDrawingNo2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtDrawingNo2.Location = New System.Drawing.Point(498, 211)
    Me.txtDrawingNo2.MaxLength = 50
    Me.txtDrawingNo2.Name = "txtDrawingNo2"
    Me.txtDrawingNo2.ReadOnly = True
    Me.txtDrawingNo2.Size = New System.Drawing.Size(308, 22)
    Me.txtDrawingNo2.TabIndex = 119
    Me.txtDrawingNo2.WordWrap = False
    '
    'txtDrawingNo1
    '
    Me.txtDrawingNo1.BackColor = System.Drawing.SystemColors.Window
    Me.txtDrawingNo1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtDrawingNo1.Location = New System.Drawing.Point(188, 211)
    Me.txtDrawingNo1.MaxLength = 50
    Me.txtDrawingNo1.Name = "txtDrawingNo1"
    Me.txtDrawingNo1.ReadOnly = True
    Me.txtDrawingNo1.Size = New System.Drawing.Size(308, 22)
    Me.txtDrawingNo1.TabIndex = 118
    Me.txtDrawingNo1.WordWrap = False
    '
    'lblDrawingNo
    '
    Me.lblDrawingNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblDrawingNo.Location = New System.Drawing.Point(10, 211)
    Me.lblDrawingNo.Name = "lblDrawingNo"
    Me.lblDrawingNo.Size = New System.Drawing.Size(174, 22)
    Me.lblDrawingNo.TabIndex = 128
    Me.lblDrawingNo.Text = "Drawing No."
    Me.lblDrawingNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'txtMFGCode
    '
    Me.txtMFGCode.BackColor = System.Drawing.SystemColors.Window
    Me.txtMFGCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtMFGCode.Location = New System.Drawing.Point(188, 163)
    Me.txtMFGCode.MaxLength = 50
    Me.txtMFGCode.Name = "txtMFGCode"
    Me.txtMFGCode.ReadOnly = True
    Me.txtMFGCode.Size = New System.Drawing.Size(618, 22)
    Me.txtMFGCode.TabIndex = 116
    Me.txtMFGCode.WordWrap = False
    '
    'txtPartsName
    '
    Me.txtPartsName.BackColor = System.Drawing.SystemColors.Window
    Me.txtPartsName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtPartsName.Location = New System.Drawing.Point(188, 139)
    Me.txtPartsName.MaxLength = 255
    Me.txtPartsName.Name = "txtPartsName"
    Me.txtPartsName.ReadOnly = True
    Me.txtPartsName.Size = New System.Drawing.Size(618, 22)
    Me.txtPartsName.TabIndex = 115
    Me.txtPartsName.WordWrap = False
    '
    'txtMaker
    '
    Me.txtMaker.BackColor = System.Drawing.SystemColors.Window
    Me.txtMaker.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtMaker.Location = New System.Drawing.Point(188, 67)
    Me.txtMaker.MaxLength = 255
    Me.txtMaker.Name = "txtMaker"
    Me.txtMaker.ReadOnly = True
    Me.txtMaker.Size = New System.Drawing.Size(618, 22)
    Me.txtMaker.TabIndex = 112
    Me.txtMaker.WordWrap = False
    '
    'lblMaker
    '
    Me.lblMaker.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblMaker.Location = New System.Drawing.Point(10, 67)
    Me.lblMaker.Name = "lblMaker"
    Me.lblMaker.Size = New System.Drawing.Size(174, 22)
    Me.lblMaker.TabIndex = 127
    Me.lblMaker.Text = "Maker"
    Me.lblMaker.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'txtCost
    '
    Me.txtCost.BackColor = System.Drawing.SystemColors.Window
    Me.txtCost.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtCost.Location = New System.Drawing.Point(188, 91)
    Me.txtCost.MaxLength = 255
    Me.txtCost.Name = "txtCost"
    Me.txtCost.ReadOnly = True
    Me.txtCost.Size = New System.Drawing.Size(618, 22)
    Me.txtCost.TabIndex = 113
    Me.txtCost.WordWrap = False
    '
    'lbltEquipment
    '
    Me.lbltEquipment.AutoEllipsis = True
    Me.lbltEquipment.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.lbltEquipment.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lbltEquipment.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbltEquipment.Location = New System.Drawing.Point(188, 42)
    Me.lbltEquipment.Name = "lbltEquipment"
    Me.lbltEquipment.Size = New System.Drawing.Size(618, 22)
    Me.lbltEquipment.TabIndex = 111
    Me.lbltEquipment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblEquipment
    '
    Me.lblEquipment.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblEquipment.Location = New System.Drawing.Point(10, 42)
    Me.lblEquipment.Name = "lblEquipment"
    Me.lblEquipment.Size = New System.Drawing.Size(174, 22)
    Me.lblEquipment.TabIndex = 126
    Me.lblEquipment.Text = "Equipment"
    Me.lblEquipment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lblPartCode
    '
    Me.lblPartCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblPartCode.Location = New System.Drawing.Point(10, 163)
    Me.lblPartCode.Name = "lblPartCode"
    Me.lblPartCode.Size = New System.Drawing.Size(174, 22)
    Me.lblPartCode.TabIndex = 125
    Me.lblPartCode.Text = "Part Code"
    Me.lblPartCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lblPartsName
    '
    Me.lblPartsName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblPartsName.Location = New System.Drawing.Point(10, 139)
    Me.lblPartsName.Name = "lblPartsName"
    Me.lblPartsName.Size = New System.Drawing.Size(174, 22)
    Me.lblPartsName.TabIndex = 124
    Me.lblPartsName.Text = "Parts"
    Me.lblPartsName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lblCost
    '
    Me.lblCost.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCost.Location = New System.Drawing.Point(10, 91)
    Me.lblCost.Name = "lblCost"
    Me.lblCost.Size = New System.Drawing.Size(174, 22)
    Me.lblCost.TabIndex = 123
    Me.lblCost.Text = "Cost Code"
    Me.lblCost.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'pnlDetail
    '
    Me.pnlDetail.Controls.Add(Me.lblPartsCode)
    Me.pnlDetail.Controls.Add(Me.lblEquipCode)
    Me.pnlDetail.Controls.Add(Me.lblCode)
    Me.pnlDetail.Controls.Add(Me.lbltEquipment)
    Me.pnlDetail.Controls.Add(Me.txtFinishedPlan)
    Me.pnlDetail.Controls.Add(Me.lblCost)
    Me.pnlDetail.Controls.Add(Me.lblFinishedPlan)
    Me.pnlDetail.Controls.Add(Me.lblPartsName)
    Me.pnlDetail.Controls.Add(Me.cmbUNIT)
    Me.pnlDetail.Controls.Add(Me.lblPartCode)
    Me.pnlDetail.Controls.Add(Me.lblEquipment)
    Me.pnlDetail.Controls.Add(Me.txtRemarks)
    Me.pnlDetail.Controls.Add(Me.txtCost)
    Me.pnlDetail.Controls.Add(Me.lblRemarks)
    Me.pnlDetail.Controls.Add(Me.lblMaker)
    Me.pnlDetail.Controls.Add(Me.txtMaker)
    Me.pnlDetail.Controls.Add(Me.txtPartsName)
    Me.pnlDetail.Controls.Add(Me.txtItemCode)
    Me.pnlDetail.Controls.Add(Me.txtMFGCode)
    Me.pnlDetail.Controls.Add(Me.lblItemCode)
    Me.pnlDetail.Controls.Add(Me.lblDrawingNo)
    Me.pnlDetail.Controls.Add(Me.lblUnit)
    Me.pnlDetail.Controls.Add(Me.txtDrawingNo1)
    Me.pnlDetail.Controls.Add(Me.txtDrawingNo2)
    Me.pnlDetail.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnlDetail.Location = New System.Drawing.Point(0, 0)
    Me.pnlDetail.Name = "pnlDetail"
    Me.pnlDetail.Size = New System.Drawing.Size(826, 388)
    Me.pnlDetail.TabIndex = 135
    '
    'lblPartsCode
    '
    Me.lblPartsCode.AutoEllipsis = True
    Me.lblPartsCode.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.lblPartsCode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblPartsCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblPartsCode.Location = New System.Drawing.Point(294, 17)
    Me.lblPartsCode.Name = "lblPartsCode"
    Me.lblPartsCode.Size = New System.Drawing.Size(77, 22)
    Me.lblPartsCode.TabIndex = 137
    Me.lblPartsCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblEquipCode
    '
    Me.lblEquipCode.AutoEllipsis = True
    Me.lblEquipCode.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.lblEquipCode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblEquipCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblEquipCode.Location = New System.Drawing.Point(188, 17)
    Me.lblEquipCode.Name = "lblEquipCode"
    Me.lblEquipCode.Size = New System.Drawing.Size(100, 22)
    Me.lblEquipCode.TabIndex = 136
    Me.lblEquipCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblCode
    '
    Me.lblCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCode.Location = New System.Drawing.Point(10, 17)
    Me.lblCode.Name = "lblCode"
    Me.lblCode.Size = New System.Drawing.Size(174, 22)
    Me.lblCode.TabIndex = 135
    Me.lblCode.Text = "Code"
    Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'pnlBot
    '
    Me.pnlBot.Controls.Add(Me.btnCancel)
    Me.pnlBot.Controls.Add(Me.btnClose)
    Me.pnlBot.Controls.Add(Me.btnSave)
    Me.pnlBot.Controls.Add(Me.btnPreview)
    Me.pnlBot.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnlBot.Location = New System.Drawing.Point(0, 353)
    Me.pnlBot.Name = "pnlBot"
    Me.pnlBot.Size = New System.Drawing.Size(826, 35)
    Me.pnlBot.TabIndex = 136
    '
    'btnCancel
    '
    Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnCancel.Location = New System.Drawing.Point(377, 5)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(86, 26)
    Me.btnCancel.TabIndex = 46
    Me.btnCancel.Text = "Cancel"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'btnClose
    '
    Me.btnClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnClose.Location = New System.Drawing.Point(946, 5)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(86, 26)
    Me.btnClose.TabIndex = 49
    Me.btnClose.Text = "Close"
    Me.btnClose.UseVisualStyleBackColor = True
    '
    'btnSave
    '
    Me.btnSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnSave.Location = New System.Drawing.Point(285, 5)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.Size = New System.Drawing.Size(86, 26)
    Me.btnSave.TabIndex = 44
    Me.btnSave.Text = "Save"
    Me.btnSave.UseVisualStyleBackColor = True
    '
    'btnPreview
    '
    Me.btnPreview.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnPreview.Location = New System.Drawing.Point(846, 5)
    Me.btnPreview.Name = "btnPreview"
    Me.btnPreview.Size = New System.Drawing.Size(86, 26)
    Me.btnPreview.TabIndex = 48
    Me.btnPreview.Text = "Preview"
    Me.btnPreview.UseVisualStyleBackColor = True
    '
    'frmTempPartsDetail
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(826, 388)
    Me.Controls.Add(Me.pnlBot)
    Me.Controls.Add(Me.pnlDetail)
    Me.Name = "frmTempPartsDetail"
    Me.ShowIcon = False
    Me.Text = "TempPartsDetail"
    Me.pnlDetail.ResumeLayout(False)
    Me.pnlDetail.PerformLayout()
    Me.pnlBot.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents txtFinishedPlan As System.Windows.Forms.TextBox
  Friend WithEvents lblFinishedPlan As System.Windows.Forms.Label
  Friend WithEvents cmbUNIT As System.Windows.Forms.ComboBox
  Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
  Friend WithEvents lblRemarks As System.Windows.Forms.Label
  Friend WithEvents txtItemCode As System.Windows.Forms.TextBox
  Friend WithEvents lblItemCode As System.Windows.Forms.Label
  Friend WithEvents lblUnit As System.Windows.Forms.Label
  Friend WithEvents txtDrawingNo2 As System.Windows.Forms.TextBox
  Friend WithEvents txtDrawingNo1 As System.Windows.Forms.TextBox
  Friend WithEvents lblDrawingNo As System.Windows.Forms.Label
  Friend WithEvents txtMFGCode As System.Windows.Forms.TextBox
  Friend WithEvents txtPartsName As System.Windows.Forms.TextBox
  Friend WithEvents txtMaker As System.Windows.Forms.TextBox
  Friend WithEvents lblMaker As System.Windows.Forms.Label
  Friend WithEvents txtCost As System.Windows.Forms.TextBox
  Friend WithEvents lbltEquipment As System.Windows.Forms.Label
  Friend WithEvents lblEquipment As System.Windows.Forms.Label
  Friend WithEvents lblPartCode As System.Windows.Forms.Label
  Friend WithEvents lblPartsName As System.Windows.Forms.Label
  Friend WithEvents lblCost As System.Windows.Forms.Label
  Friend WithEvents pnlDetail As System.Windows.Forms.Panel
  Friend WithEvents lblCode As System.Windows.Forms.Label
  Friend WithEvents pnlBot As System.Windows.Forms.Panel
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents btnClose As System.Windows.Forms.Button
  Friend WithEvents btnSave As System.Windows.Forms.Button
  Friend WithEvents btnPreview As System.Windows.Forms.Button
  Friend WithEvents lblPartsCode As System.Windows.Forms.Label
  Friend WithEvents lblEquipCode As System.Windows.Forms.Label
End Class
