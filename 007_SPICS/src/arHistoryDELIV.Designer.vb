<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class arHistoryDELIV
    Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReports デザイナで必要です。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'ActiveReports デザイナで必要です。
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter

    'メモ: 以下のプロシージャは ActiveReports デザイナで必要です。'ActiveReports デザイナを使用して変更できます。'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arHistoryDELIV))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
        Me.lblShipName = New DataDynamics.ActiveReports.Label
        Me.lblHeader = New DataDynamics.ActiveReports.Label
        Me.lblPrintDate = New DataDynamics.ActiveReports.Label
        Me.lblCompany = New DataDynamics.ActiveReports.Label
        Me.lblSepa = New DataDynamics.ActiveReports.Label
        Me.lblPeriod = New DataDynamics.ActiveReports.Label
        Me.txtPeriodFrom = New DataDynamics.ActiveReports.TextBox
        Me.txtPeriodTo = New DataDynamics.ActiveReports.TextBox
        Me.lblCode = New DataDynamics.ActiveReports.Label
        Me.lblEquipment = New DataDynamics.ActiveReports.Label
        Me.lblParts = New DataDynamics.ActiveReports.Label
        Me.lblPartsCode = New DataDynamics.ActiveReports.Label
        Me.lblDrawingNo = New DataDynamics.ActiveReports.Label
        Me.lblTMSA = New DataDynamics.ActiveReports.Label
        Me.lblUnit = New DataDynamics.ActiveReports.Label
        Me.lblWork = New DataDynamics.ActiveReports.Label
        Me.lblSpare = New DataDynamics.ActiveReports.Label
        Me.lblCSMDDate = New DataDynamics.ActiveReports.Label
        Me.lblDELIV = New DataDynamics.ActiveReports.Label
        Me.lblUnitPrice = New DataDynamics.ActiveReports.Label
        Me.lblDelivPort = New DataDynamics.ActiveReports.Label
        Me.lblTotalPrice = New DataDynamics.ActiveReports.Label
        Me.lblItemCode = New DataDynamics.ActiveReports.Label
        Me.lblCostCode = New DataDynamics.ActiveReports.Label
        Me.lblPriceCode = New DataDynamics.ActiveReports.Label
        Me.lblGrandTotal = New DataDynamics.ActiveReports.Label
        Me.txtGrandTotal = New DataDynamics.ActiveReports.TextBox
        Me.lblFinishedPlan = New DataDynamics.ActiveReports.Label
        Me.lblGenuineType = New DataDynamics.ActiveReports.Label
        Me.lblGenuineStr = New DataDynamics.ActiveReports.Label
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.txtEquipment = New DataDynamics.ActiveReports.TextBox
        Me.txtUnitPrice = New DataDynamics.ActiveReports.TextBox
        Me.txtEquipment_Name = New DataDynamics.ActiveReports.TextBox
        Me.txtParts = New DataDynamics.ActiveReports.TextBox
        Me.txtParts_Name = New DataDynamics.ActiveReports.TextBox
        Me.txtParts_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtDrawing_No = New DataDynamics.ActiveReports.TextBox
        Me.txtTMSA = New DataDynamics.ActiveReports.TextBox
        Me.txtUnit = New DataDynamics.ActiveReports.TextBox
        Me.txtWork = New DataDynamics.ActiveReports.TextBox
        Me.txtSpare = New DataDynamics.ActiveReports.TextBox
        Me.txtDELIVDate = New DataDynamics.ActiveReports.TextBox
        Me.txtDELIV = New DataDynamics.ActiveReports.TextBox
        Me.txtDelivPort = New DataDynamics.ActiveReports.TextBox
        Me.txtDummy2 = New DataDynamics.ActiveReports.TextBox
        Me.txtTotalPrice = New DataDynamics.ActiveReports.TextBox
        Me.txtItem_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtCost_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtFinishedPlan = New DataDynamics.ActiveReports.TextBox
        Me.txtGenuineType = New DataDynamics.ActiveReports.TextBox
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.lblLorrora = New DataDynamics.ActiveReports.Label
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.lblPAGE = New DataDynamics.ActiveReports.Label
        Me.Label2 = New DataDynamics.ActiveReports.Label
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSepa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPeriodFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPeriodTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPartsCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblWork, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSpare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCSMDDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDELIV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnitPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDelivPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTotalPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCostCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPriceCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGrandTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGrandTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFinishedPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGenuineType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGenuineStr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnitPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTMSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWork, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSpare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDELIVDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDELIV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDelivPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItem_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCost_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFinishedPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenuineType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany, Me.lblSepa, Me.lblPeriod, Me.txtPeriodFrom, Me.txtPeriodTo, Me.lblCode, Me.lblEquipment, Me.lblParts, Me.lblPartsCode, Me.lblDrawingNo, Me.lblTMSA, Me.lblUnit, Me.lblWork, Me.lblSpare, Me.lblCSMDDate, Me.lblDELIV, Me.lblUnitPrice, Me.lblDelivPort, Me.lblTotalPrice, Me.lblItemCode, Me.lblCostCode, Me.lblPriceCode, Me.lblGrandTotal, Me.txtGrandTotal, Me.lblFinishedPlan, Me.lblGenuineType, Me.lblGenuineStr})
        Me.PageHeader.Height = 1.417591!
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
        Me.lblShipName.Width = 7.874014!
        '
        'lblHeader
        '
        Me.lblHeader.Height = 0.2755906!
        Me.lblHeader.HyperLink = Nothing
        Me.lblHeader.Left = 0!
        Me.lblHeader.MultiLine = False
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Style = "font-family: Arial; font-size: 14.25pt; font-weight: bold; vertical-align: middle" & _
            "; white-space: nowrap; ddo-char-set: 0"
        Me.lblHeader.Text = "lblHeader"
        Me.lblHeader.Top = 0.4598426!
        Me.lblHeader.Width = 5.078741!
        '
        'lblPrintDate
        '
        Me.lblPrintDate.Height = 0.1968504!
        Me.lblPrintDate.HyperLink = Nothing
        Me.lblPrintDate.Left = 8.435431!
        Me.lblPrintDate.MultiLine = False
        Me.lblPrintDate.Name = "lblPrintDate"
        Me.lblPrintDate.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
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
        Me.lblCompany.MultiLine = False
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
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
        Me.lblSepa.Style = "font-family: Arial; font-size: 9pt; font-weight: bold; text-align: center; vertic" & _
            "al-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblSepa.Text = "-"
        Me.lblSepa.Top = 0.4251968!
        Me.lblSepa.Width = 0.2204723!
        '
        'lblPeriod
        '
        Me.lblPeriod.Height = 0.1770834!
        Me.lblPeriod.HyperLink = Nothing
        Me.lblPeriod.Left = 8.681103!
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblPeriod.Text = "Period : "
        Me.lblPeriod.Top = 0.4255906!
        Me.lblPeriod.Width = 0.5287342!
        '
        'txtPeriodFrom
        '
        Me.txtPeriodFrom.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPeriodFrom.Height = 0.1771653!
        Me.txtPeriodFrom.Left = 9.251181!
        Me.txtPeriodFrom.Name = "txtPeriodFrom"
        Me.txtPeriodFrom.Style = "font-family: Arial; font-size: 9pt; text-align: center; vertical-align: middle; " & _
            "white-space: nowrap; ddo-char-set: 0"
        Me.txtPeriodFrom.Text = "2010/12/25"
        Me.txtPeriodFrom.Top = 0.4255906!
        Me.txtPeriodFrom.Width = 0.7787403!
        '
        'txtPeriodTo
        '
        Me.txtPeriodTo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPeriodTo.Height = 0.1771653!
        Me.txtPeriodTo.Left = 10.24488!
        Me.txtPeriodTo.Name = "txtPeriodTo"
        Me.txtPeriodTo.Style = "font-family: Arial; font-size: 9pt; text-align: center; vertical-align: middle; " & _
            "white-space: nowrap; ddo-char-set: 0"
        Me.txtPeriodTo.Text = "2010/12/25"
        Me.txtPeriodTo.Top = 0.4251968!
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
        Me.lblCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCode.Text = "Code"
        Me.lblCode.Top = 0.8661417!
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
        Me.lblEquipment.MultiLine = False
        Me.lblEquipment.Name = "lblEquipment"
        Me.lblEquipment.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblEquipment.Text = "Equipment"
        Me.lblEquipment.Top = 0.8661417!
        Me.lblEquipment.Width = 3.307079!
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
        Me.lblParts.MultiLine = False
        Me.lblParts.Name = "lblParts"
        Me.lblParts.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblParts.Text = "Parts"
        Me.lblParts.Top = 1.141732!
        Me.lblParts.Width = 3.307079!
        '
        'lblPartsCode
        '
        Me.lblPartsCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Height = 0.2755905!
        Me.lblPartsCode.HyperLink = Nothing
        Me.lblPartsCode.Left = 3.937!
        Me.lblPartsCode.MultiLine = False
        Me.lblPartsCode.Name = "lblPartsCode"
        Me.lblPartsCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPartsCode.Text = "Part Code"
        Me.lblPartsCode.Top = 0.8660001!
        Me.lblPartsCode.Width = 1.384!
        '
        'lblDrawingNo
        '
        Me.lblDrawingNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Height = 0.2755905!
        Me.lblDrawingNo.HyperLink = Nothing
        Me.lblDrawingNo.Left = 3.937!
        Me.lblDrawingNo.MultiLine = False
        Me.lblDrawingNo.Name = "lblDrawingNo"
        Me.lblDrawingNo.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblDrawingNo.Text = "Drawing No."
        Me.lblDrawingNo.Top = 1.142!
        Me.lblDrawingNo.Width = 1.384!
        '
        'lblTMSA
        '
        Me.lblTMSA.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTMSA.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTMSA.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTMSA.Height = 0.2755905!
        Me.lblTMSA.HyperLink = Nothing
        Me.lblTMSA.Left = 5.472441!
        Me.lblTMSA.Name = "lblTMSA"
        Me.lblTMSA.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTMSA.Text = "TMSA"
        Me.lblTMSA.Top = 0.8661417!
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
        Me.lblUnit.Left = 5.472441!
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblUnit.Text = "Unit"
        Me.lblUnit.Top = 1.141732!
        Me.lblUnit.Width = 0.472441!
        '
        'lblWork
        '
        Me.lblWork.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblWork.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblWork.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblWork.Height = 0.2755905!
        Me.lblWork.HyperLink = Nothing
        Me.lblWork.Left = 5.944882!
        Me.lblWork.Name = "lblWork"
        Me.lblWork.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: c" & _
            "enter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblWork.Text = "Working"
        Me.lblWork.Top = 0.8661417!
        Me.lblWork.Width = 0.551181!
        '
        'lblSpare
        '
        Me.lblSpare.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSpare.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSpare.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSpare.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSpare.Height = 0.2755905!
        Me.lblSpare.HyperLink = Nothing
        Me.lblSpare.Left = 5.944882!
        Me.lblSpare.Name = "lblSpare"
        Me.lblSpare.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: c" & _
            "enter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblSpare.Text = "Standard"
        Me.lblSpare.Top = 1.141732!
        Me.lblSpare.Width = 0.551181!
        '
        'lblCSMDDate
        '
        Me.lblCSMDDate.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCSMDDate.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCSMDDate.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCSMDDate.Height = 0.2755905!
        Me.lblCSMDDate.HyperLink = Nothing
        Me.lblCSMDDate.Left = 6.496063!
        Me.lblCSMDDate.Name = "lblCSMDDate"
        Me.lblCSMDDate.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCSMDDate.Text = "Date"
        Me.lblCSMDDate.Top = 0.8661417!
        Me.lblCSMDDate.Width = 0.7874014!
        '
        'lblDELIV
        '
        Me.lblDELIV.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIV.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIV.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIV.Height = 0.2755905!
        Me.lblDELIV.HyperLink = Nothing
        Me.lblDELIV.Left = 7.283465!
        Me.lblDELIV.Name = "lblDELIV"
        Me.lblDELIV.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: c" & _
            "enter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblDELIV.Text = "Delivered"
        Me.lblDELIV.Top = 0.8661417!
        Me.lblDELIV.Width = 0.551181!
        '
        'lblUnitPrice
        '
        Me.lblUnitPrice.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnitPrice.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnitPrice.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnitPrice.Height = 0.2755905!
        Me.lblUnitPrice.HyperLink = Nothing
        Me.lblUnitPrice.Left = 7.834646!
        Me.lblUnitPrice.Name = "lblUnitPrice"
        Me.lblUnitPrice.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblUnitPrice.Text = "Unit Price"
        Me.lblUnitPrice.Top = 0.8661417!
        Me.lblUnitPrice.Width = 0.9842521!
        '
        'lblDelivPort
        '
        Me.lblDelivPort.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDelivPort.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDelivPort.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDelivPort.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDelivPort.Height = 0.2755905!
        Me.lblDelivPort.HyperLink = Nothing
        Me.lblDelivPort.Left = 6.496063!
        Me.lblDelivPort.Name = "lblDelivPort"
        Me.lblDelivPort.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblDelivPort.Text = "Delivered Port"
        Me.lblDelivPort.Top = 1.141732!
        Me.lblDelivPort.Width = 1.338583!
        '
        'lblTotalPrice
        '
        Me.lblTotalPrice.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalPrice.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalPrice.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalPrice.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalPrice.Height = 0.2755905!
        Me.lblTotalPrice.HyperLink = Nothing
        Me.lblTotalPrice.Left = 7.834646!
        Me.lblTotalPrice.Name = "lblTotalPrice"
        Me.lblTotalPrice.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTotalPrice.Text = "Total Price"
        Me.lblTotalPrice.Top = 1.141732!
        Me.lblTotalPrice.Width = 0.9842521!
        '
        'lblItemCode
        '
        Me.lblItemCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Height = 0.2755905!
        Me.lblItemCode.HyperLink = Nothing
        Me.lblItemCode.Left = 8.818898!
        Me.lblItemCode.Name = "lblItemCode"
        Me.lblItemCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblItemCode.Text = "Item Code"
        Me.lblItemCode.Top = 0.8661418!
        Me.lblItemCode.Width = 1.732283!
        '
        'lblCostCode
        '
        Me.lblCostCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Height = 0.5511811!
        Me.lblCostCode.HyperLink = Nothing
        Me.lblCostCode.Left = 10.55118!
        Me.lblCostCode.Name = "lblCostCode"
        Me.lblCostCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblCostCode.Text = "Cost" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Code"
        Me.lblCostCode.Top = 0.8661417!
        Me.lblCostCode.Width = 0.472441!
        '
        'lblPriceCode
        '
        Me.lblPriceCode.Height = 0.1770834!
        Me.lblPriceCode.HyperLink = Nothing
        Me.lblPriceCode.Left = 5.905512!
        Me.lblPriceCode.Name = "lblPriceCode"
        Me.lblPriceCode.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblPriceCode.Text = "(US$)"
        Me.lblPriceCode.Top = 0.6200788!
        Me.lblPriceCode.Width = 2.660236!
        '
        'lblGrandTotal
        '
        Me.lblGrandTotal.Height = 0.1771654!
        Me.lblGrandTotal.HyperLink = Nothing
        Me.lblGrandTotal.Left = 6.496063!
        Me.lblGrandTotal.Name = "lblGrandTotal"
        Me.lblGrandTotal.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; w" & _
            "hite-space: nowrap; ddo-char-set: 0"
        Me.lblGrandTotal.Text = "Grand Total (US$) :"
        Me.lblGrandTotal.Top = 0.6248032!
        Me.lblGrandTotal.Width = 2.7063!
        '
        'txtGrandTotal
        '
        Me.txtGrandTotal.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGrandTotal.Height = 0.1771653!
        Me.txtGrandTotal.Left = 9.24095!
        Me.txtGrandTotal.Name = "txtGrandTotal"
        Me.txtGrandTotal.OutputFormat = resources.GetString("txtGrandTotal.OutputFormat")
        Me.txtGrandTotal.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-" & _
            "char-set: 0"
        Me.txtGrandTotal.Text = Nothing
        Me.txtGrandTotal.Top = 0.6350394!
        Me.txtGrandTotal.Width = 1.782678!
        '
        'lblFinishedPlan
        '
        Me.lblFinishedPlan.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblFinishedPlan.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblFinishedPlan.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblFinishedPlan.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblFinishedPlan.Height = 0.2755905!
        Me.lblFinishedPlan.HyperLink = Nothing
        Me.lblFinishedPlan.Left = 8.818898!
        Me.lblFinishedPlan.Name = "lblFinishedPlan"
        Me.lblFinishedPlan.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblFinishedPlan.Text = "Finished Plan"
        Me.lblFinishedPlan.Top = 1.141732!
        Me.lblFinishedPlan.Width = 1.732284!
        '
        'lblGenuineType
        '
        Me.lblGenuineType.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblGenuineType.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblGenuineType.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblGenuineType.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblGenuineType.Height = 0.551181!
        Me.lblGenuineType.HyperLink = Nothing
        Me.lblGenuineType.Left = 5.321!
        Me.lblGenuineType.Name = "lblGenuineType"
        Me.lblGenuineType.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblGenuineType.Text = "G"
        Me.lblGenuineType.Top = 0.8660001!
        Me.lblGenuineType.Width = 0.151!
        '
        'lblGenuineStr
        '
        Me.lblGenuineStr.Height = 0.1968504!
        Me.lblGenuineStr.HyperLink = Nothing
        Me.lblGenuineStr.Left = 5.343!
        Me.lblGenuineStr.MultiLine = False
        Me.lblGenuineStr.Name = "lblGenuineStr"
        Me.lblGenuineStr.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: normal" & _
            "; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblGenuineStr.Text = "G :○Genuine ●Generic"
        Me.lblGenuineStr.Top = 0.6390001!
        Me.lblGenuineStr.Width = 1.846!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtEquipment, Me.txtUnitPrice, Me.txtEquipment_Name, Me.txtParts, Me.txtParts_Name, Me.txtParts_Code, Me.txtDrawing_No, Me.txtTMSA, Me.txtUnit, Me.txtWork, Me.txtSpare, Me.txtDELIVDate, Me.txtDELIV, Me.txtDelivPort, Me.txtDummy2, Me.txtTotalPrice, Me.txtItem_Code, Me.txtCost_Code, Me.txtFinishedPlan, Me.txtGenuineType})
        Me.Detail.Height = 0.394!
        Me.Detail.KeepTogether = True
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
        Me.txtEquipment.MultiLine = False
        Me.txtEquipment.Name = "txtEquipment"
        Me.txtEquipment.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtEquipment.Text = Nothing
        Me.txtEquipment.Top = 0!
        Me.txtEquipment.Width = 0.6299213!
        '
        'txtUnitPrice
        '
        Me.txtUnitPrice.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnitPrice.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnitPrice.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnitPrice.DataField = "UNITPRICE"
        Me.txtUnitPrice.Height = 0.1968504!
        Me.txtUnitPrice.Left = 7.834646!
        Me.txtUnitPrice.Name = "txtUnitPrice"
        Me.txtUnitPrice.OutputFormat = resources.GetString("txtUnitPrice.OutputFormat")
        Me.txtUnitPrice.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: righ" & _
            "t; vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtUnitPrice.Text = Nothing
        Me.txtUnitPrice.Top = 0!
        Me.txtUnitPrice.Width = 0.9842521!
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
        Me.txtEquipment_Name.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "top; white-space: inherit; ddo-char-set: 0"
        Me.txtEquipment_Name.Text = Nothing
        Me.txtEquipment_Name.Top = 0!
        Me.txtEquipment_Name.Width = 3.307079!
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
        Me.txtParts.MultiLine = False
        Me.txtParts.Name = "txtParts"
        Me.txtParts.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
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
        Me.txtParts_Name.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "top; white-space: inherit; ddo-char-set: 0"
        Me.txtParts_Name.Text = Nothing
        Me.txtParts_Name.Top = 0.1968504!
        Me.txtParts_Name.Width = 3.307079!
        '
        'txtParts_Code
        '
        Me.txtParts_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.DataField = "Parts_Code"
        Me.txtParts_Code.Height = 0.1968504!
        Me.txtParts_Code.Left = 3.937!
        Me.txtParts_Code.Name = "txtParts_Code"
        Me.txtParts_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "top; white-space: inherit; ddo-char-set: 0"
        Me.txtParts_Code.Text = Nothing
        Me.txtParts_Code.Top = 0!
        Me.txtParts_Code.Width = 1.384!
        '
        'txtDrawing_No
        '
        Me.txtDrawing_No.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.DataField = "Drawing_No"
        Me.txtDrawing_No.Height = 0.1968504!
        Me.txtDrawing_No.Left = 3.937!
        Me.txtDrawing_No.Name = "txtDrawing_No"
        Me.txtDrawing_No.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "top; white-space: inherit; ddo-char-set: 0"
        Me.txtDrawing_No.Text = Nothing
        Me.txtDrawing_No.Top = 0.197!
        Me.txtDrawing_No.Width = 1.384!
        '
        'txtTMSA
        '
        Me.txtTMSA.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTMSA.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTMSA.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTMSA.DataField = "TMSA"
        Me.txtTMSA.Height = 0.1968504!
        Me.txtTMSA.Left = 5.472441!
        Me.txtTMSA.Name = "txtTMSA"
        Me.txtTMSA.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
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
        Me.txtUnit.Left = 5.472441!
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "middle; white-space: nowrap; ddo-char-set: 0"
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
        Me.txtWork.Left = 5.944882!
        Me.txtWork.MultiLine = False
        Me.txtWork.Name = "txtWork"
        Me.txtWork.OutputFormat = resources.GetString("txtWork.OutputFormat")
        Me.txtWork.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v" & _
            "ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtWork.Text = Nothing
        Me.txtWork.Top = 0!
        Me.txtWork.Width = 0.551181!
        '
        'txtSpare
        '
        Me.txtSpare.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.DataField = "Spare"
        Me.txtSpare.Height = 0.1968504!
        Me.txtSpare.Left = 5.944882!
        Me.txtSpare.MultiLine = False
        Me.txtSpare.Name = "txtSpare"
        Me.txtSpare.OutputFormat = resources.GetString("txtSpare.OutputFormat")
        Me.txtSpare.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v" & _
            "ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtSpare.Text = Nothing
        Me.txtSpare.Top = 0.1968504!
        Me.txtSpare.Width = 0.551181!
        '
        'txtDELIVDate
        '
        Me.txtDELIVDate.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVDate.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVDate.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVDate.DataField = "DELIVDate"
        Me.txtDELIVDate.Height = 0.1968504!
        Me.txtDELIVDate.Left = 6.496063!
        Me.txtDELIVDate.MultiLine = False
        Me.txtDELIVDate.Name = "txtDELIVDate"
        Me.txtDELIVDate.OutputFormat = resources.GetString("txtDELIVDate.OutputFormat")
        Me.txtDELIVDate.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtDELIVDate.Text = Nothing
        Me.txtDELIVDate.Top = 0!
        Me.txtDELIVDate.Width = 0.7874021!
        '
        'txtDELIV
        '
        Me.txtDELIV.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIV.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIV.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIV.DataField = "DELIV"
        Me.txtDELIV.Height = 0.1968504!
        Me.txtDELIV.Left = 7.283465!
        Me.txtDELIV.MultiLine = False
        Me.txtDELIV.Name = "txtDELIV"
        Me.txtDELIV.OutputFormat = resources.GetString("txtDELIV.OutputFormat")
        Me.txtDELIV.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v" & _
            "ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtDELIV.Text = Nothing
        Me.txtDELIV.Top = 0!
        Me.txtDELIV.Width = 0.551181!
        '
        'txtDelivPort
        '
        Me.txtDelivPort.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDelivPort.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDelivPort.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDelivPort.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDelivPort.DataField = "DELIVPORT"
        Me.txtDelivPort.Height = 0.1968504!
        Me.txtDelivPort.Left = 6.496063!
        Me.txtDelivPort.Name = "txtDelivPort"
        Me.txtDelivPort.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left" & _
            "; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.txtDelivPort.Text = Nothing
        Me.txtDelivPort.Top = 0.1968504!
        Me.txtDelivPort.Width = 1.338583!
        '
        'txtDummy2
        '
        Me.txtDummy2.Height = 0.1968504!
        Me.txtDummy2.Left = 10.55118!
        Me.txtDummy2.Name = "txtDummy2"
        Me.txtDummy2.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;" & _
            " ddo-char-set: 0"
        Me.txtDummy2.Text = Nothing
        Me.txtDummy2.Top = 0.1968504!
        Me.txtDummy2.Width = 0.472441!
        '
        'txtTotalPrice
        '
        Me.txtTotalPrice.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalPrice.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalPrice.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalPrice.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalPrice.DataField = "TOTALPRICE"
        Me.txtTotalPrice.Height = 0.1968504!
        Me.txtTotalPrice.Left = 7.834646!
        Me.txtTotalPrice.Name = "txtTotalPrice"
        Me.txtTotalPrice.OutputFormat = resources.GetString("txtTotalPrice.OutputFormat")
        Me.txtTotalPrice.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: righ" & _
            "t; vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtTotalPrice.Text = Nothing
        Me.txtTotalPrice.Top = 0.1968504!
        Me.txtTotalPrice.Width = 0.9842521!
        '
        'txtItem_Code
        '
        Me.txtItem_Code.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.DataField = "Item_Code"
        Me.txtItem_Code.Height = 0.1968504!
        Me.txtItem_Code.Left = 8.818895!
        Me.txtItem_Code.Name = "txtItem_Code"
        Me.txtItem_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "top; white-space: inherit; ddo-char-set: 0"
        Me.txtItem_Code.Text = Nothing
        Me.txtItem_Code.Top = 0!
        Me.txtItem_Code.Width = 1.742519!
        '
        'txtCost_Code
        '
        Me.txtCost_Code.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCost_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCost_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCost_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCost_Code.CanGrow = False
        Me.txtCost_Code.DataField = "Cost_Code"
        Me.txtCost_Code.Height = 0.1968504!
        Me.txtCost_Code.Left = 10.55118!
        Me.txtCost_Code.Name = "txtCost_Code"
        Me.txtCost_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left;" & _
            " vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtCost_Code.Text = Nothing
        Me.txtCost_Code.Top = 0!
        Me.txtCost_Code.Width = 0.472441!
        '
        'txtFinishedPlan
        '
        Me.txtFinishedPlan.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFinishedPlan.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFinishedPlan.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFinishedPlan.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFinishedPlan.DataField = "FinishedPlan"
        Me.txtFinishedPlan.Height = 0.1968504!
        Me.txtFinishedPlan.Left = 8.818898!
        Me.txtFinishedPlan.Name = "txtFinishedPlan"
        Me.txtFinishedPlan.OutputFormat = resources.GetString("txtFinishedPlan.OutputFormat")
        Me.txtFinishedPlan.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left" & _
            "; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.txtFinishedPlan.Text = Nothing
        Me.txtFinishedPlan.Top = 0.1968504!
        Me.txtFinishedPlan.Width = 1.732284!
        '
        'txtGenuineType
        '
        Me.txtGenuineType.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGenuineType.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGenuineType.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGenuineType.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGenuineType.DataField = "GenuineType"
        Me.txtGenuineType.Height = 0.394!
        Me.txtGenuineType.Left = 5.321!
        Me.txtGenuineType.MultiLine = False
        Me.txtGenuineType.Name = "txtGenuineType"
        Me.txtGenuineType.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: cent" & _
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
        Me.lblLorrora.MultiLine = False
        Me.lblLorrora.Name = "lblLorrora"
        Me.lblLorrora.Style = "background-color: White; color: Silver; font-family: Arial; font-size: 9pt; font-" & _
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
        Me.Label1.MultiLine = False
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: bold; te" & _
            "xt-align: center; text-justify: auto; vertical-align: middle; white-space: nowr" & _
            "ap; ddo-char-set: 0"
        Me.Label1.Text = "-"
        Me.Label1.Top = 0.0393697!
        Me.Label1.Width = 0.1181107!
        '
        'lblPAGE
        '
        Me.lblPAGE.Height = 0.1574804!
        Me.lblPAGE.HyperLink = Nothing
        Me.lblPAGE.Left = 5.236221!
        Me.lblPAGE.MultiLine = False
        Me.lblPAGE.Name = "lblPAGE"
        Me.lblPAGE.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: center; t" & _
            "ext-justify: auto; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPAGE.Text = "999999"
        Me.lblPAGE.Top = 0.0393697!
        Me.lblPAGE.Width = 0.5511808!
        '
        'Label2
        '
        Me.Label2.Height = 0.1574803!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 5.787402!
        Me.Label2.MultiLine = False
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: bold; te" & _
            "xt-align: center; text-justify: auto; vertical-align: middle; white-space: nowr" & _
            "ap; ddo-char-set: 0"
        Me.Label2.Text = "-"
        Me.Label2.Top = 0.0393697!
        Me.Label2.Width = 0.1181102!
        '
        'arHistoryDELIV
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 11.08268!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; " & _
                    "color: Black; font-family: MS UI Gothic; ddo-char-set: 128", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 14pt; font-weight: bold", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSepa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPeriodFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPeriodTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEquipment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPartsCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblWork, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSpare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCSMDDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDELIV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnitPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDelivPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTotalPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCostCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPriceCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGrandTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGrandTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFinishedPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGenuineType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGenuineStr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnitPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTMSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWork, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSpare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDELIVDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDELIV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDelivPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItem_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCost_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFinishedPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenuineType, System.ComponentModel.ISupportInitialize).EndInit()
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
    Private WithEvents lblCSMDDate As DataDynamics.ActiveReports.Label
    Private WithEvents lblDELIV As DataDynamics.ActiveReports.Label
    Private WithEvents lblUnitPrice As DataDynamics.ActiveReports.Label
    Private WithEvents lblDelivPort As DataDynamics.ActiveReports.Label
    Private WithEvents lblItemCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblCostCode As DataDynamics.ActiveReports.Label
    Private WithEvents txtEquipment As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtUnitPrice As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtEquipment_Name As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts_Name As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDrawing_No As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTMSA As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtUnit As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtWork As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtSpare As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDELIVDate As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDELIV As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDelivPort As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDummy2 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtItem_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtCost_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblLorrora As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents lblTotalPrice As DataDynamics.ActiveReports.Label
    Private WithEvents txtTotalPrice As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblPriceCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblGrandTotal As DataDynamics.ActiveReports.Label
    Private WithEvents txtGrandTotal As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtFinishedPlan As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblFinishedPlan As DataDynamics.ActiveReports.Label
    Private WithEvents lblGenuineType As DataDynamics.ActiveReports.Label
    Private WithEvents txtGenuineType As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblGenuineStr As DataDynamics.ActiveReports.Label
End Class
