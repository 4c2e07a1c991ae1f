<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIHMPartsDetail
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlDetail = New System.Windows.Forms.Panel()
        Me.txtUnit = New System.Windows.Forms.TextBox()
        Me.chkSDoc = New System.Windows.Forms.CheckBox()
        Me.chkMD = New System.Windows.Forms.CheckBox()
        Me.chkSMD = New System.Windows.Forms.CheckBox()
        Me.txtRemarks = New System.Windows.Forms.TextBox()
        Me.lblRemarks = New System.Windows.Forms.Label()
        Me.txtFinishedPlan = New System.Windows.Forms.TextBox()
        Me.lblFinishedPlan = New System.Windows.Forms.Label()
        Me.lbltStore = New System.Windows.Forms.Label()
        Me.txtStoreCode2 = New System.Windows.Forms.TextBox()
        Me.cmbStore = New System.Windows.Forms.ComboBox()
        Me.lblStore = New System.Windows.Forms.Label()
        Me.txtONHND = New System.Windows.Forms.TextBox()
        Me.lblONHND = New System.Windows.Forms.Label()
        Me.txtSTD = New System.Windows.Forms.TextBox()
        Me.lblSTD = New System.Windows.Forms.Label()
        Me.txtWork = New System.Windows.Forms.TextBox()
        Me.lblWork = New System.Windows.Forms.Label()
        Me.cmbTMSA3 = New System.Windows.Forms.ComboBox()
        Me.cmbTMSA2 = New System.Windows.Forms.ComboBox()
        Me.cmbTMSA1 = New System.Windows.Forms.ComboBox()
        Me.lblTMSA = New System.Windows.Forms.Label()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.txtDrawingNo2 = New System.Windows.Forms.TextBox()
        Me.txtDrawingNo1 = New System.Windows.Forms.TextBox()
        Me.lblDrawingNo = New System.Windows.Forms.Label()
        Me.txtMFGCode = New System.Windows.Forms.TextBox()
        Me.lblPartCode = New System.Windows.Forms.Label()
        Me.lbltEquipment = New System.Windows.Forms.Label()
        Me.lblEquipment = New System.Windows.Forms.Label()
        Me.txtIHMPartsCode = New System.Windows.Forms.TextBox()
        Me.cmbEquipCode = New System.Windows.Forms.ComboBox()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.cmbIHMTable = New System.Windows.Forms.ComboBox()
        Me.lblIHMTable = New System.Windows.Forms.Label()
        Me.cmbIHMPart = New System.Windows.Forms.ComboBox()
        Me.lblIHMPart = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnAppend = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnModify = New System.Windows.Forms.Button()
        Me.txtPWU = New System.Windows.Forms.TextBox()
        Me.txtMaterials = New System.Windows.Forms.TextBox()
        Me.txtPartsName = New System.Windows.Forms.TextBox()
        Me.lblPWU = New System.Windows.Forms.Label()
        Me.lblMaterials = New System.Windows.Forms.Label()
        Me.lblParts = New System.Windows.Forms.Label()
        Me.pnlDetail.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlDetail
        '
        Me.pnlDetail.Controls.Add(Me.txtUnit)
        Me.pnlDetail.Controls.Add(Me.chkSDoc)
        Me.pnlDetail.Controls.Add(Me.chkMD)
        Me.pnlDetail.Controls.Add(Me.chkSMD)
        Me.pnlDetail.Controls.Add(Me.txtRemarks)
        Me.pnlDetail.Controls.Add(Me.lblRemarks)
        Me.pnlDetail.Controls.Add(Me.txtFinishedPlan)
        Me.pnlDetail.Controls.Add(Me.lblFinishedPlan)
        Me.pnlDetail.Controls.Add(Me.lbltStore)
        Me.pnlDetail.Controls.Add(Me.txtStoreCode2)
        Me.pnlDetail.Controls.Add(Me.cmbStore)
        Me.pnlDetail.Controls.Add(Me.lblStore)
        Me.pnlDetail.Controls.Add(Me.txtONHND)
        Me.pnlDetail.Controls.Add(Me.lblONHND)
        Me.pnlDetail.Controls.Add(Me.txtSTD)
        Me.pnlDetail.Controls.Add(Me.lblSTD)
        Me.pnlDetail.Controls.Add(Me.txtWork)
        Me.pnlDetail.Controls.Add(Me.lblWork)
        Me.pnlDetail.Controls.Add(Me.cmbTMSA3)
        Me.pnlDetail.Controls.Add(Me.cmbTMSA2)
        Me.pnlDetail.Controls.Add(Me.cmbTMSA1)
        Me.pnlDetail.Controls.Add(Me.lblTMSA)
        Me.pnlDetail.Controls.Add(Me.lblUnit)
        Me.pnlDetail.Controls.Add(Me.txtDrawingNo2)
        Me.pnlDetail.Controls.Add(Me.txtDrawingNo1)
        Me.pnlDetail.Controls.Add(Me.lblDrawingNo)
        Me.pnlDetail.Controls.Add(Me.txtMFGCode)
        Me.pnlDetail.Controls.Add(Me.lblPartCode)
        Me.pnlDetail.Controls.Add(Me.lbltEquipment)
        Me.pnlDetail.Controls.Add(Me.lblEquipment)
        Me.pnlDetail.Controls.Add(Me.txtIHMPartsCode)
        Me.pnlDetail.Controls.Add(Me.cmbEquipCode)
        Me.pnlDetail.Controls.Add(Me.lblCode)
        Me.pnlDetail.Controls.Add(Me.cmbIHMTable)
        Me.pnlDetail.Controls.Add(Me.lblIHMTable)
        Me.pnlDetail.Controls.Add(Me.cmbIHMPart)
        Me.pnlDetail.Controls.Add(Me.lblIHMPart)
        Me.pnlDetail.Controls.Add(Me.btnClose)
        Me.pnlDetail.Controls.Add(Me.btnCancel)
        Me.pnlDetail.Controls.Add(Me.btnSave)
        Me.pnlDetail.Controls.Add(Me.btnNext)
        Me.pnlDetail.Controls.Add(Me.btnPrevious)
        Me.pnlDetail.Controls.Add(Me.btnAppend)
        Me.pnlDetail.Controls.Add(Me.btnDelete)
        Me.pnlDetail.Controls.Add(Me.btnModify)
        Me.pnlDetail.Controls.Add(Me.txtPWU)
        Me.pnlDetail.Controls.Add(Me.txtMaterials)
        Me.pnlDetail.Controls.Add(Me.txtPartsName)
        Me.pnlDetail.Controls.Add(Me.lblPWU)
        Me.pnlDetail.Controls.Add(Me.lblMaterials)
        Me.pnlDetail.Controls.Add(Me.lblParts)
        Me.pnlDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetail.Location = New System.Drawing.Point(0, 0)
        Me.pnlDetail.Name = "pnlDetail"
        Me.pnlDetail.Size = New System.Drawing.Size(912, 454)
        Me.pnlDetail.TabIndex = 0
        '
        'txtUnit
        '
        Me.txtUnit.BackColor = System.Drawing.SystemColors.Window
        Me.txtUnit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnit.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtUnit.Location = New System.Drawing.Point(419, 191)
        Me.txtUnit.MaxLength = 10
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.ReadOnly = True
        Me.txtUnit.Size = New System.Drawing.Size(129, 22)
        Me.txtUnit.TabIndex = 12
        Me.txtUnit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtUnit.WordWrap = False
        '
        'chkSDoc
        '
        Me.chkSDoc.AutoSize = True
        Me.chkSDoc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkSDoc.Location = New System.Drawing.Point(642, 301)
        Me.chkSDoc.Name = "chkSDoc"
        Me.chkSDoc.Size = New System.Drawing.Size(57, 19)
        Me.chkSDoc.TabIndex = 23
        Me.chkSDoc.Text = "SDoC"
        Me.chkSDoc.UseVisualStyleBackColor = True
        '
        'chkMD
        '
        Me.chkMD.AutoSize = True
        Me.chkMD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkMD.Location = New System.Drawing.Point(582, 301)
        Me.chkMD.Name = "chkMD"
        Me.chkMD.Size = New System.Drawing.Size(44, 19)
        Me.chkMD.TabIndex = 22
        Me.chkMD.Text = "MD"
        Me.chkMD.UseVisualStyleBackColor = True
        '
        'chkSMD
        '
        Me.chkSMD.AutoSize = True
        Me.chkSMD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkSMD.Location = New System.Drawing.Point(488, 301)
        Me.chkSMD.Name = "chkSMD"
        Me.chkSMD.Size = New System.Drawing.Size(52, 19)
        Me.chkSMD.TabIndex = 21
        Me.chkSMD.Text = "SMD"
        Me.chkSMD.UseVisualStyleBackColor = True
        '
        'txtRemarks
        '
        Me.txtRemarks.AcceptsReturn = True
        Me.txtRemarks.BackColor = System.Drawing.SystemColors.Window
        Me.txtRemarks.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Location = New System.Drawing.Point(177, 326)
        Me.txtRemarks.MaxLength = 255
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.ReadOnly = True
        Me.txtRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemarks.Size = New System.Drawing.Size(723, 74)
        Me.txtRemarks.TabIndex = 24
        '
        'lblRemarks
        '
        Me.lblRemarks.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemarks.Location = New System.Drawing.Point(-1, 326)
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Size = New System.Drawing.Size(174, 22)
        Me.lblRemarks.TabIndex = 187
        Me.lblRemarks.Text = "Remarks"
        Me.lblRemarks.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFinishedPlan
        '
        Me.txtFinishedPlan.BackColor = System.Drawing.SystemColors.Window
        Me.txtFinishedPlan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFinishedPlan.Location = New System.Drawing.Point(177, 113)
        Me.txtFinishedPlan.MaxLength = 255
        Me.txtFinishedPlan.Name = "txtFinishedPlan"
        Me.txtFinishedPlan.ReadOnly = True
        Me.txtFinishedPlan.Size = New System.Drawing.Size(618, 22)
        Me.txtFinishedPlan.TabIndex = 5
        Me.txtFinishedPlan.WordWrap = False
        '
        'lblFinishedPlan
        '
        Me.lblFinishedPlan.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinishedPlan.Location = New System.Drawing.Point(-1, 113)
        Me.lblFinishedPlan.Name = "lblFinishedPlan"
        Me.lblFinishedPlan.Size = New System.Drawing.Size(174, 22)
        Me.lblFinishedPlan.TabIndex = 185
        Me.lblFinishedPlan.Text = "Finished Plan"
        Me.lblFinishedPlan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbltStore
        '
        Me.lbltStore.AutoEllipsis = True
        Me.lbltStore.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lbltStore.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbltStore.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltStore.Location = New System.Drawing.Point(302, 242)
        Me.lbltStore.Name = "lbltStore"
        Me.lbltStore.Size = New System.Drawing.Size(493, 22)
        Me.lbltStore.TabIndex = 176
        Me.lbltStore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtStoreCode2
        '
        Me.txtStoreCode2.BackColor = System.Drawing.SystemColors.Window
        Me.txtStoreCode2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStoreCode2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtStoreCode2.Location = New System.Drawing.Point(250, 241)
        Me.txtStoreCode2.MaxLength = 4
        Me.txtStoreCode2.Name = "txtStoreCode2"
        Me.txtStoreCode2.ReadOnly = True
        Me.txtStoreCode2.Size = New System.Drawing.Size(46, 22)
        Me.txtStoreCode2.TabIndex = 17
        Me.txtStoreCode2.WordWrap = False
        '
        'cmbStore
        '
        Me.cmbStore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStore.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStore.FormattingEnabled = True
        Me.cmbStore.Location = New System.Drawing.Point(177, 241)
        Me.cmbStore.MaxLength = 4
        Me.cmbStore.Name = "cmbStore"
        Me.cmbStore.Size = New System.Drawing.Size(65, 24)
        Me.cmbStore.TabIndex = 16
        '
        'lblStore
        '
        Me.lblStore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStore.Location = New System.Drawing.Point(-1, 242)
        Me.lblStore.Name = "lblStore"
        Me.lblStore.Size = New System.Drawing.Size(174, 22)
        Me.lblStore.TabIndex = 184
        Me.lblStore.Text = "Store"
        Me.lblStore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtONHND
        '
        Me.txtONHND.BackColor = System.Drawing.SystemColors.Window
        Me.txtONHND.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtONHND.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtONHND.Location = New System.Drawing.Point(494, 216)
        Me.txtONHND.MaxLength = 5
        Me.txtONHND.Name = "txtONHND"
        Me.txtONHND.ReadOnly = True
        Me.txtONHND.Size = New System.Drawing.Size(54, 22)
        Me.txtONHND.TabIndex = 15
        Me.txtONHND.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtONHND.WordWrap = False
        '
        'lblONHND
        '
        Me.lblONHND.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblONHND.Location = New System.Drawing.Point(407, 216)
        Me.lblONHND.Name = "lblONHND"
        Me.lblONHND.Size = New System.Drawing.Size(85, 22)
        Me.lblONHND.TabIndex = 183
        Me.lblONHND.Text = "Spare R.O.B."
        Me.lblONHND.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSTD
        '
        Me.txtSTD.BackColor = System.Drawing.SystemColors.Window
        Me.txtSTD.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSTD.Location = New System.Drawing.Point(344, 216)
        Me.txtSTD.MaxLength = 5
        Me.txtSTD.Name = "txtSTD"
        Me.txtSTD.ReadOnly = True
        Me.txtSTD.Size = New System.Drawing.Size(54, 22)
        Me.txtSTD.TabIndex = 14
        Me.txtSTD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSTD.WordWrap = False
        '
        'lblSTD
        '
        Me.lblSTD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTD.Location = New System.Drawing.Point(237, 216)
        Me.lblSTD.Name = "lblSTD"
        Me.lblSTD.Size = New System.Drawing.Size(105, 22)
        Me.lblSTD.TabIndex = 182
        Me.lblSTD.Text = "Standard"
        Me.lblSTD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWork
        '
        Me.txtWork.BackColor = System.Drawing.SystemColors.Window
        Me.txtWork.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWork.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtWork.Location = New System.Drawing.Point(177, 216)
        Me.txtWork.MaxLength = 5
        Me.txtWork.Name = "txtWork"
        Me.txtWork.ReadOnly = True
        Me.txtWork.Size = New System.Drawing.Size(54, 22)
        Me.txtWork.TabIndex = 13
        Me.txtWork.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWork.WordWrap = False
        '
        'lblWork
        '
        Me.lblWork.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWork.Location = New System.Drawing.Point(-1, 216)
        Me.lblWork.Name = "lblWork"
        Me.lblWork.Size = New System.Drawing.Size(174, 22)
        Me.lblWork.TabIndex = 181
        Me.lblWork.Text = "Working"
        Me.lblWork.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTMSA3
        '
        Me.cmbTMSA3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTMSA3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTMSA3.FormattingEnabled = True
        Me.cmbTMSA3.Location = New System.Drawing.Point(257, 189)
        Me.cmbTMSA3.Name = "cmbTMSA3"
        Me.cmbTMSA3.Size = New System.Drawing.Size(36, 24)
        Me.cmbTMSA3.TabIndex = 11
        '
        'cmbTMSA2
        '
        Me.cmbTMSA2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTMSA2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTMSA2.FormattingEnabled = True
        Me.cmbTMSA2.Location = New System.Drawing.Point(217, 189)
        Me.cmbTMSA2.Name = "cmbTMSA2"
        Me.cmbTMSA2.Size = New System.Drawing.Size(36, 24)
        Me.cmbTMSA2.TabIndex = 10
        '
        'cmbTMSA1
        '
        Me.cmbTMSA1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTMSA1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTMSA1.FormattingEnabled = True
        Me.cmbTMSA1.Location = New System.Drawing.Point(177, 189)
        Me.cmbTMSA1.Name = "cmbTMSA1"
        Me.cmbTMSA1.Size = New System.Drawing.Size(36, 24)
        Me.cmbTMSA1.TabIndex = 9
        '
        'lblTMSA
        '
        Me.lblTMSA.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTMSA.Location = New System.Drawing.Point(-1, 190)
        Me.lblTMSA.Name = "lblTMSA"
        Me.lblTMSA.Size = New System.Drawing.Size(174, 22)
        Me.lblTMSA.TabIndex = 180
        Me.lblTMSA.Text = "TMSA"
        Me.lblTMSA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUnit
        '
        Me.lblUnit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.Location = New System.Drawing.Point(353, 190)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(60, 22)
        Me.lblUnit.TabIndex = 179
        Me.lblUnit.Text = "Unit"
        Me.lblUnit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDrawingNo2
        '
        Me.txtDrawingNo2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDrawingNo2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDrawingNo2.Location = New System.Drawing.Point(487, 137)
        Me.txtDrawingNo2.MaxLength = 50
        Me.txtDrawingNo2.Name = "txtDrawingNo2"
        Me.txtDrawingNo2.ReadOnly = True
        Me.txtDrawingNo2.Size = New System.Drawing.Size(308, 22)
        Me.txtDrawingNo2.TabIndex = 7
        Me.txtDrawingNo2.WordWrap = False
        '
        'txtDrawingNo1
        '
        Me.txtDrawingNo1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDrawingNo1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDrawingNo1.Location = New System.Drawing.Point(177, 137)
        Me.txtDrawingNo1.MaxLength = 50
        Me.txtDrawingNo1.Name = "txtDrawingNo1"
        Me.txtDrawingNo1.ReadOnly = True
        Me.txtDrawingNo1.Size = New System.Drawing.Size(308, 22)
        Me.txtDrawingNo1.TabIndex = 6
        Me.txtDrawingNo1.WordWrap = False
        '
        'lblDrawingNo
        '
        Me.lblDrawingNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDrawingNo.Location = New System.Drawing.Point(-1, 137)
        Me.lblDrawingNo.Name = "lblDrawingNo"
        Me.lblDrawingNo.Size = New System.Drawing.Size(174, 22)
        Me.lblDrawingNo.TabIndex = 178
        Me.lblDrawingNo.Text = "Drawing No."
        Me.lblDrawingNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMFGCode
        '
        Me.txtMFGCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtMFGCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMFGCode.Location = New System.Drawing.Point(177, 89)
        Me.txtMFGCode.MaxLength = 50
        Me.txtMFGCode.Name = "txtMFGCode"
        Me.txtMFGCode.ReadOnly = True
        Me.txtMFGCode.Size = New System.Drawing.Size(618, 22)
        Me.txtMFGCode.TabIndex = 4
        Me.txtMFGCode.WordWrap = False
        '
        'lblPartCode
        '
        Me.lblPartCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPartCode.Location = New System.Drawing.Point(-1, 89)
        Me.lblPartCode.Name = "lblPartCode"
        Me.lblPartCode.Size = New System.Drawing.Size(174, 22)
        Me.lblPartCode.TabIndex = 177
        Me.lblPartCode.Text = "Part Code"
        Me.lblPartCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbltEquipment
        '
        Me.lbltEquipment.AutoEllipsis = True
        Me.lbltEquipment.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lbltEquipment.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbltEquipment.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltEquipment.Location = New System.Drawing.Point(177, 39)
        Me.lbltEquipment.Name = "lbltEquipment"
        Me.lbltEquipment.Size = New System.Drawing.Size(618, 22)
        Me.lbltEquipment.TabIndex = 161
        Me.lbltEquipment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEquipment
        '
        Me.lblEquipment.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEquipment.Location = New System.Drawing.Point(-1, 39)
        Me.lblEquipment.Name = "lblEquipment"
        Me.lblEquipment.Size = New System.Drawing.Size(174, 22)
        Me.lblEquipment.TabIndex = 162
        Me.lblEquipment.Text = "Equipment"
        Me.lblEquipment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtIHMPartsCode
        '
        Me.txtIHMPartsCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtIHMPartsCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIHMPartsCode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtIHMPartsCode.Location = New System.Drawing.Point(290, 13)
        Me.txtIHMPartsCode.MaxLength = 4
        Me.txtIHMPartsCode.Name = "txtIHMPartsCode"
        Me.txtIHMPartsCode.ReadOnly = True
        Me.txtIHMPartsCode.Size = New System.Drawing.Size(61, 22)
        Me.txtIHMPartsCode.TabIndex = 2
        Me.txtIHMPartsCode.WordWrap = False
        '
        'cmbEquipCode
        '
        Me.cmbEquipCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEquipCode.DropDownWidth = 300
        Me.cmbEquipCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEquipCode.FormattingEnabled = True
        Me.cmbEquipCode.Location = New System.Drawing.Point(177, 12)
        Me.cmbEquipCode.MaxDropDownItems = 20
        Me.cmbEquipCode.MaxLength = 8
        Me.cmbEquipCode.Name = "cmbEquipCode"
        Me.cmbEquipCode.Size = New System.Drawing.Size(110, 24)
        Me.cmbEquipCode.TabIndex = 1
        '
        'lblCode
        '
        Me.lblCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCode.Location = New System.Drawing.Point(-1, 13)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(174, 22)
        Me.lblCode.TabIndex = 160
        Me.lblCode.Text = "Code"
        Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbIHMTable
        '
        Me.cmbIHMTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIHMTable.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIHMTable.FormattingEnabled = True
        Me.cmbIHMTable.Location = New System.Drawing.Point(344, 296)
        Me.cmbIHMTable.MaxLength = 4
        Me.cmbIHMTable.Name = "cmbIHMTable"
        Me.cmbIHMTable.Size = New System.Drawing.Size(52, 24)
        Me.cmbIHMTable.TabIndex = 20
        '
        'lblIHMTable
        '
        Me.lblIHMTable.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIHMTable.Location = New System.Drawing.Point(266, 297)
        Me.lblIHMTable.Name = "lblIHMTable"
        Me.lblIHMTable.Size = New System.Drawing.Size(72, 22)
        Me.lblIHMTable.TabIndex = 155
        Me.lblIHMTable.Text = "IHM Table"
        Me.lblIHMTable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbIHMPart
        '
        Me.cmbIHMPart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIHMPart.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIHMPart.FormattingEnabled = True
        Me.cmbIHMPart.Location = New System.Drawing.Point(177, 296)
        Me.cmbIHMPart.MaxLength = 4
        Me.cmbIHMPart.Name = "cmbIHMPart"
        Me.cmbIHMPart.Size = New System.Drawing.Size(54, 24)
        Me.cmbIHMPart.TabIndex = 19
        '
        'lblIHMPart
        '
        Me.lblIHMPart.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIHMPart.Location = New System.Drawing.Point(-3, 295)
        Me.lblIHMPart.Name = "lblIHMPart"
        Me.lblIHMPart.Size = New System.Drawing.Size(174, 22)
        Me.lblIHMPart.TabIndex = 153
        Me.lblIHMPart.Text = "IHM Part"
        Me.lblIHMPart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(814, 418)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(86, 26)
        Me.btnClose.TabIndex = 32
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(589, 418)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 26)
        Me.btnCancel.TabIndex = 31
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(498, 418)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(86, 26)
        Me.btnSave.TabIndex = 30
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.Location = New System.Drawing.Point(104, 418)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(86, 26)
        Me.btnNext.TabIndex = 26
        Me.btnNext.Text = "Next >>"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrevious.Location = New System.Drawing.Point(6, 418)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(93, 26)
        Me.btnPrevious.TabIndex = 25
        Me.btnPrevious.Text = "<< Previous"
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'btnAppend
        '
        Me.btnAppend.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAppend.Location = New System.Drawing.Point(315, 418)
        Me.btnAppend.Name = "btnAppend"
        Me.btnAppend.Size = New System.Drawing.Size(86, 26)
        Me.btnAppend.TabIndex = 28
        Me.btnAppend.Text = "Append"
        Me.btnAppend.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Location = New System.Drawing.Point(406, 418)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(86, 26)
        Me.btnDelete.TabIndex = 29
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnModify
        '
        Me.btnModify.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModify.Location = New System.Drawing.Point(224, 418)
        Me.btnModify.Name = "btnModify"
        Me.btnModify.Size = New System.Drawing.Size(86, 26)
        Me.btnModify.TabIndex = 27
        Me.btnModify.Text = "Modify"
        Me.btnModify.UseVisualStyleBackColor = True
        '
        'txtPWU
        '
        Me.txtPWU.BackColor = System.Drawing.SystemColors.Window
        Me.txtPWU.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPWU.Location = New System.Drawing.Point(177, 271)
        Me.txtPWU.MaxLength = 255
        Me.txtPWU.Name = "txtPWU"
        Me.txtPWU.ReadOnly = True
        Me.txtPWU.Size = New System.Drawing.Size(618, 22)
        Me.txtPWU.TabIndex = 18
        Me.txtPWU.WordWrap = False
        '
        'txtMaterials
        '
        Me.txtMaterials.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaterials.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaterials.Location = New System.Drawing.Point(177, 163)
        Me.txtMaterials.MaxLength = 255
        Me.txtMaterials.Name = "txtMaterials"
        Me.txtMaterials.ReadOnly = True
        Me.txtMaterials.Size = New System.Drawing.Size(618, 22)
        Me.txtMaterials.TabIndex = 8
        Me.txtMaterials.WordWrap = False
        '
        'txtPartsName
        '
        Me.txtPartsName.BackColor = System.Drawing.SystemColors.Window
        Me.txtPartsName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartsName.Location = New System.Drawing.Point(177, 64)
        Me.txtPartsName.MaxLength = 255
        Me.txtPartsName.Name = "txtPartsName"
        Me.txtPartsName.ReadOnly = True
        Me.txtPartsName.Size = New System.Drawing.Size(618, 22)
        Me.txtPartsName.TabIndex = 3
        Me.txtPartsName.WordWrap = False
        '
        'lblPWU
        '
        Me.lblPWU.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPWU.Location = New System.Drawing.Point(-3, 268)
        Me.lblPWU.Name = "lblPWU"
        Me.lblPWU.Size = New System.Drawing.Size(174, 22)
        Me.lblPWU.TabIndex = 130
        Me.lblPWU.Text = "Parts where used"
        Me.lblPWU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMaterials
        '
        Me.lblMaterials.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaterials.Location = New System.Drawing.Point(-3, 161)
        Me.lblMaterials.Name = "lblMaterials"
        Me.lblMaterials.Size = New System.Drawing.Size(174, 22)
        Me.lblMaterials.TabIndex = 129
        Me.lblMaterials.Text = "Materials"
        Me.lblMaterials.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblParts
        '
        Me.lblParts.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParts.Location = New System.Drawing.Point(-3, 64)
        Me.lblParts.Name = "lblParts"
        Me.lblParts.Size = New System.Drawing.Size(174, 22)
        Me.lblParts.TabIndex = 125
        Me.lblParts.Text = "Parts"
        Me.lblParts.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmIHMPartsDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(912, 454)
        Me.Controls.Add(Me.pnlDetail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIHMPartsDetail"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "IHM Parts Detail"
        Me.pnlDetail.ResumeLayout(False)
        Me.pnlDetail.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlDetail As System.Windows.Forms.Panel
    Friend WithEvents lblPWU As System.Windows.Forms.Label
    Friend WithEvents lblMaterials As System.Windows.Forms.Label
    Friend WithEvents lblParts As System.Windows.Forms.Label
    Friend WithEvents txtPWU As System.Windows.Forms.TextBox
    Friend WithEvents txtPartsName As System.Windows.Forms.TextBox
    Friend WithEvents btnModify As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAppend As System.Windows.Forms.Button
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtMaterials As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblIHMPart As System.Windows.Forms.Label
    Friend WithEvents cmbIHMPart As System.Windows.Forms.ComboBox
    Friend WithEvents lblIHMTable As System.Windows.Forms.Label
    Friend WithEvents cmbIHMTable As System.Windows.Forms.ComboBox
    Friend WithEvents txtIHMPartsCode As System.Windows.Forms.TextBox
    Friend WithEvents cmbEquipCode As System.Windows.Forms.ComboBox
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents lbltEquipment As System.Windows.Forms.Label
    Friend WithEvents lblEquipment As System.Windows.Forms.Label
    Friend WithEvents txtFinishedPlan As System.Windows.Forms.TextBox
    Friend WithEvents lblFinishedPlan As System.Windows.Forms.Label
    Friend WithEvents lbltStore As System.Windows.Forms.Label
    Friend WithEvents txtStoreCode2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbStore As System.Windows.Forms.ComboBox
    Friend WithEvents lblStore As System.Windows.Forms.Label
    Friend WithEvents txtONHND As System.Windows.Forms.TextBox
    Friend WithEvents lblONHND As System.Windows.Forms.Label
    Friend WithEvents txtSTD As System.Windows.Forms.TextBox
    Friend WithEvents lblSTD As System.Windows.Forms.Label
    Friend WithEvents txtWork As System.Windows.Forms.TextBox
    Friend WithEvents lblWork As System.Windows.Forms.Label
    Friend WithEvents cmbTMSA3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTMSA2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTMSA1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblTMSA As System.Windows.Forms.Label
    Friend WithEvents lblUnit As System.Windows.Forms.Label
    Friend WithEvents txtDrawingNo2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDrawingNo1 As System.Windows.Forms.TextBox
    Friend WithEvents lblDrawingNo As System.Windows.Forms.Label
    Friend WithEvents txtMFGCode As System.Windows.Forms.TextBox
    Friend WithEvents lblPartCode As System.Windows.Forms.Label
    Friend WithEvents chkSMD As System.Windows.Forms.CheckBox
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents lblRemarks As System.Windows.Forms.Label
    Friend WithEvents chkSDoc As System.Windows.Forms.CheckBox
    Friend WithEvents chkMD As System.Windows.Forms.CheckBox
    Friend WithEvents txtUnit As System.Windows.Forms.TextBox
End Class
