<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREQSList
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
        Me.sprREQSList = New FarPoint.Win.Spread.FpSpread()
        Me.sprREQSList_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblReccnt = New System.Windows.Forms.Label()
        CType(Me.sprREQSList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprREQSList_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sprREQSList
        '
        Me.sprREQSList.Location = New System.Drawing.Point(0, 0)
        Me.sprREQSList.Name = "sprREQSList"
        Me.sprREQSList.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprREQSList_Sheet1})
        Me.sprREQSList.Size = New System.Drawing.Size(760, 380)
        Me.sprREQSList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sprREQSList.TabIndex = 0
        Me.sprREQSList_Sheet1.SheetName = "Sheet1"
        Me.sprREQSList_Sheet1.ColumnCount = 11
        Me.sprREQSList_Sheet1.RowCount = 0
        Me.sprREQSList_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprREQSList_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Requisition No."
        Me.sprREQSList_Sheet1.Columns.Get(0).Width = 150!
        Me.sprREQSList_Sheet1.Columns.Get(0).CellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.sprREQSList_Sheet1.Columns.Get(0).Locked = True
        Me.sprREQSList_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Delivery From"
        Me.sprREQSList_Sheet1.Columns.Get(1).Width = 90!
        Me.sprREQSList_Sheet1.Columns.Get(1).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprREQSList_Sheet1.Columns.Get(1).Locked = True
        Me.sprREQSList_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Delivery To"
        Me.sprREQSList_Sheet1.Columns.Get(2).Width = 90!
        Me.sprREQSList_Sheet1.Columns.Get(2).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprREQSList_Sheet1.Columns.Get(2).Locked = True
        Me.sprREQSList_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Delivery Port"
        Me.sprREQSList_Sheet1.Columns.Get(3).Width = 170!
        Me.sprREQSList_Sheet1.Columns.Get(3).CellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.sprREQSList_Sheet1.Columns.Get(3).Locked = True
        Me.sprREQSList_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Made on Date"
        Me.sprREQSList_Sheet1.Columns.Get(4).Width = 90!
        Me.sprREQSList_Sheet1.Columns.Get(4).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprREQSList_Sheet1.Columns.Get(4).Locked = True
        Me.sprREQSList_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Status"
        Me.sprREQSList_Sheet1.Columns.Get(5).Width = 46!
        Me.sprREQSList_Sheet1.Columns.Get(5).CellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprREQSList_Sheet1.Columns.Get(5).Locked = True
        Me.sprREQSList_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "By HQS"
        Me.sprREQSList_Sheet1.Columns.Get(6).Width = 46!
        Me.sprREQSList_Sheet1.Columns.Get(6).CellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprREQSList_Sheet1.Columns.Get(6).Locked = True
        Me.sprREQSList_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "ORDER_List_ID"
        Me.sprREQSList_Sheet1.Columns.Get(7).Width = 5!
        Me.sprREQSList_Sheet1.Columns.Get(7).Locked = True
        Me.sprREQSList_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Urgent"
        Me.sprREQSList_Sheet1.Columns.Get(8).Width = 5!
        Me.sprREQSList_Sheet1.Columns.Get(8).Locked = True
        Me.sprREQSList_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Dock Use"
        Me.sprREQSList_Sheet1.Columns.Get(9).Width = 5!
        Me.sprREQSList_Sheet1.Columns.Get(9).Locked = True
        Me.sprREQSList_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Total Data"
        Me.sprREQSList_Sheet1.Columns.Get(10).Width = 60!
        Me.sprREQSList_Sheet1.Columns.Get(10).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprREQSList_Sheet1.Columns.Get(10).Locked = True
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnOK.Location = New System.Drawing.Point(12, 390)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 28)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'btnPrint
        '
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnPrint.Location = New System.Drawing.Point(102, 390)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(84, 28)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'btnPreview
        '
        Me.btnPreview.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnPreview.Location = New System.Drawing.Point(192, 390)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(84, 28)
        Me.btnPreview.TabIndex = 3
        Me.btnPreview.Text = "Preview"
        Me.btnPreview.UseVisualStyleBackColor = True
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnClose.Location = New System.Drawing.Point(282, 390)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 28)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'lblReccnt
        '
        Me.lblReccnt.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblReccnt.Location = New System.Drawing.Point(660, 396)
        Me.lblReccnt.Name = "lblReccnt"
        Me.lblReccnt.Size = New System.Drawing.Size(90, 18)
        Me.lblReccnt.TabIndex = 5
        Me.lblReccnt.Text = " 0 / 0"
        Me.lblReccnt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblReccnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmREQSList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(760, 428)
        Me.Controls.Add(Me.sprREQSList)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblReccnt)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Name = "frmREQSList"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Requisition List"
        CType(Me.sprREQSList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprREQSList_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents sprREQSList As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprREQSList_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblReccnt As System.Windows.Forms.Label
End Class
