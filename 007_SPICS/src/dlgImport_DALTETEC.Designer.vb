<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgImport_DALTETEC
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
        Me.lblAssessd = New System.Windows.Forms.Label()
        Me.lblAssessdFrom = New System.Windows.Forms.Label()
        Me.lblSepa = New System.Windows.Forms.Label()
        Me.lblAssessdTo = New System.Windows.Forms.Label()
        Me.ProgBar = New System.Windows.Forms.ProgressBar()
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
        Me.lblGuide.Text = "Import the assessed requisitions from the Headquarters System."
        Me.lblGuide.ForeColor = System.Drawing.Color.Navy
        '
        'lblAssessd
        '
        Me.lblAssessd.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblAssessd.Location = New System.Drawing.Point(12, 44)
        Me.lblAssessd.Name = "lblAssessd"
        Me.lblAssessd.Size = New System.Drawing.Size(110, 18)
        Me.lblAssessd.TabIndex = 1
        Me.lblAssessd.Text = "Assessed date"
        '
        'lblAssessdFrom
        '
        Me.lblAssessdFrom.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblAssessdFrom.Location = New System.Drawing.Point(126, 42)
        Me.lblAssessdFrom.Name = "lblAssessdFrom"
        Me.lblAssessdFrom.Size = New System.Drawing.Size(100, 22)
        Me.lblAssessdFrom.TabIndex = 2
        Me.lblAssessdFrom.Text = ""
        Me.lblAssessdFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAssessdFrom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSepa
        '
        Me.lblSepa.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSepa.Location = New System.Drawing.Point(228, 44)
        Me.lblSepa.Name = "lblSepa"
        Me.lblSepa.Size = New System.Drawing.Size(14, 18)
        Me.lblSepa.TabIndex = 3
        Me.lblSepa.Text = "-"
        '
        'lblAssessdTo
        '
        Me.lblAssessdTo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblAssessdTo.Location = New System.Drawing.Point(244, 42)
        Me.lblAssessdTo.Name = "lblAssessdTo"
        Me.lblAssessdTo.Size = New System.Drawing.Size(100, 22)
        Me.lblAssessdTo.TabIndex = 4
        Me.lblAssessdTo.Text = ""
        Me.lblAssessdTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAssessdTo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(12, 82)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(332, 16)
        Me.ProgBar.TabIndex = 5
        Me.ProgBar.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnOK.Location = New System.Drawing.Point(170, 126)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 28)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "Import"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancel.Location = New System.Drawing.Point(260, 126)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 28)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'dlgImport_DALTETEC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(360, 170)
        Me.Controls.Add(Me.lblGuide)
        Me.Controls.Add(Me.lblAssessd)
        Me.Controls.Add(Me.lblAssessdFrom)
        Me.Controls.Add(Me.lblSepa)
        Me.Controls.Add(Me.lblAssessdTo)
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.Name = "dlgImport_DALTETEC"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblGuide As System.Windows.Forms.Label
    Friend WithEvents lblAssessd As System.Windows.Forms.Label
    Friend WithEvents lblSepa As System.Windows.Forms.Label
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
