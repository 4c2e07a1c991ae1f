<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class arAnnualReport1
    Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReport overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    'ActiveReports Designer を使用してセクションや終了したホームを編集することができます。 
    'コード エディタを使って手動で編集しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arAnnualReport1))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader()
        Me.lblShipName = New DataDynamics.ActiveReports.Label()
        Me.lblHeader = New DataDynamics.ActiveReports.Label()
        Me.lblPrintDate = New DataDynamics.ActiveReports.Label()
        Me.lblCompany = New DataDynamics.ActiveReports.Label()
        Me.lblSepa = New DataDynamics.ActiveReports.Label()
        Me.lblPeriod = New DataDynamics.ActiveReports.Label()
        Me.txtPeriodFrom = New DataDynamics.ActiveReports.TextBox()
        Me.txtPeriodTo = New DataDynamics.ActiveReports.TextBox()
        Me.lblCode = New DataDynamics.ActiveReports.Label()
        Me.lblEquipment = New DataDynamics.ActiveReports.Label()
        Me.lblParts = New DataDynamics.ActiveReports.Label()
        Me.lblPartsCode = New DataDynamics.ActiveReports.Label()
        Me.lblDrawingNo = New DataDynamics.ActiveReports.Label()
        Me.lblTMSA = New DataDynamics.ActiveReports.Label()
        Me.lblUnit = New DataDynamics.ActiveReports.Label()
        Me.lblWork = New DataDynamics.ActiveReports.Label()
        Me.lblSpare = New DataDynamics.ActiveReports.Label()
        Me.lblONHND = New DataDynamics.ActiveReports.Label()
        Me.lblONHNDLast = New DataDynamics.ActiveReports.Label()
        Me.lblONHNDCurr = New DataDynamics.ActiveReports.Label()
        Me.lblGrandTotal = New DataDynamics.ActiveReports.Label()
        Me.lblMadeOn = New DataDynamics.ActiveReports.Label()
        Me.txtMadeOn = New DataDynamics.ActiveReports.TextBox()
        Me.lblMadeBy = New DataDynamics.ActiveReports.Label()
        Me.txtMadeBy = New DataDynamics.ActiveReports.TextBox()
        Me.txtGrandTotal = New DataDynamics.ActiveReports.TextBox()
        Me.lblTotal = New DataDynamics.ActiveReports.Label()
        Me.lblCSMD = New DataDynamics.ActiveReports.Label()
        Me.lblORDR = New DataDynamics.ActiveReports.Label()
        Me.lblDELIV = New DataDynamics.ActiveReports.Label()
        Me.lblItemCode = New DataDynamics.ActiveReports.Label()
        Me.lblCostCode = New DataDynamics.ActiveReports.Label()
        Me.lblUnitPrice = New DataDynamics.ActiveReports.Label()
        Me.lblTotalPrice = New DataDynamics.ActiveReports.Label()
        Me.lblGenuineType = New DataDynamics.ActiveReports.Label()
        Me.lblGenuineStr = New DataDynamics.ActiveReports.Label()
        Me.Detail = New DataDynamics.ActiveReports.Detail()
        Me.txtEquipment = New DataDynamics.ActiveReports.TextBox()
        Me.txtDummy1 = New DataDynamics.ActiveReports.TextBox()
        Me.txtEquipment_Name = New DataDynamics.ActiveReports.TextBox()
        Me.txtParts = New DataDynamics.ActiveReports.TextBox()
        Me.txtParts_Name = New DataDynamics.ActiveReports.TextBox()
        Me.txtParts_Code = New DataDynamics.ActiveReports.TextBox()
        Me.txtDrawing_No = New DataDynamics.ActiveReports.TextBox()
        Me.txtTMSA = New DataDynamics.ActiveReports.TextBox()
        Me.txtUnit = New DataDynamics.ActiveReports.TextBox()
        Me.txtWork = New DataDynamics.ActiveReports.TextBox()
        Me.txtSpare = New DataDynamics.ActiveReports.TextBox()
        Me.txtONHNDLast = New DataDynamics.ActiveReports.TextBox()
        Me.txtONHNDCurr = New DataDynamics.ActiveReports.TextBox()
        Me.txtCSMD = New DataDynamics.ActiveReports.TextBox()
        Me.txtDummy2 = New DataDynamics.ActiveReports.TextBox()
        Me.txtORDR = New DataDynamics.ActiveReports.TextBox()
        Me.txtDELIV = New DataDynamics.ActiveReports.TextBox()
        Me.txtItem_Code = New DataDynamics.ActiveReports.TextBox()
        Me.txtCost_Code = New DataDynamics.ActiveReports.TextBox()
        Me.txtUnitPrice = New DataDynamics.ActiveReports.TextBox()
        Me.txtTotalPrice = New DataDynamics.ActiveReports.TextBox()
        Me.txtGenuineType = New DataDynamics.ActiveReports.TextBox()
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter()
        Me.lblLorrora = New DataDynamics.ActiveReports.Label()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.lblPAGE = New DataDynamics.ActiveReports.Label()
        Me.Label2 = New DataDynamics.ActiveReports.Label()
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblSepa, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblPeriod, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtPeriodFrom, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtPeriodTo, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblEquipment, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblParts, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblPartsCode, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblWork, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblSpare, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblONHND, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblONHNDLast, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblONHNDCurr, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblGrandTotal, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblMadeOn, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtMadeOn, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblMadeBy, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtMadeBy, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtGrandTotal, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblTotal, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblCSMD, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblORDR, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblDELIV, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblCostCode, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblUnitPrice, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblTotalPrice, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblGenuineType, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblGenuineStr, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtDummy1, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtParts, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtTMSA, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtWork, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtSpare, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtONHNDLast, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtONHNDCurr, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtCSMD, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtDummy2, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtORDR, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtDELIV, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtItem_Code, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtCost_Code, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtUnitPrice, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtTotalPrice, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtGenuineType, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me,System.ComponentModel.ISupportInitialize).BeginInit
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany, Me.lblSepa, Me.lblPeriod, Me.txtPeriodFrom, Me.txtPeriodTo, Me.lblCode, Me.lblEquipment, Me.lblParts, Me.lblPartsCode, Me.lblDrawingNo, Me.lblTMSA, Me.lblUnit, Me.lblWork, Me.lblSpare, Me.lblONHND, Me.lblONHNDLast, Me.lblONHNDCurr, Me.lblGrandTotal, Me.lblMadeOn, Me.txtMadeOn, Me.lblMadeBy, Me.txtMadeBy, Me.txtGrandTotal, Me.lblTotal, Me.lblCSMD, Me.lblORDR, Me.lblDELIV, Me.lblItemCode, Me.lblCostCode, Me.lblUnitPrice, Me.lblTotalPrice, Me.lblGenuineType, Me.lblGenuineStr})
        Me.PageHeader.Height = 1.614174!
        Me.PageHeader.Name = "PageHeader"
        '
        'lblShipName
        '
        Me.lblShipName.Height = 0.1968504!
        Me.lblShipName.HyperLink = Nothing
        Me.lblShipName.Left = 0!
        Me.lblShipName.MultiLine = false
        Me.lblShipName.Name = "lblShipName"
        Me.lblShipName.Style = "font-family: Arial; font-size: 9.75pt; vertical-align: middle; white-space: nowra"& _
            "p; ddo-char-set: 0"
        Me.lblShipName.Text = "lblShipName"
        Me.lblShipName.Top = 0!
        Me.lblShipName.Width = 7.874014!
        '
        'lblHeader
        '
        Me.lblHeader.Height = 0.2755906!
        Me.lblHeader.HyperLink = Nothing
        Me.lblHeader.Left = 0!
        Me.lblHeader.MultiLine = false
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Style = "font-family: Arial; font-size: 14.25pt; font-weight: bold; vertical-align: middl"& _
            "e; white-space: nowrap; ddo-char-set: 0"
        Me.lblHeader.Text = "lblHeader"
        Me.lblHeader.Top = 0.4598426!
        Me.lblHeader.Width = 5.078741!
        '
        'lblPrintDate
        '
        Me.lblPrintDate.Height = 0.1968504!
        Me.lblPrintDate.HyperLink = Nothing
        Me.lblPrintDate.Left = 8.435431!
        Me.lblPrintDate.MultiLine = false
        Me.lblPrintDate.Name = "lblPrintDate"
        Me.lblPrintDate.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w"& _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblPrintDate.Text = "lblPrintDate"
        Me.lblPrintDate.Top = 0!
        Me.lblPrintDate.Width = 2.598428!
        '
        'lblCompany
        '
        Me.lblCompany.Height = 0.1968504!
        Me.lblCompany.HyperLink = Nothing
        Me.lblCompany.Left = 7.047243!
        Me.lblCompany.MultiLine = false
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w"& _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblCompany.Text = "lblCompany"
        Me.lblCompany.Top = 0.1968504!
        Me.lblCompany.Width = 3.976379!
        '
        'lblSepa
        '
        Me.lblSepa.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSepa.Height = 0.1770834!
        Me.lblSepa.HyperLink = Nothing
        Me.lblSepa.Left = 10.03347!
        Me.lblSepa.Name = "lblSepa"
        Me.lblSepa.Style = "font-family: Arial; font-size: 9pt; font-weight: bold; text-align: center; verti"& _ 
            "cal-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblSepa.Text = "-"
        Me.lblSepa.Top = 0.4354331!
        Me.lblSepa.Width = 0.2204723!
        '
        'lblPeriod
        '
        Me.lblPeriod.Height = 0.1770834!
        Me.lblPeriod.HyperLink = Nothing
        Me.lblPeriod.Left = 8.681103!
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w"& _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblPeriod.Text = "Period : "
        Me.lblPeriod.Top = 0.4358268!
        Me.lblPeriod.Width = 0.5287343!
        '
        'txtPeriodFrom
        '
        Me.txtPeriodFrom.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPeriodFrom.Height = 0.1771653!
        Me.txtPeriodFrom.Left = 9.251179!
        Me.txtPeriodFrom.Name = "txtPeriodFrom"
        Me.txtPeriodFrom.Style = "font-family: Arial; font-size: 9pt; text-align: center; vertical-align: middle;"& _ 
            " white-space: nowrap; ddo-char-set: 0"
        Me.txtPeriodFrom.Text = "2010/12/25"
        Me.txtPeriodFrom.Top = 0.4358268!
        Me.txtPeriodFrom.Width = 0.7787403!
        '
        'txtPeriodTo
        '
        Me.txtPeriodTo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPeriodTo.Height = 0.1771653!
        Me.txtPeriodTo.Left = 10.24488!
        Me.txtPeriodTo.Name = "txtPeriodTo"
        Me.txtPeriodTo.Style = "font-family: Arial; font-size: 9pt; text-align: center; vertical-align: middle;"& _ 
            " white-space: nowrap; ddo-char-set: 0"
        Me.txtPeriodTo.Text = "2010/12/25"
        Me.txtPeriodTo.Top = 0.435433!
        Me.txtPeriodTo.Width = 0.7787403!
        '
        'lblCode
        '
        Me.lblCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Height = 0.5511811!
        Me.lblCode.HyperLink = Nothing
        Me.lblCode.Left = 0!
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent"& _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCode.Text = "Code"
        Me.lblCode.Top = 1.062205!
        Me.lblCode.Width = 0.6299213!
        '
        'lblEquipment
        '
        Me.lblEquipment.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEquipment.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEquipment.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEquipment.Height = 0.2755905!
        Me.lblEquipment.HyperLink = Nothing
        Me.lblEquipment.Left = 0.6299213!
        Me.lblEquipment.MultiLine = false
        Me.lblEquipment.Name = "lblEquipment"
        Me.lblEquipment.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen"& _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblEquipment.Text = "Equipment"
        Me.lblEquipment.Top = 1.062992!
        Me.lblEquipment.Width = 2.605079!
        '
        'lblParts
        '
        Me.lblParts.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Height = 0.2755905!
        Me.lblParts.HyperLink = Nothing
        Me.lblParts.Left = 0.6299213!
        Me.lblParts.MultiLine = false
        Me.lblParts.Name = "lblParts"
        Me.lblParts.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen"& _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblParts.Text = "Parts"
        Me.lblParts.Top = 1.338583!
        Me.lblParts.Width = 2.605079!
        '
        'lblPartsCode
        '
        Me.lblPartsCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Height = 0.2755905!
        Me.lblPartsCode.HyperLink = Nothing
        Me.lblPartsCode.Left = 3.235!
        Me.lblPartsCode.MultiLine = false
        Me.lblPartsCode.Name = "lblPartsCode"
        Me.lblPartsCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen"& _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPartsCode.Text = "Part Code"
        Me.lblPartsCode.Top = 1.061417!
        Me.lblPartsCode.Width = 1.378!
        '
        'lblDrawingNo
        '
        Me.lblDrawingNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Height = 0.2755905!
        Me.lblDrawingNo.HyperLink = Nothing
        Me.lblDrawingNo.Left = 3.235!
        Me.lblDrawingNo.MultiLine = false
        Me.lblDrawingNo.Name = "lblDrawingNo"
        Me.lblDrawingNo.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen"& _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblDrawingNo.Text = "Drawing No."
        Me.lblDrawingNo.Top = 1.338583!
        Me.lblDrawingNo.Width = 1.378!
        '
        'lblTMSA
        '
        Me.lblTMSA.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTMSA.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTMSA.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTMSA.Height = 0.2755905!
        Me.lblTMSA.HyperLink = Nothing
        Me.lblTMSA.Left = 4.76378!
        Me.lblTMSA.Name = "lblTMSA"
        Me.lblTMSA.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent"& _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTMSA.Text = "TMSA"
        Me.lblTMSA.Top = 1.061417!
        Me.lblTMSA.Width = 0.472441!
        '
        'lblUnit
        '
        Me.lblUnit.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnit.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnit.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnit.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnit.Height = 0.2755905!
        Me.lblUnit.HyperLink = Nothing
        Me.lblUnit.Left = 4.76378!
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent"& _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblUnit.Text = "Unit"
        Me.lblUnit.Top = 1.338583!
        Me.lblUnit.Width = 0.472441!
        '
        'lblWork
        '
        Me.lblWork.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblWork.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblWork.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblWork.Height = 0.2755905!
        Me.lblWork.HyperLink = Nothing
        Me.lblWork.Left = 5.236221!
        Me.lblWork.Name = "lblWork"
        Me.lblWork.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: c"& _
            "enter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblWork.Text = "Working"
        Me.lblWork.Top = 1.061417!
        Me.lblWork.Width = 0.5905512!
        '
        'lblSpare
        '
        Me.lblSpare.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSpare.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSpare.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSpare.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSpare.Height = 0.2755905!
        Me.lblSpare.HyperLink = Nothing
        Me.lblSpare.Left = 5.236221!
        Me.lblSpare.Name = "lblSpare"
        Me.lblSpare.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: c"& _
            "enter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblSpare.Text = "Standard"
        Me.lblSpare.Top = 1.338583!
        Me.lblSpare.Width = 0.5905512!
        '
        'lblONHND
        '
        Me.lblONHND.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Height = 0.2755905!
        Me.lblONHND.HyperLink = Nothing
        Me.lblONHND.Left = 5.826772!
        Me.lblONHND.Name = "lblONHND"
        Me.lblONHND.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen"& _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblONHND.Text = "Spare R.O.B."
        Me.lblONHND.Top = 1.061417!
        Me.lblONHND.Width = 0.9448819!
        '
        'lblONHNDLast
        '
        Me.lblONHNDLast.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHNDLast.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHNDLast.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHNDLast.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHNDLast.Height = 0.2755905!
        Me.lblONHNDLast.HyperLink = Nothing
        Me.lblONHNDLast.Left = 5.826772!
        Me.lblONHNDLast.Name = "lblONHNDLast"
        Me.lblONHNDLast.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen"& _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblONHNDLast.Text = "Last"
        Me.lblONHNDLast.Top = 1.338583!
        Me.lblONHNDLast.Width = 0.472441!
        '
        'lblONHNDCurr
        '
        Me.lblONHNDCurr.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHNDCurr.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHNDCurr.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHNDCurr.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHNDCurr.Height = 0.2755905!
        Me.lblONHNDCurr.HyperLink = Nothing
        Me.lblONHNDCurr.Left = 6.299212!
        Me.lblONHNDCurr.Name = "lblONHNDCurr"
        Me.lblONHNDCurr.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen"& _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblONHNDCurr.Text = "Curr."
        Me.lblONHNDCurr.Top = 1.338583!
        Me.lblONHNDCurr.Width = 0.472441!
        '
        'lblGrandTotal
        '
        Me.lblGrandTotal.Height = 0.1771654!
        Me.lblGrandTotal.HyperLink = Nothing
        Me.lblGrandTotal.Left = 7.047245!
        Me.lblGrandTotal.Name = "lblGrandTotal"
        Me.lblGrandTotal.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w"& _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblGrandTotal.Text = "Grand Total (US$) :"
        Me.lblGrandTotal.Top = 0.8543308!
        Me.lblGrandTotal.Width = 2.156694!
        '
        'lblMadeOn
        '
        Me.lblMadeOn.Height = 0.1770834!
        Me.lblMadeOn.HyperLink = Nothing
        Me.lblMadeOn.Left = 6.811024!
        Me.lblMadeOn.Name = "lblMadeOn"
        Me.lblMadeOn.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-c"& _
            "har-set: 0"
        Me.lblMadeOn.Text = "Made on : "
        Me.lblMadeOn.Top = 0.6440945!
        Me.lblMadeOn.Width = 0.9346458!
        '
        'txtMadeOn
        '
        Me.txtMadeOn.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeOn.Height = 0.1771653!
        Me.txtMadeOn.Left = 7.787008!
        Me.txtMadeOn.Name = "txtMadeOn"
        Me.txtMadeOn.Style = "font-family: Arial; font-size: 9pt; text-align: center; white-space: nowrap; ddo"& _
            "-char-set: 0"
        Me.txtMadeOn.Text = "2010/12/25"
        Me.txtMadeOn.Top = 0.6440945!
        Me.txtMadeOn.Width = 0.7787403!
        '
        'lblMadeBy
        '
        Me.lblMadeBy.Height = 0.1770834!
        Me.lblMadeBy.HyperLink = Nothing
        Me.lblMadeBy.Left = 8.622047!
        Me.lblMadeBy.Name = "lblMadeBy"
        Me.lblMadeBy.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w"& _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblMadeBy.Text = "by : "
        Me.lblMadeBy.Top = 0.6437008!
        Me.lblMadeBy.Width = 0.5905513!
        '
        'txtMadeBy
        '
        Me.txtMadeBy.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeBy.Height = 0.1771653!
        Me.txtMadeBy.Left = 9.252756!
        Me.txtMadeBy.Name = "txtMadeBy"
        Me.txtMadeBy.Style = "font-family: Arial; font-size: 9pt; white-space: nowrap; ddo-char-set: 0"
        Me.txtMadeBy.Text = Nothing
        Me.txtMadeBy.Top = 0.6433071!
        Me.txtMadeBy.Width = 1.782678!
        '
        'txtGrandTotal
        '
        Me.txtGrandTotal.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGrandTotal.Height = 0.1771653!
        Me.txtGrandTotal.Left = 9.252756!
        Me.txtGrandTotal.Name = "txtGrandTotal"
        Me.txtGrandTotal.OutputFormat = resources.GetString("txtGrandTotal.OutputFormat")
        Me.txtGrandTotal.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-"& _
            "char-set: 0"
        Me.txtGrandTotal.Text = Nothing
        Me.txtGrandTotal.Top = 0.8543308!
        Me.txtGrandTotal.Width = 1.782678!
        '
        'lblTotal
        '
        Me.lblTotal.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotal.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotal.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotal.Height = 0.2755905!
        Me.lblTotal.HyperLink = Nothing
        Me.lblTotal.Left = 6.771654!
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen"& _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTotal.Text = "Total"
        Me.lblTotal.Top = 1.062992!
        Me.lblTotal.Width = 1.496063!
        '
        'lblCSMD
        '
        Me.lblCSMD.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCSMD.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCSMD.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCSMD.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCSMD.Height = 0.2755905!
        Me.lblCSMD.HyperLink = Nothing
        Me.lblCSMD.Left = 6.771654!
        Me.lblCSMD.Name = "lblCSMD"
        Me.lblCSMD.Style = "background-color: LightGrey; font-family: Arial; font-size: 6.75pt; text-align: c"& _
            "enter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCSMD.Text = "Consumed"
        Me.lblCSMD.Top = 1.338583!
        Me.lblCSMD.Width = 0.5511811!
        '
        'lblORDR
        '
        Me.lblORDR.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblORDR.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblORDR.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblORDR.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblORDR.Height = 0.2755905!
        Me.lblORDR.HyperLink = Nothing
        Me.lblORDR.Left = 7.322835!
        Me.lblORDR.Name = "lblORDR"
        Me.lblORDR.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: c"& _
            "enter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblORDR.Text = "Order"
        Me.lblORDR.Top = 1.338583!
        Me.lblORDR.Width = 0.472441!
        '
        'lblDELIV
        '
        Me.lblDELIV.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIV.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIV.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIV.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIV.Height = 0.2755905!
        Me.lblDELIV.HyperLink = Nothing
        Me.lblDELIV.Left = 7.795275!
        Me.lblDELIV.Name = "lblDELIV"
        Me.lblDELIV.Style = "background-color: LightGrey; font-family: Arial; font-size: 6.75pt; text-align: c"& _
            "enter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblDELIV.Text = "Delivered"
        Me.lblDELIV.Top = 1.338583!
        Me.lblDELIV.Width = 0.472441!
        '
        'lblItemCode
        '
        Me.lblItemCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Height = 0.5511811!
        Me.lblItemCode.HyperLink = Nothing
        Me.lblItemCode.Left = 8.267716!
        Me.lblItemCode.Name = "lblItemCode"
        Me.lblItemCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen"& _
            "ter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblItemCode.Text = "Item Code"
        Me.lblItemCode.Top = 1.062992!
        Me.lblItemCode.Width = 1.299213!
        '
        'lblCostCode
        '
        Me.lblCostCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Height = 0.5511811!
        Me.lblCostCode.HyperLink = Nothing
        Me.lblCostCode.Left = 9.566929!
        Me.lblCostCode.Name = "lblCostCode"
        Me.lblCostCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen"& _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCostCode.Text = "Cost" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Code"
        Me.lblCostCode.Top = 1.062992!
        Me.lblCostCode.Width = 0.472441!
        '
        'lblUnitPrice
        '
        Me.lblUnitPrice.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnitPrice.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnitPrice.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnitPrice.Height = 0.2755905!
        Me.lblUnitPrice.HyperLink = Nothing
        Me.lblUnitPrice.Left = 10.03937!
        Me.lblUnitPrice.Name = "lblUnitPrice"
        Me.lblUnitPrice.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen"& _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblUnitPrice.Text = "Unit Price"
        Me.lblUnitPrice.Top = 1.062992!
        Me.lblUnitPrice.Width = 0.9842521!
        '
        'lblTotalPrice
        '
        Me.lblTotalPrice.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalPrice.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalPrice.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalPrice.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dash
        Me.lblTotalPrice.Height = 0.2755905!
        Me.lblTotalPrice.HyperLink = Nothing
        Me.lblTotalPrice.Left = 10.03937!
        Me.lblTotalPrice.Name = "lblTotalPrice"
        Me.lblTotalPrice.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen"& _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTotalPrice.Text = "Total Price"
        Me.lblTotalPrice.Top = 1.338583!
        Me.lblTotalPrice.Width = 0.9842521!
        '
        'lblGenuineType
        '
        Me.lblGenuineType.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblGenuineType.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblGenuineType.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblGenuineType.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblGenuineType.Height = 0.551181!
        Me.lblGenuineType.HyperLink = Nothing
        Me.lblGenuineType.Left = 4.613!
        Me.lblGenuineType.Name = "lblGenuineType"
        Me.lblGenuineType.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen"& _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblGenuineType.Text = "G"
        Me.lblGenuineType.Top = 1.061!
        Me.lblGenuineType.Width = 0.151!
        '
        'lblGenuineStr
        '
        Me.lblGenuineStr.Height = 0.1968504!
        Me.lblGenuineStr.HyperLink = Nothing
        Me.lblGenuineStr.Left = 4.643!
        Me.lblGenuineStr.MultiLine = false
        Me.lblGenuineStr.Name = "lblGenuineStr"
        Me.lblGenuineStr.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: norma"& _
            "l; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblGenuineStr.Text = "G :○Genuine ●Generic"
        Me.lblGenuineStr.Top = 0.8200001!
        Me.lblGenuineStr.Width = 1.846!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtEquipment, Me.txtDummy1, Me.txtEquipment_Name, Me.txtParts, Me.txtParts_Name, Me.txtParts_Code, Me.txtDrawing_No, Me.txtTMSA, Me.txtUnit, Me.txtWork, Me.txtSpare, Me.txtONHNDLast, Me.txtONHNDCurr, Me.txtCSMD, Me.txtDummy2, Me.txtORDR, Me.txtDELIV, Me.txtItem_Code, Me.txtCost_Code, Me.txtUnitPrice, Me.txtTotalPrice, Me.txtGenuineType})
        Me.Detail.Height = 0.394!
        Me.Detail.KeepTogether = true
        Me.Detail.Name = "Detail"
        '
        'txtEquipment
        '
        Me.txtEquipment.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment.DataField = "Equipment"
        Me.txtEquipment.Height = 0.1968504!
        Me.txtEquipment.Left = 0!
        Me.txtEquipment.MultiLine = false
        Me.txtEquipment.Name = "txtEquipment"
        Me.txtEquipment.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: "& _
            "middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtEquipment.Text = Nothing
        Me.txtEquipment.Top = 0!
        Me.txtEquipment.Width = 0.6299213!
        '
        'txtDummy1
        '
        Me.txtDummy1.Height = 0.1968504!
        Me.txtDummy1.Left = 8.307087!
        Me.txtDummy1.Name = "txtDummy1"
        Me.txtDummy1.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;"& _ 
            " ddo-char-set: 0"
        Me.txtDummy1.Text = Nothing
        Me.txtDummy1.Top = 0.1968504!
        Me.txtDummy1.Width = 1.259843!
        '
        'txtEquipment_Name
        '
        Me.txtEquipment_Name.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment_Name.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment_Name.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment_Name.DataField = "Equipment_Name"
        Me.txtEquipment_Name.Height = 0.1968504!
        Me.txtEquipment_Name.Left = 0.6299213!
        Me.txtEquipment_Name.Name = "txtEquipment_Name"
        Me.txtEquipment_Name.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align:"& _ 
            " top; white-space: inherit; ddo-char-set: 0"
        Me.txtEquipment_Name.Text = Nothing
        Me.txtEquipment_Name.Top = 0!
        Me.txtEquipment_Name.Width = 2.605079!
        '
        'txtParts
        '
        Me.txtParts.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtParts.DataField = "Parts"
        Me.txtParts.Height = 0.1968504!
        Me.txtParts.Left = 0!
        Me.txtParts.MultiLine = false
        Me.txtParts.Name = "txtParts"
        Me.txtParts.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: "& _
            "middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtParts.Text = Nothing
        Me.txtParts.Top = 0.1968504!
        Me.txtParts.Width = 0.6299213!
        '
        'txtParts_Name
        '
        Me.txtParts_Name.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Name.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Name.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Name.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Name.DataField = "Parts_Name"
        Me.txtParts_Name.Height = 0.1968504!
        Me.txtParts_Name.Left = 0.6299213!
        Me.txtParts_Name.Name = "txtParts_Name"
        Me.txtParts_Name.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align:"& _ 
            " top; white-space: inherit; ddo-char-set: 0"
        Me.txtParts_Name.Text = Nothing
        Me.txtParts_Name.Top = 0.1968504!
        Me.txtParts_Name.Width = 2.605079!
        '
        'txtParts_Code
        '
        Me.txtParts_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.DataField = "Parts_Code"
        Me.txtParts_Code.Height = 0.1968504!
        Me.txtParts_Code.Left = 3.235!
        Me.txtParts_Code.Name = "txtParts_Code"
        Me.txtParts_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align:"& _ 
            " top; white-space: inherit; ddo-char-set: 0"
        Me.txtParts_Code.Text = Nothing
        Me.txtParts_Code.Top = 0!
        Me.txtParts_Code.Width = 1.378!
        '
        'txtDrawing_No
        '
        Me.txtDrawing_No.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.DataField = "Drawing_No"
        Me.txtDrawing_No.Height = 0.1968504!
        Me.txtDrawing_No.Left = 3.235!
        Me.txtDrawing_No.Name = "txtDrawing_No"
        Me.txtDrawing_No.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align:"& _ 
            " top; white-space: inherit; ddo-char-set: 0"
        Me.txtDrawing_No.Text = Nothing
        Me.txtDrawing_No.Top = 0.1968504!
        Me.txtDrawing_No.Width = 1.378!
        '
        'txtTMSA
        '
        Me.txtTMSA.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTMSA.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTMSA.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTMSA.DataField = "TMSA"
        Me.txtTMSA.Height = 0.1968504!
        Me.txtTMSA.Left = 4.76378!
        Me.txtTMSA.Name = "txtTMSA"
        Me.txtTMSA.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: "& _
            "middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtTMSA.Text = Nothing
        Me.txtTMSA.Top = 0!
        Me.txtTMSA.Width = 0.472441!
        '
        'txtUnit
        '
        Me.txtUnit.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnit.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnit.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnit.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnit.DataField = "Unit"
        Me.txtUnit.Height = 0.1968504!
        Me.txtUnit.Left = 4.76378!
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: "& _
            "middle; white-space: inherit; ddo-char-set: 0"
        Me.txtUnit.Text = Nothing
        Me.txtUnit.Top = 0.1968504!
        Me.txtUnit.Width = 0.472441!
        '
        'txtWork
        '
        Me.txtWork.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtWork.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtWork.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtWork.DataField = "Work"
        Me.txtWork.Height = 0.1968504!
        Me.txtWork.Left = 5.236221!
        Me.txtWork.MultiLine = false
        Me.txtWork.Name = "txtWork"
        Me.txtWork.OutputFormat = resources.GetString("txtWork.OutputFormat")
        Me.txtWork.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v"& _
            "ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtWork.Text = Nothing
        Me.txtWork.Top = 0!
        Me.txtWork.Width = 0.5905512!
        '
        'txtSpare
        '
        Me.txtSpare.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.DataField = "Spare"
        Me.txtSpare.Height = 0.1968504!
        Me.txtSpare.Left = 5.236221!
        Me.txtSpare.MultiLine = false
        Me.txtSpare.Name = "txtSpare"
        Me.txtSpare.OutputFormat = resources.GetString("txtSpare.OutputFormat")
        Me.txtSpare.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v"& _
            "ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtSpare.Text = Nothing
        Me.txtSpare.Top = 0.1968504!
        Me.txtSpare.Width = 0.5905512!
        '
        'txtONHNDLast
        '
        Me.txtONHNDLast.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHNDLast.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHNDLast.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHNDLast.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHNDLast.CanGrow = false
        Me.txtONHNDLast.DataField = "ONHNDLast"
        Me.txtONHNDLast.Height = 0.3937008!
        Me.txtONHNDLast.Left = 5.826772!
        Me.txtONHNDLast.MultiLine = false
        Me.txtONHNDLast.Name = "txtONHNDLast"
        Me.txtONHNDLast.OutputFormat = resources.GetString("txtONHNDLast.OutputFormat")
        Me.txtONHNDLast.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: righ"& _
            "t; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtONHNDLast.Text = Nothing
        Me.txtONHNDLast.Top = 0!
        Me.txtONHNDLast.Width = 0.472441!
        '
        'txtONHNDCurr
        '
        Me.txtONHNDCurr.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHNDCurr.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHNDCurr.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHNDCurr.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHNDCurr.CanGrow = false
        Me.txtONHNDCurr.DataField = "ONHNDCurr"
        Me.txtONHNDCurr.Height = 0.3937008!
        Me.txtONHNDCurr.Left = 6.299212!
        Me.txtONHNDCurr.MultiLine = false
        Me.txtONHNDCurr.Name = "txtONHNDCurr"
        Me.txtONHNDCurr.OutputFormat = resources.GetString("txtONHNDCurr.OutputFormat")
        Me.txtONHNDCurr.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; "& _ 
            "vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtONHNDCurr.Text = Nothing
        Me.txtONHNDCurr.Top = 0!
        Me.txtONHNDCurr.Width = 0.472441!
        '
        'txtCSMD
        '
        Me.txtCSMD.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCSMD.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCSMD.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCSMD.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCSMD.DataField = "CSMD"
        Me.txtCSMD.Height = 0.3937008!
        Me.txtCSMD.Left = 6.771654!
        Me.txtCSMD.Name = "txtCSMD"
        Me.txtCSMD.OutputFormat = resources.GetString("txtCSMD.OutputFormat")
        Me.txtCSMD.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; "& _ 
            "vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.txtCSMD.Text = Nothing
        Me.txtCSMD.Top = 0!
        Me.txtCSMD.Width = 0.5511811!
        '
        'txtDummy2
        '
        Me.txtDummy2.Height = 0.1968504!
        Me.txtDummy2.Left = 9.56693!
        Me.txtDummy2.Name = "txtDummy2"
        Me.txtDummy2.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;"& _ 
            " ddo-char-set: 0"
        Me.txtDummy2.Text = Nothing
        Me.txtDummy2.Top = 0.1968504!
        Me.txtDummy2.Width = 0.472441!
        '
        'txtORDR
        '
        Me.txtORDR.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtORDR.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtORDR.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtORDR.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtORDR.DataField = "ORDR"
        Me.txtORDR.Height = 0.3937007!
        Me.txtORDR.Left = 7.322835!
        Me.txtORDR.Name = "txtORDR"
        Me.txtORDR.OutputFormat = resources.GetString("txtORDR.OutputFormat")
        Me.txtORDR.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; "& _ 
            "vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.txtORDR.Text = Nothing
        Me.txtORDR.Top = 0!
        Me.txtORDR.Width = 0.472441!
        '
        'txtDELIV
        '
        Me.txtDELIV.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIV.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIV.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIV.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIV.DataField = "DELIV"
        Me.txtDELIV.Height = 0.3937007!
        Me.txtDELIV.Left = 7.795275!
        Me.txtDELIV.Name = "txtDELIV"
        Me.txtDELIV.OutputFormat = resources.GetString("txtDELIV.OutputFormat")
        Me.txtDELIV.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; "& _ 
            "vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.txtDELIV.Text = Nothing
        Me.txtDELIV.Top = 0!
        Me.txtDELIV.Width = 0.472441!
        '
        'txtItem_Code
        '
        Me.txtItem_Code.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.DataField = "Item_Code"
        Me.txtItem_Code.Height = 0.1968504!
        Me.txtItem_Code.Left = 8.267716!
        Me.txtItem_Code.Name = "txtItem_Code"
        Me.txtItem_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align:"& _ 
            " top; white-space: inherit; ddo-char-set: 0"
        Me.txtItem_Code.Text = Nothing
        Me.txtItem_Code.Top = 0!
        Me.txtItem_Code.Width = 1.299213!
        '
        'txtCost_Code
        '
        Me.txtCost_Code.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCost_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCost_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCost_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCost_Code.CanGrow = false
        Me.txtCost_Code.DataField = "Cost_Code"
        Me.txtCost_Code.Height = 0.1968504!
        Me.txtCost_Code.Left = 9.566929!
        Me.txtCost_Code.Name = "txtCost_Code"
        Me.txtCost_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left"& _ 
            "; vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtCost_Code.Text = Nothing
        Me.txtCost_Code.Top = 0!
        Me.txtCost_Code.Width = 0.472441!
        '
        'txtUnitPrice
        '
        Me.txtUnitPrice.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnitPrice.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnitPrice.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnitPrice.DataField = "UNITPRICE"
        Me.txtUnitPrice.Height = 0.1968504!
        Me.txtUnitPrice.Left = 10.03937!
        Me.txtUnitPrice.Name = "txtUnitPrice"
        Me.txtUnitPrice.OutputFormat = resources.GetString("txtUnitPrice.OutputFormat")
        Me.txtUnitPrice.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: righ"& _
            "t; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.txtUnitPrice.Text = Nothing
        Me.txtUnitPrice.Top = 0!
        Me.txtUnitPrice.Width = 0.9842521!
        '
        'txtTotalPrice
        '
        Me.txtTotalPrice.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalPrice.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalPrice.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalPrice.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dash
        Me.txtTotalPrice.DataField = "TOTALPRICE"
        Me.txtTotalPrice.Height = 0.1968504!
        Me.txtTotalPrice.Left = 10.03937!
        Me.txtTotalPrice.Name = "txtTotalPrice"
        Me.txtTotalPrice.OutputFormat = resources.GetString("txtTotalPrice.OutputFormat")
        Me.txtTotalPrice.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: righ"& _
            "t; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.txtTotalPrice.Text = Nothing
        Me.txtTotalPrice.Top = 0.1968504!
        Me.txtTotalPrice.Width = 0.9842521!
        '
        'txtGenuineType
        '
        Me.txtGenuineType.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGenuineType.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGenuineType.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGenuineType.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGenuineType.DataField = "GenuineType"
        Me.txtGenuineType.Height = 0.394!
        Me.txtGenuineType.Left = 4.613!
        Me.txtGenuineType.MultiLine = false
        Me.txtGenuineType.Name = "txtGenuineType"
        Me.txtGenuineType.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: cent"& _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtGenuineType.Text = Nothing
        Me.txtGenuineType.Top = 0!
        Me.txtGenuineType.Width = 0.1509999!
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
        Me.lblLorrora.MultiLine = false
        Me.lblLorrora.Name = "lblLorrora"
        Me.lblLorrora.Style = "background-color: White; color: Silver; font-family: Arial; font-size: 9pt; font-"& _
            "style: italic; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblLorrora.Text = "LORRORA"
        Me.lblLorrora.Top = 0!
        Me.lblLorrora.Width = 3.937008!
        '
        'Label1
        '
        Me.Label1.Height = 0.1574804!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 5.118111!
        Me.Label1.MultiLine = false
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: bold; t"& _
            "ext-align: center; text-justify: auto; vertical-align: middle; white-space: no"& _
            "wrap; ddo-char-set: 0"
        Me.Label1.Text = "-"
        Me.Label1.Top = 0.0393697!
        Me.Label1.Width = 0.1181107!
        '
        'lblPAGE
        '
        Me.lblPAGE.Height = 0.1574804!
        Me.lblPAGE.HyperLink = Nothing
        Me.lblPAGE.Left = 5.236221!
        Me.lblPAGE.MultiLine = false
        Me.lblPAGE.Name = "lblPAGE"
        Me.lblPAGE.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: center; t"& _
            "ext-justify: auto; vertical-align: middle; white-space: nowrap; ddo-char-set: "& _
            "0"
        Me.lblPAGE.Text = "999999"
        Me.lblPAGE.Top = 0.0393697!
        Me.lblPAGE.Width = 0.5511808!
        '
        'Label2
        '
        Me.Label2.Height = 0.1574803!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 5.787402!
        Me.Label2.MultiLine = false
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: bold; t"& _
            "ext-align: center; text-justify: auto; vertical-align: middle; white-space: no"& _
            "wrap; ddo-char-set: 0"
        Me.Label2.Text = "-"
        Me.Label2.Top = 0.0393697!
        Me.Label2.Width = 0.1181102!
        '
        'arAnnualReport1
        '
        Me.MasterReport = false
        Me.PageSettings.PaperHeight = 11!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 11.08268!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; col"& _
            "or: Black; font-family: MS UI Gothic; ddo-char-set: 128", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 14pt; font-weight: bold", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblSepa, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblPeriod, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtPeriodFrom, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtPeriodTo, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblEquipment, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblParts, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblPartsCode, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblWork, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblSpare, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblONHND, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblONHNDLast, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblONHNDCurr, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblGrandTotal, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblMadeOn, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtMadeOn, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblMadeBy, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtMadeBy, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtGrandTotal, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblTotal, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblCSMD, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblORDR, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblDELIV, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblCostCode, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblUnitPrice, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblTotalPrice, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblGenuineType, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblGenuineStr, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtDummy1, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtParts, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtTMSA, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtWork, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtSpare, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtONHNDLast, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtONHNDCurr, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtCSMD, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtDummy2, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtORDR, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtDELIV, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtItem_Code, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtCost_Code, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtUnitPrice, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtTotalPrice, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtGenuineType, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me,System.ComponentModel.ISupportInitialize).EndInit

