<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDELIVReqNo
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
		Dim FocusIndicatorRenderer1 As FarPoint.Win.Spread.DefaultFocusIndicatorRenderer = New FarPoint.Win.Spread.DefaultFocusIndicatorRenderer()
		Dim DefaultScrollBarRenderer1 As FarPoint.Win.Spread.DefaultScrollBarRenderer = New FarPoint.Win.Spread.DefaultScrollBarRenderer()
		Dim DefaultScrollBarRenderer2 As FarPoint.Win.Spread.DefaultScrollBarRenderer = New FarPoint.Win.Spread.DefaultScrollBarRenderer()
		Dim CultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDELIVReqNo))
		Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim GeneralCellType1 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
		Dim GeneralCellType2 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
		Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Dim GeneralCellType3 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
		Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
		Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
		Dim TextCellType15 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
		Me.sprDELIVReqsNoList = New FarPoint.Win.Spread.FpSpread()
		Me.sprDELIVReqsNoList_Sheet1 = New FarPoint.Win.Spread.SheetView()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.CheckBox1 = New System.Windows.Forms.CheckBox()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.lblReccnt = New System.Windows.Forms.Label()
		CType(Me.sprDELIVReqsNoList, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sprDELIVReqsNoList_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'sprDELIVReqsNoList
		'
		Me.sprDELIVReqsNoList.AccessibleDescription = "sprDELIVReqsNoList, Sheet1, Row 0, Column 0, "
		Me.sprDELIVReqsNoList.AllowUndo = False
		Me.sprDELIVReqsNoList.AllowUserZoom = False
		Me.sprDELIVReqsNoList.AutoClipboard = False
		Me.sprDELIVReqsNoList.BackColor = System.Drawing.Color.Transparent
		Me.sprDELIVReqsNoList.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.sprDELIVReqsNoList.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
		Me.sprDELIVReqsNoList.Dock = System.Windows.Forms.DockStyle.Fill
		Me.sprDELIVReqsNoList.FocusRenderer = FocusIndicatorRenderer1
		Me.sprDELIVReqsNoList.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.sprDELIVReqsNoList.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
		Me.sprDELIVReqsNoList.HorizontalScrollBar.Name = ""
		Me.sprDELIVReqsNoList.HorizontalScrollBar.Renderer = DefaultScrollBarRenderer1
		Me.sprDELIVReqsNoList.HorizontalScrollBar.TabIndex = 12
		Me.sprDELIVReqsNoList.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
		Me.sprDELIVReqsNoList.Location = New System.Drawing.Point(0, 55)
		Me.sprDELIVReqsNoList.Name = "sprDELIVReqsNoList"
		Me.sprDELIVReqsNoList.Padding = New System.Windows.Forms.Padding(3)
		Me.sprDELIVReqsNoList.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
		Me.sprDELIVReqsNoList.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows
		Me.sprDELIVReqsNoList.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprDELIVReqsNoList_Sheet1})
		Me.sprDELIVReqsNoList.Size = New System.Drawing.Size(782, 443)
		Me.sprDELIVReqsNoList.Skin = FarPoint.Win.Spread.DefaultSpreadSkins.Classic
		Me.sprDELIVReqsNoList.TabIndex = 9
		Me.sprDELIVReqsNoList.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
		Me.sprDELIVReqsNoList.TitleInfo.BackColor = System.Drawing.Color.White
		Me.sprDELIVReqsNoList.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
		Me.sprDELIVReqsNoList.VerticalScrollBar.Name = ""
		Me.sprDELIVReqsNoList.VerticalScrollBar.Renderer = DefaultScrollBarRenderer2
		Me.sprDELIVReqsNoList.VerticalScrollBar.TabIndex = 13
		Me.sprDELIVReqsNoList.VisualStyles = FarPoint.Win.VisualStyles.Off
		Me.sprDELIVReqsNoList.SetViewportLeftColumn(0, 0, 1)
		Me.sprDELIVReqsNoList.SetActiveViewport(0, 0, -1)
		'
		'sprDELIVReqsNoList_Sheet1
		'
		Me.sprDELIVReqsNoList_Sheet1.Reset()
		Me.sprDELIVReqsNoList_Sheet1.SheetName = "Sheet1"
		Me.sprDELIVReqsNoList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
		Me.sprDELIVReqsNoList_Sheet1.ColumnCount = 12
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.RowCount = 2
		Me.sprDELIVReqsNoList_Sheet1.RowCount = 1
		Me.sprDELIVReqsNoList_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("CustomSkin1", System.Drawing.SystemColors.Control, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Gray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "ColumnFooterEnhanced", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
		Me.sprDELIVReqsNoList_Sheet1.AlternatingRows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
		Me.sprDELIVReqsNoList_Sheet1.AlternatingRows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
		Me.sprDELIVReqsNoList_Sheet1.Cells.Get(0, 2).ParseFormatInfo = CType(CultureInfo1.DateTimeFormat.Clone, System.Globalization.DateTimeFormatInfo)
		DirectCast(Me.sprDELIVReqsNoList_Sheet1.Cells.Get(0, 2).ParseFormatInfo, System.Globalization.DateTimeFormatInfo).FullDateTimePattern = "yyyy'年'M'月'd'日' HH:mm:ss"
		DirectCast(Me.sprDELIVReqsNoList_Sheet1.Cells.Get(0, 2).ParseFormatInfo, System.Globalization.DateTimeFormatInfo).LongTimePattern = "HH:mm:ss"
		Me.sprDELIVReqsNoList_Sheet1.Cells.Get(0, 2).ParseFormatString = "yyyy/MM/dd"
		Me.sprDELIVReqsNoList_Sheet1.Cells.Get(0, 2).Value = New Date(2010, 10, 25, 0, 0, 0, 0)
		Me.sprDELIVReqsNoList_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
		Me.sprDELIVReqsNoList_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
		Me.sprDELIVReqsNoList_Sheet1.ColumnFooter.DefaultStyle.Parent = "ColumnFooterEnhanced"
		Me.sprDELIVReqsNoList_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
		Me.sprDELIVReqsNoList_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
		Me.sprDELIVReqsNoList_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
		TextCellType1.Multiline = True
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 0).CellType = TextCellType1
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Requisition No."
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 2
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Delivered Date"
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 3).CellType = TextCellType2
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 3).RowSpan = 2
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Delivered Port"
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 4).CellType = TextCellType3
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 4).ColumnSpan = 2
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Made on"
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		TextCellType4.Multiline = True
		TextCellType4.WordWrap = True
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 5).CellType = TextCellType4
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 5).Tag = ""
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		TextCellType5.Multiline = True
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 6).CellType = TextCellType5
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 6).RowSpan = 2
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Assess" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "by HQS"
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		TextCellType6.Multiline = True
		TextCellType6.WordWrap = True
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 7).CellType = TextCellType6
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 7).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 7).RowSpan = 2
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Total" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Data"
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 0).CellType = TextCellType7
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 0).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "From"
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 2).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "To"
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 3).CellType = TextCellType8
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 3).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 4).CellType = TextCellType9
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 4).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "Date"
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 5).CellType = TextCellType10
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 5).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "Status"
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 6).CellType = TextCellType11
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 6).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 7).CellType = TextCellType12
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 7).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
		Me.sprDELIVReqsNoList_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
		TextCellType13.Static = True
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(0).CellType = TextCellType13
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(0).Locked = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(0).Resizable = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(0).VisualStyles = FarPoint.Win.VisualStyles.On
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(0).Width = 160.0!
		GeneralCellType1.Static = True
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(1).CellType = GeneralCellType1
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(1).Label = "From"
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(1).Locked = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(1).Width = 85.0!
		GeneralCellType2.Static = True
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(2).CellType = GeneralCellType2
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(2).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(2).Label = "To"
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(2).Locked = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(2).Width = 85.0!
		TextCellType14.MaxLength = 128
		TextCellType14.Static = True
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(3).CellType = TextCellType14
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(3).Font = New System.Drawing.Font("Arial", 9.0!)
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(3).Locked = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(3).Resizable = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(3).Width = 200.0!
		GeneralCellType3.FormatString = "yyyy/MM/dd"
		GeneralCellType3.Static = True
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(4).CellType = GeneralCellType3
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(4).Font = New System.Drawing.Font("Arial", 9.0!)
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(4).Label = "Date"
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(4).Locked = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(4).Resizable = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(4).Width = 85.0!
		CheckBoxCellType1.TextAlign = FarPoint.Win.ButtonTextAlign.TextLeftPictureRight
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(5).CellType = CheckBoxCellType1
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(5).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(5).Label = "Status"
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(5).Locked = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(5).Resizable = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(5).VisualStyles = FarPoint.Win.VisualStyles.On
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(5).Width = 40.0!
		CheckBoxCellType2.TextAlign = FarPoint.Win.ButtonTextAlign.TextLeftPictureRight
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(6).CellType = CheckBoxCellType2
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(6).Font = New System.Drawing.Font("Arial", 9.0!)
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(6).Locked = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(6).Resizable = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(6).VisualStyles = FarPoint.Win.VisualStyles.On
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(6).Width = 48.0!
		TextCellType15.MaxLength = 128
		TextCellType15.Static = True
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(7).CellType = TextCellType15
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(7).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(7).Locked = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(7).Resizable = False
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(7).Width = 40.0!
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(8).Width = 5.0!
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(9).Width = 4.0!
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(10).Width = 5.0!
		Me.sprDELIVReqsNoList_Sheet1.Columns.Get(11).Width = 4.0!
		Me.sprDELIVReqsNoList_Sheet1.FrozenColumnCount = 1
		Me.sprDELIVReqsNoList_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
		Me.sprDELIVReqsNoList_Sheet1.RowHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
		Me.sprDELIVReqsNoList_Sheet1.RowHeader.Columns.Default.Resizable = False
		Me.sprDELIVReqsNoList_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
		Me.sprDELIVReqsNoList_Sheet1.RowHeader.Columns.Get(0).Width = 18.0!
		Me.sprDELIVReqsNoList_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
		Me.sprDELIVReqsNoList_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
		Me.sprDELIVReqsNoList_Sheet1.RowHeader.Rows.Default.Resizable = False
		Me.sprDELIVReqsNoList_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
		Me.sprDELIVReqsNoList_Sheet1.Rows.Default.Resizable = False
		Me.sprDELIVReqsNoList_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
		Me.sprDELIVReqsNoList_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
		Me.sprDELIVReqsNoList_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
		Me.sprDELIVReqsNoList_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
		Me.sprDELIVReqsNoList_Sheet1.ShowRowSelector = True
		Me.sprDELIVReqsNoList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.btnCancel)
		Me.Panel1.Controls.Add(Me.CheckBox1)
		Me.Panel1.Controls.Add(Me.btnOK)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(782, 55)
		Me.Panel1.TabIndex = 11
		'
		'btnCancel
		'
		Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnCancel.Location = New System.Drawing.Point(677, 5)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(89, 24)
		Me.btnCancel.TabIndex = 8
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'CheckBox1
		'
		Me.CheckBox1.AutoCheck = False
		Me.CheckBox1.AutoSize = True
		Me.CheckBox1.Checked = True
		Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CheckBox1.ForeColor = System.Drawing.Color.Navy
		Me.CheckBox1.Location = New System.Drawing.Point(686, 34)
		Me.CheckBox1.Name = "CheckBox1"
		Me.CheckBox1.Size = New System.Drawing.Size(87, 18)
		Me.CheckBox1.TabIndex = 7
		Me.CheckBox1.TabStop = False
		Me.CheckBox1.Text = "Completed"
		Me.CheckBox1.UseVisualStyleBackColor = True
		'
		'btnOK
		'
		Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnOK.Location = New System.Drawing.Point(582, 5)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(89, 24)
		Me.btnOK.TabIndex = 5
		Me.btnOK.Text = "OK"
		Me.btnOK.UseVisualStyleBackColor = True
		'
		'lblReccnt
		'
		Me.lblReccnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblReccnt.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.lblReccnt.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblReccnt.ForeColor = System.Drawing.Color.Black
		Me.lblReccnt.Location = New System.Drawing.Point(0, 498)
		Me.lblReccnt.Name = "lblReccnt"
		Me.lblReccnt.Padding = New System.Windows.Forms.Padding(3, 0, 3, 0)
		Me.lblReccnt.Size = New System.Drawing.Size(782, 17)
		Me.lblReccnt.TabIndex = 10
		Me.lblReccnt.Text = "0/0"
		'
		'frmDELIVReqNo
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.ClientSize = New System.Drawing.Size(782, 515)
		Me.ControlBox = False
		Me.Controls.Add(Me.sprDELIVReqsNoList)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.lblReccnt)
		Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDELIVReqNo"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Requisition"
		CType(Me.sprDELIVReqsNoList, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sprDELIVReqsNoList_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents sprDELIVReqsNoList As FarPoint.Win.Spread.FpSpread
	Friend WithEvents sprDELIVReqsNoList_Sheet1 As FarPoint.Win.Spread.SheetView
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents lblReccnt As System.Windows.Forms.Label
End Class
