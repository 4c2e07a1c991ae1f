Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Class frmPartsDetail
    Inherits System.Windows.Forms.Form

    'NOTE: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim FocusIndicatorRenderer1 As FarPoint.Win.Spread.DefaultFocusIndicatorRenderer = New FarPoint.Win.Spread.DefaultFocusIndicatorRenderer
        Dim DefaultScrollBarRenderer1 As FarPoint.Win.Spread.DefaultScrollBarRenderer = New FarPoint.Win.Spread.DefaultScrollBarRenderer
        Dim DefaultScrollBarRenderer2 As FarPoint.Win.Spread.DefaultScrollBarRenderer = New FarPoint.Win.Spread.DefaultScrollBarRenderer
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim GeneralCellType1 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType
        Dim GeneralCellType2 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType
        Dim GeneralCellType3 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType
        Dim GeneralCellType4 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType
        Dim GeneralCellType5 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType
        Dim GeneralCellType6 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType
        Dim GeneralCellType7 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType
        Dim GeneralCellType8 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType
        Dim GeneralCellType9 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType
        Me.lblDBSIZE = New System.Windows.Forms.Label
        Me.sprHistory = New FarPoint.Win.Spread.FpSpread
        Me.sprHistory_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.pnlBot = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnPreview = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnAppend = New System.Windows.Forms.Button
        Me.btnModify = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.pnlDetail = New System.Windows.Forms.Panel
        Me.chkSDoc = New System.Windows.Forms.CheckBox
        Me.chkMD = New System.Windows.Forms.CheckBox
        Me.chkSMD = New System.Windows.Forms.CheckBox
        Me.cmbIHMTable = New System.Windows.Forms.ComboBox
        Me.lblIHMTable = New System.Windows.Forms.Label
        Me.cmbIHMPart = New System.Windows.Forms.ComboBox
        Me.lblIHMPart = New System.Windows.Forms.Label
        Me.txtPWU = New System.Windows.Forms.TextBox
        Me.txtMaterials = New System.Windows.Forms.TextBox
        Me.lblPWU = New System.Windows.Forms.Label
        Me.lblMaterials = New System.Windows.Forms.Label
        Me.lblAttachment = New System.Windows.Forms.Label
        Me.txtFinishedPlan = New System.Windows.Forms.TextBox
        Me.lblFinishedPlan = New System.Windows.Forms.Label
        Me.clbAttachFile = New System.Windows.Forms.ListView
        Me.pictPartsImage = New System.Windows.Forms.PictureBox
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.btnAttachDel = New System.Windows.Forms.Button
        Me.btnAttachAdd = New System.Windows.Forms.Button
        Me.cmbUNIT = New System.Windows.Forms.ComboBox
        Me.lblAppFlag = New System.Windows.Forms.Label
        Me.txtAppFlag = New System.Windows.Forms.TextBox
        Me.lblCurrency = New System.Windows.Forms.Label
        Me.txtRemarks = New System.Windows.Forms.TextBox
        Me.lblRemarks = New System.Windows.Forms.Label
        Me.txtUnitPrice = New System.Windows.Forms.TextBox
        Me.lblUnitPrice = New System.Windows.Forms.Label
        Me.lbltStore = New System.Windows.Forms.Label
        Me.txtStoreCode2 = New System.Windows.Forms.TextBox
        Me.cmbStore = New System.Windows.Forms.ComboBox
        Me.lblStore = New System.Windows.Forms.Label
        Me.txtREQD = New System.Windows.Forms.TextBox
        Me.lblREQD = New System.Windows.Forms.Label
        Me.txtONODR = New System.Windows.Forms.TextBox
        Me.lblONODR = New System.Windows.Forms.Label
        Me.txtONHND = New System.Windows.Forms.TextBox
        Me.lblONHND = New System.Windows.Forms.Label
        Me.txtSTD = New System.Windows.Forms.TextBox
        Me.lblSTD = New System.Windows.Forms.Label
        Me.txtWork = New System.Windows.Forms.TextBox
        Me.lblWork = New System.Windows.Forms.Label
        Me.txtItemCode = New System.Windows.Forms.TextBox
        Me.lblItemCode = New System.Windows.Forms.Label
        Me.cmbTMSA3 = New System.Windows.Forms.ComboBox
        Me.cmbTMSA2 = New System.Windows.Forms.ComboBox
        Me.cmbTMSA1 = New System.Windows.Forms.ComboBox
        Me.lblTMSA = New System.Windows.Forms.Label
        Me.lblUnit = New System.Windows.Forms.Label
        Me.txtDrawingNo2 = New System.Windows.Forms.TextBox
        Me.txtDrawingNo1 = New System.Windows.Forms.TextBox
        Me.lblDrawingNo = New System.Windows.Forms.Label
        Me.txtMFGCode = New System.Windows.Forms.TextBox
        Me.txtPartsName = New System.Windows.Forms.TextBox
        Me.txtMaker = New System.Windows.Forms.TextBox
        Me.lblMaker = New System.Windows.Forms.Label
        Me.txtCost = New System.Windows.Forms.TextBox
        Me.lbltEquipment = New System.Windows.Forms.Label
        Me.lblEquipment = New System.Windows.Forms.Label
        Me.txtPartsCode = New System.Windows.Forms.TextBox
        Me.cmbEquipCode = New System.Windows.Forms.ComboBox
        Me.lblPartCode = New System.Windows.Forms.Label
        Me.lblPartsName = New System.Windows.Forms.Label
        Me.lblCost = New System.Windows.Forms.Label
        Me.lblCode = New System.Windows.Forms.Label
        Me.pnlHist = New System.Windows.Forms.Panel
        Me.lblHist = New System.Windows.Forms.Label
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        CType(Me.sprHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprHistory_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBot.SuspendLayout()
        Me.pnlDetail.SuspendLayout()
        Me.pnlHist.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDBSIZE
        '
        Me.lblDBSIZE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDBSIZE.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDBSIZE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDBSIZE.Location = New System.Drawing.Point(101, 193)
        Me.lblDBSIZE.Name = "lblDBSIZE"
        Me.lblDBSIZE.Size = New System.Drawing.Size(919, 17)
        Me.lblDBSIZE.TabIndex = 31
        Me.lblDBSIZE.Text = "0 / 0"
        '
        'sprHistory
        '
        Me.sprHistory.AccessibleDescription = "sprHistory, Sheet1, Row 0, Column 0, "
        Me.sprHistory.AllowUndo = False
        Me.sprHistory.AllowUserZoom = False
        Me.sprHistory.AutoClipboard = False
        Me.sprHistory.BackColor = System.Drawing.Color.Transparent
        Me.sprHistory.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.sprHistory.ClipboardOptions = FarPoint.Win.Spread.ClipboardOptions.NoHeaders
        Me.sprHistory.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.sprHistory.FocusRenderer = FocusIndicatorRenderer1
        Me.sprHistory.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.sprHistory.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprHistory.HorizontalScrollBar.Name = ""
        Me.sprHistory.HorizontalScrollBar.Renderer = DefaultScrollBarRenderer1
        Me.sprHistory.HorizontalScrollBar.TabIndex = 10
        Me.sprHistory.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.sprHistory.Location = New System.Drawing.Point(101, 7)
        Me.sprHistory.Name = "sprHistory"
        Me.sprHistory.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.sprHistory.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns
        Me.sprHistory.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprHistory_Sheet1})
        Me.sprHistory.Size = New System.Drawing.Size(938, 184)
        Me.sprHistory.Skin = FarPoint.Win.Spread.DefaultSpreadSkins.Classic
        Me.sprHistory.TabIndex = 30
        Me.sprHistory.TabStop = False
        Me.sprHistory.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprHistory.TitleInfo.BackColor = System.Drawing.Color.White
        Me.sprHistory.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprHistory.VerticalScrollBar.Name = ""
        Me.sprHistory.VerticalScrollBar.Renderer = DefaultScrollBarRenderer2
        Me.sprHistory.VerticalScrollBar.TabIndex = 11
        Me.sprHistory.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.sprHistory.SetViewportLeftColumn(0, 0, 1)
        Me.sprHistory.SetActiveViewport(0, 0, -1)
        '
        'sprHistory_Sheet1
        '
        Me.sprHistory_Sheet1.Reset()
        Me.sprHistory_Sheet1.SheetName = "Sheet1"
        Me.sprHistory_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprHistory_Sheet1.ColumnCount = 9
        Me.sprHistory_Sheet1.ColumnHeader.RowCount = 2
        Me.sprHistory_Sheet1.RowCount = 1
        Me.sprHistory_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("CustomSkin1", System.Drawing.SystemColors.Control, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Gray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "ColumnFooterEnhanced", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.sprHistory_Sheet1.AlternatingRows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprHistory_Sheet1.AlternatingRows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprHistory_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprHistory_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprHistory_Sheet1.ColumnFooter.DefaultStyle.Parent = "ColumnFooterEnhanced"
        Me.sprHistory_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprHistory_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprHistory_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.sprHistory_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 0).CellType = TextCellType1
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 0).Locked = True
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 0).TabStop = False
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Date"
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 1).CellType = TextCellType2
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 3
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 1).Locked = True
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Consumption"
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 2).Locked = False
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 3).Locked = False
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 4).CellType = TextCellType3
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 4).ColumnSpan = 3
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 4).Locked = True
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Order"
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType4.Multiline = True
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 5).CellType = TextCellType4
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 5).Locked = True
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 7).CellType = TextCellType5
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 7).ColumnSpan = 2
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 7).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 7).Locked = True
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Delivered"
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 8).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 8).Locked = False
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 0).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 1).CellType = TextCellType6
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 1).Locked = True
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "Qty."
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 2).CellType = TextCellType7
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 2).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 2).Locked = True
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "Code"
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 3).CellType = TextCellType8
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 3).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 3).Locked = True
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "Maintenance Item"
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 4).CellType = TextCellType9
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 4).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 4).Locked = True
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "Qty."
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 5).CellType = TextCellType10
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 5).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 5).Locked = True
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "Requisition No."
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 6).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "Total Price"
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 7).CellType = TextCellType11
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 7).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 7).Locked = True
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "Qty."
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 8).CellType = TextCellType12
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 8).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 8).Locked = True
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "Port"
        Me.sprHistory_Sheet1.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprHistory_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprHistory_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprHistory_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprHistory_Sheet1.Columns.Get(0).CellType = GeneralCellType1
        Me.sprHistory_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprHistory_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprHistory_Sheet1.Columns.Get(0).Locked = True
        Me.sprHistory_Sheet1.Columns.Get(0).Resizable = False
        Me.sprHistory_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.Columns.Get(0).VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprHistory_Sheet1.Columns.Get(0).Width = 70.0!
        GeneralCellType2.FormatString = "#,##0"
        Me.sprHistory_Sheet1.Columns.Get(1).CellType = GeneralCellType2
        Me.sprHistory_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprHistory_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprHistory_Sheet1.Columns.Get(1).Label = "Qty."
        Me.sprHistory_Sheet1.Columns.Get(1).Locked = True
        Me.sprHistory_Sheet1.Columns.Get(1).Resizable = False
        Me.sprHistory_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.Columns.Get(1).Width = 35.0!
        GeneralCellType3.ReadOnly = True
        Me.sprHistory_Sheet1.Columns.Get(2).CellType = GeneralCellType3
        Me.sprHistory_Sheet1.Columns.Get(2).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprHistory_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprHistory_Sheet1.Columns.Get(2).Label = "Code"
        Me.sprHistory_Sheet1.Columns.Get(2).Locked = True
        Me.sprHistory_Sheet1.Columns.Get(2).Resizable = False
        Me.sprHistory_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.Columns.Get(2).Width = 74.0!
        Me.sprHistory_Sheet1.Columns.Get(3).CellType = GeneralCellType4
        Me.sprHistory_Sheet1.Columns.Get(3).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprHistory_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprHistory_Sheet1.Columns.Get(3).Label = "Maintenance Item"
        Me.sprHistory_Sheet1.Columns.Get(3).Locked = True
        Me.sprHistory_Sheet1.Columns.Get(3).Resizable = False
        Me.sprHistory_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.Columns.Get(3).Width = 200.0!
        GeneralCellType5.FormatString = "#,##0"
        Me.sprHistory_Sheet1.Columns.Get(4).CellType = GeneralCellType5
        Me.sprHistory_Sheet1.Columns.Get(4).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprHistory_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprHistory_Sheet1.Columns.Get(4).Label = "Qty."
        Me.sprHistory_Sheet1.Columns.Get(4).Locked = True
        Me.sprHistory_Sheet1.Columns.Get(4).Resizable = False
        Me.sprHistory_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.Columns.Get(4).Width = 35.0!
        Me.sprHistory_Sheet1.Columns.Get(5).CellType = GeneralCellType6
        Me.sprHistory_Sheet1.Columns.Get(5).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprHistory_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprHistory_Sheet1.Columns.Get(5).Label = "Requisition No."
        Me.sprHistory_Sheet1.Columns.Get(5).Locked = True
        Me.sprHistory_Sheet1.Columns.Get(5).Resizable = False
        Me.sprHistory_Sheet1.Columns.Get(5).TabStop = True
        Me.sprHistory_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.Columns.Get(5).Width = 170.0!
        Me.sprHistory_Sheet1.Columns.Get(6).CellType = GeneralCellType7
        Me.sprHistory_Sheet1.Columns.Get(6).Font = New System.Drawing.Font("Arial", 8.25!)
        Me.sprHistory_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprHistory_Sheet1.Columns.Get(6).Label = "Total Price"
        Me.sprHistory_Sheet1.Columns.Get(6).Locked = True
        Me.sprHistory_Sheet1.Columns.Get(6).Resizable = False
        Me.sprHistory_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.Columns.Get(6).Width = 100.0!
        GeneralCellType8.FormatString = "#,##0"
        Me.sprHistory_Sheet1.Columns.Get(7).CellType = GeneralCellType8
        Me.sprHistory_Sheet1.Columns.Get(7).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprHistory_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprHistory_Sheet1.Columns.Get(7).Label = "Qty."
        Me.sprHistory_Sheet1.Columns.Get(7).Locked = True
        Me.sprHistory_Sheet1.Columns.Get(7).Resizable = False
        Me.sprHistory_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.Columns.Get(7).Width = 35.0!
        Me.sprHistory_Sheet1.Columns.Get(8).CellType = GeneralCellType9
        Me.sprHistory_Sheet1.Columns.Get(8).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprHistory_Sheet1.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprHistory_Sheet1.Columns.Get(8).Label = "Port"
        Me.sprHistory_Sheet1.Columns.Get(8).Locked = True
        Me.sprHistory_Sheet1.Columns.Get(8).Resizable = False
        Me.sprHistory_Sheet1.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprHistory_Sheet1.Columns.Get(8).Width = 180.0!
        Me.sprHistory_Sheet1.FrozenColumnCount = 1
        Me.sprHistory_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.sprHistory_Sheet1.RowHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprHistory_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprHistory_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprHistory_Sheet1.RowHeader.Columns.Get(0).Width = 18.0!
        Me.sprHistory_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprHistory_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprHistory_Sheet1.RowHeader.Rows.Default.Resizable = False
        Me.sprHistory_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprHistory_Sheet1.Rows.Default.Resizable = False
        Me.sprHistory_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprHistory_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.sprHistory_Sheet1.ShowRowSelector = True
        Me.sprHistory_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlBot
        '
        Me.pnlBot.Controls.Add(Me.btnCancel)
        Me.pnlBot.Controls.Add(Me.btnClose)
        Me.pnlBot.Controls.Add(Me.btnSave)
        Me.pnlBot.Controls.Add(Me.btnPreview)
        Me.pnlBot.Controls.Add(Me.btnPrint)
        Me.pnlBot.Controls.Add(Me.btnDelete)
        Me.pnlBot.Controls.Add(Me.btnAppend)
        Me.pnlBot.Controls.Add(Me.btnModify)
        Me.pnlBot.Controls.Add(Me.btnNext)
        Me.pnlBot.Controls.Add(Me.btnPrevious)
        Me.pnlBot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBot.Location = New System.Drawing.Point(0, 684)
        Me.pnlBot.Name = "pnlBot"
        Me.pnlBot.Size = New System.Drawing.Size(1056, 35)
        Me.pnlBot.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(478, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 26)
        Me.btnCancel.TabIndex = 46
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(946, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(86, 26)
        Me.btnClose.TabIndex = 49
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(386, 5)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(86, 26)
        Me.btnSave.TabIndex = 44
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreview.Location = New System.Drawing.Point(846, 5)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(86, 26)
        Me.btnPreview.TabIndex = 48
        Me.btnPreview.Text = "Preview"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.Location = New System.Drawing.Point(754, 5)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(86, 26)
        Me.btnPrint.TabIndex = 47
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Location = New System.Drawing.Point(386, 5)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(86, 26)
        Me.btnDelete.TabIndex = 45
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAppend
        '
        Me.btnAppend.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAppend.Location = New System.Drawing.Point(294, 5)
        Me.btnAppend.Name = "btnAppend"
        Me.btnAppend.Size = New System.Drawing.Size(86, 26)
        Me.btnAppend.TabIndex = 43
        Me.btnAppend.Text = "Append"
        Me.btnAppend.UseVisualStyleBackColor = True
        '
        'btnModify
        '
        Me.btnModify.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModify.Location = New System.Drawing.Point(202, 5)
        Me.btnModify.Name = "btnModify"
        Me.btnModify.Size = New System.Drawing.Size(86, 26)
        Me.btnModify.TabIndex = 42
        Me.btnModify.Text = "Modify"
        Me.btnModify.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.Location = New System.Drawing.Point(99, 5)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(86, 26)
        Me.btnNext.TabIndex = 41
        Me.btnNext.Text = "Next >>"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrevious.Location = New System.Drawing.Point(10, 5)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(85, 26)
        Me.btnPrevious.TabIndex = 40
        Me.btnPrevious.Text = "<< Previous"
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'pnlDetail
        '
        Me.pnlDetail.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDetail.Controls.Add(Me.pictPartsImage)
        Me.pnlDetail.Controls.Add(Me.chkSDoc)
        Me.pnlDetail.Controls.Add(Me.chkMD)
        Me.pnlDetail.Controls.Add(Me.chkSMD)
        Me.pnlDetail.Controls.Add(Me.cmbIHMTable)
        Me.pnlDetail.Controls.Add(Me.lblIHMTable)
        Me.pnlDetail.Controls.Add(Me.cmbIHMPart)
        Me.pnlDetail.Controls.Add(Me.lblIHMPart)
        Me.pnlDetail.Controls.Add(Me.txtPWU)
        Me.pnlDetail.Controls.Add(Me.txtMaterials)
        Me.pnlDetail.Controls.Add(Me.lblPWU)
        Me.pnlDetail.Controls.Add(Me.lblMaterials)
        Me.pnlDetail.Controls.Add(Me.lblAttachment)
        Me.pnlDetail.Controls.Add(Me.txtFinishedPlan)
        Me.pnlDetail.Controls.Add(Me.lblFinishedPlan)
        Me.pnlDetail.Controls.Add(Me.clbAttachFile)
        Me.pnlDetail.Controls.Add(Me.btnAttachDel)
        Me.pnlDetail.Controls.Add(Me.btnAttachAdd)
        Me.pnlDetail.Controls.Add(Me.cmbUNIT)
        Me.pnlDetail.Controls.Add(Me.lblAppFlag)
        Me.pnlDetail.Controls.Add(Me.txtAppFlag)
        Me.pnlDetail.Controls.Add(Me.lblCurrency)
        Me.pnlDetail.Controls.Add(Me.txtRemarks)
        Me.pnlDetail.Controls.Add(Me.lblRemarks)
        Me.pnlDetail.Controls.Add(Me.txtUnitPrice)
        Me.pnlDetail.Controls.Add(Me.lblUnitPrice)
        Me.pnlDetail.Controls.Add(Me.lbltStore)
        Me.pnlDetail.Controls.Add(Me.txtStoreCode2)
        Me.pnlDetail.Controls.Add(Me.cmbStore)
        Me.pnlDetail.Controls.Add(Me.lblStore)
        Me.pnlDetail.Controls.Add(Me.txtREQD)
        Me.pnlDetail.Controls.Add(Me.lblREQD)
        Me.pnlDetail.Controls.Add(Me.txtONODR)
        Me.pnlDetail.Controls.Add(Me.lblONODR)
        Me.pnlDetail.Controls.Add(Me.txtONHND)
        Me.pnlDetail.Controls.Add(Me.lblONHND)
        Me.pnlDetail.Controls.Add(Me.txtSTD)
        Me.pnlDetail.Controls.Add(Me.lblSTD)
        Me.pnlDetail.Controls.Add(Me.txtWork)
        Me.pnlDetail.Controls.Add(Me.lblWork)
        Me.pnlDetail.Controls.Add(Me.txtItemCode)
        Me.pnlDetail.Controls.Add(Me.lblItemCode)
        Me.pnlDetail.Controls.Add(Me.cmbTMSA3)
        Me.pnlDetail.Controls.Add(Me.cmbTMSA2)
        Me.pnlDetail.Controls.Add(Me.cmbTMSA1)
        Me.pnlDetail.Controls.Add(Me.lblTMSA)
        Me.pnlDetail.Controls.Add(Me.lblUnit)
        Me.pnlDetail.Controls.Add(Me.txtDrawingNo2)
        Me.pnlDetail.Controls.Add(Me.txtDrawingNo1)
        Me.pnlDetail.Controls.Add(Me.lblDrawingNo)
        Me.pnlDetail.Controls.Add(Me.txtMFGCode)
        Me.pnlDetail.Controls.Add(Me.txtPartsName)
        Me.pnlDetail.Controls.Add(Me.txtMaker)
        Me.pnlDetail.Controls.Add(Me.lblMaker)
        Me.pnlDetail.Controls.Add(Me.txtCost)
        Me.pnlDetail.Controls.Add(Me.lbltEquipment)
        Me.pnlDetail.Controls.Add(Me.lblEquipment)
        Me.pnlDetail.Controls.Add(Me.txtPartsCode)
        Me.pnlDetail.Controls.Add(Me.cmbEquipCode)
        Me.pnlDetail.Controls.Add(Me.lblPartCode)
        Me.pnlDetail.Controls.Add(Me.lblPartsName)
        Me.pnlDetail.Controls.Add(Me.lblCost)
        Me.pnlDetail.Controls.Add(Me.lblCode)
        Me.pnlDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetail.Location = New System.Drawing.Point(0, 0)
        Me.pnlDetail.Name = "pnlDetail"
        Me.pnlDetail.Size = New System.Drawing.Size(1056, 469)
        Me.pnlDetail.TabIndex = 0
        '
        'chkSDoc
        '
        Me.chkSDoc.AutoSize = True
        Me.chkSDoc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkSDoc.Location = New System.Drawing.Point(688, 389)
        Me.chkSDoc.Name = "chkSDoc"
        Me.chkSDoc.Size = New System.Drawing.Size(57, 19)
        Me.chkSDoc.TabIndex = 173
        Me.chkSDoc.Text = "SDoC"
        Me.chkSDoc.UseVisualStyleBackColor = True
        '
        'chkMD
        '
        Me.chkMD.AutoSize = True
        Me.chkMD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkMD.Location = New System.Drawing.Point(599, 389)
        Me.chkMD.Name = "chkMD"
        Me.chkMD.Size = New System.Drawing.Size(44, 19)
        Me.chkMD.TabIndex = 172
        Me.chkMD.Text = "MD"
        Me.chkMD.UseVisualStyleBackColor = True
        '
        'chkSMD
        '
        Me.chkSMD.AutoSize = True
        Me.chkSMD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkSMD.Location = New System.Drawing.Point(473, 389)
        Me.chkSMD.Name = "chkSMD"
        Me.chkSMD.Size = New System.Drawing.Size(52, 19)
        Me.chkSMD.TabIndex = 171
        Me.chkSMD.Text = "SMD"
        Me.chkSMD.UseVisualStyleBackColor = True
        '
        'cmbIHMTable
        '
        Me.cmbIHMTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIHMTable.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIHMTable.FormattingEnabled = True
        Me.cmbIHMTable.Location = New System.Drawing.Point(354, 384)
        Me.cmbIHMTable.MaxLength = 4
        Me.cmbIHMTable.Name = "cmbIHMTable"
        Me.cmbIHMTable.Size = New System.Drawing.Size(52, 24)
        Me.cmbIHMTable.TabIndex = 170
        '
        'lblIHMTable
        '
        Me.lblIHMTable.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIHMTable.Location = New System.Drawing.Point(276, 385)
        Me.lblIHMTable.Name = "lblIHMTable"
        Me.lblIHMTable.Size = New System.Drawing.Size(72, 22)
        Me.lblIHMTable.TabIndex = 177
        Me.lblIHMTable.Text = "IHM Table"
        Me.lblIHMTable.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbIHMPart
        '
        Me.cmbIHMPart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIHMPart.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIHMPart.FormattingEnabled = True
        Me.cmbIHMPart.Location = New System.Drawing.Point(185, 384)
        Me.cmbIHMPart.MaxLength = 4
        Me.cmbIHMPart.Name = "cmbIHMPart"
        Me.cmbIHMPart.Size = New System.Drawing.Size(54, 24)
        Me.cmbIHMPart.TabIndex = 169
        '
        'lblIHMPart
        '
        Me.lblIHMPart.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIHMPart.Location = New System.Drawing.Point(5, 383)
        Me.lblIHMPart.Name = "lblIHMPart"
        Me.lblIHMPart.Size = New System.Drawing.Size(174, 22)
        Me.lblIHMPart.TabIndex = 176
        Me.lblIHMPart.Text = "IHM Part"
        Me.lblIHMPart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPWU
        '
        Me.txtPWU.BackColor = System.Drawing.SystemColors.Window
        Me.txtPWU.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPWU.Location = New System.Drawing.Point(185, 361)
        Me.txtPWU.MaxLength = 255
        Me.txtPWU.Name = "txtPWU"
        Me.txtPWU.ReadOnly = True
        Me.txtPWU.Size = New System.Drawing.Size(618, 22)
        Me.txtPWU.TabIndex = 168
        Me.txtPWU.WordWrap = False
        '
        'txtMaterials
        '
        Me.txtMaterials.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaterials.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaterials.Location = New System.Drawing.Point(185, 336)
        Me.txtMaterials.MaxLength = 255
        Me.txtMaterials.Name = "txtMaterials"
        Me.txtMaterials.ReadOnly = True
        Me.txtMaterials.Size = New System.Drawing.Size(618, 22)
        Me.txtMaterials.TabIndex = 167
        Me.txtMaterials.WordWrap = False
        '
        'lblPWU
        '
        Me.lblPWU.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPWU.Location = New System.Drawing.Point(5, 358)
        Me.lblPWU.Name = "lblPWU"
        Me.lblPWU.Size = New System.Drawing.Size(174, 22)
        Me.lblPWU.TabIndex = 175
        Me.lblPWU.Text = "Parts where used"
        Me.lblPWU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMaterials
        '
        Me.lblMaterials.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaterials.Location = New System.Drawing.Point(5, 334)
        Me.lblMaterials.Name = "lblMaterials"
        Me.lblMaterials.Size = New System.Drawing.Size(174, 22)
        Me.lblMaterials.TabIndex = 174
        Me.lblMaterials.Text = "Materials"
        Me.lblMaterials.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAttachment
        '
        Me.lblAttachment.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttachment.Location = New System.Drawing.Point(809, 37)
        Me.lblAttachment.Name = "lblAttachment"
        Me.lblAttachment.Size = New System.Drawing.Size(174, 22)
        Me.lblAttachment.TabIndex = 111
        Me.lblAttachment.Text = "Attachment files"
        Me.lblAttachment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFinishedPlan
        '
        Me.txtFinishedPlan.BackColor = System.Drawing.SystemColors.Window
        Me.txtFinishedPlan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFinishedPlan.Location = New System.Drawing.Point(185, 182)
        Me.txtFinishedPlan.MaxLength = 50
        Me.txtFinishedPlan.Name = "txtFinishedPlan"
        Me.txtFinishedPlan.ReadOnly = True
        Me.txtFinishedPlan.Size = New System.Drawing.Size(618, 22)
        Me.txtFinishedPlan.TabIndex = 9
        Me.txtFinishedPlan.WordWrap = False
        '
        'lblFinishedPlan
        '
        Me.lblFinishedPlan.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinishedPlan.Location = New System.Drawing.Point(7, 182)
        Me.lblFinishedPlan.Name = "lblFinishedPlan"
        Me.lblFinishedPlan.Size = New System.Drawing.Size(174, 22)
        Me.lblFinishedPlan.TabIndex = 110
        Me.lblFinishedPlan.Text = "Finished Plan"
        Me.lblFinishedPlan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pictPartsImage
        '
        Me.pictPartsImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pictPartsImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pictPartsImage.Location = New System.Drawing.Point(810, 234)
        Me.pictPartsImage.Name = "pictPartsImage"
        Me.pictPartsImage.Size = New System.Drawing.Size(226, 145)
        Me.pictPartsImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pictPartsImage.TabStop = False
        '
        'clbAttachFile
        '
        Me.clbAttachFile.CheckBoxes = True
        Me.clbAttachFile.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.clbAttachFile.FullRowSelect = True
        Me.clbAttachFile.GridLines = True
        Me.clbAttachFile.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.clbAttachFile.HideSelection = False
        Me.clbAttachFile.LabelWrap = False
        Me.clbAttachFile.Location = New System.Drawing.Point(810, 62)
        Me.clbAttachFile.MultiSelect = False
        Me.clbAttachFile.Name = "clbAttachFile"
        Me.clbAttachFile.ShowGroups = False
        Me.clbAttachFile.Size = New System.Drawing.Size(226, 142)
        Me.clbAttachFile.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.clbAttachFile.TabIndex = 27
        Me.clbAttachFile.UseCompatibleStateImageBehavior = False
        Me.clbAttachFile.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Attach"
        Me.ColumnHeader1.Width = 50
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Filename"
        Me.ColumnHeader2.Width = 400
        '
        'btnAttachDel
        '
        Me.btnAttachDel.Enabled = False
        Me.btnAttachDel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAttachDel.Location = New System.Drawing.Point(957, 204)
        Me.btnAttachDel.Name = "btnAttachDel"
        Me.btnAttachDel.Size = New System.Drawing.Size(78, 24)
        Me.btnAttachDel.TabIndex = 29
        Me.btnAttachDel.Text = "Delete file"
        Me.btnAttachDel.UseVisualStyleBackColor = True
        '
        'btnAttachAdd
        '
        Me.btnAttachAdd.Enabled = False
        Me.btnAttachAdd.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAttachAdd.Location = New System.Drawing.Point(808, 204)
        Me.btnAttachAdd.Name = "btnAttachAdd"
        Me.btnAttachAdd.Size = New System.Drawing.Size(78, 24)
        Me.btnAttachAdd.TabIndex = 28
        Me.btnAttachAdd.Text = "Append file"
        Me.btnAttachAdd.UseVisualStyleBackColor = True
        '
        'cmbUNIT
        '
        Me.cmbUNIT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUNIT.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUNIT.FormattingEnabled = True
        Me.cmbUNIT.Location = New System.Drawing.Point(426, 233)
        Me.cmbUNIT.MaxDropDownItems = 20
        Me.cmbUNIT.MaxLength = 15
        Me.cmbUNIT.Name = "cmbUNIT"
        Me.cmbUNIT.Size = New System.Drawing.Size(76, 24)
        Me.cmbUNIT.TabIndex = 15
        '
        'lblAppFlag
        '
        Me.lblAppFlag.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppFlag.Location = New System.Drawing.Point(589, 311)
        Me.lblAppFlag.Name = "lblAppFlag"
        Me.lblAppFlag.Size = New System.Drawing.Size(86, 22)
        Me.lblAppFlag.TabIndex = 64
        Me.lblAppFlag.Text = "AppFlag"
        Me.lblAppFlag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAppFlag.Visible = False
        '
        'txtAppFlag
        '
        Me.txtAppFlag.BackColor = System.Drawing.SystemColors.Window
        Me.txtAppFlag.Enabled = False
        Me.txtAppFlag.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAppFlag.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtAppFlag.Location = New System.Drawing.Point(677, 311)
        Me.txtAppFlag.MaxLength = 5
        Me.txtAppFlag.Name = "txtAppFlag"
        Me.txtAppFlag.ReadOnly = True
        Me.txtAppFlag.Size = New System.Drawing.Size(54, 22)
        Me.txtAppFlag.TabIndex = 25
        Me.txtAppFlag.TabStop = False
        Me.txtAppFlag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAppFlag.Visible = False
        Me.txtAppFlag.WordWrap = False
        '
        'lblCurrency
        '
        Me.lblCurrency.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrency.Location = New System.Drawing.Point(310, 312)
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.Size = New System.Drawing.Size(86, 22)
        Me.lblCurrency.TabIndex = 94
        Me.lblCurrency.Text = "(US$)"
        Me.lblCurrency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRemarks
        '
        Me.txtRemarks.AcceptsReturn = True
        Me.txtRemarks.BackColor = System.Drawing.SystemColors.Window
        Me.txtRemarks.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Location = New System.Drawing.Point(185, 410)
        Me.txtRemarks.MaxLength = 255
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.ReadOnly = True
        Me.txtRemarks.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRemarks.Size = New System.Drawing.Size(852, 55)
        Me.txtRemarks.TabIndex = 26
        '
        'lblRemarks
        '
        Me.lblRemarks.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemarks.Location = New System.Drawing.Point(7, 410)
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Size = New System.Drawing.Size(174, 22)
        Me.lblRemarks.TabIndex = 93
        Me.lblRemarks.Text = "Remarks"
        Me.lblRemarks.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUnitPrice
        '
        Me.txtUnitPrice.BackColor = System.Drawing.SystemColors.Window
        Me.txtUnitPrice.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnitPrice.Location = New System.Drawing.Point(185, 312)
        Me.txtUnitPrice.MaxLength = 10
        Me.txtUnitPrice.Name = "txtUnitPrice"
        Me.txtUnitPrice.ReadOnly = True
        Me.txtUnitPrice.Size = New System.Drawing.Size(123, 22)
        Me.txtUnitPrice.TabIndex = 24
        Me.txtUnitPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUnitPrice
        '
        Me.lblUnitPrice.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnitPrice.Location = New System.Drawing.Point(7, 312)
        Me.lblUnitPrice.Name = "lblUnitPrice"
        Me.lblUnitPrice.Size = New System.Drawing.Size(174, 22)
        Me.lblUnitPrice.TabIndex = 92
        Me.lblUnitPrice.Text = "Unit Price"
        Me.lblUnitPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbltStore
        '
        Me.lbltStore.AutoEllipsis = True
        Me.lbltStore.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lbltStore.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbltStore.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltStore.Location = New System.Drawing.Point(289, 286)
        Me.lbltStore.Name = "lbltStore"
        Me.lbltStore.Size = New System.Drawing.Size(514, 22)
        Me.lbltStore.TabIndex = 23
        Me.lbltStore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtStoreCode2
        '
        Me.txtStoreCode2.BackColor = System.Drawing.SystemColors.Window
        Me.txtStoreCode2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStoreCode2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtStoreCode2.Location = New System.Drawing.Point(240, 286)
        Me.txtStoreCode2.MaxLength = 4
        Me.txtStoreCode2.Name = "txtStoreCode2"
        Me.txtStoreCode2.ReadOnly = True
        Me.txtStoreCode2.Size = New System.Drawing.Size(46, 22)
        Me.txtStoreCode2.TabIndex = 22
        Me.txtStoreCode2.WordWrap = False
        '
        'cmbStore
        '
        Me.cmbStore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStore.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStore.FormattingEnabled = True
        Me.cmbStore.Location = New System.Drawing.Point(185, 285)
        Me.cmbStore.MaxLength = 4
        Me.cmbStore.Name = "cmbStore"
        Me.cmbStore.Size = New System.Drawing.Size(54, 24)
        Me.cmbStore.TabIndex = 21
        '
        'lblStore
        '
        Me.lblStore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStore.Location = New System.Drawing.Point(7, 286)
        Me.lblStore.Name = "lblStore"
        Me.lblStore.Size = New System.Drawing.Size(174, 22)
        Me.lblStore.TabIndex = 90
        Me.lblStore.Text = "Store"
        Me.lblStore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtREQD
        '
        Me.txtREQD.BackColor = System.Drawing.SystemColors.Window
        Me.txtREQD.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtREQD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtREQD.Location = New System.Drawing.Point(748, 260)
        Me.txtREQD.MaxLength = 5
        Me.txtREQD.Name = "txtREQD"
        Me.txtREQD.ReadOnly = True
        Me.txtREQD.Size = New System.Drawing.Size(54, 22)
        Me.txtREQD.TabIndex = 20
        Me.txtREQD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtREQD.WordWrap = False
        '
        'lblREQD
        '
        Me.lblREQD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblREQD.Location = New System.Drawing.Point(686, 260)
        Me.lblREQD.Name = "lblREQD"
        Me.lblREQD.Size = New System.Drawing.Size(60, 22)
        Me.lblREQD.TabIndex = 89
        Me.lblREQD.Text = "Required"
        Me.lblREQD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtONODR
        '
        Me.txtONODR.BackColor = System.Drawing.SystemColors.Window
        Me.txtONODR.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtONODR.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtONODR.Location = New System.Drawing.Point(625, 260)
        Me.txtONODR.MaxLength = 5
        Me.txtONODR.Name = "txtONODR"
        Me.txtONODR.ReadOnly = True
        Me.txtONODR.Size = New System.Drawing.Size(54, 22)
        Me.txtONODR.TabIndex = 19
        Me.txtONODR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtONODR.WordWrap = False
        '
        'lblONODR
        '
        Me.lblONODR.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblONODR.Location = New System.Drawing.Point(563, 260)
        Me.lblONODR.Name = "lblONODR"
        Me.lblONODR.Size = New System.Drawing.Size(60, 22)
        Me.lblONODR.TabIndex = 88
        Me.lblONODR.Text = "On Order"
        Me.lblONODR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtONHND
        '
        Me.txtONHND.BackColor = System.Drawing.SystemColors.Window
        Me.txtONHND.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtONHND.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtONHND.Location = New System.Drawing.Point(502, 260)
        Me.txtONHND.MaxLength = 5
        Me.txtONHND.Name = "txtONHND"
        Me.txtONHND.ReadOnly = True
        Me.txtONHND.Size = New System.Drawing.Size(54, 22)
        Me.txtONHND.TabIndex = 18
        Me.txtONHND.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtONHND.WordWrap = False
        '
        'lblONHND
        '
        Me.lblONHND.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblONHND.Location = New System.Drawing.Point(415, 260)
        Me.lblONHND.Name = "lblONHND"
        Me.lblONHND.Size = New System.Drawing.Size(85, 22)
        Me.lblONHND.TabIndex = 87
        Me.lblONHND.Text = "Spare R.O.B."
        Me.lblONHND.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSTD
        '
        Me.txtSTD.BackColor = System.Drawing.SystemColors.Window
        Me.txtSTD.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSTD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSTD.Location = New System.Drawing.Point(352, 260)
        Me.txtSTD.MaxLength = 5
        Me.txtSTD.Name = "txtSTD"
        Me.txtSTD.ReadOnly = True
        Me.txtSTD.Size = New System.Drawing.Size(54, 22)
        Me.txtSTD.TabIndex = 17
        Me.txtSTD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSTD.WordWrap = False
        '
        'lblSTD
        '
        Me.lblSTD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTD.Location = New System.Drawing.Point(245, 260)
        Me.lblSTD.Name = "lblSTD"
        Me.lblSTD.Size = New System.Drawing.Size(105, 22)
        Me.lblSTD.TabIndex = 86
        Me.lblSTD.Text = "Standard"
        Me.lblSTD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWork
        '
        Me.txtWork.BackColor = System.Drawing.SystemColors.Window
        Me.txtWork.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWork.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtWork.Location = New System.Drawing.Point(185, 260)
        Me.txtWork.MaxLength = 5
        Me.txtWork.Name = "txtWork"
        Me.txtWork.ReadOnly = True
        Me.txtWork.Size = New System.Drawing.Size(54, 22)
        Me.txtWork.TabIndex = 16
        Me.txtWork.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtWork.WordWrap = False
        '
        'lblWork
        '
        Me.lblWork.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWork.Location = New System.Drawing.Point(7, 260)
        Me.lblWork.Name = "lblWork"
        Me.lblWork.Size = New System.Drawing.Size(174, 22)
        Me.lblWork.TabIndex = 85
        Me.lblWork.Text = "Working"
        Me.lblWork.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtItemCode
        '
        Me.txtItemCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtItemCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemCode.Location = New System.Drawing.Point(185, 110)
        Me.txtItemCode.MaxLength = 255
        Me.txtItemCode.Name = "txtItemCode"
        Me.txtItemCode.ReadOnly = True
        Me.txtItemCode.Size = New System.Drawing.Size(618, 22)
        Me.txtItemCode.TabIndex = 6
        Me.txtItemCode.WordWrap = False
        '
        'lblItemCode
        '
        Me.lblItemCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemCode.Location = New System.Drawing.Point(7, 110)
        Me.lblItemCode.Name = "lblItemCode"
        Me.lblItemCode.Size = New System.Drawing.Size(174, 22)
        Me.lblItemCode.TabIndex = 82
        Me.lblItemCode.Text = "Item Code"
        Me.lblItemCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTMSA3
        '
        Me.cmbTMSA3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTMSA3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTMSA3.FormattingEnabled = True
        Me.cmbTMSA3.Location = New System.Drawing.Point(265, 233)
        Me.cmbTMSA3.Name = "cmbTMSA3"
        Me.cmbTMSA3.Size = New System.Drawing.Size(36, 24)
        Me.cmbTMSA3.TabIndex = 14
        '
        'cmbTMSA2
        '
        Me.cmbTMSA2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTMSA2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTMSA2.FormattingEnabled = True
        Me.cmbTMSA2.Location = New System.Drawing.Point(225, 233)
        Me.cmbTMSA2.Name = "cmbTMSA2"
        Me.cmbTMSA2.Size = New System.Drawing.Size(36, 24)
        Me.cmbTMSA2.TabIndex = 13
        '
        'cmbTMSA1
        '
        Me.cmbTMSA1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTMSA1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTMSA1.FormattingEnabled = True
        Me.cmbTMSA1.Location = New System.Drawing.Point(185, 233)
        Me.cmbTMSA1.Name = "cmbTMSA1"
        Me.cmbTMSA1.Size = New System.Drawing.Size(36, 24)
        Me.cmbTMSA1.TabIndex = 12
        '
        'lblTMSA
        '
        Me.lblTMSA.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTMSA.Location = New System.Drawing.Point(7, 234)
        Me.lblTMSA.Name = "lblTMSA"
        Me.lblTMSA.Size = New System.Drawing.Size(174, 22)
        Me.lblTMSA.TabIndex = 78
        Me.lblTMSA.Text = "TMSA"
        Me.lblTMSA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUnit
        '
        Me.lblUnit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.Location = New System.Drawing.Point(361, 234)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(60, 22)
        Me.lblUnit.TabIndex = 74
        Me.lblUnit.Text = "Unit"
        Me.lblUnit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDrawingNo2
        '
        Me.txtDrawingNo2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDrawingNo2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDrawingNo2.Location = New System.Drawing.Point(495, 206)
        Me.txtDrawingNo2.MaxLength = 50
        Me.txtDrawingNo2.Name = "txtDrawingNo2"
        Me.txtDrawingNo2.ReadOnly = True
        Me.txtDrawingNo2.Size = New System.Drawing.Size(308, 22)
        Me.txtDrawingNo2.TabIndex = 11
        Me.txtDrawingNo2.WordWrap = False
        '
        'txtDrawingNo1
        '
        Me.txtDrawingNo1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDrawingNo1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDrawingNo1.Location = New System.Drawing.Point(185, 206)
        Me.txtDrawingNo1.MaxLength = 50
        Me.txtDrawingNo1.Name = "txtDrawingNo1"
        Me.txtDrawingNo1.ReadOnly = True
        Me.txtDrawingNo1.Size = New System.Drawing.Size(308, 22)
        Me.txtDrawingNo1.TabIndex = 10
        Me.txtDrawingNo1.WordWrap = False
        '
        'lblDrawingNo
        '
        Me.lblDrawingNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDrawingNo.Location = New System.Drawing.Point(7, 206)
        Me.lblDrawingNo.Name = "lblDrawingNo"
        Me.lblDrawingNo.Size = New System.Drawing.Size(174, 22)
        Me.lblDrawingNo.TabIndex = 71
        Me.lblDrawingNo.Text = "Drawing No."
        Me.lblDrawingNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMFGCode
        '
        Me.txtMFGCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtMFGCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMFGCode.Location = New System.Drawing.Point(185, 158)
        Me.txtMFGCode.MaxLength = 50
        Me.txtMFGCode.Name = "txtMFGCode"
        Me.txtMFGCode.ReadOnly = True
        Me.txtMFGCode.Size = New System.Drawing.Size(618, 22)
        Me.txtMFGCode.TabIndex = 8
        Me.txtMFGCode.WordWrap = False
        '
        'txtPartsName
        '
        Me.txtPartsName.BackColor = System.Drawing.SystemColors.Window
        Me.txtPartsName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartsName.Location = New System.Drawing.Point(185, 134)
        Me.txtPartsName.MaxLength = 255
        Me.txtPartsName.Name = "txtPartsName"
        Me.txtPartsName.ReadOnly = True
        Me.txtPartsName.Size = New System.Drawing.Size(618, 22)
        Me.txtPartsName.TabIndex = 7
        Me.txtPartsName.WordWrap = False
        '
        'txtMaker
        '
        Me.txtMaker.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaker.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaker.Location = New System.Drawing.Point(185, 62)
        Me.txtMaker.MaxLength = 255
        Me.txtMaker.Name = "txtMaker"
        Me.txtMaker.ReadOnly = True
        Me.txtMaker.Size = New System.Drawing.Size(618, 22)
        Me.txtMaker.TabIndex = 4
        Me.txtMaker.WordWrap = False
        '
        'lblMaker
        '
        Me.lblMaker.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaker.Location = New System.Drawing.Point(7, 62)
        Me.lblMaker.Name = "lblMaker"
        Me.lblMaker.Size = New System.Drawing.Size(174, 22)
        Me.lblMaker.TabIndex = 66
        Me.lblMaker.Text = "Maker"
        Me.lblMaker.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCost
        '
        Me.txtCost.BackColor = System.Drawing.SystemColors.Window
        Me.txtCost.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCost.Location = New System.Drawing.Point(185, 86)
        Me.txtCost.MaxLength = 255
        Me.txtCost.Name = "txtCost"
        Me.txtCost.ReadOnly = True
        Me.txtCost.Size = New System.Drawing.Size(618, 22)
        Me.txtCost.TabIndex = 5
        Me.txtCost.WordWrap = False
        '
        'lbltEquipment
        '
        Me.lbltEquipment.AutoEllipsis = True
        Me.lbltEquipment.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lbltEquipment.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbltEquipment.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltEquipment.Location = New System.Drawing.Point(185, 37)
        Me.lbltEquipment.Name = "lbltEquipment"
        Me.lbltEquipment.Size = New System.Drawing.Size(618, 22)
        Me.lbltEquipment.TabIndex = 3
        Me.lbltEquipment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEquipment
        '
        Me.lblEquipment.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEquipment.Location = New System.Drawing.Point(7, 37)
        Me.lblEquipment.Name = "lblEquipment"
        Me.lblEquipment.Size = New System.Drawing.Size(174, 22)
        Me.lblEquipment.TabIndex = 60
        Me.lblEquipment.Text = "Equipment"
        Me.lblEquipment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPartsCode
        '
        Me.txtPartsCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtPartsCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartsCode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPartsCode.Location = New System.Drawing.Point(298, 10)
        Me.txtPartsCode.MaxLength = 4
        Me.txtPartsCode.Name = "txtPartsCode"
        Me.txtPartsCode.ReadOnly = True
        Me.txtPartsCode.Size = New System.Drawing.Size(42, 22)
        Me.txtPartsCode.TabIndex = 2
        Me.txtPartsCode.WordWrap = False
        '
        'cmbEquipCode
        '
        Me.cmbEquipCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEquipCode.DropDownWidth = 300
        Me.cmbEquipCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEquipCode.FormattingEnabled = True
        Me.cmbEquipCode.Location = New System.Drawing.Point(185, 9)
        Me.cmbEquipCode.MaxDropDownItems = 20
        Me.cmbEquipCode.MaxLength = 8
        Me.cmbEquipCode.Name = "cmbEquipCode"
        Me.cmbEquipCode.Size = New System.Drawing.Size(110, 24)
        Me.cmbEquipCode.TabIndex = 1
        '
        'lblPartCode
        '
        Me.lblPartCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPartCode.Location = New System.Drawing.Point(7, 158)
        Me.lblPartCode.Name = "lblPartCode"
        Me.lblPartCode.Size = New System.Drawing.Size(174, 22)
        Me.lblPartCode.TabIndex = 56
        Me.lblPartCode.Text = "Part Code"
        Me.lblPartCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPartsName
        '
        Me.lblPartsName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPartsName.Location = New System.Drawing.Point(7, 134)
        Me.lblPartsName.Name = "lblPartsName"
        Me.lblPartsName.Size = New System.Drawing.Size(174, 22)
        Me.lblPartsName.TabIndex = 54
        Me.lblPartsName.Text = "Parts"
        Me.lblPartsName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCost
        '
        Me.lblCost.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCost.Location = New System.Drawing.Point(7, 86)
        Me.lblCost.Name = "lblCost"
        Me.lblCost.Size = New System.Drawing.Size(174, 22)
        Me.lblCost.TabIndex = 52
        Me.lblCost.Text = "Cost Code"
        Me.lblCost.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCode
        '
        Me.lblCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCode.Location = New System.Drawing.Point(7, 10)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(174, 22)
        Me.lblCode.TabIndex = 50
        Me.lblCode.Text = "Code"
        Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlHist
        '
        Me.pnlHist.Controls.Add(Me.lblHist)
        Me.pnlHist.Controls.Add(Me.lblDBSIZE)
        Me.pnlHist.Controls.Add(Me.sprHistory)
        Me.pnlHist.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlHist.Location = New System.Drawing.Point(0, 469)
        Me.pnlHist.Name = "pnlHist"
        Me.pnlHist.Size = New System.Drawing.Size(1056, 215)
        Me.pnlHist.TabIndex = 49
        '
        'lblHist
        '
        Me.lblHist.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHist.Location = New System.Drawing.Point(23, 9)
        Me.lblHist.Name = "lblHist"
        Me.lblHist.Size = New System.Drawing.Size(74, 22)
        Me.lblHist.TabIndex = 94
        Me.lblHist.Text = "History"
        Me.lblHist.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog"
        '
        'frmPartsDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1056, 719)
        Me.Controls.Add(Me.pnlDetail)
        Me.Controls.Add(Me.pnlHist)
        Me.Controls.Add(Me.pnlBot)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPartsDetail"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Parts Detail"
        CType(Me.sprHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprHistory_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBot.ResumeLayout(False)
        Me.pnlDetail.ResumeLayout(False)
        Me.pnlDetail.PerformLayout()
        Me.pnlHist.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
