Imports FarPoint.Win.Spread

' frmMain_HQS のレイアウト（コントロールの生成と配置）。宣言は frmMain_HQS.vb と .N.Designer.vb / .2.vb にある。
' The layout of frmMain_HQS: creates each declared control, names it, puts it in its parent and
' builds the spreads with the sheets, column counts and header rows that the tab modules fill.
Partial Public Class frmMain_HQS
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnMasterMenu = New System.Windows.Forms.Button()
        Me.btnMasterPreview = New System.Windows.Forms.Button()
        Me.btnMasterPrint = New System.Windows.Forms.Button()
        Me.btnMasterDelete = New System.Windows.Forms.Button()
        Me.btnMasterAppend = New System.Windows.Forms.Button()
        Me.btnMasterModify = New System.Windows.Forms.Button()
        Me.lblMasterSHIP = New System.Windows.Forms.Label()
        Me.tabMasterList = New System.Windows.Forms.TabControl()
        Me.tabEquip = New System.Windows.Forms.TabPage()
        Me.sprMasterEquip = New FarPoint.Win.Spread.FpSpread()
        Me.sprMasterEquip_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.tabStore = New System.Windows.Forms.TabPage()
        Me.sprMasterStore = New FarPoint.Win.Spread.FpSpread()
        Me.sprMasterStore_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.TabSupplier = New System.Windows.Forms.TabPage()
        Me.pnlDELIV = New System.Windows.Forms.Panel()
        Me.dtptDELIVDate = New System.Windows.Forms.MaskedTextBox()
        Me.txtlDELIVMadeBy = New System.Windows.Forms.Label()
        Me.txtlDELIVMadeOn = New System.Windows.Forms.Label()
        Me.lblDELIVMadeBy = New System.Windows.Forms.Label()
        Me.txtDELIVPort = New System.Windows.Forms.TextBox()
        Me.lblDELIVMadeOn = New System.Windows.Forms.Label()
        Me.lblDELIVPort = New System.Windows.Forms.Label()
        Me.dtpDELIVDate = New System.Windows.Forms.DateTimePicker()
        Me.lblDELIVDate = New System.Windows.Forms.Label()
        Me.lblDELIVTitle = New System.Windows.Forms.Label()
        Me.btnDELIVMenu = New System.Windows.Forms.Button()
        Me.btnDELIVPreview = New System.Windows.Forms.Button()
        Me.btnDELIVPrint = New System.Windows.Forms.Button()
        Me.btnDELIVSelDate = New System.Windows.Forms.Button()
        Me.lblDELIVSHIP = New System.Windows.Forms.Label()
        Me.sprDELIV = New FarPoint.Win.Spread.FpSpread()
        Me.sprDELIV_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.sprMasterSupplier = New FarPoint.Win.Spread.FpSpread()
        Me.sprMasterSupplier_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.btnHistoryDetail = New System.Windows.Forms.Button()
        Me.btnDELIVDetail = New System.Windows.Forms.Button()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.txtlREQSAssessBy = New System.Windows.Forms.Label()
        Me.txtlREQSAssessOn = New System.Windows.Forms.Label()
        Me.lblREQSAssessBy = New System.Windows.Forms.Label()
        Me.lblREQSAssessOn = New System.Windows.Forms.Label()
        Me.lblDELIVRequisitionNo = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblHISTORYGTotal = New System.Windows.Forms.Label()
        Me.lbltHISTORYGTotal = New System.Windows.Forms.Label()
        Me.btnUpload = New System.Windows.Forms.Button()
        Me.cmbDELIVREQSNo = New System.Windows.Forms.ComboBox()
        Me.pnlREQS = New System.Windows.Forms.Panel()
        Me.dtptREQSDelvDateTo = New System.Windows.Forms.MaskedTextBox()
        Me.dtptREQSDelvDateFrom = New System.Windows.Forms.MaskedTextBox()
        Me.btnREQSDetail = New System.Windows.Forms.Button()
        Me.txtlREQSMadeBy = New System.Windows.Forms.Label()
        Me.txtlREQSMadeOn = New System.Windows.Forms.Label()
        Me.lblREQSMadeBy = New System.Windows.Forms.Label()
        Me.dtpREQSDelvDateTo = New System.Windows.Forms.DateTimePicker()
        Me.lblPartsDelvDateSepa = New System.Windows.Forms.Label()
        Me.cmbREQSCodeNo = New System.Windows.Forms.ComboBox()
        Me.txtREQSRemark = New System.Windows.Forms.TextBox()
        Me.lblREQSRemark = New System.Windows.Forms.Label()
        Me.txtREQSNo = New System.Windows.Forms.TextBox()
        Me.lblREQSNo = New System.Windows.Forms.Label()
        Me.lblREQSCodeNo = New System.Windows.Forms.Label()
        Me.txtREQSDelivPort = New System.Windows.Forms.TextBox()
        Me.lblREQSMadeOn = New System.Windows.Forms.Label()
        Me.lblREQSDelivPort = New System.Windows.Forms.Label()
        Me.lblPartsDelvDate = New System.Windows.Forms.Label()
        Me.lblREQSTitle = New System.Windows.Forms.Label()
        Me.btnREQSMenu = New System.Windows.Forms.Button()
        Me.btnREQSPreview = New System.Windows.Forms.Button()
        Me.btnREQSPrint = New System.Windows.Forms.Button()
        Me.lblOrderSHIP = New System.Windows.Forms.Label()
        Me.chkREQSDockUse = New System.Windows.Forms.CheckBox()
        Me.optREQSRoutine = New System.Windows.Forms.RadioButton()
        Me.optREQSUrgent = New System.Windows.Forms.RadioButton()
        Me.dtpREQSDelvDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.sprORDERAssess = New FarPoint.Win.Spread.FpSpread()
        Me.sprORDERAssess_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.btnREQSSelNo = New System.Windows.Forms.Button()
        Me.lblXlsREQS = New System.Windows.Forms.Label()
        Me.btnExportXls = New System.Windows.Forms.Button()
        Me.btnImportXls = New System.Windows.Forms.Button()
        Me.lblShip = New System.Windows.Forms.Label()
        Me.pnlPARTS = New System.Windows.Forms.Panel()
        Me.lblPartsTitle = New System.Windows.Forms.Label()
        Me.btnPartsMenu = New System.Windows.Forms.Button()
        Me.btnPartsPreview = New System.Windows.Forms.Button()
        Me.btnPartsPrint = New System.Windows.Forms.Button()
        Me.btnPartsFilter = New System.Windows.Forms.Button()
        Me.btnPartsModify = New System.Windows.Forms.Button()
        Me.sprHISTORY = New FarPoint.Win.Spread.FpSpread()
        Me.sprHISTORY_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.sprSHIP = New FarPoint.Win.Spread.FpSpread()
        Me.sprSHIP_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.sprORDEROrder = New FarPoint.Win.Spread.FpSpread()
        Me.SheetView1 = New FarPoint.Win.Spread.SheetView()
        Me.sprAnnualRep = New FarPoint.Win.Spread.FpSpread()
        Me.sprAnnualRep_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.btnShipDelete = New System.Windows.Forms.Button()
        Me.btnShipModify = New System.Windows.Forms.Button()
        Me.btnShipAppend = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.stsDBSIZE = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabMenu = New System.Windows.Forms.TabPage()
        Me.tabORDR = New System.Windows.Forms.TabPage()
        Me.tabDELIV = New System.Windows.Forms.TabPage()
        Me.tabParts = New System.Windows.Forms.TabPage()
        Me.tabHistory = New System.Windows.Forms.TabPage()
        Me.tabARPT = New System.Windows.Forms.TabPage()
        Me.tabMaster = New System.Windows.Forms.TabPage()
        Me.pnlMenu1 = New System.Windows.Forms.Panel()
        Me.lblCMark = New System.Windows.Forms.Label()
        Me.grpMenu5 = New System.Windows.Forms.GroupBox()
        Me.pictMenu4 = New System.Windows.Forms.PictureBox()
        Me.pictMenu6 = New System.Windows.Forms.PictureBox()
        Me.pictMenu5 = New System.Windows.Forms.PictureBox()
        Me.btnInpuAssessQty = New System.Windows.Forms.Button()
        Me.btnRqstQuot = New System.Windows.Forms.Button()
        Me.btnMakeOrderSheet = New System.Windows.Forms.Button()
        Me.pictMenuNote = New System.Windows.Forms.PictureBox()
        Me.lblMenuNote = New System.Windows.Forms.Label()
        Me.pnlMenu2 = New System.Windows.Forms.Panel()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnMenuPrv = New System.Windows.Forms.Button()
        Me.btnMenuPRT = New System.Windows.Forms.Button()
        Me.grpDEPT = New System.Windows.Forms.GroupBox()
        Me.optDeptDECK = New System.Windows.Forms.RadioButton()
        Me.optDeptENG = New System.Windows.Forms.RadioButton()
        Me.pnlMenu3 = New System.Windows.Forms.Panel()
        Me.grpIMPEXPH = New System.Windows.Forms.GroupBox()
        Me.pnlIMPEXPH = New System.Windows.Forms.Panel()
        Me.sprIMPEXPH = New FarPoint.Win.Spread.FpSpread()
        Me.sprIMPEXPH_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblIEHReccnt = New System.Windows.Forms.Label()
        Me.pnlMenu4 = New System.Windows.Forms.Panel()
        Me.grpMenu6 = New System.Windows.Forms.GroupBox()
        Me.btnBackupRestore = New System.Windows.Forms.Button()
        Me.btnReviewHistory = New System.Windows.Forms.Button()
        Me.btnCTRL = New System.Windows.Forms.Button()
        Me.btnUpdateMaster = New System.Windows.Forms.Button()
        Me.btnPASSWD = New System.Windows.Forms.Button()
        Me.btnReviewParts = New System.Windows.Forms.Button()
        Me.grpMenu3 = New System.Windows.Forms.GroupBox()
        Me.pictMenu2 = New System.Windows.Forms.PictureBox()
        Me.btnImportARPT = New System.Windows.Forms.Button()
        Me.btnReviewARPT = New System.Windows.Forms.Button()
        Me.grpMenu4 = New System.Windows.Forms.GroupBox()
        Me.pictMenu3 = New System.Windows.Forms.PictureBox()
        Me.btnImportDELIV = New System.Windows.Forms.Button()
        Me.btnReviewDELIV = New System.Windows.Forms.Button()
        Me.btnExportREQS = New System.Windows.Forms.Button()
        Me.pictMenu1 = New System.Windows.Forms.PictureBox()
        Me.btnImportREQS = New System.Windows.Forms.Button()
        Me.tabORDER = New System.Windows.Forms.TabControl()
        Me.tabAssess = New System.Windows.Forms.TabPage()
        Me.tabQuotation = New System.Windows.Forms.TabPage()
        Me.tabOrder2 = New System.Windows.Forms.TabPage()
        Me.btnORDERComplete = New System.Windows.Forms.Button()
        Me.btnCSVOut = New System.Windows.Forms.Button()
        Me.lblGotoMARS = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lblSHIPView = New System.Windows.Forms.Label()
        Me.rbtnSHIPdisp1 = New System.Windows.Forms.RadioButton()
        Me.rbtnSHIPdisp2 = New System.Windows.Forms.RadioButton()
        Me.btnSHIPSERV = New System.Windows.Forms.Button()
        Me.btnMasterExcel = New System.Windows.Forms.Button()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnHISTORYExcel = New System.Windows.Forms.Button()
        Me.btnAddTemp = New System.Windows.Forms.Button()
        Me.btnMasterSelect = New System.Windows.Forms.Button()
        Me.lblAddOParts = New System.Windows.Forms.Label()
        Me.btnPartsDelete = New System.Windows.Forms.Button()
        Me.btnPartsAppend = New System.Windows.Forms.Button()
        Me.chkHQSAdding = New System.Windows.Forms.CheckBox()
        Me.tabIHM = New System.Windows.Forms.TabPage()
        Me.pnlIHM = New System.Windows.Forms.Panel()
        Me.btnIHMFilter = New System.Windows.Forms.Button()
        Me.lblIHMSHIP = New System.Windows.Forms.Label()
        Me.lblIHMtitle = New System.Windows.Forms.Label()
        Me.btnIHMDPD = New System.Windows.Forms.Button()
        Me.optIHMPartⅢ_4 = New System.Windows.Forms.RadioButton()
        Me.optIHMPartⅠ_3 = New System.Windows.Forms.RadioButton()
        Me.optIHMPartⅡ_1 = New System.Windows.Forms.RadioButton()
        Me.optIHMPartⅢ_1 = New System.Windows.Forms.RadioButton()
        Me.optIHMPartⅢ_3 = New System.Windows.Forms.RadioButton()
        Me.optIHMPartⅢ_2 = New System.Windows.Forms.RadioButton()
        Me.lblIHMPartⅠ = New System.Windows.Forms.Label()
        Me.lblIHMPartⅡ = New System.Windows.Forms.Label()
        Me.lblIHMPartⅢ = New System.Windows.Forms.Label()
        Me.btnIHMExcel = New System.Windows.Forms.Button()
        Me.btnIHMMenu = New System.Windows.Forms.Button()
        Me.btnIHMPreview = New System.Windows.Forms.Button()
        Me.btnIHMPrint = New System.Windows.Forms.Button()
        Me.optIHMPartⅠ_2 = New System.Windows.Forms.RadioButton()
        Me.optIHMPartⅠ_1 = New System.Windows.Forms.RadioButton()
        Me.sprIHM = New FarPoint.Win.Spread.FpSpread()
        Me.sprIHM_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.txtOrderNo = New System.Windows.Forms.TextBox()
        Me.lblOrderNo = New System.Windows.Forms.Label()
        Me.cmbDELIVOrderNo = New System.Windows.Forms.ComboBox()
        Me.lblDELIVOrderNo = New System.Windows.Forms.Label()
        Me.sprORDERQuotation = New FarPoint.Win.Spread.FpSpread()
        Me.sprORDERQuotation_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.btnPartsSerch = New System.Windows.Forms.Button()
        Me.btnPartsDetail = New System.Windows.Forms.Button()
        Me.btnPartsConfirm = New System.Windows.Forms.Button()
        Me.lblPartsConfirm = New System.Windows.Forms.Label()
        Me.lblPartsSHIP = New System.Windows.Forms.Label()
        Me.grpPartsView = New System.Windows.Forms.GroupBox()
        Me.pnlPartsView = New System.Windows.Forms.FlowLayoutPanel()
        Me.optPartsAll = New System.Windows.Forms.RadioButton()
        Me.optPartsST = New System.Windows.Forms.RadioButton()
        Me.optPartsUndlv = New System.Windows.Forms.RadioButton()
        Me.sprParts = New FarPoint.Win.Spread.FpSpread()
        Me.sprParts_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlHISTORY = New System.Windows.Forms.Panel()
        Me.lblHISTORYPeriodTo = New System.Windows.Forms.Label()
        Me.lblHISTORYPeriodFrom = New System.Windows.Forms.Label()
        Me.lblHISTORYPeriodSepa_STP = New System.Windows.Forms.Label()
        Me.btnHISTORYPeriod = New System.Windows.Forms.Button()
        Me.lblHISTORYTitle = New System.Windows.Forms.Label()
        Me.btnHISTORYMenu = New System.Windows.Forms.Button()
        Me.btnHISTORYPreview = New System.Windows.Forms.Button()
        Me.btnHISTORYPrint = New System.Windows.Forms.Button()
        Me.btnHISTORYFilter = New System.Windows.Forms.Button()
        Me.btnHISTORYSearch = New System.Windows.Forms.Button()
        Me.lblHISTORYSHIP = New System.Windows.Forms.Label()
        Me.glpHISTORYView = New System.Windows.Forms.GroupBox()
        Me.pnlHISTORYView = New System.Windows.Forms.FlowLayoutPanel()
        Me.optHISTORYCsmd = New System.Windows.Forms.RadioButton()
        Me.optHISTORYReqs = New System.Windows.Forms.RadioButton()
        Me.optHISTORYDeliv = New System.Windows.Forms.RadioButton()
        Me.pnlARPT = New System.Windows.Forms.Panel()
        Me.btnARPTDetail = New System.Windows.Forms.Button()
        Me.lbltARPTMadeBy = New System.Windows.Forms.Label()
        Me.lbltARPTMadeOn = New System.Windows.Forms.Label()
        Me.lblARPTMadeBy = New System.Windows.Forms.Label()
        Me.lblARPTMadeOn = New System.Windows.Forms.Label()
        Me.lblARPTPeriodTo = New System.Windows.Forms.Label()
        Me.lblARPTPeriodFrom = New System.Windows.Forms.Label()
        Me.lblARPTPeriodSepa = New System.Windows.Forms.Label()
        Me.btnARPTPeriod = New System.Windows.Forms.Button()
        Me.lblARPTTitle = New System.Windows.Forms.Label()
        Me.btnARPTMenu = New System.Windows.Forms.Button()
        Me.btnARPTPreview = New System.Windows.Forms.Button()
        Me.btnARPTPrint = New System.Windows.Forms.Button()
        Me.btnARPTFilter = New System.Windows.Forms.Button()
        Me.btnARPTSearch = New System.Windows.Forms.Button()
        Me.lblARPTSHIP = New System.Windows.Forms.Label()
        Me.pnlARPTGTotal = New System.Windows.Forms.Panel()
        Me.lblARPTGTotal = New System.Windows.Forms.Label()
        Me.lbltARPTGTotal = New System.Windows.Forms.Label()
        Me.pnlMaster = New System.Windows.Forms.Panel()
        Me.btnDetail = New System.Windows.Forms.Button()
        Me.lblMASTERTitle = New System.Windows.Forms.Label()
        CType(Me.sprMasterEquip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprMasterEquip_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprMasterStore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprMasterStore_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprDELIV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprDELIV_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprMasterSupplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprMasterSupplier_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprORDERAssess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprORDERAssess_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprHISTORY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprHISTORY_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprSHIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprSHIP_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprORDEROrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SheetView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprAnnualRep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprAnnualRep_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprIMPEXPH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprIMPEXPH_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprIHM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprIHM_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprORDERQuotation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprORDERQuotation_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprParts_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMasterList.SuspendLayout()
        Me.tabEquip.SuspendLayout()
        Me.tabStore.SuspendLayout()
        Me.TabSupplier.SuspendLayout()
        Me.pnlDELIV.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlREQS.SuspendLayout()
        Me.pnlPARTS.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tabMenu.SuspendLayout()
        Me.tabORDR.SuspendLayout()
        Me.tabDELIV.SuspendLayout()
        Me.tabParts.SuspendLayout()
        Me.tabHistory.SuspendLayout()
        Me.tabARPT.SuspendLayout()
        Me.tabMaster.SuspendLayout()
        Me.pnlMenu1.SuspendLayout()
        Me.grpMenu5.SuspendLayout()
        Me.pnlMenu2.SuspendLayout()
        Me.grpDEPT.SuspendLayout()
        Me.pnlMenu3.SuspendLayout()
        Me.grpIMPEXPH.SuspendLayout()
        Me.pnlIMPEXPH.SuspendLayout()
        Me.pnlMenu4.SuspendLayout()
        Me.grpMenu6.SuspendLayout()
        Me.grpMenu3.SuspendLayout()
        Me.grpMenu4.SuspendLayout()
        Me.tabORDER.SuspendLayout()
        Me.tabAssess.SuspendLayout()
        Me.tabQuotation.SuspendLayout()
        Me.tabOrder2.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.tabIHM.SuspendLayout()
        Me.pnlIHM.SuspendLayout()
        Me.grpPartsView.SuspendLayout()
        Me.pnlPartsView.SuspendLayout()
        Me.pnlHISTORY.SuspendLayout()
        Me.glpHISTORYView.SuspendLayout()
        Me.pnlHISTORYView.SuspendLayout()
        Me.pnlARPT.SuspendLayout()
        Me.pnlARPTGTotal.SuspendLayout()
        Me.pnlMaster.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabMain})
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Name = "pnlMain"
        '
        'tabMain
        '
        Me.tabMain.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabMenu, Me.tabORDR, Me.tabDELIV, Me.tabParts, Me.tabHistory, Me.tabARPT, Me.tabMaster, Me.tabIHM})
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Name = "tabMain"
        '
        'tabMenu
        '
        Me.tabMenu.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlMenu3, Me.pnlMenu1, Me.pnlMenu4, Me.pnlMenu2})
        Me.tabMenu.Name = "tabMenu"
        Me.tabMenu.Text = "Menu"
        Me.tabMenu.UseVisualStyleBackColor = True
        '
        'pnlMenu3
        '
        Me.pnlMenu3.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpIMPEXPH})
        Me.pnlMenu3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMenu3.Name = "pnlMenu3"
        '
        'grpIMPEXPH
        '
        Me.grpIMPEXPH.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlIMPEXPH, Me.lblIEHReccnt})
        Me.grpIMPEXPH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpIMPEXPH.Name = "grpIMPEXPH"
        Me.grpIMPEXPH.Text = "Import and Export History"
        Me.grpIMPEXPH.Padding = New System.Windows.Forms.Padding(6)
        '
        'pnlIMPEXPH
        '
        Me.pnlIMPEXPH.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprIMPEXPH})
        Me.pnlIMPEXPH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlIMPEXPH.Name = "pnlIMPEXPH"
        '
        'sprIMPEXPH
        '
        Me.sprIMPEXPH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprIMPEXPH.Name = "sprIMPEXPH"
        Me.sprIMPEXPH.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprIMPEXPH_Sheet1})
        Me.sprIMPEXPH.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'sprIMPEXPH_Sheet1
        '
        Me.sprIMPEXPH_Sheet1.Reset()
        Me.sprIMPEXPH_Sheet1.SheetName = "Sheet1"
        Me.sprIMPEXPH_Sheet1.ColumnCount = 8
        Me.sprIMPEXPH_Sheet1.ColumnHeader.RowCount = 2
        Me.sprIMPEXPH_Sheet1.RowCount = 0
        Me.sprIMPEXPH_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprIMPEXPH_Sheet1.Columns.Get(0).Width = 80!
        Me.sprIMPEXPH_Sheet1.Columns.Get(1).Width = 80!
        Me.sprIMPEXPH_Sheet1.Columns.Get(2).Width = 80!
        Me.sprIMPEXPH_Sheet1.Columns.Get(3).Width = 80!
        Me.sprIMPEXPH_Sheet1.Columns.Get(4).Width = 80!
        Me.sprIMPEXPH_Sheet1.Columns.Get(5).Width = 80!
        Me.sprIMPEXPH_Sheet1.Columns.Get(6).Width = 50!
        Me.sprIMPEXPH_Sheet1.Columns.Get(7).Width = 60!
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Data Import/Export Date"
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Requisition Period"
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Delivery Period"
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Master" & vbCrLf & "Data"
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Send" & vbCrLf & "Status"
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "Import"
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "Export"
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "From"
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "To"
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "From"
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "To"
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(0, 0).ColumnSpan = 2
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 2
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(0, 4).ColumnSpan = 2
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(0, 6).RowSpan = 2
        Me.sprIMPEXPH_Sheet1.ColumnHeader.Cells.Get(0, 7).RowSpan = 2
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprIMPEXPH_Sheet1.Columns.Get(6).CellType = CheckBoxCellType1
        Me.sprIMPEXPH_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprIMPEXPH_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'lblIEHReccnt
        '
        Me.lblIEHReccnt.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblIEHReccnt.Size = New System.Drawing.Size(800, 20)
        Me.lblIEHReccnt.Name = "lblIEHReccnt"
        Me.lblIEHReccnt.Text = "0 / 0"
        '
        'pnlMenu1
        '
        Me.pnlMenu1.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblShip, Me.btnShipAppend, Me.btnShipModify, Me.btnShipDelete, Me.Panel6, Me.btnSHIPSERV, Me.lblCMark, Me.pictMenuNote, Me.lblMenuNote, Me.lblGotoMARS, Me.sprSHIP})
        Me.pnlMenu1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMenu1.Size = New System.Drawing.Size(800, 220)
        Me.pnlMenu1.Name = "pnlMenu1"
        '
        'lblShip
        '
        Me.lblShip.Location = New System.Drawing.Point(6, 6)
        Me.lblShip.Size = New System.Drawing.Size(60, 24)
        Me.lblShip.Name = "lblShip"
        Me.lblShip.Text = "Ship"
        '
        'btnShipAppend
        '
        Me.btnShipAppend.Location = New System.Drawing.Point(70, 6)
        Me.btnShipAppend.Size = New System.Drawing.Size(80, 24)
        Me.btnShipAppend.Name = "btnShipAppend"
        Me.btnShipAppend.Text = "Append"
        '
        'btnShipModify
        '
        Me.btnShipModify.Location = New System.Drawing.Point(154, 6)
        Me.btnShipModify.Size = New System.Drawing.Size(80, 24)
        Me.btnShipModify.Name = "btnShipModify"
        Me.btnShipModify.Text = "Modify"
        '
        'btnShipDelete
        '
        Me.btnShipDelete.Location = New System.Drawing.Point(238, 6)
        Me.btnShipDelete.Size = New System.Drawing.Size(80, 24)
        Me.btnShipDelete.Name = "btnShipDelete"
        Me.btnShipDelete.Text = "Delete"
        '
        'Panel6
        '
        Me.Panel6.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblSHIPView, Me.rbtnSHIPdisp1, Me.rbtnSHIPdisp2})
        Me.Panel6.Location = New System.Drawing.Point(322, 6)
        Me.Panel6.Size = New System.Drawing.Size(230, 26)
        Me.Panel6.Name = "Panel6"
        '
        'lblSHIPView
        '
        Me.lblSHIPView.Location = New System.Drawing.Point(2, 1)
        Me.lblSHIPView.Size = New System.Drawing.Size(50, 24)
        Me.lblSHIPView.Name = "lblSHIPView"
        Me.lblSHIPView.Text = "View"
        '
        'rbtnSHIPdisp1
        '
        Me.rbtnSHIPdisp1.Location = New System.Drawing.Point(56, 1)
        Me.rbtnSHIPdisp1.Size = New System.Drawing.Size(70, 24)
        Me.rbtnSHIPdisp1.Name = "rbtnSHIPdisp1"
        Me.rbtnSHIPdisp1.Text = "All"
        '
        'rbtnSHIPdisp2
        '
        Me.rbtnSHIPdisp2.Location = New System.Drawing.Point(130, 1)
        Me.rbtnSHIPdisp2.Size = New System.Drawing.Size(90, 24)
        Me.rbtnSHIPdisp2.Name = "rbtnSHIPdisp2"
        Me.rbtnSHIPdisp2.Text = "Selected"
        '
        'btnSHIPSERV
        '
        Me.btnSHIPSERV.Location = New System.Drawing.Point(556, 6)
        Me.btnSHIPSERV.Size = New System.Drawing.Size(90, 24)
        Me.btnSHIPSERV.Name = "btnSHIPSERV"
        Me.btnSHIPSERV.Text = "SHIPSERV"
        '
        'lblCMark
        '
        Me.lblCMark.Location = New System.Drawing.Point(650, 6)
        Me.lblCMark.Size = New System.Drawing.Size(20, 24)
        Me.lblCMark.Name = "lblCMark"
        Me.lblCMark.Text = "*"
        '
        'pictMenuNote
        '
        Me.pictMenuNote.Location = New System.Drawing.Point(674, 6)
        Me.pictMenuNote.Size = New System.Drawing.Size(20, 20)
        Me.pictMenuNote.Name = "pictMenuNote"
        Me.pictMenuNote.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblMenuNote
        '
        Me.lblMenuNote.Location = New System.Drawing.Point(698, 6)
        Me.lblMenuNote.Size = New System.Drawing.Size(420, 24)
        Me.lblMenuNote.Name = "lblMenuNote"
        Me.lblMenuNote.Text = "If the mark is in this column, click it to show the list of stock parts that are short."
        '
        'lblGotoMARS
        '
        Me.lblGotoMARS.Location = New System.Drawing.Point(1122, 6)
        Me.lblGotoMARS.Size = New System.Drawing.Size(20, 24)
        Me.lblGotoMARS.Name = "lblGotoMARS"
        Me.lblGotoMARS.Text = ""
        '
        'sprSHIP
        '
        Me.sprSHIP.Location = New System.Drawing.Point(6, 34)
        Me.sprSHIP.Size = New System.Drawing.Size(700, 180)
        Me.sprSHIP.Name = "sprSHIP"
        Me.sprSHIP.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprSHIP_Sheet1})
        Me.sprSHIP.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'sprSHIP_Sheet1
        '
        Me.sprSHIP_Sheet1.Reset()
        Me.sprSHIP_Sheet1.SheetName = "Sheet1"
        Me.sprSHIP_Sheet1.ColumnCount = 10
        Me.sprSHIP_Sheet1.ColumnHeader.RowCount = 1
        Me.sprSHIP_Sheet1.RowCount = 0
        Me.sprSHIP_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprSHIP_Sheet1.Columns.Get(0).Width = 20!
        Me.sprSHIP_Sheet1.Columns.Get(1).Width = 170!
        Me.sprSHIP_Sheet1.Columns.Get(2).Width = 60!
        Me.sprSHIP_Sheet1.Columns.Get(3).Width = 80!
        Me.sprSHIP_Sheet1.Columns.Get(4).Width = 40!
        Me.sprSHIP_Sheet1.Columns.Get(5).Width = 40!
        Me.sprSHIP_Sheet1.Columns.Get(6).Width = 40!
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = " "
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Ship Name"
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Code"
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Delivered"
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "*"
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Import"
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Supplier"
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "SHIP_ID"
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Code2"
        Me.sprSHIP_Sheet1.Columns.Get(7).Visible = False
        Me.sprSHIP_Sheet1.Columns.Get(8).Visible = False
        Me.sprSHIP_Sheet1.Columns.Get(9).Visible = False
        Me.sprSHIP_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprSHIP_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlMenu4
        '
        Me.pnlMenu4.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpMenu5, Me.grpMenu4, Me.grpMenu3, Me.grpMenu6})
        Me.pnlMenu4.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlMenu4.Size = New System.Drawing.Size(300, 300)
        Me.pnlMenu4.Name = "pnlMenu4"
        '
        'grpMenu5
        '
        Me.grpMenu5.Controls.AddRange(New System.Windows.Forms.Control() {Me.pictMenu1, Me.btnImportREQS, Me.pictMenu4, Me.btnInpuAssessQty, Me.pictMenu5, Me.btnRqstQuot, Me.pictMenu6, Me.btnMakeOrderSheet, Me.btnExportREQS})
        Me.grpMenu5.Location = New System.Drawing.Point(4, 4)
        Me.grpMenu5.Size = New System.Drawing.Size(292, 196)
        Me.grpMenu5.Name = "grpMenu5"
        Me.grpMenu5.Text = "When Requisition Data is Received"
        '
        'pictMenu1
        '
        Me.pictMenu1.Location = New System.Drawing.Point(8, 20)
        Me.pictMenu1.Size = New System.Drawing.Size(20, 20)
        Me.pictMenu1.Name = "pictMenu1"
        Me.pictMenu1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnImportREQS
        '
        Me.btnImportREQS.Location = New System.Drawing.Point(32, 20)
        Me.btnImportREQS.Size = New System.Drawing.Size(250, 24)
        Me.btnImportREQS.Name = "btnImportREQS"
        Me.btnImportREQS.Text = "Import Data"
        '
        'pictMenu4
        '
        Me.pictMenu4.Location = New System.Drawing.Point(8, 52)
        Me.pictMenu4.Size = New System.Drawing.Size(20, 20)
        Me.pictMenu4.Name = "pictMenu4"
        Me.pictMenu4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnInpuAssessQty
        '
        Me.btnInpuAssessQty.Location = New System.Drawing.Point(32, 52)
        Me.btnInpuAssessQty.Size = New System.Drawing.Size(250, 24)
        Me.btnInpuAssessQty.Name = "btnInpuAssessQty"
        Me.btnInpuAssessQty.Text = "Input Assessed Quantity"
        '
        'pictMenu5
        '
        Me.pictMenu5.Location = New System.Drawing.Point(8, 84)
        Me.pictMenu5.Size = New System.Drawing.Size(20, 20)
        Me.pictMenu5.Name = "pictMenu5"
        Me.pictMenu5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnRqstQuot
        '
        Me.btnRqstQuot.Location = New System.Drawing.Point(32, 84)
        Me.btnRqstQuot.Size = New System.Drawing.Size(250, 24)
        Me.btnRqstQuot.Name = "btnRqstQuot"
        Me.btnRqstQuot.Text = "Request Quotation"
        '
        'pictMenu6
        '
        Me.pictMenu6.Location = New System.Drawing.Point(8, 116)
        Me.pictMenu6.Size = New System.Drawing.Size(20, 20)
        Me.pictMenu6.Name = "pictMenu6"
        Me.pictMenu6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnMakeOrderSheet
        '
        Me.btnMakeOrderSheet.Location = New System.Drawing.Point(32, 116)
        Me.btnMakeOrderSheet.Size = New System.Drawing.Size(250, 24)
        Me.btnMakeOrderSheet.Name = "btnMakeOrderSheet"
        Me.btnMakeOrderSheet.Text = "Make Order Sheet"
        '
        'btnExportREQS
        '
        Me.btnExportREQS.Location = New System.Drawing.Point(32, 148)
        Me.btnExportREQS.Size = New System.Drawing.Size(250, 24)
        Me.btnExportREQS.Name = "btnExportREQS"
        Me.btnExportREQS.Text = "Export Data"
        '
        'grpMenu4
        '
        Me.grpMenu4.Controls.AddRange(New System.Windows.Forms.Control() {Me.pictMenu3, Me.btnImportDELIV, Me.btnReviewDELIV})
        Me.grpMenu4.Location = New System.Drawing.Point(4, 204)
        Me.grpMenu4.Size = New System.Drawing.Size(292, 90)
        Me.grpMenu4.Name = "grpMenu4"
        Me.grpMenu4.Text = "When Delivery Data is Received"
        '
        'pictMenu3
        '
        Me.pictMenu3.Location = New System.Drawing.Point(8, 20)
        Me.pictMenu3.Size = New System.Drawing.Size(20, 20)
        Me.pictMenu3.Name = "pictMenu3"
        Me.pictMenu3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnImportDELIV
        '
        Me.btnImportDELIV.Location = New System.Drawing.Point(32, 20)
        Me.btnImportDELIV.Size = New System.Drawing.Size(250, 24)
        Me.btnImportDELIV.Name = "btnImportDELIV"
        Me.btnImportDELIV.Text = "Import Data"
        '
        'btnReviewDELIV
        '
        Me.btnReviewDELIV.Location = New System.Drawing.Point(32, 52)
        Me.btnReviewDELIV.Size = New System.Drawing.Size(250, 24)
        Me.btnReviewDELIV.Name = "btnReviewDELIV"
        Me.btnReviewDELIV.Text = "Review Delivery List"
        '
        'grpMenu3
        '
        Me.grpMenu3.Controls.AddRange(New System.Windows.Forms.Control() {Me.pictMenu2, Me.btnImportARPT, Me.btnReviewARPT})
        Me.grpMenu3.Location = New System.Drawing.Point(4, 298)
        Me.grpMenu3.Size = New System.Drawing.Size(292, 90)
        Me.grpMenu3.Name = "grpMenu3"
        Me.grpMenu3.Text = "When Annual Report is Received"
        '
        'pictMenu2
        '
        Me.pictMenu2.Location = New System.Drawing.Point(8, 20)
        Me.pictMenu2.Size = New System.Drawing.Size(20, 20)
        Me.pictMenu2.Name = "pictMenu2"
        Me.pictMenu2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnImportARPT
        '
        Me.btnImportARPT.Location = New System.Drawing.Point(32, 20)
        Me.btnImportARPT.Size = New System.Drawing.Size(250, 24)
        Me.btnImportARPT.Name = "btnImportARPT"
        Me.btnImportARPT.Text = "Import Data"
        '
        'btnReviewARPT
        '
        Me.btnReviewARPT.Location = New System.Drawing.Point(32, 52)
        Me.btnReviewARPT.Size = New System.Drawing.Size(250, 24)
        Me.btnReviewARPT.Name = "btnReviewARPT"
        Me.btnReviewARPT.Text = "Review Annual Report"
        '
        'grpMenu6
        '
        Me.grpMenu6.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnReviewParts, Me.btnUpdateMaster, Me.btnReviewHistory, Me.btnPASSWD, Me.btnCTRL, Me.btnBackupRestore})
        Me.grpMenu6.Location = New System.Drawing.Point(4, 392)
        Me.grpMenu6.Size = New System.Drawing.Size(292, 214)
        Me.grpMenu6.Name = "grpMenu6"
        Me.grpMenu6.Text = "Supplementary Functions"
        '
        'btnReviewParts
        '
        Me.btnReviewParts.Location = New System.Drawing.Point(8, 20)
        Me.btnReviewParts.Size = New System.Drawing.Size(274, 24)
        Me.btnReviewParts.Name = "btnReviewParts"
        Me.btnReviewParts.Text = "Review Parts List"
        '
        'btnUpdateMaster
        '
        Me.btnUpdateMaster.Location = New System.Drawing.Point(8, 52)
        Me.btnUpdateMaster.Size = New System.Drawing.Size(274, 24)
        Me.btnUpdateMaster.Name = "btnUpdateMaster"
        Me.btnUpdateMaster.Text = "Check / Update Master Data"
        '
        'btnReviewHistory
        '
        Me.btnReviewHistory.Location = New System.Drawing.Point(8, 84)
        Me.btnReviewHistory.Size = New System.Drawing.Size(274, 24)
        Me.btnReviewHistory.Name = "btnReviewHistory"
        Me.btnReviewHistory.Text = "Review History"
        '
        'btnPASSWD
        '
        Me.btnPASSWD.Location = New System.Drawing.Point(8, 116)
        Me.btnPASSWD.Size = New System.Drawing.Size(274, 24)
        Me.btnPASSWD.Name = "btnPASSWD"
        Me.btnPASSWD.Text = "Change Password"
        '
        'btnCTRL
        '
        Me.btnCTRL.Location = New System.Drawing.Point(8, 148)
        Me.btnCTRL.Size = New System.Drawing.Size(274, 24)
        Me.btnCTRL.Name = "btnCTRL"
        Me.btnCTRL.Text = "Option Settings"
        '
        'btnBackupRestore
        '
        Me.btnBackupRestore.Location = New System.Drawing.Point(8, 180)
        Me.btnBackupRestore.Size = New System.Drawing.Size(274, 24)
        Me.btnBackupRestore.Name = "btnBackupRestore"
        Me.btnBackupRestore.Text = "Database Backup and Restore"
        '
        'pnlMenu2
        '
        Me.pnlMenu2.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpDEPT, Me.btnMenuPRT, Me.btnMenuPrv, Me.btnUpload, Me.btnCSVOut, Me.btnEnd})
        Me.pnlMenu2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMenu2.Size = New System.Drawing.Size(800, 56)
        Me.pnlMenu2.Name = "pnlMenu2"
        '
        'grpDEPT
        '
        Me.grpDEPT.Controls.AddRange(New System.Windows.Forms.Control() {Me.optDeptDECK, Me.optDeptENG})
        Me.grpDEPT.Location = New System.Drawing.Point(6, 2)
        Me.grpDEPT.Size = New System.Drawing.Size(220, 44)
        Me.grpDEPT.Name = "grpDEPT"
        Me.grpDEPT.Text = "Department"
        '
        'optDeptDECK
        '
        Me.optDeptDECK.Location = New System.Drawing.Point(8, 16)
        Me.optDeptDECK.Size = New System.Drawing.Size(90, 24)
        Me.optDeptDECK.Name = "optDeptDECK"
        Me.optDeptDECK.Text = "Deck"
        '
        'optDeptENG
        '
        Me.optDeptENG.Location = New System.Drawing.Point(102, 16)
        Me.optDeptENG.Size = New System.Drawing.Size(90, 24)
        Me.optDeptENG.Name = "optDeptENG"
        Me.optDeptENG.Text = "Engine"
        '
        'btnMenuPRT
        '
        Me.btnMenuPRT.Location = New System.Drawing.Point(240, 12)
        Me.btnMenuPRT.Size = New System.Drawing.Size(90, 30)
        Me.btnMenuPRT.Name = "btnMenuPRT"
        Me.btnMenuPRT.Text = "Print"
        '
        'btnMenuPrv
        '
        Me.btnMenuPrv.Location = New System.Drawing.Point(334, 12)
        Me.btnMenuPrv.Size = New System.Drawing.Size(90, 30)
        Me.btnMenuPrv.Name = "btnMenuPrv"
        Me.btnMenuPrv.Text = "Preview"
        '
        'btnUpload
        '
        Me.btnUpload.Location = New System.Drawing.Point(428, 12)
        Me.btnUpload.Size = New System.Drawing.Size(100, 30)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Text = "Upload"
        '
        'btnCSVOut
        '
        Me.btnCSVOut.Location = New System.Drawing.Point(532, 12)
        Me.btnCSVOut.Size = New System.Drawing.Size(100, 30)
        Me.btnCSVOut.Name = "btnCSVOut"
        Me.btnCSVOut.Text = "CSV Output"
        '
        'btnEnd
        '
        Me.btnEnd.Location = New System.Drawing.Point(636, 12)
        Me.btnEnd.Size = New System.Drawing.Size(90, 30)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Text = "End"
        '
        'tabORDR
        '
        Me.tabORDR.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabORDER, Me.pnlREQS})
        Me.tabORDR.Name = "tabORDR"
        Me.tabORDR.Text = "Order Management"
        Me.tabORDR.UseVisualStyleBackColor = True
        '
        'tabORDER
        '
        Me.tabORDER.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabAssess, Me.tabQuotation, Me.tabOrder2})
        Me.tabORDER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabORDER.Name = "tabORDER"
        '
        'tabAssess
        '
        Me.tabAssess.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprORDERAssess})
        Me.tabAssess.Name = "tabAssess"
        Me.tabAssess.Text = "Assess"
        Me.tabAssess.UseVisualStyleBackColor = True
        '
        'sprORDERAssess
        '
        Me.sprORDERAssess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprORDERAssess.Name = "sprORDERAssess"
        Me.sprORDERAssess.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprORDERAssess_Sheet1})
        Me.sprORDERAssess.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'sprORDERAssess_Sheet1
        '
        Me.sprORDERAssess_Sheet1.Reset()
        Me.sprORDERAssess_Sheet1.SheetName = "Sheet1"
        Me.sprORDERAssess_Sheet1.ColumnCount = 29
        Me.sprORDERAssess_Sheet1.ColumnHeader.RowCount = 1
        Me.sprORDERAssess_Sheet1.RowCount = 0
        Me.sprORDERAssess_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprORDERAssess_Sheet1.Columns.Get(0).Width = 20!
        Me.sprORDERAssess_Sheet1.Columns.Get(1).Width = 70!
        Me.sprORDERAssess_Sheet1.Columns.Get(2).Width = 60!
        Me.sprORDERAssess_Sheet1.Columns.Get(3).Width = 150!
        Me.sprORDERAssess_Sheet1.Columns.Get(4).Width = 170!
        Me.sprORDERAssess_Sheet1.Columns.Get(5).Width = 20!
        Me.sprORDERAssess_Sheet1.Columns.Get(6).Width = 70!
        Me.sprORDERAssess_Sheet1.Columns.Get(7).Width = 90!
        Me.sprORDERAssess_Sheet1.Columns.Get(8).Width = 90!
        Me.sprORDERAssess_Sheet1.Columns.Get(9).Width = 40!
        Me.sprORDERAssess_Sheet1.Columns.Get(10).Width = 50!
        Me.sprORDERAssess_Sheet1.Columns.Get(11).Width = 55!
        Me.sprORDERAssess_Sheet1.Columns.Get(12).Width = 55!
        Me.sprORDERAssess_Sheet1.Columns.Get(13).Width = 55!
        Me.sprORDERAssess_Sheet1.Columns.Get(14).Width = 55!
        Me.sprORDERAssess_Sheet1.Columns.Get(15).Width = 55!
        Me.sprORDERAssess_Sheet1.Columns.Get(16).Width = 55!
        Me.sprORDERAssess_Sheet1.Columns.Get(17).Width = 90!
        Me.sprORDERAssess_Sheet1.Columns.Get(18).Width = 60!
        Me.sprORDERAssess_Sheet1.Columns.Get(19).Width = 150!
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Code"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Parts Code"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Equipment Name"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Parts Name"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Category"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Maker Code"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "DWG No."
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Unit"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Working"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "Standard" & vbCrLf & "Stock"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "On Hand"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "On Order"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "Required"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "Order"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "Assess"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "Item Code"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "Budget" & vbCrLf & "Code"
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "Remarks"
        Dim ButtonCellType1 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Me.sprORDERAssess_Sheet1.ColumnHeader.Cells.Get(0, 6).CellType = ButtonCellType1
        Me.sprORDERAssess_Sheet1.Columns.Get(20).Visible = False
        Me.sprORDERAssess_Sheet1.Columns.Get(21).Visible = False
        Me.sprORDERAssess_Sheet1.Columns.Get(22).Visible = False
        Me.sprORDERAssess_Sheet1.Columns.Get(23).Visible = False
        Me.sprORDERAssess_Sheet1.Columns.Get(24).Visible = False
        Me.sprORDERAssess_Sheet1.Columns.Get(25).Visible = False
        Me.sprORDERAssess_Sheet1.Columns.Get(26).Visible = False
        Me.sprORDERAssess_Sheet1.Columns.Get(27).Visible = False
        Me.sprORDERAssess_Sheet1.Columns.Get(28).Visible = False
        Me.sprORDERAssess_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprORDERAssess_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'tabQuotation
        '
        Me.tabQuotation.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprORDERQuotation})
        Me.tabQuotation.Name = "tabQuotation"
        Me.tabQuotation.Text = "Quotation"
        Me.tabQuotation.UseVisualStyleBackColor = True
        '
        'sprORDERQuotation
        '
        Me.sprORDERQuotation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprORDERQuotation.Name = "sprORDERQuotation"
        Me.sprORDERQuotation.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprORDERQuotation_Sheet1})
        Me.sprORDERQuotation.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'sprORDERQuotation_Sheet1
        '
        Me.sprORDERQuotation_Sheet1.Reset()
        Me.sprORDERQuotation_Sheet1.SheetName = "Sheet1"
        Me.sprORDERQuotation_Sheet1.ColumnCount = 44
        Me.sprORDERQuotation_Sheet1.ColumnHeader.RowCount = 3
        Me.sprORDERQuotation_Sheet1.RowCount = 0
        Me.sprORDERQuotation_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprORDERQuotation_Sheet1.Columns.Get(0).Width = 20!
        Me.sprORDERQuotation_Sheet1.Columns.Get(1).Width = 70!
        Me.sprORDERQuotation_Sheet1.Columns.Get(2).Width = 60!
        Me.sprORDERQuotation_Sheet1.Columns.Get(3).Width = 140!
        Me.sprORDERQuotation_Sheet1.Columns.Get(4).Width = 160!
        Me.sprORDERQuotation_Sheet1.Columns.Get(5).Width = 50!
        Me.sprORDERQuotation_Sheet1.Columns.Get(6).Width = 60!
        Me.sprORDERQuotation_Sheet1.Columns.Get(7).Width = 90!
        Me.sprORDERQuotation_Sheet1.Columns.Get(8).Width = 90!
        Me.sprORDERQuotation_Sheet1.Columns.Get(9).Width = 50!
        Me.sprORDERQuotation_Sheet1.Columns.Get(10).Width = 20!
        Me.sprORDERQuotation_Sheet1.Columns.Get(11).Width = 70!
        Me.sprORDERQuotation_Sheet1.Columns.Get(12).Width = 20!
        Me.sprORDERQuotation_Sheet1.Columns.Get(13).Width = 70!
        Me.sprORDERQuotation_Sheet1.Columns.Get(14).Width = 20!
        Me.sprORDERQuotation_Sheet1.Columns.Get(15).Width = 70!
        Me.sprORDERQuotation_Sheet1.Columns.Get(16).Width = 20!
        Me.sprORDERQuotation_Sheet1.Columns.Get(17).Width = 70!
        Me.sprORDERQuotation_Sheet1.Columns.Get(18).Width = 20!
        Me.sprORDERQuotation_Sheet1.Columns.Get(19).Width = 70!
        Me.sprORDERQuotation_Sheet1.Columns.Get(20).Width = 20!
        Me.sprORDERQuotation_Sheet1.Columns.Get(21).Width = 70!
        Me.sprORDERQuotation_Sheet1.Columns.Get(22).Width = 20!
        Me.sprORDERQuotation_Sheet1.Columns.Get(23).Width = 70!
        Me.sprORDERQuotation_Sheet1.Columns.Get(24).Width = 20!
        Me.sprORDERQuotation_Sheet1.Columns.Get(25).Width = 70!
        Me.sprORDERQuotation_Sheet1.Columns.Get(26).Width = 20!
        Me.sprORDERQuotation_Sheet1.Columns.Get(27).Width = 70!
        Me.sprORDERQuotation_Sheet1.Columns.Get(28).Width = 20!
        Me.sprORDERQuotation_Sheet1.Columns.Get(29).Width = 70!
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Code"
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Parts Code"
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Equipment Name"
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Parts Name"
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Assess"
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Genuine" & vbCrLf & "Type"
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Maker Code"
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "DWG No."
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Order" & vbCrLf & "History"
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 0).RowSpan = 3
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 1).RowSpan = 3
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 3
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 3).RowSpan = 3
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 4).RowSpan = 3
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 5).RowSpan = 3
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 6).RowSpan = 3
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 7).RowSpan = 3
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 8).RowSpan = 3
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 9).RowSpan = 3
        Dim ComboBoxCellType1 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 11).CellType = ComboBoxCellType1
        Dim ComboBoxCellType2 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 13).CellType = ComboBoxCellType2
        Dim ComboBoxCellType3 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 15).CellType = ComboBoxCellType3
        Dim ComboBoxCellType4 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 17).CellType = ComboBoxCellType4
        Dim ComboBoxCellType5 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 19).CellType = ComboBoxCellType5
        Dim ComboBoxCellType6 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 21).CellType = ComboBoxCellType6
        Dim ComboBoxCellType7 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 23).CellType = ComboBoxCellType7
        Dim ComboBoxCellType8 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 25).CellType = ComboBoxCellType8
        Dim ComboBoxCellType9 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 27).CellType = ComboBoxCellType9
        Dim ComboBoxCellType10 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(0, 29).CellType = ComboBoxCellType10
        Dim GeneralCellType1 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(1, 11).CellType = GeneralCellType1
        Dim GeneralCellType2 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(1, 13).CellType = GeneralCellType2
        Dim GeneralCellType3 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(1, 15).CellType = GeneralCellType3
        Dim GeneralCellType4 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(1, 17).CellType = GeneralCellType4
        Dim GeneralCellType5 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(1, 19).CellType = GeneralCellType5
        Dim GeneralCellType6 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(1, 21).CellType = GeneralCellType6
        Dim GeneralCellType7 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(1, 23).CellType = GeneralCellType7
        Dim GeneralCellType8 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(1, 25).CellType = GeneralCellType8
        Dim GeneralCellType9 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(1, 27).CellType = GeneralCellType9
        Dim GeneralCellType10 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(1, 29).CellType = GeneralCellType10
        Dim GeneralCellType11 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(2, 11).CellType = GeneralCellType11
        Dim GeneralCellType12 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(2, 13).CellType = GeneralCellType12
        Dim GeneralCellType13 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(2, 15).CellType = GeneralCellType13
        Dim GeneralCellType14 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(2, 17).CellType = GeneralCellType14
        Dim GeneralCellType15 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(2, 19).CellType = GeneralCellType15
        Dim GeneralCellType16 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(2, 21).CellType = GeneralCellType16
        Dim GeneralCellType17 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(2, 23).CellType = GeneralCellType17
        Dim GeneralCellType18 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(2, 25).CellType = GeneralCellType18
        Dim GeneralCellType19 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(2, 27).CellType = GeneralCellType19
        Dim GeneralCellType20 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.ColumnHeader.Cells.Get(2, 29).CellType = GeneralCellType20
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(10).CellType = CheckBoxCellType2
        Dim GeneralCellType21 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(11).CellType = GeneralCellType21
        Dim CheckBoxCellType3 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(12).CellType = CheckBoxCellType3
        Dim GeneralCellType22 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(13).CellType = GeneralCellType22
        Dim CheckBoxCellType4 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(14).CellType = CheckBoxCellType4
        Dim GeneralCellType23 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(15).CellType = GeneralCellType23
        Dim CheckBoxCellType5 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(16).CellType = CheckBoxCellType5
        Dim GeneralCellType24 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(17).CellType = GeneralCellType24
        Dim CheckBoxCellType6 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(18).CellType = CheckBoxCellType6
        Dim GeneralCellType25 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(19).CellType = GeneralCellType25
        Dim CheckBoxCellType7 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(20).CellType = CheckBoxCellType7
        Dim GeneralCellType26 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(21).CellType = GeneralCellType26
        Dim CheckBoxCellType8 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(22).CellType = CheckBoxCellType8
        Dim GeneralCellType27 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(23).CellType = GeneralCellType27
        Dim CheckBoxCellType9 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(24).CellType = CheckBoxCellType9
        Dim GeneralCellType28 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(25).CellType = GeneralCellType28
        Dim CheckBoxCellType10 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(26).CellType = CheckBoxCellType10
        Dim GeneralCellType29 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(27).CellType = GeneralCellType29
        Dim CheckBoxCellType11 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(28).CellType = CheckBoxCellType11
        Dim GeneralCellType30 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprORDERQuotation_Sheet1.Columns.Get(29).CellType = GeneralCellType30
        Me.sprORDERQuotation_Sheet1.Columns.Get(30).Visible = False
        Me.sprORDERQuotation_Sheet1.Columns.Get(31).Visible = False
        Me.sprORDERQuotation_Sheet1.Columns.Get(32).Visible = False
        Me.sprORDERQuotation_Sheet1.Columns.Get(33).Visible = False
        Me.sprORDERQuotation_Sheet1.Columns.Get(34).Visible = False
        Me.sprORDERQuotation_Sheet1.Columns.Get(35).Visible = False
        Me.sprORDERQuotation_Sheet1.Columns.Get(36).Visible = False
        Me.sprORDERQuotation_Sheet1.Columns.Get(37).Visible = False
        Me.sprORDERQuotation_Sheet1.Columns.Get(38).Visible = False
        Me.sprORDERQuotation_Sheet1.Columns.Get(39).Visible = False
        Me.sprORDERQuotation_Sheet1.Columns.Get(40).Visible = False
        Me.sprORDERQuotation_Sheet1.Columns.Get(41).Visible = False
        Me.sprORDERQuotation_Sheet1.Columns.Get(42).Visible = False
        Me.sprORDERQuotation_Sheet1.Columns.Get(43).Visible = False
        Me.sprORDERQuotation_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprORDERQuotation_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'tabOrder2
        '
        Me.tabOrder2.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprORDEROrder})
        Me.tabOrder2.Name = "tabOrder2"
        Me.tabOrder2.Text = "Order"
        Me.tabOrder2.UseVisualStyleBackColor = True
        '
        'sprORDEROrder
        '
        Me.sprORDEROrder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprORDEROrder.Name = "sprORDEROrder"
        Me.sprORDEROrder.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.SheetView1})
        Me.sprORDEROrder.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'SheetView1
        '
        Me.SheetView1.Reset()
        Me.SheetView1.SheetName = "Sheet1"
        Me.SheetView1.ColumnCount = 44
        Me.SheetView1.ColumnHeader.RowCount = 3
        Me.SheetView1.RowCount = 0
        Me.SheetView1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.SheetView1.Columns.Get(0).Width = 20!
        Me.SheetView1.Columns.Get(1).Width = 70!
        Me.SheetView1.Columns.Get(2).Width = 60!
        Me.SheetView1.Columns.Get(3).Width = 140!
        Me.SheetView1.Columns.Get(4).Width = 160!
        Me.SheetView1.Columns.Get(5).Width = 50!
        Me.SheetView1.Columns.Get(6).Width = 60!
        Me.SheetView1.Columns.Get(7).Width = 90!
        Me.SheetView1.Columns.Get(8).Width = 90!
        Me.SheetView1.Columns.Get(9).Width = 50!
        Me.SheetView1.Columns.Get(10).Width = 20!
        Me.SheetView1.Columns.Get(11).Width = 70!
        Me.SheetView1.Columns.Get(12).Width = 20!
        Me.SheetView1.Columns.Get(13).Width = 70!
        Me.SheetView1.Columns.Get(14).Width = 20!
        Me.SheetView1.Columns.Get(15).Width = 70!
        Me.SheetView1.Columns.Get(16).Width = 20!
        Me.SheetView1.Columns.Get(17).Width = 70!
        Me.SheetView1.Columns.Get(18).Width = 20!
        Me.SheetView1.Columns.Get(19).Width = 70!
        Me.SheetView1.Columns.Get(20).Width = 20!
        Me.SheetView1.Columns.Get(21).Width = 70!
        Me.SheetView1.Columns.Get(22).Width = 20!
        Me.SheetView1.Columns.Get(23).Width = 70!
        Me.SheetView1.Columns.Get(24).Width = 20!
        Me.SheetView1.Columns.Get(25).Width = 70!
        Me.SheetView1.Columns.Get(26).Width = 20!
        Me.SheetView1.Columns.Get(27).Width = 70!
        Me.SheetView1.Columns.Get(28).Width = 20!
        Me.SheetView1.Columns.Get(29).Width = 70!
        Me.SheetView1.ColumnHeader.Cells.Get(0, 1).Value = "Code"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 2).Value = "Parts Code"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 3).Value = "Equipment Name"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 4).Value = "Parts Name"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 5).Value = "Assess"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 6).Value = "Genuine" & vbCrLf & "Type"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 7).Value = "Maker Code"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 8).Value = "DWG No."
        Me.SheetView1.ColumnHeader.Cells.Get(0, 9).Value = "Order" & vbCrLf & "History"
        Me.SheetView1.ColumnHeader.Cells.Get(0, 0).RowSpan = 3
        Me.SheetView1.ColumnHeader.Cells.Get(0, 1).RowSpan = 3
        Me.SheetView1.ColumnHeader.Cells.Get(0, 2).RowSpan = 3
        Me.SheetView1.ColumnHeader.Cells.Get(0, 3).RowSpan = 3
        Me.SheetView1.ColumnHeader.Cells.Get(0, 4).RowSpan = 3
        Me.SheetView1.ColumnHeader.Cells.Get(0, 5).RowSpan = 3
        Me.SheetView1.ColumnHeader.Cells.Get(0, 6).RowSpan = 3
        Me.SheetView1.ColumnHeader.Cells.Get(0, 7).RowSpan = 3
        Me.SheetView1.ColumnHeader.Cells.Get(0, 8).RowSpan = 3
        Me.SheetView1.ColumnHeader.Cells.Get(0, 9).RowSpan = 3
        Dim ComboBoxCellType11 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(0, 11).CellType = ComboBoxCellType11
        Dim ComboBoxCellType12 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(0, 13).CellType = ComboBoxCellType12
        Dim ComboBoxCellType13 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(0, 15).CellType = ComboBoxCellType13
        Dim ComboBoxCellType14 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(0, 17).CellType = ComboBoxCellType14
        Dim ComboBoxCellType15 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(0, 19).CellType = ComboBoxCellType15
        Dim ComboBoxCellType16 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(0, 21).CellType = ComboBoxCellType16
        Dim ComboBoxCellType17 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(0, 23).CellType = ComboBoxCellType17
        Dim ComboBoxCellType18 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(0, 25).CellType = ComboBoxCellType18
        Dim ComboBoxCellType19 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(0, 27).CellType = ComboBoxCellType19
        Dim ComboBoxCellType20 As FarPoint.Win.Spread.CellType.ComboBoxCellType = New FarPoint.Win.Spread.CellType.ComboBoxCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(0, 29).CellType = ComboBoxCellType20
        Dim GeneralCellType31 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(1, 11).CellType = GeneralCellType31
        Dim GeneralCellType32 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(1, 13).CellType = GeneralCellType32
        Dim GeneralCellType33 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(1, 15).CellType = GeneralCellType33
        Dim GeneralCellType34 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(1, 17).CellType = GeneralCellType34
        Dim GeneralCellType35 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(1, 19).CellType = GeneralCellType35
        Dim GeneralCellType36 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(1, 21).CellType = GeneralCellType36
        Dim GeneralCellType37 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(1, 23).CellType = GeneralCellType37
        Dim GeneralCellType38 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(1, 25).CellType = GeneralCellType38
        Dim GeneralCellType39 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(1, 27).CellType = GeneralCellType39
        Dim GeneralCellType40 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(1, 29).CellType = GeneralCellType40
        Dim GeneralCellType41 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(2, 11).CellType = GeneralCellType41
        Dim GeneralCellType42 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(2, 13).CellType = GeneralCellType42
        Dim GeneralCellType43 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(2, 15).CellType = GeneralCellType43
        Dim GeneralCellType44 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(2, 17).CellType = GeneralCellType44
        Dim GeneralCellType45 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(2, 19).CellType = GeneralCellType45
        Dim GeneralCellType46 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(2, 21).CellType = GeneralCellType46
        Dim GeneralCellType47 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(2, 23).CellType = GeneralCellType47
        Dim GeneralCellType48 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(2, 25).CellType = GeneralCellType48
        Dim GeneralCellType49 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(2, 27).CellType = GeneralCellType49
        Dim GeneralCellType50 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.ColumnHeader.Cells.Get(2, 29).CellType = GeneralCellType50
        Dim CheckBoxCellType12 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.SheetView1.Columns.Get(10).CellType = CheckBoxCellType12
        Dim GeneralCellType51 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.Columns.Get(11).CellType = GeneralCellType51
        Dim CheckBoxCellType13 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.SheetView1.Columns.Get(12).CellType = CheckBoxCellType13
        Dim GeneralCellType52 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.Columns.Get(13).CellType = GeneralCellType52
        Dim CheckBoxCellType14 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.SheetView1.Columns.Get(14).CellType = CheckBoxCellType14
        Dim GeneralCellType53 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.Columns.Get(15).CellType = GeneralCellType53
        Dim CheckBoxCellType15 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.SheetView1.Columns.Get(16).CellType = CheckBoxCellType15
        Dim GeneralCellType54 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.Columns.Get(17).CellType = GeneralCellType54
        Dim CheckBoxCellType16 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.SheetView1.Columns.Get(18).CellType = CheckBoxCellType16
        Dim GeneralCellType55 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.Columns.Get(19).CellType = GeneralCellType55
        Dim CheckBoxCellType17 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.SheetView1.Columns.Get(20).CellType = CheckBoxCellType17
        Dim GeneralCellType56 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.Columns.Get(21).CellType = GeneralCellType56
        Dim CheckBoxCellType18 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.SheetView1.Columns.Get(22).CellType = CheckBoxCellType18
        Dim GeneralCellType57 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.Columns.Get(23).CellType = GeneralCellType57
        Dim CheckBoxCellType19 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.SheetView1.Columns.Get(24).CellType = CheckBoxCellType19
        Dim GeneralCellType58 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.Columns.Get(25).CellType = GeneralCellType58
        Dim CheckBoxCellType20 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.SheetView1.Columns.Get(26).CellType = CheckBoxCellType20
        Dim GeneralCellType59 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.Columns.Get(27).CellType = GeneralCellType59
        Dim CheckBoxCellType21 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.SheetView1.Columns.Get(28).CellType = CheckBoxCellType21
        Dim GeneralCellType60 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.SheetView1.Columns.Get(29).CellType = GeneralCellType60
        Me.SheetView1.Columns.Get(30).Visible = False
        Me.SheetView1.Columns.Get(31).Visible = False
        Me.SheetView1.Columns.Get(32).Visible = False
        Me.SheetView1.Columns.Get(33).Visible = False
        Me.SheetView1.Columns.Get(34).Visible = False
        Me.SheetView1.Columns.Get(35).Visible = False
        Me.SheetView1.Columns.Get(36).Visible = False
        Me.SheetView1.Columns.Get(37).Visible = False
        Me.SheetView1.Columns.Get(38).Visible = False
        Me.SheetView1.Columns.Get(39).Visible = False
        Me.SheetView1.Columns.Get(40).Visible = False
        Me.SheetView1.Columns.Get(41).Visible = False
        Me.SheetView1.Columns.Get(42).Visible = False
        Me.SheetView1.Columns.Get(43).Visible = False
        Me.SheetView1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.SheetView1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlREQS
        '
        Me.pnlREQS.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblREQSTitle, Me.lblOrderSHIP, Me.btnREQSMenu, Me.btnREQSPreview, Me.btnREQSPrint, Me.btnREQSDetail, Me.btnORDERComplete, Me.lblREQSCodeNo, Me.cmbREQSCodeNo, Me.btnREQSSelNo, Me.lblREQSNo, Me.txtREQSNo, Me.lblOrderNo, Me.txtOrderNo, Me.optREQSUrgent, Me.optREQSRoutine, Me.chkREQSDockUse, Me.lblPartsDelvDate, Me.dtptREQSDelvDateFrom, Me.dtpREQSDelvDateFrom, Me.lblPartsDelvDateSepa, Me.dtptREQSDelvDateTo, Me.dtpREQSDelvDateTo, Me.lblREQSDelivPort, Me.txtREQSDelivPort, Me.lblREQSRemark, Me.txtREQSRemark, Me.lblREQSMadeOn, Me.txtlREQSMadeOn, Me.lblREQSMadeBy, Me.txtlREQSMadeBy, Me.lblREQSAssessOn, Me.txtlREQSAssessOn, Me.lblREQSAssessBy, Me.txtlREQSAssessBy, Me.lblXlsREQS, Me.btnExportXls, Me.btnImportXls, Me.lblAddOParts, Me.btnAddTemp, Me.btnMasterSelect, Me.chkHQSAdding})
        Me.pnlREQS.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlREQS.Size = New System.Drawing.Size(800, 146)
        Me.pnlREQS.Name = "pnlREQS"
        '
        'lblREQSTitle
        '
        Me.lblREQSTitle.Location = New System.Drawing.Point(6, 6)
        Me.lblREQSTitle.Size = New System.Drawing.Size(200, 24)
        Me.lblREQSTitle.Name = "lblREQSTitle"
        Me.lblREQSTitle.Text = "- Requisition Parts List -"
        Me.lblREQSTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        '
        'lblOrderSHIP
        '
        Me.lblOrderSHIP.Location = New System.Drawing.Point(210, 6)
        Me.lblOrderSHIP.Size = New System.Drawing.Size(260, 24)
        Me.lblOrderSHIP.Name = "lblOrderSHIP"
        '
        'btnREQSMenu
        '
        Me.btnREQSMenu.Location = New System.Drawing.Point(474, 6)
        Me.btnREQSMenu.Size = New System.Drawing.Size(70, 24)
        Me.btnREQSMenu.Name = "btnREQSMenu"
        Me.btnREQSMenu.Text = "Menu"
        '
        'btnREQSPreview
        '
        Me.btnREQSPreview.Location = New System.Drawing.Point(548, 6)
        Me.btnREQSPreview.Size = New System.Drawing.Size(70, 24)
        Me.btnREQSPreview.Name = "btnREQSPreview"
        Me.btnREQSPreview.Text = "Preview"
        '
        'btnREQSPrint
        '
        Me.btnREQSPrint.Location = New System.Drawing.Point(622, 6)
        Me.btnREQSPrint.Size = New System.Drawing.Size(70, 24)
        Me.btnREQSPrint.Name = "btnREQSPrint"
        Me.btnREQSPrint.Text = "Print"
        '
        'btnREQSDetail
        '
        Me.btnREQSDetail.Location = New System.Drawing.Point(696, 6)
        Me.btnREQSDetail.Size = New System.Drawing.Size(90, 24)
        Me.btnREQSDetail.Name = "btnREQSDetail"
        Me.btnREQSDetail.Text = "Parts Detail"
        '
        'btnORDERComplete
        '
        Me.btnORDERComplete.Location = New System.Drawing.Point(790, 6)
        Me.btnORDERComplete.Size = New System.Drawing.Size(80, 24)
        Me.btnORDERComplete.Name = "btnORDERComplete"
        Me.btnORDERComplete.Text = "Complete"
        '
        'lblREQSCodeNo
        '
        Me.lblREQSCodeNo.Location = New System.Drawing.Point(6, 34)
        Me.lblREQSCodeNo.Size = New System.Drawing.Size(70, 24)
        Me.lblREQSCodeNo.Name = "lblREQSCodeNo"
        Me.lblREQSCodeNo.Text = "Code No."
        '
        'cmbREQSCodeNo
        '
        Me.cmbREQSCodeNo.Location = New System.Drawing.Point(80, 34)
        Me.cmbREQSCodeNo.Size = New System.Drawing.Size(150, 24)
        Me.cmbREQSCodeNo.Name = "cmbREQSCodeNo"
        Me.cmbREQSCodeNo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbREQSCodeNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'btnREQSSelNo
        '
        Me.btnREQSSelNo.Location = New System.Drawing.Point(234, 34)
        Me.btnREQSSelNo.Size = New System.Drawing.Size(110, 24)
        Me.btnREQSSelNo.Name = "btnREQSSelNo"
        Me.btnREQSSelNo.Text = "Select REQS No."
        '
        'lblREQSNo
        '
        Me.lblREQSNo.Location = New System.Drawing.Point(348, 34)
        Me.lblREQSNo.Size = New System.Drawing.Size(100, 24)
        Me.lblREQSNo.Name = "lblREQSNo"
        Me.lblREQSNo.Text = "Requisition No."
        '
        'txtREQSNo
        '
        Me.txtREQSNo.Location = New System.Drawing.Point(452, 34)
        Me.txtREQSNo.Size = New System.Drawing.Size(130, 24)
        Me.txtREQSNo.Name = "txtREQSNo"
        '
        'lblOrderNo
        '
        Me.lblOrderNo.Location = New System.Drawing.Point(586, 34)
        Me.lblOrderNo.Size = New System.Drawing.Size(70, 24)
        Me.lblOrderNo.Name = "lblOrderNo"
        Me.lblOrderNo.Text = "Order No."
        '
        'txtOrderNo
        '
        Me.txtOrderNo.Location = New System.Drawing.Point(660, 34)
        Me.txtOrderNo.Size = New System.Drawing.Size(130, 24)
        Me.txtOrderNo.Name = "txtOrderNo"
        '
        'optREQSUrgent
        '
        Me.optREQSUrgent.Location = New System.Drawing.Point(794, 34)
        Me.optREQSUrgent.Size = New System.Drawing.Size(70, 24)
        Me.optREQSUrgent.Name = "optREQSUrgent"
        Me.optREQSUrgent.Text = "Urgent"
        '
        'optREQSRoutine
        '
        Me.optREQSRoutine.Location = New System.Drawing.Point(868, 34)
        Me.optREQSRoutine.Size = New System.Drawing.Size(80, 24)
        Me.optREQSRoutine.Name = "optREQSRoutine"
        Me.optREQSRoutine.Text = "Routine"
        '
        'chkREQSDockUse
        '
        Me.chkREQSDockUse.Location = New System.Drawing.Point(952, 34)
        Me.chkREQSDockUse.Size = New System.Drawing.Size(80, 24)
        Me.chkREQSDockUse.Name = "chkREQSDockUse"
        Me.chkREQSDockUse.Text = "Dock Use"
        '
        'lblPartsDelvDate
        '
        Me.lblPartsDelvDate.Location = New System.Drawing.Point(6, 62)
        Me.lblPartsDelvDate.Size = New System.Drawing.Size(90, 24)
        Me.lblPartsDelvDate.Name = "lblPartsDelvDate"
        Me.lblPartsDelvDate.Text = "Delivery Date"
        '
        'dtptREQSDelvDateFrom
        '
        Me.dtptREQSDelvDateFrom.Location = New System.Drawing.Point(100, 62)
        Me.dtptREQSDelvDateFrom.Size = New System.Drawing.Size(90, 24)
        Me.dtptREQSDelvDateFrom.Name = "dtptREQSDelvDateFrom"
        '
        'dtpREQSDelvDateFrom
        '
        Me.dtpREQSDelvDateFrom.Location = New System.Drawing.Point(190, 62)
        Me.dtpREQSDelvDateFrom.Size = New System.Drawing.Size(18, 24)
        Me.dtpREQSDelvDateFrom.Name = "dtpREQSDelvDateFrom"
        Me.dtpREQSDelvDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        '
        'lblPartsDelvDateSepa
        '
        Me.lblPartsDelvDateSepa.Location = New System.Drawing.Point(212, 62)
        Me.lblPartsDelvDateSepa.Size = New System.Drawing.Size(14, 24)
        Me.lblPartsDelvDateSepa.Name = "lblPartsDelvDateSepa"
        Me.lblPartsDelvDateSepa.Text = "~"
        '
        'dtptREQSDelvDateTo
        '
        Me.dtptREQSDelvDateTo.Location = New System.Drawing.Point(230, 62)
        Me.dtptREQSDelvDateTo.Size = New System.Drawing.Size(90, 24)
        Me.dtptREQSDelvDateTo.Name = "dtptREQSDelvDateTo"
        '
        'dtpREQSDelvDateTo
        '
        Me.dtpREQSDelvDateTo.Location = New System.Drawing.Point(320, 62)
        Me.dtpREQSDelvDateTo.Size = New System.Drawing.Size(18, 24)
        Me.dtpREQSDelvDateTo.Name = "dtpREQSDelvDateTo"
        Me.dtpREQSDelvDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        '
        'lblREQSDelivPort
        '
        Me.lblREQSDelivPort.Location = New System.Drawing.Point(342, 62)
        Me.lblREQSDelivPort.Size = New System.Drawing.Size(90, 24)
        Me.lblREQSDelivPort.Name = "lblREQSDelivPort"
        Me.lblREQSDelivPort.Text = "Delivery Port"
        '
        'txtREQSDelivPort
        '
        Me.txtREQSDelivPort.Location = New System.Drawing.Point(436, 62)
        Me.txtREQSDelivPort.Size = New System.Drawing.Size(150, 24)
        Me.txtREQSDelivPort.Name = "txtREQSDelivPort"
        '
        'lblREQSRemark
        '
        Me.lblREQSRemark.Location = New System.Drawing.Point(590, 62)
        Me.lblREQSRemark.Size = New System.Drawing.Size(60, 24)
        Me.lblREQSRemark.Name = "lblREQSRemark"
        Me.lblREQSRemark.Text = "Remarks"
        '
        'txtREQSRemark
        '
        Me.txtREQSRemark.Location = New System.Drawing.Point(654, 62)
        Me.txtREQSRemark.Size = New System.Drawing.Size(300, 24)
        Me.txtREQSRemark.Name = "txtREQSRemark"
        '
        'lblREQSMadeOn
        '
        Me.lblREQSMadeOn.Location = New System.Drawing.Point(6, 90)
        Me.lblREQSMadeOn.Size = New System.Drawing.Size(60, 24)
        Me.lblREQSMadeOn.Name = "lblREQSMadeOn"
        Me.lblREQSMadeOn.Text = "Made On"
        '
        'txtlREQSMadeOn
        '
        Me.txtlREQSMadeOn.Location = New System.Drawing.Point(70, 90)
        Me.txtlREQSMadeOn.Size = New System.Drawing.Size(90, 24)
        Me.txtlREQSMadeOn.Name = "txtlREQSMadeOn"
        Me.txtlREQSMadeOn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblREQSMadeBy
        '
        Me.lblREQSMadeBy.Location = New System.Drawing.Point(164, 90)
        Me.lblREQSMadeBy.Size = New System.Drawing.Size(60, 24)
        Me.lblREQSMadeBy.Name = "lblREQSMadeBy"
        Me.lblREQSMadeBy.Text = "Made By"
        '
        'txtlREQSMadeBy
        '
        Me.txtlREQSMadeBy.Location = New System.Drawing.Point(228, 90)
        Me.txtlREQSMadeBy.Size = New System.Drawing.Size(100, 24)
        Me.txtlREQSMadeBy.Name = "txtlREQSMadeBy"
        Me.txtlREQSMadeBy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblREQSAssessOn
        '
        Me.lblREQSAssessOn.Location = New System.Drawing.Point(332, 90)
        Me.lblREQSAssessOn.Size = New System.Drawing.Size(80, 24)
        Me.lblREQSAssessOn.Name = "lblREQSAssessOn"
        Me.lblREQSAssessOn.Text = "Assessed On"
        '
        'txtlREQSAssessOn
        '
        Me.txtlREQSAssessOn.Location = New System.Drawing.Point(416, 90)
        Me.txtlREQSAssessOn.Size = New System.Drawing.Size(90, 24)
        Me.txtlREQSAssessOn.Name = "txtlREQSAssessOn"
        Me.txtlREQSAssessOn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblREQSAssessBy
        '
        Me.lblREQSAssessBy.Location = New System.Drawing.Point(510, 90)
        Me.lblREQSAssessBy.Size = New System.Drawing.Size(80, 24)
        Me.lblREQSAssessBy.Name = "lblREQSAssessBy"
        Me.lblREQSAssessBy.Text = "Assessed By"
        '
        'txtlREQSAssessBy
        '
        Me.txtlREQSAssessBy.Location = New System.Drawing.Point(594, 90)
        Me.txtlREQSAssessBy.Size = New System.Drawing.Size(100, 24)
        Me.txtlREQSAssessBy.Name = "txtlREQSAssessBy"
        Me.txtlREQSAssessBy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblXlsREQS
        '
        Me.lblXlsREQS.Location = New System.Drawing.Point(6, 118)
        Me.lblXlsREQS.Size = New System.Drawing.Size(70, 24)
        Me.lblXlsREQS.Name = "lblXlsREQS"
        Me.lblXlsREQS.Text = "Excel File"
        '
        'btnExportXls
        '
        Me.btnExportXls.Location = New System.Drawing.Point(80, 118)
        Me.btnExportXls.Size = New System.Drawing.Size(70, 24)
        Me.btnExportXls.Name = "btnExportXls"
        Me.btnExportXls.Text = "Export"
        '
        'btnImportXls
        '
        Me.btnImportXls.Location = New System.Drawing.Point(154, 118)
        Me.btnImportXls.Size = New System.Drawing.Size(70, 24)
        Me.btnImportXls.Name = "btnImportXls"
        Me.btnImportXls.Text = "Import"
        '
        'lblAddOParts
        '
        Me.lblAddOParts.Location = New System.Drawing.Point(252, 118)
        Me.lblAddOParts.Size = New System.Drawing.Size(100, 24)
        Me.lblAddOParts.Name = "lblAddOParts"
        Me.lblAddOParts.Text = "Add Order Parts"
        '
        'btnAddTemp
        '
        Me.btnAddTemp.Location = New System.Drawing.Point(356, 118)
        Me.btnAddTemp.Size = New System.Drawing.Size(110, 24)
        Me.btnAddTemp.Name = "btnAddTemp"
        Me.btnAddTemp.Text = "Temporary Parts"
        '
        'btnMasterSelect
        '
        Me.btnMasterSelect.Location = New System.Drawing.Point(470, 118)
        Me.btnMasterSelect.Size = New System.Drawing.Size(130, 24)
        Me.btnMasterSelect.Name = "btnMasterSelect"
        Me.btnMasterSelect.Text = "Select from Master"
        '
        'chkHQSAdding
        '
        Me.chkHQSAdding.Location = New System.Drawing.Point(604, 118)
        Me.chkHQSAdding.Size = New System.Drawing.Size(100, 24)
        Me.chkHQSAdding.Name = "chkHQSAdding"
        Me.chkHQSAdding.Text = "HQS Adding"
        '
        'tabDELIV
        '
        Me.tabDELIV.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprDELIV, Me.pnlDELIV})
        Me.tabDELIV.Name = "tabDELIV"
        Me.tabDELIV.Text = "Delivery"
        Me.tabDELIV.UseVisualStyleBackColor = True
        '
        'sprDELIV
        '
        Me.sprDELIV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprDELIV.Name = "sprDELIV"
        Me.sprDELIV.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprDELIV_Sheet1})
        Me.sprDELIV.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'sprDELIV_Sheet1
        '
        Me.sprDELIV_Sheet1.Reset()
        Me.sprDELIV_Sheet1.SheetName = "Sheet1"
        Me.sprDELIV_Sheet1.ColumnCount = 29
        Me.sprDELIV_Sheet1.ColumnHeader.RowCount = 1
        Me.sprDELIV_Sheet1.RowCount = 0
        Me.sprDELIV_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprDELIV_Sheet1.Columns.Get(0).Width = 20!
        Me.sprDELIV_Sheet1.Columns.Get(1).Width = 70!
        Me.sprDELIV_Sheet1.Columns.Get(2).Width = 60!
        Me.sprDELIV_Sheet1.Columns.Get(3).Width = 150!
        Me.sprDELIV_Sheet1.Columns.Get(4).Width = 170!
        Me.sprDELIV_Sheet1.Columns.Get(5).Width = 20!
        Me.sprDELIV_Sheet1.Columns.Get(6).Width = 70!
        Me.sprDELIV_Sheet1.Columns.Get(7).Width = 90!
        Me.sprDELIV_Sheet1.Columns.Get(8).Width = 90!
        Me.sprDELIV_Sheet1.Columns.Get(9).Width = 40!
        Me.sprDELIV_Sheet1.Columns.Get(10).Width = 50!
        Me.sprDELIV_Sheet1.Columns.Get(11).Width = 55!
        Me.sprDELIV_Sheet1.Columns.Get(12).Width = 55!
        Me.sprDELIV_Sheet1.Columns.Get(13).Width = 55!
        Me.sprDELIV_Sheet1.Columns.Get(14).Width = 55!
        Me.sprDELIV_Sheet1.Columns.Get(15).Width = 55!
        Me.sprDELIV_Sheet1.Columns.Get(16).Width = 20!
        Me.sprDELIV_Sheet1.Columns.Get(17).Width = 90!
        Me.sprDELIV_Sheet1.Columns.Get(18).Width = 60!
        Me.sprDELIV_Sheet1.Columns.Get(19).Width = 150!
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Code"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Parts Code"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Equipment Name"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Parts Name"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Category"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Maker Code"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "DWG No."
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Unit"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Working"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "Standard" & vbCrLf & "Stock"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "On Hand"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "On Order"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "Assess"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "Delivered"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "Item Code"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "Budget" & vbCrLf & "Code"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "Remarks"
        Dim ButtonCellType2 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 14).CellType = ButtonCellType2
        Dim GeneralCellType61 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprDELIV_Sheet1.Columns.Get(15).CellType = GeneralCellType61
        Me.sprDELIV_Sheet1.Columns.Get(20).Visible = False
        Me.sprDELIV_Sheet1.Columns.Get(21).Visible = False
        Me.sprDELIV_Sheet1.Columns.Get(22).Visible = False
        Me.sprDELIV_Sheet1.Columns.Get(23).Visible = False
        Me.sprDELIV_Sheet1.Columns.Get(24).Visible = False
        Me.sprDELIV_Sheet1.Columns.Get(25).Visible = False
        Me.sprDELIV_Sheet1.Columns.Get(26).Visible = False
        Me.sprDELIV_Sheet1.Columns.Get(27).Visible = False
        Me.sprDELIV_Sheet1.Columns.Get(28).Visible = False
        Me.sprDELIV_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprDELIV_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlDELIV
        '
        Me.pnlDELIV.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblDELIVTitle, Me.lblDELIVSHIP, Me.btnDELIVMenu, Me.btnDELIVPreview, Me.btnDELIVPrint, Me.btnDELIVDetail, Me.btnDELIVSelDate, Me.lblDELIVRequisitionNo, Me.cmbDELIVREQSNo, Me.lblDELIVOrderNo, Me.cmbDELIVOrderNo, Me.lblDELIVDate, Me.dtptDELIVDate, Me.dtpDELIVDate, Me.lblDELIVPort, Me.txtDELIVPort, Me.lblDELIVMadeOn, Me.txtlDELIVMadeOn, Me.lblDELIVMadeBy, Me.txtlDELIVMadeBy})
        Me.pnlDELIV.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDELIV.Size = New System.Drawing.Size(800, 90)
        Me.pnlDELIV.Name = "pnlDELIV"
        '
        'lblDELIVTitle
        '
        Me.lblDELIVTitle.Location = New System.Drawing.Point(6, 6)
        Me.lblDELIVTitle.Size = New System.Drawing.Size(200, 24)
        Me.lblDELIVTitle.Name = "lblDELIVTitle"
        Me.lblDELIVTitle.Text = "- Delivery Parts List -"
        Me.lblDELIVTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        '
        'lblDELIVSHIP
        '
        Me.lblDELIVSHIP.Location = New System.Drawing.Point(210, 6)
        Me.lblDELIVSHIP.Size = New System.Drawing.Size(260, 24)
        Me.lblDELIVSHIP.Name = "lblDELIVSHIP"
        '
        'btnDELIVMenu
        '
        Me.btnDELIVMenu.Location = New System.Drawing.Point(474, 6)
        Me.btnDELIVMenu.Size = New System.Drawing.Size(70, 24)
        Me.btnDELIVMenu.Name = "btnDELIVMenu"
        Me.btnDELIVMenu.Text = "Menu"
        '
        'btnDELIVPreview
        '
        Me.btnDELIVPreview.Location = New System.Drawing.Point(548, 6)
        Me.btnDELIVPreview.Size = New System.Drawing.Size(70, 24)
        Me.btnDELIVPreview.Name = "btnDELIVPreview"
        Me.btnDELIVPreview.Text = "Preview"
        '
        'btnDELIVPrint
        '
        Me.btnDELIVPrint.Location = New System.Drawing.Point(622, 6)
        Me.btnDELIVPrint.Size = New System.Drawing.Size(70, 24)
        Me.btnDELIVPrint.Name = "btnDELIVPrint"
        Me.btnDELIVPrint.Text = "Print"
        '
        'btnDELIVDetail
        '
        Me.btnDELIVDetail.Location = New System.Drawing.Point(696, 6)
        Me.btnDELIVDetail.Size = New System.Drawing.Size(90, 24)
        Me.btnDELIVDetail.Name = "btnDELIVDetail"
        Me.btnDELIVDetail.Text = "Parts Detail"
        '
        'btnDELIVSelDate
        '
        Me.btnDELIVSelDate.Location = New System.Drawing.Point(790, 6)
        Me.btnDELIVSelDate.Size = New System.Drawing.Size(100, 24)
        Me.btnDELIVSelDate.Name = "btnDELIVSelDate"
        Me.btnDELIVSelDate.Text = "Select Period"
        '
        'lblDELIVRequisitionNo
        '
        Me.lblDELIVRequisitionNo.Location = New System.Drawing.Point(6, 34)
        Me.lblDELIVRequisitionNo.Size = New System.Drawing.Size(100, 24)
        Me.lblDELIVRequisitionNo.Name = "lblDELIVRequisitionNo"
        Me.lblDELIVRequisitionNo.Text = "Requisition No."
        '
        'cmbDELIVREQSNo
        '
        Me.cmbDELIVREQSNo.Location = New System.Drawing.Point(110, 34)
        Me.cmbDELIVREQSNo.Size = New System.Drawing.Size(160, 24)
        Me.cmbDELIVREQSNo.Name = "cmbDELIVREQSNo"
        Me.cmbDELIVREQSNo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbDELIVREQSNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblDELIVOrderNo
        '
        Me.lblDELIVOrderNo.Location = New System.Drawing.Point(274, 34)
        Me.lblDELIVOrderNo.Size = New System.Drawing.Size(70, 24)
        Me.lblDELIVOrderNo.Name = "lblDELIVOrderNo"
        Me.lblDELIVOrderNo.Text = "Order No."
        '
        'cmbDELIVOrderNo
        '
        Me.cmbDELIVOrderNo.Location = New System.Drawing.Point(348, 34)
        Me.cmbDELIVOrderNo.Size = New System.Drawing.Size(160, 24)
        Me.cmbDELIVOrderNo.Name = "cmbDELIVOrderNo"
        Me.cmbDELIVOrderNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblDELIVDate
        '
        Me.lblDELIVDate.Location = New System.Drawing.Point(512, 34)
        Me.lblDELIVDate.Size = New System.Drawing.Size(90, 24)
        Me.lblDELIVDate.Name = "lblDELIVDate"
        Me.lblDELIVDate.Text = "Delivery Date"
        '
        'dtptDELIVDate
        '
        Me.dtptDELIVDate.Location = New System.Drawing.Point(606, 34)
        Me.dtptDELIVDate.Size = New System.Drawing.Size(90, 24)
        Me.dtptDELIVDate.Name = "dtptDELIVDate"
        '
        'dtpDELIVDate
        '
        Me.dtpDELIVDate.Location = New System.Drawing.Point(696, 34)
        Me.dtpDELIVDate.Size = New System.Drawing.Size(18, 24)
        Me.dtpDELIVDate.Name = "dtpDELIVDate"
        Me.dtpDELIVDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        '
        'lblDELIVPort
        '
        Me.lblDELIVPort.Location = New System.Drawing.Point(718, 34)
        Me.lblDELIVPort.Size = New System.Drawing.Size(90, 24)
        Me.lblDELIVPort.Name = "lblDELIVPort"
        Me.lblDELIVPort.Text = "Delivery Port"
        '
        'txtDELIVPort
        '
        Me.txtDELIVPort.Location = New System.Drawing.Point(812, 34)
        Me.txtDELIVPort.Size = New System.Drawing.Size(150, 24)
        Me.txtDELIVPort.Name = "txtDELIVPort"
        '
        'lblDELIVMadeOn
        '
        Me.lblDELIVMadeOn.Location = New System.Drawing.Point(6, 62)
        Me.lblDELIVMadeOn.Size = New System.Drawing.Size(60, 24)
        Me.lblDELIVMadeOn.Name = "lblDELIVMadeOn"
        Me.lblDELIVMadeOn.Text = "Made On"
        '
        'txtlDELIVMadeOn
        '
        Me.txtlDELIVMadeOn.Location = New System.Drawing.Point(70, 62)
        Me.txtlDELIVMadeOn.Size = New System.Drawing.Size(90, 24)
        Me.txtlDELIVMadeOn.Name = "txtlDELIVMadeOn"
        Me.txtlDELIVMadeOn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblDELIVMadeBy
        '
        Me.lblDELIVMadeBy.Location = New System.Drawing.Point(164, 62)
        Me.lblDELIVMadeBy.Size = New System.Drawing.Size(60, 24)
        Me.lblDELIVMadeBy.Name = "lblDELIVMadeBy"
        Me.lblDELIVMadeBy.Text = "Made By"
        '
        'txtlDELIVMadeBy
        '
        Me.txtlDELIVMadeBy.Location = New System.Drawing.Point(228, 62)
        Me.txtlDELIVMadeBy.Size = New System.Drawing.Size(100, 24)
        Me.txtlDELIVMadeBy.Name = "txtlDELIVMadeBy"
        Me.txtlDELIVMadeBy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'tabParts
        '
        Me.tabParts.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprParts, Me.pnlPARTS})
        Me.tabParts.Name = "tabParts"
        Me.tabParts.Text = "Parts"
        Me.tabParts.UseVisualStyleBackColor = True
        '
        'sprParts
        '
        Me.sprParts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprParts.Name = "sprParts"
        Me.sprParts.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprParts_Sheet1})
        Me.sprParts.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'sprParts_Sheet1
        '
        Me.sprParts_Sheet1.Reset()
        Me.sprParts_Sheet1.SheetName = "Sheet1"
        Me.sprParts_Sheet1.ColumnCount = 30
        Me.sprParts_Sheet1.ColumnHeader.RowCount = 1
        Me.sprParts_Sheet1.RowCount = 0
        Me.sprParts_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprParts_Sheet1.Columns.Get(0).Width = 20!
        Me.sprParts_Sheet1.Columns.Get(1).Width = 70!
        Me.sprParts_Sheet1.Columns.Get(2).Width = 60!
        Me.sprParts_Sheet1.Columns.Get(3).Width = 150!
        Me.sprParts_Sheet1.Columns.Get(4).Width = 170!
        Me.sprParts_Sheet1.Columns.Get(5).Width = 20!
        Me.sprParts_Sheet1.Columns.Get(6).Width = 70!
        Me.sprParts_Sheet1.Columns.Get(7).Width = 90!
        Me.sprParts_Sheet1.Columns.Get(8).Width = 90!
        Me.sprParts_Sheet1.Columns.Get(9).Width = 40!
        Me.sprParts_Sheet1.Columns.Get(10).Width = 50!
        Me.sprParts_Sheet1.Columns.Get(11).Width = 55!
        Me.sprParts_Sheet1.Columns.Get(12).Width = 55!
        Me.sprParts_Sheet1.Columns.Get(13).Width = 55!
        Me.sprParts_Sheet1.Columns.Get(14).Width = 55!
        Me.sprParts_Sheet1.Columns.Get(15).Width = 90!
        Me.sprParts_Sheet1.Columns.Get(16).Width = 60!
        Me.sprParts_Sheet1.Columns.Get(17).Width = 150!
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Code"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Parts Code"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Equipment Name"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Parts Name"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Category"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Maker Code"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Finished Plan"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "DWG No."
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Unit"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "Working"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "Standard" & vbCrLf & "Stock"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "On Hand"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "On Order"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "Required"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "Item Code"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "Budget" & vbCrLf & "Code"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "Remarks"
        Dim ButtonCellType3 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 6).CellType = ButtonCellType3
        Me.sprParts_Sheet1.Columns.Get(18).Visible = False
        Me.sprParts_Sheet1.Columns.Get(19).Visible = False
        Me.sprParts_Sheet1.Columns.Get(20).Visible = False
        Me.sprParts_Sheet1.Columns.Get(21).Visible = False
        Me.sprParts_Sheet1.Columns.Get(22).Visible = False
        Me.sprParts_Sheet1.Columns.Get(23).Visible = False
        Me.sprParts_Sheet1.Columns.Get(24).Visible = False
        Me.sprParts_Sheet1.Columns.Get(25).Visible = False
        Me.sprParts_Sheet1.Columns.Get(26).Visible = False
        Me.sprParts_Sheet1.Columns.Get(27).Visible = False
        Me.sprParts_Sheet1.Columns.Get(28).Visible = False
        Me.sprParts_Sheet1.Columns.Get(29).Visible = False
        Me.sprParts_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprParts_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlPARTS
        '
        Me.pnlPARTS.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPartsTitle, Me.lblPartsSHIP, Me.btnPartsMenu, Me.btnPartsPreview, Me.btnPartsPrint, Me.btnPartsFilter, Me.btnPartsSerch, Me.btnExcel, Me.btnPartsDetail, Me.btnPartsModify, Me.btnPartsAppend, Me.btnPartsDelete, Me.btnPartsConfirm, Me.lblPartsConfirm, Me.grpPartsView})
        Me.pnlPARTS.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPARTS.Size = New System.Drawing.Size(800, 76)
        Me.pnlPARTS.Name = "pnlPARTS"
        '
        'lblPartsTitle
        '
        Me.lblPartsTitle.Location = New System.Drawing.Point(6, 6)
        Me.lblPartsTitle.Size = New System.Drawing.Size(200, 24)
        Me.lblPartsTitle.Name = "lblPartsTitle"
        Me.lblPartsTitle.Text = "- Parts List -"
        Me.lblPartsTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        '
        'lblPartsSHIP
        '
        Me.lblPartsSHIP.Location = New System.Drawing.Point(210, 6)
        Me.lblPartsSHIP.Size = New System.Drawing.Size(260, 24)
        Me.lblPartsSHIP.Name = "lblPartsSHIP"
        '
        'btnPartsMenu
        '
        Me.btnPartsMenu.Location = New System.Drawing.Point(474, 6)
        Me.btnPartsMenu.Size = New System.Drawing.Size(70, 24)
        Me.btnPartsMenu.Name = "btnPartsMenu"
        Me.btnPartsMenu.Text = "Menu"
        '
        'btnPartsPreview
        '
        Me.btnPartsPreview.Location = New System.Drawing.Point(548, 6)
        Me.btnPartsPreview.Size = New System.Drawing.Size(70, 24)
        Me.btnPartsPreview.Name = "btnPartsPreview"
        Me.btnPartsPreview.Text = "Preview"
        '
        'btnPartsPrint
        '
        Me.btnPartsPrint.Location = New System.Drawing.Point(622, 6)
        Me.btnPartsPrint.Size = New System.Drawing.Size(70, 24)
        Me.btnPartsPrint.Name = "btnPartsPrint"
        Me.btnPartsPrint.Text = "Print"
        '
        'btnPartsFilter
        '
        Me.btnPartsFilter.Location = New System.Drawing.Point(696, 6)
        Me.btnPartsFilter.Size = New System.Drawing.Size(70, 24)
        Me.btnPartsFilter.Name = "btnPartsFilter"
        Me.btnPartsFilter.Text = "Filter"
        '
        'btnPartsSerch
        '
        Me.btnPartsSerch.Location = New System.Drawing.Point(770, 6)
        Me.btnPartsSerch.Size = New System.Drawing.Size(70, 24)
        Me.btnPartsSerch.Name = "btnPartsSerch"
        Me.btnPartsSerch.Text = "Search"
        '
        'btnExcel
        '
        Me.btnExcel.Location = New System.Drawing.Point(844, 6)
        Me.btnExcel.Size = New System.Drawing.Size(70, 24)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Text = "Excel"
        '
        'btnPartsDetail
        '
        Me.btnPartsDetail.Location = New System.Drawing.Point(6, 34)
        Me.btnPartsDetail.Size = New System.Drawing.Size(90, 24)
        Me.btnPartsDetail.Name = "btnPartsDetail"
        Me.btnPartsDetail.Text = "Parts Detail"
        '
        'btnPartsModify
        '
        Me.btnPartsModify.Location = New System.Drawing.Point(100, 34)
        Me.btnPartsModify.Size = New System.Drawing.Size(70, 24)
        Me.btnPartsModify.Name = "btnPartsModify"
        Me.btnPartsModify.Text = "Modify"
        '
        'btnPartsAppend
        '
        Me.btnPartsAppend.Location = New System.Drawing.Point(174, 34)
        Me.btnPartsAppend.Size = New System.Drawing.Size(70, 24)
        Me.btnPartsAppend.Name = "btnPartsAppend"
        Me.btnPartsAppend.Text = "Append"
        '
        'btnPartsDelete
        '
        Me.btnPartsDelete.Location = New System.Drawing.Point(248, 34)
        Me.btnPartsDelete.Size = New System.Drawing.Size(70, 24)
        Me.btnPartsDelete.Name = "btnPartsDelete"
        Me.btnPartsDelete.Text = "Delete"
        '
        'btnPartsConfirm
        '
        Me.btnPartsConfirm.Location = New System.Drawing.Point(322, 34)
        Me.btnPartsConfirm.Size = New System.Drawing.Size(80, 24)
        Me.btnPartsConfirm.Name = "btnPartsConfirm"
        Me.btnPartsConfirm.Text = "Confirm"
        '
        'lblPartsConfirm
        '
        Me.lblPartsConfirm.Location = New System.Drawing.Point(406, 34)
        Me.lblPartsConfirm.Size = New System.Drawing.Size(140, 24)
        Me.lblPartsConfirm.Name = "lblPartsConfirm"
        Me.lblPartsConfirm.Text = "Revised at DALTETEC"
        '
        'grpPartsView
        '
        Me.grpPartsView.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlPartsView})
        Me.grpPartsView.Location = New System.Drawing.Point(550, 34)
        Me.grpPartsView.Size = New System.Drawing.Size(300, 44)
        Me.grpPartsView.Name = "grpPartsView"
        Me.grpPartsView.Text = "View"
        '
        'pnlPartsView
        '
        Me.pnlPartsView.Controls.AddRange(New System.Windows.Forms.Control() {Me.optPartsAll, Me.optPartsST, Me.optPartsUndlv})
        Me.pnlPartsView.Location = New System.Drawing.Point(4, 16)
        Me.pnlPartsView.Size = New System.Drawing.Size(290, 24)
        Me.pnlPartsView.Name = "pnlPartsView"
        Me.pnlPartsView.FlowDirection = System.Windows.Forms.FlowDirection.LeftToRight
        '
        'optPartsAll
        '
        Me.optPartsAll.Size = New System.Drawing.Size(90, 22)
        Me.optPartsAll.Name = "optPartsAll"
        Me.optPartsAll.Text = "All"
        '
        'optPartsST
        '
        Me.optPartsST.Size = New System.Drawing.Size(90, 22)
        Me.optPartsST.Name = "optPartsST"
        Me.optPartsST.Text = "Shortage"
        '
        'optPartsUndlv
        '
        Me.optPartsUndlv.Size = New System.Drawing.Size(90, 22)
        Me.optPartsUndlv.Name = "optPartsUndlv"
        Me.optPartsUndlv.Text = "Undelivered"
        '
        'tabHistory
        '
        Me.tabHistory.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprHISTORY, Me.pnlHISTORY})
        Me.tabHistory.Name = "tabHistory"
        Me.tabHistory.Text = "History"
        Me.tabHistory.UseVisualStyleBackColor = True
        '
        'sprHISTORY
        '
        Me.sprHISTORY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprHISTORY.Name = "sprHISTORY"
        Me.sprHISTORY.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprHISTORY_Sheet1})
        Me.sprHISTORY.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'sprHISTORY_Sheet1
        '
        Me.sprHISTORY_Sheet1.Reset()
        Me.sprHISTORY_Sheet1.SheetName = "Sheet1"
        Me.sprHISTORY_Sheet1.ColumnCount = 32
        Me.sprHISTORY_Sheet1.ColumnHeader.RowCount = 1
        Me.sprHISTORY_Sheet1.RowCount = 0
        Me.sprHISTORY_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprHISTORY_Sheet1.Columns.Get(0).Width = 70!
        Me.sprHISTORY_Sheet1.Columns.Get(1).Width = 60!
        Me.sprHISTORY_Sheet1.Columns.Get(2).Width = 150!
        Me.sprHISTORY_Sheet1.Columns.Get(3).Width = 170!
        Me.sprHISTORY_Sheet1.Columns.Get(4).Width = 70!
        Me.sprHISTORY_Sheet1.Columns.Get(5).Width = 90!
        Me.sprHISTORY_Sheet1.Columns.Get(6).Width = 90!
        Me.sprHISTORY_Sheet1.Columns.Get(7).Width = 90!
        Me.sprHISTORY_Sheet1.Columns.Get(8).Width = 50!
        Me.sprHISTORY_Sheet1.Columns.Get(9).Width = 40!
        Me.sprHISTORY_Sheet1.Columns.Get(10).Width = 50!
        Me.sprHISTORY_Sheet1.Columns.Get(11).Width = 55!
        Me.sprHISTORY_Sheet1.Columns.Get(12).Width = 80!
        Me.sprHISTORY_Sheet1.Columns.Get(13).Width = 50!
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Code"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Parts Code"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Equipment Name"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Parts Name"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Category"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Maker Code"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Finished Plan"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "DWG No."
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Genuine" & vbCrLf & "Type"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Unit"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Working"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "Standard" & vbCrLf & "Stock"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "Date"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "Qty"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 22).Value = "Item Code"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 23).Value = "Budget" & vbCrLf & "Code"
        Dim ButtonCellType4 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 4).CellType = ButtonCellType4
        Dim GeneralCellType62 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprHISTORY_Sheet1.Columns.Get(12).CellType = GeneralCellType62
        Dim GeneralCellType63 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprHISTORY_Sheet1.Columns.Get(19).CellType = GeneralCellType63
        Dim GeneralCellType66 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprHISTORY_Sheet1.Columns.Get(20).CellType = GeneralCellType66
        Dim GeneralCellType64 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprHISTORY_Sheet1.Columns.Get(21).CellType = GeneralCellType64
        Me.sprHISTORY_Sheet1.Columns.Get(24).Visible = False
        Me.sprHISTORY_Sheet1.Columns.Get(25).Visible = False
        Me.sprHISTORY_Sheet1.Columns.Get(26).Visible = False
        Me.sprHISTORY_Sheet1.Columns.Get(27).Visible = False
        Me.sprHISTORY_Sheet1.Columns.Get(28).Visible = False
        Me.sprHISTORY_Sheet1.Columns.Get(29).Visible = False
        Me.sprHISTORY_Sheet1.Columns.Get(30).Visible = False
        Me.sprHISTORY_Sheet1.Columns.Get(31).Visible = False
        Me.sprHISTORY_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprHISTORY_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlHISTORY
        '
        Me.pnlHISTORY.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblHISTORYTitle, Me.lblHISTORYSHIP, Me.btnHISTORYMenu, Me.btnHISTORYPreview, Me.btnHISTORYPrint, Me.btnHISTORYFilter, Me.btnHISTORYSearch, Me.btnHistoryDetail, Me.btnHISTORYExcel, Me.btnHISTORYPeriod, Me.lblHISTORYPeriodFrom, Me.lblHISTORYPeriodSepa_STP, Me.lblHISTORYPeriodTo, Me.glpHISTORYView, Me.Panel1})
        Me.pnlHISTORY.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHISTORY.Size = New System.Drawing.Size(800, 76)
        Me.pnlHISTORY.Name = "pnlHISTORY"
        '
        'lblHISTORYTitle
        '
        Me.lblHISTORYTitle.Location = New System.Drawing.Point(6, 6)
        Me.lblHISTORYTitle.Size = New System.Drawing.Size(200, 24)
        Me.lblHISTORYTitle.Name = "lblHISTORYTitle"
        Me.lblHISTORYTitle.Text = "- History -"
        Me.lblHISTORYTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        '
        'lblHISTORYSHIP
        '
        Me.lblHISTORYSHIP.Location = New System.Drawing.Point(210, 6)
        Me.lblHISTORYSHIP.Size = New System.Drawing.Size(260, 24)
        Me.lblHISTORYSHIP.Name = "lblHISTORYSHIP"
        '
        'btnHISTORYMenu
        '
        Me.btnHISTORYMenu.Location = New System.Drawing.Point(474, 6)
        Me.btnHISTORYMenu.Size = New System.Drawing.Size(70, 24)
        Me.btnHISTORYMenu.Name = "btnHISTORYMenu"
        Me.btnHISTORYMenu.Text = "Menu"
        '
        'btnHISTORYPreview
        '
        Me.btnHISTORYPreview.Location = New System.Drawing.Point(548, 6)
        Me.btnHISTORYPreview.Size = New System.Drawing.Size(70, 24)
        Me.btnHISTORYPreview.Name = "btnHISTORYPreview"
        Me.btnHISTORYPreview.Text = "Preview"
        '
        'btnHISTORYPrint
        '
        Me.btnHISTORYPrint.Location = New System.Drawing.Point(622, 6)
        Me.btnHISTORYPrint.Size = New System.Drawing.Size(70, 24)
        Me.btnHISTORYPrint.Name = "btnHISTORYPrint"
        Me.btnHISTORYPrint.Text = "Print"
        '
        'btnHISTORYFilter
        '
        Me.btnHISTORYFilter.Location = New System.Drawing.Point(696, 6)
        Me.btnHISTORYFilter.Size = New System.Drawing.Size(70, 24)
        Me.btnHISTORYFilter.Name = "btnHISTORYFilter"
        Me.btnHISTORYFilter.Text = "Filter"
        '
        'btnHISTORYSearch
        '
        Me.btnHISTORYSearch.Location = New System.Drawing.Point(770, 6)
        Me.btnHISTORYSearch.Size = New System.Drawing.Size(70, 24)
        Me.btnHISTORYSearch.Name = "btnHISTORYSearch"
        Me.btnHISTORYSearch.Text = "Search"
        '
        'btnHistoryDetail
        '
        Me.btnHistoryDetail.Location = New System.Drawing.Point(844, 6)
        Me.btnHistoryDetail.Size = New System.Drawing.Size(90, 24)
        Me.btnHistoryDetail.Name = "btnHistoryDetail"
        Me.btnHistoryDetail.Text = "Parts Detail"
        '
        'btnHISTORYExcel
        '
        Me.btnHISTORYExcel.Location = New System.Drawing.Point(938, 6)
        Me.btnHISTORYExcel.Size = New System.Drawing.Size(70, 24)
        Me.btnHISTORYExcel.Name = "btnHISTORYExcel"
        Me.btnHISTORYExcel.Text = "Excel"
        '
        'btnHISTORYPeriod
        '
        Me.btnHISTORYPeriod.Location = New System.Drawing.Point(6, 34)
        Me.btnHISTORYPeriod.Size = New System.Drawing.Size(70, 24)
        Me.btnHISTORYPeriod.Name = "btnHISTORYPeriod"
        Me.btnHISTORYPeriod.Text = "Period"
        '
        'lblHISTORYPeriodFrom
        '
        Me.lblHISTORYPeriodFrom.Location = New System.Drawing.Point(80, 34)
        Me.lblHISTORYPeriodFrom.Size = New System.Drawing.Size(90, 24)
        Me.lblHISTORYPeriodFrom.Name = "lblHISTORYPeriodFrom"
        Me.lblHISTORYPeriodFrom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblHISTORYPeriodSepa_STP
        '
        Me.lblHISTORYPeriodSepa_STP.Location = New System.Drawing.Point(174, 34)
        Me.lblHISTORYPeriodSepa_STP.Size = New System.Drawing.Size(14, 24)
        Me.lblHISTORYPeriodSepa_STP.Name = "lblHISTORYPeriodSepa_STP"
        Me.lblHISTORYPeriodSepa_STP.Text = "~"
        '
        'lblHISTORYPeriodTo
        '
        Me.lblHISTORYPeriodTo.Location = New System.Drawing.Point(192, 34)
        Me.lblHISTORYPeriodTo.Size = New System.Drawing.Size(90, 24)
        Me.lblHISTORYPeriodTo.Name = "lblHISTORYPeriodTo"
        Me.lblHISTORYPeriodTo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'glpHISTORYView
        '
        Me.glpHISTORYView.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlHISTORYView})
        Me.glpHISTORYView.Location = New System.Drawing.Point(286, 34)
        Me.glpHISTORYView.Size = New System.Drawing.Size(320, 44)
        Me.glpHISTORYView.Name = "glpHISTORYView"
        Me.glpHISTORYView.Text = "View"
        '
        'pnlHISTORYView
        '
        Me.pnlHISTORYView.Controls.AddRange(New System.Windows.Forms.Control() {Me.optHISTORYCsmd, Me.optHISTORYReqs, Me.optHISTORYDeliv})
        Me.pnlHISTORYView.Location = New System.Drawing.Point(4, 16)
        Me.pnlHISTORYView.Size = New System.Drawing.Size(310, 24)
        Me.pnlHISTORYView.Name = "pnlHISTORYView"
        Me.pnlHISTORYView.FlowDirection = System.Windows.Forms.FlowDirection.LeftToRight
        '
        'optHISTORYCsmd
        '
        Me.optHISTORYCsmd.Size = New System.Drawing.Size(100, 22)
        Me.optHISTORYCsmd.Name = "optHISTORYCsmd"
        Me.optHISTORYCsmd.Text = "Consumption"
        '
        'optHISTORYReqs
        '
        Me.optHISTORYReqs.Size = New System.Drawing.Size(100, 22)
        Me.optHISTORYReqs.Name = "optHISTORYReqs"
        Me.optHISTORYReqs.Text = "Order"
        '
        'optHISTORYDeliv
        '
        Me.optHISTORYDeliv.Size = New System.Drawing.Size(100, 22)
        Me.optHISTORYDeliv.Name = "optHISTORYDeliv"
        Me.optHISTORYDeliv.Text = "Delivery"
        '
        'Panel1
        '
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblHISTORYGTotal, Me.lbltHISTORYGTotal})
        Me.Panel1.Location = New System.Drawing.Point(610, 34)
        Me.Panel1.Size = New System.Drawing.Size(260, 26)
        Me.Panel1.Name = "Panel1"
        '
        'lblHISTORYGTotal
        '
        Me.lblHISTORYGTotal.Location = New System.Drawing.Point(2, 2)
        Me.lblHISTORYGTotal.Size = New System.Drawing.Size(90, 24)
        Me.lblHISTORYGTotal.Name = "lblHISTORYGTotal"
        Me.lblHISTORYGTotal.Text = "Grand Total"
        '
        'lbltHISTORYGTotal
        '
        Me.lbltHISTORYGTotal.Location = New System.Drawing.Point(96, 2)
        Me.lbltHISTORYGTotal.Size = New System.Drawing.Size(150, 24)
        Me.lbltHISTORYGTotal.Name = "lbltHISTORYGTotal"
        Me.lbltHISTORYGTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'tabARPT
        '
        Me.tabARPT.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprAnnualRep, Me.pnlARPT})
        Me.tabARPT.Name = "tabARPT"
        Me.tabARPT.Text = "Annual Report"
        Me.tabARPT.UseVisualStyleBackColor = True
        '
        'sprAnnualRep
        '
        Me.sprAnnualRep.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprAnnualRep.Name = "sprAnnualRep"
        Me.sprAnnualRep.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprAnnualRep_Sheet1})
        Me.sprAnnualRep.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'sprAnnualRep_Sheet1
        '
        Me.sprAnnualRep_Sheet1.Reset()
        Me.sprAnnualRep_Sheet1.SheetName = "Sheet1"
        Me.sprAnnualRep_Sheet1.ColumnCount = 31
        Me.sprAnnualRep_Sheet1.ColumnHeader.RowCount = 1
        Me.sprAnnualRep_Sheet1.RowCount = 0
        Me.sprAnnualRep_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprAnnualRep_Sheet1.Columns.Get(0).Width = 70!
        Me.sprAnnualRep_Sheet1.Columns.Get(1).Width = 60!
        Me.sprAnnualRep_Sheet1.Columns.Get(2).Width = 150!
        Me.sprAnnualRep_Sheet1.Columns.Get(3).Width = 170!
        Me.sprAnnualRep_Sheet1.Columns.Get(4).Width = 70!
        Me.sprAnnualRep_Sheet1.Columns.Get(5).Width = 90!
        Me.sprAnnualRep_Sheet1.Columns.Get(6).Width = 90!
        Me.sprAnnualRep_Sheet1.Columns.Get(7).Width = 50!
        Me.sprAnnualRep_Sheet1.Columns.Get(8).Width = 40!
        Me.sprAnnualRep_Sheet1.Columns.Get(9).Width = 50!
        Me.sprAnnualRep_Sheet1.Columns.Get(10).Width = 55!
        Me.sprAnnualRep_Sheet1.Columns.Get(11).Width = 55!
        Me.sprAnnualRep_Sheet1.Columns.Get(12).Width = 55!
        Me.sprAnnualRep_Sheet1.Columns.Get(13).Width = 55!
        Me.sprAnnualRep_Sheet1.Columns.Get(14).Width = 55!
        Me.sprAnnualRep_Sheet1.Columns.Get(15).Width = 55!
        Me.sprAnnualRep_Sheet1.Columns.Get(16).Width = 55!
        Me.sprAnnualRep_Sheet1.Columns.Get(17).Width = 55!
        Me.sprAnnualRep_Sheet1.Columns.Get(18).Width = 55!
        Me.sprAnnualRep_Sheet1.Columns.Get(19).Width = 90!
        Me.sprAnnualRep_Sheet1.Columns.Get(20).Width = 60!
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Code"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Parts Code"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Equipment Name"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Parts Name"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Category"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Maker Code"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "DWG No."
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Genuine" & vbCrLf & "Type"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Unit"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Working"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Standard" & vbCrLf & "Stock"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "On Hand"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "On Order"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "Required"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "On Hand" & vbCrLf & "(Last)"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "On Hand" & vbCrLf & "(Current)"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "Consumed"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "Ordered"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "Delivered"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "Item Code"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "Budget" & vbCrLf & "Code"
        Dim ButtonCellType5 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 4).CellType = ButtonCellType5
        Dim GeneralCellType65 As FarPoint.Win.Spread.CellType.GeneralCellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Me.sprAnnualRep_Sheet1.Columns.Get(26).CellType = GeneralCellType65
        Me.sprAnnualRep_Sheet1.Columns.Get(21).Visible = False
        Me.sprAnnualRep_Sheet1.Columns.Get(22).Visible = False
        Me.sprAnnualRep_Sheet1.Columns.Get(23).Visible = False
        Me.sprAnnualRep_Sheet1.Columns.Get(24).Visible = False
        Me.sprAnnualRep_Sheet1.Columns.Get(25).Visible = False
        Me.sprAnnualRep_Sheet1.Columns.Get(26).Visible = False
        Me.sprAnnualRep_Sheet1.Columns.Get(27).Visible = False
        Me.sprAnnualRep_Sheet1.Columns.Get(28).Visible = False
        Me.sprAnnualRep_Sheet1.Columns.Get(29).Visible = False
        Me.sprAnnualRep_Sheet1.Columns.Get(30).Visible = False
        Me.sprAnnualRep_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprAnnualRep_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlARPT
        '
        Me.pnlARPT.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblARPTTitle, Me.lblARPTSHIP, Me.btnARPTMenu, Me.btnARPTPreview, Me.btnARPTPrint, Me.btnARPTFilter, Me.btnARPTSearch, Me.btnARPTDetail, Me.btnARPTPeriod, Me.lblARPTPeriodFrom, Me.lblARPTPeriodSepa, Me.lblARPTPeriodTo, Me.lblARPTMadeOn, Me.lbltARPTMadeOn, Me.lblARPTMadeBy, Me.lbltARPTMadeBy, Me.pnlARPTGTotal})
        Me.pnlARPT.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlARPT.Size = New System.Drawing.Size(800, 62)
        Me.pnlARPT.Name = "pnlARPT"
        '
        'lblARPTTitle
        '
        Me.lblARPTTitle.Location = New System.Drawing.Point(6, 6)
        Me.lblARPTTitle.Size = New System.Drawing.Size(200, 24)
        Me.lblARPTTitle.Name = "lblARPTTitle"
        Me.lblARPTTitle.Text = "- Annual Report -"
        Me.lblARPTTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        '
        'lblARPTSHIP
        '
        Me.lblARPTSHIP.Location = New System.Drawing.Point(210, 6)
        Me.lblARPTSHIP.Size = New System.Drawing.Size(260, 24)
        Me.lblARPTSHIP.Name = "lblARPTSHIP"
        '
        'btnARPTMenu
        '
        Me.btnARPTMenu.Location = New System.Drawing.Point(474, 6)
        Me.btnARPTMenu.Size = New System.Drawing.Size(70, 24)
        Me.btnARPTMenu.Name = "btnARPTMenu"
        Me.btnARPTMenu.Text = "Menu"
        '
        'btnARPTPreview
        '
        Me.btnARPTPreview.Location = New System.Drawing.Point(548, 6)
        Me.btnARPTPreview.Size = New System.Drawing.Size(70, 24)
        Me.btnARPTPreview.Name = "btnARPTPreview"
        Me.btnARPTPreview.Text = "Preview"
        '
        'btnARPTPrint
        '
        Me.btnARPTPrint.Location = New System.Drawing.Point(622, 6)
        Me.btnARPTPrint.Size = New System.Drawing.Size(70, 24)
        Me.btnARPTPrint.Name = "btnARPTPrint"
        Me.btnARPTPrint.Text = "Print"
        '
        'btnARPTFilter
        '
        Me.btnARPTFilter.Location = New System.Drawing.Point(696, 6)
        Me.btnARPTFilter.Size = New System.Drawing.Size(70, 24)
        Me.btnARPTFilter.Name = "btnARPTFilter"
        Me.btnARPTFilter.Text = "Filter"
        '
        'btnARPTSearch
        '
        Me.btnARPTSearch.Location = New System.Drawing.Point(770, 6)
        Me.btnARPTSearch.Size = New System.Drawing.Size(70, 24)
        Me.btnARPTSearch.Name = "btnARPTSearch"
        Me.btnARPTSearch.Text = "Search"
        '
        'btnARPTDetail
        '
        Me.btnARPTDetail.Location = New System.Drawing.Point(844, 6)
        Me.btnARPTDetail.Size = New System.Drawing.Size(90, 24)
        Me.btnARPTDetail.Name = "btnARPTDetail"
        Me.btnARPTDetail.Text = "Parts Detail"
        '
        'btnARPTPeriod
        '
        Me.btnARPTPeriod.Location = New System.Drawing.Point(6, 34)
        Me.btnARPTPeriod.Size = New System.Drawing.Size(70, 24)
        Me.btnARPTPeriod.Name = "btnARPTPeriod"
        Me.btnARPTPeriod.Text = "Period"
        '
        'lblARPTPeriodFrom
        '
        Me.lblARPTPeriodFrom.Location = New System.Drawing.Point(80, 34)
        Me.lblARPTPeriodFrom.Size = New System.Drawing.Size(90, 24)
        Me.lblARPTPeriodFrom.Name = "lblARPTPeriodFrom"
        Me.lblARPTPeriodFrom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblARPTPeriodSepa
        '
        Me.lblARPTPeriodSepa.Location = New System.Drawing.Point(174, 34)
        Me.lblARPTPeriodSepa.Size = New System.Drawing.Size(14, 24)
        Me.lblARPTPeriodSepa.Name = "lblARPTPeriodSepa"
        Me.lblARPTPeriodSepa.Text = "~"
        '
        'lblARPTPeriodTo
        '
        Me.lblARPTPeriodTo.Location = New System.Drawing.Point(192, 34)
        Me.lblARPTPeriodTo.Size = New System.Drawing.Size(90, 24)
        Me.lblARPTPeriodTo.Name = "lblARPTPeriodTo"
        Me.lblARPTPeriodTo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblARPTMadeOn
        '
        Me.lblARPTMadeOn.Location = New System.Drawing.Point(286, 34)
        Me.lblARPTMadeOn.Size = New System.Drawing.Size(60, 24)
        Me.lblARPTMadeOn.Name = "lblARPTMadeOn"
        Me.lblARPTMadeOn.Text = "Made On"
        '
        'lbltARPTMadeOn
        '
        Me.lbltARPTMadeOn.Location = New System.Drawing.Point(350, 34)
        Me.lbltARPTMadeOn.Size = New System.Drawing.Size(90, 24)
        Me.lbltARPTMadeOn.Name = "lbltARPTMadeOn"
        Me.lbltARPTMadeOn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblARPTMadeBy
        '
        Me.lblARPTMadeBy.Location = New System.Drawing.Point(444, 34)
        Me.lblARPTMadeBy.Size = New System.Drawing.Size(60, 24)
        Me.lblARPTMadeBy.Name = "lblARPTMadeBy"
        Me.lblARPTMadeBy.Text = "Made By"
        '
        'lbltARPTMadeBy
        '
        Me.lbltARPTMadeBy.Location = New System.Drawing.Point(508, 34)
        Me.lbltARPTMadeBy.Size = New System.Drawing.Size(100, 24)
        Me.lbltARPTMadeBy.Name = "lbltARPTMadeBy"
        Me.lbltARPTMadeBy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'pnlARPTGTotal
        '
        Me.pnlARPTGTotal.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblARPTGTotal, Me.lbltARPTGTotal})
        Me.pnlARPTGTotal.Location = New System.Drawing.Point(612, 34)
        Me.pnlARPTGTotal.Size = New System.Drawing.Size(260, 26)
        Me.pnlARPTGTotal.Name = "pnlARPTGTotal"
        '
        'lblARPTGTotal
        '
        Me.lblARPTGTotal.Location = New System.Drawing.Point(2, 2)
        Me.lblARPTGTotal.Size = New System.Drawing.Size(90, 24)
        Me.lblARPTGTotal.Name = "lblARPTGTotal"
        Me.lblARPTGTotal.Text = "Grand Total"
        '
        'lbltARPTGTotal
        '
        Me.lbltARPTGTotal.Location = New System.Drawing.Point(96, 2)
        Me.lbltARPTGTotal.Size = New System.Drawing.Size(150, 24)
        Me.lbltARPTGTotal.Name = "lbltARPTGTotal"
        Me.lbltARPTGTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'tabMaster
        '
        Me.tabMaster.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabMasterList, Me.pnlMaster})
        Me.tabMaster.Name = "tabMaster"
        Me.tabMaster.Text = "Master"
        Me.tabMaster.UseVisualStyleBackColor = True
        '
        'tabMasterList
        '
        Me.tabMasterList.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabEquip, Me.tabStore, Me.TabSupplier})
        Me.tabMasterList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMasterList.Name = "tabMasterList"
        '
        'tabEquip
        '
        Me.tabEquip.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprMasterEquip})
        Me.tabEquip.Name = "tabEquip"
        Me.tabEquip.Text = "Equipment"
        Me.tabEquip.UseVisualStyleBackColor = True
        '
        'sprMasterEquip
        '
        Me.sprMasterEquip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprMasterEquip.Name = "sprMasterEquip"
        Me.sprMasterEquip.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprMasterEquip_Sheet1})
        Me.sprMasterEquip.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'sprMasterEquip_Sheet1
        '
        Me.sprMasterEquip_Sheet1.Reset()
        Me.sprMasterEquip_Sheet1.SheetName = "Sheet1"
        Me.sprMasterEquip_Sheet1.ColumnCount = 6
        Me.sprMasterEquip_Sheet1.ColumnHeader.RowCount = 1
        Me.sprMasterEquip_Sheet1.RowCount = 0
        Me.sprMasterEquip_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprMasterEquip_Sheet1.Columns.Get(0).Width = 80!
        Me.sprMasterEquip_Sheet1.Columns.Get(1).Width = 220!
        Me.sprMasterEquip_Sheet1.Columns.Get(2).Width = 120!
        Me.sprMasterEquip_Sheet1.Columns.Get(3).Width = 120!
        Me.sprMasterEquip_Sheet1.Columns.Get(4).Width = 150!
        Me.sprMasterEquip_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Code"
        Me.sprMasterEquip_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Equipment Name"
        Me.sprMasterEquip_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Type"
        Me.sprMasterEquip_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Model"
        Me.sprMasterEquip_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Maker"
        Me.sprMasterEquip_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "EQUIP_ID"
        Me.sprMasterEquip_Sheet1.Columns.Get(5).Visible = False
        Me.sprMasterEquip_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprMasterEquip_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'tabStore
        '
        Me.tabStore.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprMasterStore})
        Me.tabStore.Name = "tabStore"
        Me.tabStore.Text = "Stores"
        Me.tabStore.UseVisualStyleBackColor = True
        '
        'sprMasterStore
        '
        Me.sprMasterStore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprMasterStore.Name = "sprMasterStore"
        Me.sprMasterStore.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprMasterStore_Sheet1})
        Me.sprMasterStore.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'sprMasterStore_Sheet1
        '
        Me.sprMasterStore_Sheet1.Reset()
        Me.sprMasterStore_Sheet1.SheetName = "Sheet1"
        Me.sprMasterStore_Sheet1.ColumnCount = 3
        Me.sprMasterStore_Sheet1.ColumnHeader.RowCount = 1
        Me.sprMasterStore_Sheet1.RowCount = 0
        Me.sprMasterStore_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprMasterStore_Sheet1.Columns.Get(0).Width = 100!
        Me.sprMasterStore_Sheet1.Columns.Get(1).Width = 250!
        Me.sprMasterStore_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Code"
        Me.sprMasterStore_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Stores Name"
        Me.sprMasterStore_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "STORES_ID"
        Me.sprMasterStore_Sheet1.Columns.Get(2).Visible = False
        Me.sprMasterStore_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprMasterStore_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'TabSupplier
        '
        Me.TabSupplier.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprMasterSupplier})
        Me.TabSupplier.Name = "TabSupplier"
        Me.TabSupplier.Text = "Supplier"
        Me.TabSupplier.UseVisualStyleBackColor = True
        '
        'sprMasterSupplier
        '
        Me.sprMasterSupplier.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprMasterSupplier.Name = "sprMasterSupplier"
        Me.sprMasterSupplier.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprMasterSupplier_Sheet1})
        Me.sprMasterSupplier.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'sprMasterSupplier_Sheet1
        '
        Me.sprMasterSupplier_Sheet1.Reset()
        Me.sprMasterSupplier_Sheet1.SheetName = "Sheet1"
        Me.sprMasterSupplier_Sheet1.ColumnCount = 8
        Me.sprMasterSupplier_Sheet1.ColumnHeader.RowCount = 1
        Me.sprMasterSupplier_Sheet1.RowCount = 0
        Me.sprMasterSupplier_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        Me.sprMasterSupplier_Sheet1.Columns.Get(0).Width = 90!
        Me.sprMasterSupplier_Sheet1.Columns.Get(1).Width = 200!
        Me.sprMasterSupplier_Sheet1.Columns.Get(2).Width = 120!
        Me.sprMasterSupplier_Sheet1.Columns.Get(3).Width = 180!
        Me.sprMasterSupplier_Sheet1.Columns.Get(4).Width = 100!
        Me.sprMasterSupplier_Sheet1.Columns.Get(5).Width = 100!
        Me.sprMasterSupplier_Sheet1.Columns.Get(6).Width = 250!
        Me.sprMasterSupplier_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Code"
        Me.sprMasterSupplier_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Supplier Name"
        Me.sprMasterSupplier_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Person in Charge"
        Me.sprMasterSupplier_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "E-mail"
        Me.sprMasterSupplier_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "TEL"
        Me.sprMasterSupplier_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "FAX"
        Me.sprMasterSupplier_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Address"
        Me.sprMasterSupplier_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "SUPP_ID"
        Me.sprMasterSupplier_Sheet1.Columns.Get(7).Visible = False
        Me.sprMasterSupplier_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprMasterSupplier_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlMaster
        '
        Me.pnlMaster.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMASTERTitle, Me.lblMasterSHIP, Me.btnMasterMenu, Me.btnMasterPreview, Me.btnMasterPrint, Me.btnMasterExcel, Me.btnDetail, Me.btnMasterModify, Me.btnMasterAppend, Me.btnMasterDelete})
        Me.pnlMaster.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMaster.Size = New System.Drawing.Size(800, 62)
        Me.pnlMaster.Name = "pnlMaster"
        '
        'lblMASTERTitle
        '
        Me.lblMASTERTitle.Location = New System.Drawing.Point(6, 6)
        Me.lblMASTERTitle.Size = New System.Drawing.Size(200, 24)
        Me.lblMASTERTitle.Name = "lblMASTERTitle"
        Me.lblMASTERTitle.Text = "- Master -"
        Me.lblMASTERTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        '
        'lblMasterSHIP
        '
        Me.lblMasterSHIP.Location = New System.Drawing.Point(210, 6)
        Me.lblMasterSHIP.Size = New System.Drawing.Size(260, 24)
        Me.lblMasterSHIP.Name = "lblMasterSHIP"
        '
        'btnMasterMenu
        '
        Me.btnMasterMenu.Location = New System.Drawing.Point(474, 6)
        Me.btnMasterMenu.Size = New System.Drawing.Size(70, 24)
        Me.btnMasterMenu.Name = "btnMasterMenu"
        Me.btnMasterMenu.Text = "Menu"
        '
        'btnMasterPreview
        '
        Me.btnMasterPreview.Location = New System.Drawing.Point(548, 6)
        Me.btnMasterPreview.Size = New System.Drawing.Size(70, 24)
        Me.btnMasterPreview.Name = "btnMasterPreview"
        Me.btnMasterPreview.Text = "Preview"
        '
        'btnMasterPrint
        '
        Me.btnMasterPrint.Location = New System.Drawing.Point(622, 6)
        Me.btnMasterPrint.Size = New System.Drawing.Size(70, 24)
        Me.btnMasterPrint.Name = "btnMasterPrint"
        Me.btnMasterPrint.Text = "Print"
        '
        'btnMasterExcel
        '
        Me.btnMasterExcel.Location = New System.Drawing.Point(696, 6)
        Me.btnMasterExcel.Size = New System.Drawing.Size(70, 24)
        Me.btnMasterExcel.Name = "btnMasterExcel"
        Me.btnMasterExcel.Text = "Excel"
        '
        'btnDetail
        '
        Me.btnDetail.Location = New System.Drawing.Point(6, 34)
        Me.btnDetail.Size = New System.Drawing.Size(70, 24)
        Me.btnDetail.Name = "btnDetail"
        Me.btnDetail.Text = "Detail"
        '
        'btnMasterModify
        '
        Me.btnMasterModify.Location = New System.Drawing.Point(80, 34)
        Me.btnMasterModify.Size = New System.Drawing.Size(70, 24)
        Me.btnMasterModify.Name = "btnMasterModify"
        Me.btnMasterModify.Text = "Modify"
        '
        'btnMasterAppend
        '
        Me.btnMasterAppend.Location = New System.Drawing.Point(154, 34)
        Me.btnMasterAppend.Size = New System.Drawing.Size(70, 24)
        Me.btnMasterAppend.Name = "btnMasterAppend"
        Me.btnMasterAppend.Text = "Append"
        '
        'btnMasterDelete
        '
        Me.btnMasterDelete.Location = New System.Drawing.Point(228, 34)
        Me.btnMasterDelete.Size = New System.Drawing.Size(70, 24)
        Me.btnMasterDelete.Name = "btnMasterDelete"
        Me.btnMasterDelete.Text = "Delete"
        '
        'tabIHM
        '
        Me.tabIHM.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprIHM, Me.pnlIHM})
        Me.tabIHM.Name = "tabIHM"
        Me.tabIHM.Text = "IHM"
        Me.tabIHM.UseVisualStyleBackColor = True
        '
        'sprIHM
        '
        Me.sprIHM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprIHM.Name = "sprIHM"
        Me.sprIHM.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprIHM_Sheet1})
        Me.sprIHM.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        '
        'sprIHM_Sheet1
        '
        Me.sprIHM_Sheet1.Reset()
        Me.sprIHM_Sheet1.SheetName = "Sheet1"
        Me.sprIHM_Sheet1.ColumnCount = 24
        Me.sprIHM_Sheet1.ColumnHeader.RowCount = 1
        Me.sprIHM_Sheet1.RowCount = 0
        Me.sprIHM_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        For i As Integer = 0 To 23
            Me.sprIHM_Sheet1.Columns.Get(i).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Next
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Code"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Parts Code"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Equipment Name"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Parts Name"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Maker Code"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Finished Plan"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "DWG No."
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Materials"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Category"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Unit"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "Working"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "Standard" & vbCrLf & "Stock"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "On Hand"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "Stores"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "Stores Code"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "Parts where used"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "IHM Part"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "IHM Table"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "SMD"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "MD"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "SDoc"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 22).Value = "Remarks"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 23).Value = "IHM_PARTS_Master_ID"
        Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 9).CellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        CType(Me.sprIHM_Sheet1.ColumnHeader.Cells.Get(0, 9).CellType, FarPoint.Win.Spread.CellType.ButtonCellType).Text = "Category"
        Me.sprIHM_Sheet1.Columns.Get(19).CellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprIHM_Sheet1.Columns.Get(20).CellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprIHM_Sheet1.Columns.Get(21).CellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprIHM_Sheet1.Columns.Get(23).Visible = False
        Me.sprIHM_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprIHM_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlIHM
        '
        Me.pnlIHM.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblIHMtitle, Me.lblIHMSHIP, Me.btnIHMMenu, Me.btnIHMPreview, Me.btnIHMPrint, Me.btnIHMFilter, Me.btnIHMDPD, Me.btnIHMExcel, Me.lblIHMPartⅠ, Me.optIHMPartⅠ_1, Me.optIHMPartⅠ_2, Me.optIHMPartⅠ_3, Me.lblIHMPartⅡ, Me.optIHMPartⅡ_1, Me.lblIHMPartⅢ, Me.optIHMPartⅢ_1, Me.optIHMPartⅢ_2, Me.optIHMPartⅢ_3, Me.optIHMPartⅢ_4})
        Me.pnlIHM.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIHM.Size = New System.Drawing.Size(800, 62)
        Me.pnlIHM.Name = "pnlIHM"
        '
        'lblIHMtitle
        '
        Me.lblIHMtitle.Location = New System.Drawing.Point(6, 6)
        Me.lblIHMtitle.Size = New System.Drawing.Size(200, 24)
        Me.lblIHMtitle.Name = "lblIHMtitle"
        Me.lblIHMtitle.Text = "- IHM Parts List -"
        '
        'lblIHMSHIP
        '
        Me.lblIHMSHIP.Location = New System.Drawing.Point(210, 6)
        Me.lblIHMSHIP.Size = New System.Drawing.Size(260, 24)
        Me.lblIHMSHIP.Name = "lblIHMSHIP"
        '
        'btnIHMMenu
        '
        Me.btnIHMMenu.Location = New System.Drawing.Point(474, 6)
        Me.btnIHMMenu.Size = New System.Drawing.Size(70, 24)
        Me.btnIHMMenu.Name = "btnIHMMenu"
        Me.btnIHMMenu.Text = "Menu"
        '
        'btnIHMPreview
        '
        Me.btnIHMPreview.Location = New System.Drawing.Point(548, 6)
        Me.btnIHMPreview.Size = New System.Drawing.Size(70, 24)
        Me.btnIHMPreview.Name = "btnIHMPreview"
        Me.btnIHMPreview.Text = "Preview"
        '
        'btnIHMPrint
        '
        Me.btnIHMPrint.Location = New System.Drawing.Point(622, 6)
        Me.btnIHMPrint.Size = New System.Drawing.Size(70, 24)
        Me.btnIHMPrint.Name = "btnIHMPrint"
        Me.btnIHMPrint.Text = "Print"
        '
        'btnIHMFilter
        '
        Me.btnIHMFilter.Location = New System.Drawing.Point(696, 6)
        Me.btnIHMFilter.Size = New System.Drawing.Size(70, 24)
        Me.btnIHMFilter.Name = "btnIHMFilter"
        Me.btnIHMFilter.Text = "Filter"
        '
        'btnIHMDPD
        '
        Me.btnIHMDPD.Location = New System.Drawing.Point(770, 6)
        Me.btnIHMDPD.Size = New System.Drawing.Size(70, 24)
        Me.btnIHMDPD.Name = "btnIHMDPD"
        Me.btnIHMDPD.Text = "Detail"
        '
        'btnIHMExcel
        '
        Me.btnIHMExcel.Location = New System.Drawing.Point(844, 6)
        Me.btnIHMExcel.Size = New System.Drawing.Size(70, 24)
        Me.btnIHMExcel.Name = "btnIHMExcel"
        Me.btnIHMExcel.Text = "Excel"
        '
        'lblIHMPartⅠ
        '
        Me.lblIHMPartⅠ.Location = New System.Drawing.Point(6, 34)
        Me.lblIHMPartⅠ.Size = New System.Drawing.Size(50, 24)
        Me.lblIHMPartⅠ.Name = "lblIHMPartⅠ"
        Me.lblIHMPartⅠ.Text = "Part I"
        '
        'optIHMPartⅠ_1
        '
        Me.optIHMPartⅠ_1.Location = New System.Drawing.Point(60, 34)
        Me.optIHMPartⅠ_1.Size = New System.Drawing.Size(50, 24)
        Me.optIHMPartⅠ_1.Name = "optIHMPartⅠ_1"
        Me.optIHMPartⅠ_1.Text = "I-1"
        '
        'optIHMPartⅠ_2
        '
        Me.optIHMPartⅠ_2.Location = New System.Drawing.Point(114, 34)
        Me.optIHMPartⅠ_2.Size = New System.Drawing.Size(50, 24)
        Me.optIHMPartⅠ_2.Name = "optIHMPartⅠ_2"
        Me.optIHMPartⅠ_2.Text = "I-2"
        '
        'optIHMPartⅠ_3
        '
        Me.optIHMPartⅠ_3.Location = New System.Drawing.Point(168, 34)
        Me.optIHMPartⅠ_3.Size = New System.Drawing.Size(50, 24)
        Me.optIHMPartⅠ_3.Name = "optIHMPartⅠ_3"
        Me.optIHMPartⅠ_3.Text = "I-3"
        '
        'lblIHMPartⅡ
        '
        Me.lblIHMPartⅡ.Location = New System.Drawing.Point(222, 34)
        Me.lblIHMPartⅡ.Size = New System.Drawing.Size(55, 24)
        Me.lblIHMPartⅡ.Name = "lblIHMPartⅡ"
        Me.lblIHMPartⅡ.Text = "Part II"
        '
        'optIHMPartⅡ_1
        '
        Me.optIHMPartⅡ_1.Location = New System.Drawing.Point(281, 34)
        Me.optIHMPartⅡ_1.Size = New System.Drawing.Size(55, 24)
        Me.optIHMPartⅡ_1.Name = "optIHMPartⅡ_1"
        Me.optIHMPartⅡ_1.Text = "II-1"
        '
        'lblIHMPartⅢ
        '
        Me.lblIHMPartⅢ.Location = New System.Drawing.Point(340, 34)
        Me.lblIHMPartⅢ.Size = New System.Drawing.Size(60, 24)
        Me.lblIHMPartⅢ.Name = "lblIHMPartⅢ"
        Me.lblIHMPartⅢ.Text = "Part III"
        '
        'optIHMPartⅢ_1
        '
        Me.optIHMPartⅢ_1.Location = New System.Drawing.Point(404, 34)
        Me.optIHMPartⅢ_1.Size = New System.Drawing.Size(60, 24)
        Me.optIHMPartⅢ_1.Name = "optIHMPartⅢ_1"
        Me.optIHMPartⅢ_1.Text = "III-1"
        '
        'optIHMPartⅢ_2
        '
        Me.optIHMPartⅢ_2.Location = New System.Drawing.Point(468, 34)
        Me.optIHMPartⅢ_2.Size = New System.Drawing.Size(60, 24)
        Me.optIHMPartⅢ_2.Name = "optIHMPartⅢ_2"
        Me.optIHMPartⅢ_2.Text = "III-2"
        '
        'optIHMPartⅢ_3
        '
        Me.optIHMPartⅢ_3.Location = New System.Drawing.Point(532, 34)
        Me.optIHMPartⅢ_3.Size = New System.Drawing.Size(60, 24)
        Me.optIHMPartⅢ_3.Name = "optIHMPartⅢ_3"
        Me.optIHMPartⅢ_3.Text = "III-3"
        '
        'optIHMPartⅢ_4
        '
        Me.optIHMPartⅢ_4.Location = New System.Drawing.Point(596, 34)
        Me.optIHMPartⅢ_4.Size = New System.Drawing.Size(60, 24)
        Me.optIHMPartⅢ_4.Name = "optIHMPartⅢ_4"
        Me.optIHMPartⅢ_4.Text = "III-4"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsDBSIZE})
        '
        'stsDBSIZE
        '
        Me.stsDBSIZE.Name = "stsDBSIZE"
        Me.stsDBSIZE.Text = "0 / 0"
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = ""
        '
        'frmMain_HQS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1060, 700)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlMain, Me.StatusStrip1})
        Me.Name = "frmMain_HQS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SPICS"
        CType(Me.sprMasterEquip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprMasterEquip_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprMasterStore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprMasterStore_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprDELIV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprDELIV_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprMasterSupplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprMasterSupplier_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprORDERAssess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprORDERAssess_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprHISTORY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprHISTORY_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprSHIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprSHIP_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprORDEROrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SheetView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprAnnualRep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprAnnualRep_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprIMPEXPH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprIMPEXPH_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprIHM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprIHM_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprORDERQuotation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprORDERQuotation_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprParts_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMaster.ResumeLayout(False)
        Me.pnlARPTGTotal.ResumeLayout(False)
        Me.pnlARPT.ResumeLayout(False)
        Me.pnlHISTORYView.ResumeLayout(False)
        Me.glpHISTORYView.ResumeLayout(False)
        Me.pnlHISTORY.ResumeLayout(False)
        Me.pnlPartsView.ResumeLayout(False)
        Me.grpPartsView.ResumeLayout(False)
        Me.pnlIHM.ResumeLayout(False)
        Me.tabIHM.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.tabOrder2.ResumeLayout(False)
        Me.tabQuotation.ResumeLayout(False)
        Me.tabAssess.ResumeLayout(False)
        Me.tabORDER.ResumeLayout(False)
        Me.grpMenu4.ResumeLayout(False)
        Me.grpMenu3.ResumeLayout(False)
        Me.grpMenu6.ResumeLayout(False)
        Me.pnlMenu4.ResumeLayout(False)
        Me.pnlIMPEXPH.ResumeLayout(False)
        Me.grpIMPEXPH.ResumeLayout(False)
        Me.pnlMenu3.ResumeLayout(False)
        Me.grpDEPT.ResumeLayout(False)
        Me.pnlMenu2.ResumeLayout(False)
        Me.grpMenu5.ResumeLayout(False)
        Me.pnlMenu1.ResumeLayout(False)
        Me.tabMaster.ResumeLayout(False)
        Me.tabARPT.ResumeLayout(False)
        Me.tabHistory.ResumeLayout(False)
        Me.tabParts.ResumeLayout(False)
        Me.tabDELIV.ResumeLayout(False)
        Me.tabORDR.ResumeLayout(False)
        Me.tabMenu.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.pnlPARTS.ResumeLayout(False)
        Me.pnlREQS.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlDELIV.ResumeLayout(False)
        Me.TabSupplier.ResumeLayout(False)
        Me.tabStore.ResumeLayout(False)
        Me.tabEquip.ResumeLayout(False)
        Me.tabMasterList.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
