<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSREQS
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

        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.sprSREQS = New FarPoint.Win.Spread.FpSpread()
        Me.sprSREQS_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Panel1.SuspendLayout()
        CType(Me.sprSREQS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprSREQS_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(739, 26)
        Me.Panel1.TabIndex = 0
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.Location = New System.Drawing.Point(572, 0)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(80, 26)
        Me.btnPrint.TabIndex = 4
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnClose.Location = New System.Drawing.Point(660, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 26)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'sprSREQS
        '
        Me.sprSREQS.AccessibleDescription = ""
        Me.sprSREQS.AllowUserZoom = False
        Me.sprSREQS.AutoClipboard = False
        Me.sprSREQS.AutoImeMode = False
        Me.sprSREQS.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.sprSREQS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprSREQS.Location = New System.Drawing.Point(0, 26)
        Me.sprSREQS.Name = "sprSREQS"
        Me.sprSREQS.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.sprSREQS.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprSREQS_Sheet1})
        Me.sprSREQS.Size = New System.Drawing.Size(739, 501)
        Me.sprSREQS.TabIndex = 1
        Me.sprSREQS.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.AsNeeded
        '
        'sprSREQS_Sheet1
        '
        Me.sprSREQS_Sheet1.Reset()
        Me.sprSREQS_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprSREQS_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprSREQS_Sheet1.ColumnCount = 1
        Me.sprSREQS_Sheet1.RowCount = 1
        Me.sprSREQS_Sheet1.RowHeader.Columns.Default.Resizable = False
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprSREQS_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'frmSREQS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(739, 527)
        Me.Controls.Add(Me.sprSREQS)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmSREQS"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Ship's Requisition"
        Me.Panel1.ResumeLayout(False)
        CType(Me.sprSREQS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprSREQS_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents sprSREQS As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprSREQS_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnPrint As System.Windows.Forms.Button
End Class
