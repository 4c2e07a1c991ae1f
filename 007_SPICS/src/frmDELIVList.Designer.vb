<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDELIVList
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
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim DateTimeCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDELIVList))
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim GeneralCellType1 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim GeneralCellType2 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprDELIVList = New FarPoint.Win.Spread.FpSpread()
        Me.sprDELIVList_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnModify = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.lblReccnt = New System.Windows.Forms.Label()
        CType(Me.sprDELIVList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprDELIVList_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'sprDELIVList
        '
        Me.sprDELIVList.AccessibleDescription = "sprDELIVList, Sheet1, Row 0, Column 0, 12/25/2010"
        Me.sprDELIVList.AllowUndo = False
        Me.sprDELIVList.AllowUserZoom = False
        Me.sprDELIVList.AutoClipboard = False
        Me.sprDELIVList.BackColor = System.Drawing.Color.Transparent
        Me.sprDELIVList.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.sprDELIVList.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.sprDELIVList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprDELIVList.FocusRenderer = DefaultFocusIndicatorRenderer1
        Me.sprDELIVList.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.sprDELIVList.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprDELIVList.HorizontalScrollBar.Name = ""
        Me.sprDELIVList.HorizontalScrollBar.Renderer = DefaultScrollBarRenderer1
        Me.sprDELIVList.HorizontalScrollBar.TabIndex = 4
        Me.sprDELIVList.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.sprDELIVList.Location = New System.Drawing.Point(0, 58)
        Me.sprDELIVList.Name = "sprDELIVList"
        Me.sprDELIVList.Padding = New System.Windows.Forms.Padding(3)
        Me.sprDELIVList.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.sprDELIVList.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns
        Me.sprDELIVList.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprDELIVList_Sheet1})
        Me.sprDELIVList.Size = New System.Drawing.Size(800, 440)
        Me.sprDELIVList.Skin = FarPoint.Win.Spread.DefaultSpreadSkins.Classic
        Me.sprDELIVList.TabIndex = 6
        Me.sprDELIVList.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprDELIVList.TitleInfo.BackColor = System.Drawing.Color.White
        Me.sprDELIVList.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprDELIVList.VerticalScrollBar.Name = ""
        Me.sprDELIVList.VerticalScrollBar.Renderer = DefaultScrollBarRenderer2
        Me.sprDELIVList.VerticalScrollBar.TabIndex = 5
        Me.sprDELIVList.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.sprDELIVList.SetViewportLeftColumn(0, 0, 1)
        Me.sprDELIVList.SetActiveViewport(0, 0, -1)
        '
        'sprDELIVList_Sheet1
        '
        Me.sprDELIVList_Sheet1.Reset()
        Me.sprDELIVList_Sheet1.SheetName = "Sheet1"
        Me.sprDELIVList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprDELIVList_Sheet1.ColumnCount = 7
        Me.sprDELIVList_Sheet1.ColumnHeader.RowCount = 2
        Me.sprDELIVList_Sheet1.RowCount = 1
        Me.sprDELIVList_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("CustomSkin1", System.Drawing.SystemColors.Control, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Gray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "ColumnFooterEnhanced", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.sprDELIVList_Sheet1.AlternatingRows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprDELIVList_Sheet1.AlternatingRows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprDELIVList_Sheet1.Cells.Get(0, 0).Value = New Date(2010, 12, 25, 0, 0, 0, 0)
        Me.sprDELIVList_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.sprDELIVList_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprDELIVList_Sheet1.ColumnFooter.DefaultStyle.Parent = "ColumnFooterEnhanced"
        Me.sprDELIVList_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.sprDELIVList_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprDELIVList_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.sprDELIVList_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        TextCellType1.Multiline = True
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 0).CellType = TextCellType1
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Delivered" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Date" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 1).CellType = TextCellType2
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Delivered Port"
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 2).CellType = TextCellType3
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 2).Locked = False
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 2
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Requisition No."
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType4.Multiline = True
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 3).CellType = TextCellType4
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 2
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Made on"
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType5.Multiline = True
        TextCellType5.WordWrap = True
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 4).CellType = TextCellType5
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 4).Tag = ""
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType6.Multiline = True
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 5).CellType = TextCellType6
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 5).RowSpan = 2
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Total" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Data"
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 0).CellType = TextCellType7
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 0).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 1).CellType = TextCellType8
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 2).CellType = TextCellType9
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 2).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 3).CellType = TextCellType10
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 3).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "Date"
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 4).CellType = TextCellType11
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 4).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "Status"
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 5).CellType = TextCellType12
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 5).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.sprDELIVList_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprDELIVList_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprDELIVList_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        DateTimeCellType1.Calendar = CType(resources.GetObject("DateTimeCellType1.Calendar"), System.Globalization.Calendar)
        DateTimeCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType1.DateDefault = New Date(2010, 8, 26, 11, 31, 31, 0)
        DateTimeCellType1.DateSeparator = "/"
        DateTimeCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType1.MinimumDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        DateTimeCellType1.SpinButton = True
        DateTimeCellType1.TimeDefault = New Date(2010, 8, 26, 11, 31, 31, 0)
        Me.sprDELIVList_Sheet1.Columns.Get(0).CellType = DateTimeCellType1
        Me.sprDELIVList_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprDELIVList_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.Columns.Get(0).Locked = False
        Me.sprDELIVList_Sheet1.Columns.Get(0).Resizable = False
        Me.sprDELIVList_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.Columns.Get(0).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.sprDELIVList_Sheet1.Columns.Get(0).Width = 90.0!
        TextCellType13.MaxLength = 128
        Me.sprDELIVList_Sheet1.Columns.Get(1).CellType = TextCellType13
        Me.sprDELIVList_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Arial", 9.0!)
        Me.sprDELIVList_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprDELIVList_Sheet1.Columns.Get(1).Resizable = False
        Me.sprDELIVList_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.Columns.Get(1).Width = 275.0!
        TextCellType14.MaxLength = 128
        TextCellType14.Static = True
        Me.sprDELIVList_Sheet1.Columns.Get(2).CellType = TextCellType14
        Me.sprDELIVList_Sheet1.Columns.Get(2).Font = New System.Drawing.Font("Arial", 9.0!)
        Me.sprDELIVList_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprDELIVList_Sheet1.Columns.Get(2).Resizable = False
        Me.sprDELIVList_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.Columns.Get(2).Width = 200.0!
        GeneralCellType1.FormatString = "yyyy/MM/dd"
        GeneralCellType1.Static = True
        Me.sprDELIVList_Sheet1.Columns.Get(3).CellType = GeneralCellType1
        Me.sprDELIVList_Sheet1.Columns.Get(3).Font = New System.Drawing.Font("Arial", 9.0!)
        Me.sprDELIVList_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.Columns.Get(3).Label = "Date"
        Me.sprDELIVList_Sheet1.Columns.Get(3).Locked = False
        Me.sprDELIVList_Sheet1.Columns.Get(3).Resizable = False
        Me.sprDELIVList_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.Columns.Get(3).Width = 90.0!
        CheckBoxCellType1.TextAlign = FarPoint.Win.ButtonTextAlign.TextTopPictBottom
        Me.sprDELIVList_Sheet1.Columns.Get(4).CellType = CheckBoxCellType1
        Me.sprDELIVList_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.Columns.Get(4).Label = "Status"
        Me.sprDELIVList_Sheet1.Columns.Get(4).Locked = False
        Me.sprDELIVList_Sheet1.Columns.Get(4).Resizable = False
        Me.sprDELIVList_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.Columns.Get(4).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.sprDELIVList_Sheet1.Columns.Get(4).Width = 46.0!
        GeneralCellType2.Static = True
        Me.sprDELIVList_Sheet1.Columns.Get(5).CellType = GeneralCellType2
        Me.sprDELIVList_Sheet1.Columns.Get(5).Font = New System.Drawing.Font("Arial", 9.0!)
        Me.sprDELIVList_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprDELIVList_Sheet1.Columns.Get(5).Locked = False
        Me.sprDELIVList_Sheet1.Columns.Get(5).Resizable = False
        Me.sprDELIVList_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprDELIVList_Sheet1.Columns.Get(6).Width = 5.0!
        Me.sprDELIVList_Sheet1.FrozenColumnCount = 1
        Me.sprDELIVList_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprDELIVList_Sheet1.RowHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprDELIVList_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprDELIVList_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.sprDELIVList_Sheet1.RowHeader.Columns.Get(0).Width = 18.0!
        Me.sprDELIVList_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprDELIVList_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprDELIVList_Sheet1.RowHeader.Rows.Default.Resizable = False
        Me.sprDELIVList_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.sprDELIVList_Sheet1.Rows.Default.Resizable = False
        Me.sprDELIVList_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
        Me.sprDELIVList_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.sprDELIVList_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprDELIVList_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.sprDELIVList_Sheet1.ShowRowSelector = True
        Me.sprDELIVList_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnPreview)
        Me.Panel1.Controls.Add(Me.btnPrint)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnModify)
        Me.Panel1.Controls.Add(Me.btnNew)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(800, 58)
        Me.Panel1.TabIndex = 8
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(700, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(89, 24)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(201, 31)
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
        Me.CheckBox1.Location = New System.Drawing.Point(690, 33)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(87, 18)
        Me.CheckBox1.TabIndex = 7
        Me.CheckBox1.TabStop = False
        Me.CheckBox1.Text = "Completed"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(106, 31)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(89, 24)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(605, 5)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(89, 24)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreview.Location = New System.Drawing.Point(476, 5)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(89, 24)
        Me.btnPreview.TabIndex = 4
        Me.btnPreview.Text = "Preview"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.Location = New System.Drawing.Point(381, 5)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(89, 24)
        Me.btnPrint.TabIndex = 3
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Location = New System.Drawing.Point(201, 5)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(89, 24)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnModify
        '
        Me.btnModify.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModify.Location = New System.Drawing.Point(106, 5)
        Me.btnModify.Name = "btnModify"
        Me.btnModify.Size = New System.Drawing.Size(89, 24)
        Me.btnModify.TabIndex = 1
        Me.btnModify.Text = "Modify"
        Me.btnModify.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNew.Location = New System.Drawing.Point(11, 5)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(89, 24)
        Me.btnNew.TabIndex = 0
        Me.btnNew.Text = "New"
        Me.btnNew.UseVisualStyleBackColor = True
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
        Me.lblReccnt.Size = New System.Drawing.Size(800, 17)
        Me.lblReccnt.TabIndex = 7
        Me.lblReccnt.Text = "0/0"
        '
        'frmDELIVList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(800, 515)
        Me.ControlBox = False
        Me.Controls.Add(Me.sprDELIVList)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblReccnt)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDELIVList"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delivered List"
        CType(Me.sprDELIVList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprDELIVList_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sprDELIVList As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprDELIVList_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnModify As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents lblReccnt As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
