<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgTNInfo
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnModify = New System.Windows.Forms.Button()
        Me.dgvTNInfo = New System.Windows.Forms.DataGridView()
        Me.clmUSE = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.clmSHIP_CODE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmTNID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmLoginName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmPASSWD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmUSER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmCompany = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmRepresentative = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmTEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmFAX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmEMAIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmAccount_Reference = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmStreet1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmStreet2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmCity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmProvince = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmZIP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmCountry = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvTNInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnEnd)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnModify)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 368)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1022, 38)
        Me.Panel1.TabIndex = 0
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.Location = New System.Drawing.Point(900, 6)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(100, 28)
        Me.btnEnd.TabIndex = 3
        Me.btnEnd.Text = "Close"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(236, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 28)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSave.Location = New System.Drawing.Point(129, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 28)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnModify
        '
        Me.btnModify.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnModify.Location = New System.Drawing.Point(21, 6)
        Me.btnModify.Name = "btnModify"
        Me.btnModify.Size = New System.Drawing.Size(100, 28)
        Me.btnModify.TabIndex = 0
        Me.btnModify.Text = "Modify"
        Me.btnModify.UseVisualStyleBackColor = True
        '
        'dgvTNInfo
        '
        Me.dgvTNInfo.AllowUserToAddRows = False
        Me.dgvTNInfo.AllowUserToDeleteRows = False
        Me.dgvTNInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTNInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmUSE, Me.clmSHIP_CODE, Me.clmTNID, Me.clmLoginName, Me.clmPASSWD, Me.clmUSER, Me.clmCompany, Me.clmRepresentative, Me.clmTEL, Me.clmFAX, Me.clmEMAIL, Me.clmAccount_Reference, Me.clmStreet1, Me.clmStreet2, Me.clmCity, Me.clmProvince, Me.clmZIP, Me.clmCountry, Me.clmID})
        Me.dgvTNInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTNInfo.Location = New System.Drawing.Point(0, 0)
        Me.dgvTNInfo.Name = "dgvTNInfo"
        Me.dgvTNInfo.ReadOnly = True
        Me.dgvTNInfo.RowHeadersWidth = 24
        Me.dgvTNInfo.RowTemplate.Height = 21
        Me.dgvTNInfo.Size = New System.Drawing.Size(1022, 368)
        Me.dgvTNInfo.TabIndex = 1
        '
        'clmUSE
        '
        Me.clmUSE.Frozen = True
        Me.clmUSE.HeaderText = ""
        Me.clmUSE.Name = "clmUSE"
        Me.clmUSE.ReadOnly = True
        Me.clmUSE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clmUSE.Width = 30
        '
        'clmSHIP_CODE
        '
        Me.clmSHIP_CODE.Frozen = True
        Me.clmSHIP_CODE.HeaderText = "Ship Code"
        Me.clmSHIP_CODE.MaxInputLength = 3
        Me.clmSHIP_CODE.Name = "clmSHIP_CODE"
        Me.clmSHIP_CODE.ReadOnly = True
        Me.clmSHIP_CODE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clmSHIP_CODE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmSHIP_CODE.Width = 50
        '
        'clmTNID
        '
        Me.clmTNID.Frozen = True
        Me.clmTNID.HeaderText = "TradeNet ID"
        Me.clmTNID.MaxInputLength = 10
        Me.clmTNID.Name = "clmTNID"
        Me.clmTNID.ReadOnly = True
        Me.clmTNID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.clmTNID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmTNID.Width = 80
        '
        'clmLoginName
        '
        Me.clmLoginName.HeaderText = "Login Name"
        Me.clmLoginName.MaxInputLength = 128
        Me.clmLoginName.Name = "clmLoginName"
        Me.clmLoginName.ReadOnly = True
        Me.clmLoginName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.clmLoginName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'clmPASSWD
        '
        Me.clmPASSWD.HeaderText = "Login Password"
        Me.clmPASSWD.MaxInputLength = 128
        Me.clmPASSWD.Name = "clmPASSWD"
        Me.clmPASSWD.ReadOnly = True
        '
        'clmUSER
        '
        Me.clmUSER.HeaderText = "User Name"
        Me.clmUSER.MaxInputLength = 128
        Me.clmUSER.Name = "clmUSER"
        Me.clmUSER.ReadOnly = True
        Me.clmUSER.Width = 120
        '
        'clmCompany
        '
        Me.clmCompany.HeaderText = "Company Name"
        Me.clmCompany.MaxInputLength = 255
        Me.clmCompany.Name = "clmCompany"
        Me.clmCompany.ReadOnly = True
        Me.clmCompany.Width = 120
        '
        'clmRepresentative
        '
        Me.clmRepresentative.HeaderText = "Representative Name"
        Me.clmRepresentative.MaxInputLength = 128
        Me.clmRepresentative.Name = "clmRepresentative"
        Me.clmRepresentative.ReadOnly = True
        Me.clmRepresentative.Width = 120
        '
        'clmTEL
        '
        Me.clmTEL.HeaderText = "TEL"
        Me.clmTEL.MaxInputLength = 128
        Me.clmTEL.Name = "clmTEL"
        Me.clmTEL.ReadOnly = True
        '
        'clmFAX
        '
        Me.clmFAX.HeaderText = "FAX"
        Me.clmFAX.MaxInputLength = 128
        Me.clmFAX.Name = "clmFAX"
        Me.clmFAX.ReadOnly = True
        '
        'clmEMAIL
        '
        Me.clmEMAIL.HeaderText = "Email"
        Me.clmEMAIL.MaxInputLength = 128
        Me.clmEMAIL.Name = "clmEMAIL"
        Me.clmEMAIL.ReadOnly = True
        '
        'clmAccount_Reference
        '
        Me.clmAccount_Reference.HeaderText = "Account Reference"
        Me.clmAccount_Reference.MaxInputLength = 255
        Me.clmAccount_Reference.Name = "clmAccount_Reference"
        Me.clmAccount_Reference.ReadOnly = True
        '
        'clmStreet1
        '
        Me.clmStreet1.HeaderText = "Street1"
        Me.clmStreet1.MaxInputLength = 255
        Me.clmStreet1.Name = "clmStreet1"
        Me.clmStreet1.ReadOnly = True
        Me.clmStreet1.Width = 120
        '
        'clmStreet2
        '
        Me.clmStreet2.HeaderText = "Street2"
        Me.clmStreet2.MaxInputLength = 255
        Me.clmStreet2.Name = "clmStreet2"
        Me.clmStreet2.ReadOnly = True
        Me.clmStreet2.Width = 120
        '
        'clmCity
        '
        Me.clmCity.HeaderText = "City"
        Me.clmCity.MaxInputLength = 50
        Me.clmCity.Name = "clmCity"
        Me.clmCity.ReadOnly = True
        '
        'clmProvince
        '
        Me.clmProvince.HeaderText = "Province"
        Me.clmProvince.Name = "clmProvince"
        Me.clmProvince.ReadOnly = True
        '
        'clmZIP
        '
        Me.clmZIP.HeaderText = "ZIP"
        Me.clmZIP.MaxInputLength = 50
        Me.clmZIP.Name = "clmZIP"
        Me.clmZIP.ReadOnly = True
        Me.clmZIP.Width = 80
        '
        'clmCountry
        '
        Me.clmCountry.HeaderText = "Country"
        Me.clmCountry.MaxInputLength = 50
        Me.clmCountry.Name = "clmCountry"
        Me.clmCountry.ReadOnly = True
        '
        'clmID
        '
        Me.clmID.HeaderText = "ID"
        Me.clmID.Name = "clmID"
        Me.clmID.ReadOnly = True
        Me.clmID.Visible = False
        '
        'dlgTNInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1022, 406)
        Me.ControlBox = False
        Me.Controls.Add(Me.dgvTNInfo)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgTNInfo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Tradenet Information"
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgvTNInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnModify As System.Windows.Forms.Button
    Friend WithEvents dgvTNInfo As System.Windows.Forms.DataGridView
    Friend WithEvents clmUSE As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents clmSHIP_CODE As DataGridViewTextBoxColumn
    Friend WithEvents clmTNID As DataGridViewTextBoxColumn
    Friend WithEvents clmLoginName As DataGridViewTextBoxColumn
    Friend WithEvents clmPASSWD As DataGridViewTextBoxColumn
    Friend WithEvents clmUSER As DataGridViewTextBoxColumn
    Friend WithEvents clmCompany As DataGridViewTextBoxColumn
    Friend WithEvents clmRepresentative As DataGridViewTextBoxColumn
    Friend WithEvents clmTEL As DataGridViewTextBoxColumn
    Friend WithEvents clmFAX As DataGridViewTextBoxColumn
    Friend WithEvents clmEMAIL As DataGridViewTextBoxColumn
    Friend WithEvents clmAccount_Reference As DataGridViewTextBoxColumn
    Friend WithEvents clmStreet1 As DataGridViewTextBoxColumn
    Friend WithEvents clmStreet2 As DataGridViewTextBoxColumn
    Friend WithEvents clmCity As DataGridViewTextBoxColumn
    Friend WithEvents clmProvince As DataGridViewTextBoxColumn
    Friend WithEvents clmZIP As DataGridViewTextBoxColumn
    Friend WithEvents clmCountry As DataGridViewTextBoxColumn
    Friend WithEvents clmID As DataGridViewTextBoxColumn
End Class
