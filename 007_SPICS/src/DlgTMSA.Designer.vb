<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgTMSA
#Region "Windows フォーム デザイナで生成されたコード "

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents sprTMSA As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprTMSA_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnModify As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DefaultFocusIndicatorRenderer1 As FarPoint.Win.Spread.DefaultFocusIndicatorRenderer = New FarPoint.Win.Spread.DefaultFocusIndicatorRenderer()
        Dim DefaultScrollBarRenderer1 As FarPoint.Win.Spread.DefaultScrollBarRenderer = New FarPoint.Win.Spread.DefaultScrollBarRenderer()
        Dim DefaultScrollBarRenderer2 As FarPoint.Win.Spread.DefaultScrollBarRenderer = New FarPoint.Win.Spread.DefaultScrollBarRenderer()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim GeneralCellType1 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType2 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.btnClose = New System.Windows.Forms.Button
        Me.sprTMSA = New FarPoint.Win.Spread.FpSpread
        Me.sprTMSA_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnModify = New System.Windows.Forms.Button
        CType(Me.sprTMSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprTMSA_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(240, 286)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(67, 28)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'sprTMSA
        '
        Me.sprTMSA.AccessibleDescription = ""
        Me.sprTMSA.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.sprTMSA.FocusRenderer = DefaultFocusIndicatorRenderer1
        Me.sprTMSA.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprTMSA.HorizontalScrollBar.Name = ""
        Me.sprTMSA.HorizontalScrollBar.Renderer = DefaultScrollBarRenderer1
        Me.sprTMSA.HorizontalScrollBar.TabIndex = 0
        Me.sprTMSA.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.sprTMSA.Location = New System.Drawing.Point(7, 11)
        Me.sprTMSA.Name = "sprTMSA"
        Me.sprTMSA.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.sprTMSA.SelectionBlockOptions = CType(FarPoint.Win.Spread.SelectionBlockOptions.Cells, FarPoint.Win.Spread.SelectionBlockOptions)
        Me.sprTMSA.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprTMSA_Sheet1})
        Me.sprTMSA.Size = New System.Drawing.Size(298, 266)
        Me.sprTMSA.Skin = FarPoint.Win.Spread.DefaultSpreadSkins.Classic
        Me.sprTMSA.TabIndex = 13
        Me.sprTMSA.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprTMSA.VerticalScrollBar.Name = ""
        Me.sprTMSA.VerticalScrollBar.Renderer = DefaultScrollBarRenderer2
        Me.sprTMSA.VerticalScrollBar.TabIndex = 1
        Me.sprTMSA.VisualStyles = FarPoint.Win.VisualStyles.Off
        '
        'sprTMSA_Sheet1
        '
        Me.sprTMSA_Sheet1.Reset()
        Me.sprTMSA_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprTMSA_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprTMSA_Sheet1.ColumnCount = 2
        Me.sprTMSA_Sheet1.RowCount = 1
        Me.sprTMSA_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprTMSA_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.sprTMSA_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprTMSA_Sheet1.ColumnFooterSheetCornerStyle.Parent = "CornerDefault"
        Me.sprTMSA_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprTMSA_Sheet1.ColumnHeader.Cells.Get(0, 0).CellType = TextCellType1
        Me.sprTMSA_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprTMSA_Sheet1.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprTMSA_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Code"
        Me.sprTMSA_Sheet1.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprTMSA_Sheet1.ColumnHeader.Cells.Get(0, 1).CellType = TextCellType2
        Me.sprTMSA_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprTMSA_Sheet1.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprTMSA_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Category"
        Me.sprTMSA_Sheet1.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprTMSA_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprTMSA_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprTMSA_Sheet1.Columns.Get(0).CellType = GeneralCellType1
        Me.sprTMSA_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprTMSA_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprTMSA_Sheet1.Columns.Get(0).Label = "Code"
        Me.sprTMSA_Sheet1.Columns.Get(0).Locked = True
        Me.sprTMSA_Sheet1.Columns.Get(0).Resizable = False
        Me.sprTMSA_Sheet1.Columns.Get(0).ShowSortIndicator = False
        Me.sprTMSA_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprTMSA_Sheet1.Columns.Get(0).Width = 40.0!
        Me.sprTMSA_Sheet1.Columns.Get(1).CellType = GeneralCellType2
        Me.sprTMSA_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprTMSA_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprTMSA_Sheet1.Columns.Get(1).Label = "Category"
        Me.sprTMSA_Sheet1.Columns.Get(1).Locked = False
        Me.sprTMSA_Sheet1.Columns.Get(1).Resizable = False
        Me.sprTMSA_Sheet1.Columns.Get(1).ShowSortIndicator = False
        Me.sprTMSA_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprTMSA_Sheet1.Columns.Get(1).Width = 220.0!
        Me.sprTMSA_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.DarkGray)
        Me.sprTMSA_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprTMSA_Sheet1.RowHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprTMSA_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprTMSA_Sheet1.RowHeader.Columns.Get(0).ShowSortIndicator = False
        Me.sprTMSA_Sheet1.RowHeader.Columns.Get(0).Width = 17.0!
        Me.sprTMSA_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprTMSA_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.sprTMSA_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.Both
        Me.sprTMSA_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprTMSA_Sheet1.SheetCornerStyle.Parent = "CornerDefault"
        Me.sprTMSA_Sheet1.ShowRowSelector = True
        Me.sprTMSA_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.Gray)
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.sprTMSA_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(153, 286)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(67, 28)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(80, 286)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(67, 28)
        Me.btnSave.TabIndex = 15
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        Me.btnSave.Visible = False
        '
        'btnModify
        '
        Me.btnModify.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModify.Location = New System.Drawing.Point(7, 286)
        Me.btnModify.Name = "btnModify"
        Me.btnModify.Size = New System.Drawing.Size(67, 28)
        Me.btnModify.TabIndex = 14
        Me.btnModify.Text = "Modify"
        Me.btnModify.UseVisualStyleBackColor = True
        '
        'dlgTMSA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(312, 323)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnModify)
        Me.Controls.Add(Me.sprTMSA)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgTMSA"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TMSA"
        CType(Me.sprTMSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprTMSA_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
