<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShipEdit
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblDelivery = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.dtpDeliv = New System.Windows.Forms.DateTimePicker()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.txtCode2 = New System.Windows.Forms.TextBox()
        Me.lblCode2 = New System.Windows.Forms.Label()
        Me.txtSHIPNO = New System.Windows.Forms.TextBox()
        Me.lblSHIPNO = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblCode
        '
        Me.lblCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblCode.Location = New System.Drawing.Point(10, 27)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(60, 19)
        Me.lblCode.TabIndex = 0
        Me.lblCode.Text = "Code"
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblName.Location = New System.Drawing.Point(10, 52)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(60, 19)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Name"
        '
        'lblDelivery
        '
        Me.lblDelivery.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblDelivery.Location = New System.Drawing.Point(10, 77)
        Me.lblDelivery.Name = "lblDelivery"
        Me.lblDelivery.Size = New System.Drawing.Size(60, 19)
        Me.lblDelivery.TabIndex = 2
        Me.lblDelivery.Text = "Delivery"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(75, 50)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(285, 21)
        Me.txtName.TabIndex = 2
        Me.txtName.WordWrap = False
        '
        'dtpDeliv
        '
        Me.dtpDeliv.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDeliv.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDeliv.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.dtpDeliv.Location = New System.Drawing.Point(75, 75)
        Me.dtpDeliv.Name = "dtpDeliv"
        Me.dtpDeliv.Size = New System.Drawing.Size(110, 21)
        Me.dtpDeliv.TabIndex = 3
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.Location = New System.Drawing.Point(186, 137)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(83, 25)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.Location = New System.Drawing.Point(276, 137)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(83, 25)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtCode
        '
        Me.txtCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCode.Location = New System.Drawing.Point(75, 25)
        Me.txtCode.MaxLength = 3
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(40, 21)
        Me.txtCode.TabIndex = 6
        Me.txtCode.Text = "ABC"
        Me.txtCode.WordWrap = False
        '
        'txtCode2
        '
        Me.txtCode2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCode2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCode2.Location = New System.Drawing.Point(203, 24)
        Me.txtCode2.MaxLength = 15
        Me.txtCode2.Name = "txtCode2"
        Me.txtCode2.Size = New System.Drawing.Size(157, 21)
        Me.txtCode2.TabIndex = 8
        Me.txtCode2.Text = "ABCDEFGHIJKLMNO"
        Me.txtCode2.WordWrap = False
        '
        'lblCode2
        '
        Me.lblCode2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblCode2.Location = New System.Drawing.Point(138, 26)
        Me.lblCode2.Name = "lblCode2"
        Me.lblCode2.Size = New System.Drawing.Size(60, 19)
        Me.lblCode2.TabIndex = 7
        Me.lblCode2.Text = "Code2"
        '
        'txtSHIPNO
        '
        Me.txtSHIPNO.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSHIPNO.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSHIPNO.Location = New System.Drawing.Point(75, 100)
        Me.txtSHIPNO.MaxLength = 15
        Me.txtSHIPNO.Name = "txtSHIPNO"
        Me.txtSHIPNO.Size = New System.Drawing.Size(157, 21)
        Me.txtSHIPNO.TabIndex = 10
        Me.txtSHIPNO.Text = "ABCDEFGHIJKLMNO"
        Me.txtSHIPNO.WordWrap = False
        '
        'lblSHIPNO
        '
        Me.lblSHIPNO.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSHIPNO.Location = New System.Drawing.Point(10, 102)
        Me.lblSHIPNO.Name = "lblSHIPNO"
        Me.lblSHIPNO.Size = New System.Drawing.Size(60, 19)
        Me.lblSHIPNO.TabIndex = 9
        Me.lblSHIPNO.Text = "Ship No."
        '
        'frmShipEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(373, 173)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtSHIPNO)
        Me.Controls.Add(Me.lblSHIPNO)
        Me.Controls.Add(Me.txtCode2)
        Me.Controls.Add(Me.lblCode2)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.dtpDeliv)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblDelivery)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblCode)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShipEdit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ship"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblDelivery As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents dtpDeliv As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents txtCode2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCode2 As System.Windows.Forms.Label
    Friend WithEvents txtSHIPNO As System.Windows.Forms.TextBox
    Friend WithEvents lblSHIPNO As System.Windows.Forms.Label
End Class
