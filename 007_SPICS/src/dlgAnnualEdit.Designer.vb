<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAnnualEdit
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
        Me.lblPeriodFrom = New System.Windows.Forms.Label()
        Me.lblPeriodSepa = New System.Windows.Forms.Label()
        Me.dtpPeriodTo = New System.Windows.Forms.DateTimePicker()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblGuide
        '
        Me.lblGuide.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblGuide.Location = New System.Drawing.Point(12, 12)
        Me.lblGuide.Name = "lblGuide"
        Me.lblGuide.Size = New System.Drawing.Size(300, 18)
        Me.lblGuide.TabIndex = 0
        Me.lblGuide.Text = "Modify the end of the period."
        Me.lblGuide.ForeColor = System.Drawing.Color.Navy
        '
        'lblPeriodFrom
        '
        Me.lblPeriodFrom.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblPeriodFrom.Location = New System.Drawing.Point(16, 44)
        Me.lblPeriodFrom.Name = "lblPeriodFrom"
        Me.lblPeriodFrom.Size = New System.Drawing.Size(115, 22)
        Me.lblPeriodFrom.TabIndex = 1
        Me.lblPeriodFrom.Text = ""
        Me.lblPeriodFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPeriodFrom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPeriodSepa
        '
        Me.lblPeriodSepa.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblPeriodSepa.Location = New System.Drawing.Point(139, 46)
        Me.lblPeriodSepa.Name = "lblPeriodSepa"
        Me.lblPeriodSepa.Size = New System.Drawing.Size(14, 18)
        Me.lblPeriodSepa.TabIndex = 2
        Me.lblPeriodSepa.Text = "-"
        '
        'dtpPeriodTo
        '
        Me.dtpPeriodTo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.dtpPeriodTo.Location = New System.Drawing.Point(160, 42)
        Me.dtpPeriodTo.Name = "dtpPeriodTo"
        Me.dtpPeriodTo.Size = New System.Drawing.Size(115, 22)
        Me.dtpPeriodTo.TabIndex = 3
        Me.dtpPeriodTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnOK.Location = New System.Drawing.Point(110, 82)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(78, 26)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnClose.Location = New System.Drawing.Point(197, 82)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(78, 26)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Cancel"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'dlgAnnualEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(291, 119)
        Me.Controls.Add(Me.lblGuide)
        Me.Controls.Add(Me.lblPeriodFrom)
        Me.Controls.Add(Me.lblPeriodSepa)
        Me.Controls.Add(Me.dtpPeriodTo)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.Name = "dlgAnnualEdit"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Annual Report"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblGuide As System.Windows.Forms.Label
    Friend WithEvents lblPeriodFrom As System.Windows.Forms.Label
    Friend WithEvents lblPeriodSepa As System.Windows.Forms.Label
    Friend WithEvents dtpPeriodTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
