<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class arPartsDetail
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arPartsDetail))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
        Me.lblShipName = New DataDynamics.ActiveReports.Label
        Me.lblHeader = New DataDynamics.ActiveReports.Label
        Me.lblPrintDate = New DataDynamics.ActiveReports.Label
        Me.lblCompany = New DataDynamics.ActiveReports.Label
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.Shape1 = New DataDynamics.ActiveReports.Shape
        Me.lblEquip = New DataDynamics.ActiveReports.Label
        Me.txtEquipment = New DataDynamics.ActiveReports.TextBox
        Me.lblMaker = New DataDynamics.ActiveReports.Label
        Me.txtMaker = New DataDynamics.ActiveReports.TextBox
        Me.lblParts = New DataDynamics.ActiveReports.Label
        Me.TextBox1 = New DataDynamics.ActiveReports.TextBox
        Me.lblPartCode = New DataDynamics.ActiveReports.Label
        Me.txtPartCode = New DataDynamics.ActiveReports.TextBox
        Me.lblDWGNo = New DataDynamics.ActiveReports.Label
        Me.txtDWGNo1 = New DataDynamics.ActiveReports.TextBox
        Me.txtDWGNo2 = New DataDynamics.ActiveReports.TextBox
        Me.lblTMSA = New DataDynamics.ActiveReports.Label
        Me.txtTSMA = New DataDynamics.ActiveReports.TextBox
        Me.lblSpare = New DataDynamics.ActiveReports.Label
        Me.txtSpare = New DataDynamics.ActiveReports.TextBox
        Me.lblUnit = New DataDynamics.ActiveReports.Label
        Me.txtUnit = New DataDynamics.ActiveReports.TextBox
        Me.lblCurrency = New DataDynamics.ActiveReports.Label
        Me.lblStore = New DataDynamics.ActiveReports.Label
        Me.txtStoreCode = New DataDynamics.ActiveReports.TextBox
        Me.txtStoreName = New DataDynamics.ActiveReports.TextBox
        Me.lblUnitPrice = New DataDynamics.ActiveReports.Label
        Me.txtUnitPrice = New DataDynamics.ActiveReports.TextBox
        Me.lblRemarks = New DataDynamics.ActiveReports.Label
        Me.txtRemarks = New DataDynamics.ActiveReports.TextBox
        Me.bcdCode = New DataDynamics.ActiveReports.Barcode
        Me.lblItemCode = New DataDynamics.ActiveReports.Label
        Me.txtItemCode = New DataDynamics.ActiveReports.TextBox
        Me.Pict = New DataDynamics.ActiveReports.Picture
        Me.lblFinishedPlan = New DataDynamics.ActiveReports.Label
        Me.txtFinishedPlan = New DataDynamics.ActiveReports.TextBox
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.lblLorrora = New DataDynamics.ActiveReports.Label
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.lblPAGE = New DataDynamics.ActiveReports.Label
        Me.Label2 = New DataDynamics.ActiveReports.Label
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEquip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMaker, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaker, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPartCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPartCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDWGNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDWGNo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDWGNo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTSMA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSpare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSpare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStoreCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStoreName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnitPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnitPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItemCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pict, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFinishedPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFinishedPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany})
        Me.PageHeader.Height = 0.4330709!
        Me.PageHeader.Name = "PageHeader"
        '
        'lblShipName
        '
        Me.lblShipName.Height = 0.1968504!
        Me.lblShipName.HyperLink = Nothing
        Me.lblShipName.Left = 0!
        Me.lblShipName.MultiLine = False
        Me.lblShipName.Name = "lblShipName"
        Me.lblShipName.Style = "font-family: Arial; font-size: 9.75pt; vertical-align: middle; white-space: nowra" & _
            "p; ddo-char-set: 0"
        Me.lblShipName.Text = "lblShipName"
        Me.lblShipName.Top = 0!
        Me.lblShipName.Width = 6.031497!
        '
        'lblHeader
        '
        Me.lblHeader.Height = 0.2362205!
        Me.lblHeader.HyperLink = Nothing
        Me.lblHeader.Left = 0!
        Me.lblHeader.MultiLine = False
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Style = "font-family: Arial; font-size: 14.25pt; font-weight: bold; vertical-align: middle" & _
            "; white-space: inherit; ddo-char-set: 0"
        Me.lblHeader.Text = "Parts Data"
        Me.lblHeader.Top = 0.1968504!
        Me.lblHeader.Width = 3.682678!
        '
        'lblPrintDate
        '
        Me.lblPrintDate.Height = 0.1968504!
        Me.lblPrintDate.HyperLink = Nothing
        Me.lblPrintDate.Left = 6.031497!
        Me.lblPrintDate.MultiLine = False
        Me.lblPrintDate.Name = "lblPrintDate"
        Me.lblPrintDate.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblPrintDate.Text = "lblPrintDate"
        Me.lblPrintDate.Top = 0!
        Me.lblPrintDate.Width = 1.637794!
        '
        'lblCompany
        '
        Me.lblCompany.Height = 0.1968504!
        Me.lblCompany.HyperLink = Nothing
        Me.lblCompany.Left = 3.682678!
        Me.lblCompany.MultiLine = False
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblCompany.Text = "lblCompany"
        Me.lblCompany.Top = 0.1968504!
        Me.lblCompany.Width = 3.976378!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Shape1, Me.lblEquip, Me.txtEquipment, Me.lblMaker, Me.txtMaker, Me.lblParts, Me.TextBox1, Me.lblPartCode, Me.txtPartCode, Me.lblDWGNo, Me.txtDWGNo1, Me.txtDWGNo2, Me.lblTMSA, Me.txtTSMA, Me.lblSpare, Me.txtSpare, Me.lblUnit, Me.txtUnit, Me.lblCurrency, Me.lblStore, Me.txtStoreCode, Me.txtStoreName, Me.lblUnitPrice, Me.txtUnitPrice, Me.lblRemarks, Me.txtRemarks, Me.bcdCode, Me.lblItemCode, Me.txtItemCode, Me.Pict, Me.lblFinishedPlan, Me.txtFinishedPlan})
        Me.Detail.Height = 2.559055!
        Me.Detail.Name = "Detail"
        '
        'Shape1
        '
        Me.Shape1.Height = 2.540158!
        Me.Shape1.Left = 0!
        Me.Shape1.Name = "Shape1"
        Me.Shape1.RoundingRadius = 9.999999!
        Me.Shape1.Top = 0!
        Me.Shape1.Width = 7.657481!
        '
        'lblEquip
        '
        Me.lblEquip.Height = 0.1968504!
        Me.lblEquip.HyperLink = Nothing
        Me.lblEquip.Left = 0.03937008!
        Me.lblEquip.MultiLine = False
        Me.lblEquip.Name = "lblEquip"
        Me.lblEquip.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblEquip.Text = "Equipment"
        Me.lblEquip.Top = 0.03937008!
        Me.lblEquip.Width = 0.7874016!
        '
        'txtEquipment
        '
        Me.txtEquipment.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment.CanGrow = False
        Me.txtEquipment.DataField = "EQUIPMENT"
        Me.txtEquipment.Height = 0.2543307!
        Me.txtEquipment.Left = 0.8472443!
        Me.txtEquipment.Name = "txtEquipment"
        Me.txtEquipment.Style = "font-family: Arial; font-size: 6.75pt; white-space: inherit; ddo-char-set: 0"
        Me.txtEquipment.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3"
        Me.txtEquipment.Top = 0.03937008!
        Me.txtEquipment.Width = 4.92126!
        '
        'lblMaker
        '
        Me.lblMaker.Height = 0.1968504!
        Me.lblMaker.HyperLink = Nothing
        Me.lblMaker.Left = 0.03937008!
        Me.lblMaker.MultiLine = False
        Me.lblMaker.Name = "lblMaker"
        Me.lblMaker.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblMaker.Text = "Maker"
        Me.lblMaker.Top = 0.3196851!
        Me.lblMaker.Width = 0.7874014!
        '
        'txtMaker
        '
        Me.txtMaker.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaker.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaker.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaker.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaker.CanGrow = False
        Me.txtMaker.DataField = "MAKER"
        Me.txtMaker.Height = 0.2559055!
        Me.txtMaker.Left = 0.8472441!
        Me.txtMaker.Name = "txtMaker"
        Me.txtMaker.Style = "font-family: Arial; font-size: 6.75pt; white-space: inherit; ddo-char-set: 0"
        Me.txtMaker.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3"
        Me.txtMaker.Top = 0.3196851!
        Me.txtMaker.Width = 4.92126!
        '
        'lblParts
        '
        Me.lblParts.Height = 0.1968504!
        Me.lblParts.HyperLink = Nothing
        Me.lblParts.Left = 0.03937008!
        Me.lblParts.MultiLine = False
        Me.lblParts.Name = "lblParts"
        Me.lblParts.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblParts.Text = "Parts"
        Me.lblParts.Top = 0.607874!
        Me.lblParts.Width = 0.7874014!
        '
        'TextBox1
        '
        Me.TextBox1.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.TextBox1.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.TextBox1.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.TextBox1.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.TextBox1.CanGrow = False
        Me.TextBox1.DataField = "PARTS"
        Me.TextBox1.Height = 0.2559055!
        Me.TextBox1.Left = 0.8472441!
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Style = "font-family: Arial; font-size: 6.75pt; white-space: inherit; ddo-char-set: 0"
        Me.TextBox1.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3"
        Me.TextBox1.Top = 0.607874!
        Me.TextBox1.Width = 4.92126!
        '
        'lblPartCode
        '
        Me.lblPartCode.Height = 0.1968504!
        Me.lblPartCode.HyperLink = Nothing
        Me.lblPartCode.Left = 0.03937008!
        Me.lblPartCode.MultiLine = False
        Me.lblPartCode.Name = "lblPartCode"
        Me.lblPartCode.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblPartCode.Text = "Part Code"
        Me.lblPartCode.Top = 0.9!
        Me.lblPartCode.Width = 0.7874014!
        '
        'txtPartCode
        '
        Me.txtPartCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPartCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPartCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPartCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPartCode.CanGrow = False
        Me.txtPartCode.DataField = "PARTCODE"
        Me.txtPartCode.Height = 0.2559055!
        Me.txtPartCode.Left = 0.8472441!
        Me.txtPartCode.Name = "txtPartCode"
        Me.txtPartCode.Style = "font-family: Arial; font-size: 6.75pt; white-space: inherit; ddo-char-set: 0"
        Me.txtPartCode.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3"
        Me.txtPartCode.Top = 0.9!
        Me.txtPartCode.Width = 4.921259!
        '
        'lblDWGNo
        '
        Me.lblDWGNo.Height = 0.244882!
        Me.lblDWGNo.HyperLink = Nothing
        Me.lblDWGNo.Left = 0.03937008!
        Me.lblDWGNo.Name = "lblDWGNo"
        Me.lblDWGNo.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: inherit; ddo-char-set: 0"
        Me.lblDWGNo.Text = "DWG No."
        Me.lblDWGNo.Top = 1.192126!
        Me.lblDWGNo.Width = 0.7874014!
        '
        'txtDWGNo1
        '
        Me.txtDWGNo1.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDWGNo1.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDWGNo1.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDWGNo1.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDWGNo1.CanGrow = False
        Me.txtDWGNo1.DataField = "DWGNO1"
        Me.txtDWGNo1.Height = 0.2559055!
        Me.txtDWGNo1.Left = 0.8472441!
        Me.txtDWGNo1.Name = "txtDWGNo1"
        Me.txtDWGNo1.Style = "font-family: Arial; font-size: 6.75pt; white-space: inherit; ddo-char-set: 0"
        Me.txtDWGNo1.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3"
        Me.txtDWGNo1.Top = 1.192126!
        Me.txtDWGNo1.Width = 2.822047!
        '
        'txtDWGNo2
        '
        Me.txtDWGNo2.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDWGNo2.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDWGNo2.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDWGNo2.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDWGNo2.CanGrow = False
        Me.txtDWGNo2.DataField = "DWGNO2"
        Me.txtDWGNo2.Height = 0.2559055!
        Me.txtDWGNo2.Left = 3.70315!
        Me.txtDWGNo2.Name = "txtDWGNo2"
        Me.txtDWGNo2.Style = "font-family: Arial; font-size: 6.75pt; white-space: inherit; ddo-char-set: 0"
        Me.txtDWGNo2.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3"
        Me.txtDWGNo2.Top = 1.192126!
        Me.txtDWGNo2.Width = 2.065355!
        '
        'lblTMSA
        '
        Me.lblTMSA.Height = 0.1968504!
        Me.lblTMSA.HyperLink = Nothing
        Me.lblTMSA.Left = 0.03937008!
        Me.lblTMSA.MultiLine = False
        Me.lblTMSA.Name = "lblTMSA"
        Me.lblTMSA.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblTMSA.Text = "TMSA"
        Me.lblTMSA.Top = 1.484252!
        Me.lblTMSA.Width = 0.7874014!
        '
        'txtTSMA
        '
        Me.txtTSMA.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTSMA.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTSMA.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTSMA.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTSMA.CanGrow = False
        Me.txtTSMA.DataField = "TMSA"
        Me.txtTSMA.Height = 0.1968504!
        Me.txtTSMA.Left = 0.8472441!
        Me.txtTSMA.Name = "txtTSMA"
        Me.txtTSMA.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: middle; white-space: nowra" & _
            "p; ddo-char-set: 0"
        Me.txtTSMA.Text = "XXX"
        Me.txtTSMA.Top = 1.484252!
        Me.txtTSMA.Width = 0.3937008!
        '
        'lblSpare
        '
        Me.lblSpare.Height = 0.1968504!
        Me.lblSpare.HyperLink = Nothing
        Me.lblSpare.Left = 1.266142!
        Me.lblSpare.MultiLine = False
        Me.lblSpare.Name = "lblSpare"
        Me.lblSpare.Style = "font-family: Arial; font-size: 8.25pt; text-align: right; vertical-align: middle;" & _
            " white-space: nowrap; ddo-char-set: 0"
        Me.lblSpare.Text = "Standard"
        Me.lblSpare.Top = 1.484252!
        Me.lblSpare.Width = 0.7543305!
        '
        'txtSpare
        '
        Me.txtSpare.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.CanGrow = False
        Me.txtSpare.DataField = "SPARE"
        Me.txtSpare.Height = 0.1968504!
        Me.txtSpare.Left = 2.05118!
        Me.txtSpare.Name = "txtSpare"
        Me.txtSpare.OutputFormat = resources.GetString("txtSpare.OutputFormat")
        Me.txtSpare.Style = "font-family: Arial; font-size: 8.25pt; text-align: right; vertical-align: middle;" & _
            " white-space: nowrap; ddo-char-set: 0"
        Me.txtSpare.Text = "12,345"
        Me.txtSpare.Top = 1.484252!
        Me.txtSpare.Width = 0.472441!
        '
        'lblUnit
        '
        Me.lblUnit.Height = 0.1968504!
        Me.lblUnit.HyperLink = Nothing
        Me.lblUnit.Left = 2.659843!
        Me.lblUnit.MultiLine = False
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblUnit.Text = "Unit"
        Me.lblUnit.Top = 1.484252!
        Me.lblUnit.Width = 0.5086619!
        '
        'txtUnit
        '
        Me.txtUnit.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnit.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnit.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnit.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnit.CanGrow = False
        Me.txtUnit.DataField = "UNIT"
        Me.txtUnit.Height = 0.1968504!
        Me.txtUnit.Left = 3.199214!
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.OutputFormat = resources.GetString("txtUnit.OutputFormat")
        Me.txtUnit.Style = "font-family: Arial; font-size: 8.25pt; text-align: left; vertical-align: middle; " & _
            "white-space: nowrap; ddo-char-set: 0"
        Me.txtUnit.Text = "UNIT56"
        Me.txtUnit.Top = 1.484252!
        Me.txtUnit.Width = 0.4653545!
        '
        'lblCurrency
        '
        Me.lblCurrency.Height = 0.1968504!
        Me.lblCurrency.HyperLink = Nothing
        Me.lblCurrency.Left = 4.305512!
        Me.lblCurrency.MultiLine = False
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblCurrency.Text = "(US$)"
        Me.lblCurrency.Top = 1.484252!
        Me.lblCurrency.Width = 1.462992!
        '
        'lblStore
        '
        Me.lblStore.Height = 0.1968504!
        Me.lblStore.HyperLink = Nothing
        Me.lblStore.Left = 0.03937008!
        Me.lblStore.MultiLine = False
        Me.lblStore.Name = "lblStore"
        Me.lblStore.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblStore.Text = "Store"
        Me.lblStore.Top = 1.707087!
        Me.lblStore.Width = 0.7874014!
        '
        'txtStoreCode
        '
        Me.txtStoreCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreCode.CanGrow = False
        Me.txtStoreCode.DataField = "STORECODE"
        Me.txtStoreCode.Height = 0.1968504!
        Me.txtStoreCode.Left = 0.8472444!
        Me.txtStoreCode.Name = "txtStoreCode"
        Me.txtStoreCode.Style = "font-family: Arial; font-size: 6.75pt; vertical-align: middle; white-space: nowra" & _
            "p; ddo-char-set: 0"
        Me.txtStoreCode.Text = "XXX"
        Me.txtStoreCode.Top = 1.707087!
        Me.txtStoreCode.Width = 0.3937007!
        '
        'txtStoreName
        '
        Me.txtStoreName.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreName.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreName.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreName.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreName.CanGrow = False
        Me.txtStoreName.DataField = "STORENAME"
        Me.txtStoreName.Height = 0.1968504!
        Me.txtStoreName.Left = 1.266142!
        Me.txtStoreName.MultiLine = False
        Me.txtStoreName.Name = "txtStoreName"
        Me.txtStoreName.Style = "font-family: Arial; font-size: 6.75pt; vertical-align: middle; white-space: nowra" & _
            "p; ddo-char-set: 0"
        Me.txtStoreName.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2"
        Me.txtStoreName.Top = 1.707087!
        Me.txtStoreName.Width = 2.403937!
        '
        'lblUnitPrice
        '
        Me.lblUnitPrice.Height = 0.1968504!
        Me.lblUnitPrice.HyperLink = Nothing
        Me.lblUnitPrice.Left = 3.70315!
        Me.lblUnitPrice.MultiLine = False
        Me.lblUnitPrice.Name = "lblUnitPrice"
        Me.lblUnitPrice.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblUnitPrice.Text = "Unit Price"
        Me.lblUnitPrice.Top = 1.707087!
        Me.lblUnitPrice.Width = 0.6751971!
        '
        'txtUnitPrice
        '
        Me.txtUnitPrice.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnitPrice.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnitPrice.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnitPrice.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnitPrice.CanGrow = False
        Me.txtUnitPrice.DataField = "UNITPRICE"
        Me.txtUnitPrice.Height = 0.1968504!
        Me.txtUnitPrice.Left = 4.398819!
        Me.txtUnitPrice.Name = "txtUnitPrice"
        Me.txtUnitPrice.OutputFormat = resources.GetString("txtUnitPrice.OutputFormat")
        Me.txtUnitPrice.Style = "font-family: Arial; font-size: 8.25pt; text-align: right; vertical-align: middle;" & _
            " white-space: nowrap; ddo-char-set: 0"
        Me.txtUnitPrice.Text = "12,345"
        Me.txtUnitPrice.Top = 1.707087!
        Me.txtUnitPrice.Width = 1.369685!
        '
        'lblRemarks
        '
        Me.lblRemarks.Height = 0.1968504!
        Me.lblRemarks.HyperLink = Nothing
        Me.lblRemarks.Left = 2.129134!
        Me.lblRemarks.MultiLine = False
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblRemarks.Text = "Remarks"
        Me.lblRemarks.Top = 1.934646!
        Me.lblRemarks.Width = 0.5511811!
        '
        'txtRemarks
        '
        Me.txtRemarks.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.CanGrow = False
        Me.txtRemarks.DataField = "REMARKS"
        Me.txtRemarks.Height = 0.5661417!
        Me.txtRemarks.Left = 2.712992!
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Style = "font-family: Arial; font-size: 6.75pt; vertical-align: top; white-space: inherit;" & _
            " ddo-char-set: 0"
        Me.txtRemarks.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "6"
        Me.txtRemarks.Top = 1.934646!
        Me.txtRemarks.Width = 3.055512!
        '
        'bcdCode
        '
        Me.bcdCode.AutoSize = False
        Me.bcdCode.BackColor = System.Drawing.Color.White
        Me.bcdCode.CaptionPosition = DataDynamics.ActiveReports.BarCodeCaptionPosition.Below
        Me.bcdCode.CheckSumEnabled = False
        Me.bcdCode.DataField = "CODE"
        Me.bcdCode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bcdCode.Height = 0.472441!
        Me.bcdCode.Left = 0.1181102!
        Me.bcdCode.Name = "bcdCode"
        Me.bcdCode.Text = "E01000000010"
        Me.bcdCode.Top = 2.033858!
        Me.bcdCode.Width = 2.011024!
        '
        'lblItemCode
        '
        Me.lblItemCode.Height = 0.1968504!
        Me.lblItemCode.HyperLink = Nothing
        Me.lblItemCode.Left = 5.820473!
        Me.lblItemCode.MultiLine = False
        Me.lblItemCode.Name = "lblItemCode"
        Me.lblItemCode.Style = "font-family: Arial; font-size: 9pt; text-align: left; vertical-align: middle; wh" & _
            "ite-space: nowrap; ddo-char-set: 0"
        Me.lblItemCode.Text = "Item Code"
        Me.lblItemCode.Top = 0.1110236!
        Me.lblItemCode.Width = 1.804724!
        '
        'txtItemCode
        '
        Me.txtItemCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItemCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItemCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItemCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItemCode.CanGrow = False
        Me.txtItemCode.DataField = "ITEMCODE"
        Me.txtItemCode.Height = 0.2559055!
        Me.txtItemCode.Left = 5.820473!
        Me.txtItemCode.Name = "txtItemCode"
        Me.txtItemCode.Style = "font-family: Arial; font-size: 6.75pt; white-space: inherit; ddo-char-set: 0"
        Me.txtItemCode.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3"
        Me.txtItemCode.Top = 0.3196851!
        Me.txtItemCode.Width = 1.809449!
        '
        'Pict
        '
        Me.Pict.Height = 1.297638!
        Me.Pict.ImageData = Nothing
        Me.Pict.Left = 5.822835!
        Me.Pict.Name = "Pict"
        Me.Pict.SizeMode = DataDynamics.ActiveReports.SizeModes.Stretch
        Me.Pict.Top = 1.192126!
        Me.Pict.Width = 1.802362!
        '
        'lblFinishedPlan
        '
        Me.lblFinishedPlan.Height = 0.1968504!
        Me.lblFinishedPlan.HyperLink = Nothing
        Me.lblFinishedPlan.Left = 5.815748!
        Me.lblFinishedPlan.MultiLine = False
        Me.lblFinishedPlan.Name = "lblFinishedPlan"
        Me.lblFinishedPlan.Style = "font-family: Arial; font-size: 9pt; text-align: left; vertical-align: middle; wh" & _
            "ite-space: nowrap; ddo-char-set: 0"
        Me.lblFinishedPlan.Text = "FinishedPlan"
        Me.lblFinishedPlan.Top = 0.6913387!
        Me.lblFinishedPlan.Width = 1.402363!
        '
        'txtFinishedPlan
        '
        Me.txtFinishedPlan.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFinishedPlan.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFinishedPlan.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFinishedPlan.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFinishedPlan.CanGrow = False
        Me.txtFinishedPlan.DataField = "FINISHEDPLAN"
        Me.txtFinishedPlan.Height = 0.2559055!
        Me.txtFinishedPlan.Left = 5.815748!
        Me.txtFinishedPlan.Name = "txtFinishedPlan"
        Me.txtFinishedPlan.Style = "font-family: Arial; font-size: 6.75pt; white-space: inherit; ddo-char-set: 0"
        Me.txtFinishedPlan.Text = "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3"
        Me.txtFinishedPlan.Top = 0.9000002!
        Me.txtFinishedPlan.Width = 1.809449!
        '
        'PageFooter
        '
        Me.PageFooter.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblLorrora, Me.Label1, Me.lblPAGE, Me.Label2})
        Me.PageFooter.Height = 0.1968504!
        Me.PageFooter.Name = "PageFooter"
        '
        'lblLorrora
        '
        Me.lblLorrora.Height = 0.1968504!
        Me.lblLorrora.HyperLink = Nothing
        Me.lblLorrora.Left = 0!
        Me.lblLorrora.MultiLine = False
        Me.lblLorrora.Name = "lblLorrora"
        Me.lblLorrora.Style = "background-color: White; color: Silver; font-family: Arial; font-size: 9pt; font" & _
            "-style: italic; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblLorrora.Text = "LORRORA"
        Me.lblLorrora.Top = 0!
        Me.lblLorrora.Width = 3.149606!
        '
        'Label1
        '
        Me.Label1.Height = 0.15625!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 3.551968!
        Me.Label1.MultiLine = False
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: bold; t" & _
            "ext-align: center; text-justify: auto; vertical-align: middle; white-space: now" & _
            "rap; ddo-char-set: 0"
        Me.Label1.Text = "-"
        Me.Label1.Top = 0!
        Me.Label1.Width = 0.09685042!
        '
        'lblPAGE
        '
        Me.lblPAGE.Height = 0.15625!
        Me.lblPAGE.HyperLink = Nothing
        Me.lblPAGE.Left = 3.661417!
        Me.lblPAGE.MultiLine = False
        Me.lblPAGE.Name = "lblPAGE"
        Me.lblPAGE.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: center; te" & _
            "xt-justify: auto; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPAGE.Text = "999999"
        Me.lblPAGE.Top = 0!
        Me.lblPAGE.Width = 0.5338581!
        '
        'Label2
        '
        Me.Label2.Height = 0.15625!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 4.208662!
        Me.Label2.MultiLine = False
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: bold; t" & _
            "ext-align: center; text-justify: auto; vertical-align: middle; white-space: now" & _
            "rap; ddo-char-set: 0"
        Me.Label2.Text = "-"
        Me.Label2.Top = 0.001574814!
        Me.Label2.Width = 0.09685042!
        '
        'arPartsDetail
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.677166!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: normal; text-decoration: none; font-weight: normal; font-size: 10p" & _
                    "t; color: Black; font-family: MS UI Gothic; ddo-char-set: 128", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 14pt; font-weight: bold", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEquip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMaker, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaker, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPartCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPartCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDWGNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDWGNo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDWGNo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTSMA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSpare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSpare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStoreCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStoreName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnitPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnitPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRemarks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItemCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pict, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFinishedPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFinishedPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents lblShipName As DataDynamics.ActiveReports.Label
    Private WithEvents lblHeader As DataDynamics.ActiveReports.Label
    Private WithEvents lblPrintDate As DataDynamics.ActiveReports.Label
    Private WithEvents lblCompany As DataDynamics.ActiveReports.Label
    Private WithEvents Shape1 As DataDynamics.ActiveReports.Shape
    Private WithEvents lblEquip As DataDynamics.ActiveReports.Label
    Private WithEvents lblLorrora As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents txtEquipment As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblMaker As DataDynamics.ActiveReports.Label
    Private WithEvents txtMaker As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblParts As DataDynamics.ActiveReports.Label
    Private WithEvents TextBox1 As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblPartCode As DataDynamics.ActiveReports.Label
    Private WithEvents txtPartCode As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblDWGNo As DataDynamics.ActiveReports.Label
    Private WithEvents txtDWGNo1 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDWGNo2 As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblTMSA As DataDynamics.ActiveReports.Label
    Private WithEvents txtTSMA As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblSpare As DataDynamics.ActiveReports.Label
    Private WithEvents txtSpare As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblUnit As DataDynamics.ActiveReports.Label
    Private WithEvents txtUnit As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblCurrency As DataDynamics.ActiveReports.Label
    Private WithEvents lblStore As DataDynamics.ActiveReports.Label
    Private WithEvents txtStoreCode As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtStoreName As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblUnitPrice As DataDynamics.ActiveReports.Label
    Private WithEvents txtUnitPrice As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblRemarks As DataDynamics.ActiveReports.Label
    Private WithEvents txtRemarks As DataDynamics.ActiveReports.TextBox
    Private WithEvents bcdCode As DataDynamics.ActiveReports.Barcode
    Private WithEvents lblItemCode As DataDynamics.ActiveReports.Label
    Private WithEvents txtItemCode As DataDynamics.ActiveReports.TextBox
    Private WithEvents Pict As DataDynamics.ActiveReports.Picture
    Private WithEvents lblFinishedPlan As DataDynamics.ActiveReports.Label
    Private WithEvents txtFinishedPlan As DataDynamics.ActiveReports.TextBox
End Class
