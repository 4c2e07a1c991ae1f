<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class arAnnualReport2
    Inherits DataDynamics.ActiveReports.ActiveReport

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Active Reports Designer
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    '注意: 以下のプロシージャは Active Reports Designer で必要です。
    'Active Reports Designer を使用して変更できます。  
    'コード エディタを使って修正しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arAnnualReport2))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
        Me.lblShipName = New DataDynamics.ActiveReports.Label
        Me.lblHeader = New DataDynamics.ActiveReports.Label
        Me.lblPrintDate = New DataDynamics.ActiveReports.Label
        Me.lblCompany = New DataDynamics.ActiveReports.Label
        Me.lblCurrency = New DataDynamics.ActiveReports.Label
        Me.lblCode = New DataDynamics.ActiveReports.Label
        Me.lblEquipment = New DataDynamics.ActiveReports.Label
        Me.lblParts = New DataDynamics.ActiveReports.Label
        Me.lblPartsCode = New DataDynamics.ActiveReports.Label
        Me.lblDrawingNo = New DataDynamics.ActiveReports.Label
        Me.lblTMSA = New DataDynamics.ActiveReports.Label
        Me.lblUnit = New DataDynamics.ActiveReports.Label
        Me.lblWork = New DataDynamics.ActiveReports.Label
        Me.lblSpare = New DataDynamics.ActiveReports.Label
        Me.lblONHND = New DataDynamics.ActiveReports.Label
        Me.lblTotal = New DataDynamics.ActiveReports.Label
        Me.lblONODR = New DataDynamics.ActiveReports.Label
        Me.lblRemarks = New DataDynamics.ActiveReports.Label
        Me.lblItemCode = New DataDynamics.ActiveReports.Label
        Me.lblCostCode = New DataDynamics.ActiveReports.Label
        Me.lblPrice = New DataDynamics.ActiveReports.Label
        Me.lblStore = New DataDynamics.ActiveReports.Label
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.txtDummy3 = New DataDynamics.ActiveReports.TextBox
        Me.txtEquipment = New DataDynamics.ActiveReports.TextBox
        Me.txtDummy1 = New DataDynamics.ActiveReports.TextBox
        Me.txtEquipment_Name = New DataDynamics.ActiveReports.TextBox
        Me.txtParts = New DataDynamics.ActiveReports.TextBox
        Me.txtParts_Name = New DataDynamics.ActiveReports.TextBox
        Me.txtParts_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtDrawing_No = New DataDynamics.ActiveReports.TextBox
        Me.txtTMSA = New DataDynamics.ActiveReports.TextBox
        Me.txtUnit = New DataDynamics.ActiveReports.TextBox
        Me.txtWork = New DataDynamics.ActiveReports.TextBox
        Me.txtSpare = New DataDynamics.ActiveReports.TextBox
        Me.txtONHND = New DataDynamics.ActiveReports.TextBox
        Me.txtONODR = New DataDynamics.ActiveReports.TextBox
        Me.txtREQD = New DataDynamics.ActiveReports.TextBox
        Me.txtDummy2 = New DataDynamics.ActiveReports.TextBox
        Me.txtItem_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtCost_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtPrice = New DataDynamics.ActiveReports.TextBox
        Me.txtStoreCode = New DataDynamics.ActiveReports.TextBox
        Me.txtStoreName = New DataDynamics.ActiveReports.TextBox
        Me.txtRemarks = New DataDynamics.ActiveReports.TextBox
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.lblLorrora = New DataDynamics.ActiveReports.Label
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.lblPAGE = New DataDynamics.ActiveReports.Label
        Me.Label2 = New DataDynamics.ActiveReports.Label
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPartsCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblWork, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSpare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblONHND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblONODR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCostCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTMSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWork, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSpare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtONHND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtONODR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtREQD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItem_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCost_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStoreCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStoreName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany, Me.lblCurrency, Me.lblCode, Me.lblEquipment, Me.lblParts, Me.lblPartsCode, Me.lblDrawingNo, Me.lblTMSA, Me.lblUnit, Me.lblWork, Me.lblSpare, Me.lblONHND, Me.lblTotal, Me.lblONODR, Me.lblRemarks, Me.lblItemCode, Me.lblCostCode, Me.lblPrice, Me.lblStore})
        Me.PageHeader.Height = 1.326935!
        Me.PageHeader.Name = "PageHeader"
        '
        'lblShipName
        '
        Me.lblShipName.Height = 0.1968504!
        Me.lblShipName.HyperLink = Nothing
        Me.lblShipName.Left = 0.0!
        Me.lblShipName.MultiLine = False
        Me.lblShipName.Name = "lblShipName"
        Me.lblShipName.Style = "font-family: Arial; font-size: 9.75pt; vertical-align: middle; white-space: nowrap" & _
            "; ddo-char-set: 0"
        Me.lblShipName.Text = "lblShipName"
        Me.lblShipName.Top = 0.0!
        Me.lblShipName.Width = 7.874014!
        '
        'lblHeader
        '
        Me.lblHeader.Height = 0.2755906!
        Me.lblHeader.HyperLink = Nothing
        Me.lblHeader.Left = 0.0!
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
        Me.lblPrintDate.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; wh" & _
            "ite-space: nowrap; ddo-char-set: 0"
        Me.lblPrintDate.Text = "lblPrintDate"
        Me.lblPrintDate.Top = 0.0!
        Me.lblPrintDate.Width = 2.598428!
        '
        'lblCompany
        '
        Me.lblCompany.Height = 0.1968504!
        Me.lblCompany.HyperLink = Nothing
        Me.lblCompany.Left = 7.047243!
        Me.lblCompany.MultiLine = False
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; wh" & _
            "ite-space: nowrap; ddo-char-set: 0"
        Me.lblCompany.Text = "lblCompany"
        Me.lblCompany.Top = 0.1968504!
        Me.lblCompany.Width = 3.976379!
        '
        'lblCurrency
        '
        Me.lblCurrency.Height = 0.1771654!
        Me.lblCurrency.HyperLink = Nothing
        Me.lblCurrency.Left = 7.684253!
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; wh" & _
            "ite-space: nowrap; ddo-char-set: 0"
        Me.lblCurrency.Text = "(US$)"
        Me.lblCurrency.Top = 0.5582678!
        Me.lblCurrency.Width = 2.156694!
        '
        'lblCode
        '
        Me.lblCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Height = 0.5511811!
        Me.lblCode.HyperLink = Nothing
        Me.lblCode.Left = 0.0!
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCode.Text = "Code"
        Me.lblCode.Top = 0.7814961!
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
        Me.lblEquipment.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblEquipment.Text = "Equipment"
        Me.lblEquipment.Top = 0.7874016!
        Me.lblEquipment.Width = 2.992126!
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
        Me.lblParts.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblParts.Text = "Parts"
        Me.lblParts.Top = 1.062992!
        Me.lblParts.Width = 2.992126!
        '
        'lblPartsCode
        '
        Me.lblPartsCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Height = 0.2755905!
        Me.lblPartsCode.HyperLink = Nothing
        Me.lblPartsCode.Left = 3.622047!
        Me.lblPartsCode.MultiLine = False
        Me.lblPartsCode.Name = "lblPartsCode"
        Me.lblPartsCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPartsCode.Text = "Part Code"
        Me.lblPartsCode.Top = 0.7874016!
        Me.lblPartsCode.Width = 1.377953!
        '
        'lblDrawingNo
        '
        Me.lblDrawingNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Height = 0.2755905!
        Me.lblDrawingNo.HyperLink = Nothing
        Me.lblDrawingNo.Left = 3.622046!
        Me.lblDrawingNo.MultiLine = False
        Me.lblDrawingNo.Name = "lblDrawingNo"
        Me.lblDrawingNo.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblDrawingNo.Text = "Drawing No."
        Me.lblDrawingNo.Top = 1.062992!
        Me.lblDrawingNo.Width = 1.377953!
        '
        'lblTMSA
        '
        Me.lblTMSA.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTMSA.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTMSA.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTMSA.Height = 0.2755905!
        Me.lblTMSA.HyperLink = Nothing
        Me.lblTMSA.Left = 5.0!
        Me.lblTMSA.Name = "lblTMSA"
        Me.lblTMSA.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTMSA.Text = "TMSA"
        Me.lblTMSA.Top = 0.7874016!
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
        Me.lblUnit.Left = 5.0!
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblUnit.Text = "Unit"
        Me.lblUnit.Top = 1.062992!
        Me.lblUnit.Width = 0.472441!
        '
        'lblWork
        '
        Me.lblWork.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblWork.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblWork.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblWork.Height = 0.2755905!
        Me.lblWork.HyperLink = Nothing
        Me.lblWork.Left = 5.472442!
        Me.lblWork.Name = "lblWork"
        Me.lblWork.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
            "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblWork.Text = "Working"
        Me.lblWork.Top = 0.7874016!
        Me.lblWork.Width = 0.5511811!
        '
        'lblSpare
        '
        Me.lblSpare.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSpare.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSpare.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSpare.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSpare.Height = 0.2755905!
        Me.lblSpare.HyperLink = Nothing
        Me.lblSpare.Left = 5.472442!
        Me.lblSpare.Name = "lblSpare"
        Me.lblSpare.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
            "nter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblSpare.Text = "Standard"
        Me.lblSpare.Top = 1.062992!
        Me.lblSpare.Width = 0.5511811!
        '
        'lblONHND
        '
        Me.lblONHND.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Height = 0.2755905!
        Me.lblONHND.HyperLink = Nothing
        Me.lblONHND.Left = 6.023623!
        Me.lblONHND.Name = "lblONHND"
        Me.lblONHND.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
            "nter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblONHND.Text = "Spare R.O.B."
        Me.lblONHND.Top = 0.7874016!
        Me.lblONHND.Width = 0.5511811!
        '
        'lblTotal
        '
        Me.lblTotal.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotal.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotal.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotal.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotal.Height = 0.5511811!
        Me.lblTotal.HyperLink = Nothing
        Me.lblTotal.Left = 6.574804!
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
            "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTotal.Text = "Required"
        Me.lblTotal.Top = 0.7874016!
        Me.lblTotal.Width = 0.5511811!
        '
        'lblONODR
        '
        Me.lblONODR.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONODR.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONODR.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONODR.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONODR.Height = 0.2755905!
        Me.lblONODR.HyperLink = Nothing
        Me.lblONODR.Left = 6.023623!
        Me.lblONODR.Name = "lblONODR"
        Me.lblONODR.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
            "nter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblONODR.Text = "On Order"
        Me.lblONODR.Top = 1.062992!
        Me.lblONODR.Width = 0.5511811!
        '
        'lblRemarks
        '
        Me.lblRemarks.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRemarks.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRemarks.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRemarks.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRemarks.Height = 0.5511811!
        Me.lblRemarks.HyperLink = Nothing
        Me.lblRemarks.Left = 9.840945!
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblRemarks.Text = "Remarks"
        Me.lblRemarks.Top = 0.7874016!
        Me.lblRemarks.Width = 1.182678!
        '
        'lblItemCode
        '
        Me.lblItemCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Height = 0.5511811!
        Me.lblItemCode.HyperLink = Nothing
        Me.lblItemCode.Left = 7.12441!
        Me.lblItemCode.Name = "lblItemCode"
        Me.lblItemCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblItemCode.Text = "Item Code"
        Me.lblItemCode.Top = 0.7874016!
        Me.lblItemCode.Width = 1.259843!
        '
        'lblCostCode
        '
        Me.lblCostCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Height = 0.5511811!
        Me.lblCostCode.HyperLink = Nothing
        Me.lblCostCode.Left = 8.384252!
        Me.lblCostCode.Name = "lblCostCode"
        Me.lblCostCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCostCode.Text = "Cost" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Code"
        Me.lblCostCode.Top = 0.7874016!
        Me.lblCostCode.Width = 0.472441!
        '
        'lblPrice
        '
        Me.lblPrice.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPrice.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPrice.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPrice.Height = 0.2755905!
        Me.lblPrice.HyperLink = Nothing
        Me.lblPrice.Left = 8.856688!
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPrice.Text = "Price"
        Me.lblPrice.Top = 0.7874016!
        Me.lblPrice.Width = 0.9842521!
        '
        'lblStore
        '
        Me.lblStore.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStore.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStore.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStore.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStore.Height = 0.2755905!
        Me.lblStore.HyperLink = Nothing
        Me.lblStore.Left = 8.856688!
        Me.lblStore.Name = "lblStore"
        Me.lblStore.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblStore.Text = "Store"
        Me.lblStore.Top = 1.062992!
        Me.lblStore.Width = 0.9842569!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtDummy3, Me.txtEquipment, Me.txtDummy1, Me.txtEquipment_Name, Me.txtParts, Me.txtParts_Name, Me.txtParts_Code, Me.txtDrawing_No, Me.txtTMSA, Me.txtUnit, Me.txtWork, Me.txtSpare, Me.txtONHND, Me.txtONODR, Me.txtREQD, Me.txtDummy2, Me.txtItem_Code, Me.txtCost_Code, Me.txtPrice, Me.txtStoreCode, Me.txtStoreName, Me.txtRemarks})
        Me.Detail.Height = 0.3937008!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txtDummy3
        '
        Me.txtDummy3.Height = 0.1968504!
        Me.txtDummy3.Left = 9.840945!
        Me.txtDummy3.Name = "txtDummy3"
        Me.txtDummy3.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;" & _
            " ddo-char-set: 0"
        Me.txtDummy3.Text = Nothing
        Me.txtDummy3.Top = 0.1968504!
        Me.txtDummy3.Width = 1.182678!
        '
        'txtEquipment
        '
        Me.txtEquipment.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment.DataField = "Equipment"
        Me.txtEquipment.Height = 0.1968504!
        Me.txtEquipment.Left = 0.0!
        Me.txtEquipment.MultiLine = False
        Me.txtEquipment.Name = "txtEquipment"
        Me.txtEquipment.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: m" & _
            "iddle; white-space: nowrap; ddo-char-set: 0"
        Me.txtEquipment.Text = Nothing
        Me.txtEquipment.Top = 0.0!
        Me.txtEquipment.Width = 0.6299213!
        '
        'txtDummy1
        '
        Me.txtDummy1.Height = 0.1968504!
        Me.txtDummy1.Left = 7.12599!
        Me.txtDummy1.Name = "txtDummy1"
        Me.txtDummy1.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;" & _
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
        Me.txtEquipment_Name.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtEquipment_Name.Text = Nothing
        Me.txtEquipment_Name.Top = 0.0!
        Me.txtEquipment_Name.Width = 2.992126!
        '
        'txtParts
        '
        Me.txtParts.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtParts.DataField = "Parts"
        Me.txtParts.Height = 0.1968504!
        Me.txtParts.Left = 0.0!
        Me.txtParts.MultiLine = False
        Me.txtParts.Name = "txtParts"
        Me.txtParts.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: m" & _
            "iddle; white-space: nowrap; ddo-char-set: 0"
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
        Me.txtParts_Name.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtParts_Name.Text = Nothing
        Me.txtParts_Name.Top = 0.1968504!
        Me.txtParts_Name.Width = 2.992126!
        '
        'txtParts_Code
        '
        Me.txtParts_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.DataField = "Parts_Code"
        Me.txtParts_Code.Height = 0.1968504!
        Me.txtParts_Code.Left = 3.622047!
        Me.txtParts_Code.Name = "txtParts_Code"
        Me.txtParts_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtParts_Code.Text = Nothing
        Me.txtParts_Code.Top = 0.0!
        Me.txtParts_Code.Width = 1.377953!
        '
        'txtDrawing_No
        '
        Me.txtDrawing_No.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.DataField = "Drawing_No"
        Me.txtDrawing_No.Height = 0.1968504!
        Me.txtDrawing_No.Left = 3.622047!
        Me.txtDrawing_No.Name = "txtDrawing_No"
        Me.txtDrawing_No.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtDrawing_No.Text = Nothing
        Me.txtDrawing_No.Top = 0.1968504!
        Me.txtDrawing_No.Width = 1.377953!
        '
        'txtTMSA
        '
        Me.txtTMSA.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTMSA.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTMSA.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTMSA.DataField = "TMSA"
        Me.txtTMSA.Height = 0.1968504!
        Me.txtTMSA.Left = 5.0!
        Me.txtTMSA.Name = "txtTMSA"
        Me.txtTMSA.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: m" & _
            "iddle; white-space: nowrap; ddo-char-set: 0"
        Me.txtTMSA.Text = Nothing
        Me.txtTMSA.Top = 0.0!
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
        Me.txtUnit.Left = 5.0!
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: m" & _
            "iddle; white-space: nowrap; ddo-char-set: 0"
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
        Me.txtWork.Left = 5.472442!
        Me.txtWork.MultiLine = False
        Me.txtWork.Name = "txtWork"
        Me.txtWork.OutputFormat = resources.GetString("txtWork.OutputFormat")
        Me.txtWork.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; ve" & _
            "rtical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtWork.Text = Nothing
        Me.txtWork.Top = 0.0!
        Me.txtWork.Width = 0.5511811!
        '
        'txtSpare
        '
        Me.txtSpare.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtSpare.DataField = "Spare"
        Me.txtSpare.Height = 0.1968504!
        Me.txtSpare.Left = 5.472442!
        Me.txtSpare.MultiLine = False
        Me.txtSpare.Name = "txtSpare"
        Me.txtSpare.OutputFormat = resources.GetString("txtSpare.OutputFormat")
        Me.txtSpare.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; ve" & _
            "rtical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtSpare.Text = Nothing
        Me.txtSpare.Top = 0.1968504!
        Me.txtSpare.Width = 0.5511811!
        '
        'txtONHND
        '
        Me.txtONHND.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHND.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHND.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHND.CanGrow = False
        Me.txtONHND.DataField = "ONHND"
        Me.txtONHND.Height = 0.1968504!
        Me.txtONHND.Left = 6.023623!
        Me.txtONHND.MultiLine = False
        Me.txtONHND.Name = "txtONHND"
        Me.txtONHND.OutputFormat = resources.GetString("txtONHND.OutputFormat")
        Me.txtONHND.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" & _
            " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtONHND.Text = Nothing
        Me.txtONHND.Top = 0.0!
        Me.txtONHND.Width = 0.5511811!
        '
        'txtONODR
        '
        Me.txtONODR.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONODR.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONODR.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONODR.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONODR.CanGrow = False
        Me.txtONODR.DataField = "ONORDR"
        Me.txtONODR.Height = 0.1968504!
        Me.txtONODR.Left = 6.023623!
        Me.txtONODR.MultiLine = False
        Me.txtONODR.Name = "txtONODR"
        Me.txtONODR.OutputFormat = resources.GetString("txtONODR.OutputFormat")
        Me.txtONODR.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; ve" & _
            "rtical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtONODR.Text = Nothing
        Me.txtONODR.Top = 0.1968504!
        Me.txtONODR.Width = 0.5511811!
        '
        'txtREQD
        '
        Me.txtREQD.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQD.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQD.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQD.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQD.DataField = "REQD"
        Me.txtREQD.Height = 0.3937008!
        Me.txtREQD.Left = 6.574804!
        Me.txtREQD.Name = "txtREQD"
        Me.txtREQD.OutputFormat = resources.GetString("txtREQD.OutputFormat")
        Me.txtREQD.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; ve" & _
            "rtical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.txtREQD.Text = Nothing
        Me.txtREQD.Top = 0.0!
        Me.txtREQD.Width = 0.5511811!
        '
        'txtDummy2
        '
        Me.txtDummy2.Height = 0.1968504!
        Me.txtDummy2.Left = 8.385831!
        Me.txtDummy2.Name = "txtDummy2"
        Me.txtDummy2.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;" & _
            " ddo-char-set: 0"
        Me.txtDummy2.Text = Nothing
        Me.txtDummy2.Top = 0.1968504!
        Me.txtDummy2.Width = 0.472441!
        '
        'txtItem_Code
        '
        Me.txtItem_Code.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.DataField = "Item_Code"
        Me.txtItem_Code.Height = 0.1968504!
        Me.txtItem_Code.Left = 7.12599!
        Me.txtItem_Code.Name = "txtItem_Code"
        Me.txtItem_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtItem_Code.Text = Nothing
        Me.txtItem_Code.Top = 0.0!
        Me.txtItem_Code.Width = 1.259843!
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
        Me.txtCost_Code.Left = 8.385831!
        Me.txtCost_Code.Name = "txtCost_Code"
        Me.txtCost_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left;" & _
            " vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtCost_Code.Text = Nothing
        Me.txtCost_Code.Top = 0.0!
        Me.txtCost_Code.Width = 0.472441!
        '
        'txtPrice
        '
        Me.txtPrice.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPrice.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPrice.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPrice.DataField = "PRICE"
        Me.txtPrice.Height = 0.1968504!
        Me.txtPrice.Left = 8.858269!
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.OutputFormat = resources.GetString("txtPrice.OutputFormat")
        Me.txtPrice.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" & _
            " vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtPrice.Text = Nothing
        Me.txtPrice.Top = 0.0!
        Me.txtPrice.Width = 0.9842521!
        '
        'txtStoreCode
        '
        Me.txtStoreCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreCode.DataField = "StoreCode"
        Me.txtStoreCode.Height = 0.1968504!
        Me.txtStoreCode.Left = 8.858269!
        Me.txtStoreCode.Name = "txtStoreCode"
        Me.txtStoreCode.OutputFormat = resources.GetString("txtStoreCode.OutputFormat")
        Me.txtStoreCode.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left;" & _
            " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtStoreCode.Text = "XXX"
        Me.txtStoreCode.Top = 0.1968504!
        Me.txtStoreCode.Width = 0.2755905!
        '
        'txtStoreName
        '
        Me.txtStoreName.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreName.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtStoreName.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreName.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStoreName.DataField = "StoreName"
        Me.txtStoreName.Height = 0.1968504!
        Me.txtStoreName.Left = 9.133859!
        Me.txtStoreName.Name = "txtStoreName"
        Me.txtStoreName.OutputFormat = resources.GetString("txtStoreName.OutputFormat")
        Me.txtStoreName.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: left; ve" & _
            "rtical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtStoreName.Text = Nothing
        Me.txtStoreName.Top = 0.1968504!
        Me.txtStoreName.Width = 0.7070868!
        '
        'txtRemarks
        '
        Me.txtRemarks.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.DataField = "Remarks"
        Me.txtRemarks.Height = 0.1968504!
        Me.txtRemarks.Left = 9.842521!
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.OutputFormat = resources.GetString("txtRemarks.OutputFormat")
        Me.txtRemarks.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: left; ve" & _
            "rtical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtRemarks.Text = Nothing
        Me.txtRemarks.Top = 0.0!
        Me.txtRemarks.Width = 1.181102!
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
        Me.lblLorrora.Left = 0.0!
        Me.lblLorrora.MultiLine = False
        Me.lblLorrora.Name = "lblLorrora"
        Me.lblLorrora.Style = "background-color: White; color: Silver; font-family: Arial; font-size: 9pt; font-s" & _
            "tyle: italic; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblLorrora.Text = "LORRORA"
        Me.lblLorrora.Top = 0.0!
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
            "xt-align: center; text-justify: auto; vertical-align: middle; white-space: nowra" & _
            "p; ddo-char-set: 0"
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
        Me.lblPAGE.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: center; te" & _
            "xt-justify: auto; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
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
            "xt-align: center; text-justify: auto; vertical-align: middle; white-space: nowra" & _
            "p; ddo-char-set: 0"
        Me.Label2.Text = "-"
        Me.Label2.Top = 0.0393697!
        Me.Label2.Width = 0.1181102!
        '
        'arAnnualReport2
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 11.08268!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; co" & _
                    "lor: Black; font-family: MS UI Gothic; ddo-char-set: 128", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 14pt; font-weight: bold", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEquipment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPartsCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblWork, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSpare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblONHND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblONODR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRemarks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCostCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTMSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWork, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSpare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtONHND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtONODR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtREQD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItem_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCost_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStoreCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStoreName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).EndInit()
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
    Private WithEvents lblCurrency As DataDynamics.ActiveReports.Label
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
    Private WithEvents lblTotal As DataDynamics.ActiveReports.Label
    Private WithEvents lblONODR As DataDynamics.ActiveReports.Label
    Private WithEvents lblRemarks As DataDynamics.ActiveReports.Label
    Private WithEvents lblItemCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblCostCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblPrice As DataDynamics.ActiveReports.Label
    Private WithEvents lblStore As DataDynamics.ActiveReports.Label
    Private WithEvents lblLorrora As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents txtEquipment As DataDynamics.ActiveReports.TextBox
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
    Private WithEvents txtONHND As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtONODR As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtREQD As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDummy2 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtStoreName As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtRemarks As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtItem_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtCost_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtPrice As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtStoreCode As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDummy3 As DataDynamics.ActiveReports.TextBox
End Class
