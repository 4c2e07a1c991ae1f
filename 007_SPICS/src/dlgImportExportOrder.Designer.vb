<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgImportExportOrder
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.radioAutoExpImp = New System.Windows.Forms.RadioButton()
        Me.radioManualImpExp = New System.Windows.Forms.RadioButton()
        Me.grpExpImp = New System.Windows.Forms.GroupBox()
        Me.lblTitle2 = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lblReqNo = New System.Windows.Forms.Label()
        Me.lblOrderNo = New System.Windows.Forms.Label()
        Me.txtReqNo = New System.Windows.Forms.TextBox()
        Me.txtOrderNo = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpExpImp.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(238, 196)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 35)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Export"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 29)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'radioAutoExpImp
        '
        Me.radioAutoExpImp.AutoSize = True
        Me.radioAutoExpImp.Checked = True
        Me.radioAutoExpImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.radioAutoExpImp.Location = New System.Drawing.Point(18, 80)
        Me.radioAutoExpImp.Name = "radioAutoExpImp"
        Me.radioAutoExpImp.Size = New System.Drawing.Size(91, 19)
        Me.radioAutoExpImp.TabIndex = 1
        Me.radioAutoExpImp.TabStop = True
        Me.radioAutoExpImp.Text = "Auto Export"
        Me.radioAutoExpImp.UseVisualStyleBackColor = True
        '
        'radioManualImpExp
        '
        Me.radioManualImpExp.AutoSize = True
        Me.radioManualImpExp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.radioManualImpExp.Location = New System.Drawing.Point(18, 141)
        Me.radioManualImpExp.Name = "radioManualImpExp"
        Me.radioManualImpExp.Size = New System.Drawing.Size(106, 19)
        Me.radioManualImpExp.TabIndex = 2
        Me.radioManualImpExp.Text = "Manual Export"
        Me.radioManualImpExp.UseVisualStyleBackColor = True
        '
        'grpExpImp
        '
        Me.grpExpImp.Controls.Add(Me.txtOrderNo)
        Me.grpExpImp.Controls.Add(Me.txtReqNo)
        Me.grpExpImp.Controls.Add(Me.lblOrderNo)
        Me.grpExpImp.Controls.Add(Me.lblReqNo)
        Me.grpExpImp.Controls.Add(Me.lblTitle2)
        Me.grpExpImp.Controls.Add(Me.txtStatus)
        Me.grpExpImp.Controls.Add(Me.radioAutoExpImp)
        Me.grpExpImp.Controls.Add(Me.radioManualImpExp)
        Me.grpExpImp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpExpImp.Location = New System.Drawing.Point(12, 12)
        Me.grpExpImp.Name = "grpExpImp"
        Me.grpExpImp.Size = New System.Drawing.Size(380, 178)
        Me.grpExpImp.TabIndex = 3
        Me.grpExpImp.TabStop = False
        Me.grpExpImp.Text = "Export"
        '
        'lblTitle2
        '
        Me.lblTitle2.AutoSize = True
        Me.lblTitle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle2.Location = New System.Drawing.Point(78, 111)
        Me.lblTitle2.Name = "lblTitle2"
        Me.lblTitle2.Size = New System.Drawing.Size(44, 15)
        Me.lblTitle2.TabIndex = 4
        Me.lblTitle2.Text = "Status"
        '
        'txtStatus
        '
        Me.txtStatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtStatus.Location = New System.Drawing.Point(128, 108)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.Size = New System.Drawing.Size(241, 21)
        Me.txtStatus.TabIndex = 3
        '
        'lblReqNo
        '
        Me.lblReqNo.AutoSize = True
        Me.lblReqNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReqNo.Location = New System.Drawing.Point(15, 26)
        Me.lblReqNo.Name = "lblReqNo"
        Me.lblReqNo.Size = New System.Drawing.Size(91, 15)
        Me.lblReqNo.TabIndex = 5
        Me.lblReqNo.Text = "Requisition No."
        '
        'lblOrderNo
        '
        Me.lblOrderNo.AutoSize = True
        Me.lblOrderNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderNo.Location = New System.Drawing.Point(15, 53)
        Me.lblOrderNo.Name = "lblOrderNo"
        Me.lblOrderNo.Size = New System.Drawing.Size(61, 15)
        Me.lblOrderNo.TabIndex = 6
        Me.lblOrderNo.Text = "Order No."
        '
        'txtReqNo
        '
        Me.txtReqNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtReqNo.Location = New System.Drawing.Point(128, 23)
        Me.txtReqNo.Name = "txtReqNo"
        Me.txtReqNo.ReadOnly = True
        Me.txtReqNo.Size = New System.Drawing.Size(241, 21)
        Me.txtReqNo.TabIndex = 8
        '
        'txtOrderNo
        '
        Me.txtOrderNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtOrderNo.Location = New System.Drawing.Point(128, 50)
        Me.txtOrderNo.Name = "txtOrderNo"
        Me.txtOrderNo.ReadOnly = True
        Me.txtOrderNo.Size = New System.Drawing.Size(241, 21)
        Me.txtOrderNo.TabIndex = 9
        '
        'dlgImportExportOrder
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(402, 235)
        Me.Controls.Add(Me.grpExpImp)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgImportExportOrder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpExpImp.ResumeLayout(False)
        Me.grpExpImp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents radioAutoExpImp As System.Windows.Forms.RadioButton
    Friend WithEvents radioManualImpExp As System.Windows.Forms.RadioButton
    Friend WithEvents grpExpImp As System.Windows.Forms.GroupBox
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Public WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents lblTitle2 As System.Windows.Forms.Label
    Friend WithEvents txtOrderNo As System.Windows.Forms.TextBox
    Friend WithEvents txtReqNo As System.Windows.Forms.TextBox
    Friend WithEvents lblOrderNo As System.Windows.Forms.Label
    Friend WithEvents lblReqNo As System.Windows.Forms.Label
End Class