End Sub
    Private WithEvents lblShipName As DataDynamics.ActiveReports.Label
    Private WithEvents lblHeader As DataDynamics.ActiveReports.Label
    Private WithEvents lblPrintDate As DataDynamics.ActiveReports.Label
    Private WithEvents lblCompany As DataDynamics.ActiveReports.Label
    Private WithEvents lblSepa As DataDynamics.ActiveReports.Label
    Private WithEvents lblPeriod As DataDynamics.ActiveReports.Label
    Private WithEvents txtPeriodFrom As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtPeriodTo As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblEquipment As DataDynamics.ActiveReports.Label
    Private WithEvents lblParts As DataDynamics.ActiveReports.Label
    Private WithEvents lblPartsCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblDrawingNo As DataDynamics.ActiveReports.Label
    Private WithEvents lblTMSA As DataDynamics.ActiveReports.Label
    Private WithEvents lblUnit As DataDynamics.ActiveReports.Label
    Private WithEvents lblWork As DataDynamics.ActiveReports.Label
    Private WithEvents lblSpare As DataDynamics.ActiveReports.Label
    Private WithEvents lblONHND As DataDynamics.ActiveReports.Label
    Private WithEvents lblONHNDLast As DataDynamics.ActiveReports.Label
    Private WithEvents lblUnitPrice As DataDynamics.ActiveReports.Label
    Private WithEvents lblONHNDCurr As DataDynamics.ActiveReports.Label
    Private WithEvents lblTotalPrice As DataDynamics.ActiveReports.Label
    Private WithEvents lblItemCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblCostCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblGrandTotal As DataDynamics.ActiveReports.Label
    Private WithEvents txtEquipment As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtUnitPrice As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDummy1 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtEquipment_Name As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts_Name As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDrawing_No As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTMSA As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtUnit As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtWork As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtSpare As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtONHNDLast As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtONHNDCurr As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtCSMD As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDummy2 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTotalPrice As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtItem_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtCost_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblLorrora As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents lblMadeOn As DataDynamics.ActiveReports.Label
    Private WithEvents txtMadeOn As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblMadeBy As DataDynamics.ActiveReports.Label
    Private WithEvents txtMadeBy As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtGrandTotal As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblTotal As DataDynamics.ActiveReports.Label
    Private WithEvents lblCSMD As DataDynamics.ActiveReports.Label
    Private WithEvents lblORDR As DataDynamics.ActiveReports.Label
    Private WithEvents lblDELIV As DataDynamics.ActiveReports.Label
    Private WithEvents txtORDR As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDELIV As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblGenuineType As DataDynamics.ActiveReports.Label
    Private WithEvents lblGenuineStr As DataDynamics.ActiveReports.Label
    Private WithEvents txtGenuineType As DataDynamics.ActiveReports.TextBox
End Class
