<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgCSMDPeriod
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
        Me.dtpPeriodTo = New System.Windows.Forms.DateTimePicker
        Me.lblPeriodSepa = New System.Windows.Forms.Label
        Me.dtpPeriodFrom = New System.Windows.Forms.DateTimePicker
        Me.lblGuide = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'dtpPeriodTo
        '
        Me.dtpPeriodTo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.dtpPeriodTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPeriodTo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.dtpPeriodTo.Location = New System.Drawing.Point(172, 46)
        Me.dtpPeriodTo.Name = "dtpPeriodTo"
        Me.dtpPeriodTo.Size = New System.Drawing.Size(115, 22)
        Me.dtpPeriodTo.TabIndex = 8
        '
        'lblPeriodSepa
        '
        Me.lblPeriodSepa.AutoSize = True
        Me.lblPeriodSepa.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblPeriodSepa.Location = New System.Drawing.Point(151, 48)
        Me.lblPeriodSepa.Name = "lblPeriodSepa"
        Me.lblPeriodSepa.Size = New System.Drawing.Size(14, 19)
        Me.lblPeriodSepa.TabIndex = 10
        Me.lblPeriodSepa.Text = "-"
        Me.lblPeriodSepa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpPeriodFrom
        '
        Me.dtpPeriodFrom.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.dtpPeriodFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPeriodFrom.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.dtpPeriodFrom.Location = New System.Drawing.Point(28, 46)
        Me.dtpPeriodFrom.Name = "dtpPeriodFrom"
        Me.dtpPeriodFrom.Size = New System.Drawing.Size(115, 22)
        Me.dtpPeriodFrom.TabIndex = 7
        '
        'lblGuide
        '
        Me.lblGuide.AutoSize = True
        Me.lblGuide.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblGuide.ForeColor = System.Drawing.Color.Navy
        Me.lblGuide.Location = New System.Drawing.Point(24, 17)
        Me.lblGuide.Name = "lblGuide"
        Me.lblGuide.Size = New System.Drawing.Size(69, 15)
        Me.lblGuide.TabIndex = 13
        Me.lblGuide.Text = "Set Period."
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnClose.Location = New System.Drawing.Point(209, 86)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(78, 26)
        Me.btnClose.TabIndex = 14
        Me.btnClose.Text = "Cancel"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnOK.Location = New System.Drawing.Point(122, 86)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(78, 26)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'dlgCSMDPeriod
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(310, 129)
        Me.ControlBox = False
        Me.Controls.Add(Me.dtpPeriodTo)
        Me.Controls.Add(Me.lblPeriodSepa)
        Me.Controls.Add(Me.dtpPeriodFrom)
        Me.Controls.Add(Me.lblGuide)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "dlgCSMDPeriod"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Comsumed Parts Period"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtpPeriodTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPeriodSepa As System.Windows.Forms.Label
    Friend WithEvents dtpPeriodFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblGuide As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
