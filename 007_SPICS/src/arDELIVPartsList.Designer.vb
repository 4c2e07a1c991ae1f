<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class arDELIVPartsList
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arDELIVPartsList))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
        Me.lblShortageMark = New DataDynamics.ActiveReports.Label
        Me.lblComment = New DataDynamics.ActiveReports.Label
        Me.lblNote = New DataDynamics.ActiveReports.Label
        Me.lblShipName = New DataDynamics.ActiveReports.Label
        Me.lblHeader = New DataDynamics.ActiveReports.Label
        Me.lblPrintDate = New DataDynamics.ActiveReports.Label
        Me.lblCompany = New DataDynamics.ActiveReports.Label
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
        Me.lblONODR = New DataDynamics.ActiveReports.Label
        Me.lblASSESS = New DataDynamics.ActiveReports.Label
        Me.lblDELIV = New DataDynamics.ActiveReports.Label
        Me.lblItemCode = New DataDynamics.ActiveReports.Label
        Me.lblCostCode = New DataDynamics.ActiveReports.Label
        Me.lblRemarks = New DataDynamics.ActiveReports.Label
        Me.lblDelivPort = New DataDynamics.ActiveReports.Label
        Me.txtDelivPort = New DataDynamics.ActiveReports.TextBox
        Me.lblMadeBy = New DataDynamics.ActiveReports.Label
        Me.txtMadeBy = New DataDynamics.ActiveReports.TextBox
        Me.lblMadeOn = New DataDynamics.ActiveReports.Label
        Me.txtMadeOn = New DataDynamics.ActiveReports.TextBox
        Me.lblDELIVDate = New DataDynamics.ActiveReports.Label
        Me.txtDELIVDate = New DataDynamics.ActiveReports.TextBox
        Me.lblREQSNo = New DataDynamics.ActiveReports.Label
        Me.txtREQSNo = New DataDynamics.ActiveReports.TextBox
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.txtComment = New DataDynamics.ActiveReports.TextBox
        Me.txtDummy3 = New DataDynamics.ActiveReports.TextBox
        Me.txtDummy2 = New DataDynamics.ActiveReports.TextBox
        Me.txtDummy1 = New DataDynamics.ActiveReports.TextBox
        Me.txtEquipment = New DataDynamics.ActiveReports.TextBox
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
        Me.txtASSESS = New DataDynamics.ActiveReports.TextBox
        Me.txtDELIV = New DataDynamics.ActiveReports.TextBox
        Me.txtItem_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtCost_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtRemarks = New DataDynamics.ActiveReports.TextBox
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.lblAdmax = New DataDynamics.ActiveReports.Label
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.lblPAGE = New DataDynamics.ActiveReports.Label
        Me.Label2 = New DataDynamics.ActiveReports.Label
        Me.lblOrderNo = New DataDynamics.ActiveReports.Label
        Me.txtOrderNo = New DataDynamics.ActiveReports.TextBox
        CType(Me.lblShortageMark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.lblONODR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblASSESS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDELIV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCostCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDelivPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDelivPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMadeBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMadeBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMadeOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMadeOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDELIVDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDELIVDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblREQSNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtREQSNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.txtASSESS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDELIV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItem_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCost_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAdmax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOrderNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrderNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShortageMark, Me.lblComment, Me.lblNote, Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany, Me.lblCode, Me.lblEquipment, Me.lblParts, Me.lblPartsCode, Me.lblDrawingNo, Me.lblTMSA, Me.lblUnit, Me.lblWork, Me.lblSpare, Me.lblONHND, Me.lblONODR, Me.lblASSESS, Me.lblDELIV, Me.lblItemCode, Me.lblCostCode, Me.lblRemarks, Me.lblDelivPort, Me.txtDelivPort, Me.lblMadeBy, Me.txtMadeBy, Me.lblMadeOn, Me.txtMadeOn, Me.lblDELIVDate, Me.txtDELIVDate, Me.lblREQSNo, Me.txtREQSNo, Me.lblOrderNo, Me.txtOrderNo})
        Me.PageHeader.Height = 1.832283!
        Me.PageHeader.Name = "PageHeader"
        '
        'lblShortageMark
        '
        Me.lblShortageMark.Height = 0.1456693!
        Me.lblShortageMark.HyperLink = Nothing
        Me.lblShortageMark.Left = 5.662441E-07!
        Me.lblShortageMark.MultiLine = False
        Me.lblShortageMark.Name = "lblShortageMark"
        Me.lblShortageMark.Style = "background-color: White; color: Red; font-family: Lucida Sans Unicode; font-size:" & _
            " 11.25pt; font-weight: bold; vertical-align: middle; white-space: nowrap; ddo-ch" & _
            "ar-set: 0"
        Me.lblShortageMark.Text = "∗"
        Me.lblShortageMark.Top = 1.097244!
        Me.lblShortageMark.Width = 0.1574802!
        '
        'lblComment
        '
        Me.lblComment.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblComment.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblComment.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblComment.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblComment.Height = 0.5511811!
        Me.lblComment.HyperLink = Nothing
        Me.lblComment.Left = 0!
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblComment.Text = ""
        Me.lblComment.Top = 1.281102!
        Me.lblComment.Width = 0.1574803!
        '
        'lblNote
        '
        Me.lblNote.Height = 0.1968504!
        Me.lblNote.HyperLink = Nothing
        Me.lblNote.Left = 0.1574803!
        Me.lblNote.MultiLine = False
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: normal;" & _
            " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblNote.Text = " shows there comments of Shipboard and/or Headquarters"
        Me.lblNote.Top = 1.066929!
        Me.lblNote.Width = 4.011812!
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
        Me.lblHeader.Top = 0.3181103!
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
        Me.lblCompany.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; wh" & _
            "ite-space: nowrap; ddo-char-set: 0"
        Me.lblCompany.Text = "lblCompany"
        Me.lblCompany.Top = 0.1968504!
        Me.lblCompany.Width = 3.976379!
        '
        'lblCode
        '
        Me.lblCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Height = 0.5511811!
        Me.lblCode.HyperLink = Nothing
        Me.lblCode.Left = 0.1574803!
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCode.Text = "Code"
        Me.lblCode.Top = 1.281102!
        Me.lblCode.Width = 0.6299213!
        '
        'lblEquipment
        '
        Me.lblEquipment.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEquipment.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEquipment.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEquipment.Height = 0.2755905!
        Me.lblEquipment.HyperLink = Nothing
        Me.lblEquipment.Left = 0.7874016!
        Me.lblEquipment.MultiLine = False
        Me.lblEquipment.Name = "lblEquipment"
        Me.lblEquipment.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblEquipment.Text = "Equipment"
        Me.lblEquipment.Top = 1.279528!
        Me.lblEquipment.Width = 3.385827!
        '
        'lblParts
        '
        Me.lblParts.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Height = 0.2755905!
        Me.lblParts.HyperLink = Nothing
        Me.lblParts.Left = 0.7874016!
        Me.lblParts.MultiLine = False
        Me.lblParts.Name = "lblParts"
        Me.lblParts.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblParts.Text = "Parts"
        Me.lblParts.Top = 1.555118!
        Me.lblParts.Width = 3.385827!
        '
        'lblPartsCode
        '
        Me.lblPartsCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Height = 0.2755905!
        Me.lblPartsCode.HyperLink = Nothing
        Me.lblPartsCode.Left = 4.173229!
        Me.lblPartsCode.MultiLine = False
        Me.lblPartsCode.Name = "lblPartsCode"
        Me.lblPartsCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPartsCode.Text = "Part Code"
        Me.lblPartsCode.Top = 1.281102!
        Me.lblPartsCode.Width = 1.299213!
        '
        'lblDrawingNo
        '
        Me.lblDrawingNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Height = 0.2755905!
        Me.lblDrawingNo.HyperLink = Nothing
        Me.lblDrawingNo.Left = 4.173229!
        Me.lblDrawingNo.MultiLine = False
        Me.lblDrawingNo.Name = "lblDrawingNo"
        Me.lblDrawingNo.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblDrawingNo.Text = "Drawing No."
        Me.lblDrawingNo.Top = 1.555118!
        Me.lblDrawingNo.Width = 1.299213!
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
        Me.lblTMSA.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTMSA.Text = "TMSA"
        Me.lblTMSA.Top = 1.281102!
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
        Me.lblUnit.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblUnit.Text = "Unit"
        Me.lblUnit.Top = 1.555118!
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
        Me.lblWork.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
            "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblWork.Text = "Working"
        Me.lblWork.Top = 1.281102!
        Me.lblWork.Width = 0.511811!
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
        Me.lblSpare.Style = "background-color: LightGrey; font-family: Arial; font-size: 6.75pt; text-align: ce" & _
            "nter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblSpare.Text = "Standard"
        Me.lblSpare.Top = 1.555118!
        Me.lblSpare.Width = 0.511811!
        '
        'lblONHND
        '
        Me.lblONHND.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Height = 0.2755905!
        Me.lblONHND.HyperLink = Nothing
        Me.lblONHND.Left = 6.456693!
        Me.lblONHND.Name = "lblONHND"
        Me.lblONHND.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
            "nter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblONHND.Text = "Spare R.O.B."
        Me.lblONHND.Top = 1.281102!
        Me.lblONHND.Width = 0.511811!
        '
        'lblONODR
        '
        Me.lblONODR.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONODR.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONODR.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONODR.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONODR.Height = 0.2755905!
        Me.lblONODR.HyperLink = Nothing
        Me.lblONODR.Left = 6.456693!
        Me.lblONODR.Name = "lblONODR"
        Me.lblONODR.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
            "nter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblONODR.Text = "On Order"
        Me.lblONODR.Top = 1.555118!
        Me.lblONODR.Width = 0.511811!
        '
        'lblASSESS
        '
        Me.lblASSESS.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblASSESS.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblASSESS.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblASSESS.Height = 0.2755905!
        Me.lblASSESS.HyperLink = Nothing
        Me.lblASSESS.Left = 6.968507!
        Me.lblASSESS.Name = "lblASSESS"
        Me.lblASSESS.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
            "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblASSESS.Text = "Assess"
        Me.lblASSESS.Top = 1.281102!
        Me.lblASSESS.Width = 0.511811!
        '
        'lblDELIV
        '
        Me.lblDELIV.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIV.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIV.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIV.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIV.Height = 0.2755905!
        Me.lblDELIV.HyperLink = Nothing
        Me.lblDELIV.Left = 6.968507!
        Me.lblDELIV.Name = "lblDELIV"
        Me.lblDELIV.Style = "background-color: LightGrey; font-family: Arial; font-size: 6.75pt; text-align: ce" & _
            "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblDELIV.Text = "Delivered"
        Me.lblDELIV.Top = 1.555118!
        Me.lblDELIV.Width = 0.511811!
        '
        'lblItemCode
        '
        Me.lblItemCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Height = 0.5511811!
        Me.lblItemCode.HyperLink = Nothing
        Me.lblItemCode.Left = 7.480313!
        Me.lblItemCode.Name = "lblItemCode"
        Me.lblItemCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblItemCode.Text = "Item Code"
        Me.lblItemCode.Top = 1.281102!
        Me.lblItemCode.Width = 1.181102!
        '
        'lblCostCode
        '
        Me.lblCostCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCostCode.Height = 0.5511811!
        Me.lblCostCode.HyperLink = Nothing
        Me.lblCostCode.Left = 8.661417!
        Me.lblCostCode.Name = "lblCostCode"
        Me.lblCostCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblCostCode.Text = "Cost" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Code"
        Me.lblCostCode.Top = 1.281102!
        Me.lblCostCode.Width = 0.472441!
        '
        'lblRemarks
        '
        Me.lblRemarks.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRemarks.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRemarks.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRemarks.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRemarks.Height = 0.5511811!
        Me.lblRemarks.HyperLink = Nothing
        Me.lblRemarks.Left = 9.133861!
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblRemarks.Text = "Remarks"
        Me.lblRemarks.Top = 1.281102!
        Me.lblRemarks.Width = 1.929131!
        '
        'lblDelivPort
        '
        Me.lblDelivPort.Height = 0.1770833!
        Me.lblDelivPort.HyperLink = Nothing
        Me.lblDelivPort.Left = 7.440946!
        Me.lblDelivPort.Name = "lblDelivPort"
        Me.lblDelivPort.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-" & _
            "char-set: 0"
        Me.lblDelivPort.Text = "Delivered Port : "
        Me.lblDelivPort.Top = 0.8440946!
        Me.lblDelivPort.Width = 1.176773!
        '
        'txtDelivPort
        '
        Me.txtDelivPort.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDelivPort.Height = 0.1771654!
        Me.txtDelivPort.Left = 8.661417!
        Me.txtDelivPort.Name = "txtDelivPort"
        Me.txtDelivPort.Style = "font-family: Arial; font-size: 9pt; white-space: nowrap; ddo-char-set: 0"
        Me.txtDelivPort.Text = Nothing
        Me.txtDelivPort.Top = 0.8440944!
        Me.txtDelivPort.Width = 2.362205!
        '
        'lblMadeBy
        '
        Me.lblMadeBy.Height = 0.1770834!
        Me.lblMadeBy.HyperLink = Nothing
        Me.lblMadeBy.Left = 8.110237!
        Me.lblMadeBy.Name = "lblMadeBy"
        Me.lblMadeBy.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-c" & _
            "har-set: 0"
        Me.lblMadeBy.Text = "by : "
        Me.lblMadeBy.Top = 1.057874!
        Me.lblMadeBy.Width = 0.5118112!
        '
        'txtMadeBy
        '
        Me.txtMadeBy.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeBy.Height = 0.1771653!
        Me.txtMadeBy.Left = 8.661417!
        Me.txtMadeBy.Name = "txtMadeBy"
        Me.txtMadeBy.Style = "font-family: Arial; font-size: 9pt; white-space: nowrap; ddo-char-set: 0"
        Me.txtMadeBy.Text = Nothing
        Me.txtMadeBy.Top = 1.058268!
        Me.txtMadeBy.Width = 2.362205!
        '
        'lblMadeOn
        '
        Me.lblMadeOn.Height = 0.1770834!
        Me.lblMadeOn.HyperLink = Nothing
        Me.lblMadeOn.Left = 6.268111!
        Me.lblMadeOn.Name = "lblMadeOn"
        Me.lblMadeOn.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-c" & _
            "har-set: 0"
        Me.lblMadeOn.Text = "Made on : "
        Me.lblMadeOn.Top = 1.058268!
        Me.lblMadeOn.Width = 0.9346458!
        '
        'txtMadeOn
        '
        Me.txtMadeOn.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeOn.Height = 0.1771653!
        Me.txtMadeOn.Left = 7.244095!
        Me.txtMadeOn.Name = "txtMadeOn"
        Me.txtMadeOn.Style = "font-family: Arial; font-size: 9pt; text-align: center; white-space: nowrap; ddo-" & _
            "char-set: 0"
        Me.txtMadeOn.Text = "2010/12/25"
        Me.txtMadeOn.Top = 1.058268!
        Me.txtMadeOn.Width = 0.7787403!
        '
        'lblDELIVDate
        '
        Me.lblDELIVDate.Height = 0.1770834!
        Me.lblDELIVDate.HyperLink = Nothing
        Me.lblDELIVDate.Left = 7.222445!
        Me.lblDELIVDate.Name = "lblDELIVDate"
        Me.lblDELIVDate.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-c" & _
            "har-set: 0"
        Me.lblDELIVDate.Text = "Delivered Date : "
        Me.lblDELIVDate.Top = 0.6362208!
        Me.lblDELIVDate.Width = 1.395274!
        '
        'txtDELIVDate
        '
        Me.txtDELIVDate.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVDate.Height = 0.1771653!
        Me.txtDELIVDate.Left = 8.650791!
        Me.txtDELIVDate.Name = "txtDELIVDate"
        Me.txtDELIVDate.Style = "font-family: Arial; font-size: 9pt; text-align: center; white-space: nowrap; ddo-" & _
            "char-set: 0"
        Me.txtDELIVDate.Text = "2010/12/25"
        Me.txtDELIVDate.Top = 0.6362206!
        Me.txtDELIVDate.Width = 0.7787403!
        '
        'lblREQSNo
        '
        Me.lblREQSNo.Height = 0.1770833!
        Me.lblREQSNo.HyperLink = Nothing
        Me.lblREQSNo.Left = 0!
        Me.lblREQSNo.Name = "lblREQSNo"
        Me.lblREQSNo.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-c" & _
            "har-set: 0"
        Me.lblREQSNo.Text = "Requisition No. : "
        Me.lblREQSNo.Top = 0.6362205!
        Me.lblREQSNo.Width = 1.062205!
        '
        'txtREQSNo
        '
        Me.txtREQSNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSNo.Height = 0.1771653!
        Me.txtREQSNo.Left = 1.119292!
        Me.txtREQSNo.Name = "txtREQSNo"
        Me.txtREQSNo.Style = "font-family: Arial; font-size: 9pt; white-space: nowrap; ddo-char-set: 0"
        Me.txtREQSNo.Text = Nothing
        Me.txtREQSNo.Top = 0.6362205!
        Me.txtREQSNo.Width = 3.107481!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtComment, Me.txtDummy3, Me.txtDummy2, Me.txtDummy1, Me.txtEquipment, Me.txtEquipment_Name, Me.txtParts, Me.txtParts_Name, Me.txtParts_Code, Me.txtDrawing_No, Me.txtTMSA, Me.txtUnit, Me.txtWork, Me.txtSpare, Me.txtONHND, Me.txtONODR, Me.txtASSESS, Me.txtDELIV, Me.txtItem_Code, Me.txtCost_Code, Me.txtRemarks})
        Me.Detail.Height = 0.3937008!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txtComment
        '
        Me.txtComment.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtComment.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtComment.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtComment.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtComment.DataField = "Comment"
        Me.txtComment.Height = 0.3937007!
        Me.txtComment.Left = 0!
        Me.txtComment.MultiLine = False
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Style = "background-color: White; color: Red; font-family: Lucida Sans Unicode; font-size:" & _
            " 11.25pt; font-weight: bold; text-align: center; vertical-align: middle; white-" & _
            "space: nowrap; ddo-char-set: 0"
        Me.txtComment.Text = "∗"
        Me.txtComment.Top = 0!
        Me.txtComment.Width = 0.1574803!
        '
        'txtDummy3
        '
        Me.txtDummy3.Height = 0.1968504!
        Me.txtDummy3.Left = 9.133861!
        Me.txtDummy3.Name = "txtDummy3"
        Me.txtDummy3.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left;" & _
            " vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtDummy3.Text = Nothing
        Me.txtDummy3.Top = 0.1968504!
        Me.txtDummy3.Width = 1.929131!
        '
        'txtDummy2
        '
        Me.txtDummy2.Height = 0.1968504!
        Me.txtDummy2.Left = 8.661417!
        Me.txtDummy2.Name = "txtDummy2"
        Me.txtDummy2.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left;" & _
            " vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtDummy2.Text = Nothing
        Me.txtDummy2.Top = 0.1968504!
        Me.txtDummy2.Width = 0.4724409!
        '
        'txtDummy1
        '
        Me.txtDummy1.Height = 0.1968504!
        Me.txtDummy1.Left = 7.460236!
        Me.txtDummy1.Name = "txtDummy1"
        Me.txtDummy1.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtDummy1.Text = Nothing
        Me.txtDummy1.Top = 0.1968504!
        Me.txtDummy1.Width = 1.181102!
        '
        'txtEquipment
        '
        Me.txtEquipment.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment.DataField = "Equipment"
        Me.txtEquipment.Height = 0.1968504!
        Me.txtEquipment.Left = 0.1574803!
        Me.txtEquipment.MultiLine = False
        Me.txtEquipment.Name = "txtEquipment"
        Me.txtEquipment.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: m" & _
            "iddle; white-space: nowrap; ddo-char-set: 0"
        Me.txtEquipment.Text = Nothing
        Me.txtEquipment.Top = 0!
        Me.txtEquipment.Width = 0.6299213!
        '
        'txtEquipment_Name
        '
        Me.txtEquipment_Name.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment_Name.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment_Name.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEquipment_Name.DataField = "Equipment_Name"
        Me.txtEquipment_Name.Height = 0.1968504!
        Me.txtEquipment_Name.Left = 0.7874016!
        Me.txtEquipment_Name.Name = "txtEquipment_Name"
        Me.txtEquipment_Name.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtEquipment_Name.Text = Nothing
        Me.txtEquipment_Name.Top = 0!
        Me.txtEquipment_Name.Width = 3.385827!
        '
        'txtParts
        '
        Me.txtParts.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtParts.DataField = "Parts"
        Me.txtParts.Height = 0.1968504!
        Me.txtParts.Left = 0.1574803!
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
        Me.txtParts_Name.Left = 0.7874016!
        Me.txtParts_Name.Name = "txtParts_Name"
        Me.txtParts_Name.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtParts_Name.Text = Nothing
        Me.txtParts_Name.Top = 0.1968504!
        Me.txtParts_Name.Width = 3.385827!
        '
        'txtParts_Code
        '
        Me.txtParts_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.DataField = "Parts_Code"
        Me.txtParts_Code.Height = 0.1968504!
        Me.txtParts_Code.Left = 4.173228!
        Me.txtParts_Code.Name = "txtParts_Code"
        Me.txtParts_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtParts_Code.Text = Nothing
        Me.txtParts_Code.Top = 0!
        Me.txtParts_Code.Width = 1.299213!
        '
        'txtDrawing_No
        '
        Me.txtDrawing_No.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.DataField = "Drawing_No"
        Me.txtDrawing_No.Height = 0.1968504!
        Me.txtDrawing_No.Left = 4.173228!
        Me.txtDrawing_No.Name = "txtDrawing_No"
        Me.txtDrawing_No.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtDrawing_No.Text = Nothing
        Me.txtDrawing_No.Top = 0.1968504!
        Me.txtDrawing_No.Width = 1.299213!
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
        Me.txtTMSA.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: m" & _
            "iddle; white-space: nowrap; ddo-char-set: 0"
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
        Me.txtWork.Left = 5.944882!
        Me.txtWork.MultiLine = False
        Me.txtWork.Name = "txtWork"
        Me.txtWork.OutputFormat = resources.GetString("txtWork.OutputFormat")
        Me.txtWork.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v" & _
            "ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtWork.Text = Nothing
        Me.txtWork.Top = 0!
        Me.txtWork.Width = 0.511811!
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
        Me.txtSpare.Width = 0.511811!
        '
        'txtONHND
        '
        Me.txtONHND.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHND.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHND.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHND.DataField = "ONHND"
        Me.txtONHND.Height = 0.1968504!
        Me.txtONHND.Left = 6.456693!
        Me.txtONHND.MultiLine = False
        Me.txtONHND.Name = "txtONHND"
        Me.txtONHND.OutputFormat = resources.GetString("txtONHND.OutputFormat")
        Me.txtONHND.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v" & _
            "ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtONHND.Text = Nothing
        Me.txtONHND.Top = 0!
        Me.txtONHND.Width = 0.511811!
        '
        'txtONODR
        '
        Me.txtONODR.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONODR.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONODR.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONODR.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONODR.DataField = "ONODR"
        Me.txtONODR.Height = 0.1968504!
        Me.txtONODR.Left = 6.456693!
        Me.txtONODR.MultiLine = False
        Me.txtONODR.Name = "txtONODR"
        Me.txtONODR.OutputFormat = resources.GetString("txtONODR.OutputFormat")
        Me.txtONODR.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v" & _
            "ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtONODR.Text = Nothing
        Me.txtONODR.Top = 0.1968504!
        Me.txtONODR.Width = 0.511811!
        '
        'txtASSESS
        '
        Me.txtASSESS.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtASSESS.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtASSESS.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtASSESS.DataField = "ASSESS"
        Me.txtASSESS.Height = 0.1968504!
        Me.txtASSESS.Left = 6.968507!
        Me.txtASSESS.MultiLine = False
        Me.txtASSESS.Name = "txtASSESS"
        Me.txtASSESS.OutputFormat = resources.GetString("txtASSESS.OutputFormat")
        Me.txtASSESS.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v" & _
            "ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtASSESS.Text = Nothing
        Me.txtASSESS.Top = 0!
        Me.txtASSESS.Width = 0.511811!
        '
        'txtDELIV
        '
        Me.txtDELIV.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIV.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIV.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIV.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIV.DataField = "DELIV"
        Me.txtDELIV.Height = 0.1968504!
        Me.txtDELIV.Left = 6.968507!
        Me.txtDELIV.MultiLine = False
        Me.txtDELIV.Name = "txtDELIV"
        Me.txtDELIV.OutputFormat = resources.GetString("txtDELIV.OutputFormat")
        Me.txtDELIV.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v" & _
            "ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtDELIV.Text = Nothing
        Me.txtDELIV.Top = 0.1968504!
        Me.txtDELIV.Width = 0.511811!
        '
        'txtItem_Code
        '
        Me.txtItem_Code.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.DataField = "Item_Code"
        Me.txtItem_Code.Height = 0.1968504!
        Me.txtItem_Code.Left = 7.480319!
        Me.txtItem_Code.Name = "txtItem_Code"
        Me.txtItem_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtItem_Code.Text = Nothing
        Me.txtItem_Code.Top = 0!
        Me.txtItem_Code.Width = 1.181102!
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
        Me.txtCost_Code.Left = 8.661417!
        Me.txtCost_Code.Name = "txtCost_Code"
        Me.txtCost_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left;" & _
            " vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtCost_Code.Text = Nothing
        Me.txtCost_Code.Top = 0!
        Me.txtCost_Code.Width = 0.4830705!
        '
        'txtRemarks
        '
        Me.txtRemarks.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.DataField = "Remarks"
        Me.txtRemarks.Height = 0.1968504!
        Me.txtRemarks.Left = 9.133861!
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left;" & _
            " vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtRemarks.Text = Nothing
        Me.txtRemarks.Top = 0!
        Me.txtRemarks.Width = 1.92993!
        '
        'PageFooter
        '
        Me.PageFooter.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblAdmax, Me.Label1, Me.lblPAGE, Me.Label2})
        Me.PageFooter.Height = 0.1968504!
        Me.PageFooter.Name = "PageFooter"
        '
        'lblAdmax
        '
        Me.lblAdmax.Height = 0.1968504!
        Me.lblAdmax.HyperLink = Nothing
        Me.lblAdmax.Left = 0!
        Me.lblAdmax.MultiLine = False
        Me.lblAdmax.Name = "lblAdmax"
        Me.lblAdmax.Style = "background-color: White; color: Silver; font-family: Arial; font-size: 9pt; font-" & _
            "style: italic; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblAdmax.Text = "ADMAX"
        Me.lblAdmax.Top = 0!
        Me.lblAdmax.Width = 3.937008!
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
        'lblOrderNo
        '
        Me.lblOrderNo.Height = 0.1770833!
        Me.lblOrderNo.HyperLink = Nothing
        Me.lblOrderNo.Left = 0!
        Me.lblOrderNo.Name = "lblOrderNo"
        Me.lblOrderNo.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-c" & _
            "har-set: 0"
        Me.lblOrderNo.Text = "Order No. : "
        Me.lblOrderNo.Top = 0.8758858!
        Me.lblOrderNo.Width = 1.062205!
        '
        'txtOrderNo
        '
        Me.txtOrderNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrderNo.Height = 0.1771653!
        Me.txtOrderNo.Left = 1.119292!
        Me.txtOrderNo.Name = "txtOrderNo"
        Me.txtOrderNo.Style = "font-family: Arial; font-size: 9pt; white-space: nowrap; ddo-char-set: 0"
        Me.txtOrderNo.Text = Nothing
        Me.txtOrderNo.Top = 0.8758858!
        Me.txtOrderNo.Width = 3.107481!
        '
        'arDELIVPartsList
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 11.08268!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color:" & _
                    " Black; font-family: MS UI Gothic; ddo-char-set: 128", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 14pt; font-weight: bold", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblShortageMark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.lblONODR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblASSESS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDELIV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCostCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRemarks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDelivPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDelivPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMadeBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMadeBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMadeOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMadeOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDELIVDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDELIVDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblREQSNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtREQSNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.txtASSESS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDELIV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItem_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCost_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAdmax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOrderNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrderNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents lblShortageMark As DataDynamics.ActiveReports.Label
    Private WithEvents lblComment As DataDynamics.ActiveReports.Label
    Private WithEvents lblNote As DataDynamics.ActiveReports.Label
    Private WithEvents lblShipName As DataDynamics.ActiveReports.Label
    Private WithEvents lblHeader As DataDynamics.ActiveReports.Label
    Private WithEvents lblPrintDate As DataDynamics.ActiveReports.Label
    Private WithEvents lblCompany As DataDynamics.ActiveReports.Label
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
    Private WithEvents lblONODR As DataDynamics.ActiveReports.Label
    Private WithEvents lblASSESS As DataDynamics.ActiveReports.Label
    Private WithEvents lblDELIV As DataDynamics.ActiveReports.Label
    Private WithEvents lblItemCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblCostCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblRemarks As DataDynamics.ActiveReports.Label
    Private WithEvents lblDelivPort As DataDynamics.ActiveReports.Label
    Private WithEvents txtDelivPort As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblMadeBy As DataDynamics.ActiveReports.Label
    Private WithEvents txtMadeBy As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblMadeOn As DataDynamics.ActiveReports.Label
    Private WithEvents txtMadeOn As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblDELIVDate As DataDynamics.ActiveReports.Label
    Private WithEvents txtDELIVDate As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblREQSNo As DataDynamics.ActiveReports.Label
    Private WithEvents txtREQSNo As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtComment As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDummy3 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDummy2 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDummy1 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtEquipment As DataDynamics.ActiveReports.TextBox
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
    Private WithEvents txtASSESS As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDELIV As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtItem_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtCost_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtRemarks As DataDynamics.ActiveReports.TextBox
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents lblAdmax As DataDynamics.ActiveReports.Label
    Private WithEvents lblOrderNo As DataDynamics.ActiveReports.Label
    Private WithEvents txtOrderNo As DataDynamics.ActiveReports.TextBox
End Class
