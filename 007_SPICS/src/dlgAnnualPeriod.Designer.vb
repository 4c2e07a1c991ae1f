<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAnnualPeriod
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
        Dim DefaultFocusIndicatorRenderer1 As FarPoint.Win.Spread.DefaultFocusIndicatorRenderer = New FarPoint.Win.Spread.DefaultFocusIndicatorRenderer()
        Dim DefaultScrollBarRenderer1 As FarPoint.Win.Spread.DefaultScrollBarRenderer = New FarPoint.Win.Spread.DefaultScrollBarRenderer()
        Dim DefaultScrollBarRenderer2 As FarPoint.Win.Spread.DefaultScrollBarRenderer = New FarPoint.Win.Spread.DefaultScrollBarRenderer()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim GeneralCellType1 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType2 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType3 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType4 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnModify = New System.Windows.Forms.Button()
        Me.sprAnnualList = New FarPoint.Win.Spread.FpSpread()
        Me.sprAnnualList_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblRECC = New System.Windows.Forms.Label()
        CType(Me.sprAnnualList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprAnnualList_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(334, 12)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(67, 28)
        Me.btnOK.TabIndex = 15
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Location = New System.Drawing.Point(81, 12)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(67, 28)
        Me.btnDelete.TabIndex = 14
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        Me.btnDelete.Visible = False
        '
        'btnModify
        '
        Me.btnModify.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModify.Location = New System.Drawing.Point(8, 12)
        Me.btnModify.Name = "btnModify"
        Me.btnModify.Size = New System.Drawing.Size(67, 28)
        Me.btnModify.TabIndex = 13
        Me.btnModify.Text = "Modify"
        Me.btnModify.UseVisualStyleBackColor = True
        '
        'sprAnnualList
        '
        Me.sprAnnualList.AccessibleDescription = "sprAnnualList, Sheet1, Row 0, Column 0, "
        Me.sprAnnualList.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Always
        Me.sprAnnualList.FocusRenderer = DefaultFocusIndicatorRenderer1
        Me.sprAnnualList.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprAnnualList.HorizontalScrollBar.Name = ""
        Me.sprAnnualList.HorizontalScrollBar.Renderer = DefaultScrollBarRenderer1
        Me.sprAnnualList.HorizontalScrollBar.TabIndex = 0
        Me.sprAnnualList.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.sprAnnualList.Location = New System.Drawing.Point(8, 46)
        Me.sprAnnualList.Name = "sprAnnualList"
        Me.sprAnnualList.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Always
        Me.sprAnnualList.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprAnnualList_Sheet1})
        Me.sprAnnualList.Size = New System.Drawing.Size(393, 291)
        Me.sprAnnualList.Skin = FarPoint.Win.Spread.DefaultSpreadSkins.Classic
        Me.sprAnnualList.TabIndex = 16
        Me.sprAnnualList.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprAnnualList.VerticalScrollBar.Name = ""
        Me.sprAnnualList.VerticalScrollBar.Renderer = DefaultScrollBarRenderer2
        Me.sprAnnualList.VerticalScrollBar.TabIndex = 1
        Me.sprAnnualList.VisualStyles = FarPoint.Win.VisualStyles.[On]
        '
        'sprAnnualList_Sheet1
        '
        Me.sprAnnualList_Sheet1.Reset()
        Me.sprAnnualList_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprAnnualList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprAnnualList_Sheet1.ColumnCount = 6
        Me.sprAnnualList_Sheet1.ColumnHeader.RowCount = 2
        Me.sprAnnualList_Sheet1.RowCount = 1
        Me.sprAnnualList_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprAnnualList_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.sprAnnualList_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprAnnualList_Sheet1.ColumnFooterSheetCornerStyle.Parent = "CornerDefault"
        Me.sprAnnualList_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 0).CellType = TextCellType1
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 0).ColumnSpan = 2
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Period"
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 1).CellType = TextCellType2
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 2).CellType = TextCellType3
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 2
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Made on"
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 3).CellType = TextCellType4
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 3).RowSpan = 2
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Made by"
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 0).CellType = TextCellType5
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 0).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "From"
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 1).CellType = TextCellType6
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "To"
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 2).CellType = TextCellType7
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 2).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 3).CellType = TextCellType8
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 3).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprAnnualList_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprAnnualList_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprAnnualList_Sheet1.ColumnHeader.Rows.Get(0).Height = 18.0!
        Me.sprAnnualList_Sheet1.Columns.Get(0).CellType = GeneralCellType1
        Me.sprAnnualList_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprAnnualList_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprAnnualList_Sheet1.Columns.Get(0).Label = "From"
        Me.sprAnnualList_Sheet1.Columns.Get(0).Locked = True
        Me.sprAnnualList_Sheet1.Columns.Get(0).Resizable = False
        Me.sprAnnualList_Sheet1.Columns.Get(0).ShowSortIndicator = False
        Me.sprAnnualList_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprAnnualList_Sheet1.Columns.Get(0).Width = 85.0!
        Me.sprAnnualList_Sheet1.Columns.Get(1).CellType = GeneralCellType2
        Me.sprAnnualList_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprAnnualList_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprAnnualList_Sheet1.Columns.Get(1).Label = "To"
        Me.sprAnnualList_Sheet1.Columns.Get(1).Locked = True
        Me.sprAnnualList_Sheet1.Columns.Get(1).Resizable = False
        Me.sprAnnualList_Sheet1.Columns.Get(1).ShowSortIndicator = False
        Me.sprAnnualList_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprAnnualList_Sheet1.Columns.Get(1).Width = 85.0!
        Me.sprAnnualList_Sheet1.Columns.Get(2).CellType = GeneralCellType3
        Me.sprAnnualList_Sheet1.Columns.Get(2).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprAnnualList_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprAnnualList_Sheet1.Columns.Get(2).Locked = True
        Me.sprAnnualList_Sheet1.Columns.Get(2).Resizable = False
        Me.sprAnnualList_Sheet1.Columns.Get(2).ShowSortIndicator = False
        Me.sprAnnualList_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprAnnualList_Sheet1.Columns.Get(2).Width = 85.0!
        Me.sprAnnualList_Sheet1.Columns.Get(3).CellType = GeneralCellType4
        Me.sprAnnualList_Sheet1.Columns.Get(3).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprAnnualList_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprAnnualList_Sheet1.Columns.Get(3).Locked = True
        Me.sprAnnualList_Sheet1.Columns.Get(3).Resizable = False
        Me.sprAnnualList_Sheet1.Columns.Get(3).ShowSortIndicator = False
        Me.sprAnnualList_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprAnnualList_Sheet1.Columns.Get(3).Width = 100.0!
        Me.sprAnnualList_Sheet1.Columns.Get(4).Width = 5.0!
        Me.sprAnnualList_Sheet1.Columns.Get(5).Width = 5.0!
        Me.sprAnnualList_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.DarkGray)
        Me.sprAnnualList_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprAnnualList_Sheet1.RowHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprAnnualList_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprAnnualList_Sheet1.RowHeader.Columns.Get(0).ShowSortIndicator = False
        Me.sprAnnualList_Sheet1.RowHeader.Columns.Get(0).Width = 17.0!
        Me.sprAnnualList_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprAnnualList_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.sprAnnualList_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
        Me.sprAnnualList_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.sprAnnualList_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprAnnualList_Sheet1.SheetCornerStyle.Parent = "CornerDefault"
        Me.sprAnnualList_Sheet1.ShowRowSelector = True
        Me.sprAnnualList_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Gray)
        Me.sprAnnualList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblRECC
        '
        Me.lblRECC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRECC.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblRECC.Location = New System.Drawing.Point(0, 343)
        Me.lblRECC.Name = "lblRECC"
        Me.lblRECC.Size = New System.Drawing.Size(406, 18)
        Me.lblRECC.TabIndex = 17
        Me.lblRECC.Text = "0 / 0"
        '
        'dlgAnnualPeriod
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(406, 361)
        Me.Controls.Add(Me.lblRECC)
        Me.Controls.Add(Me.sprAnnualList)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnModify)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgAnnualPeriod"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Annual Report"
        CType(Me.sprAnnualList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprAnnualList_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnModify As System.Windows.Forms.Button
    Friend WithEvents sprAnnualList As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprAnnualList_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblRECC As System.Windows.Forms.Label
End Class
