Imports FarPoint.Win.Spread

' frmMain_DALTETEC のレイアウト（コントロールの生成と配置）。宣言は frmMain_DALTETEC.vb、.N.Designer.vb と .7.vb にある。
' The layout of frmMain_DALTETEC: creates each declared control, names it, puts it in its parent (the tab pages
' named as S_Tab expects) and builds the spreads with the column counts and header rows that the tab modules fill.
Partial Public Class frmMain_DALTETEC
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.optPartsAll = New System.Windows.Forms.RadioButton()
        Me.optPartsST = New System.Windows.Forms.RadioButton()
        Me.optPartsUndlv = New System.Windows.Forms.RadioButton()
        Me.lblPartsTitle = New System.Windows.Forms.Label()
        Me.sprParts = New FarPoint.Win.Spread.FpSpread()
        Me.sprParts_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlCSMD = New System.Windows.Forms.Panel()
        Me.txtCSMDItem = New System.Windows.Forms.TextBox()
        Me.txtCSMDMainteCode = New System.Windows.Forms.TextBox()
        Me.lblCSMDItem = New System.Windows.Forms.Label()
        Me.lblCSMDMainteCode = New System.Windows.Forms.Label()
        Me.dtpCSMDDate = New System.Windows.Forms.DateTimePicker()
        Me.lblCSMDDate = New System.Windows.Forms.Label()
        Me.txtCSMDCodeInput = New System.Windows.Forms.TextBox()
        Me.btnCSMDSearch = New System.Windows.Forms.Button()
        Me.lblCSMDARW3 = New System.Windows.Forms.Label()
        Me.lblCSMDARW2 = New System.Windows.Forms.Label()
        Me.lblCSMDARW1 = New System.Windows.Forms.Label()
        Me.lblCSMDTitle = New System.Windows.Forms.Label()
        Me.btnCSMDMenu = New System.Windows.Forms.Button()
        Me.btnCSMDPreview = New System.Windows.Forms.Button()
        Me.btnCSMDPrint = New System.Windows.Forms.Button()
        Me.btnCSMDComplete = New System.Windows.Forms.Button()
        Me.btnCSMDInputQty = New System.Windows.Forms.Button()
        Me.btnCSMDSelParts = New System.Windows.Forms.Button()
        Me.btnCSMDSelDateMaint = New System.Windows.Forms.Button()
        Me.btnCSMDCodeInput = New System.Windows.Forms.Button()
        Me.lblCSMDSHIP = New System.Windows.Forms.Label()
        Me.pnlREQS = New System.Windows.Forms.Panel()
        Me.txtREQSDelivPort = New System.Windows.Forms.TextBox()
        Me.lblREQSMadeOn = New System.Windows.Forms.Label()
        Me.lblREQSDelivPort = New System.Windows.Forms.Label()
        Me.lblPartsDelvDate = New System.Windows.Forms.Label()
        Me.lblREQSARW3 = New System.Windows.Forms.Label()
        Me.lblREQSARW2 = New System.Windows.Forms.Label()
        Me.lblREQSARW1 = New System.Windows.Forms.Label()
        Me.lblREQSTitle = New System.Windows.Forms.Label()
        Me.btnREQSMenu = New System.Windows.Forms.Button()
        Me.btnREQSPreview = New System.Windows.Forms.Button()
        Me.btnREQSPrint = New System.Windows.Forms.Button()
        Me.btnREQSComplete = New System.Windows.Forms.Button()
        Me.btnREQSInputOrder = New System.Windows.Forms.Button()
        Me.btnREQSSelREQD = New System.Windows.Forms.Button()
        Me.btnREQSSelNo = New System.Windows.Forms.Button()
        Me.lblREQSSHIP = New System.Windows.Forms.Label()
        Me.cmbREQSCodeNo = New System.Windows.Forms.ComboBox()
        Me.txtREQSRemark = New System.Windows.Forms.TextBox()
        Me.lblREQSRemark = New System.Windows.Forms.Label()
        Me.txtREQSNo = New System.Windows.Forms.TextBox()
        Me.lblREQSNo = New System.Windows.Forms.Label()
        Me.lblREQSCodeNo = New System.Windows.Forms.Label()
        Me.optREQSRoutine = New System.Windows.Forms.RadioButton()
        Me.optREQSUrgent = New System.Windows.Forms.RadioButton()
        Me.dtpREQSDelvDateTo = New System.Windows.Forms.DateTimePicker()
        Me.lblPartsDelvDateSepa = New System.Windows.Forms.Label()
        Me.lblREQSAssessBy = New System.Windows.Forms.Label()
        Me.lblREQSAssessOn = New System.Windows.Forms.Label()
        Me.lblREQSMadeBy = New System.Windows.Forms.Label()
        Me.chkREQSDockUse = New System.Windows.Forms.CheckBox()
        Me.pnlDELIV = New System.Windows.Forms.Panel()
        Me.btnDELIVComplete = New System.Windows.Forms.Button()
        Me.lblDELIVMadeBy = New System.Windows.Forms.Label()
        Me.txtDELIVPort = New System.Windows.Forms.TextBox()
        Me.lblDELIVMadeOn = New System.Windows.Forms.Label()
        Me.lblDELIVPort = New System.Windows.Forms.Label()
        Me.dtpDELIVDate = New System.Windows.Forms.DateTimePicker()
        Me.lblDELIVDate = New System.Windows.Forms.Label()
        Me.lblDELIVARW3 = New System.Windows.Forms.Label()
        Me.lblDELIVARW2 = New System.Windows.Forms.Label()
        Me.lblDELIVARW1 = New System.Windows.Forms.Label()
        Me.lblDELIVTitle = New System.Windows.Forms.Label()
        Me.btnDELIVMenu = New System.Windows.Forms.Button()
        Me.btnDELIVPreview = New System.Windows.Forms.Button()
        Me.btnDELIVPrint = New System.Windows.Forms.Button()
        Me.btnDELIVInputQty = New System.Windows.Forms.Button()
        Me.btnDELIVSelParts = New System.Windows.Forms.Button()
        Me.btnDELIVSelDate = New System.Windows.Forms.Button()
        Me.lblDELIVSHIP = New System.Windows.Forms.Label()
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
        Me.txtlREQSAssessBy = New System.Windows.Forms.Label()
        Me.txtlREQSMadeBy = New System.Windows.Forms.Label()
        Me.txtlREQSAssessOn = New System.Windows.Forms.Label()
        Me.txtlREQSMadeOn = New System.Windows.Forms.Label()
        Me.stsDBSIZE = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtlCSMDMadeBy = New System.Windows.Forms.Label()
        Me.txtlCSMDMadeOn = New System.Windows.Forms.Label()
        Me.lblCSMDMadeBy = New System.Windows.Forms.Label()
        Me.lblCSMDMadeOn = New System.Windows.Forms.Label()
        Me.sprCSMD = New FarPoint.Win.Spread.FpSpread()
        Me.sprCSMD_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.btnCSMDFilter = New System.Windows.Forms.Button()
        Me.btnCSMDDelete = New System.Windows.Forms.Button()
        Me.btnCSMDAppend = New System.Windows.Forms.Button()
        Me.btnCSMDModify = New System.Windows.Forms.Button()
        Me.btnCSMDDetail = New System.Windows.Forms.Button()
        Me.btnREQSFilter = New System.Windows.Forms.Button()
        Me.btnREQSDelete = New System.Windows.Forms.Button()
        Me.btnREQSAppend = New System.Windows.Forms.Button()
        Me.btnREQSModify = New System.Windows.Forms.Button()
        Me.btnREQSDetail = New System.Windows.Forms.Button()
        Me.btnREQSSearch = New System.Windows.Forms.Button()
        Me.grpREQSView = New System.Windows.Forms.GroupBox()
        Me.optREQSST = New System.Windows.Forms.RadioButton()
        Me.optREQSAll = New System.Windows.Forms.RadioButton()
        Me.sprREQS = New FarPoint.Win.Spread.FpSpread()
        Me.sprREQS_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.dtpREQSDelvDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.dtptCSMDDate = New System.Windows.Forms.MaskedTextBox()
        Me.dtptREQSDelvDateTo = New System.Windows.Forms.MaskedTextBox()
        Me.dtptREQSDelvDateFrom = New System.Windows.Forms.MaskedTextBox()
        Me.sprDELIV = New FarPoint.Win.Spread.FpSpread()
        Me.sprDELIV_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.txtDELIVREQSNo = New System.Windows.Forms.TextBox()
        Me.btnDELIVREQSNo = New System.Windows.Forms.Button()
        Me.dtptDELIVDate = New System.Windows.Forms.MaskedTextBox()
        Me.sprHISTORY = New FarPoint.Win.Spread.FpSpread()
        Me.sprHISTORY_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.btnARPTComplete = New System.Windows.Forms.Button()
        Me.lblARPTComment = New System.Windows.Forms.Label()
        Me.btnARPTDelete = New System.Windows.Forms.Button()
        Me.btnARPTAppend = New System.Windows.Forms.Button()
        Me.btnARPTModify = New System.Windows.Forms.Button()
        Me.btnARPTDetail = New System.Windows.Forms.Button()
        Me.btnDetail = New System.Windows.Forms.Button()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.lblARPTArrow = New System.Windows.Forms.Label()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.lblDELIVREQS = New System.Windows.Forms.Label()
        Me.btnREQSShipsR_P = New System.Windows.Forms.Button()
        Me.optREQSCSMD = New System.Windows.Forms.RadioButton()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.btnREQSShipsR_E = New System.Windows.Forms.Button()
        Me.lblSREQSARW = New System.Windows.Forms.Label()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnHISTORYExcel = New System.Windows.Forms.Button()
        Me.tabIHM = New System.Windows.Forms.TabPage()
        Me.sprIHM = New FarPoint.Win.Spread.FpSpread()
        Me.sprIHM_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlIHM = New System.Windows.Forms.Panel()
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
        Me.btnIHMDelete = New System.Windows.Forms.Button()
        Me.btnIHMAppend = New System.Windows.Forms.Button()
        Me.btnIHMModify = New System.Windows.Forms.Button()
        Me.btnIHMMenu = New System.Windows.Forms.Button()
        Me.btnIHMPreview = New System.Windows.Forms.Button()
        Me.btnIHMPrint = New System.Windows.Forms.Button()
        Me.optIHMPartⅠ_2 = New System.Windows.Forms.RadioButton()
        Me.optIHMPartⅠ_1 = New System.Windows.Forms.RadioButton()
        Me.lblIHMSHIP = New System.Windows.Forms.Label()
        Me.lblIHMtitle = New System.Windows.Forms.Label()
        Me.btnIHMDPD = New System.Windows.Forms.Button()
        Me.btnIHMFilter = New System.Windows.Forms.Button()
        Me.sprSHIP = New FarPoint.Win.Spread.FpSpread()
        Me.sprSHIP_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.sprAnnualRep = New FarPoint.Win.Spread.FpSpread()
        Me.sprAnnualRep_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.btnREQSSheet = New System.Windows.Forms.Button()
        Me.btnPMT = New System.Windows.Forms.Button()
        Me.grpMenu6 = New System.Windows.Forms.GroupBox()
        Me.btnBackupRestore = New System.Windows.Forms.Button()
        Me.btnReviewHistory = New System.Windows.Forms.Button()
        Me.btnCTRL = New System.Windows.Forms.Button()
        Me.btnUpdateMaster = New System.Windows.Forms.Button()
        Me.btnPASSWD = New System.Windows.Forms.Button()
        Me.btnUpdateParts = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabMenu = New System.Windows.Forms.TabPage()
        Me.pnlMenu1 = New System.Windows.Forms.Panel()
        Me.grpMenu5 = New System.Windows.Forms.GroupBox()
        Me.pictMenu4 = New System.Windows.Forms.PictureBox()
        Me.pictMenu6 = New System.Windows.Forms.PictureBox()
        Me.pictMenu5 = New System.Windows.Forms.PictureBox()
        Me.btnPrINTOutParts = New System.Windows.Forms.Button()
        Me.btnMakeARPR = New System.Windows.Forms.Button()
        Me.btnExportARPT = New System.Windows.Forms.Button()
        Me.lblMenuONHND = New System.Windows.Forms.Label()
        Me.grpMenu4 = New System.Windows.Forms.GroupBox()
        Me.pictMenu3 = New System.Windows.Forms.PictureBox()
        Me.btnInputDLV = New System.Windows.Forms.Button()
        Me.btnExportDLV = New System.Windows.Forms.Button()
        Me.grpMenu3 = New System.Windows.Forms.GroupBox()
        Me.pictMenu2 = New System.Windows.Forms.PictureBox()
        Me.btnImportRQS = New System.Windows.Forms.Button()
        Me.btnChkAssess = New System.Windows.Forms.Button()
        Me.pictMenuNote = New System.Windows.Forms.PictureBox()
        Me.grpMenu2 = New System.Windows.Forms.GroupBox()
        Me.pictMenu1 = New System.Windows.Forms.PictureBox()
        Me.btnMakeRequisition = New System.Windows.Forms.Button()
        Me.btnExportRQS = New System.Windows.Forms.Button()
        Me.grpMenu1 = New System.Windows.Forms.GroupBox()
        Me.btnInputCSMDPartsQTY = New System.Windows.Forms.Button()
        Me.lblMenuNote = New System.Windows.Forms.Label()
        Me.tabParts = New System.Windows.Forms.TabPage()
        Me.tabCSMD = New System.Windows.Forms.TabPage()
        Me.tabREQS = New System.Windows.Forms.TabPage()
        Me.tabDELIV = New System.Windows.Forms.TabPage()
        Me.tabHistory = New System.Windows.Forms.TabPage()
        Me.tabARPT = New System.Windows.Forms.TabPage()
        Me.tabMaster = New System.Windows.Forms.TabPage()
        Me.pnlMenu2 = New System.Windows.Forms.Panel()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnMenuPrv = New System.Windows.Forms.Button()
        Me.btnMenuPRT = New System.Windows.Forms.Button()
        Me.grpDEPT = New System.Windows.Forms.GroupBox()
        Me.optDeptDECK = New System.Windows.Forms.RadioButton()
        Me.optDeptENG = New System.Windows.Forms.RadioButton()
        Me.lblCMark = New System.Windows.Forms.Label()
        Me.pnlPARTS = New System.Windows.Forms.Panel()
        Me.btnPartsMenu = New System.Windows.Forms.Button()
        Me.btnPartsPreview = New System.Windows.Forms.Button()
        Me.btnPartsPrint = New System.Windows.Forms.Button()
        Me.btnPartsFilter = New System.Windows.Forms.Button()
        Me.btnPartsDelete = New System.Windows.Forms.Button()
        Me.btnPartsAppend = New System.Windows.Forms.Button()
        Me.btnPartsModify = New System.Windows.Forms.Button()
        Me.btnPartsSerch = New System.Windows.Forms.Button()
        Me.btnPartsDetail = New System.Windows.Forms.Button()
        Me.lblPartsSHIP = New System.Windows.Forms.Label()
        Me.grpPartsView = New System.Windows.Forms.GroupBox()
        Me.pnlPartsView = New System.Windows.Forms.FlowLayoutPanel()
        Me.txtlDELIVMadeBy = New System.Windows.Forms.Label()
        Me.txtlDELIVMadeOn = New System.Windows.Forms.Label()
        Me.pnlARPT = New System.Windows.Forms.Panel()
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
        Me.tabMasterList = New System.Windows.Forms.TabControl()
        Me.tabEquip = New System.Windows.Forms.TabPage()
        Me.tabStore = New System.Windows.Forms.TabPage()
        Me.pnlMaster = New System.Windows.Forms.Panel()
        Me.lblMASTERTitle = New System.Windows.Forms.Label()
        Me.btnMasterMenu = New System.Windows.Forms.Button()
        Me.btnMasterPreview = New System.Windows.Forms.Button()
        Me.btnMasterPrint = New System.Windows.Forms.Button()
        Me.btnMasterDelete = New System.Windows.Forms.Button()
        Me.btnMasterAppend = New System.Windows.Forms.Button()
        Me.btnMasterModify = New System.Windows.Forms.Button()
        Me.lblMasterSHIP = New System.Windows.Forms.Label()
        Me.sprMasterEquip = New FarPoint.Win.Spread.FpSpread()
        Me.sprMasterEquip_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.sprMasterStore = New FarPoint.Win.Spread.FpSpread()
        Me.sprMasterStore_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlMenu3 = New System.Windows.Forms.Panel()
        Me.grpIMPEXPH = New System.Windows.Forms.GroupBox()
        Me.pnlIMPEXPH = New System.Windows.Forms.Panel()
        Me.sprIMPEXPH = New FarPoint.Win.Spread.FpSpread()
        Me.sprIMPEXPH_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlMenu4 = New System.Windows.Forms.Panel()
        Me.lblIEHReccnt = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.sprParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprParts_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprCSMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprCSMD_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprREQS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprREQS_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprDELIV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprDELIV_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprHISTORY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprHISTORY_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprIHM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprIHM_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprSHIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprSHIP_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprAnnualRep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprAnnualRep_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprMasterEquip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprMasterEquip_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprMasterStore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprMasterStore_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprIMPEXPH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sprIMPEXPH_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tabMenu.SuspendLayout()
        Me.pnlMenu2.SuspendLayout()
        Me.grpDEPT.SuspendLayout()
        Me.pnlMenu1.SuspendLayout()
        Me.grpMenu1.SuspendLayout()
        Me.grpMenu2.SuspendLayout()
        Me.grpMenu3.SuspendLayout()
        Me.grpMenu4.SuspendLayout()
        Me.grpMenu5.SuspendLayout()
        Me.grpMenu6.SuspendLayout()
        Me.pnlMenu3.SuspendLayout()
        Me.pnlMenu4.SuspendLayout()
        Me.grpIMPEXPH.SuspendLayout()
        Me.pnlIMPEXPH.SuspendLayout()
        Me.tabParts.SuspendLayout()
        Me.pnlPARTS.SuspendLayout()
        Me.grpPartsView.SuspendLayout()
        Me.pnlPartsView.SuspendLayout()
        Me.tabCSMD.SuspendLayout()
        Me.pnlCSMD.SuspendLayout()
        Me.tabREQS.SuspendLayout()
        Me.pnlREQS.SuspendLayout()
        Me.grpREQSView.SuspendLayout()
        Me.tabDELIV.SuspendLayout()
        Me.pnlDELIV.SuspendLayout()
        Me.tabHistory.SuspendLayout()
        Me.pnlHISTORY.SuspendLayout()
        Me.glpHISTORYView.SuspendLayout()
        Me.pnlHISTORYView.SuspendLayout()
        Me.tabARPT.SuspendLayout()
        Me.pnlARPTGTotal.SuspendLayout()
        Me.pnlARPT.SuspendLayout()
        Me.tabMaster.SuspendLayout()
        Me.pnlMaster.SuspendLayout()
        Me.tabMasterList.SuspendLayout()
        Me.tabEquip.SuspendLayout()
        Me.tabStore.SuspendLayout()
        Me.tabIHM.SuspendLayout()
        Me.pnlIHM.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.TabIndex = 1
        '
        'Me
        '
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.StatusStrip1)
        '
        'tabMain
        '
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Name = "tabMain"
        Me.tabMain.TabIndex = 0
        '
        'pnlMain
        '
        Me.pnlMain.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabMain})
        '
        'tabMenu
        '
        Me.tabMenu.Name = "tabMenu"
        Me.tabMenu.Text = "Menu"
        Me.tabMenu.UseVisualStyleBackColor = True
        '
        'tabParts
        '
        Me.tabParts.Name = "tabParts"
        Me.tabParts.Text = "Parts Master"
        Me.tabParts.UseVisualStyleBackColor = True
        '
        'tabCSMD
        '
        Me.tabCSMD.Name = "tabCSMD"
        Me.tabCSMD.Text = "Consumed Parts"
        Me.tabCSMD.UseVisualStyleBackColor = True
        '
        'tabREQS
        '
        Me.tabREQS.Name = "tabREQS"
        Me.tabREQS.Text = "Requisition"
        Me.tabREQS.UseVisualStyleBackColor = True
        '
        'tabDELIV
        '
        Me.tabDELIV.Name = "tabDELIV"
        Me.tabDELIV.Text = "Delivery"
        Me.tabDELIV.UseVisualStyleBackColor = True
        '
        'tabHistory
        '
        Me.tabHistory.Name = "tabHistory"
        Me.tabHistory.Text = "History"
        Me.tabHistory.UseVisualStyleBackColor = True
        '
        'tabARPT
        '
        Me.tabARPT.Name = "tabARPT"
        Me.tabARPT.Text = "Annual Report"
        Me.tabARPT.UseVisualStyleBackColor = True
        '
        'tabMaster
        '
        Me.tabMaster.Name = "tabMaster"
        Me.tabMaster.Text = "Master"
        Me.tabMaster.UseVisualStyleBackColor = True
        '
        'tabIHM
        '
        Me.tabIHM.Name = "tabIHM"
        Me.tabIHM.Text = "IHM Parts"
        Me.tabIHM.UseVisualStyleBackColor = True
        '
        'tabMain
        '
        Me.tabMain.TabPages.AddRange(New System.Windows.Forms.TabPage() {Me.tabMenu, Me.tabParts, Me.tabCSMD, Me.tabREQS, Me.tabDELIV, Me.tabHistory, Me.tabARPT, Me.tabMaster, Me.tabIHM})
        Me.tabMain.SelectedIndex = 0
        '
        'pnlMenu3
        '
        Me.pnlMenu3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMenu3.Name = "pnlMenu3"
        Me.pnlMenu3.TabIndex = 0
        '
        'pnlMenu1
        '
        Me.pnlMenu1.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlMenu1.Size = New System.Drawing.Size(470, 100)
        Me.pnlMenu1.Name = "pnlMenu1"
        Me.pnlMenu1.TabIndex = 1
        '
        'pnlMenu2
        '
        Me.pnlMenu2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMenu2.Size = New System.Drawing.Size(200, 64)
        Me.pnlMenu2.Name = "pnlMenu2"
        Me.pnlMenu2.TabIndex = 2
        '
        'tabMenu
        '
        Me.tabMenu.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlMenu3, Me.pnlMenu1, Me.pnlMenu2})
        '
        'grpDEPT
        '
        Me.grpDEPT.Location = New System.Drawing.Point(6, 6)
        Me.grpDEPT.Size = New System.Drawing.Size(200, 50)
        Me.grpDEPT.Name = "grpDEPT"
        Me.grpDEPT.TabIndex = 0
        Me.grpDEPT.Text = "Department"
        '
        'btnMenuPrv
        '
        Me.btnMenuPrv.Location = New System.Drawing.Point(212, 6)
        Me.btnMenuPrv.Size = New System.Drawing.Size(120, 28)
        Me.btnMenuPrv.Name = "btnMenuPrv"
        Me.btnMenuPrv.TabIndex = 1
        Me.btnMenuPrv.Text = "Preview"
        Me.btnMenuPrv.UseVisualStyleBackColor = True
        '
        'btnMenuPRT
        '
        Me.btnMenuPRT.Location = New System.Drawing.Point(338, 6)
        Me.btnMenuPRT.Size = New System.Drawing.Size(120, 28)
        Me.btnMenuPRT.Name = "btnMenuPRT"
        Me.btnMenuPRT.TabIndex = 2
        Me.btnMenuPRT.Text = "Print"
        Me.btnMenuPRT.UseVisualStyleBackColor = True
        '
        'btnEnd
        '
        Me.btnEnd.Location = New System.Drawing.Point(464, 6)
        Me.btnEnd.Size = New System.Drawing.Size(120, 28)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.TabIndex = 3
        Me.btnEnd.Text = "End"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'pnlMenu2
        '
        Me.pnlMenu2.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpDEPT, Me.btnMenuPrv, Me.btnMenuPRT, Me.btnEnd})
        '
        'optDeptDECK
        '
        Me.optDeptDECK.Location = New System.Drawing.Point(8, 18)
        Me.optDeptDECK.Size = New System.Drawing.Size(90, 22)
        Me.optDeptDECK.Name = "optDeptDECK"
        Me.optDeptDECK.TabIndex = 0
        Me.optDeptDECK.Text = "Deck"
        '
        'optDeptENG
        '
        Me.optDeptENG.Location = New System.Drawing.Point(104, 18)
        Me.optDeptENG.Size = New System.Drawing.Size(90, 22)
        Me.optDeptENG.Name = "optDeptENG"
        Me.optDeptENG.TabIndex = 1
        Me.optDeptENG.Text = "Engine"
        '
        'grpDEPT
        '
        Me.grpDEPT.Controls.AddRange(New System.Windows.Forms.Control() {Me.optDeptDECK, Me.optDeptENG})
        '
        'grpMenu1
        '
        Me.grpMenu1.Location = New System.Drawing.Point(6, 6)
        Me.grpMenu1.Size = New System.Drawing.Size(455, 56)
        Me.grpMenu1.Name = "grpMenu1"
        Me.grpMenu1.TabIndex = 0
        Me.grpMenu1.Text = "When parts are consumed"
        '
        'grpMenu2
        '
        Me.grpMenu2.Location = New System.Drawing.Point(6, 68)
        Me.grpMenu2.Size = New System.Drawing.Size(455, 56)
        Me.grpMenu2.Name = "grpMenu2"
        Me.grpMenu2.TabIndex = 1
        Me.grpMenu2.Text = "Requisition of parts"
        '
        'grpMenu3
        '
        Me.grpMenu3.Location = New System.Drawing.Point(6, 130)
        Me.grpMenu3.Size = New System.Drawing.Size(455, 56)
        Me.grpMenu3.Name = "grpMenu3"
        Me.grpMenu3.TabIndex = 2
        Me.grpMenu3.Text = "When data is received from HQ"
        '
        'grpMenu4
        '
        Me.grpMenu4.Location = New System.Drawing.Point(6, 192)
        Me.grpMenu4.Size = New System.Drawing.Size(455, 56)
        Me.grpMenu4.Name = "grpMenu4"
        Me.grpMenu4.TabIndex = 3
        Me.grpMenu4.Text = "When parts are delivered"
        '
        'grpMenu5
        '
        Me.grpMenu5.Location = New System.Drawing.Point(6, 254)
        Me.grpMenu5.Size = New System.Drawing.Size(455, 90)
        Me.grpMenu5.Name = "grpMenu5"
        Me.grpMenu5.TabIndex = 4
        Me.grpMenu5.Text = "At the end of every year"
        '
        'grpMenu6
        '
        Me.grpMenu6.Location = New System.Drawing.Point(6, 350)
        Me.grpMenu6.Size = New System.Drawing.Size(455, 124)
        Me.grpMenu6.Name = "grpMenu6"
        Me.grpMenu6.TabIndex = 5
        Me.grpMenu6.Text = "Auxiliary functions"
        '
        'pnlMenu1
        '
        Me.pnlMenu1.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpMenu1, Me.grpMenu2, Me.grpMenu3, Me.grpMenu4, Me.grpMenu5, Me.grpMenu6})
        '
        'btnInputCSMDPartsQTY
        '
        Me.btnInputCSMDPartsQTY.Location = New System.Drawing.Point(8, 18)
        Me.btnInputCSMDPartsQTY.Size = New System.Drawing.Size(260, 28)
        Me.btnInputCSMDPartsQTY.Name = "btnInputCSMDPartsQTY"
        Me.btnInputCSMDPartsQTY.TabIndex = 0
        Me.btnInputCSMDPartsQTY.Text = "Input consumed parts and quantity"
        Me.btnInputCSMDPartsQTY.UseVisualStyleBackColor = True
        '
        'grpMenu1
        '
        Me.grpMenu1.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnInputCSMDPartsQTY})
        '
        'btnMakeRequisition
        '
        Me.btnMakeRequisition.Location = New System.Drawing.Point(8, 18)
        Me.btnMakeRequisition.Size = New System.Drawing.Size(200, 28)
        Me.btnMakeRequisition.Name = "btnMakeRequisition"
        Me.btnMakeRequisition.TabIndex = 0
        Me.btnMakeRequisition.Text = "Make requisition sheet"
        Me.btnMakeRequisition.UseVisualStyleBackColor = True
        '
        'pictMenu1
        '
        Me.pictMenu1.Location = New System.Drawing.Point(214, 18)
        Me.pictMenu1.Size = New System.Drawing.Size(24, 24)
        Me.pictMenu1.Name = "pictMenu1"
        Me.pictMenu1.TabIndex = 1
        Me.pictMenu1.TabStop = False
        '
        'btnExportRQS
        '
        Me.btnExportRQS.Location = New System.Drawing.Point(244, 18)
        Me.btnExportRQS.Size = New System.Drawing.Size(200, 28)
        Me.btnExportRQS.Name = "btnExportRQS"
        Me.btnExportRQS.TabIndex = 2
        Me.btnExportRQS.Text = "Export data"
        Me.btnExportRQS.UseVisualStyleBackColor = True
        '
        'grpMenu2
        '
        Me.grpMenu2.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnMakeRequisition, Me.pictMenu1, Me.btnExportRQS})
        '
        'btnImportRQS
        '
        Me.btnImportRQS.Location = New System.Drawing.Point(8, 18)
        Me.btnImportRQS.Size = New System.Drawing.Size(200, 28)
        Me.btnImportRQS.Name = "btnImportRQS"
        Me.btnImportRQS.TabIndex = 0
        Me.btnImportRQS.Text = "Import data"
        Me.btnImportRQS.UseVisualStyleBackColor = True
        '
        'pictMenu2
        '
        Me.pictMenu2.Location = New System.Drawing.Point(214, 18)
        Me.pictMenu2.Size = New System.Drawing.Size(24, 24)
        Me.pictMenu2.Name = "pictMenu2"
        Me.pictMenu2.TabIndex = 1
        Me.pictMenu2.TabStop = False
        '
        'btnChkAssess
        '
        Me.btnChkAssess.Location = New System.Drawing.Point(244, 18)
        Me.btnChkAssess.Size = New System.Drawing.Size(200, 28)
        Me.btnChkAssess.Name = "btnChkAssess"
        Me.btnChkAssess.TabIndex = 2
        Me.btnChkAssess.Text = "Check assessed result"
        Me.btnChkAssess.UseVisualStyleBackColor = True
        '
        'grpMenu3
        '
        Me.grpMenu3.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnImportRQS, Me.pictMenu2, Me.btnChkAssess})
        '
        'btnInputDLV
        '
        Me.btnInputDLV.Location = New System.Drawing.Point(8, 18)
        Me.btnInputDLV.Size = New System.Drawing.Size(200, 28)
        Me.btnInputDLV.Name = "btnInputDLV"
        Me.btnInputDLV.TabIndex = 0
        Me.btnInputDLV.Text = "Input delivered quantity"
        Me.btnInputDLV.UseVisualStyleBackColor = True
        '
        'pictMenu3
        '
        Me.pictMenu3.Location = New System.Drawing.Point(214, 18)
        Me.pictMenu3.Size = New System.Drawing.Size(24, 24)
        Me.pictMenu3.Name = "pictMenu3"
        Me.pictMenu3.TabIndex = 1
        Me.pictMenu3.TabStop = False
        '
        'btnExportDLV
        '
        Me.btnExportDLV.Location = New System.Drawing.Point(244, 18)
        Me.btnExportDLV.Size = New System.Drawing.Size(200, 28)
        Me.btnExportDLV.Name = "btnExportDLV"
        Me.btnExportDLV.TabIndex = 2
        Me.btnExportDLV.Text = "Export data"
        Me.btnExportDLV.UseVisualStyleBackColor = True
        '
        'grpMenu4
        '
        Me.grpMenu4.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnInputDLV, Me.pictMenu3, Me.btnExportDLV})
        '
        'btnPrINTOutParts
        '
        Me.btnPrINTOutParts.Location = New System.Drawing.Point(8, 18)
        Me.btnPrINTOutParts.Size = New System.Drawing.Size(180, 28)
        Me.btnPrINTOutParts.Name = "btnPrINTOutParts"
        Me.btnPrINTOutParts.TabIndex = 0
        Me.btnPrINTOutParts.Text = "Print parts list"
        Me.btnPrINTOutParts.UseVisualStyleBackColor = True
        '
        'pictMenu4
        '
        Me.pictMenu4.Location = New System.Drawing.Point(194, 18)
        Me.pictMenu4.Size = New System.Drawing.Size(24, 24)
        Me.pictMenu4.Name = "pictMenu4"
        Me.pictMenu4.TabIndex = 1
        Me.pictMenu4.TabStop = False
        '
        'lblMenuONHND
        '
        Me.lblMenuONHND.Location = New System.Drawing.Point(224, 18)
        Me.lblMenuONHND.Size = New System.Drawing.Size(180, 28)
        Me.lblMenuONHND.Name = "lblMenuONHND"
        Me.lblMenuONHND.TabIndex = 2
        Me.lblMenuONHND.Text = "Check on-hand quantity"
        '
        'btnMakeARPR
        '
        Me.btnMakeARPR.Location = New System.Drawing.Point(8, 52)
        Me.btnMakeARPR.Size = New System.Drawing.Size(180, 28)
        Me.btnMakeARPR.Name = "btnMakeARPR"
        Me.btnMakeARPR.TabIndex = 3
        Me.btnMakeARPR.Text = "Make annual report"
        Me.btnMakeARPR.UseVisualStyleBackColor = True
        '
        'pictMenu5
        '
        Me.pictMenu5.Location = New System.Drawing.Point(194, 52)
        Me.pictMenu5.Size = New System.Drawing.Size(24, 24)
        Me.pictMenu5.Name = "pictMenu5"
        Me.pictMenu5.TabIndex = 4
        Me.pictMenu5.TabStop = False
        '
        'btnExportARPT
        '
        Me.btnExportARPT.Location = New System.Drawing.Point(224, 52)
        Me.btnExportARPT.Size = New System.Drawing.Size(180, 28)
        Me.btnExportARPT.Name = "btnExportARPT"
        Me.btnExportARPT.TabIndex = 5
        Me.btnExportARPT.Text = "Export data"
        Me.btnExportARPT.UseVisualStyleBackColor = True
        '
        'pictMenu6
        '
        Me.pictMenu6.Location = New System.Drawing.Point(410, 52)
        Me.pictMenu6.Size = New System.Drawing.Size(24, 24)
        Me.pictMenu6.Name = "pictMenu6"
        Me.pictMenu6.TabIndex = 6
        Me.pictMenu6.TabStop = False
        '
        'grpMenu5
        '
        Me.grpMenu5.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnPrINTOutParts, Me.pictMenu4, Me.lblMenuONHND, Me.btnMakeARPR, Me.pictMenu5, Me.btnExportARPT, Me.pictMenu6})
        '
        'btnUpdateParts
        '
        Me.btnUpdateParts.Location = New System.Drawing.Point(8, 18)
        Me.btnUpdateParts.Size = New System.Drawing.Size(140, 28)
        Me.btnUpdateParts.Name = "btnUpdateParts"
        Me.btnUpdateParts.TabIndex = 0
        Me.btnUpdateParts.Text = "Update parts list"
        Me.btnUpdateParts.UseVisualStyleBackColor = True
        '
        'btnUpdateMaster
        '
        Me.btnUpdateMaster.Location = New System.Drawing.Point(154, 18)
        Me.btnUpdateMaster.Size = New System.Drawing.Size(140, 28)
        Me.btnUpdateMaster.Name = "btnUpdateMaster"
        Me.btnUpdateMaster.TabIndex = 1
        Me.btnUpdateMaster.Text = "Update master data"
        Me.btnUpdateMaster.UseVisualStyleBackColor = True
        '
        'btnReviewHistory
        '
        Me.btnReviewHistory.Location = New System.Drawing.Point(300, 18)
        Me.btnReviewHistory.Size = New System.Drawing.Size(140, 28)
        Me.btnReviewHistory.Name = "btnReviewHistory"
        Me.btnReviewHistory.TabIndex = 2
        Me.btnReviewHistory.Text = "Review history"
        Me.btnReviewHistory.UseVisualStyleBackColor = True
        '
        'btnPASSWD
        '
        Me.btnPASSWD.Location = New System.Drawing.Point(8, 52)
        Me.btnPASSWD.Size = New System.Drawing.Size(140, 28)
        Me.btnPASSWD.Name = "btnPASSWD"
        Me.btnPASSWD.TabIndex = 3
        Me.btnPASSWD.Text = "Change password"
        Me.btnPASSWD.UseVisualStyleBackColor = True
        '
        'btnCTRL
        '
        Me.btnCTRL.Location = New System.Drawing.Point(154, 52)
        Me.btnCTRL.Size = New System.Drawing.Size(140, 28)
        Me.btnCTRL.Name = "btnCTRL"
        Me.btnCTRL.TabIndex = 4
        Me.btnCTRL.Text = "Change settings"
        Me.btnCTRL.UseVisualStyleBackColor = True
        '
        'btnBackupRestore
        '
        Me.btnBackupRestore.Location = New System.Drawing.Point(300, 52)
        Me.btnBackupRestore.Size = New System.Drawing.Size(140, 28)
        Me.btnBackupRestore.Name = "btnBackupRestore"
        Me.btnBackupRestore.TabIndex = 5
        Me.btnBackupRestore.Text = "Backup and restore"
        Me.btnBackupRestore.UseVisualStyleBackColor = True
        '
        'grpMenu6
        '
        Me.grpMenu6.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnUpdateParts, Me.btnUpdateMaster, Me.btnReviewHistory, Me.btnPASSWD, Me.btnCTRL, Me.btnBackupRestore})
        '
        'grpIMPEXPH
        '
        Me.grpIMPEXPH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpIMPEXPH.Name = "grpIMPEXPH"
        Me.grpIMPEXPH.TabIndex = 0
        Me.grpIMPEXPH.Text = "History of import and export"
        '
        'pnlMenu4
        '
        Me.pnlMenu4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMenu4.Size = New System.Drawing.Size(200, 42)
        Me.pnlMenu4.Name = "pnlMenu4"
        Me.pnlMenu4.TabIndex = 1
        '
        'sprSHIP
        '
        Me.sprSHIP.Dock = System.Windows.Forms.DockStyle.Top
        Me.sprSHIP.Size = New System.Drawing.Size(200, 150)
        Me.sprSHIP.Name = "sprSHIP"
        Me.sprSHIP.TabIndex = 2
        Me.sprSHIP.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprSHIP_Sheet1})
        Me.sprSHIP.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprSHIP_Sheet1.Reset()
        Me.sprSHIP_Sheet1.SheetName = "Sheet1"
        Me.sprSHIP_Sheet1.ColumnCount = 10
        Me.sprSHIP_Sheet1.ColumnHeader.RowCount = 1
        Me.sprSHIP_Sheet1.RowCount = 0
        Me.sprSHIP_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        For i As Integer = 0 To 9
            Me.sprSHIP_Sheet1.Columns.Get(i).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Next
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Ship Name"
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Code"
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Delivered"
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Critical"
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Import"
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "SHIP_ID"
        Me.sprSHIP_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Code2"
        Me.sprSHIP_Sheet1.Columns.Get(7).Visible = False
        Me.sprSHIP_Sheet1.Columns.Get(8).Visible = False
        Me.sprSHIP_Sheet1.Columns.Get(9).Visible = False
        Me.sprSHIP_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprSHIP_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlMenu3
        '
        Me.pnlMenu3.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpIMPEXPH, Me.pnlMenu4, Me.sprSHIP})
        '
        'pictMenuNote
        '
        Me.pictMenuNote.Location = New System.Drawing.Point(6, 6)
        Me.pictMenuNote.Size = New System.Drawing.Size(24, 24)
        Me.pictMenuNote.Name = "pictMenuNote"
        Me.pictMenuNote.TabIndex = 0
        Me.pictMenuNote.TabStop = False
        '
        'lblCMark
        '
        Me.lblCMark.Location = New System.Drawing.Point(36, 6)
        Me.lblCMark.Size = New System.Drawing.Size(20, 20)
        Me.lblCMark.Name = "lblCMark"
        Me.lblCMark.TabIndex = 1
        Me.lblCMark.Text = "*"
        '
        'lblMenuNote
        '
        Me.lblMenuNote.Location = New System.Drawing.Point(62, 6)
        Me.lblMenuNote.Size = New System.Drawing.Size(560, 28)
        Me.lblMenuNote.Name = "lblMenuNote"
        Me.lblMenuNote.TabIndex = 2
        Me.lblMenuNote.Text = "     : if this mark is in the column, click it to show the parts list of critical equipment that is short."
        '
        'pnlMenu4
        '
        Me.pnlMenu4.Controls.AddRange(New System.Windows.Forms.Control() {Me.pictMenuNote, Me.lblCMark, Me.lblMenuNote})
        '
        'pnlIMPEXPH
        '
        Me.pnlIMPEXPH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlIMPEXPH.Name = "pnlIMPEXPH"
        Me.pnlIMPEXPH.TabIndex = 0
        '
        'grpIMPEXPH
        '
        Me.grpIMPEXPH.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlIMPEXPH})
        '
        'sprIMPEXPH
        '
        Me.sprIMPEXPH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprIMPEXPH.Name = "sprIMPEXPH"
        Me.sprIMPEXPH.TabIndex = 0
        Me.sprIMPEXPH.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprIMPEXPH_Sheet1})
        Me.sprIMPEXPH.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprIMPEXPH_Sheet1.Reset()
        Me.sprIMPEXPH_Sheet1.SheetName = "Sheet1"
        Me.sprIMPEXPH_Sheet1.ColumnCount = 8
        Me.sprIMPEXPH_Sheet1.ColumnHeader.RowCount = 2
        Me.sprIMPEXPH_Sheet1.RowCount = 0
        Me.sprIMPEXPH_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        For i As Integer = 0 To 7
            Me.sprIMPEXPH_Sheet1.Columns.Get(i).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Next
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
        Me.sprIMPEXPH_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprIMPEXPH_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'lblIEHReccnt
        '
        Me.lblIEHReccnt.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblIEHReccnt.Size = New System.Drawing.Size(200, 20)
        Me.lblIEHReccnt.Name = "lblIEHReccnt"
        Me.lblIEHReccnt.TabIndex = 1
        Me.lblIEHReccnt.Text = "0 / 0"
        '
        'pnlIMPEXPH
        '
        Me.pnlIMPEXPH.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprIMPEXPH, Me.lblIEHReccnt})
        '
        'sprParts
        '
        Me.sprParts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprParts.Name = "sprParts"
        Me.sprParts.TabIndex = 0
        Me.sprParts.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprParts_Sheet1})
        Me.sprParts.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprParts_Sheet1.Reset()
        Me.sprParts_Sheet1.SheetName = "Sheet1"
        Me.sprParts_Sheet1.ColumnCount = 31
        Me.sprParts_Sheet1.ColumnHeader.RowCount = 1
        Me.sprParts_Sheet1.RowCount = 0
        Me.sprParts_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        For i As Integer = 0 To 30
            Me.sprParts_Sheet1.Columns.Get(i).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Next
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
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "Requested"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "Item Code"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "Budget" & vbCrLf & "Code"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "Price"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "Stores"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "Stores Code"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 28).Value = "Remarks"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 29).Value = "PARTS_Master_ID"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 30).Value = "Comment"
        Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 6).CellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        CType(Me.sprParts_Sheet1.ColumnHeader.Cells.Get(0, 6).CellType, FarPoint.Win.Spread.CellType.ButtonCellType).Text = "Category"
        Me.sprParts_Sheet1.Columns.Get(21).Visible = False
        Me.sprParts_Sheet1.Columns.Get(22).Visible = False
        Me.sprParts_Sheet1.Columns.Get(23).Visible = False
        Me.sprParts_Sheet1.Columns.Get(24).Visible = False
        Me.sprParts_Sheet1.Columns.Get(25).Visible = False
        Me.sprParts_Sheet1.Columns.Get(26).Visible = False
        Me.sprParts_Sheet1.Columns.Get(27).Visible = False
        Me.sprParts_Sheet1.Columns.Get(29).Visible = False
        Me.sprParts_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprParts_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlPARTS
        '
        Me.pnlPARTS.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPARTS.Size = New System.Drawing.Size(200, 152)
        Me.pnlPARTS.Name = "pnlPARTS"
        Me.pnlPARTS.TabIndex = 1
        '
        'tabParts
        '
        Me.tabParts.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprParts, Me.pnlPARTS})
        '
        'lblPartsSHIP
        '
        Me.lblPartsSHIP.Location = New System.Drawing.Point(6, 6)
        Me.lblPartsSHIP.Size = New System.Drawing.Size(300, 20)
        Me.lblPartsSHIP.Name = "lblPartsSHIP"
        Me.lblPartsSHIP.TabIndex = 0
        '
        'lblPartsTitle
        '
        Me.lblPartsTitle.Location = New System.Drawing.Point(312, 6)
        Me.lblPartsTitle.Size = New System.Drawing.Size(300, 20)
        Me.lblPartsTitle.Name = "lblPartsTitle"
        Me.lblPartsTitle.TabIndex = 1
        Me.lblPartsTitle.Text = "- Parts List -"
        '
        'grpPartsView
        '
        Me.grpPartsView.Location = New System.Drawing.Point(6, 32)
        Me.grpPartsView.Size = New System.Drawing.Size(390, 44)
        Me.grpPartsView.Name = "grpPartsView"
        Me.grpPartsView.TabIndex = 2
        Me.grpPartsView.Text = "View"
        '
        'btnPartsMenu
        '
        Me.btnPartsMenu.Location = New System.Drawing.Point(6, 82)
        Me.btnPartsMenu.Size = New System.Drawing.Size(120, 28)
        Me.btnPartsMenu.Name = "btnPartsMenu"
        Me.btnPartsMenu.TabIndex = 3
        Me.btnPartsMenu.Text = "Menu"
        Me.btnPartsMenu.UseVisualStyleBackColor = True
        '
        'btnPartsPreview
        '
        Me.btnPartsPreview.Location = New System.Drawing.Point(132, 82)
        Me.btnPartsPreview.Size = New System.Drawing.Size(120, 28)
        Me.btnPartsPreview.Name = "btnPartsPreview"
        Me.btnPartsPreview.TabIndex = 4
        Me.btnPartsPreview.Text = "Preview"
        Me.btnPartsPreview.UseVisualStyleBackColor = True
        '
        'btnPartsPrint
        '
        Me.btnPartsPrint.Location = New System.Drawing.Point(258, 82)
        Me.btnPartsPrint.Size = New System.Drawing.Size(120, 28)
        Me.btnPartsPrint.Name = "btnPartsPrint"
        Me.btnPartsPrint.TabIndex = 5
        Me.btnPartsPrint.Text = "Print"
        Me.btnPartsPrint.UseVisualStyleBackColor = True
        '
        'btnExcel
        '
        Me.btnExcel.Location = New System.Drawing.Point(384, 82)
        Me.btnExcel.Size = New System.Drawing.Size(120, 28)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.TabIndex = 6
        Me.btnExcel.Text = "Excel"
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'btnPartsSerch
        '
        Me.btnPartsSerch.Location = New System.Drawing.Point(510, 82)
        Me.btnPartsSerch.Size = New System.Drawing.Size(120, 28)
        Me.btnPartsSerch.Name = "btnPartsSerch"
        Me.btnPartsSerch.TabIndex = 7
        Me.btnPartsSerch.Text = "Code Search"
        Me.btnPartsSerch.UseVisualStyleBackColor = True
        '
        'btnPartsFilter
        '
        Me.btnPartsFilter.Location = New System.Drawing.Point(636, 82)
        Me.btnPartsFilter.Size = New System.Drawing.Size(120, 28)
        Me.btnPartsFilter.Name = "btnPartsFilter"
        Me.btnPartsFilter.TabIndex = 8
        Me.btnPartsFilter.Text = "Filter"
        Me.btnPartsFilter.UseVisualStyleBackColor = True
        '
        'btnPartsDetail
        '
        Me.btnPartsDetail.Location = New System.Drawing.Point(762, 82)
        Me.btnPartsDetail.Size = New System.Drawing.Size(120, 28)
        Me.btnPartsDetail.Name = "btnPartsDetail"
        Me.btnPartsDetail.TabIndex = 9
        Me.btnPartsDetail.Text = "Parts Detail"
        Me.btnPartsDetail.UseVisualStyleBackColor = True
        '
        'btnPartsModify
        '
        Me.btnPartsModify.Location = New System.Drawing.Point(6, 116)
        Me.btnPartsModify.Size = New System.Drawing.Size(120, 28)
        Me.btnPartsModify.Name = "btnPartsModify"
        Me.btnPartsModify.TabIndex = 10
        Me.btnPartsModify.Text = "Modify"
        Me.btnPartsModify.UseVisualStyleBackColor = True
        '
        'btnPartsAppend
        '
        Me.btnPartsAppend.Location = New System.Drawing.Point(132, 116)
        Me.btnPartsAppend.Size = New System.Drawing.Size(120, 28)
        Me.btnPartsAppend.Name = "btnPartsAppend"
        Me.btnPartsAppend.TabIndex = 11
        Me.btnPartsAppend.Text = "Append"
        Me.btnPartsAppend.UseVisualStyleBackColor = True
        '
        'btnPartsDelete
        '
        Me.btnPartsDelete.Location = New System.Drawing.Point(258, 116)
        Me.btnPartsDelete.Size = New System.Drawing.Size(120, 28)
        Me.btnPartsDelete.Name = "btnPartsDelete"
        Me.btnPartsDelete.TabIndex = 12
        Me.btnPartsDelete.Text = "Delete"
        Me.btnPartsDelete.UseVisualStyleBackColor = True
        '
        'pnlPARTS
        '
        Me.pnlPARTS.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPartsSHIP, Me.lblPartsTitle, Me.grpPartsView, Me.btnPartsMenu, Me.btnPartsPreview, Me.btnPartsPrint, Me.btnExcel, Me.btnPartsSerch, Me.btnPartsFilter, Me.btnPartsDetail, Me.btnPartsModify, Me.btnPartsAppend, Me.btnPartsDelete})
        '
        'pnlPartsView
        '
        Me.pnlPartsView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPartsView.Name = "pnlPartsView"
        Me.pnlPartsView.TabIndex = 0
        '
        'grpPartsView
        '
        Me.grpPartsView.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlPartsView})
        '
        'optPartsAll
        '
        Me.optPartsAll.Location = New System.Drawing.Point(6, 6)
        Me.optPartsAll.Size = New System.Drawing.Size(120, 22)
        Me.optPartsAll.Name = "optPartsAll"
        Me.optPartsAll.TabIndex = 0
        Me.optPartsAll.Text = "All"
        Me.optPartsAll.Checked = True
        '
        'optPartsST
        '
        Me.optPartsST.Location = New System.Drawing.Point(132, 6)
        Me.optPartsST.Size = New System.Drawing.Size(120, 22)
        Me.optPartsST.Name = "optPartsST"
        Me.optPartsST.TabIndex = 1
        Me.optPartsST.Text = "Shortage"
        '
        'optPartsUndlv
        '
        Me.optPartsUndlv.Location = New System.Drawing.Point(258, 6)
        Me.optPartsUndlv.Size = New System.Drawing.Size(120, 22)
        Me.optPartsUndlv.Name = "optPartsUndlv"
        Me.optPartsUndlv.TabIndex = 2
        Me.optPartsUndlv.Text = "Undelivered"
        '
        'pnlPartsView
        '
        Me.pnlPartsView.Controls.AddRange(New System.Windows.Forms.Control() {Me.optPartsAll, Me.optPartsST, Me.optPartsUndlv})
        '
        'sprCSMD
        '
        Me.sprCSMD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprCSMD.Name = "sprCSMD"
        Me.sprCSMD.TabIndex = 0
        Me.sprCSMD.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprCSMD_Sheet1})
        Me.sprCSMD.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprCSMD_Sheet1.Reset()
        Me.sprCSMD_Sheet1.SheetName = "Sheet1"
        Me.sprCSMD_Sheet1.ColumnCount = 27
        Me.sprCSMD_Sheet1.ColumnHeader.RowCount = 1
        Me.sprCSMD_Sheet1.RowCount = 0
        Me.sprCSMD_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        For i As Integer = 0 To 26
            Me.sprCSMD_Sheet1.Columns.Get(i).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Next
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Code"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Parts Code"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Equipment Name"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Parts Name"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Category"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Maker Code"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "DWG No."
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Unit"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Working"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "Standard" & vbCrLf & "Stock"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "On Hand"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "Delivered"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "Consumed"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "Item Code"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "Budget" & vbCrLf & "Code"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "Price"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "Stores"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "Stores Code"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "Remarks"
        Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 6).CellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        CType(Me.sprCSMD_Sheet1.ColumnHeader.Cells.Get(0, 6).CellType, FarPoint.Win.Spread.CellType.ButtonCellType).Text = "Category"
        Me.sprCSMD_Sheet1.Columns.Get(21).Visible = False
        Me.sprCSMD_Sheet1.Columns.Get(22).Visible = False
        Me.sprCSMD_Sheet1.Columns.Get(23).Visible = False
        Me.sprCSMD_Sheet1.Columns.Get(24).Visible = False
        Me.sprCSMD_Sheet1.Columns.Get(25).Visible = False
        Me.sprCSMD_Sheet1.Columns.Get(26).Visible = False
        Me.sprCSMD_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprCSMD_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlCSMD
        '
        Me.pnlCSMD.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCSMD.Size = New System.Drawing.Size(200, 224)
        Me.pnlCSMD.Name = "pnlCSMD"
        Me.pnlCSMD.TabIndex = 1
        '
        'tabCSMD
        '
        Me.tabCSMD.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprCSMD, Me.pnlCSMD})
        '
        'lblCSMDSHIP
        '
        Me.lblCSMDSHIP.Location = New System.Drawing.Point(6, 6)
        Me.lblCSMDSHIP.Size = New System.Drawing.Size(300, 20)
        Me.lblCSMDSHIP.Name = "lblCSMDSHIP"
        Me.lblCSMDSHIP.TabIndex = 0
        '
        'lblCSMDTitle
        '
        Me.lblCSMDTitle.Location = New System.Drawing.Point(312, 6)
        Me.lblCSMDTitle.Size = New System.Drawing.Size(300, 20)
        Me.lblCSMDTitle.Name = "lblCSMDTitle"
        Me.lblCSMDTitle.TabIndex = 1
        Me.lblCSMDTitle.Text = "- Consumed Parts List -"
        '
        'btnCSMDMenu
        '
        Me.btnCSMDMenu.Location = New System.Drawing.Point(6, 32)
        Me.btnCSMDMenu.Size = New System.Drawing.Size(120, 28)
        Me.btnCSMDMenu.Name = "btnCSMDMenu"
        Me.btnCSMDMenu.TabIndex = 2
        Me.btnCSMDMenu.Text = "Menu"
        Me.btnCSMDMenu.UseVisualStyleBackColor = True
        '
        'btnCSMDPreview
        '
        Me.btnCSMDPreview.Location = New System.Drawing.Point(132, 32)
        Me.btnCSMDPreview.Size = New System.Drawing.Size(120, 28)
        Me.btnCSMDPreview.Name = "btnCSMDPreview"
        Me.btnCSMDPreview.TabIndex = 3
        Me.btnCSMDPreview.Text = "Preview"
        Me.btnCSMDPreview.UseVisualStyleBackColor = True
        '
        'btnCSMDPrint
        '
        Me.btnCSMDPrint.Location = New System.Drawing.Point(258, 32)
        Me.btnCSMDPrint.Size = New System.Drawing.Size(120, 28)
        Me.btnCSMDPrint.Name = "btnCSMDPrint"
        Me.btnCSMDPrint.TabIndex = 4
        Me.btnCSMDPrint.Text = "Print"
        Me.btnCSMDPrint.UseVisualStyleBackColor = True
        '
        'btnCSMDSelDateMaint
        '
        Me.btnCSMDSelDateMaint.Location = New System.Drawing.Point(384, 32)
        Me.btnCSMDSelDateMaint.Size = New System.Drawing.Size(200, 28)
        Me.btnCSMDSelDateMaint.Name = "btnCSMDSelDateMaint"
        Me.btnCSMDSelDateMaint.TabIndex = 5
        Me.btnCSMDSelDateMaint.Text = "Select consumed data (date/maint.)"
        Me.btnCSMDSelDateMaint.UseVisualStyleBackColor = True
        '
        'lblCSMDARW1
        '
        Me.lblCSMDARW1.Location = New System.Drawing.Point(590, 32)
        Me.lblCSMDARW1.Size = New System.Drawing.Size(20, 20)
        Me.lblCSMDARW1.Name = "lblCSMDARW1"
        Me.lblCSMDARW1.TabIndex = 6
        Me.lblCSMDARW1.Text = ">"
        '
        'btnCSMDSelParts
        '
        Me.btnCSMDSelParts.Location = New System.Drawing.Point(616, 32)
        Me.btnCSMDSelParts.Size = New System.Drawing.Size(150, 28)
        Me.btnCSMDSelParts.Name = "btnCSMDSelParts"
        Me.btnCSMDSelParts.TabIndex = 7
        Me.btnCSMDSelParts.Text = "Select consumed parts"
        Me.btnCSMDSelParts.UseVisualStyleBackColor = True
        '
        'lblCSMDARW2
        '
        Me.lblCSMDARW2.Location = New System.Drawing.Point(772, 32)
        Me.lblCSMDARW2.Size = New System.Drawing.Size(20, 20)
        Me.lblCSMDARW2.Name = "lblCSMDARW2"
        Me.lblCSMDARW2.TabIndex = 8
        Me.lblCSMDARW2.Text = ">"
        '
        'btnCSMDInputQty
        '
        Me.btnCSMDInputQty.Location = New System.Drawing.Point(798, 32)
        Me.btnCSMDInputQty.Size = New System.Drawing.Size(150, 28)
        Me.btnCSMDInputQty.Name = "btnCSMDInputQty"
        Me.btnCSMDInputQty.TabIndex = 9
        Me.btnCSMDInputQty.Text = "Input consumed qty"
        Me.btnCSMDInputQty.UseVisualStyleBackColor = True
        '
        'lblCSMDARW3
        '
        Me.lblCSMDARW3.Location = New System.Drawing.Point(954, 32)
        Me.lblCSMDARW3.Size = New System.Drawing.Size(20, 20)
        Me.lblCSMDARW3.Name = "lblCSMDARW3"
        Me.lblCSMDARW3.TabIndex = 10
        Me.lblCSMDARW3.Text = ">"
        '
        'btnCSMDComplete
        '
        Me.btnCSMDComplete.Location = New System.Drawing.Point(6, 66)
        Me.btnCSMDComplete.Size = New System.Drawing.Size(90, 28)
        Me.btnCSMDComplete.Name = "btnCSMDComplete"
        Me.btnCSMDComplete.TabIndex = 11
        Me.btnCSMDComplete.Text = "Complete"
        Me.btnCSMDComplete.UseVisualStyleBackColor = True
        '
        'lblCSMDDate
        '
        Me.lblCSMDDate.Location = New System.Drawing.Point(6, 100)
        Me.lblCSMDDate.Size = New System.Drawing.Size(90, 20)
        Me.lblCSMDDate.Name = "lblCSMDDate"
        Me.lblCSMDDate.TabIndex = 12
        Me.lblCSMDDate.Text = "Consumed on"
        '
        'dtptCSMDDate
        '
        Me.dtptCSMDDate.Location = New System.Drawing.Point(102, 100)
        Me.dtptCSMDDate.Size = New System.Drawing.Size(90, 22)
        Me.dtptCSMDDate.Name = "dtptCSMDDate"
        Me.dtptCSMDDate.TabIndex = 13
        '
        'dtpCSMDDate
        '
        Me.dtpCSMDDate.Location = New System.Drawing.Point(198, 100)
        Me.dtpCSMDDate.Size = New System.Drawing.Size(20, 22)
        Me.dtpCSMDDate.Name = "dtpCSMDDate"
        Me.dtpCSMDDate.TabIndex = 14
        Me.dtpCSMDDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        '
        'lblCSMDMainteCode
        '
        Me.lblCSMDMainteCode.Location = New System.Drawing.Point(224, 100)
        Me.lblCSMDMainteCode.Size = New System.Drawing.Size(110, 20)
        Me.lblCSMDMainteCode.Name = "lblCSMDMainteCode"
        Me.lblCSMDMainteCode.TabIndex = 15
        Me.lblCSMDMainteCode.Text = "Maintenance code"
        '
        'txtCSMDMainteCode
        '
        Me.txtCSMDMainteCode.Location = New System.Drawing.Point(340, 100)
        Me.txtCSMDMainteCode.Size = New System.Drawing.Size(130, 22)
        Me.txtCSMDMainteCode.Name = "txtCSMDMainteCode"
        Me.txtCSMDMainteCode.TabIndex = 16
        '
        'lblCSMDItem
        '
        Me.lblCSMDItem.Location = New System.Drawing.Point(476, 100)
        Me.lblCSMDItem.Size = New System.Drawing.Size(90, 20)
        Me.lblCSMDItem.Name = "lblCSMDItem"
        Me.lblCSMDItem.TabIndex = 17
        Me.lblCSMDItem.Text = "Maintenance"
        '
        'txtCSMDItem
        '
        Me.txtCSMDItem.Location = New System.Drawing.Point(572, 100)
        Me.txtCSMDItem.Size = New System.Drawing.Size(200, 22)
        Me.txtCSMDItem.Name = "txtCSMDItem"
        Me.txtCSMDItem.TabIndex = 18
        '
        'lblCSMDMadeOn
        '
        Me.lblCSMDMadeOn.Location = New System.Drawing.Point(778, 100)
        Me.lblCSMDMadeOn.Size = New System.Drawing.Size(70, 20)
        Me.lblCSMDMadeOn.Name = "lblCSMDMadeOn"
        Me.lblCSMDMadeOn.TabIndex = 19
        Me.lblCSMDMadeOn.Text = "Made on"
        '
        'txtlCSMDMadeOn
        '
        Me.txtlCSMDMadeOn.Location = New System.Drawing.Point(854, 100)
        Me.txtlCSMDMadeOn.Size = New System.Drawing.Size(90, 20)
        Me.txtlCSMDMadeOn.Name = "txtlCSMDMadeOn"
        Me.txtlCSMDMadeOn.TabIndex = 20
        Me.txtlCSMDMadeOn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblCSMDMadeBy
        '
        Me.lblCSMDMadeBy.Location = New System.Drawing.Point(6, 128)
        Me.lblCSMDMadeBy.Size = New System.Drawing.Size(70, 20)
        Me.lblCSMDMadeBy.Name = "lblCSMDMadeBy"
        Me.lblCSMDMadeBy.TabIndex = 21
        Me.lblCSMDMadeBy.Text = "Made by"
        '
        'txtlCSMDMadeBy
        '
        Me.txtlCSMDMadeBy.Location = New System.Drawing.Point(82, 128)
        Me.txtlCSMDMadeBy.Size = New System.Drawing.Size(90, 20)
        Me.txtlCSMDMadeBy.Name = "txtlCSMDMadeBy"
        Me.txtlCSMDMadeBy.TabIndex = 22
        Me.txtlCSMDMadeBy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'txtCSMDCodeInput
        '
        Me.txtCSMDCodeInput.Location = New System.Drawing.Point(6, 154)
        Me.txtCSMDCodeInput.Size = New System.Drawing.Size(130, 22)
        Me.txtCSMDCodeInput.Name = "txtCSMDCodeInput"
        Me.txtCSMDCodeInput.TabIndex = 23
        '
        'btnCSMDCodeInput
        '
        Me.btnCSMDCodeInput.Location = New System.Drawing.Point(142, 154)
        Me.btnCSMDCodeInput.Size = New System.Drawing.Size(120, 28)
        Me.btnCSMDCodeInput.Name = "btnCSMDCodeInput"
        Me.btnCSMDCodeInput.TabIndex = 24
        Me.btnCSMDCodeInput.Text = "Code Input"
        Me.btnCSMDCodeInput.UseVisualStyleBackColor = True
        '
        'btnCSMDSearch
        '
        Me.btnCSMDSearch.Location = New System.Drawing.Point(268, 154)
        Me.btnCSMDSearch.Size = New System.Drawing.Size(120, 28)
        Me.btnCSMDSearch.Name = "btnCSMDSearch"
        Me.btnCSMDSearch.TabIndex = 25
        Me.btnCSMDSearch.Text = "Code Search"
        Me.btnCSMDSearch.UseVisualStyleBackColor = True
        '
        'btnCSMDFilter
        '
        Me.btnCSMDFilter.Location = New System.Drawing.Point(394, 154)
        Me.btnCSMDFilter.Size = New System.Drawing.Size(120, 28)
        Me.btnCSMDFilter.Name = "btnCSMDFilter"
        Me.btnCSMDFilter.TabIndex = 26
        Me.btnCSMDFilter.Text = "Filter"
        Me.btnCSMDFilter.UseVisualStyleBackColor = True
        '
        'btnCSMDDetail
        '
        Me.btnCSMDDetail.Location = New System.Drawing.Point(520, 154)
        Me.btnCSMDDetail.Size = New System.Drawing.Size(120, 28)
        Me.btnCSMDDetail.Name = "btnCSMDDetail"
        Me.btnCSMDDetail.TabIndex = 27
        Me.btnCSMDDetail.Text = "Parts Detail"
        Me.btnCSMDDetail.UseVisualStyleBackColor = True
        '
        'btnCSMDModify
        '
        Me.btnCSMDModify.Location = New System.Drawing.Point(646, 154)
        Me.btnCSMDModify.Size = New System.Drawing.Size(120, 28)
        Me.btnCSMDModify.Name = "btnCSMDModify"
        Me.btnCSMDModify.TabIndex = 28
        Me.btnCSMDModify.Text = "Modify"
        Me.btnCSMDModify.UseVisualStyleBackColor = True
        '
        'btnCSMDAppend
        '
        Me.btnCSMDAppend.Location = New System.Drawing.Point(772, 154)
        Me.btnCSMDAppend.Size = New System.Drawing.Size(120, 28)
        Me.btnCSMDAppend.Name = "btnCSMDAppend"
        Me.btnCSMDAppend.TabIndex = 29
        Me.btnCSMDAppend.Text = "Append"
        Me.btnCSMDAppend.UseVisualStyleBackColor = True
        '
        'btnCSMDDelete
        '
        Me.btnCSMDDelete.Location = New System.Drawing.Point(6, 188)
        Me.btnCSMDDelete.Size = New System.Drawing.Size(120, 28)
        Me.btnCSMDDelete.Name = "btnCSMDDelete"
        Me.btnCSMDDelete.TabIndex = 30
        Me.btnCSMDDelete.Text = "Delete"
        Me.btnCSMDDelete.UseVisualStyleBackColor = True
        '
        'pnlCSMD
        '
        Me.pnlCSMD.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblCSMDSHIP, Me.lblCSMDTitle, Me.btnCSMDMenu, Me.btnCSMDPreview, Me.btnCSMDPrint, Me.btnCSMDSelDateMaint, Me.lblCSMDARW1, Me.btnCSMDSelParts, Me.lblCSMDARW2, Me.btnCSMDInputQty, Me.lblCSMDARW3, Me.btnCSMDComplete, Me.lblCSMDDate, Me.dtptCSMDDate, Me.dtpCSMDDate, Me.lblCSMDMainteCode, Me.txtCSMDMainteCode, Me.lblCSMDItem, Me.txtCSMDItem, Me.lblCSMDMadeOn, Me.txtlCSMDMadeOn, Me.lblCSMDMadeBy, Me.txtlCSMDMadeBy, Me.txtCSMDCodeInput, Me.btnCSMDCodeInput, Me.btnCSMDSearch, Me.btnCSMDFilter, Me.btnCSMDDetail, Me.btnCSMDModify, Me.btnCSMDAppend, Me.btnCSMDDelete})
        '
        'sprREQS
        '
        Me.sprREQS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprREQS.Name = "sprREQS"
        Me.sprREQS.TabIndex = 0
        Me.sprREQS.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprREQS_Sheet1})
        Me.sprREQS.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprREQS_Sheet1.Reset()
        Me.sprREQS_Sheet1.SheetName = "Sheet1"
        Me.sprREQS_Sheet1.ColumnCount = 31
        Me.sprREQS_Sheet1.ColumnHeader.RowCount = 1
        Me.sprREQS_Sheet1.RowCount = 0
        Me.sprREQS_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        For i As Integer = 0 To 30
            Me.sprREQS_Sheet1.Columns.Get(i).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Next
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Code"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Parts Code"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Equipment Name"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Parts Name"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Category"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Maker Code"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Finished Plan"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "DWG No."
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Unit"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "Working"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "Standard" & vbCrLf & "Stock"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "On Hand"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "On Order"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "Requested"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "Requisition"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "Assessed"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "Item Code"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "Budget" & vbCrLf & "Code"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "Remarks"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 27).Value = "Price"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 28).Value = "Stores"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 29).Value = "Stores Code"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 30).Value = "Comment"
        Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 6).CellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        CType(Me.sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 6).CellType, FarPoint.Win.Spread.CellType.ButtonCellType).Text = "Category"
        Me.sprREQS_Sheet1.Columns.Get(21).Visible = False
        Me.sprREQS_Sheet1.Columns.Get(22).Visible = False
        Me.sprREQS_Sheet1.Columns.Get(23).Visible = False
        Me.sprREQS_Sheet1.Columns.Get(24).Visible = False
        Me.sprREQS_Sheet1.Columns.Get(25).Visible = False
        Me.sprREQS_Sheet1.Columns.Get(26).Visible = False
        Me.sprREQS_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprREQS_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlREQS
        '
        Me.pnlREQS.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlREQS.Size = New System.Drawing.Size(200, 304)
        Me.pnlREQS.Name = "pnlREQS"
        Me.pnlREQS.TabIndex = 1
        '
        'tabREQS
        '
        Me.tabREQS.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprREQS, Me.pnlREQS})
        '
        'lblREQSSHIP
        '
        Me.lblREQSSHIP.Location = New System.Drawing.Point(6, 6)
        Me.lblREQSSHIP.Size = New System.Drawing.Size(300, 20)
        Me.lblREQSSHIP.Name = "lblREQSSHIP"
        Me.lblREQSSHIP.TabIndex = 0
        '
        'lblREQSTitle
        '
        Me.lblREQSTitle.Location = New System.Drawing.Point(312, 6)
        Me.lblREQSTitle.Size = New System.Drawing.Size(300, 20)
        Me.lblREQSTitle.Name = "lblREQSTitle"
        Me.lblREQSTitle.TabIndex = 1
        Me.lblREQSTitle.Text = "- Requisition Parts List -"
        '
        'btnREQSMenu
        '
        Me.btnREQSMenu.Location = New System.Drawing.Point(6, 32)
        Me.btnREQSMenu.Size = New System.Drawing.Size(120, 28)
        Me.btnREQSMenu.Name = "btnREQSMenu"
        Me.btnREQSMenu.TabIndex = 2
        Me.btnREQSMenu.Text = "Menu"
        Me.btnREQSMenu.UseVisualStyleBackColor = True
        '
        'btnREQSPreview
        '
        Me.btnREQSPreview.Location = New System.Drawing.Point(132, 32)
        Me.btnREQSPreview.Size = New System.Drawing.Size(120, 28)
        Me.btnREQSPreview.Name = "btnREQSPreview"
        Me.btnREQSPreview.TabIndex = 3
        Me.btnREQSPreview.Text = "Preview"
        Me.btnREQSPreview.UseVisualStyleBackColor = True
        '
        'btnREQSPrint
        '
        Me.btnREQSPrint.Location = New System.Drawing.Point(258, 32)
        Me.btnREQSPrint.Size = New System.Drawing.Size(120, 28)
        Me.btnREQSPrint.Name = "btnREQSPrint"
        Me.btnREQSPrint.TabIndex = 4
        Me.btnREQSPrint.Text = "Print"
        Me.btnREQSPrint.UseVisualStyleBackColor = True
        '
        'btnREQSSelNo
        '
        Me.btnREQSSelNo.Location = New System.Drawing.Point(384, 32)
        Me.btnREQSSelNo.Size = New System.Drawing.Size(150, 28)
        Me.btnREQSSelNo.Name = "btnREQSSelNo"
        Me.btnREQSSelNo.TabIndex = 5
        Me.btnREQSSelNo.Text = "Select Requisition No."
        Me.btnREQSSelNo.UseVisualStyleBackColor = True
        '
        'lblREQSARW1
        '
        Me.lblREQSARW1.Location = New System.Drawing.Point(540, 32)
        Me.lblREQSARW1.Size = New System.Drawing.Size(20, 20)
        Me.lblREQSARW1.Name = "lblREQSARW1"
        Me.lblREQSARW1.TabIndex = 6
        Me.lblREQSARW1.Text = ">"
        '
        'btnREQSSelREQD
        '
        Me.btnREQSSelREQD.Location = New System.Drawing.Point(566, 32)
        Me.btnREQSSelREQD.Size = New System.Drawing.Size(150, 28)
        Me.btnREQSSelREQD.Name = "btnREQSSelREQD"
        Me.btnREQSSelREQD.TabIndex = 7
        Me.btnREQSSelREQD.Text = "Select requisition parts"
        Me.btnREQSSelREQD.UseVisualStyleBackColor = True
        '
        'lblREQSARW2
        '
        Me.lblREQSARW2.Location = New System.Drawing.Point(722, 32)
        Me.lblREQSARW2.Size = New System.Drawing.Size(20, 20)
        Me.lblREQSARW2.Name = "lblREQSARW2"
        Me.lblREQSARW2.TabIndex = 8
        Me.lblREQSARW2.Text = ">"
        '
        'btnREQSInputOrder
        '
        Me.btnREQSInputOrder.Location = New System.Drawing.Point(748, 32)
        Me.btnREQSInputOrder.Size = New System.Drawing.Size(150, 28)
        Me.btnREQSInputOrder.Name = "btnREQSInputOrder"
        Me.btnREQSInputOrder.TabIndex = 9
        Me.btnREQSInputOrder.Text = "Input requisition qty"
        Me.btnREQSInputOrder.UseVisualStyleBackColor = True
        '
        'lblREQSARW3
        '
        Me.lblREQSARW3.Location = New System.Drawing.Point(904, 32)
        Me.lblREQSARW3.Size = New System.Drawing.Size(20, 20)
        Me.lblREQSARW3.Name = "lblREQSARW3"
        Me.lblREQSARW3.TabIndex = 10
        Me.lblREQSARW3.Text = ">"
        '
        'btnREQSComplete
        '
        Me.btnREQSComplete.Location = New System.Drawing.Point(6, 66)
        Me.btnREQSComplete.Size = New System.Drawing.Size(90, 28)
        Me.btnREQSComplete.Name = "btnREQSComplete"
        Me.btnREQSComplete.TabIndex = 11
        Me.btnREQSComplete.Text = "Complete"
        Me.btnREQSComplete.UseVisualStyleBackColor = True
        '
        'lblREQSCodeNo
        '
        Me.lblREQSCodeNo.Location = New System.Drawing.Point(6, 100)
        Me.lblREQSCodeNo.Size = New System.Drawing.Size(70, 20)
        Me.lblREQSCodeNo.Name = "lblREQSCodeNo"
        Me.lblREQSCodeNo.TabIndex = 12
        Me.lblREQSCodeNo.Text = "Code No."
        '
        'cmbREQSCodeNo
        '
        Me.cmbREQSCodeNo.Location = New System.Drawing.Point(82, 100)
        Me.cmbREQSCodeNo.Size = New System.Drawing.Size(150, 22)
        Me.cmbREQSCodeNo.Name = "cmbREQSCodeNo"
        Me.cmbREQSCodeNo.TabIndex = 13
        '
        'lblREQSNo
        '
        Me.lblREQSNo.Location = New System.Drawing.Point(238, 100)
        Me.lblREQSNo.Size = New System.Drawing.Size(100, 20)
        Me.lblREQSNo.Name = "lblREQSNo"
        Me.lblREQSNo.TabIndex = 14
        Me.lblREQSNo.Text = "Requisition No."
        '
        'txtREQSNo
        '
        Me.txtREQSNo.Location = New System.Drawing.Point(344, 100)
        Me.txtREQSNo.Size = New System.Drawing.Size(130, 22)
        Me.txtREQSNo.Name = "txtREQSNo"
        Me.txtREQSNo.TabIndex = 15
        '
        'optREQSUrgent
        '
        Me.optREQSUrgent.Location = New System.Drawing.Point(480, 100)
        Me.optREQSUrgent.Size = New System.Drawing.Size(80, 22)
        Me.optREQSUrgent.Name = "optREQSUrgent"
        Me.optREQSUrgent.TabIndex = 16
        Me.optREQSUrgent.Text = "Urgent"
        '
        'optREQSRoutine
        '
        Me.optREQSRoutine.Location = New System.Drawing.Point(566, 100)
        Me.optREQSRoutine.Size = New System.Drawing.Size(80, 22)
        Me.optREQSRoutine.Name = "optREQSRoutine"
        Me.optREQSRoutine.TabIndex = 17
        Me.optREQSRoutine.Text = "Routine"
        '
        'chkREQSDockUse
        '
        Me.chkREQSDockUse.Location = New System.Drawing.Point(652, 100)
        Me.chkREQSDockUse.Size = New System.Drawing.Size(90, 22)
        Me.chkREQSDockUse.Name = "chkREQSDockUse"
        Me.chkREQSDockUse.TabIndex = 18
        Me.chkREQSDockUse.Text = "Dock use"
        '
        'lblREQSRemark
        '
        Me.lblREQSRemark.Location = New System.Drawing.Point(748, 100)
        Me.lblREQSRemark.Size = New System.Drawing.Size(60, 20)
        Me.lblREQSRemark.Name = "lblREQSRemark"
        Me.lblREQSRemark.TabIndex = 19
        Me.lblREQSRemark.Text = "Remark"
        '
        'txtREQSRemark
        '
        Me.txtREQSRemark.Location = New System.Drawing.Point(6, 128)
        Me.txtREQSRemark.Size = New System.Drawing.Size(200, 22)
        Me.txtREQSRemark.Name = "txtREQSRemark"
        Me.txtREQSRemark.TabIndex = 20
        '
        'lblPartsDelvDate
        '
        Me.lblPartsDelvDate.Location = New System.Drawing.Point(6, 156)
        Me.lblPartsDelvDate.Size = New System.Drawing.Size(100, 20)
        Me.lblPartsDelvDate.Name = "lblPartsDelvDate"
        Me.lblPartsDelvDate.TabIndex = 21
        Me.lblPartsDelvDate.Text = "Delivery date"
        '
        'dtptREQSDelvDateFrom
        '
        Me.dtptREQSDelvDateFrom.Location = New System.Drawing.Point(112, 156)
        Me.dtptREQSDelvDateFrom.Size = New System.Drawing.Size(90, 22)
        Me.dtptREQSDelvDateFrom.Name = "dtptREQSDelvDateFrom"
        Me.dtptREQSDelvDateFrom.TabIndex = 22
        '
        'dtpREQSDelvDateFrom
        '
        Me.dtpREQSDelvDateFrom.Location = New System.Drawing.Point(208, 156)
        Me.dtpREQSDelvDateFrom.Size = New System.Drawing.Size(20, 22)
        Me.dtpREQSDelvDateFrom.Name = "dtpREQSDelvDateFrom"
        Me.dtpREQSDelvDateFrom.TabIndex = 23
        Me.dtpREQSDelvDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        '
        'lblPartsDelvDateSepa
        '
        Me.lblPartsDelvDateSepa.Location = New System.Drawing.Point(234, 156)
        Me.lblPartsDelvDateSepa.Size = New System.Drawing.Size(16, 20)
        Me.lblPartsDelvDateSepa.Name = "lblPartsDelvDateSepa"
        Me.lblPartsDelvDateSepa.TabIndex = 24
        Me.lblPartsDelvDateSepa.Text = "~"
        '
        'dtptREQSDelvDateTo
        '
        Me.dtptREQSDelvDateTo.Location = New System.Drawing.Point(256, 156)
        Me.dtptREQSDelvDateTo.Size = New System.Drawing.Size(90, 22)
        Me.dtptREQSDelvDateTo.Name = "dtptREQSDelvDateTo"
        Me.dtptREQSDelvDateTo.TabIndex = 25
        '
        'dtpREQSDelvDateTo
        '
        Me.dtpREQSDelvDateTo.Location = New System.Drawing.Point(352, 156)
        Me.dtpREQSDelvDateTo.Size = New System.Drawing.Size(20, 22)
        Me.dtpREQSDelvDateTo.Name = "dtpREQSDelvDateTo"
        Me.dtpREQSDelvDateTo.TabIndex = 26
        Me.dtpREQSDelvDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        '
        'lblREQSDelivPort
        '
        Me.lblREQSDelivPort.Location = New System.Drawing.Point(378, 156)
        Me.lblREQSDelivPort.Size = New System.Drawing.Size(90, 20)
        Me.lblREQSDelivPort.Name = "lblREQSDelivPort"
        Me.lblREQSDelivPort.TabIndex = 27
        Me.lblREQSDelivPort.Text = "Delivery port"
        '
        'txtREQSDelivPort
        '
        Me.txtREQSDelivPort.Location = New System.Drawing.Point(474, 156)
        Me.txtREQSDelivPort.Size = New System.Drawing.Size(130, 22)
        Me.txtREQSDelivPort.Name = "txtREQSDelivPort"
        Me.txtREQSDelivPort.TabIndex = 28
        '
        'lblREQSMadeOn
        '
        Me.lblREQSMadeOn.Location = New System.Drawing.Point(610, 156)
        Me.lblREQSMadeOn.Size = New System.Drawing.Size(60, 20)
        Me.lblREQSMadeOn.Name = "lblREQSMadeOn"
        Me.lblREQSMadeOn.TabIndex = 29
        Me.lblREQSMadeOn.Text = "Made on"
        '
        'txtlREQSMadeOn
        '
        Me.txtlREQSMadeOn.Location = New System.Drawing.Point(676, 156)
        Me.txtlREQSMadeOn.Size = New System.Drawing.Size(80, 20)
        Me.txtlREQSMadeOn.Name = "txtlREQSMadeOn"
        Me.txtlREQSMadeOn.TabIndex = 30
        Me.txtlREQSMadeOn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblREQSMadeBy
        '
        Me.lblREQSMadeBy.Location = New System.Drawing.Point(762, 156)
        Me.lblREQSMadeBy.Size = New System.Drawing.Size(60, 20)
        Me.lblREQSMadeBy.Name = "lblREQSMadeBy"
        Me.lblREQSMadeBy.TabIndex = 31
        Me.lblREQSMadeBy.Text = "Made by"
        '
        'txtlREQSMadeBy
        '
        Me.txtlREQSMadeBy.Location = New System.Drawing.Point(828, 156)
        Me.txtlREQSMadeBy.Size = New System.Drawing.Size(80, 20)
        Me.txtlREQSMadeBy.Name = "txtlREQSMadeBy"
        Me.txtlREQSMadeBy.TabIndex = 32
        Me.txtlREQSMadeBy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblREQSAssessOn
        '
        Me.lblREQSAssessOn.Location = New System.Drawing.Point(6, 184)
        Me.lblREQSAssessOn.Size = New System.Drawing.Size(70, 20)
        Me.lblREQSAssessOn.Name = "lblREQSAssessOn"
        Me.lblREQSAssessOn.TabIndex = 33
        Me.lblREQSAssessOn.Text = "Assessed on"
        '
        'txtlREQSAssessOn
        '
        Me.txtlREQSAssessOn.Location = New System.Drawing.Point(82, 184)
        Me.txtlREQSAssessOn.Size = New System.Drawing.Size(80, 20)
        Me.txtlREQSAssessOn.Name = "txtlREQSAssessOn"
        Me.txtlREQSAssessOn.TabIndex = 34
        Me.txtlREQSAssessOn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblREQSAssessBy
        '
        Me.lblREQSAssessBy.Location = New System.Drawing.Point(168, 184)
        Me.lblREQSAssessBy.Size = New System.Drawing.Size(70, 20)
        Me.lblREQSAssessBy.Name = "lblREQSAssessBy"
        Me.lblREQSAssessBy.TabIndex = 35
        Me.lblREQSAssessBy.Text = "Assessed by"
        '
        'txtlREQSAssessBy
        '
        Me.txtlREQSAssessBy.Location = New System.Drawing.Point(244, 184)
        Me.txtlREQSAssessBy.Size = New System.Drawing.Size(80, 20)
        Me.txtlREQSAssessBy.Name = "txtlREQSAssessBy"
        Me.txtlREQSAssessBy.TabIndex = 36
        Me.txtlREQSAssessBy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblSREQSARW
        '
        Me.lblSREQSARW.Location = New System.Drawing.Point(330, 184)
        Me.lblSREQSARW.Size = New System.Drawing.Size(20, 20)
        Me.lblSREQSARW.Name = "lblSREQSARW"
        Me.lblSREQSARW.TabIndex = 37
        Me.lblSREQSARW.Text = ">"
        '
        'btnREQSShipsR_P
        '
        Me.btnREQSShipsR_P.Location = New System.Drawing.Point(356, 184)
        Me.btnREQSShipsR_P.Size = New System.Drawing.Size(150, 28)
        Me.btnREQSShipsR_P.Name = "btnREQSShipsR_P"
        Me.btnREQSShipsR_P.TabIndex = 38
        Me.btnREQSShipsR_P.Text = "Ship's Req. Preview"
        Me.btnREQSShipsR_P.UseVisualStyleBackColor = True
        '
        'btnREQSShipsR_E
        '
        Me.btnREQSShipsR_E.Location = New System.Drawing.Point(512, 184)
        Me.btnREQSShipsR_E.Size = New System.Drawing.Size(150, 28)
        Me.btnREQSShipsR_E.Name = "btnREQSShipsR_E"
        Me.btnREQSShipsR_E.TabIndex = 39
        Me.btnREQSShipsR_E.Text = "Ship's Req. Export"
        Me.btnREQSShipsR_E.UseVisualStyleBackColor = True
        '
        'btnREQSSheet
        '
        Me.btnREQSSheet.Location = New System.Drawing.Point(668, 184)
        Me.btnREQSSheet.Size = New System.Drawing.Size(150, 28)
        Me.btnREQSSheet.Name = "btnREQSSheet"
        Me.btnREQSSheet.TabIndex = 40
        Me.btnREQSSheet.Text = "Requisition sheet"
        Me.btnREQSSheet.UseVisualStyleBackColor = True
        '
        'btnPMT
        '
        Me.btnPMT.Location = New System.Drawing.Point(824, 184)
        Me.btnPMT.Size = New System.Drawing.Size(80, 28)
        Me.btnPMT.Name = "btnPMT"
        Me.btnPMT.TabIndex = 41
        Me.btnPMT.Text = "PMT"
        Me.btnPMT.UseVisualStyleBackColor = True
        '
        'grpREQSView
        '
        Me.grpREQSView.Location = New System.Drawing.Point(6, 218)
        Me.grpREQSView.Size = New System.Drawing.Size(330, 44)
        Me.grpREQSView.Name = "grpREQSView"
        Me.grpREQSView.TabIndex = 42
        Me.grpREQSView.Text = "View"
        '
        'btnREQSSearch
        '
        Me.btnREQSSearch.Location = New System.Drawing.Point(342, 218)
        Me.btnREQSSearch.Size = New System.Drawing.Size(120, 28)
        Me.btnREQSSearch.Name = "btnREQSSearch"
        Me.btnREQSSearch.TabIndex = 43
        Me.btnREQSSearch.Text = "Code Search"
        Me.btnREQSSearch.UseVisualStyleBackColor = True
        '
        'btnREQSFilter
        '
        Me.btnREQSFilter.Location = New System.Drawing.Point(468, 218)
        Me.btnREQSFilter.Size = New System.Drawing.Size(120, 28)
        Me.btnREQSFilter.Name = "btnREQSFilter"
        Me.btnREQSFilter.TabIndex = 44
        Me.btnREQSFilter.Text = "Filter"
        Me.btnREQSFilter.UseVisualStyleBackColor = True
        '
        'btnREQSDetail
        '
        Me.btnREQSDetail.Location = New System.Drawing.Point(594, 218)
        Me.btnREQSDetail.Size = New System.Drawing.Size(120, 28)
        Me.btnREQSDetail.Name = "btnREQSDetail"
        Me.btnREQSDetail.TabIndex = 45
        Me.btnREQSDetail.Text = "Parts Detail"
        Me.btnREQSDetail.UseVisualStyleBackColor = True
        '
        'btnREQSModify
        '
        Me.btnREQSModify.Location = New System.Drawing.Point(720, 218)
        Me.btnREQSModify.Size = New System.Drawing.Size(120, 28)
        Me.btnREQSModify.Name = "btnREQSModify"
        Me.btnREQSModify.TabIndex = 46
        Me.btnREQSModify.Text = "Modify"
        Me.btnREQSModify.UseVisualStyleBackColor = True
        '
        'btnREQSAppend
        '
        Me.btnREQSAppend.Location = New System.Drawing.Point(846, 218)
        Me.btnREQSAppend.Size = New System.Drawing.Size(120, 28)
        Me.btnREQSAppend.Name = "btnREQSAppend"
        Me.btnREQSAppend.TabIndex = 47
        Me.btnREQSAppend.Text = "Append"
        Me.btnREQSAppend.UseVisualStyleBackColor = True
        '
        'btnREQSDelete
        '
        Me.btnREQSDelete.Location = New System.Drawing.Point(6, 268)
        Me.btnREQSDelete.Size = New System.Drawing.Size(120, 28)
        Me.btnREQSDelete.Name = "btnREQSDelete"
        Me.btnREQSDelete.TabIndex = 48
        Me.btnREQSDelete.Text = "Delete"
        Me.btnREQSDelete.UseVisualStyleBackColor = True
        '
        'pnlREQS
        '
        Me.pnlREQS.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblREQSSHIP, Me.lblREQSTitle, Me.btnREQSMenu, Me.btnREQSPreview, Me.btnREQSPrint, Me.btnREQSSelNo, Me.lblREQSARW1, Me.btnREQSSelREQD, Me.lblREQSARW2, Me.btnREQSInputOrder, Me.lblREQSARW3, Me.btnREQSComplete, Me.lblREQSCodeNo, Me.cmbREQSCodeNo, Me.lblREQSNo, Me.txtREQSNo, Me.optREQSUrgent, Me.optREQSRoutine, Me.chkREQSDockUse, Me.lblREQSRemark, Me.txtREQSRemark, Me.lblPartsDelvDate, Me.dtptREQSDelvDateFrom, Me.dtpREQSDelvDateFrom, Me.lblPartsDelvDateSepa, Me.dtptREQSDelvDateTo, Me.dtpREQSDelvDateTo, Me.lblREQSDelivPort, Me.txtREQSDelivPort, Me.lblREQSMadeOn, Me.txtlREQSMadeOn, Me.lblREQSMadeBy, Me.txtlREQSMadeBy, Me.lblREQSAssessOn, Me.txtlREQSAssessOn, Me.lblREQSAssessBy, Me.txtlREQSAssessBy, Me.lblSREQSARW, Me.btnREQSShipsR_P, Me.btnREQSShipsR_E, Me.btnREQSSheet, Me.btnPMT, Me.grpREQSView, Me.btnREQSSearch, Me.btnREQSFilter, Me.btnREQSDetail, Me.btnREQSModify, Me.btnREQSAppend, Me.btnREQSDelete})
        '
        'optREQSAll
        '
        Me.optREQSAll.Location = New System.Drawing.Point(8, 18)
        Me.optREQSAll.Size = New System.Drawing.Size(100, 22)
        Me.optREQSAll.Name = "optREQSAll"
        Me.optREQSAll.TabIndex = 0
        Me.optREQSAll.Text = "All"
        Me.optREQSAll.Checked = True
        '
        'optREQSST
        '
        Me.optREQSST.Location = New System.Drawing.Point(114, 18)
        Me.optREQSST.Size = New System.Drawing.Size(100, 22)
        Me.optREQSST.Name = "optREQSST"
        Me.optREQSST.TabIndex = 1
        Me.optREQSST.Text = "Shortage"
        '
        'optREQSCSMD
        '
        Me.optREQSCSMD.Location = New System.Drawing.Point(220, 18)
        Me.optREQSCSMD.Size = New System.Drawing.Size(100, 22)
        Me.optREQSCSMD.Name = "optREQSCSMD"
        Me.optREQSCSMD.TabIndex = 2
        Me.optREQSCSMD.Text = "Consumed"
        '
        'grpREQSView
        '
        Me.grpREQSView.Controls.AddRange(New System.Windows.Forms.Control() {Me.optREQSAll, Me.optREQSST, Me.optREQSCSMD})
        '
        'sprDELIV
        '
        Me.sprDELIV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprDELIV.Name = "sprDELIV"
        Me.sprDELIV.TabIndex = 0
        Me.sprDELIV.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprDELIV_Sheet1})
        Me.sprDELIV.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprDELIV_Sheet1.Reset()
        Me.sprDELIV_Sheet1.SheetName = "Sheet1"
        Me.sprDELIV_Sheet1.ColumnCount = 29
        Me.sprDELIV_Sheet1.ColumnHeader.RowCount = 2
        Me.sprDELIV_Sheet1.RowCount = 0
        Me.sprDELIV_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        For i As Integer = 0 To 28
            Me.sprDELIV_Sheet1.Columns.Get(i).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Next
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
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "Assessed"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "Delivered"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "Item Code"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "Budget" & vbCrLf & "Code"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "Remarks"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 3).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 4).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 5).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 6).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 7).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 8).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 9).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 10).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 11).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 12).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 13).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 14).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 15).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 16).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 17).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 18).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 19).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 20).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 21).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 22).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 23).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 24).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 25).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 26).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 27).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 28).RowSpan = 2
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 6).CellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        CType(Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 6).CellType, FarPoint.Win.Spread.CellType.ButtonCellType).Text = "Category"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 14).CellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        CType(Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(0, 14).CellType, FarPoint.Win.Spread.CellType.ButtonCellType).Text = "Assessed"
        Me.sprDELIV_Sheet1.ColumnHeader.Cells.Get(1, 0).CellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Me.sprDELIV_Sheet1.Columns.Get(16).Visible = False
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
        Me.pnlDELIV.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDELIV.Size = New System.Drawing.Size(200, 158)
        Me.pnlDELIV.Name = "pnlDELIV"
        Me.pnlDELIV.TabIndex = 1
        '
        'tabDELIV
        '
        Me.tabDELIV.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprDELIV, Me.pnlDELIV})
        '
        'lblDELIVSHIP
        '
        Me.lblDELIVSHIP.Location = New System.Drawing.Point(6, 6)
        Me.lblDELIVSHIP.Size = New System.Drawing.Size(300, 20)
        Me.lblDELIVSHIP.Name = "lblDELIVSHIP"
        Me.lblDELIVSHIP.TabIndex = 0
        '
        'lblDELIVTitle
        '
        Me.lblDELIVTitle.Location = New System.Drawing.Point(312, 6)
        Me.lblDELIVTitle.Size = New System.Drawing.Size(300, 20)
        Me.lblDELIVTitle.Name = "lblDELIVTitle"
        Me.lblDELIVTitle.TabIndex = 1
        Me.lblDELIVTitle.Text = "- Parts List -"
        '
        'btnDELIVMenu
        '
        Me.btnDELIVMenu.Location = New System.Drawing.Point(6, 32)
        Me.btnDELIVMenu.Size = New System.Drawing.Size(120, 28)
        Me.btnDELIVMenu.Name = "btnDELIVMenu"
        Me.btnDELIVMenu.TabIndex = 2
        Me.btnDELIVMenu.Text = "Menu"
        Me.btnDELIVMenu.UseVisualStyleBackColor = True
        '
        'btnDELIVPreview
        '
        Me.btnDELIVPreview.Location = New System.Drawing.Point(132, 32)
        Me.btnDELIVPreview.Size = New System.Drawing.Size(120, 28)
        Me.btnDELIVPreview.Name = "btnDELIVPreview"
        Me.btnDELIVPreview.TabIndex = 3
        Me.btnDELIVPreview.Text = "Preview"
        Me.btnDELIVPreview.UseVisualStyleBackColor = True
        '
        'btnDELIVPrint
        '
        Me.btnDELIVPrint.Location = New System.Drawing.Point(258, 32)
        Me.btnDELIVPrint.Size = New System.Drawing.Size(120, 28)
        Me.btnDELIVPrint.Name = "btnDELIVPrint"
        Me.btnDELIVPrint.TabIndex = 4
        Me.btnDELIVPrint.Text = "Print"
        Me.btnDELIVPrint.UseVisualStyleBackColor = True
        '
        'btnDELIVSelDate
        '
        Me.btnDELIVSelDate.Location = New System.Drawing.Point(384, 32)
        Me.btnDELIVSelDate.Size = New System.Drawing.Size(150, 28)
        Me.btnDELIVSelDate.Name = "btnDELIVSelDate"
        Me.btnDELIVSelDate.TabIndex = 5
        Me.btnDELIVSelDate.Text = "Select delivery data"
        Me.btnDELIVSelDate.UseVisualStyleBackColor = True
        '
        'lblDELIVARW1
        '
        Me.lblDELIVARW1.Location = New System.Drawing.Point(540, 32)
        Me.lblDELIVARW1.Size = New System.Drawing.Size(20, 20)
        Me.lblDELIVARW1.Name = "lblDELIVARW1"
        Me.lblDELIVARW1.TabIndex = 6
        Me.lblDELIVARW1.Text = ">"
        '
        'btnDELIVSelParts
        '
        Me.btnDELIVSelParts.Location = New System.Drawing.Point(566, 32)
        Me.btnDELIVSelParts.Size = New System.Drawing.Size(150, 28)
        Me.btnDELIVSelParts.Name = "btnDELIVSelParts"
        Me.btnDELIVSelParts.TabIndex = 7
        Me.btnDELIVSelParts.Text = "Select delivered parts"
        Me.btnDELIVSelParts.UseVisualStyleBackColor = True
        '
        'lblDELIVARW2
        '
        Me.lblDELIVARW2.Location = New System.Drawing.Point(722, 32)
        Me.lblDELIVARW2.Size = New System.Drawing.Size(20, 20)
        Me.lblDELIVARW2.Name = "lblDELIVARW2"
        Me.lblDELIVARW2.TabIndex = 8
        Me.lblDELIVARW2.Text = ">"
        '
        'btnDELIVInputQty
        '
        Me.btnDELIVInputQty.Location = New System.Drawing.Point(748, 32)
        Me.btnDELIVInputQty.Size = New System.Drawing.Size(150, 28)
        Me.btnDELIVInputQty.Name = "btnDELIVInputQty"
        Me.btnDELIVInputQty.TabIndex = 9
        Me.btnDELIVInputQty.Text = "Input delivered qty"
        Me.btnDELIVInputQty.UseVisualStyleBackColor = True
        '
        'lblDELIVARW3
        '
        Me.lblDELIVARW3.Location = New System.Drawing.Point(904, 32)
        Me.lblDELIVARW3.Size = New System.Drawing.Size(20, 20)
        Me.lblDELIVARW3.Name = "lblDELIVARW3"
        Me.lblDELIVARW3.TabIndex = 10
        Me.lblDELIVARW3.Text = ">"
        '
        'btnDELIVComplete
        '
        Me.btnDELIVComplete.Location = New System.Drawing.Point(6, 66)
        Me.btnDELIVComplete.Size = New System.Drawing.Size(90, 28)
        Me.btnDELIVComplete.Name = "btnDELIVComplete"
        Me.btnDELIVComplete.TabIndex = 11
        Me.btnDELIVComplete.Text = "Complete"
        Me.btnDELIVComplete.UseVisualStyleBackColor = True
        '
        'lblDELIVREQS
        '
        Me.lblDELIVREQS.Location = New System.Drawing.Point(6, 100)
        Me.lblDELIVREQS.Size = New System.Drawing.Size(100, 20)
        Me.lblDELIVREQS.Name = "lblDELIVREQS"
        Me.lblDELIVREQS.TabIndex = 12
        Me.lblDELIVREQS.Text = "Requisition No."
        '
        'txtDELIVREQSNo
        '
        Me.txtDELIVREQSNo.Location = New System.Drawing.Point(112, 100)
        Me.txtDELIVREQSNo.Size = New System.Drawing.Size(130, 22)
        Me.txtDELIVREQSNo.Name = "txtDELIVREQSNo"
        Me.txtDELIVREQSNo.TabIndex = 13
        '
        'btnDELIVREQSNo
        '
        Me.btnDELIVREQSNo.Location = New System.Drawing.Point(248, 100)
        Me.btnDELIVREQSNo.Size = New System.Drawing.Size(30, 24)
        Me.btnDELIVREQSNo.Name = "btnDELIVREQSNo"
        Me.btnDELIVREQSNo.TabIndex = 14
        Me.btnDELIVREQSNo.Text = "..."
        Me.btnDELIVREQSNo.UseVisualStyleBackColor = True
        '
        'lblDELIVDate
        '
        Me.lblDELIVDate.Location = New System.Drawing.Point(284, 100)
        Me.lblDELIVDate.Size = New System.Drawing.Size(90, 20)
        Me.lblDELIVDate.Name = "lblDELIVDate"
        Me.lblDELIVDate.TabIndex = 15
        Me.lblDELIVDate.Text = "Delivered on"
        '
        'dtptDELIVDate
        '
        Me.dtptDELIVDate.Location = New System.Drawing.Point(380, 100)
        Me.dtptDELIVDate.Size = New System.Drawing.Size(90, 22)
        Me.dtptDELIVDate.Name = "dtptDELIVDate"
        Me.dtptDELIVDate.TabIndex = 16
        '
        'dtpDELIVDate
        '
        Me.dtpDELIVDate.Location = New System.Drawing.Point(476, 100)
        Me.dtpDELIVDate.Size = New System.Drawing.Size(20, 22)
        Me.dtpDELIVDate.Name = "dtpDELIVDate"
        Me.dtpDELIVDate.TabIndex = 17
        Me.dtpDELIVDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        '
        'lblDELIVPort
        '
        Me.lblDELIVPort.Location = New System.Drawing.Point(502, 100)
        Me.lblDELIVPort.Size = New System.Drawing.Size(90, 20)
        Me.lblDELIVPort.Name = "lblDELIVPort"
        Me.lblDELIVPort.TabIndex = 18
        Me.lblDELIVPort.Text = "Delivery port"
        '
        'txtDELIVPort
        '
        Me.txtDELIVPort.Location = New System.Drawing.Point(598, 100)
        Me.txtDELIVPort.Size = New System.Drawing.Size(130, 22)
        Me.txtDELIVPort.Name = "txtDELIVPort"
        Me.txtDELIVPort.TabIndex = 19
        '
        'lblDELIVMadeOn
        '
        Me.lblDELIVMadeOn.Location = New System.Drawing.Point(734, 100)
        Me.lblDELIVMadeOn.Size = New System.Drawing.Size(60, 20)
        Me.lblDELIVMadeOn.Name = "lblDELIVMadeOn"
        Me.lblDELIVMadeOn.TabIndex = 20
        Me.lblDELIVMadeOn.Text = "Made on"
        '
        'txtlDELIVMadeOn
        '
        Me.txtlDELIVMadeOn.Location = New System.Drawing.Point(800, 100)
        Me.txtlDELIVMadeOn.Size = New System.Drawing.Size(80, 20)
        Me.txtlDELIVMadeOn.Name = "txtlDELIVMadeOn"
        Me.txtlDELIVMadeOn.TabIndex = 21
        Me.txtlDELIVMadeOn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblDELIVMadeBy
        '
        Me.lblDELIVMadeBy.Location = New System.Drawing.Point(886, 100)
        Me.lblDELIVMadeBy.Size = New System.Drawing.Size(60, 20)
        Me.lblDELIVMadeBy.Name = "lblDELIVMadeBy"
        Me.lblDELIVMadeBy.TabIndex = 22
        Me.lblDELIVMadeBy.Text = "Made by"
        '
        'txtlDELIVMadeBy
        '
        Me.txtlDELIVMadeBy.Location = New System.Drawing.Point(6, 130)
        Me.txtlDELIVMadeBy.Size = New System.Drawing.Size(80, 20)
        Me.txtlDELIVMadeBy.Name = "txtlDELIVMadeBy"
        Me.txtlDELIVMadeBy.TabIndex = 23
        Me.txtlDELIVMadeBy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'pnlDELIV
        '
        Me.pnlDELIV.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblDELIVSHIP, Me.lblDELIVTitle, Me.btnDELIVMenu, Me.btnDELIVPreview, Me.btnDELIVPrint, Me.btnDELIVSelDate, Me.lblDELIVARW1, Me.btnDELIVSelParts, Me.lblDELIVARW2, Me.btnDELIVInputQty, Me.lblDELIVARW3, Me.btnDELIVComplete, Me.lblDELIVREQS, Me.txtDELIVREQSNo, Me.btnDELIVREQSNo, Me.lblDELIVDate, Me.dtptDELIVDate, Me.dtpDELIVDate, Me.lblDELIVPort, Me.txtDELIVPort, Me.lblDELIVMadeOn, Me.txtlDELIVMadeOn, Me.lblDELIVMadeBy, Me.txtlDELIVMadeBy})
        '
        'sprHISTORY
        '
        Me.sprHISTORY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprHISTORY.Name = "sprHISTORY"
        Me.sprHISTORY.TabIndex = 0
        Me.sprHISTORY.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprHISTORY_Sheet1})
        Me.sprHISTORY.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprHISTORY_Sheet1.Reset()
        Me.sprHISTORY_Sheet1.SheetName = "Sheet1"
        Me.sprHISTORY_Sheet1.ColumnCount = 32
        Me.sprHISTORY_Sheet1.ColumnHeader.RowCount = 1
        Me.sprHISTORY_Sheet1.RowCount = 0
        Me.sprHISTORY_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        For i As Integer = 0 To 31
            Me.sprHISTORY_Sheet1.Columns.Get(i).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Next
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Code"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Parts Code"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Equipment Name"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Parts Name"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Category"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Maker Code"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "Finished Plan"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "DWG No."
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Genuine"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Unit"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Working"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "Standard" & vbCrLf & "Stock"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "Date"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "Consumed"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "Requisition"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "Delivered"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "Maint." & vbCrLf & "Code"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "Maintenance"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "Requisition No."
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "Supplier"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "Unit Price"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "Amount"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 22).Value = "Item Code"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 23).Value = "Budget" & vbCrLf & "Code"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 24).Value = "Price"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 25).Value = "Stores"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 26).Value = "Stores Code"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 27).Value = "Remarks"
        Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 4).CellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        CType(Me.sprHISTORY_Sheet1.ColumnHeader.Cells.Get(0, 4).CellType, FarPoint.Win.Spread.CellType.ButtonCellType).Text = "Category"
        Me.sprHISTORY_Sheet1.Columns.Get(28).Visible = False
        Me.sprHISTORY_Sheet1.Columns.Get(29).Visible = False
        Me.sprHISTORY_Sheet1.Columns.Get(30).Visible = False
        Me.sprHISTORY_Sheet1.Columns.Get(31).Visible = False
        Me.sprHISTORY_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprHISTORY_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlHISTORY
        '
        Me.pnlHISTORY.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHISTORY.Size = New System.Drawing.Size(200, 144)
        Me.pnlHISTORY.Name = "pnlHISTORY"
        Me.pnlHISTORY.TabIndex = 1
        '
        'tabHistory
        '
        Me.tabHistory.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprHISTORY, Me.pnlHISTORY})
        '
        'lblHISTORYSHIP
        '
        Me.lblHISTORYSHIP.Location = New System.Drawing.Point(6, 6)
        Me.lblHISTORYSHIP.Size = New System.Drawing.Size(300, 20)
        Me.lblHISTORYSHIP.Name = "lblHISTORYSHIP"
        Me.lblHISTORYSHIP.TabIndex = 0
        '
        'lblHISTORYTitle
        '
        Me.lblHISTORYTitle.Location = New System.Drawing.Point(312, 6)
        Me.lblHISTORYTitle.Size = New System.Drawing.Size(300, 20)
        Me.lblHISTORYTitle.Name = "lblHISTORYTitle"
        Me.lblHISTORYTitle.TabIndex = 1
        Me.lblHISTORYTitle.Text = "- History -"
        '
        'glpHISTORYView
        '
        Me.glpHISTORYView.Location = New System.Drawing.Point(6, 32)
        Me.glpHISTORYView.Size = New System.Drawing.Size(390, 44)
        Me.glpHISTORYView.Name = "glpHISTORYView"
        Me.glpHISTORYView.TabIndex = 2
        Me.glpHISTORYView.Text = "View"
        '
        'btnHISTORYMenu
        '
        Me.btnHISTORYMenu.Location = New System.Drawing.Point(6, 82)
        Me.btnHISTORYMenu.Size = New System.Drawing.Size(120, 28)
        Me.btnHISTORYMenu.Name = "btnHISTORYMenu"
        Me.btnHISTORYMenu.TabIndex = 3
        Me.btnHISTORYMenu.Text = "Menu"
        Me.btnHISTORYMenu.UseVisualStyleBackColor = True
        '
        'btnHISTORYPreview
        '
        Me.btnHISTORYPreview.Location = New System.Drawing.Point(132, 82)
        Me.btnHISTORYPreview.Size = New System.Drawing.Size(120, 28)
        Me.btnHISTORYPreview.Name = "btnHISTORYPreview"
        Me.btnHISTORYPreview.TabIndex = 4
        Me.btnHISTORYPreview.Text = "Preview"
        Me.btnHISTORYPreview.UseVisualStyleBackColor = True
        '
        'btnHISTORYPrint
        '
        Me.btnHISTORYPrint.Location = New System.Drawing.Point(258, 82)
        Me.btnHISTORYPrint.Size = New System.Drawing.Size(120, 28)
        Me.btnHISTORYPrint.Name = "btnHISTORYPrint"
        Me.btnHISTORYPrint.TabIndex = 5
        Me.btnHISTORYPrint.Text = "Print"
        Me.btnHISTORYPrint.UseVisualStyleBackColor = True
        '
        'btnHISTORYExcel
        '
        Me.btnHISTORYExcel.Location = New System.Drawing.Point(384, 82)
        Me.btnHISTORYExcel.Size = New System.Drawing.Size(120, 28)
        Me.btnHISTORYExcel.Name = "btnHISTORYExcel"
        Me.btnHISTORYExcel.TabIndex = 6
        Me.btnHISTORYExcel.Text = "Excel"
        Me.btnHISTORYExcel.UseVisualStyleBackColor = True
        '
        'btnHISTORYSearch
        '
        Me.btnHISTORYSearch.Location = New System.Drawing.Point(510, 82)
        Me.btnHISTORYSearch.Size = New System.Drawing.Size(120, 28)
        Me.btnHISTORYSearch.Name = "btnHISTORYSearch"
        Me.btnHISTORYSearch.TabIndex = 7
        Me.btnHISTORYSearch.Text = "Code Search"
        Me.btnHISTORYSearch.UseVisualStyleBackColor = True
        '
        'btnHISTORYFilter
        '
        Me.btnHISTORYFilter.Location = New System.Drawing.Point(636, 82)
        Me.btnHISTORYFilter.Size = New System.Drawing.Size(120, 28)
        Me.btnHISTORYFilter.Name = "btnHISTORYFilter"
        Me.btnHISTORYFilter.TabIndex = 8
        Me.btnHISTORYFilter.Text = "Filter"
        Me.btnHISTORYFilter.UseVisualStyleBackColor = True
        '
        'btnHISTORYPeriod
        '
        Me.btnHISTORYPeriod.Location = New System.Drawing.Point(762, 82)
        Me.btnHISTORYPeriod.Size = New System.Drawing.Size(90, 28)
        Me.btnHISTORYPeriod.Name = "btnHISTORYPeriod"
        Me.btnHISTORYPeriod.TabIndex = 9
        Me.btnHISTORYPeriod.Text = "Period"
        Me.btnHISTORYPeriod.UseVisualStyleBackColor = True
        '
        'lblHISTORYPeriodFrom
        '
        Me.lblHISTORYPeriodFrom.Location = New System.Drawing.Point(858, 82)
        Me.lblHISTORYPeriodFrom.Size = New System.Drawing.Size(90, 20)
        Me.lblHISTORYPeriodFrom.Name = "lblHISTORYPeriodFrom"
        Me.lblHISTORYPeriodFrom.TabIndex = 10
        '
        'lblHISTORYPeriodSepa_STP
        '
        Me.lblHISTORYPeriodSepa_STP.Location = New System.Drawing.Point(954, 82)
        Me.lblHISTORYPeriodSepa_STP.Size = New System.Drawing.Size(16, 20)
        Me.lblHISTORYPeriodSepa_STP.Name = "lblHISTORYPeriodSepa_STP"
        Me.lblHISTORYPeriodSepa_STP.TabIndex = 11
        Me.lblHISTORYPeriodSepa_STP.Text = "~"
        '
        'lblHISTORYPeriodTo
        '
        Me.lblHISTORYPeriodTo.Location = New System.Drawing.Point(6, 116)
        Me.lblHISTORYPeriodTo.Size = New System.Drawing.Size(90, 20)
        Me.lblHISTORYPeriodTo.Name = "lblHISTORYPeriodTo"
        Me.lblHISTORYPeriodTo.TabIndex = 12
        '
        'pnlHISTORY
        '
        Me.pnlHISTORY.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblHISTORYSHIP, Me.lblHISTORYTitle, Me.glpHISTORYView, Me.btnHISTORYMenu, Me.btnHISTORYPreview, Me.btnHISTORYPrint, Me.btnHISTORYExcel, Me.btnHISTORYSearch, Me.btnHISTORYFilter, Me.btnHISTORYPeriod, Me.lblHISTORYPeriodFrom, Me.lblHISTORYPeriodSepa_STP, Me.lblHISTORYPeriodTo})
        '
        'pnlHISTORYView
        '
        Me.pnlHISTORYView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHISTORYView.Name = "pnlHISTORYView"
        Me.pnlHISTORYView.TabIndex = 0
        '
        'glpHISTORYView
        '
        Me.glpHISTORYView.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnlHISTORYView})
        '
        'optHISTORYCsmd
        '
        Me.optHISTORYCsmd.Location = New System.Drawing.Point(6, 6)
        Me.optHISTORYCsmd.Size = New System.Drawing.Size(120, 22)
        Me.optHISTORYCsmd.Name = "optHISTORYCsmd"
        Me.optHISTORYCsmd.TabIndex = 0
        Me.optHISTORYCsmd.Text = "Consumed"
        Me.optHISTORYCsmd.Checked = True
        '
        'optHISTORYReqs
        '
        Me.optHISTORYReqs.Location = New System.Drawing.Point(132, 6)
        Me.optHISTORYReqs.Size = New System.Drawing.Size(120, 22)
        Me.optHISTORYReqs.Name = "optHISTORYReqs"
        Me.optHISTORYReqs.TabIndex = 1
        Me.optHISTORYReqs.Text = "Requisition"
        '
        'optHISTORYDeliv
        '
        Me.optHISTORYDeliv.Location = New System.Drawing.Point(258, 6)
        Me.optHISTORYDeliv.Size = New System.Drawing.Size(120, 22)
        Me.optHISTORYDeliv.Name = "optHISTORYDeliv"
        Me.optHISTORYDeliv.TabIndex = 2
        Me.optHISTORYDeliv.Text = "Delivered"
        '
        'pnlHISTORYView
        '
        Me.pnlHISTORYView.Controls.AddRange(New System.Windows.Forms.Control() {Me.optHISTORYCsmd, Me.optHISTORYReqs, Me.optHISTORYDeliv})
        '
        'sprAnnualRep
        '
        Me.sprAnnualRep.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprAnnualRep.Name = "sprAnnualRep"
        Me.sprAnnualRep.TabIndex = 0
        Me.sprAnnualRep.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprAnnualRep_Sheet1})
        Me.sprAnnualRep.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprAnnualRep_Sheet1.Reset()
        Me.sprAnnualRep_Sheet1.SheetName = "Sheet1"
        Me.sprAnnualRep_Sheet1.ColumnCount = 30
        Me.sprAnnualRep_Sheet1.ColumnHeader.RowCount = 1
        Me.sprAnnualRep_Sheet1.RowCount = 0
        Me.sprAnnualRep_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        For i As Integer = 0 To 29
            Me.sprAnnualRep_Sheet1.Columns.Get(i).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Next
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Code"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Parts Code"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Equipment Name"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Parts Name"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Category"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "Maker Code"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "DWG No."
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "Genuine"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "Unit"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "Working"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "Standard" & vbCrLf & "Stock"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "On Hand"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "On Order"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "Requested"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "On Hand" & vbCrLf & "(Last)"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "On Hand" & vbCrLf & "(Count)"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "Consumed"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "Ordered"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "Delivered"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "Item Code"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "Budget" & vbCrLf & "Code"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "Price"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 22).Value = "Stores"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 23).Value = "Stores Code"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 24).Value = "Remarks"
        Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 4).CellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        CType(Me.sprAnnualRep_Sheet1.ColumnHeader.Cells.Get(0, 4).CellType, FarPoint.Win.Spread.CellType.ButtonCellType).Text = "Category"
        Me.sprAnnualRep_Sheet1.Columns.Get(25).Visible = False
        Me.sprAnnualRep_Sheet1.Columns.Get(26).Visible = False
        Me.sprAnnualRep_Sheet1.Columns.Get(27).Visible = False
        Me.sprAnnualRep_Sheet1.Columns.Get(28).Visible = False
        Me.sprAnnualRep_Sheet1.Columns.Get(29).Visible = False
        Me.sprAnnualRep_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprAnnualRep_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'pnlARPTGTotal
        '
        Me.pnlARPTGTotal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlARPTGTotal.Size = New System.Drawing.Size(200, 34)
        Me.pnlARPTGTotal.Name = "pnlARPTGTotal"
        Me.pnlARPTGTotal.TabIndex = 1
        '
        'pnlARPT
        '
        Me.pnlARPT.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlARPT.Size = New System.Drawing.Size(200, 136)
        Me.pnlARPT.Name = "pnlARPT"
        Me.pnlARPT.TabIndex = 2
        '
        'tabARPT
        '
        Me.tabARPT.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprAnnualRep, Me.pnlARPTGTotal, Me.pnlARPT})
        '
        'lblARPTGTotal
        '
        Me.lblARPTGTotal.Location = New System.Drawing.Point(6, 6)
        Me.lblARPTGTotal.Size = New System.Drawing.Size(150, 20)
        Me.lblARPTGTotal.Name = "lblARPTGTotal"
        Me.lblARPTGTotal.TabIndex = 0
        Me.lblARPTGTotal.Text = "Grand Total (US $)"
        '
        'lbltARPTGTotal
        '
        Me.lbltARPTGTotal.Location = New System.Drawing.Point(162, 6)
        Me.lbltARPTGTotal.Size = New System.Drawing.Size(150, 20)
        Me.lbltARPTGTotal.Name = "lbltARPTGTotal"
        Me.lbltARPTGTotal.TabIndex = 1
        Me.lbltARPTGTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'pnlARPTGTotal
        '
        Me.pnlARPTGTotal.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblARPTGTotal, Me.lbltARPTGTotal})
        '
        'lblARPTSHIP
        '
        Me.lblARPTSHIP.Location = New System.Drawing.Point(6, 6)
        Me.lblARPTSHIP.Size = New System.Drawing.Size(300, 20)
        Me.lblARPTSHIP.Name = "lblARPTSHIP"
        Me.lblARPTSHIP.TabIndex = 0
        '
        'lblARPTTitle
        '
        Me.lblARPTTitle.Location = New System.Drawing.Point(312, 6)
        Me.lblARPTTitle.Size = New System.Drawing.Size(300, 20)
        Me.lblARPTTitle.Name = "lblARPTTitle"
        Me.lblARPTTitle.TabIndex = 1
        Me.lblARPTTitle.Text = "- Annual Report -"
        '
        'btnARPTMenu
        '
        Me.btnARPTMenu.Location = New System.Drawing.Point(6, 32)
        Me.btnARPTMenu.Size = New System.Drawing.Size(120, 28)
        Me.btnARPTMenu.Name = "btnARPTMenu"
        Me.btnARPTMenu.TabIndex = 2
        Me.btnARPTMenu.Text = "Menu"
        Me.btnARPTMenu.UseVisualStyleBackColor = True
        '
        'btnARPTPreview
        '
        Me.btnARPTPreview.Location = New System.Drawing.Point(132, 32)
        Me.btnARPTPreview.Size = New System.Drawing.Size(120, 28)
        Me.btnARPTPreview.Name = "btnARPTPreview"
        Me.btnARPTPreview.TabIndex = 3
        Me.btnARPTPreview.Text = "Preview"
        Me.btnARPTPreview.UseVisualStyleBackColor = True
        '
        'btnARPTPrint
        '
        Me.btnARPTPrint.Location = New System.Drawing.Point(258, 32)
        Me.btnARPTPrint.Size = New System.Drawing.Size(120, 28)
        Me.btnARPTPrint.Name = "btnARPTPrint"
        Me.btnARPTPrint.TabIndex = 4
        Me.btnARPTPrint.Text = "Print"
        Me.btnARPTPrint.UseVisualStyleBackColor = True
        '
        'btnARPTPeriod
        '
        Me.btnARPTPeriod.Location = New System.Drawing.Point(384, 32)
        Me.btnARPTPeriod.Size = New System.Drawing.Size(90, 28)
        Me.btnARPTPeriod.Name = "btnARPTPeriod"
        Me.btnARPTPeriod.TabIndex = 5
        Me.btnARPTPeriod.Text = "Period"
        Me.btnARPTPeriod.UseVisualStyleBackColor = True
        '
        'lblARPTPeriodFrom
        '
        Me.lblARPTPeriodFrom.Location = New System.Drawing.Point(480, 32)
        Me.lblARPTPeriodFrom.Size = New System.Drawing.Size(90, 20)
        Me.lblARPTPeriodFrom.Name = "lblARPTPeriodFrom"
        Me.lblARPTPeriodFrom.TabIndex = 6
        '
        'lblARPTPeriodSepa
        '
        Me.lblARPTPeriodSepa.Location = New System.Drawing.Point(576, 32)
        Me.lblARPTPeriodSepa.Size = New System.Drawing.Size(16, 20)
        Me.lblARPTPeriodSepa.Name = "lblARPTPeriodSepa"
        Me.lblARPTPeriodSepa.TabIndex = 7
        Me.lblARPTPeriodSepa.Text = "~"
        '
        'lblARPTPeriodTo
        '
        Me.lblARPTPeriodTo.Location = New System.Drawing.Point(598, 32)
        Me.lblARPTPeriodTo.Size = New System.Drawing.Size(90, 20)
        Me.lblARPTPeriodTo.Name = "lblARPTPeriodTo"
        Me.lblARPTPeriodTo.TabIndex = 8
        '
        'lblARPTMadeOn
        '
        Me.lblARPTMadeOn.Location = New System.Drawing.Point(694, 32)
        Me.lblARPTMadeOn.Size = New System.Drawing.Size(60, 20)
        Me.lblARPTMadeOn.Name = "lblARPTMadeOn"
        Me.lblARPTMadeOn.TabIndex = 9
        Me.lblARPTMadeOn.Text = "Made on"
        '
        'lbltARPTMadeOn
        '
        Me.lbltARPTMadeOn.Location = New System.Drawing.Point(760, 32)
        Me.lbltARPTMadeOn.Size = New System.Drawing.Size(80, 20)
        Me.lbltARPTMadeOn.Name = "lbltARPTMadeOn"
        Me.lbltARPTMadeOn.TabIndex = 10
        Me.lbltARPTMadeOn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'lblARPTMadeBy
        '
        Me.lblARPTMadeBy.Location = New System.Drawing.Point(846, 32)
        Me.lblARPTMadeBy.Size = New System.Drawing.Size(60, 20)
        Me.lblARPTMadeBy.Name = "lblARPTMadeBy"
        Me.lblARPTMadeBy.TabIndex = 11
        Me.lblARPTMadeBy.Text = "Made by"
        '
        'lbltARPTMadeBy
        '
        Me.lbltARPTMadeBy.Location = New System.Drawing.Point(912, 32)
        Me.lbltARPTMadeBy.Size = New System.Drawing.Size(80, 20)
        Me.lbltARPTMadeBy.Name = "lbltARPTMadeBy"
        Me.lbltARPTMadeBy.TabIndex = 12
        Me.lbltARPTMadeBy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        '
        'btnARPTSearch
        '
        Me.btnARPTSearch.Location = New System.Drawing.Point(6, 66)
        Me.btnARPTSearch.Size = New System.Drawing.Size(120, 28)
        Me.btnARPTSearch.Name = "btnARPTSearch"
        Me.btnARPTSearch.TabIndex = 13
        Me.btnARPTSearch.Text = "Code Search"
        Me.btnARPTSearch.UseVisualStyleBackColor = True
        '
        'btnARPTFilter
        '
        Me.btnARPTFilter.Location = New System.Drawing.Point(132, 66)
        Me.btnARPTFilter.Size = New System.Drawing.Size(120, 28)
        Me.btnARPTFilter.Name = "btnARPTFilter"
        Me.btnARPTFilter.TabIndex = 14
        Me.btnARPTFilter.Text = "Filter"
        Me.btnARPTFilter.UseVisualStyleBackColor = True
        '
        'btnARPTDetail
        '
        Me.btnARPTDetail.Location = New System.Drawing.Point(258, 66)
        Me.btnARPTDetail.Size = New System.Drawing.Size(120, 28)
        Me.btnARPTDetail.Name = "btnARPTDetail"
        Me.btnARPTDetail.TabIndex = 15
        Me.btnARPTDetail.Text = "Parts Detail"
        Me.btnARPTDetail.UseVisualStyleBackColor = True
        '
        'btnARPTModify
        '
        Me.btnARPTModify.Location = New System.Drawing.Point(384, 66)
        Me.btnARPTModify.Size = New System.Drawing.Size(120, 28)
        Me.btnARPTModify.Name = "btnARPTModify"
        Me.btnARPTModify.TabIndex = 16
        Me.btnARPTModify.Text = "Modify"
        Me.btnARPTModify.UseVisualStyleBackColor = True
        '
        'btnARPTAppend
        '
        Me.btnARPTAppend.Location = New System.Drawing.Point(510, 66)
        Me.btnARPTAppend.Size = New System.Drawing.Size(120, 28)
        Me.btnARPTAppend.Name = "btnARPTAppend"
        Me.btnARPTAppend.TabIndex = 17
        Me.btnARPTAppend.Text = "Append"
        Me.btnARPTAppend.UseVisualStyleBackColor = True
        '
        'btnARPTDelete
        '
        Me.btnARPTDelete.Location = New System.Drawing.Point(636, 66)
        Me.btnARPTDelete.Size = New System.Drawing.Size(120, 28)
        Me.btnARPTDelete.Name = "btnARPTDelete"
        Me.btnARPTDelete.TabIndex = 18
        Me.btnARPTDelete.Text = "Delete"
        Me.btnARPTDelete.UseVisualStyleBackColor = True
        '
        'lblARPTComment
        '
        Me.lblARPTComment.Location = New System.Drawing.Point(6, 100)
        Me.lblARPTComment.Size = New System.Drawing.Size(280, 20)
        Me.lblARPTComment.Name = "lblARPTComment"
        Me.lblARPTComment.TabIndex = 19
        Me.lblARPTComment.Text = "Modify parts data in the detail screen if necessary"
        '
        'lblARPTArrow
        '
        Me.lblARPTArrow.Location = New System.Drawing.Point(292, 100)
        Me.lblARPTArrow.Size = New System.Drawing.Size(20, 20)
        Me.lblARPTArrow.Name = "lblARPTArrow"
        Me.lblARPTArrow.TabIndex = 20
        Me.lblARPTArrow.Text = ">"
        '
        'btnARPTComplete
        '
        Me.btnARPTComplete.Location = New System.Drawing.Point(318, 100)
        Me.btnARPTComplete.Size = New System.Drawing.Size(90, 28)
        Me.btnARPTComplete.Name = "btnARPTComplete"
        Me.btnARPTComplete.TabIndex = 21
        Me.btnARPTComplete.Text = "Complete"
        Me.btnARPTComplete.UseVisualStyleBackColor = True
        '
        'pnlARPT
        '
        Me.pnlARPT.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblARPTSHIP, Me.lblARPTTitle, Me.btnARPTMenu, Me.btnARPTPreview, Me.btnARPTPrint, Me.btnARPTPeriod, Me.lblARPTPeriodFrom, Me.lblARPTPeriodSepa, Me.lblARPTPeriodTo, Me.lblARPTMadeOn, Me.lbltARPTMadeOn, Me.lblARPTMadeBy, Me.lbltARPTMadeBy, Me.btnARPTSearch, Me.btnARPTFilter, Me.btnARPTDetail, Me.btnARPTModify, Me.btnARPTAppend, Me.btnARPTDelete, Me.lblARPTComment, Me.lblARPTArrow, Me.btnARPTComplete})
        '
        'tabMasterList
        '
        Me.tabMasterList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMasterList.Name = "tabMasterList"
        Me.tabMasterList.TabIndex = 0
        '
        'pnlMaster
        '
        Me.pnlMaster.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMaster.Size = New System.Drawing.Size(200, 70)
        Me.pnlMaster.Name = "pnlMaster"
        Me.pnlMaster.TabIndex = 1
        '
        'tabMaster
        '
        Me.tabMaster.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabMasterList, Me.pnlMaster})
        '
        'lblMasterSHIP
        '
        Me.lblMasterSHIP.Location = New System.Drawing.Point(6, 6)
        Me.lblMasterSHIP.Size = New System.Drawing.Size(300, 20)
        Me.lblMasterSHIP.Name = "lblMasterSHIP"
        Me.lblMasterSHIP.TabIndex = 0
        '
        'lblMASTERTitle
        '
        Me.lblMASTERTitle.Location = New System.Drawing.Point(312, 6)
        Me.lblMASTERTitle.Size = New System.Drawing.Size(300, 20)
        Me.lblMASTERTitle.Name = "lblMASTERTitle"
        Me.lblMASTERTitle.TabIndex = 1
        Me.lblMASTERTitle.Text = "- Master -"
        '
        'btnMasterMenu
        '
        Me.btnMasterMenu.Location = New System.Drawing.Point(6, 32)
        Me.btnMasterMenu.Size = New System.Drawing.Size(120, 28)
        Me.btnMasterMenu.Name = "btnMasterMenu"
        Me.btnMasterMenu.TabIndex = 2
        Me.btnMasterMenu.Text = "Menu"
        Me.btnMasterMenu.UseVisualStyleBackColor = True
        '
        'btnMasterPreview
        '
        Me.btnMasterPreview.Location = New System.Drawing.Point(132, 32)
        Me.btnMasterPreview.Size = New System.Drawing.Size(120, 28)
        Me.btnMasterPreview.Name = "btnMasterPreview"
        Me.btnMasterPreview.TabIndex = 3
        Me.btnMasterPreview.Text = "Preview"
        Me.btnMasterPreview.UseVisualStyleBackColor = True
        '
        'btnMasterPrint
        '
        Me.btnMasterPrint.Location = New System.Drawing.Point(258, 32)
        Me.btnMasterPrint.Size = New System.Drawing.Size(120, 28)
        Me.btnMasterPrint.Name = "btnMasterPrint"
        Me.btnMasterPrint.TabIndex = 4
        Me.btnMasterPrint.Text = "Print"
        Me.btnMasterPrint.UseVisualStyleBackColor = True
        '
        'btnDetail
        '
        Me.btnDetail.Location = New System.Drawing.Point(384, 32)
        Me.btnDetail.Size = New System.Drawing.Size(120, 28)
        Me.btnDetail.Name = "btnDetail"
        Me.btnDetail.TabIndex = 5
        Me.btnDetail.Text = "Detail"
        Me.btnDetail.UseVisualStyleBackColor = True
        '
        'btnMasterModify
        '
        Me.btnMasterModify.Location = New System.Drawing.Point(510, 32)
        Me.btnMasterModify.Size = New System.Drawing.Size(120, 28)
        Me.btnMasterModify.Name = "btnMasterModify"
        Me.btnMasterModify.TabIndex = 6
        Me.btnMasterModify.Text = "Modify"
        Me.btnMasterModify.UseVisualStyleBackColor = True
        '
        'btnMasterAppend
        '
        Me.btnMasterAppend.Location = New System.Drawing.Point(636, 32)
        Me.btnMasterAppend.Size = New System.Drawing.Size(120, 28)
        Me.btnMasterAppend.Name = "btnMasterAppend"
        Me.btnMasterAppend.TabIndex = 7
        Me.btnMasterAppend.Text = "Append"
        Me.btnMasterAppend.UseVisualStyleBackColor = True
        '
        'btnMasterDelete
        '
        Me.btnMasterDelete.Location = New System.Drawing.Point(762, 32)
        Me.btnMasterDelete.Size = New System.Drawing.Size(120, 28)
        Me.btnMasterDelete.Name = "btnMasterDelete"
        Me.btnMasterDelete.TabIndex = 8
        Me.btnMasterDelete.Text = "Delete"
        Me.btnMasterDelete.UseVisualStyleBackColor = True
        '
        'pnlMaster
        '
        Me.pnlMaster.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMasterSHIP, Me.lblMASTERTitle, Me.btnMasterMenu, Me.btnMasterPreview, Me.btnMasterPrint, Me.btnDetail, Me.btnMasterModify, Me.btnMasterAppend, Me.btnMasterDelete})
        '
        'tabEquip
        '
        Me.tabEquip.Name = "tabEquip"
        Me.tabEquip.Text = "Equipment"
        Me.tabEquip.UseVisualStyleBackColor = True
        '
        'tabStore
        '
        Me.tabStore.Name = "tabStore"
        Me.tabStore.Text = "Stores"
        Me.tabStore.UseVisualStyleBackColor = True
        '
        'tabMasterList
        '
        Me.tabMasterList.TabPages.AddRange(New System.Windows.Forms.TabPage() {Me.tabEquip, Me.tabStore})
        Me.tabMasterList.SelectedIndex = 0
        '
        'sprMasterEquip
        '
        Me.sprMasterEquip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprMasterEquip.Name = "sprMasterEquip"
        Me.sprMasterEquip.TabIndex = 0
        Me.sprMasterEquip.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprMasterEquip_Sheet1})
        Me.sprMasterEquip.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprMasterEquip_Sheet1.Reset()
        Me.sprMasterEquip_Sheet1.SheetName = "Sheet1"
        Me.sprMasterEquip_Sheet1.ColumnCount = 6
        Me.sprMasterEquip_Sheet1.ColumnHeader.RowCount = 1
        Me.sprMasterEquip_Sheet1.RowCount = 0
        Me.sprMasterEquip_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        For i As Integer = 0 To 5
            Me.sprMasterEquip_Sheet1.Columns.Get(i).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Next
        Me.sprMasterEquip_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Code"
        Me.sprMasterEquip_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Equipment Name"
        Me.sprMasterEquip_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "Type"
        Me.sprMasterEquip_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "Model"
        Me.sprMasterEquip_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "Maker"
        Me.sprMasterEquip_Sheet1.Columns.Get(5).Visible = False
        Me.sprMasterEquip_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprMasterEquip_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'tabEquip
        '
        Me.tabEquip.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprMasterEquip})
        '
        'sprMasterStore
        '
        Me.sprMasterStore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprMasterStore.Name = "sprMasterStore"
        Me.sprMasterStore.TabIndex = 0
        Me.sprMasterStore.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprMasterStore_Sheet1})
        Me.sprMasterStore.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
        Me.sprMasterStore_Sheet1.Reset()
        Me.sprMasterStore_Sheet1.SheetName = "Sheet1"
        Me.sprMasterStore_Sheet1.ColumnCount = 3
        Me.sprMasterStore_Sheet1.ColumnHeader.RowCount = 1
        Me.sprMasterStore_Sheet1.RowCount = 0
        Me.sprMasterStore_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Blank
        For i As Integer = 0 To 2
            Me.sprMasterStore_Sheet1.Columns.Get(i).CellType = New FarPoint.Win.Spread.CellType.GeneralCellType()
        Next
        Me.sprMasterStore_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "Code"
        Me.sprMasterStore_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "Stores Name"
        Me.sprMasterStore_Sheet1.Columns.Get(2).Visible = False
        Me.sprMasterStore_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.SingleSelect
        Me.sprMasterStore_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '
        'tabStore
        '
        Me.tabStore.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprMasterStore})
        '
        'sprIHM
        '
        Me.sprIHM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sprIHM.Name = "sprIHM"
        Me.sprIHM.TabIndex = 0
        Me.sprIHM.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.sprIHM_Sheet1})
        Me.sprIHM.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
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
        Me.pnlIHM.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIHM.Size = New System.Drawing.Size(200, 158)
        Me.pnlIHM.Name = "pnlIHM"
        Me.pnlIHM.TabIndex = 1
        '
        'tabIHM
        '
        Me.tabIHM.Controls.AddRange(New System.Windows.Forms.Control() {Me.sprIHM, Me.pnlIHM})
        '
        'lblIHMSHIP
        '
        Me.lblIHMSHIP.Location = New System.Drawing.Point(6, 6)
        Me.lblIHMSHIP.Size = New System.Drawing.Size(300, 20)
        Me.lblIHMSHIP.Name = "lblIHMSHIP"
        Me.lblIHMSHIP.TabIndex = 0
        '
        'lblIHMtitle
        '
        Me.lblIHMtitle.Location = New System.Drawing.Point(312, 6)
        Me.lblIHMtitle.Size = New System.Drawing.Size(300, 20)
        Me.lblIHMtitle.Name = "lblIHMtitle"
        Me.lblIHMtitle.TabIndex = 1
        Me.lblIHMtitle.Text = "- IHM Parts List -"
        '
        'btnIHMMenu
        '
        Me.btnIHMMenu.Location = New System.Drawing.Point(6, 32)
        Me.btnIHMMenu.Size = New System.Drawing.Size(120, 28)
        Me.btnIHMMenu.Name = "btnIHMMenu"
        Me.btnIHMMenu.TabIndex = 2
        Me.btnIHMMenu.Text = "Menu"
        Me.btnIHMMenu.UseVisualStyleBackColor = True
        '
        'btnIHMPreview
        '
        Me.btnIHMPreview.Location = New System.Drawing.Point(132, 32)
        Me.btnIHMPreview.Size = New System.Drawing.Size(120, 28)
        Me.btnIHMPreview.Name = "btnIHMPreview"
        Me.btnIHMPreview.TabIndex = 3
        Me.btnIHMPreview.Text = "Preview"
        Me.btnIHMPreview.UseVisualStyleBackColor = True
        '
        'btnIHMPrint
        '
        Me.btnIHMPrint.Location = New System.Drawing.Point(258, 32)
        Me.btnIHMPrint.Size = New System.Drawing.Size(120, 28)
        Me.btnIHMPrint.Name = "btnIHMPrint"
        Me.btnIHMPrint.TabIndex = 4
        Me.btnIHMPrint.Text = "Print"
        Me.btnIHMPrint.UseVisualStyleBackColor = True
        '
        'btnIHMExcel
        '
        Me.btnIHMExcel.Location = New System.Drawing.Point(384, 32)
        Me.btnIHMExcel.Size = New System.Drawing.Size(120, 28)
        Me.btnIHMExcel.Name = "btnIHMExcel"
        Me.btnIHMExcel.TabIndex = 5
        Me.btnIHMExcel.Text = "Excel"
        Me.btnIHMExcel.UseVisualStyleBackColor = True
        '
        'btnIHMFilter
        '
        Me.btnIHMFilter.Location = New System.Drawing.Point(510, 32)
        Me.btnIHMFilter.Size = New System.Drawing.Size(120, 28)
        Me.btnIHMFilter.Name = "btnIHMFilter"
        Me.btnIHMFilter.TabIndex = 6
        Me.btnIHMFilter.Text = "Filter"
        Me.btnIHMFilter.UseVisualStyleBackColor = True
        '
        'btnIHMDPD
        '
        Me.btnIHMDPD.Location = New System.Drawing.Point(636, 32)
        Me.btnIHMDPD.Size = New System.Drawing.Size(120, 28)
        Me.btnIHMDPD.Name = "btnIHMDPD"
        Me.btnIHMDPD.TabIndex = 7
        Me.btnIHMDPD.Text = "Parts Detail"
        Me.btnIHMDPD.UseVisualStyleBackColor = True
        '
        'btnIHMModify
        '
        Me.btnIHMModify.Location = New System.Drawing.Point(762, 32)
        Me.btnIHMModify.Size = New System.Drawing.Size(120, 28)
        Me.btnIHMModify.Name = "btnIHMModify"
        Me.btnIHMModify.TabIndex = 8
        Me.btnIHMModify.Text = "Modify"
        Me.btnIHMModify.UseVisualStyleBackColor = True
        '
        'btnIHMAppend
        '
        Me.btnIHMAppend.Location = New System.Drawing.Point(6, 66)
        Me.btnIHMAppend.Size = New System.Drawing.Size(120, 28)
        Me.btnIHMAppend.Name = "btnIHMAppend"
        Me.btnIHMAppend.TabIndex = 9
        Me.btnIHMAppend.Text = "Append"
        Me.btnIHMAppend.UseVisualStyleBackColor = True
        '
        'btnIHMDelete
        '
        Me.btnIHMDelete.Location = New System.Drawing.Point(132, 66)
        Me.btnIHMDelete.Size = New System.Drawing.Size(120, 28)
        Me.btnIHMDelete.Name = "btnIHMDelete"
        Me.btnIHMDelete.TabIndex = 10
        Me.btnIHMDelete.Text = "Delete"
        Me.btnIHMDelete.UseVisualStyleBackColor = True
        '
        'lblIHMPartⅠ
        '
        Me.lblIHMPartⅠ.Location = New System.Drawing.Point(6, 100)
        Me.lblIHMPartⅠ.Size = New System.Drawing.Size(60, 20)
        Me.lblIHMPartⅠ.Name = "lblIHMPartⅠ"
        Me.lblIHMPartⅠ.TabIndex = 11
        Me.lblIHMPartⅠ.Text = "Part I"
        '
        'optIHMPartⅠ_1
        '
        Me.optIHMPartⅠ_1.Location = New System.Drawing.Point(72, 100)
        Me.optIHMPartⅠ_1.Size = New System.Drawing.Size(110, 22)
        Me.optIHMPartⅠ_1.Name = "optIHMPartⅠ_1"
        Me.optIHMPartⅠ_1.TabIndex = 12
        Me.optIHMPartⅠ_1.Text = "(1) Structure"
        '
        'optIHMPartⅠ_2
        '
        Me.optIHMPartⅠ_2.Location = New System.Drawing.Point(188, 100)
        Me.optIHMPartⅠ_2.Size = New System.Drawing.Size(110, 22)
        Me.optIHMPartⅠ_2.Name = "optIHMPartⅠ_2"
        Me.optIHMPartⅠ_2.TabIndex = 13
        Me.optIHMPartⅠ_2.Text = "(2) Machinery"
        '
        'optIHMPartⅠ_3
        '
        Me.optIHMPartⅠ_3.Location = New System.Drawing.Point(304, 100)
        Me.optIHMPartⅠ_3.Size = New System.Drawing.Size(110, 22)
        Me.optIHMPartⅠ_3.Name = "optIHMPartⅠ_3"
        Me.optIHMPartⅠ_3.TabIndex = 14
        Me.optIHMPartⅠ_3.Text = "(3) Equipment"
        '
        'lblIHMPartⅡ
        '
        Me.lblIHMPartⅡ.Location = New System.Drawing.Point(420, 100)
        Me.lblIHMPartⅡ.Size = New System.Drawing.Size(60, 20)
        Me.lblIHMPartⅡ.Name = "lblIHMPartⅡ"
        Me.lblIHMPartⅡ.TabIndex = 15
        Me.lblIHMPartⅡ.Text = "Part II"
        '
        'optIHMPartⅡ_1
        '
        Me.optIHMPartⅡ_1.Location = New System.Drawing.Point(486, 100)
        Me.optIHMPartⅡ_1.Size = New System.Drawing.Size(110, 22)
        Me.optIHMPartⅡ_1.Name = "optIHMPartⅡ_1"
        Me.optIHMPartⅡ_1.TabIndex = 16
        Me.optIHMPartⅡ_1.Text = "(1) Waste"
        '
        'lblIHMPartⅢ
        '
        Me.lblIHMPartⅢ.Location = New System.Drawing.Point(6, 128)
        Me.lblIHMPartⅢ.Size = New System.Drawing.Size(60, 20)
        Me.lblIHMPartⅢ.Name = "lblIHMPartⅢ"
        Me.lblIHMPartⅢ.TabIndex = 17
        Me.lblIHMPartⅢ.Text = "Part III"
        '
        'optIHMPartⅢ_1
        '
        Me.optIHMPartⅢ_1.Location = New System.Drawing.Point(72, 128)
        Me.optIHMPartⅢ_1.Size = New System.Drawing.Size(110, 22)
        Me.optIHMPartⅢ_1.Name = "optIHMPartⅢ_1"
        Me.optIHMPartⅢ_1.TabIndex = 18
        Me.optIHMPartⅢ_1.Text = "(1) Stores"
        '
        'optIHMPartⅢ_2
        '
        Me.optIHMPartⅢ_2.Location = New System.Drawing.Point(188, 128)
        Me.optIHMPartⅢ_2.Size = New System.Drawing.Size(110, 22)
        Me.optIHMPartⅢ_2.Name = "optIHMPartⅢ_2"
        Me.optIHMPartⅢ_2.TabIndex = 19
        Me.optIHMPartⅢ_2.Text = "(2) Liquids"
        '
        'optIHMPartⅢ_3
        '
        Me.optIHMPartⅢ_3.Location = New System.Drawing.Point(304, 128)
        Me.optIHMPartⅢ_3.Size = New System.Drawing.Size(110, 22)
        Me.optIHMPartⅢ_3.Name = "optIHMPartⅢ_3"
        Me.optIHMPartⅢ_3.TabIndex = 20
        Me.optIHMPartⅢ_3.Text = "(3) Gases"
        '
        'optIHMPartⅢ_4
        '
        Me.optIHMPartⅢ_4.Location = New System.Drawing.Point(420, 128)
        Me.optIHMPartⅢ_4.Size = New System.Drawing.Size(110, 22)
        Me.optIHMPartⅢ_4.Name = "optIHMPartⅢ_4"
        Me.optIHMPartⅢ_4.TabIndex = 21
        Me.optIHMPartⅢ_4.Text = "(4) Stores (other)"
        '
        'pnlIHM
        '
        Me.pnlIHM.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblIHMSHIP, Me.lblIHMtitle, Me.btnIHMMenu, Me.btnIHMPreview, Me.btnIHMPrint, Me.btnIHMExcel, Me.btnIHMFilter, Me.btnIHMDPD, Me.btnIHMModify, Me.btnIHMAppend, Me.btnIHMDelete, Me.lblIHMPartⅠ, Me.optIHMPartⅠ_1, Me.optIHMPartⅠ_2, Me.optIHMPartⅠ_3, Me.lblIHMPartⅡ, Me.optIHMPartⅡ_1, Me.lblIHMPartⅢ, Me.optIHMPartⅢ_1, Me.optIHMPartⅢ_2, Me.optIHMPartⅢ_3, Me.optIHMPartⅢ_4})
        '
        'StatusStrip1
        '
        Me.stsDBSIZE.Name = "stsDBSIZE"
        Me.stsDBSIZE.Text = "0 / 0"
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stsDBSIZE})
        '
        'Timer1 (点滅 1秒間隔), Timer2 (PMS 連携の監視), Timer3 (受信ファイルの自動取込)
        '
        Me.Timer1.Interval = 1000
        Me.Timer2.Interval = 1000
        Me.Timer3.Interval = 10000
        Me.Timer3.Enabled = True
        Me.OpenFileDialog.FileName = ""
        '
        'frmMain_DALTETEC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.ClientSize = New System.Drawing.Size(1016, 720)
        Me.Name = "frmMain_DALTETEC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SPICS"
        CType(Me.sprParts_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprCSMD_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprCSMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprREQS_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprREQS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprDELIV_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprDELIV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprHISTORY_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprHISTORY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprIHM_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprIHM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprSHIP_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprSHIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprAnnualRep_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprAnnualRep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprMasterEquip_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprMasterEquip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprMasterStore_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprMasterStore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprIMPEXPH_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sprIMPEXPH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIHM.ResumeLayout(False)
        Me.tabIHM.ResumeLayout(False)
        Me.tabStore.ResumeLayout(False)
        Me.tabEquip.ResumeLayout(False)
        Me.tabMasterList.ResumeLayout(False)
        Me.pnlMaster.ResumeLayout(False)
        Me.tabMaster.ResumeLayout(False)
        Me.pnlARPT.ResumeLayout(False)
        Me.pnlARPTGTotal.ResumeLayout(False)
        Me.tabARPT.ResumeLayout(False)
        Me.pnlHISTORYView.ResumeLayout(False)
        Me.glpHISTORYView.ResumeLayout(False)
        Me.pnlHISTORY.ResumeLayout(False)
        Me.tabHistory.ResumeLayout(False)
        Me.pnlDELIV.ResumeLayout(False)
        Me.tabDELIV.ResumeLayout(False)
        Me.grpREQSView.ResumeLayout(False)
        Me.pnlREQS.ResumeLayout(False)
        Me.tabREQS.ResumeLayout(False)
        Me.pnlCSMD.ResumeLayout(False)
        Me.tabCSMD.ResumeLayout(False)
        Me.pnlPartsView.ResumeLayout(False)
        Me.grpPartsView.ResumeLayout(False)
        Me.pnlPARTS.ResumeLayout(False)
        Me.tabParts.ResumeLayout(False)
        Me.pnlIMPEXPH.ResumeLayout(False)
        Me.grpIMPEXPH.ResumeLayout(False)
        Me.pnlMenu4.ResumeLayout(False)
        Me.pnlMenu3.ResumeLayout(False)
        Me.grpMenu6.ResumeLayout(False)
        Me.grpMenu5.ResumeLayout(False)
        Me.grpMenu4.ResumeLayout(False)
        Me.grpMenu3.ResumeLayout(False)
        Me.grpMenu2.ResumeLayout(False)
        Me.grpMenu1.ResumeLayout(False)
        Me.pnlMenu1.ResumeLayout(False)
        Me.grpDEPT.ResumeLayout(False)
        Me.pnlMenu2.ResumeLayout(False)
        Me.tabMenu.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
