Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Toc

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class arIHMPartsList
    Inherits DataDynamics.ActiveReports.ActiveReport
    'レポート オーバーライドは、コンポーネント一覧をクリーンアップするため dispose を使用します。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter

    'メモ: 以下のプロシージャは arIHMPartsList のデザイナーで必要とされます。
    'デザイナーを使って変更できます。コード エディタを使って変更しないで下さい。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arIHMPartsList))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
        Me.lblShipName = New DataDynamics.ActiveReports.Label
        Me.lblHeader = New DataDynamics.ActiveReports.Label
        Me.lblPrintDate = New DataDynamics.ActiveReports.Label
        Me.lblCompany = New DataDynamics.ActiveReports.Label
        Me.lblCode = New DataDynamics.ActiveReports.Label
        Me.lblEquipment = New DataDynamics.ActiveReports.Label
        Me.lblParts = New DataDynamics.ActiveReports.Label
        Me.lblPartCode = New DataDynamics.ActiveReports.Label
        Me.lblDrawingNo = New DataDynamics.ActiveReports.Label
        Me.lblTMSA = New DataDynamics.ActiveReports.Label
        Me.lblUnit = New DataDynamics.ActiveReports.Label
        Me.lblWork = New DataDynamics.ActiveReports.Label
        Me.lblStandard = New DataDynamics.ActiveReports.Label
        Me.lblONHND = New DataDynamics.ActiveReports.Label
        Me.lblPWhereUsed = New DataDynamics.ActiveReports.Label
        Me.lblSMDMDSDoc = New DataDynamics.ActiveReports.Label
        Me.lblStore = New DataDynamics.ActiveReports.Label
        Me.lblRemarks = New DataDynamics.ActiveReports.Label
        Me.lblFinishedPlan = New DataDynamics.ActiveReports.Label
        Me.lblMaterials = New DataDynamics.ActiveReports.Label
        Me.lblIHMPart = New DataDynamics.ActiveReports.Label
        Me.lblIHMTable = New DataDynamics.ActiveReports.Label
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.txtDummy3 = New DataDynamics.ActiveReports.TextBox
        Me.txtFinishedPlan = New DataDynamics.ActiveReports.TextBox
        Me.txtEquipment = New DataDynamics.ActiveReports.TextBox
        Me.txtEquipment_Name = New DataDynamics.ActiveReports.TextBox
        Me.txtParts = New DataDynamics.ActiveReports.TextBox
        Me.txtParts_Name = New DataDynamics.ActiveReports.TextBox
        Me.txtTMSA = New DataDynamics.ActiveReports.TextBox
        Me.txtUnit = New DataDynamics.ActiveReports.TextBox
        Me.txtWork = New DataDynamics.ActiveReports.TextBox
        Me.txtStandard = New DataDynamics.ActiveReports.TextBox
        Me.txtPartsWhereUsed = New DataDynamics.ActiveReports.TextBox
        Me.txtStore_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtONHND = New DataDynamics.ActiveReports.TextBox
        Me.txtMaterials = New DataDynamics.ActiveReports.TextBox
        Me.txtStore = New DataDynamics.ActiveReports.TextBox
        Me.txtRemarks = New DataDynamics.ActiveReports.TextBox
        Me.txtIHMPart = New DataDynamics.ActiveReports.TextBox
        Me.txtIHMTable = New DataDynamics.ActiveReports.TextBox
        Me.chkSMD = New DataDynamics.ActiveReports.CheckBox
        Me.chkMD = New DataDynamics.ActiveReports.CheckBox
        Me.chkSDoc = New DataDynamics.ActiveReports.CheckBox
        Me.txtParts_Code = New DataDynamics.ActiveReports.TextBox
        Me.txtDrawing_No = New DataDynamics.ActiveReports.TextBox
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.lblLorrora = New DataDynamics.ActiveReports.Label
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.lblPAGE = New DataDynamics.ActiveReports.Label
        Me.Label2 = New DataDynamics.ActiveReports.Label
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPartCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblWork, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStandard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblONHND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPWhereUsed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSMDMDSDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFinishedPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMaterials, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblIHMPart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblIHMTable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFinishedPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTMSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWork, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStandard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPartsWhereUsed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStore_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtONHND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaterials, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIHMPart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIHMTable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany, Me.lblCode, Me.lblEquipment, Me.lblParts, Me.lblPartCode, Me.lblDrawingNo, Me.lblTMSA, Me.lblUnit, Me.lblWork, Me.lblStandard, Me.lblONHND, Me.lblPWhereUsed, Me.lblSMDMDSDoc, Me.lblStore, Me.lblRemarks, Me.lblFinishedPlan, Me.lblMaterials, Me.lblIHMPart, Me.lblIHMTable})
        Me.PageHeader.Height = 1.17!
        Me.PageHeader.Name = "PageHeader"
        '
        'lblShipName
        '
        Me.lblShipName.Height = 0.1968504!
        Me.lblShipName.HyperLink = Nothing
        Me.lblShipName.Left = 0.0!
        Me.lblShipName.MultiLine = False
        Me.lblShipName.Name = "lblShipName"
        Me.lblShipName.Style = "font-family: Arial; font-size: 9.75pt; vertical-align: middle; white-space: nowra" & _
            "p; ddo-char-set: 0"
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
        Me.lblHeader.Style = "font-family: Arial; font-size: 12.25pt; font-weight: bold; vertical-align: middle" & _
            "; white-space: nowrap; ddo-char-set: 1"
        Me.lblHeader.Text = "lblHeader"
        Me.lblHeader.Top = 0.2362205!
        Me.lblHeader.Width = 7.874001!
        '
        'lblPrintDate
        '
        Me.lblPrintDate.Height = 0.1968504!
        Me.lblPrintDate.HyperLink = Nothing
        Me.lblPrintDate.Left = 8.435433!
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
        Me.lblCompany.Left = 7.874001!
        Me.lblCompany.MultiLine = False
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; wh" & _
            "ite-space: nowrap; ddo-char-set: 0"
        Me.lblCompany.Text = "lblCompany"
        Me.lblCompany.Top = 0.1968504!
        Me.lblCompany.Width = 3.149622!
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
        Me.lblCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCode.Text = "Code"
        Me.lblCode.Top = 0.5917323!
        Me.lblCode.Width = 0.6299213!
        '
        'lblEquipment
        '
        Me.lblEquipment.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEquipment.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEquipment.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEquipment.Height = 0.276!
        Me.lblEquipment.HyperLink = Nothing
        Me.lblEquipment.Left = 0.6299213!
        Me.lblEquipment.MultiLine = False
        Me.lblEquipment.Name = "lblEquipment"
        Me.lblEquipment.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblEquipment.Text = "Equipment"
        Me.lblEquipment.Top = 0.5905512!
        Me.lblEquipment.Width = 3.36!
        '
        'lblParts
        '
        Me.lblParts.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Height = 0.276!
        Me.lblParts.HyperLink = Nothing
        Me.lblParts.Left = 0.6299213!
        Me.lblParts.MultiLine = False
        Me.lblParts.Name = "lblParts"
        Me.lblParts.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblParts.Text = "Parts"
        Me.lblParts.Top = 0.8661417!
        Me.lblParts.Width = 3.36!
        '
        'lblPartCode
        '
        Me.lblPartCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartCode.Height = 0.2755905!
        Me.lblPartCode.HyperLink = Nothing
        Me.lblPartCode.Left = 3.99!
        Me.lblPartCode.MultiLine = False
        Me.lblPartCode.Name = "lblPartCode"
        Me.lblPartCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPartCode.Text = "Part Code"
        Me.lblPartCode.Top = 0.591!
        Me.lblPartCode.Width = 1.299213!
        '
        'lblDrawingNo
        '
        Me.lblDrawingNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Height = 0.2755905!
        Me.lblDrawingNo.HyperLink = Nothing
        Me.lblDrawingNo.Left = 3.99!
        Me.lblDrawingNo.MultiLine = False
        Me.lblDrawingNo.Name = "lblDrawingNo"
        Me.lblDrawingNo.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblDrawingNo.Text = "Drawing No."
        Me.lblDrawingNo.Top = 0.867!
        Me.lblDrawingNo.Width = 1.299213!
        '
        'lblTMSA
        '
        Me.lblTMSA.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTMSA.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTMSA.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTMSA.Height = 0.2755905!
        Me.lblTMSA.HyperLink = Nothing
        Me.lblTMSA.Left = 5.281252!
        Me.lblTMSA.Name = "lblTMSA"
        Me.lblTMSA.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTMSA.Text = "TMSA"
        Me.lblTMSA.Top = 0.5914488!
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
        Me.lblUnit.Left = 5.281252!
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblUnit.Text = "Unit"
        Me.lblUnit.Top = 0.8670393!
        Me.lblUnit.Width = 0.472441!
        '
        'lblWork
        '
        Me.lblWork.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblWork.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblWork.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblWork.Height = 0.2755905!
        Me.lblWork.HyperLink = Nothing
        Me.lblWork.Left = 5.753693!
        Me.lblWork.Name = "lblWork"
        Me.lblWork.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: c" & _
            "enter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblWork.Text = "Working"
        Me.lblWork.Top = 0.5914488!
        Me.lblWork.Width = 0.472441!
        '
        'lblStandard
        '
        Me.lblStandard.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStandard.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStandard.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStandard.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStandard.Height = 0.2755905!
        Me.lblStandard.HyperLink = Nothing
        Me.lblStandard.Left = 6.227252!
        Me.lblStandard.Name = "lblStandard"
        Me.lblStandard.Style = "background-color: LightGrey; font-family: Arial; font-size: 6.75pt; text-align: c" & _
            "enter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblStandard.Text = "Standard"
        Me.lblStandard.Top = 0.5914488!
        Me.lblStandard.Width = 0.472441!
        '
        'lblONHND
        '
        Me.lblONHND.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblONHND.Height = 0.2755905!
        Me.lblONHND.HyperLink = Nothing
        Me.lblONHND.Left = 6.698252!
        Me.lblONHND.Name = "lblONHND"
        Me.lblONHND.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: c" & _
            "enter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblONHND.Text = "Spare R.O.B."
        Me.lblONHND.Top = 0.5914488!
        Me.lblONHND.Width = 0.472441!
        '
        'lblPWhereUsed
        '
        Me.lblPWhereUsed.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPWhereUsed.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPWhereUsed.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPWhereUsed.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPWhereUsed.Height = 0.2755905!
        Me.lblPWhereUsed.HyperLink = Nothing
        Me.lblPWhereUsed.Left = 7.170252!
        Me.lblPWhereUsed.Name = "lblPWhereUsed"
        Me.lblPWhereUsed.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: " & _
            "center; vertical-align: middle; white-space: inherit; ddo-char-set: 1"
        Me.lblPWhereUsed.Text = "Parts Where" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " used"
        Me.lblPWhereUsed.Top = 0.5914488!
        Me.lblPWhereUsed.Width = 1.181102!
        '
        'lblSMDMDSDoc
        '
        Me.lblSMDMDSDoc.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSMDMDSDoc.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSMDMDSDoc.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSMDMDSDoc.Height = 0.2755905!
        Me.lblSMDMDSDoc.HyperLink = Nothing
        Me.lblSMDMDSDoc.Left = 8.725!
        Me.lblSMDMDSDoc.Name = "lblSMDMDSDoc"
        Me.lblSMDMDSDoc.Style = "background-color: LightGrey; font-family: Arial; font-size: 6.75pt; text-align: c" & _
            "enter; vertical-align: middle; white-space: nowrap; ddo-char-set: 1"
        Me.lblSMDMDSDoc.Text = "SMD / MD / SDoC"
        Me.lblSMDMDSDoc.Top = 0.5905512!
        Me.lblSMDMDSDoc.Width = 0.9206686!
        '
        'lblStore
        '
        Me.lblStore.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStore.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStore.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStore.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblStore.Height = 0.2755905!
        Me.lblStore.HyperLink = Nothing
        Me.lblStore.Left = 8.725!
        Me.lblStore.Name = "lblStore"
        Me.lblStore.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblStore.Text = "Store"
        Me.lblStore.Top = 0.869!
        Me.lblStore.Width = 0.9206686!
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
        Me.lblRemarks.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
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
        Me.lblFinishedPlan.Left = 7.170252!
        Me.lblFinishedPlan.Name = "lblFinishedPlan"
        Me.lblFinishedPlan.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblFinishedPlan.Text = "Finished Plan"
        Me.lblFinishedPlan.Top = 0.8694488!
        Me.lblFinishedPlan.Width = 1.181102!
        '
        'lblMaterials
        '
        Me.lblMaterials.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMaterials.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMaterials.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMaterials.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMaterials.Height = 0.2755905!
        Me.lblMaterials.HyperLink = Nothing
        Me.lblMaterials.Left = 5.753252!
        Me.lblMaterials.Name = "lblMaterials"
        Me.lblMaterials.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cen" & _
            "ter; vertical-align: middle; white-space: inherit; ddo-char-set: 1"
        Me.lblMaterials.Text = "Materials"
        Me.lblMaterials.Top = 0.8684488!
        Me.lblMaterials.Width = 1.424!
        '
        'lblIHMPart
        '
        Me.lblIHMPart.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblIHMPart.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblIHMPart.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblIHMPart.Height = 0.2755905!
        Me.lblIHMPart.HyperLink = Nothing
        Me.lblIHMPart.Left = 8.351252!
        Me.lblIHMPart.Name = "lblIHMPart"
        Me.lblIHMPart.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: c" & _
            "enter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblIHMPart.Text = "IHM" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Part"
        Me.lblIHMPart.Top = 0.5914488!
        Me.lblIHMPart.Width = 0.37!
        '
        'lblIHMTable
        '
        Me.lblIHMTable.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblIHMTable.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblIHMTable.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblIHMTable.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblIHMTable.Height = 0.2755905!
        Me.lblIHMTable.HyperLink = Nothing
        Me.lblIHMTable.Left = 8.351252!
        Me.lblIHMTable.Name = "lblIHMTable"
        Me.lblIHMTable.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: c" & _
            "enter; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
        Me.lblIHMTable.Text = "IHM" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Table"
        Me.lblIHMTable.Top = 0.8674488!
        Me.lblIHMTable.Width = 0.37!
        '
        'Detail
        '
        Me.Detail.CanShrink = True
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtDummy3, Me.txtFinishedPlan, Me.txtEquipment, Me.txtEquipment_Name, Me.txtParts, Me.txtParts_Name, Me.txtTMSA, Me.txtUnit, Me.txtWork, Me.txtStandard, Me.txtPartsWhereUsed, Me.txtStore_Code, Me.txtONHND, Me.txtMaterials, Me.txtStore, Me.txtRemarks, Me.txtIHMPart, Me.txtIHMTable, Me.chkSMD, Me.chkMD, Me.chkSDoc, Me.txtParts_Code, Me.txtDrawing_No})
        Me.Detail.Height = 0.394!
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
        'txtFinishedPlan
        '
        Me.txtFinishedPlan.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFinishedPlan.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFinishedPlan.DataField = "FinishedPlan"
        Me.txtFinishedPlan.Height = 0.1968504!
        Me.txtFinishedPlan.Left = 7.170252!
        Me.txtFinishedPlan.Name = "txtFinishedPlan"
        Me.txtFinishedPlan.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "top; white-space: inherit; ddo-char-set: 0"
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
        Me.txtEquipment.Left = 0.0!
        Me.txtEquipment.MultiLine = False
        Me.txtEquipment.Name = "txtEquipment"
        Me.txtEquipment.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtEquipment.Text = Nothing
        Me.txtEquipment.Top = 0.0!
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
        Me.txtEquipment_Name.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "top; white-space: inherit; ddo-char-set: 0"
        Me.txtEquipment_Name.Text = Nothing
        Me.txtEquipment_Name.Top = 0.0!
        Me.txtEquipment_Name.Width = 3.36!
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
        Me.txtParts_Name.Width = 3.36!
        '
        'txtTMSA
        '
        Me.txtTMSA.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTMSA.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTMSA.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTMSA.DataField = "TMSA"
        Me.txtTMSA.Height = 0.1968504!
        Me.txtTMSA.Left = 5.281!
        Me.txtTMSA.Name = "txtTMSA"
        Me.txtTMSA.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "middle; white-space: nowrap; ddo-char-set: 0"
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
        Me.txtUnit.Left = 5.281!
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
        Me.txtWork.Left = 5.754!
        Me.txtWork.MultiLine = False
        Me.txtWork.Name = "txtWork"
        Me.txtWork.OutputFormat = resources.GetString("txtWork.OutputFormat")
        Me.txtWork.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v" & _
            "ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtWork.Text = Nothing
        Me.txtWork.Top = 0.0!
        Me.txtWork.Width = 0.472441!
        '
        'txtStandard
        '
        Me.txtStandard.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStandard.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStandard.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStandard.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStandard.DataField = "Standard"
        Me.txtStandard.Height = 0.1968504!
        Me.txtStandard.Left = 6.226252!
        Me.txtStandard.MultiLine = False
        Me.txtStandard.Name = "txtStandard"
        Me.txtStandard.OutputFormat = resources.GetString("txtStandard.OutputFormat")
        Me.txtStandard.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v" & _
            "ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtStandard.Text = Nothing
        Me.txtStandard.Top = 0.0!
        Me.txtStandard.Width = 0.472441!
        '
        'txtPartsWhereUsed
        '
        Me.txtPartsWhereUsed.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPartsWhereUsed.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPartsWhereUsed.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPartsWhereUsed.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPartsWhereUsed.DataField = "Parts_Where_Used"
        Me.txtPartsWhereUsed.Height = 0.1968504!
        Me.txtPartsWhereUsed.Left = 7.170252!
        Me.txtPartsWhereUsed.Name = "txtPartsWhereUsed"
        Me.txtPartsWhereUsed.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "top; white-space: inherit; ddo-char-set: 0"
        Me.txtPartsWhereUsed.Text = Nothing
        Me.txtPartsWhereUsed.Top = 0.0!
        Me.txtPartsWhereUsed.Width = 1.181102!
        '
        'txtStore_Code
        '
        Me.txtStore_Code.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStore_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStore_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStore_Code.DataField = "Store_Code"
        Me.txtStore_Code.Height = 0.1968504!
        Me.txtStore_Code.Left = 8.725!
        Me.txtStore_Code.MultiLine = False
        Me.txtStore_Code.Name = "txtStore_Code"
        Me.txtStore_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "top; white-space: nowrap; ddo-char-set: 0"
        Me.txtStore_Code.Text = "AAA"
        Me.txtStore_Code.Top = 0.1968504!
        Me.txtStore_Code.Width = 0.3149606!
        '
        'txtONHND
        '
        Me.txtONHND.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHND.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHND.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtONHND.DataField = "ONHND"
        Me.txtONHND.Height = 0.1968504!
        Me.txtONHND.Left = 6.698252!
        Me.txtONHND.MultiLine = False
        Me.txtONHND.Name = "txtONHND"
        Me.txtONHND.OutputFormat = resources.GetString("txtONHND.OutputFormat")
        Me.txtONHND.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v" & _
            "ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtONHND.Text = Nothing
        Me.txtONHND.Top = 0.0!
        Me.txtONHND.Width = 0.472441!
        '
        'txtMaterials
        '
        Me.txtMaterials.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaterials.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaterials.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaterials.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaterials.DataField = "Materials"
        Me.txtMaterials.Height = 0.1968504!
        Me.txtMaterials.Left = 5.754!
        Me.txtMaterials.Name = "txtMaterials"
        Me.txtMaterials.OutputFormat = resources.GetString("txtMaterials.OutputFormat")
        Me.txtMaterials.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left;" & _
            " vertical-align: top; white-space: inherit; ddo-char-set: 1"
        Me.txtMaterials.Text = Nothing
        Me.txtMaterials.Top = 0.1968504!
        Me.txtMaterials.Width = 1.424!
        '
        'txtStore
        '
        Me.txtStore.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStore.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtStore.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStore.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtStore.DataField = "Store"
        Me.txtStore.Height = 0.1968504!
        Me.txtStore.Left = 9.041!
        Me.txtStore.Name = "txtStore"
        Me.txtStore.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "top; white-space: inherit; ddo-char-set: 0"
        Me.txtStore.Text = "AAA"
        Me.txtStore.Top = 0.1968504!
        Me.txtStore.Width = 0.6046696!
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
        Me.txtRemarks.Top = 0.0!
        Me.txtRemarks.Width = 1.417323!
        '
        'txtIHMPart
        '
        Me.txtIHMPart.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtIHMPart.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtIHMPart.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtIHMPart.DataField = "IHM_Part"
        Me.txtIHMPart.Height = 0.1968504!
        Me.txtIHMPart.Left = 8.351252!
        Me.txtIHMPart.MultiLine = False
        Me.txtIHMPart.Name = "txtIHMPart"
        Me.txtIHMPart.OutputFormat = resources.GetString("txtIHMPart.OutputFormat")
        Me.txtIHMPart.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtIHMPart.Text = "Ⅲ-4"
        Me.txtIHMPart.Top = 0.0!
        Me.txtIHMPart.Width = 0.37!
        '
        'txtIHMTable
        '
        Me.txtIHMTable.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtIHMTable.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtIHMTable.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtIHMTable.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtIHMTable.DataField = "IHM_Table"
        Me.txtIHMTable.Height = 0.1968504!
        Me.txtIHMTable.Left = 8.351252!
        Me.txtIHMTable.MultiLine = False
        Me.txtIHMTable.Name = "txtIHMTable"
        Me.txtIHMTable.OutputFormat = resources.GetString("txtIHMTable.OutputFormat")
        Me.txtIHMTable.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtIHMTable.Text = "A"
        Me.txtIHMTable.Top = 0.1968504!
        Me.txtIHMTable.Width = 0.37!
        '
        'chkSMD
        '
        Me.chkSMD.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkSMD.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkSMD.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkSMD.CheckAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkSMD.DataField = "SMD"
        Me.chkSMD.Height = 0.1968504!
        Me.chkSMD.Left = 8.725!
        Me.chkSMD.Name = "chkSMD"
        Me.chkSMD.Style = "font-size: 8.25pt; white-space: nowrap; ddo-char-set: 1"
        Me.chkSMD.Text = ""
        Me.chkSMD.Top = 0.0!
        Me.chkSMD.Width = 0.307!
        '
        'chkMD
        '
        Me.chkMD.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkMD.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkMD.CheckAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkMD.DataField = "MD"
        Me.chkMD.Height = 0.1968504!
        Me.chkMD.Left = 9.031!
        Me.chkMD.Name = "chkMD"
        Me.chkMD.Style = "font-size: 8.25pt; white-space: nowrap; ddo-char-set: 1"
        Me.chkMD.Text = ""
        Me.chkMD.Top = 0.0!
        Me.chkMD.Width = 0.307!
        '
        'chkSDoc
        '
        Me.chkSDoc.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkSDoc.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkSDoc.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkSDoc.CheckAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkSDoc.DataField = "SDoc"
        Me.chkSDoc.Height = 0.1968504!
        Me.chkSDoc.Left = 9.338!
        Me.chkSDoc.Name = "chkSDoc"
        Me.chkSDoc.Style = "font-size: 8.25pt; white-space: nowrap; ddo-char-set: 1"
        Me.chkSDoc.Text = ""
        Me.chkSDoc.Top = 0.0!
        Me.chkSDoc.Width = 0.307!
        '
        'txtParts_Code
        '
        Me.txtParts_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.DataField = "Parts_Code"
        Me.txtParts_Code.Height = 0.1968504!
        Me.txtParts_Code.Left = 3.99!
        Me.txtParts_Code.Name = "txtParts_Code"
        Me.txtParts_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "top; white-space: inherit; ddo-char-set: 0"
        Me.txtParts_Code.Text = Nothing
        Me.txtParts_Code.Top = 0.0!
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
        Me.txtDrawing_No.Left = 3.99!
        Me.txtDrawing_No.Name = "txtDrawing_No"
        Me.txtDrawing_No.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
            "top; white-space: inherit; ddo-char-set: 0"
        Me.txtDrawing_No.Text = Nothing
        Me.txtDrawing_No.Top = 0.1968504!
        Me.txtDrawing_No.Width = 1.299213!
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
        Me.lblLorrora.Left = 0.0!
        Me.lblLorrora.MultiLine = False
        Me.lblLorrora.Name = "lblLorrora"
        Me.lblLorrora.Style = "background-color: White; color: Silver; font-size: 9pt; font-style: italic; verti" & _
            "cal-align: middle; white-space: nowrap"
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
        Me.lblPAGE.Style = "background-color: White; font-size: 9pt; text-align: center; text-justify: auto; ve" & _
            "rtical-align: middle; white-space: nowrap; ddo-char-set: 0"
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
        'arIHMPartsList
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
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black" & _
                    "; font-family: ""Arial""; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 14pt; font-weight: bold", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEquipment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPartCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblWork, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStandard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblONHND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPWhereUsed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSMDMDSDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRemarks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFinishedPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMaterials, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblIHMPart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblIHMTable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFinishedPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTMSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWork, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStandard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPartsWhereUsed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStore_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtONHND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaterials, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemarks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIHMPart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIHMTable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).EndInit()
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
    Private WithEvents lblPartCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblDrawingNo As DataDynamics.ActiveReports.Label
    Private WithEvents lblTMSA As DataDynamics.ActiveReports.Label
    Private WithEvents lblUnit As DataDynamics.ActiveReports.Label
    Private WithEvents lblWork As DataDynamics.ActiveReports.Label
    Private WithEvents lblStandard As DataDynamics.ActiveReports.Label
    Private WithEvents lblONHND As DataDynamics.ActiveReports.Label
    Private WithEvents lblPWhereUsed As DataDynamics.ActiveReports.Label
    Private WithEvents lblSMDMDSDoc As DataDynamics.ActiveReports.Label
    Private WithEvents lblStore As DataDynamics.ActiveReports.Label
    Private WithEvents lblRemarks As DataDynamics.ActiveReports.Label
    Private WithEvents lblLorrora As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents txtEquipment As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtEquipment_Name As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts_Name As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTMSA As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtUnit As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtWork As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtStandard As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtPartsWhereUsed As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtStore_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtONHND As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtMaterials As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtStore As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtRemarks As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDummy3 As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtFinishedPlan As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblFinishedPlan As DataDynamics.ActiveReports.Label
    Private WithEvents lblMaterials As DataDynamics.ActiveReports.Label
    Private WithEvents lblIHMPart As DataDynamics.ActiveReports.Label
    Private WithEvents lblIHMTable As DataDynamics.ActiveReports.Label
    Private WithEvents txtIHMPart As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtIHMTable As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtParts_Code As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDrawing_No As DataDynamics.ActiveReports.TextBox
    Private WithEvents chkSMD As DataDynamics.ActiveReports.CheckBox
    Private WithEvents chkMD As DataDynamics.ActiveReports.CheckBox
    Private WithEvents chkSDoc As DataDynamics.ActiveReports.CheckBox
End Class
