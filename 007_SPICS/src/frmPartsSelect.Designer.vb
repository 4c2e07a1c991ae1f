<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPartsSelect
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
        Dim FocusIndicatorRenderer1 As FarPoint.Win.Spread.DefaultFocusIndicatorRenderer = New FarPoint.Win.Spread.DefaultFocusIndicatorRenderer()
        Dim ScrollBarRenderer1 As FarPoint.Win.Spread.DefaultScrollBarRenderer = New FarPoint.Win.Spread.DefaultScrollBarRenderer()
        Dim ScrollBarRenderer2 As FarPoint.Win.Spread.DefaultScrollBarRenderer = New FarPoint.Win.Spread.DefaultScrollBarRenderer()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim ButtonCellType1 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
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
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim GeneralCellType1 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType2 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType3 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType4 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType5 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType6 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType7 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType8 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType9 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType10 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType11 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType12 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType13 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType14 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType15 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType16 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType17 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType18 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType19 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Dim GeneralCellType20 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnJump = New System.Windows.Forms.Button()
        Me.lblParts = New System.Windows.Forms.Label()
        Me.txtJump = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.sprREQS = New FarPoint.Win.Spread.FpSpread()
        Me.sprREQS_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.sprREQS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprREQS_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnJump)
        Me.Panel1.Controls.Add(Me.lblParts)
        Me.Panel1.Controls.Add(Me.txtJump)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1145, 43)
        Me.Panel1.TabIndex = 8
        '
        'btnJump
        '
        Me.btnJump.Location = New System.Drawing.Point(259, 10)
        Me.btnJump.Name = "btnJump"
        Me.btnJump.Size = New System.Drawing.Size(75, 23)
        Me.btnJump.TabIndex = 2
        Me.btnJump.Text = "Jump"
        Me.btnJump.UseVisualStyleBackColor = True
        '
        'lblParts
        '
        Me.lblParts.AutoSize = True
        Me.lblParts.Location = New System.Drawing.Point(20, 15)
        Me.lblParts.Name = "lblParts"
        Me.lblParts.Size = New System.Drawing.Size(50, 12)
        Me.lblParts.TabIndex = 1
        Me.lblParts.Text = "Parts  :  "
        Me.lblParts.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtJump
        '
        Me.txtJump.Location = New System.Drawing.Point(77, 12)
        Me.txtJump.MaxLength = 20
        Me.txtJump.Name = "txtJump"
        Me.txtJump.Size = New System.Drawing.Size(176, 19)
        Me.txtJump.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 480)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1145, 43)
        Me.Panel2.TabIndex = 9
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(1035, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 27)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.sprREQS)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 43)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1145, 437)
        Me.Panel3.TabIndex = 10
        '
        'sprREQS
        '
        Me.sprREQS.AccessibleDescription = "sprREQS, Sheet1, Row 0, Column 0, "
        Me.sprREQS.AllowUserZoom = False
        Me.sprREQS.AutoClipboard = False
        Me.sprREQS.BackColor = System.Drawing.Color.Transparent
        Me.sprREQS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.sprREQS.ClipboardOptions = FarPoint.Win.Spread.ClipboardOptions.NoHeaders
        Me.sprREQS.ColumnSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.sprREQS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprREQS.EditModePermanent = True
        Me.sprREQS.EditModeReplace = True
        Me.sprREQS.FocusRenderer = FocusIndicatorRenderer1
        Me.sprREQS.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.sprREQS.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.sprREQS.HorizontalScrollBar.Name = ""
        Me.sprREQS.HorizontalScrollBar.Renderer = ScrollBarRenderer1
        Me.sprREQS.HorizontalScrollBar.TabIndex = 40
        Me.sprREQS.Location = New System.Drawing.Point(0, 0)
        Me.sprREQS.Name = "sprREQS"
        Me.sprREQS.RowSplitBoxPolicy = FarPoint.Win.Spread.SplitBoxPolicy.Never
        Me.sprREQS.ScrollBarTrackPolicy = FarPoint.Win.Spread.ScrollBarTrackPolicy.Vertical
        Me.sprREQS.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns
        Me.sprREQS.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprREQS_Sheet1})
        Me.sprREQS.Size = New System.Drawing.Size(1145, 437)
        Me.sprREQS.Skin = FarPoint.Win.Spread.DefaultSpreadSkins.Classic
        Me.sprREQS.TabIndex = 7
        Me.sprREQS.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
        Me.sprREQS.TitleInfo.BackColor = System.Drawing.Color.White
        Me.sprREQS.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardHomeButton,BackwardLineButton,ThumbTrack,ForwardLineButton,ForwardEndBut" &
        "ton")
        Me.sprREQS.VerticalScrollBar.Name = ""
        Me.sprREQS.VerticalScrollBar.Renderer = ScrollBarRenderer2
        Me.sprREQS.VerticalScrollBar.TabIndex = 41
        Me.sprREQS.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.sprREQS.SetViewportLeftColumn(0, 0, 6)
        Me.sprREQS.SetActiveViewport(0, 0, -1)
        '
        'sprREQS_Sheet1
        '
        Me.sprREQS_Sheet1.Reset()
        Me.sprREQS_Sheet1.SheetName = "Sheet1"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.sprREQS_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.sprREQS_Sheet1.ColumnCount = 26
        Me.sprREQS_Sheet1.RowCount = 1
        Me.sprREQS_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("CustomSkin1", System.Drawing.SystemColors.Control, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Gray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "ColumnFooterEnhanced", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.sprREQS_Sheet1.AlternatingRows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprREQS_Sheet1.AlternatingRows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.sprREQS_Sheet1.AutoSortFrozenRows = False
        Me.sprREQS_Sheet1.AutoSortTrailingFrozenRows = False
        Me.sprREQS_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.sprREQS_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprREQS_Sheet1.ColumnFooter.DefaultStyle.Parent = "ColumnFooterEnhanced"
        Me.sprREQS_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.sprREQS_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprREQS_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.sprREQS_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 0).CellType = TextCellType1
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("Lucida Sans Unicode", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 0).ForeColor = System.Drawing.Color.Red
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 0).Note = "* shows there is comments of Shipboard and/or Headquarters"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 0).NoteIndicatorSize = New System.Drawing.Size(5, 5)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 2
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Code"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 3).Locked = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Equipment"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 4).Locked = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Parts"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 5).CellType = TextCellType2
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 5).Note = "* : Shortage Parts"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 5).NoteIndicatorSize = New System.Drawing.Size(5, 5)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        ButtonCellType1.ButtonColor2 = System.Drawing.SystemColors.ButtonFace
        ButtonCellType1.Text = "TMSA"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 6).CellType = ButtonCellType1
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "0"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 6).VisualStyles = FarPoint.Win.VisualStyles.On
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 7).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 7).TabStop = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Part Code"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 8).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Finished Plan"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 9).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 9).TabStop = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Drawing No."
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 10).CellType = TextCellType3
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 10).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 10).TabStop = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Unit"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType4.Multiline = True
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 11).CellType = TextCellType4
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 11).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 11).Locked = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 11).TabStop = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "Working"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType5.Multiline = True
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 12).CellType = TextCellType5
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 12).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 12).Locked = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 12).TabStop = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "Standard"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType6.Multiline = True
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 13).CellType = TextCellType6
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 13).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 13).Locked = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 13).TabStop = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "Spare" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "R.O.B."
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType7.Multiline = True
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 14).CellType = TextCellType7
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 14).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 14).Locked = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 14).TabStop = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "On" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Order"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType8.Multiline = True
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 15).CellType = TextCellType8
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 15).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "Required"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType9.Multiline = True
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 16).CellType = TextCellType9
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 16).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 16).Locked = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 16).TabStop = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "Order"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType10.Multiline = True
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 17).CellType = TextCellType10
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 17).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "Assess"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 18).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 18).Locked = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 18).TabStop = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "Item Code"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType11.Multiline = True
        TextCellType11.WordWrap = True
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 19).CellType = TextCellType11
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 19).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 19).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 19).Locked = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 19).TabStop = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "Cost" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Code"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 19).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        TextCellType12.Multiline = True
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 20).CellType = TextCellType12
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 20).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 20).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 20).TabStop = False
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "Remarks"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 20).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.sprREQS_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprREQS_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprREQS_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.sprREQS_Sheet1.ColumnHeader.Rows.Get(0).Height = 36.0!
        Me.sprREQS_Sheet1.Columns.Get(0).CellType = CheckBoxCellType1
        Me.sprREQS_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Lucida Sans Unicode", 11.25!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.Columns.Get(0).ForeColor = System.Drawing.Color.Red
        Me.sprREQS_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(0).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(0).Resizable = False
        Me.sprREQS_Sheet1.Columns.Get(0).ShowSortIndicator = False
        Me.sprREQS_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(0).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.sprREQS_Sheet1.Columns.Get(0).Width = 18.0!
        Me.sprREQS_Sheet1.Columns.Get(1).AllowAutoSort = True
        Me.sprREQS_Sheet1.Columns.Get(1).AutoSortIndex = 0
        GeneralCellType1.Static = True
        Me.sprREQS_Sheet1.Columns.Get(1).CellType = GeneralCellType1
        Me.sprREQS_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprREQS_Sheet1.Columns.Get(1).Label = "Code"
        Me.sprREQS_Sheet1.Columns.Get(1).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(1).Resizable = False
        Me.sprREQS_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(1).Width = 64.0!
        GeneralCellType2.Static = True
        Me.sprREQS_Sheet1.Columns.Get(2).CellType = GeneralCellType2
        Me.sprREQS_Sheet1.Columns.Get(2).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprREQS_Sheet1.Columns.Get(2).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(2).Resizable = False
        Me.sprREQS_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(2).Width = 35.0!
        Me.sprREQS_Sheet1.Columns.Get(3).AllowAutoSort = True
        Me.sprREQS_Sheet1.Columns.Get(3).AutoSortIndex = 0
        GeneralCellType3.Static = True
        Me.sprREQS_Sheet1.Columns.Get(3).CellType = GeneralCellType3
        Me.sprREQS_Sheet1.Columns.Get(3).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprREQS_Sheet1.Columns.Get(3).Label = "Equipment"
        Me.sprREQS_Sheet1.Columns.Get(3).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(3).Width = 150.0!
        Me.sprREQS_Sheet1.Columns.Get(4).AllowAutoSort = True
        Me.sprREQS_Sheet1.Columns.Get(4).AutoSortIndex = 0
        GeneralCellType4.Static = True
        Me.sprREQS_Sheet1.Columns.Get(4).CellType = GeneralCellType4
        Me.sprREQS_Sheet1.Columns.Get(4).Font = New System.Drawing.Font("Arial", 9.0!)
        Me.sprREQS_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprREQS_Sheet1.Columns.Get(4).Label = "Parts"
        Me.sprREQS_Sheet1.Columns.Get(4).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(4).Width = 400.0!
        Me.sprREQS_Sheet1.Columns.Get(5).CellType = GeneralCellType5
        Me.sprREQS_Sheet1.Columns.Get(5).Font = New System.Drawing.Font("Lucida Sans Unicode", 11.25!, System.Drawing.FontStyle.Bold)
        Me.sprREQS_Sheet1.Columns.Get(5).ForeColor = System.Drawing.Color.Red
        Me.sprREQS_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(5).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(5).Resizable = False
        Me.sprREQS_Sheet1.Columns.Get(5).ShowSortIndicator = False
        Me.sprREQS_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(5).Width = 18.0!
        Me.sprREQS_Sheet1.Columns.Get(6).CellType = GeneralCellType6
        Me.sprREQS_Sheet1.Columns.Get(6).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprREQS_Sheet1.Columns.Get(6).Label = "0"
        Me.sprREQS_Sheet1.Columns.Get(6).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(6).Resizable = False
        Me.sprREQS_Sheet1.Columns.Get(6).ShowSortIndicator = False
        Me.sprREQS_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(6).Width = 42.0!
        Me.sprREQS_Sheet1.Columns.Get(7).AllowAutoSort = True
        Me.sprREQS_Sheet1.Columns.Get(7).AutoSortIndex = 0
        Me.sprREQS_Sheet1.Columns.Get(7).CellType = GeneralCellType7
        Me.sprREQS_Sheet1.Columns.Get(7).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprREQS_Sheet1.Columns.Get(7).Label = "Part Code"
        Me.sprREQS_Sheet1.Columns.Get(7).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(7).Width = 100.0!
        Me.sprREQS_Sheet1.Columns.Get(8).AllowAutoSort = True
        Me.sprREQS_Sheet1.Columns.Get(8).CellType = GeneralCellType8
        Me.sprREQS_Sheet1.Columns.Get(8).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprREQS_Sheet1.Columns.Get(8).Label = "Finished Plan"
        Me.sprREQS_Sheet1.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(8).Width = 100.0!
        Me.sprREQS_Sheet1.Columns.Get(9).AllowAutoSort = True
        Me.sprREQS_Sheet1.Columns.Get(9).AutoSortIndex = 0
        Me.sprREQS_Sheet1.Columns.Get(9).CellType = GeneralCellType9
        Me.sprREQS_Sheet1.Columns.Get(9).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprREQS_Sheet1.Columns.Get(9).Label = "Drawing No."
        Me.sprREQS_Sheet1.Columns.Get(9).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(9).Width = 100.0!
        Me.sprREQS_Sheet1.Columns.Get(10).CellType = GeneralCellType10
        Me.sprREQS_Sheet1.Columns.Get(10).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprREQS_Sheet1.Columns.Get(10).Label = "Unit"
        Me.sprREQS_Sheet1.Columns.Get(10).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(10).Resizable = False
        Me.sprREQS_Sheet1.Columns.Get(10).ShowSortIndicator = False
        Me.sprREQS_Sheet1.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(10).Width = 40.0!
        Me.sprREQS_Sheet1.Columns.Get(11).CellType = GeneralCellType11
        Me.sprREQS_Sheet1.Columns.Get(11).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprREQS_Sheet1.Columns.Get(11).Label = "Working"
        Me.sprREQS_Sheet1.Columns.Get(11).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(11).Resizable = False
        Me.sprREQS_Sheet1.Columns.Get(11).ShowSortIndicator = False
        Me.sprREQS_Sheet1.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(11).Width = 50.0!
        Me.sprREQS_Sheet1.Columns.Get(12).BackColor = System.Drawing.Color.White
        Me.sprREQS_Sheet1.Columns.Get(12).CellType = GeneralCellType12
        Me.sprREQS_Sheet1.Columns.Get(12).Font = New System.Drawing.Font("Arial", 9.0!)
        Me.sprREQS_Sheet1.Columns.Get(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprREQS_Sheet1.Columns.Get(12).Label = "Standard"
        Me.sprREQS_Sheet1.Columns.Get(12).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(12).Resizable = False
        Me.sprREQS_Sheet1.Columns.Get(12).ShowSortIndicator = False
        Me.sprREQS_Sheet1.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(12).Width = 50.0!
        Me.sprREQS_Sheet1.Columns.Get(13).CellType = GeneralCellType13
        Me.sprREQS_Sheet1.Columns.Get(13).Font = New System.Drawing.Font("Arial", 9.0!)
        Me.sprREQS_Sheet1.Columns.Get(13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprREQS_Sheet1.Columns.Get(13).Label = "Spare" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "R.O.B."
        Me.sprREQS_Sheet1.Columns.Get(13).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(13).Resizable = False
        Me.sprREQS_Sheet1.Columns.Get(13).ShowSortIndicator = False
        Me.sprREQS_Sheet1.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(13).Width = 50.0!
        Me.sprREQS_Sheet1.Columns.Get(14).CellType = GeneralCellType14
        Me.sprREQS_Sheet1.Columns.Get(14).Font = New System.Drawing.Font("Arial", 9.0!)
        Me.sprREQS_Sheet1.Columns.Get(14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprREQS_Sheet1.Columns.Get(14).Label = "On" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Order"
        Me.sprREQS_Sheet1.Columns.Get(14).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(14).Resizable = False
        Me.sprREQS_Sheet1.Columns.Get(14).ShowSortIndicator = False
        Me.sprREQS_Sheet1.Columns.Get(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(14).Width = 50.0!
        Me.sprREQS_Sheet1.Columns.Get(15).CellType = GeneralCellType15
        Me.sprREQS_Sheet1.Columns.Get(15).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.Columns.Get(15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprREQS_Sheet1.Columns.Get(15).Label = "Required"
        Me.sprREQS_Sheet1.Columns.Get(15).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(15).Resizable = False
        Me.sprREQS_Sheet1.Columns.Get(15).ShowSortIndicator = False
        Me.sprREQS_Sheet1.Columns.Get(15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(15).Width = 50.0!
        GeneralCellType16.FormatString = "#,##0"
        Me.sprREQS_Sheet1.Columns.Get(16).CellType = GeneralCellType16
        Me.sprREQS_Sheet1.Columns.Get(16).Font = New System.Drawing.Font("Arial", 9.0!)
        Me.sprREQS_Sheet1.Columns.Get(16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprREQS_Sheet1.Columns.Get(16).Label = "Order"
        Me.sprREQS_Sheet1.Columns.Get(16).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(16).Resizable = False
        Me.sprREQS_Sheet1.Columns.Get(16).ShowSortIndicator = False
        Me.sprREQS_Sheet1.Columns.Get(16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(16).Width = 50.0!
        GeneralCellType17.FormatString = "#,##0"
        Me.sprREQS_Sheet1.Columns.Get(17).CellType = GeneralCellType17
        Me.sprREQS_Sheet1.Columns.Get(17).Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sprREQS_Sheet1.Columns.Get(17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.sprREQS_Sheet1.Columns.Get(17).Label = "Assess"
        Me.sprREQS_Sheet1.Columns.Get(17).Resizable = False
        Me.sprREQS_Sheet1.Columns.Get(17).ShowSortIndicator = False
        Me.sprREQS_Sheet1.Columns.Get(17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(17).Width = 50.0!
        Me.sprREQS_Sheet1.Columns.Get(18).AllowAutoSort = True
        Me.sprREQS_Sheet1.Columns.Get(18).AutoSortIndex = 0
        Me.sprREQS_Sheet1.Columns.Get(18).CellType = GeneralCellType18
        Me.sprREQS_Sheet1.Columns.Get(18).Font = New System.Drawing.Font("Arial", 9.0!)
        Me.sprREQS_Sheet1.Columns.Get(18).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprREQS_Sheet1.Columns.Get(18).Label = "Item Code"
        Me.sprREQS_Sheet1.Columns.Get(18).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(18).Width = 150.0!
        Me.sprREQS_Sheet1.Columns.Get(19).CellType = GeneralCellType19
        Me.sprREQS_Sheet1.Columns.Get(19).Font = New System.Drawing.Font("Arial", 9.0!)
        Me.sprREQS_Sheet1.Columns.Get(19).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprREQS_Sheet1.Columns.Get(19).Label = "Cost" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Code"
        Me.sprREQS_Sheet1.Columns.Get(19).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(19).ShowSortIndicator = False
        Me.sprREQS_Sheet1.Columns.Get(19).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(19).Width = 50.0!
        Me.sprREQS_Sheet1.Columns.Get(20).CellType = GeneralCellType20
        Me.sprREQS_Sheet1.Columns.Get(20).Font = New System.Drawing.Font("Arial", 9.0!)
        Me.sprREQS_Sheet1.Columns.Get(20).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.sprREQS_Sheet1.Columns.Get(20).Label = "Remarks"
        Me.sprREQS_Sheet1.Columns.Get(20).Locked = False
        Me.sprREQS_Sheet1.Columns.Get(20).ShowSortIndicator = False
        Me.sprREQS_Sheet1.Columns.Get(20).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.sprREQS_Sheet1.Columns.Get(20).Width = 300.0!
        Me.sprREQS_Sheet1.Columns.Get(21).Width = 10.0!
        Me.sprREQS_Sheet1.Columns.Get(22).Width = 10.0!
        Me.sprREQS_Sheet1.Columns.Get(23).Width = 10.0!
        Me.sprREQS_Sheet1.Columns.Get(24).Width = 10.0!
        Me.sprREQS_Sheet1.Columns.Get(25).Width = 10.0!
        Me.sprREQS_Sheet1.FrozenColumnCount = 6
        Me.sprREQS_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprREQS_Sheet1.RowHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprREQS_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.sprREQS_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.sprREQS_Sheet1.RowHeader.Columns.Get(0).ShowSortIndicator = False
        Me.sprREQS_Sheet1.RowHeader.Columns.Get(0).Width = 18.0!
        Me.sprREQS_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprREQS_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.sprREQS_Sheet1.RowHeader.Rows.Default.Resizable = False
        Me.sprREQS_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.sprREQS_Sheet1.Rows.Default.Resizable = False
        Me.sprREQS_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.sprREQS_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.sprREQS_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.sprREQS_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.sprREQS_Sheet1.ShowRowSelector = True
        Me.sprREQS_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'frmPartsSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1145, 523)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmPartsSelect"
        Me.ShowIcon = False
        Me.Text = "MasterPartsSelect"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.sprREQS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprREQS_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnClose As Button
    Friend WithEvents Panel3 As Panel
    Friend WithEvents sprREQS As FarPoint.Win.Spread.FpSpread
    Friend WithEvents sprREQS_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtJump As TextBox
    Friend WithEvents lblParts As Label
    Friend WithEvents btnJump As Button
End Class
