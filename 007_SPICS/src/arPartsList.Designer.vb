<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class arPartsList
    Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReport overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arPartsList))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
        Me.lblShortageNote = New DataDynamics.ActiveReports.Label
        Me.lblShortageMark = New DataDynamics.ActiveReports.Label
        Me.lblShipName = New DataDynamics.ActiveReports.Label
        Me.lblHeader = New DataDynamics.ActiveReports.Label
        Me.lblPrintDate = New DataDynamics.ActiveReports.Label
        Me.lblCompany = New DataDynamics.ActiveReports.Label
        Me.lblCode = New DataDynamics.ActiveReports.Label
        Me.lblEquipment = New DataDynamics.ActiveReports.Label
        Me.lblParts = New DataDynamics.ActiveReports.Label
        Me.lblPartsCode = New DataDynamics.ActiveReports.Label
        Me.lblDrawingNo = New DataDynamics.ActiveReports.Label
        Me.lblShortage = New DataDynamics.ActiveReports.Label
        Me.lblTMSA = New DataDynamics.ActiveReports.Label
        Me.lblUnit = New DataDynamics.ActiveReports.Label
        Me.lblWork = New DataDynamics.ActiveReports.Label
        Me.lblSpare = New DataDynamics.ActiveReports.Label
        Me.lblONHND = New DataDynamics.ActiveReports.Label
        Me.lblONORD = New DataDynamics.ActiveReports.Label
        Me.lblREQD = New DataDynamics.ActiveReports.Label
        Me.lblItemCode = New DataDynamics.ActiveReports.Label
        Me.lblCostCode = New DataDynamics.ActiveReports.Label
        Me.lblPrice = New DataDynamics.ActiveReports.Label
        Me.lblStore = New DataDynamics.ActiveReports.Label
        Me.lblRemarks = New DataDynamics.ActiveReports.Label
        Me.lblFinishedPlan = New DataDynamics.ActiveReports.Label
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.txtDummy3 = New DataDynamics.ActiveReports.TextBox
        Me.txtDummy2 = New DataDynamics.ActiveReports.TextBox
        Me.txtFinishedPlan = New DataDynamics.ActiveReports.TextBox
        Me.txtEquipment = New DataDynamics.ActiveReports.TextBox
        Me.txtEquipment_Name = New DataDynamics.ActiveReports.TextBox
        Me.txtParts = New DataDynamics.ActiveReports.TextBox
        Me.txtParts_Name = New DataDynamics.ActiveReports.TextBox
        Me.txtParts_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtDrawing_No = New DataDynamics.ActiveReports.TextBox
        Me.txtShortage = New DataDynamics.ActiveReports.TextBox
        Me.txtTMSA = New DataDynamics.ActiveReports.TextBox
        Me.txtUnit = New DataDynamics.ActiveReports.TextBox
        Me.txtWork = New DataDynamics.ActiveReports.TextBox
        Me.txtSpare = New DataDynamics.ActiveReports.TextBox
        Me.txtREQD = New DataDynamics.ActiveReports.TextBox
        Me.txtItem_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtCost_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtPrice = New DataDynamics.ActiveReports.TextBox
        Me.txtStore_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtONHND = New DataDynamics.ActiveReports.TextBox
        Me.txtONORD = New DataDynamics.ActiveReports.TextBox
        Me.txtStore = New DataDynamics.ActiveReports.TextBox
        Me.txtRemarks = New DataDynamics.ActiveReports.TextBox
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.lblLorrora = New DataDynamics.ActiveReports.Label
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.lblPAGE = New DataDynamics.ActiveReports.Label
        Me.Label2 = New DataDynamics.ActiveReports.Label
        CType(Me.lblShortageNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShortageMark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPartsCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShortage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblWork, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSpare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblONHND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblONORD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblREQD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCostCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFinishedPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFinishedPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShortage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTMSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWork, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSpare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtREQD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItem_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCost_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStore_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtONHND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtONORD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShortageNote, Me.lblShortageMark, Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany, Me.lblCode, Me.lblEquipment, Me.lblParts, Me.lblPartsCode, Me.lblDrawingNo, Me.lblShortage, Me.lblTMSA, Me.lblUnit, Me.lblWork, Me.lblSpare, Me.lblONHND, Me.lblONORD, Me.lblREQD, Me.lblItemCode, Me.lblCostCode, Me.lblPrice, Me.lblStore, Me.lblRemarks, Me.lblFinishedPlan})
        Me.PageHeader.Height = 1.141732!
        Me.PageHeader.Name = "PageHeader"
        '
        'lblShortageNote
        '
        Me.lblShortageNote.Height = 0.1968504!
        Me.lblShortageNote.HyperLink = Nothing
        Me.lblShortageNote.Left = 5.472441!
        Me.lblShortageNote.MultiLine = False
        Me.lblShortageNote.Name = "lblShortageNote"
        Me.lblShortageNote.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: normal" & _
            "; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblShortageNote.Text = "Shortage Parts"
        Me.lblShortageNote.Top = 0.3937008!
        Me.lblShortageNote.Width = 1.254333!
        '
        'lblShortageMark
        '
        Me.lblShortageMark.Height = 0.1968504!
        Me.lblShortageMark.HyperLink = Nothing
        Me.lblShortageMark.Left = 5.314961!
        Me.lblShortageMark.MultiLine = False
        Me.lblShortageMark.Name = "lblShortageMark"
        Me.lblShortageMark.Style = "background-color: White; color: Red; font-family: Lucida Sans Unicode; font-size" & _
            ": 11.25pt; font-weight: bold; vertical-align: middle; white-space: nowrap; ddo-c" & _
            "har-set: 0"
        Me.lblShortageMark.Text = "∗"
        Me.lblShortageMark.Top = 0.3933071!
        Me.lblShortageMark.Width = 0.1574803!
        '
        'lblShipName
        '
        Me.lblShipName.Height = 0.1968504!
        Me.lblShipName.HyperLink = Nothing
        Me.lblShipName.Left = 0!
        Me.lblShipName.MultiLine = False
        Me.lblShipName.Name = "lblShipName"
        Me.lblShipName.Style = "font-family: Arial; font-size: 9.75pt; vertical-align: middle; white-space: nowrap" & _
            "; ddo-char-set: 0"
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
        Me.lblHeader.Style = "font-family: Arial; font-size: 14.25pt; font-weight: bold; vertical-align: middle;" & _
            " white-space: nowrap; ddo-char-set: 0"
        Me.lblHeader.Text = "lblHeader"
        Me.lblHeader.Top = 0.2362205!
        Me.lblHeader.Width = 5.078741!
        '
        'lblPrintDate
        '
        Me.lblPrintDate.Height = 0.1968504!
        Me.lblPrintDate.HyperLink = Nothing
        Me.lblPrintDate.Left = 8.435433!
        Me.lblPrintDate.MultiLine = False
        Me.lblPrintDate.Name = "lblPrintDate"
        Me.lblPrintDate.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; whi" & _
            "te-space: nowrap; ddo-char-set: 0"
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
        Me.lblCompany.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; whi" & _
            "te-space: nowrap; ddo-char-set: 0"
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
        Me.lblCode.Left = 0!
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCode.Text = "Code"
        Me.lblCode.Top = 0.5917323!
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
        Me.lblEquipment.Top = 0.5905512!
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
        Me.lblParts.Left = 0.6299213!
        Me.lblParts.MultiLine = False
        Me.lblParts.Name = "lblParts"
        Me.lblParts.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblParts.Text = "Parts"
        Me.lblParts.Top = 0.8661417!
        Me.lblParts.Width = 3.385827!
        '
        'lblPartsCode
        '
        Me.lblPartsCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Height = 0.2755905!
        Me.lblPartsCode.HyperLink = Nothing
        Me.lblPartsCode.Left = 4.015748!
        Me.lblPartsCode.MultiLine = False
        Me.lblPartsCode.Name = "lblPartsCode"
        Me.lblPartsCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPartsCode.Text = "Part Code"
        Me.lblPartsCode.Top = 0.5905512!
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
        Me.lblDrawingNo.Left = 4.015748!
        Me.lblDrawingNo.MultiLine = False
        Me.lblDrawingNo.Name = "lblDrawingNo"
        Me.lblDrawingNo.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblDrawingNo.Text = "Drawing No."
        Me.lblDrawingNo.Top = 0.8661417!
        Me.lblDrawingNo.Width = 1.299213!
        '
        'lblShortage
        '
        Me.lblShortage.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblShortage.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblShortage.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblShortage.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblShortage.Height = 0.5511811!
        Me.lblShortage.HyperLink = Nothing
        Me.lblShortage.Left = 5.31496!
        Me.lblShortage.Name = "lblShortage"
        Me.lblShortage.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblShortage.Text = ""
        Me.lblShortage.Top = 0.5905512!
        Me.lblShortage.Width = 0.1574803!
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
        Me.lblTMSA.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTMSA.Text = "TMSA"
        Me.lblTMSA.Top = 0.5905512!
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
        Me.lblUnit.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblUnit.Text = "Unit"
        Me.lblUnit.Top = 0.8661417!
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
        Me.lblWork.Top = 0.5905512!
        Me.lblWork.Width = 0.472441!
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
        Me.lblSpare.Top = 0.8661417!
        Me.lblSpare.Width = 0.472441!
        '
        'lblONHND
        '
        Me.lblONHND.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Height = 0.2755905!
        Me.lblONHND.HyperLink = Nothing
        Me.lblONHND.Left = 6.417323!
        Me.lblONHND.Name = "lblONHND"
        Me.lblONHND.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
            "nter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblONHND.Text = "Spare R.O.B."
        Me.lblONHND.Top = 0.5905512!
        Me.lblONHND.Width = 0.472441!
        '
        'lblONORD
        '
        Me.lblONORD.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONORD.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONORD.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONORD.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONORD.Height = 0.2755905!
        Me.lblONORD.HyperLink = Nothing
        Me.lblONORD.Left = 6.417323!
        Me.lblONORD.Name = "lblONORD"
        Me.lblONORD.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
            "nter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblONORD.Text = "On Order"
        Me.lblONORD.Top = 0.8661417!
        Me.lblONORD.Width = 0.472441!
        '
        'lblREQD
        '
        Me.lblREQD.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQD.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQD.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQD.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQD.Height = 0.5511811!
        Me.lblREQD.HyperLink = Nothing
        Me.lblREQD.Left = 6.889764!
        Me.lblREQD.Name = "lblREQD"
        Me.lblREQD.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: left;" & _
            " vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblREQD.Text = "Required"
        Me.lblREQD.Top = 0.5905512!
        Me.lblREQD.Width = 0.3937007!
        '
        'lblItemCode
        '
        Me.lblItemCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItemCode.Height = 0.2755905!
        Me.lblItemCode.HyperLink = Nothing
        Me.lblItemCode.Left = 7.283465!
        Me.lblItemCode.Name = "lblItemCode"
        Me.lblItemCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblItemCode.Text = "Item Code"
        Me.lblItemCode.Top = 0.5905512!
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
        Me.lblCostCode.Left = 8.464567!
        Me.lblCostCode.Name = "lblCostCode"
        Me.lblCostCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblCostCode.Text = "Cost" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Code"
        Me.lblCostCode.Top = 0.5905512!
        Me.lblCostCode.Width = 0.4454337!
        '
        'lblPrice
        '
        Me.lblPrice.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPrice.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPrice.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPrice.Height = 0.2755905!
        Me.lblPrice.HyperLink = Nothing
        Me.lblPrice.Left = 8.910001!
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPrice.Text = "Price"
        Me.lblPrice.Top = 0.5905512!
        Me.lblPrice.Width = 0.7356682!
        '
        'lblStore
        '
        Me.lblStore.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStore.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStore.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStore.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStore.Height = 0.2755905!
        Me.lblStore.HyperLink = Nothing
        Me.lblStore.Left = 8.910001!
        Me.lblStore.Name = "lblStore"
        Me.lblStore.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblStore.Text = "Store"
        Me.lblStore.Top = 0.8661417!
        Me.lblStore.Width = 0.7356682!
        '
        'lblRemarks
        '
        Me.lblRemarks.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRemarks.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRemarks.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRemarks.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRemarks.Height = 0.5511811!
        Me.lblRemarks.HyperLink = Nothing
        Me.lblRemarks.Left = 9.645669!
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblRemarks.Text = "Remarks"
        Me.lblRemarks.Top = 0.5905512!
        Me.lblRemarks.Width = 1.417323!
        '
        'lblFinishedPlan
        '
        Me.lblFinishedPlan.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblFinishedPlan.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblFinishedPlan.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblFinishedPlan.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblFinishedPlan.Height = 0.2755906!
        Me.lblFinishedPlan.HyperLink = Nothing
        Me.lblFinishedPlan.Left = 7.283465!
        Me.lblFinishedPlan.Name = "lblFinishedPlan"
        Me.lblFinishedPlan.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblFinishedPlan.Text = "Finished Plan"
        Me.lblFinishedPlan.Top = 0.8673229!
        Me.lblFinishedPlan.Width = 1.181102!
        '
        'Detail
        '
        Me.Detail.CanShrink = True
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtDummy3, Me.txtDummy2, Me.txtFinishedPlan, Me.txtEquipment, Me.txtEquipment_Name, Me.txtParts, Me.txtParts_Name, Me.txtParts_Code, Me.txtDrawing_No, Me.txtShortage, Me.txtTMSA, Me.txtUnit, Me.txtWork, Me.txtSpare, Me.txtREQD, Me.txtItem_Code, Me.txtCost_Code, Me.txtPrice, Me.txtStore_Code, Me.txtONHND, Me.txtONORD, Me.txtStore, Me.txtRemarks})
        Me.Detail.Height = 0.3937008!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txtDummy3
        '
        Me.txtDummy3.Height = 0.1968504!
        Me.txtDummy3.Left = 9.645669!
        Me.txtDummy3.Name = "txtDummy3"
        Me.txtDummy3.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left;" & _
            " vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtDummy3.Text = Nothing
        Me.txtDummy3.Top = 0.1968504!
        Me.txtDummy3.Width = 1.417323!
        '
        'txtDummy2
        '
        Me.txtDummy2.Height = 0.1968504!
        Me.txtDummy2.Left = 8.464567!
        Me.txtDummy2.Name = "txtDummy2"
        Me.txtDummy2.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left;" & _
            " vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtDummy2.Text = Nothing
        Me.txtDummy2.Top = 0.1968504!
        Me.txtDummy2.Width = 0.4454338!
        '
        'txtFinishedPlan
        '
        Me.txtFinishedPlan.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFinishedPlan.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFinishedPlan.DataField = "FinishedPlan"
        Me.txtFinishedPlan.Height = 0.1968504!
        Me.txtFinishedPlan.Left = 7.283465!
        Me.txtFinishedPlan.Name = "txtFinishedPlan"
        Me.txtFinishedPlan.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtFinishedPlan.Text = Nothing
        Me.txtFinishedPlan.Top = 0.1968504!
        Me.txtFinishedPlan.Width = 1.181102!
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
        Me.txtEquipment_Name.Left = 0.6299213!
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
        Me.txtParts.Left = 0!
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
        Me.txtParts_Name.Width = 3.385827!
        '
        'txtParts_Code
        '
        Me.txtParts_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.DataField = "Parts_Code"
        Me.txtParts_Code.Height = 0.1968504!
        Me.txtParts_Code.Left = 4.015748!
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
        Me.txtDrawing_No.Left = 4.015748!
        Me.txtDrawing_No.Name = "txtDrawing_No"
        Me.txtDrawing_No.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtDrawing_No.Text = Nothing
        Me.txtDrawing_No.Top = 0.1968504!
        Me.txtDrawing_No.Width = 1.299213!
        '
        'txtShortage
        '
        Me.txtShortage.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtShortage.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtShortage.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtShortage.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtShortage.DataField = "Shortage"
        Me.txtShortage.Height = 0.3937007!
        Me.txtShortage.Left = 5.31496!
        Me.txtShortage.MultiLine = False
        Me.txtShortage.Name = "txtShortage"
        Me.txtShortage.Style = "background-color: White; color: Red; font-family: Lucida Sans Unicode; font-size:" & _
            " 11.25pt; font-weight: bold; text-align: center; vertical-align: middle; white-s" & _
            "pace: nowrap; ddo-char-set: 0"
        Me.txtShortage.Text = "∗"
        Me.txtShortage.Top = 0!
        Me.txtShortage.Width = 0.1574803!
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
        Me.txtWork.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; ve" & _
            "rtical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtWork.Text = Nothing
        Me.txtWork.Top = 0!
        Me.txtWork.Width = 0.472441!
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
        Me.txtSpare.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; ve" & _
            "rtical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtSpare.Text = Nothing
        Me.txtSpare.Top = 0.1968504!
        Me.txtSpare.Width = 0.472441!
        '
        'txtREQD
        '
        Me.txtREQD.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQD.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQD.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQD.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQD.DataField = "REQD"
        Me.txtREQD.Height = 0.3937007!
        Me.txtREQD.Left = 6.890552!
        Me.txtREQD.MultiLine = False
        Me.txtREQD.Name = "txtREQD"
        Me.txtREQD.OutputFormat = resources.GetString("txtREQD.OutputFormat")
        Me.txtREQD.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; ve" & _
            "rtical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtREQD.Text = Nothing
        Me.txtREQD.Top = 0!
        Me.txtREQD.Width = 0.3937007!
        '
        'txtItem_Code
        '
        Me.txtItem_Code.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtItem_Code.DataField = "Item_Code"
        Me.txtItem_Code.Height = 0.1968504!
        Me.txtItem_Code.Left = 7.283465!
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
        Me.txtCost_Code.Left = 8.46457!
        Me.txtCost_Code.Name = "txtCost_Code"
        Me.txtCost_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left;" & _
            " vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtCost_Code.Text = Nothing
        Me.txtCost_Code.Top = 0!
        Me.txtCost_Code.Width = 0.445431!
        '
        'txtPrice
        '
        Me.txtPrice.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPrice.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPrice.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPrice.DataField = "Price"
        Me.txtPrice.Height = 0.1968504!
        Me.txtPrice.Left = 8.910001!
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.OutputFormat = resources.GetString("txtPrice.OutputFormat")
        Me.txtPrice.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" & _
            " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtPrice.Text = Nothing
        Me.txtPrice.Top = 0!
        Me.txtPrice.Width = 0.7364626!
        '
        'txtStore_Code
        '
        Me.txtStore_Code.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStore_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStore_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStore_Code.DataField = "Store_Code"
        Me.txtStore_Code.Height = 0.1968504!
        Me.txtStore_Code.Left = 8.910001!
        Me.txtStore_Code.MultiLine = False
        Me.txtStore_Code.Name = "txtStore_Code"
        Me.txtStore_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: m" & _
            "iddle; white-space: nowrap; ddo-char-set: 0"
        Me.txtStore_Code.Text = "AAA"
        Me.txtStore_Code.Top = 0.1968504!
        Me.txtStore_Code.Width = 0.3469992!
        '
        'txtONHND
        '
        Me.txtONHND.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHND.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHND.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHND.DataField = "ONHND"
        Me.txtONHND.Height = 0.1968504!
        Me.txtONHND.Left = 6.418111!
        Me.txtONHND.MultiLine = False
        Me.txtONHND.Name = "txtONHND"
        Me.txtONHND.OutputFormat = resources.GetString("txtONHND.OutputFormat")
        Me.txtONHND.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; ve" & _
            "rtical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtONHND.Text = Nothing
        Me.txtONHND.Top = 0!
        Me.txtONHND.Width = 0.472441!
        '
        'txtONORD
        '
        Me.txtONORD.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONORD.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONORD.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONORD.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONORD.DataField = "ONORD"
        Me.txtONORD.Height = 0.1968504!
        Me.txtONORD.Left = 6.418111!
        Me.txtONORD.MultiLine = False
        Me.txtONORD.Name = "txtONORD"
        Me.txtONORD.OutputFormat = resources.GetString("txtONORD.OutputFormat")
        Me.txtONORD.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; ve" & _
            "rtical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtONORD.Text = Nothing
        Me.txtONORD.Top = 0.1968504!
        Me.txtONORD.Width = 0.472441!
        '
        'txtStore
        '
        Me.txtStore.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStore.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtStore.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStore.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStore.DataField = "Store"
        Me.txtStore.Height = 0.1968504!
        Me.txtStore.Left = 9.257!
        Me.txtStore.Name = "txtStore"
        Me.txtStore.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" & _
            "op; white-space: inherit; ddo-char-set: 0"
        Me.txtStore.Text = "AAA"
        Me.txtStore.Top = 0.1968504!
        Me.txtStore.Width = 0.38867!
        '
        'txtRemarks
        '
        Me.txtRemarks.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemarks.DataField = "Remarks"
        Me.txtRemarks.Height = 0.1968504!
        Me.txtRemarks.Left = 9.646465!
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left;" & _
            " vertical-align: top; white-space: inherit; ddo-char-set: 0"
        Me.txtRemarks.Text = Nothing
        Me.txtRemarks.Top = 0!
        Me.txtRemarks.Width = 1.417323!
        '
        'PageFooter
        '
        Me.PageFooter.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblLorrora, Me.Label1, Me.lblPAGE, Me.Label2})
        Me.PageFooter.Height = 0.2165354!
        Me.PageFooter.Name = "PageFooter"
        '
        'lblLorrora
        '
        Me.lblLorrora.Height = 0.1968504!
        Me.lblLorrora.HyperLink = Nothing
        Me.lblLorrora.Left = 0!
        Me.lblLorrora.MultiLine = False
        Me.lblLorrora.Name = "lblLorrora"
        Me.lblLorrora.Style = "background-color: White; color: Silver; font-size: 9pt; font-style: italic; vertica" & _
            "l-align: middle; white-space: nowrap"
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
        Me.Label1.Style = "background-color: White; font-size: 9pt; font-weight: bold; text-align: center; te" & _
            "xt-justify: auto; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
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
        Me.lblPAGE.Style = "background-color: White; font-size: 9pt; text-align: center; text-justify: auto; ver" & _
            "tical-align: middle; white-space: nowrap; ddo-char-set: 0"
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
        Me.Label2.Style = "background-color: White; font-size: 9pt; font-weight: bold; text-align: center; te" & _
            "xt-justify: auto; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.Label2.Text = "-"
        Me.Label2.Top = 0.0393697!
        Me.Label2.Width = 0.1181102!
        '
        'arPartsList
        '
        Me.MasterReport = False
        Me.PageSettings.DefaultPaperSize = False
        Me.PageSettings.Margins.Bottom = 0.3937008!
        Me.PageSettings.Margins.Left = 0.5905512!
        Me.PageSettings.Margins.Right = 0.3937008!
        Me.PageSettings.Margins.Top = 0.3937008!
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11.69291!
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.PageSettings.PaperWidth = 8.267716!
        Me.PrintWidth = 11.08382!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black; f" & _
                    "ont-family: ""Arial""; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 14pt; font-weight: bold", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblShortageNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShortageMark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEquipment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPartsCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShortage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblWork, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSpare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblONHND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblONORD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblREQD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCostCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRemarks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFinishedPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFinishedPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShortage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTMSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWork, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSpare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtREQD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItem_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCost_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStore_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtONHND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtONORD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStore, System.ComponentModel.ISupportInitialize).EndInit()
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
    Private WithEvents lblCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblEquipment As DataDynamics.ActiveReports.Label
    Private WithEvents lblParts As DataDynamics.ActiveReports.Label
    Private WithEvents lblPartsCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblDrawingNo As DataDynamics.ActiveReports.Label
    Private WithEvents lblShortage As DataDynamics.ActiveReports.Label
    Private WithEvents lblTMSA As DataDynamics.ActiveReports.Label
    Private WithEvents lblUnit As DataDynamics.ActiveReports.Label
    Private WithEvents lblWork As DataDynamics.ActiveReports.Label
    Private WithEvents lblSpare As DataDynamics.ActiveReports.Label
    Private WithEvents lblONHND As DataDynamics.ActiveReports.Label
    Private WithEvents lblONORD As DataDynamics.ActiveReports.Label
    Private WithEvents lblREQD As DataDynamics.ActiveReports.Label
    Private WithEvents lblItemCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblCostCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblPrice As DataDynamics.ActiveReports.Label
    Private WithEvents lblStore As DataDynamics.ActiveReports.Label
    Private WithEvents lblRemarks As DataDynamics.ActiveReports.Label
    Private WithEvents lblShortageMark As DataDynamics.ActiveReports.Label
    Private WithEvents lblShortageNote As DataDynamics.ActiveReports.Label
    Private WithEvents lblLorrora As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents txtEquipment As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtEquipment_Name As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts_Name As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDrawing_No As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtShortage As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTMSA As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtUnit As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtWork As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtSpare As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtREQD As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtItem_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtCost_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtPrice As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtStore_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtONHND As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtONORD As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtStore As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtRemarks As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDummy3 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDummy2 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtFinishedPlan As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblFinishedPlan As DataDynamics.ActiveReports.Label
End Class
