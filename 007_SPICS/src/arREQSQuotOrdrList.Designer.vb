Partial Public Class arREQSQuotOrdrList
    Inherits DataDynamics.ActiveReports.ActiveReport

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arREQSQuotOrdrList))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader()
        Me.lblShortageMark = New DataDynamics.ActiveReports.Label()
        Me.lblComment = New DataDynamics.ActiveReports.Label()
        Me.lblNote = New DataDynamics.ActiveReports.Label()
        Me.lblShipName = New DataDynamics.ActiveReports.Label()
        Me.lblHeader = New DataDynamics.ActiveReports.Label()
        Me.lblPrintDate = New DataDynamics.ActiveReports.Label()
        Me.lblCompany = New DataDynamics.ActiveReports.Label()
        Me.lblCode = New DataDynamics.ActiveReports.Label()
        Me.lblEquipment = New DataDynamics.ActiveReports.Label()
        Me.lblParts = New DataDynamics.ActiveReports.Label()
        Me.lblASSESS = New DataDynamics.ActiveReports.Label()
        Me.lblUnit = New DataDynamics.ActiveReports.Label()
        Me.lblSupp1 = New DataDynamics.ActiveReports.Label()
        Me.lblCurr1 = New DataDynamics.ActiveReports.Label()
        Me.lblRate1 = New DataDynamics.ActiveReports.Label()
        Me.lblDelivPort = New DataDynamics.ActiveReports.Label()
        Me.lblCodeNo = New DataDynamics.ActiveReports.Label()
        Me.txtDelivPort = New DataDynamics.ActiveReports.TextBox()
        Me.txtCodeNo = New DataDynamics.ActiveReports.TextBox()
        Me.lblMadeBy = New DataDynamics.ActiveReports.Label()
        Me.txtMadeBy = New DataDynamics.ActiveReports.TextBox()
        Me.lblMadeOn = New DataDynamics.ActiveReports.Label()
        Me.txtMadeOn = New DataDynamics.ActiveReports.TextBox()
        Me.lblDELIVDate = New DataDynamics.ActiveReports.Label()
        Me.txtDELIVFrom = New DataDynamics.ActiveReports.TextBox()
        Me.lblAssessedOn = New DataDynamics.ActiveReports.Label()
        Me.txtAssessedOn = New DataDynamics.ActiveReports.TextBox()
        Me.lblAssessedBy = New DataDynamics.ActiveReports.Label()
        Me.txtAssessedBy = New DataDynamics.ActiveReports.TextBox()
        Me.lblSepa = New DataDynamics.ActiveReports.Label()
        Me.txtDELIVTo = New DataDynamics.ActiveReports.TextBox()
        Me.lblREQSNo = New DataDynamics.ActiveReports.Label()
        Me.txtREQSNo = New DataDynamics.ActiveReports.TextBox()
        Me.lblRemark = New DataDynamics.ActiveReports.Label()
        Me.txtRemark = New DataDynamics.ActiveReports.TextBox()
        Me.chkDockUse = New DataDynamics.ActiveReports.CheckBox()
        Me.lblUgent = New DataDynamics.ActiveReports.Label()
        Me.lblRoutine = New DataDynamics.ActiveReports.Label()
        Me.optlUrgent = New DataDynamics.ActiveReports.Label()
        Me.optlRoutine = New DataDynamics.ActiveReports.Label()
        Me.lblSupp2 = New DataDynamics.ActiveReports.Label()
        Me.lblCurr2 = New DataDynamics.ActiveReports.Label()
        Me.lblRate2 = New DataDynamics.ActiveReports.Label()
        Me.lblSupp3 = New DataDynamics.ActiveReports.Label()
        Me.lblCurr3 = New DataDynamics.ActiveReports.Label()
        Me.lblRate3 = New DataDynamics.ActiveReports.Label()
        Me.lblSupp4 = New DataDynamics.ActiveReports.Label()
        Me.lblCurr4 = New DataDynamics.ActiveReports.Label()
        Me.lblRate4 = New DataDynamics.ActiveReports.Label()
        Me.lblSupp5 = New DataDynamics.ActiveReports.Label()
        Me.lblCurr5 = New DataDynamics.ActiveReports.Label()
        Me.lblRate5 = New DataDynamics.ActiveReports.Label()
        Me.lblSupp6 = New DataDynamics.ActiveReports.Label()
        Me.lblCurr6 = New DataDynamics.ActiveReports.Label()
        Me.lblRate6 = New DataDynamics.ActiveReports.Label()
        Me.lblSupp7 = New DataDynamics.ActiveReports.Label()
        Me.lblCurr7 = New DataDynamics.ActiveReports.Label()
        Me.lblRate7 = New DataDynamics.ActiveReports.Label()
        Me.lblSupp8 = New DataDynamics.ActiveReports.Label()
        Me.lblCurr8 = New DataDynamics.ActiveReports.Label()
        Me.lblRate8 = New DataDynamics.ActiveReports.Label()
        Me.lblSupp9 = New DataDynamics.ActiveReports.Label()
        Me.lblCurr9 = New DataDynamics.ActiveReports.Label()
        Me.lblRate9 = New DataDynamics.ActiveReports.Label()
        Me.lblSupp10 = New DataDynamics.ActiveReports.Label()
        Me.lblCurr10 = New DataDynamics.ActiveReports.Label()
        Me.lblRate10 = New DataDynamics.ActiveReports.Label()
        Me.lblGenuineType = New DataDynamics.ActiveReports.Label()
        Me.lblGenuineDesc = New DataDynamics.ActiveReports.Label()
        Me.txtOrderNo = New DataDynamics.ActiveReports.TextBox()
        Me.lblOrderNo = New DataDynamics.ActiveReports.Label()
        Me.lblPartsCode = New DataDynamics.ActiveReports.Label()
        Me.lblDrawingNo = New DataDynamics.ActiveReports.Label()
        Me.Detail = New DataDynamics.ActiveReports.Detail()
        Me.txtComment = New DataDynamics.ActiveReports.TextBox()
        Me.txtEquipment = New DataDynamics.ActiveReports.TextBox()
        Me.txtEquipment_Name = New DataDynamics.ActiveReports.TextBox()
        Me.txtParts = New DataDynamics.ActiveReports.TextBox()
        Me.txtParts_Name = New DataDynamics.ActiveReports.TextBox()
        Me.txtAssess = New DataDynamics.ActiveReports.TextBox()
        Me.txtUnit = New DataDynamics.ActiveReports.TextBox()
        Me.chk1 = New DataDynamics.ActiveReports.CheckBox()
        Me.txtOrdr1 = New DataDynamics.ActiveReports.TextBox()
        Me.chk2 = New DataDynamics.ActiveReports.CheckBox()
        Me.txtOrdr2 = New DataDynamics.ActiveReports.TextBox()
        Me.chk3 = New DataDynamics.ActiveReports.CheckBox()
        Me.txtOrdr3 = New DataDynamics.ActiveReports.TextBox()
        Me.chk4 = New DataDynamics.ActiveReports.CheckBox()
        Me.txtOrdr4 = New DataDynamics.ActiveReports.TextBox()
        Me.chk5 = New DataDynamics.ActiveReports.CheckBox()
        Me.txtOrdr5 = New DataDynamics.ActiveReports.TextBox()
        Me.chk6 = New DataDynamics.ActiveReports.CheckBox()
        Me.txtOrdr6 = New DataDynamics.ActiveReports.TextBox()
        Me.chk7 = New DataDynamics.ActiveReports.CheckBox()
        Me.txtOrdr7 = New DataDynamics.ActiveReports.TextBox()
        Me.chk8 = New DataDynamics.ActiveReports.CheckBox()
        Me.txtOrdr8 = New DataDynamics.ActiveReports.TextBox()
        Me.chk9 = New DataDynamics.ActiveReports.CheckBox()
        Me.txtOrdr9 = New DataDynamics.ActiveReports.TextBox()
        Me.chk10 = New DataDynamics.ActiveReports.CheckBox()
        Me.txtOrdr10 = New DataDynamics.ActiveReports.TextBox()
        Me.txtTORDR1 = New DataDynamics.ActiveReports.TextBox()
        Me.txtTORDR2 = New DataDynamics.ActiveReports.TextBox()
        Me.txtTORDR3 = New DataDynamics.ActiveReports.TextBox()
        Me.txtTORDR4 = New DataDynamics.ActiveReports.TextBox()
        Me.txtTORDR5 = New DataDynamics.ActiveReports.TextBox()
        Me.txtTORDR6 = New DataDynamics.ActiveReports.TextBox()
        Me.txtTORDR7 = New DataDynamics.ActiveReports.TextBox()
        Me.txtTORDR8 = New DataDynamics.ActiveReports.TextBox()
        Me.txtTORDR9 = New DataDynamics.ActiveReports.TextBox()
        Me.txtTORDR10 = New DataDynamics.ActiveReports.TextBox()
        Me.txtGenuineType = New DataDynamics.ActiveReports.TextBox()
        Me.txtParts_Code = New DataDynamics.ActiveReports.TextBox()
        Me.txtDrawing_No = New DataDynamics.ActiveReports.TextBox()
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter()
        Me.lblLorrora = New DataDynamics.ActiveReports.Label()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.lblPAGE = New DataDynamics.ActiveReports.Label()
        Me.Label2 = New DataDynamics.ActiveReports.Label()
        Me.lblTotalT = New DataDynamics.ActiveReports.Label()
        Me.lblTPrice1 = New DataDynamics.ActiveReports.Label()
        Me.lblTPrice2 = New DataDynamics.ActiveReports.Label()
        Me.lblTPrice3 = New DataDynamics.ActiveReports.Label()
        Me.lblTPrice4 = New DataDynamics.ActiveReports.Label()
        Me.lblTPrice5 = New DataDynamics.ActiveReports.Label()
        Me.lblTPrice6 = New DataDynamics.ActiveReports.Label()
        Me.lblTPrice7 = New DataDynamics.ActiveReports.Label()
        Me.lblTPrice8 = New DataDynamics.ActiveReports.Label()
        Me.lblTPrice9 = New DataDynamics.ActiveReports.Label()
        Me.lblTPrice10 = New DataDynamics.ActiveReports.Label()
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
        CType(Me.lblASSESS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSupp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDelivPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCodeNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDelivPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCodeNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMadeBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMadeBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMadeOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMadeOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDELIVDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDELIVFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAssessedOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAssessedOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAssessedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAssessedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSepa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDELIVTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblREQSNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtREQSNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRemark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDockUse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUgent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRoutine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optlUrgent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optlRoutine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSupp2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSupp3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRate3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSupp4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRate4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSupp5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRate5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSupp6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRate6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSupp7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRate7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSupp8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRate8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSupp9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurr9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRate9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSupp10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurr10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRate10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGenuineType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGenuineDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrderNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOrderNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPartsCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAssess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdr4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdr5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdr6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdr7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdr8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdr9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdr10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTORDR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTORDR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTORDR3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTORDR4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTORDR5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTORDR6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTORDR7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTORDR8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTORDR9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTORDR10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenuineType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTotalT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTPrice1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTPrice2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTPrice3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTPrice4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTPrice5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTPrice6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTPrice7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTPrice8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTPrice9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTPrice10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShortageMark, Me.lblComment, Me.lblNote, Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany, Me.lblCode, Me.lblEquipment, Me.lblParts, Me.lblASSESS, Me.lblUnit, Me.lblSupp1, Me.lblCurr1, Me.lblRate1, Me.lblDelivPort, Me.lblCodeNo, Me.txtDelivPort, Me.txtCodeNo, Me.lblMadeBy, Me.txtMadeBy, Me.lblMadeOn, Me.txtMadeOn, Me.lblDELIVDate, Me.txtDELIVFrom, Me.lblAssessedOn, Me.txtAssessedOn, Me.lblAssessedBy, Me.txtAssessedBy, Me.lblSepa, Me.txtDELIVTo, Me.lblREQSNo, Me.txtREQSNo, Me.lblRemark, Me.txtRemark, Me.chkDockUse, Me.lblUgent, Me.lblRoutine, Me.optlUrgent, Me.optlRoutine, Me.lblSupp2, Me.lblCurr2, Me.lblRate2, Me.lblSupp3, Me.lblCurr3, Me.lblRate3, Me.lblSupp4, Me.lblCurr4, Me.lblRate4, Me.lblSupp5, Me.lblCurr5, Me.lblRate5, Me.lblSupp6, Me.lblCurr6, Me.lblRate6, Me.lblSupp7, Me.lblCurr7, Me.lblRate7, Me.lblSupp8, Me.lblCurr8, Me.lblRate8, Me.lblSupp9, Me.lblCurr9, Me.lblRate9, Me.lblSupp10, Me.lblCurr10, Me.lblRate10, Me.lblGenuineType, Me.lblGenuineDesc, Me.txtOrderNo, Me.lblOrderNo, Me.lblPartsCode, Me.lblDrawingNo})
        Me.PageHeader.Height = 1.969!
        Me.PageHeader.Name = "PageHeader"
        '
        'lblShortageMark
        '
        Me.lblShortageMark.Height = 0.1456693!
        Me.lblShortageMark.HyperLink = Nothing
        Me.lblShortageMark.Left = 5.662441E-07!
        Me.lblShortageMark.MultiLine = False
        Me.lblShortageMark.Name = "lblShortageMark"
        Me.lblShortageMark.Style = "background-color: White; color: Red; font-family: Lucida Sans Unicode; font-size:" &
    " 11.25pt; font-weight: bold; vertical-align: middle; white-space: nowrap; ddo-ch" &
    "ar-set: 0"
        Me.lblShortageMark.Text = "∗"
        Me.lblShortageMark.Top = 1.312205!
        Me.lblShortageMark.Width = 0.1574802!
        '
        'lblComment
        '
        Me.lblComment.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblComment.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblComment.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblComment.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblComment.Height = 0.472441!
        Me.lblComment.HyperLink = Nothing
        Me.lblComment.Left = 0!
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" &
    "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblComment.Text = ""
        Me.lblComment.Top = 1.496063!
        Me.lblComment.Width = 0.1574803!
        '
        'lblNote
        '
        Me.lblNote.Height = 0.1968504!
        Me.lblNote.HyperLink = Nothing
        Me.lblNote.Left = 0.1574803!
        Me.lblNote.MultiLine = False
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: normal; " &
    "vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblNote.Text = " shows there comments of Shipboard and/or Headquarters"
        Me.lblNote.Top = 1.28189!
        Me.lblNote.Width = 3.29952!
        '
        'lblShipName
        '
        Me.lblShipName.Height = 0.1968504!
        Me.lblShipName.HyperLink = Nothing
        Me.lblShipName.Left = 0!
        Me.lblShipName.MultiLine = False
        Me.lblShipName.Name = "lblShipName"
        Me.lblShipName.Style = "font-family: Arial; font-size: 9.75pt; vertical-align: middle; white-space: nowrap" &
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
        Me.lblHeader.Style = "font-family: Arial; font-size: 14.25pt; font-weight: bold; vertical-align: middle;" &
    " white-space: nowrap; ddo-char-set: 0"
        Me.lblHeader.Text = "lblHeader"
        Me.lblHeader.Top = 0.3181103!
        Me.lblHeader.Width = 3.672!
        '
        'lblPrintDate
        '
        Me.lblPrintDate.Height = 0.1968504!
        Me.lblPrintDate.HyperLink = Nothing
        Me.lblPrintDate.Left = 8.435431!
        Me.lblPrintDate.MultiLine = False
        Me.lblPrintDate.Name = "lblPrintDate"
        Me.lblPrintDate.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; wh" &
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
        Me.lblCompany.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; wh" &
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
        Me.lblCode.Height = 0.4724411!
        Me.lblCode.HyperLink = Nothing
        Me.lblCode.Left = 0.1574803!
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" &
    "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCode.Text = "Code"
        Me.lblCode.Top = 1.496063!
        Me.lblCode.Width = 0.6299213!
        '
        'lblEquipment
        '
        Me.lblEquipment.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEquipment.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEquipment.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEquipment.Height = 0.2755907!
        Me.lblEquipment.HyperLink = Nothing
        Me.lblEquipment.Left = 0.7874016!
        Me.lblEquipment.MultiLine = False
        Me.lblEquipment.Name = "lblEquipment"
        Me.lblEquipment.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" &
    "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblEquipment.Text = "Equipment"
        Me.lblEquipment.Top = 1.496063!
        Me.lblEquipment.Width = 1.889598!
        '
        'lblParts
        '
        Me.lblParts.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblParts.Height = 0.1968504!
        Me.lblParts.HyperLink = Nothing
        Me.lblParts.Left = 0.7874014!
        Me.lblParts.MultiLine = False
        Me.lblParts.Name = "lblParts"
        Me.lblParts.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cente" &
    "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblParts.Text = "Parts"
        Me.lblParts.Top = 1.771654!
        Me.lblParts.Width = 1.889599!
        '
        'lblASSESS
        '
        Me.lblASSESS.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblASSESS.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblASSESS.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblASSESS.Height = 0.2755907!
        Me.lblASSESS.HyperLink = Nothing
        Me.lblASSESS.Left = 3.583!
        Me.lblASSESS.Name = "lblASSESS"
        Me.lblASSESS.Style = "background-color: LightGrey; font-family: Arial; font-size: 6pt; text-align: cente" &
    "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblASSESS.Text = "Assess"
        Me.lblASSESS.Top = 1.496063!
        Me.lblASSESS.Width = 0.2920001!
        '
        'lblUnit
        '
        Me.lblUnit.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnit.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnit.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnit.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblUnit.Height = 0.1968504!
        Me.lblUnit.HyperLink = Nothing
        Me.lblUnit.Left = 3.583!
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Style = "background-color: LightGrey; font-family: Arial; font-size: 8pt; text-align: cente" &
    "r; vertical-align: middle; white-space: nowrap; ddo-char-set: 1"
        Me.lblUnit.Text = "Unit"
        Me.lblUnit.Top = 1.771654!
        Me.lblUnit.Width = 0.2919998!
        '
        'lblSupp1
        '
        Me.lblSupp1.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp1.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp1.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp1.Height = 0.2755907!
        Me.lblSupp1.HyperLink = Nothing
        Me.lblSupp1.Left = 4.008662!
        Me.lblSupp1.Name = "lblSupp1"
        Me.lblSupp1.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: le" &
    "ft; text-justify: auto; vertical-align: middle; white-space: inherit; ddo-char-s" &
    "et: 0"
        Me.lblSupp1.Text = ""
        Me.lblSupp1.Top = 1.496063!
        Me.lblSupp1.Width = 0.7086616!
        '
        'lblCurr1
        '
        Me.lblCurr1.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr1.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr1.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr1.Height = 0.1968504!
        Me.lblCurr1.HyperLink = Nothing
        Me.lblCurr1.Left = 4.008662!
        Me.lblCurr1.Name = "lblCurr1"
        Me.lblCurr1.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" &
    "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCurr1.Text = ""
        Me.lblCurr1.Top = 1.771654!
        Me.lblCurr1.Width = 0.3149606!
        '
        'lblRate1
        '
        Me.lblRate1.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate1.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.lblRate1.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate1.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate1.Height = 0.1968504!
        Me.lblRate1.HyperLink = Nothing
        Me.lblRate1.Left = 4.323623!
        Me.lblRate1.Name = "lblRate1"
        Me.lblRate1.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ri" &
    "ght; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblRate1.Text = ""
        Me.lblRate1.Top = 1.771654!
        Me.lblRate1.Width = 0.3937008!
        '
        'lblDelivPort
        '
        Me.lblDelivPort.Height = 0.1770833!
        Me.lblDelivPort.HyperLink = Nothing
        Me.lblDelivPort.Left = 6.771657!
        Me.lblDelivPort.Name = "lblDelivPort"
        Me.lblDelivPort.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-c" &
    "har-set: 0"
        Me.lblDelivPort.Text = "Delivered Port : "
        Me.lblDelivPort.Top = 0.8440941!
        Me.lblDelivPort.Width = 1.176773!
        '
        'lblCodeNo
        '
        Me.lblCodeNo.Height = 0.1770833!
        Me.lblCodeNo.HyperLink = Nothing
        Me.lblCodeNo.Left = 4.302819!
        Me.lblCodeNo.Name = "lblCodeNo"
        Me.lblCodeNo.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-ch" &
    "ar-set: 0"
        Me.lblCodeNo.Text = "Code No. : "
        Me.lblCodeNo.Top = 0.394!
        Me.lblCodeNo.Width = 0.7807083!
        '
        'txtDelivPort
        '
        Me.txtDelivPort.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDelivPort.Height = 0.1771654!
        Me.txtDelivPort.Left = 7.987407!
        Me.txtDelivPort.Name = "txtDelivPort"
        Me.txtDelivPort.Style = "font-family: Arial; font-size: 9pt; white-space: nowrap; ddo-char-set: 0"
        Me.txtDelivPort.Text = Nothing
        Me.txtDelivPort.Top = 0.8440941!
        Me.txtDelivPort.Width = 2.996846!
        '
        'txtCodeNo
        '
        Me.txtCodeNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCodeNo.Height = 0.1771653!
        Me.txtCodeNo.Left = 5.104!
        Me.txtCodeNo.Name = "txtCodeNo"
        Me.txtCodeNo.Style = "font-family: Arial; font-size: 9pt; white-space: nowrap; ddo-char-set: 0"
        Me.txtCodeNo.Text = Nothing
        Me.txtCodeNo.Top = 0.394!
        Me.txtCodeNo.Width = 0.7893701!
        '
        'lblMadeBy
        '
        Me.lblMadeBy.Height = 0.1770834!
        Me.lblMadeBy.HyperLink = Nothing
        Me.lblMadeBy.Left = 8.790155!
        Me.lblMadeBy.Name = "lblMadeBy"
        Me.lblMadeBy.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-ch" &
    "ar-set: 0"
        Me.lblMadeBy.Text = "by : "
        Me.lblMadeBy.Top = 1.057873!
        Me.lblMadeBy.Width = 0.540554!
        '
        'txtMadeBy
        '
        Me.txtMadeBy.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeBy.Height = 0.1771653!
        Me.txtMadeBy.Left = 9.379129!
        Me.txtMadeBy.Name = "txtMadeBy"
        Me.txtMadeBy.Style = "font-family: Arial; font-size: 9pt; white-space: nowrap; ddo-char-set: 0"
        Me.txtMadeBy.Text = Nothing
        Me.txtMadeBy.Top = 1.058268!
        Me.txtMadeBy.Width = 1.644493!
        '
        'lblMadeOn
        '
        Me.lblMadeOn.Height = 0.1770834!
        Me.lblMadeOn.HyperLink = Nothing
        Me.lblMadeOn.Left = 6.771654!
        Me.lblMadeOn.Name = "lblMadeOn"
        Me.lblMadeOn.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-ch" &
    "ar-set: 0"
        Me.lblMadeOn.Text = "Made on : "
        Me.lblMadeOn.Top = 1.058267!
        Me.lblMadeOn.Width = 1.174409!
        '
        'txtMadeOn
        '
        Me.txtMadeOn.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeOn.Height = 0.1771653!
        Me.txtMadeOn.Left = 7.9874!
        Me.txtMadeOn.Name = "txtMadeOn"
        Me.txtMadeOn.Style = "font-family: Arial; font-size: 9pt; text-align: center; white-space: nowrap; ddo-c" &
    "har-set: 0"
        Me.txtMadeOn.Text = "2010/12/25"
        Me.txtMadeOn.Top = 1.058267!
        Me.txtMadeOn.Width = 0.7787403!
        '
        'lblDELIVDate
        '
        Me.lblDELIVDate.Height = 0.1770834!
        Me.lblDELIVDate.HyperLink = Nothing
        Me.lblDELIVDate.Left = 6.771654!
        Me.lblDELIVDate.Name = "lblDELIVDate"
        Me.lblDELIVDate.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-ch" &
    "ar-set: 0"
        Me.lblDELIVDate.Text = "Delivered Date : "
        Me.lblDELIVDate.Top = 0.6362203!
        Me.lblDELIVDate.Width = 1.176776!
        '
        'txtDELIVFrom
        '
        Me.txtDELIVFrom.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVFrom.Height = 0.1771653!
        Me.txtDELIVFrom.Left = 7.987407!
        Me.txtDELIVFrom.Name = "txtDELIVFrom"
        Me.txtDELIVFrom.Style = "font-family: Arial; font-size: 9pt; text-align: center; white-space: nowrap; ddo-" &
    "char-set: 0"
        Me.txtDELIVFrom.Text = "2010/12/25"
        Me.txtDELIVFrom.Top = 0.63622!
        Me.txtDELIVFrom.Width = 0.7787403!
        '
        'lblAssessedOn
        '
        Me.lblAssessedOn.Height = 0.1770834!
        Me.lblAssessedOn.HyperLink = Nothing
        Me.lblAssessedOn.Left = 6.771654!
        Me.lblAssessedOn.Name = "lblAssessedOn"
        Me.lblAssessedOn.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-ch" &
    "ar-set: 0"
        Me.lblAssessedOn.Text = "Assessed on : "
        Me.lblAssessedOn.Top = 1.266536!
        Me.lblAssessedOn.Width = 1.174409!
        '
        'txtAssessedOn
        '
        Me.txtAssessedOn.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtAssessedOn.Height = 0.1771653!
        Me.txtAssessedOn.Left = 7.9874!
        Me.txtAssessedOn.Name = "txtAssessedOn"
        Me.txtAssessedOn.Style = "font-family: Arial; font-size: 9pt; text-align: center; white-space: nowrap; ddo-" &
    "char-set: 0"
        Me.txtAssessedOn.Text = "2010/12/25"
        Me.txtAssessedOn.Top = 1.266536!
        Me.txtAssessedOn.Width = 0.7787403!
        '
        'lblAssessedBy
        '
        Me.lblAssessedBy.Height = 0.1770834!
        Me.lblAssessedBy.HyperLink = Nothing
        Me.lblAssessedBy.Left = 8.790155!
        Me.lblAssessedBy.Name = "lblAssessedBy"
        Me.lblAssessedBy.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-ch" &
    "ar-set: 0"
        Me.lblAssessedBy.Text = "by : "
        Me.lblAssessedBy.Top = 1.266142!
        Me.lblAssessedBy.Width = 0.540554!
        '
        'txtAssessedBy
        '
        Me.txtAssessedBy.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtAssessedBy.Height = 0.1771653!
        Me.txtAssessedBy.Left = 9.379129!
        Me.txtAssessedBy.Name = "txtAssessedBy"
        Me.txtAssessedBy.Style = "font-family: Arial; font-size: 9pt; white-space: nowrap; ddo-char-set: 0"
        Me.txtAssessedBy.Text = Nothing
        Me.txtAssessedBy.Top = 1.266536!
        Me.txtAssessedBy.Width = 1.644494!
        '
        'lblSepa
        '
        Me.lblSepa.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSepa.Height = 0.1770834!
        Me.lblSepa.HyperLink = Nothing
        Me.lblSepa.Left = 8.766144!
        Me.lblSepa.Name = "lblSepa"
        Me.lblSepa.Style = "font-family: Arial; font-size: 9pt; text-align: center; white-space: nowrap; ddo-c" &
    "har-set: 0"
        Me.lblSepa.Text = "-"
        Me.lblSepa.Top = 0.63622!
        Me.lblSepa.Width = 0.2169294!
        '
        'txtDELIVTo
        '
        Me.txtDELIVTo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVTo.Height = 0.1771653!
        Me.txtDELIVTo.Left = 8.983076!
        Me.txtDELIVTo.Name = "txtDELIVTo"
        Me.txtDELIVTo.Style = "font-family: Arial; font-size: 9pt; text-align: center; white-space: nowrap; ddo-" &
    "char-set: 0"
        Me.txtDELIVTo.Text = "2010/12/25"
        Me.txtDELIVTo.Top = 0.63622!
        Me.txtDELIVTo.Width = 0.7787403!
        '
        'lblREQSNo
        '
        Me.lblREQSNo.Height = 0.1770833!
        Me.lblREQSNo.HyperLink = Nothing
        Me.lblREQSNo.Left = 0!
        Me.lblREQSNo.Name = "lblREQSNo"
        Me.lblREQSNo.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-ch" &
    "ar-set: 0"
        Me.lblREQSNo.Text = "Requisition No. : "
        Me.lblREQSNo.Top = 0.636!
        Me.lblREQSNo.Width = 0.952!
        '
        'txtREQSNo
        '
        Me.txtREQSNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSNo.Height = 0.1771653!
        Me.txtREQSNo.Left = 0.952!
        Me.txtREQSNo.Name = "txtREQSNo"
        Me.txtREQSNo.Style = "font-family: Arial; font-size: 9pt; white-space: nowrap; ddo-char-set: 0"
        Me.txtREQSNo.Text = Nothing
        Me.txtREQSNo.Top = 0.636!
        Me.txtREQSNo.Width = 2!
        '
        'lblRemark
        '
        Me.lblRemark.Height = 0.1770833!
        Me.lblRemark.HyperLink = Nothing
        Me.lblRemark.Left = 0.157!
        Me.lblRemark.Name = "lblRemark"
        Me.lblRemark.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-ch" &
    "ar-set: 0"
        Me.lblRemark.Text = "Remarks : "
        Me.lblRemark.Top = 0.844!
        Me.lblRemark.Width = 0.780709!
        '
        'txtRemark
        '
        Me.txtRemark.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtRemark.CanGrow = False
        Me.txtRemark.Height = 0.4224411!
        Me.txtRemark.Left = 0.952!
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Style = "font-family: Arial; font-size: 9pt; white-space: inherit; ddo-char-set: 0"
        Me.txtRemark.Text = Nothing
        Me.txtRemark.Top = 0.8440944!
        Me.txtRemark.Width = 4.941701!
        '
        'chkDockUse
        '
        Me.chkDockUse.Height = 0.1666667!
        Me.chkDockUse.Left = 9.290158!
        Me.chkDockUse.Name = "chkDockUse"
        Me.chkDockUse.Style = "font-family: Arial; font-size: 9pt; white-space: nowrap; ddo-char-set: 0"
        Me.chkDockUse.Text = " Dock Use"
        Me.chkDockUse.Top = 0.4334646!
        Me.chkDockUse.Width = 0.896475!
        '
        'lblUgent
        '
        Me.lblUgent.Height = 0.1770834!
        Me.lblUgent.HyperLink = Nothing
        Me.lblUgent.Left = 7.68189!
        Me.lblUgent.Name = "lblUgent"
        Me.lblUgent.Style = "font-family: Arial; font-size: 9pt; text-align: left; vertical-align: middle; whit" &
    "e-space: nowrap; ddo-char-set: 0"
        Me.lblUgent.Text = "Urgent"
        Me.lblUgent.Top = 0.4232284!
        Me.lblUgent.Width = 0.5594489!
        '
        'lblRoutine
        '
        Me.lblRoutine.Height = 0.1770834!
        Me.lblRoutine.HyperLink = Nothing
        Me.lblRoutine.Left = 8.481503!
        Me.lblRoutine.Name = "lblRoutine"
        Me.lblRoutine.Style = "font-family: Arial; font-size: 9pt; text-align: left; vertical-align: middle; whit" &
    "e-space: nowrap; ddo-char-set: 0"
        Me.lblRoutine.Text = "Routine"
        Me.lblRoutine.Top = 0.4232284!
        Me.lblRoutine.Width = 0.5594489!
        '
        'optlUrgent
        '
        Me.optlUrgent.Height = 0.1661417!
        Me.optlUrgent.HyperLink = Nothing
        Me.optlUrgent.Left = 7.425198!
        Me.optlUrgent.Name = "optlUrgent"
        Me.optlUrgent.Style = "font-family: Lucida Sans Unicode; font-size: 14.25pt; font-weight: normal; text-al" &
    "ign: center; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.optlUrgent.Text = "◉"
        Me.optlUrgent.Top = 0.4275591!
        Me.optlUrgent.Width = 0.2094488!
        '
        'optlRoutine
        '
        Me.optlRoutine.Height = 0.1661417!
        Me.optlRoutine.HyperLink = Nothing
        Me.optlRoutine.Left = 8.27087!
        Me.optlRoutine.Name = "optlRoutine"
        Me.optlRoutine.Style = "font-family: Lucida Sans Unicode; font-size: 14.25pt; font-weight: normal; text-al" &
    "ign: center; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.optlRoutine.Text = "○"
        Me.optlRoutine.Top = 0.4275591!
        Me.optlRoutine.Width = 0.1787395!
        '
        'lblSupp2
        '
        Me.lblSupp2.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp2.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp2.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp2.Height = 0.2755907!
        Me.lblSupp2.HyperLink = Nothing
        Me.lblSupp2.Left = 4.717323!
        Me.lblSupp2.Name = "lblSupp2"
        Me.lblSupp2.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: le" &
    "ft; vertical-align: middle; white-space: inherit; ddo-char-set: 1"
        Me.lblSupp2.Text = ""
        Me.lblSupp2.Top = 1.496063!
        Me.lblSupp2.Width = 0.7086614!
        '
        'lblCurr2
        '
        Me.lblCurr2.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr2.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr2.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr2.Height = 0.1968504!
        Me.lblCurr2.HyperLink = Nothing
        Me.lblCurr2.Left = 4.717322!
        Me.lblCurr2.Name = "lblCurr2"
        Me.lblCurr2.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" &
    "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCurr2.Text = ""
        Me.lblCurr2.Top = 1.771653!
        Me.lblCurr2.Width = 0.3149606!
        '
        'lblRate2
        '
        Me.lblRate2.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate2.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.lblRate2.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate2.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate2.Height = 0.1968504!
        Me.lblRate2.HyperLink = Nothing
        Me.lblRate2.Left = 5.032283!
        Me.lblRate2.Name = "lblRate2"
        Me.lblRate2.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ri" &
    "ght; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblRate2.Text = ""
        Me.lblRate2.Top = 1.771653!
        Me.lblRate2.Width = 0.3937008!
        '
        'lblSupp3
        '
        Me.lblSupp3.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp3.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp3.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp3.Height = 0.2755907!
        Me.lblSupp3.HyperLink = Nothing
        Me.lblSupp3.Left = 5.425985!
        Me.lblSupp3.Name = "lblSupp3"
        Me.lblSupp3.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: le" &
    "ft; vertical-align: middle; white-space: inherit; ddo-char-set: 1"
        Me.lblSupp3.Text = ""
        Me.lblSupp3.Top = 1.496063!
        Me.lblSupp3.Width = 0.7086614!
        '
        'lblCurr3
        '
        Me.lblCurr3.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr3.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr3.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr3.Height = 0.1968504!
        Me.lblCurr3.HyperLink = Nothing
        Me.lblCurr3.Left = 5.425984!
        Me.lblCurr3.Name = "lblCurr3"
        Me.lblCurr3.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" &
    "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCurr3.Text = ""
        Me.lblCurr3.Top = 1.771653!
        Me.lblCurr3.Width = 0.3149606!
        '
        'lblRate3
        '
        Me.lblRate3.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate3.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.lblRate3.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate3.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate3.Height = 0.1968504!
        Me.lblRate3.HyperLink = Nothing
        Me.lblRate3.Left = 5.740945!
        Me.lblRate3.Name = "lblRate3"
        Me.lblRate3.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ri" &
    "ght; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblRate3.Text = ""
        Me.lblRate3.Top = 1.771653!
        Me.lblRate3.Width = 0.3937008!
        '
        'lblSupp4
        '
        Me.lblSupp4.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp4.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp4.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp4.Height = 0.2755897!
        Me.lblSupp4.HyperLink = Nothing
        Me.lblSupp4.Left = 6.134646!
        Me.lblSupp4.Name = "lblSupp4"
        Me.lblSupp4.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: le" &
    "ft; vertical-align: middle; white-space: inherit; ddo-char-set: 1"
        Me.lblSupp4.Text = ""
        Me.lblSupp4.Top = 1.496064!
        Me.lblSupp4.Width = 0.7086614!
        '
        'lblCurr4
        '
        Me.lblCurr4.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr4.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr4.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr4.Height = 0.1968504!
        Me.lblCurr4.HyperLink = Nothing
        Me.lblCurr4.Left = 6.134645!
        Me.lblCurr4.Name = "lblCurr4"
        Me.lblCurr4.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" &
    "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCurr4.Text = ""
        Me.lblCurr4.Top = 1.771654!
        Me.lblCurr4.Width = 0.3149606!
        '
        'lblRate4
        '
        Me.lblRate4.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate4.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.lblRate4.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate4.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate4.Height = 0.1968504!
        Me.lblRate4.HyperLink = Nothing
        Me.lblRate4.Left = 6.449606!
        Me.lblRate4.Name = "lblRate4"
        Me.lblRate4.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ri" &
    "ght; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblRate4.Text = ""
        Me.lblRate4.Top = 1.771654!
        Me.lblRate4.Width = 0.3543946!
        '
        'lblSupp5
        '
        Me.lblSupp5.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp5.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp5.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp5.Height = 0.2755907!
        Me.lblSupp5.HyperLink = Nothing
        Me.lblSupp5.Left = 6.803937!
        Me.lblSupp5.Name = "lblSupp5"
        Me.lblSupp5.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: le" &
    "ft; vertical-align: middle; white-space: inherit; ddo-char-set: 1"
        Me.lblSupp5.Text = ""
        Me.lblSupp5.Top = 1.496063!
        Me.lblSupp5.Width = 0.7086614!
        '
        'lblCurr5
        '
        Me.lblCurr5.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr5.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr5.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr5.Height = 0.1968504!
        Me.lblCurr5.HyperLink = Nothing
        Me.lblCurr5.Left = 6.803937!
        Me.lblCurr5.Name = "lblCurr5"
        Me.lblCurr5.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" &
    "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCurr5.Text = ""
        Me.lblCurr5.Top = 1.771652!
        Me.lblCurr5.Width = 0.3149606!
        '
        'lblRate5
        '
        Me.lblRate5.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate5.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.lblRate5.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate5.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate5.Height = 0.1968504!
        Me.lblRate5.HyperLink = Nothing
        Me.lblRate5.Left = 7.118897!
        Me.lblRate5.Name = "lblRate5"
        Me.lblRate5.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ri" &
    "ght; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblRate5.Text = ""
        Me.lblRate5.Top = 1.771652!
        Me.lblRate5.Width = 0.3937008!
        '
        'lblSupp6
        '
        Me.lblSupp6.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp6.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp6.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp6.Height = 0.2755907!
        Me.lblSupp6.HyperLink = Nothing
        Me.lblSupp6.Left = 7.512599!
        Me.lblSupp6.Name = "lblSupp6"
        Me.lblSupp6.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: le" &
    "ft; vertical-align: middle; white-space: inherit; ddo-char-set: 1"
        Me.lblSupp6.Text = ""
        Me.lblSupp6.Top = 1.496063!
        Me.lblSupp6.Width = 0.7086614!
        '
        'lblCurr6
        '
        Me.lblCurr6.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr6.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr6.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr6.Height = 0.1968504!
        Me.lblCurr6.HyperLink = Nothing
        Me.lblCurr6.Left = 7.512599!
        Me.lblCurr6.Name = "lblCurr6"
        Me.lblCurr6.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" &
    "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCurr6.Text = ""
        Me.lblCurr6.Top = 1.771653!
        Me.lblCurr6.Width = 0.3149606!
        '
        'lblRate6
        '
        Me.lblRate6.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate6.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.lblRate6.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate6.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate6.Height = 0.1968504!
        Me.lblRate6.HyperLink = Nothing
        Me.lblRate6.Left = 7.827559!
        Me.lblRate6.Name = "lblRate6"
        Me.lblRate6.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ri" &
    "ght; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblRate6.Text = ""
        Me.lblRate6.Top = 1.771653!
        Me.lblRate6.Width = 0.3937008!
        '
        'lblSupp7
        '
        Me.lblSupp7.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp7.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp7.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp7.Height = 0.2755907!
        Me.lblSupp7.HyperLink = Nothing
        Me.lblSupp7.Left = 8.221262!
        Me.lblSupp7.Name = "lblSupp7"
        Me.lblSupp7.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: le" &
    "ft; vertical-align: middle; white-space: inherit; ddo-char-set: 1"
        Me.lblSupp7.Text = ""
        Me.lblSupp7.Top = 1.496063!
        Me.lblSupp7.Width = 0.7086614!
        '
        'lblCurr7
        '
        Me.lblCurr7.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr7.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr7.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr7.Height = 0.1968504!
        Me.lblCurr7.HyperLink = Nothing
        Me.lblCurr7.Left = 8.221262!
        Me.lblCurr7.Name = "lblCurr7"
        Me.lblCurr7.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" &
    "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCurr7.Text = ""
        Me.lblCurr7.Top = 1.771653!
        Me.lblCurr7.Width = 0.3149606!
        '
        'lblRate7
        '
        Me.lblRate7.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate7.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.lblRate7.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate7.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate7.Height = 0.1968504!
        Me.lblRate7.HyperLink = Nothing
        Me.lblRate7.Left = 8.536222!
        Me.lblRate7.Name = "lblRate7"
        Me.lblRate7.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ri" &
    "ght; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblRate7.Text = ""
        Me.lblRate7.Top = 1.771653!
        Me.lblRate7.Width = 0.3937008!
        '
        'lblSupp8
        '
        Me.lblSupp8.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp8.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp8.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp8.Height = 0.2755897!
        Me.lblSupp8.HyperLink = Nothing
        Me.lblSupp8.Left = 8.929924!
        Me.lblSupp8.Name = "lblSupp8"
        Me.lblSupp8.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: le" &
    "ft; vertical-align: middle; white-space: inherit; ddo-char-set: 1"
        Me.lblSupp8.Text = ""
        Me.lblSupp8.Top = 1.496064!
        Me.lblSupp8.Width = 0.7086614!
        '
        'lblCurr8
        '
        Me.lblCurr8.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr8.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr8.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr8.Height = 0.1968504!
        Me.lblCurr8.HyperLink = Nothing
        Me.lblCurr8.Left = 8.929924!
        Me.lblCurr8.Name = "lblCurr8"
        Me.lblCurr8.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" &
    "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCurr8.Text = ""
        Me.lblCurr8.Top = 1.771654!
        Me.lblCurr8.Width = 0.3149606!
        '
        'lblRate8
        '
        Me.lblRate8.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate8.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.lblRate8.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate8.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate8.Height = 0.1968504!
        Me.lblRate8.HyperLink = Nothing
        Me.lblRate8.Left = 9.244884!
        Me.lblRate8.Name = "lblRate8"
        Me.lblRate8.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ri" &
    "ght; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblRate8.Text = ""
        Me.lblRate8.Top = 1.771654!
        Me.lblRate8.Width = 0.3937008!
        '
        'lblSupp9
        '
        Me.lblSupp9.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp9.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp9.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp9.Height = 0.2755897!
        Me.lblSupp9.HyperLink = Nothing
        Me.lblSupp9.Left = 9.638584!
        Me.lblSupp9.Name = "lblSupp9"
        Me.lblSupp9.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: le" &
    "ft; vertical-align: middle; white-space: inherit; ddo-char-set: 1"
        Me.lblSupp9.Text = ""
        Me.lblSupp9.Top = 1.496064!
        Me.lblSupp9.Width = 0.7086614!
        '
        'lblCurr9
        '
        Me.lblCurr9.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr9.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr9.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr9.Height = 0.1968504!
        Me.lblCurr9.HyperLink = Nothing
        Me.lblCurr9.Left = 9.638584!
        Me.lblCurr9.Name = "lblCurr9"
        Me.lblCurr9.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" &
    "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCurr9.Text = ""
        Me.lblCurr9.Top = 1.771653!
        Me.lblCurr9.Width = 0.3149606!
        '
        'lblRate9
        '
        Me.lblRate9.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate9.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.lblRate9.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate9.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate9.Height = 0.1968504!
        Me.lblRate9.HyperLink = Nothing
        Me.lblRate9.Left = 9.953545!
        Me.lblRate9.Name = "lblRate9"
        Me.lblRate9.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ri" &
    "ght; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblRate9.Text = ""
        Me.lblRate9.Top = 1.771653!
        Me.lblRate9.Width = 0.3937008!
        '
        'lblSupp10
        '
        Me.lblSupp10.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp10.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp10.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblSupp10.Height = 0.2755907!
        Me.lblSupp10.HyperLink = Nothing
        Me.lblSupp10.Left = 10.34725!
        Me.lblSupp10.Name = "lblSupp10"
        Me.lblSupp10.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: le" &
    "ft; vertical-align: middle; white-space: inherit; ddo-char-set: 1"
        Me.lblSupp10.Text = ""
        Me.lblSupp10.Top = 1.496063!
        Me.lblSupp10.Width = 0.7086614!
        '
        'lblCurr10
        '
        Me.lblCurr10.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr10.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr10.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCurr10.Height = 0.1968504!
        Me.lblCurr10.HyperLink = Nothing
        Me.lblCurr10.Left = 10.34725!
        Me.lblCurr10.Name = "lblCurr10"
        Me.lblCurr10.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" &
    "nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCurr10.Text = ""
        Me.lblCurr10.Top = 1.771652!
        Me.lblCurr10.Width = 0.3149606!
        '
        'lblRate10
        '
        Me.lblRate10.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate10.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.lblRate10.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate10.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblRate10.Height = 0.1968504!
        Me.lblRate10.HyperLink = Nothing
        Me.lblRate10.Left = 10.66221!
        Me.lblRate10.Name = "lblRate10"
        Me.lblRate10.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ri" &
    "ght; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblRate10.Text = ""
        Me.lblRate10.Top = 1.771652!
        Me.lblRate10.Width = 0.3937008!
        '
        'lblGenuineType
        '
        Me.lblGenuineType.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblGenuineType.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblGenuineType.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblGenuineType.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblGenuineType.Height = 0.4730001!
        Me.lblGenuineType.HyperLink = Nothing
        Me.lblGenuineType.Left = 3.875!
        Me.lblGenuineType.Name = "lblGenuineType"
        Me.lblGenuineType.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: le" &
    "ft; text-justify: auto; vertical-align: middle; white-space: inherit; ddo-char-s" &
    "et: 0"
        Me.lblGenuineType.Text = "G"
        Me.lblGenuineType.Top = 1.496!
        Me.lblGenuineType.Width = 0.1340003!
        '
        'lblGenuineDesc
        '
        Me.lblGenuineDesc.Height = 0.1968504!
        Me.lblGenuineDesc.HyperLink = Nothing
        Me.lblGenuineDesc.Left = 3.895!
        Me.lblGenuineDesc.MultiLine = False
        Me.lblGenuineDesc.Name = "lblGenuineDesc"
        Me.lblGenuineDesc.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: normal;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblGenuineDesc.Text = "G :○Genuine ●Generic"
        Me.lblGenuineDesc.Top = 1.282!
        Me.lblGenuineDesc.Width = 1.846!
        '
        'txtOrderNo
        '
        Me.txtOrderNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrderNo.Height = 0.1771653!
        Me.txtOrderNo.Left = 3.906!
        Me.txtOrderNo.Name = "txtOrderNo"
        Me.txtOrderNo.Style = "font-family: Arial; font-size: 9pt; white-space: nowrap; ddo-char-set: 0"
        Me.txtOrderNo.Text = Nothing
        Me.txtOrderNo.Top = 0.636!
        Me.txtOrderNo.Width = 2!
        '
        'lblOrderNo
        '
        Me.lblOrderNo.Height = 0.1770833!
        Me.lblOrderNo.HyperLink = Nothing
        Me.lblOrderNo.Left = 3.201!
        Me.lblOrderNo.Name = "lblOrderNo"
        Me.lblOrderNo.Style = "font-family: Arial; font-size: 9pt; text-align: right; white-space: nowrap; ddo-ch" &
    "ar-set: 0"
        Me.lblOrderNo.Text = "Order No. : "
        Me.lblOrderNo.Top = 0.636!
        Me.lblOrderNo.Width = 0.6739999!
        '
        'lblPartsCode
        '
        Me.lblPartsCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPartsCode.Height = 0.2760001!
        Me.lblPartsCode.HyperLink = Nothing
        Me.lblPartsCode.Left = 2.677!
        Me.lblPartsCode.MultiLine = False
        Me.lblPartsCode.Name = "lblPartsCode"
        Me.lblPartsCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" &
    "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPartsCode.Text = "Part Code"
        Me.lblPartsCode.Top = 1.496!
        Me.lblPartsCode.Width = 0.9060003!
        '
        'lblDrawingNo
        '
        Me.lblDrawingNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDrawingNo.Height = 0.1965905!
        Me.lblDrawingNo.HyperLink = Nothing
        Me.lblDrawingNo.Left = 2.677!
        Me.lblDrawingNo.MultiLine = False
        Me.lblDrawingNo.Name = "lblDrawingNo"
        Me.lblDrawingNo.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" &
    "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblDrawingNo.Text = "Drawing No."
        Me.lblDrawingNo.Top = 1.772!
        Me.lblDrawingNo.Width = 0.9060001!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtComment, Me.txtEquipment, Me.txtEquipment_Name, Me.txtParts, Me.txtParts_Name, Me.txtAssess, Me.txtUnit, Me.chk1, Me.txtOrdr1, Me.chk2, Me.txtOrdr2, Me.chk3, Me.txtOrdr3, Me.chk4, Me.txtOrdr4, Me.chk5, Me.txtOrdr5, Me.chk6, Me.txtOrdr6, Me.chk7, Me.txtOrdr7, Me.chk8, Me.txtOrdr8, Me.chk9, Me.txtOrdr9, Me.chk10, Me.txtOrdr10, Me.txtTORDR1, Me.txtTORDR2, Me.txtTORDR3, Me.txtTORDR4, Me.txtTORDR5, Me.txtTORDR6, Me.txtTORDR7, Me.txtTORDR8, Me.txtTORDR9, Me.txtTORDR10, Me.txtGenuineType, Me.txtParts_Code, Me.txtDrawing_No})
        Me.Detail.Height = 0.3948822!
        Me.Detail.Name = "Detail"
        '
        'txtComment
        '
        Me.txtComment.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtComment.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtComment.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtComment.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtComment.DataField = "Comment"
        Me.txtComment.Height = 0.3937008!
        Me.txtComment.Left = 0!
        Me.txtComment.MultiLine = False
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Style = "background-color: White; color: Red; font-family: Lucida Sans Unicode; font-size:" &
    " 11.25pt; font-weight: bold; text-align: center; vertical-align: middle; white-s" &
    "pace: nowrap; ddo-char-set: 0"
        Me.txtComment.Text = "∗"
        Me.txtComment.Top = 0!
        Me.txtComment.Width = 0.1574803!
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
        Me.txtEquipment.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: m" &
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
        Me.txtEquipment_Name.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" &
    "op; white-space: inherit; ddo-char-set: 0"
        Me.txtEquipment_Name.Text = Nothing
        Me.txtEquipment_Name.Top = 0!
        Me.txtEquipment_Name.Width = 1.889598!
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
        Me.txtParts.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: mi" &
    "ddle; white-space: nowrap; ddo-char-set: 0"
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
        Me.txtParts_Name.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" &
    "op; white-space: inherit; ddo-char-set: 0"
        Me.txtParts_Name.Text = Nothing
        Me.txtParts_Name.Top = 0.1968504!
        Me.txtParts_Name.Width = 1.889598!
        '
        'txtAssess
        '
        Me.txtAssess.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtAssess.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtAssess.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtAssess.DataField = "ASSESS"
        Me.txtAssess.Height = 0.1968504!
        Me.txtAssess.Left = 3.583!
        Me.txtAssess.Name = "txtAssess"
        Me.txtAssess.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right" &
    "; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtAssess.Text = Nothing
        Me.txtAssess.Top = 0!
        Me.txtAssess.Width = 0.2919998!
        '
        'txtUnit
        '
        Me.txtUnit.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnit.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnit.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnit.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtUnit.DataField = "Unit"
        Me.txtUnit.Height = 0.1968504!
        Me.txtUnit.Left = 3.583!
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.OutputFormat = resources.GetString("txtUnit.OutputFormat")
        Me.txtUnit.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: mi" &
    "ddle; white-space: nowrap; ddo-char-set: 0"
        Me.txtUnit.Text = Nothing
        Me.txtUnit.Top = 0.1968504!
        Me.txtUnit.Width = 0.2919998!
        '
        'chk1
        '
        Me.chk1.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk1.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk1.CheckAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk1.DataField = "CHK1"
        Me.chk1.Height = 0.1968504!
        Me.chk1.Left = 4.008662!
        Me.chk1.Name = "chk1"
        Me.chk1.Style = "background-color: White; font-family: Arial; font-size: 9pt; white-space: nowrap; " &
    "ddo-char-set: 0"
        Me.chk1.Text = ""
        Me.chk1.Top = 0!
        Me.chk1.Width = 0.1574803!
        '
        'txtOrdr1
        '
        Me.txtOrdr1.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr1.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr1.DataField = "ORDR1"
        Me.txtOrdr1.Height = 0.1968504!
        Me.txtOrdr1.Left = 4.166142!
        Me.txtOrdr1.MultiLine = False
        Me.txtOrdr1.Name = "txtOrdr1"
        Me.txtOrdr1.OutputFormat = resources.GetString("txtOrdr1.OutputFormat")
        Me.txtOrdr1.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtOrdr1.Text = "12,345.00"
        Me.txtOrdr1.Top = 0!
        Me.txtOrdr1.Width = 0.5511811!
        '
        'chk2
        '
        Me.chk2.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk2.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk2.CheckAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk2.DataField = "CHK2"
        Me.chk2.Height = 0.1968504!
        Me.chk2.Left = 4.717323!
        Me.chk2.Name = "chk2"
        Me.chk2.Style = "background-color: White; font-family: Arial; font-size: 9pt; white-space: nowrap; " &
    "ddo-char-set: 0"
        Me.chk2.Text = ""
        Me.chk2.Top = 0!
        Me.chk2.Width = 0.1574803!
        '
        'txtOrdr2
        '
        Me.txtOrdr2.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr2.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr2.DataField = "ORDR2"
        Me.txtOrdr2.Height = 0.1968504!
        Me.txtOrdr2.Left = 4.874803!
        Me.txtOrdr2.MultiLine = False
        Me.txtOrdr2.Name = "txtOrdr2"
        Me.txtOrdr2.OutputFormat = resources.GetString("txtOrdr2.OutputFormat")
        Me.txtOrdr2.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtOrdr2.Text = Nothing
        Me.txtOrdr2.Top = 0!
        Me.txtOrdr2.Width = 0.5511811!
        '
        'chk3
        '
        Me.chk3.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk3.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk3.DataField = "CHK3"
        Me.chk3.Height = 0.1968504!
        Me.chk3.Left = 5.425985!
        Me.chk3.Name = "chk3"
        Me.chk3.Style = "background-color: White; font-family: Arial; font-size: 9.75pt; ddo-char-set: 0"
        Me.chk3.Text = ""
        Me.chk3.Top = 0!
        Me.chk3.Width = 0.1574803!
        '
        'txtOrdr3
        '
        Me.txtOrdr3.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr3.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr3.DataField = "ORDR3"
        Me.txtOrdr3.Height = 0.1968504!
        Me.txtOrdr3.Left = 5.583466!
        Me.txtOrdr3.MultiLine = False
        Me.txtOrdr3.Name = "txtOrdr3"
        Me.txtOrdr3.OutputFormat = resources.GetString("txtOrdr3.OutputFormat")
        Me.txtOrdr3.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtOrdr3.Text = Nothing
        Me.txtOrdr3.Top = 0!
        Me.txtOrdr3.Width = 0.5511811!
        '
        'chk4
        '
        Me.chk4.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk4.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk4.DataField = "CHK4"
        Me.chk4.Height = 0.1968504!
        Me.chk4.Left = 6.134646!
        Me.chk4.Name = "chk4"
        Me.chk4.Style = "background-color: White; font-family: Arial; font-size: 9.75pt; ddo-char-set: 0"
        Me.chk4.Text = ""
        Me.chk4.Top = 0!
        Me.chk4.Width = 0.1574803!
        '
        'txtOrdr4
        '
        Me.txtOrdr4.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr4.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr4.DataField = "ORDR4"
        Me.txtOrdr4.Height = 0.1968504!
        Me.txtOrdr4.Left = 6.292126!
        Me.txtOrdr4.MultiLine = False
        Me.txtOrdr4.Name = "txtOrdr4"
        Me.txtOrdr4.OutputFormat = resources.GetString("txtOrdr4.OutputFormat")
        Me.txtOrdr4.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtOrdr4.Text = Nothing
        Me.txtOrdr4.Top = 0!
        Me.txtOrdr4.Width = 0.511874!
        '
        'chk5
        '
        Me.chk5.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk5.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk5.DataField = "CHK5"
        Me.chk5.Height = 0.1968504!
        Me.chk5.Left = 6.803937!
        Me.chk5.Name = "chk5"
        Me.chk5.Style = "background-color: White; font-family: Arial; font-size: 9.75pt; ddo-char-set: 0"
        Me.chk5.Text = ""
        Me.chk5.Top = 0!
        Me.chk5.Width = 0.1574803!
        '
        'txtOrdr5
        '
        Me.txtOrdr5.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr5.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr5.DataField = "ORDR5"
        Me.txtOrdr5.Height = 0.1968504!
        Me.txtOrdr5.Left = 6.961418!
        Me.txtOrdr5.MultiLine = False
        Me.txtOrdr5.Name = "txtOrdr5"
        Me.txtOrdr5.OutputFormat = resources.GetString("txtOrdr5.OutputFormat")
        Me.txtOrdr5.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtOrdr5.Text = Nothing
        Me.txtOrdr5.Top = 0!
        Me.txtOrdr5.Width = 0.5511811!
        '
        'chk6
        '
        Me.chk6.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk6.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk6.DataField = "CHK6"
        Me.chk6.Height = 0.1968504!
        Me.chk6.Left = 7.512599!
        Me.chk6.Name = "chk6"
        Me.chk6.Style = "background-color: White; font-family: Arial; font-size: 9.75pt; ddo-char-set: 0"
        Me.chk6.Text = ""
        Me.chk6.Top = 0!
        Me.chk6.Width = 0.1574803!
        '
        'txtOrdr6
        '
        Me.txtOrdr6.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr6.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr6.DataField = "ORDR6"
        Me.txtOrdr6.Height = 0.1968504!
        Me.txtOrdr6.Left = 7.67008!
        Me.txtOrdr6.MultiLine = False
        Me.txtOrdr6.Name = "txtOrdr6"
        Me.txtOrdr6.OutputFormat = resources.GetString("txtOrdr6.OutputFormat")
        Me.txtOrdr6.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtOrdr6.Text = Nothing
        Me.txtOrdr6.Top = 0!
        Me.txtOrdr6.Width = 0.5511811!
        '
        'chk7
        '
        Me.chk7.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk7.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk7.DataField = "CHK7"
        Me.chk7.Height = 0.1968504!
        Me.chk7.Left = 8.221264!
        Me.chk7.Name = "chk7"
        Me.chk7.Style = "background-color: White; font-family: Arial; font-size: 9.75pt; ddo-char-set: 0"
        Me.chk7.Text = ""
        Me.chk7.Top = 0!
        Me.chk7.Width = 0.1574803!
        '
        'txtOrdr7
        '
        Me.txtOrdr7.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr7.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr7.DataField = "ORDR7"
        Me.txtOrdr7.Height = 0.1968504!
        Me.txtOrdr7.Left = 8.378742!
        Me.txtOrdr7.MultiLine = False
        Me.txtOrdr7.Name = "txtOrdr7"
        Me.txtOrdr7.OutputFormat = resources.GetString("txtOrdr7.OutputFormat")
        Me.txtOrdr7.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtOrdr7.Text = Nothing
        Me.txtOrdr7.Top = 0!
        Me.txtOrdr7.Width = 0.5511811!
        '
        'chk8
        '
        Me.chk8.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk8.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk8.DataField = "CHK8"
        Me.chk8.Height = 0.1968504!
        Me.chk8.Left = 8.929924!
        Me.chk8.Name = "chk8"
        Me.chk8.Style = "background-color: White; font-family: Arial; font-size: 9.75pt; ddo-char-set: 0"
        Me.chk8.Text = ""
        Me.chk8.Top = 0!
        Me.chk8.Width = 0.1574803!
        '
        'txtOrdr8
        '
        Me.txtOrdr8.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr8.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr8.DataField = "ORDR8"
        Me.txtOrdr8.Height = 0.1968504!
        Me.txtOrdr8.Left = 9.087402!
        Me.txtOrdr8.MultiLine = False
        Me.txtOrdr8.Name = "txtOrdr8"
        Me.txtOrdr8.OutputFormat = resources.GetString("txtOrdr8.OutputFormat")
        Me.txtOrdr8.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtOrdr8.Text = Nothing
        Me.txtOrdr8.Top = 0!
        Me.txtOrdr8.Width = 0.5511811!
        '
        'chk9
        '
        Me.chk9.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk9.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk9.DataField = "CHK9"
        Me.chk9.Height = 0.1968504!
        Me.chk9.Left = 9.638584!
        Me.chk9.Name = "chk9"
        Me.chk9.Style = "background-color: White; font-family: Arial; font-size: 9.75pt; ddo-char-set: 0"
        Me.chk9.Text = ""
        Me.chk9.Top = 0!
        Me.chk9.Width = 0.1574803!
        '
        'txtOrdr9
        '
        Me.txtOrdr9.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr9.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr9.DataField = "ORDR9"
        Me.txtOrdr9.Height = 0.1968504!
        Me.txtOrdr9.Left = 9.796064!
        Me.txtOrdr9.MultiLine = False
        Me.txtOrdr9.Name = "txtOrdr9"
        Me.txtOrdr9.OutputFormat = resources.GetString("txtOrdr9.OutputFormat")
        Me.txtOrdr9.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtOrdr9.Text = Nothing
        Me.txtOrdr9.Top = 0!
        Me.txtOrdr9.Width = 0.5511811!
        '
        'chk10
        '
        Me.chk10.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk10.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chk10.DataField = "CHK10"
        Me.chk10.Height = 0.1968504!
        Me.chk10.Left = 10.34724!
        Me.chk10.Name = "chk10"
        Me.chk10.Style = "background-color: White; font-family: Arial; font-size: 9.75pt; ddo-char-set: 0"
        Me.chk10.Text = ""
        Me.chk10.Top = 0!
        Me.chk10.Width = 0.1574803!
        '
        'txtOrdr10
        '
        Me.txtOrdr10.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr10.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtOrdr10.DataField = "ORDR10"
        Me.txtOrdr10.Height = 0.1968504!
        Me.txtOrdr10.Left = 10.50198!
        Me.txtOrdr10.MultiLine = False
        Me.txtOrdr10.Name = "txtOrdr10"
        Me.txtOrdr10.OutputFormat = resources.GetString("txtOrdr10.OutputFormat")
        Me.txtOrdr10.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtOrdr10.Text = Nothing
        Me.txtOrdr10.Top = 0!
        Me.txtOrdr10.Width = 0.5511811!
        '
        'txtTORDR1
        '
        Me.txtTORDR1.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR1.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR1.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR1.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtTORDR1.DataField = "TORDR1"
        Me.txtTORDR1.Height = 0.1968504!
        Me.txtTORDR1.Left = 4.008662!
        Me.txtTORDR1.MultiLine = False
        Me.txtTORDR1.Name = "txtTORDR1"
        Me.txtTORDR1.OutputFormat = resources.GetString("txtTORDR1.OutputFormat")
        Me.txtTORDR1.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtTORDR1.Text = Nothing
        Me.txtTORDR1.Top = 0.1968504!
        Me.txtTORDR1.Width = 0.7086614!
        '
        'txtTORDR2
        '
        Me.txtTORDR2.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR2.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR2.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR2.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtTORDR2.DataField = "TORDR2"
        Me.txtTORDR2.Height = 0.1968504!
        Me.txtTORDR2.Left = 4.717323!
        Me.txtTORDR2.MultiLine = False
        Me.txtTORDR2.Name = "txtTORDR2"
        Me.txtTORDR2.OutputFormat = resources.GetString("txtTORDR2.OutputFormat")
        Me.txtTORDR2.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtTORDR2.Text = Nothing
        Me.txtTORDR2.Top = 0.1968504!
        Me.txtTORDR2.Width = 0.7086614!
        '
        'txtTORDR3
        '
        Me.txtTORDR3.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR3.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR3.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR3.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtTORDR3.DataField = "TORDR3"
        Me.txtTORDR3.Height = 0.1968504!
        Me.txtTORDR3.Left = 5.425985!
        Me.txtTORDR3.MultiLine = False
        Me.txtTORDR3.Name = "txtTORDR3"
        Me.txtTORDR3.OutputFormat = resources.GetString("txtTORDR3.OutputFormat")
        Me.txtTORDR3.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtTORDR3.Text = Nothing
        Me.txtTORDR3.Top = 0.1968504!
        Me.txtTORDR3.Width = 0.7086614!
        '
        'txtTORDR4
        '
        Me.txtTORDR4.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR4.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR4.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR4.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtTORDR4.DataField = "TORDR4"
        Me.txtTORDR4.Height = 0.1968504!
        Me.txtTORDR4.Left = 6.134646!
        Me.txtTORDR4.MultiLine = False
        Me.txtTORDR4.Name = "txtTORDR4"
        Me.txtTORDR4.OutputFormat = resources.GetString("txtTORDR4.OutputFormat")
        Me.txtTORDR4.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtTORDR4.Text = Nothing
        Me.txtTORDR4.Top = 0.1968504!
        Me.txtTORDR4.Width = 0.6693543!
        '
        'txtTORDR5
        '
        Me.txtTORDR5.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR5.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR5.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR5.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtTORDR5.DataField = "TORDR5"
        Me.txtTORDR5.Height = 0.1968504!
        Me.txtTORDR5.Left = 6.803937!
        Me.txtTORDR5.MultiLine = False
        Me.txtTORDR5.Name = "txtTORDR5"
        Me.txtTORDR5.OutputFormat = resources.GetString("txtTORDR5.OutputFormat")
        Me.txtTORDR5.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtTORDR5.Text = Nothing
        Me.txtTORDR5.Top = 0.1968504!
        Me.txtTORDR5.Width = 0.7086614!
        '
        'txtTORDR6
        '
        Me.txtTORDR6.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR6.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR6.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR6.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtTORDR6.DataField = "TORDR6"
        Me.txtTORDR6.Height = 0.1968504!
        Me.txtTORDR6.Left = 7.512599!
        Me.txtTORDR6.MultiLine = False
        Me.txtTORDR6.Name = "txtTORDR6"
        Me.txtTORDR6.OutputFormat = resources.GetString("txtTORDR6.OutputFormat")
        Me.txtTORDR6.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtTORDR6.Text = Nothing
        Me.txtTORDR6.Top = 0.1968504!
        Me.txtTORDR6.Width = 0.7086614!
        '
        'txtTORDR7
        '
        Me.txtTORDR7.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR7.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR7.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR7.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtTORDR7.DataField = "TORDR7"
        Me.txtTORDR7.Height = 0.1968504!
        Me.txtTORDR7.Left = 8.221262!
        Me.txtTORDR7.MultiLine = False
        Me.txtTORDR7.Name = "txtTORDR7"
        Me.txtTORDR7.OutputFormat = resources.GetString("txtTORDR7.OutputFormat")
        Me.txtTORDR7.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtTORDR7.Text = Nothing
        Me.txtTORDR7.Top = 0.1968504!
        Me.txtTORDR7.Width = 0.7086614!
        '
        'txtTORDR8
        '
        Me.txtTORDR8.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR8.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR8.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR8.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtTORDR8.DataField = "TORDR8"
        Me.txtTORDR8.Height = 0.1968504!
        Me.txtTORDR8.Left = 8.929922!
        Me.txtTORDR8.MultiLine = False
        Me.txtTORDR8.Name = "txtTORDR8"
        Me.txtTORDR8.OutputFormat = resources.GetString("txtTORDR8.OutputFormat")
        Me.txtTORDR8.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtTORDR8.Text = Nothing
        Me.txtTORDR8.Top = 0.1968504!
        Me.txtTORDR8.Width = 0.7086614!
        '
        'txtTORDR9
        '
        Me.txtTORDR9.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR9.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR9.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR9.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtTORDR9.DataField = "TORDR9"
        Me.txtTORDR9.Height = 0.1968504!
        Me.txtTORDR9.Left = 9.638584!
        Me.txtTORDR9.MultiLine = False
        Me.txtTORDR9.Name = "txtTORDR9"
        Me.txtTORDR9.OutputFormat = resources.GetString("txtTORDR9.OutputFormat")
        Me.txtTORDR9.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtTORDR9.Text = Nothing
        Me.txtTORDR9.Top = 0.1968504!
        Me.txtTORDR9.Width = 0.7086614!
        '
        'txtTORDR10
        '
        Me.txtTORDR10.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR10.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR10.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTORDR10.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Dot
        Me.txtTORDR10.DataField = "TORDR10"
        Me.txtTORDR10.Height = 0.1968504!
        Me.txtTORDR10.Left = 10.3445!
        Me.txtTORDR10.MultiLine = False
        Me.txtTORDR10.Name = "txtTORDR10"
        Me.txtTORDR10.OutputFormat = resources.GetString("txtTORDR10.OutputFormat")
        Me.txtTORDR10.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtTORDR10.Text = Nothing
        Me.txtTORDR10.Top = 0.1968504!
        Me.txtTORDR10.Width = 0.7086614!
        '
        'txtGenuineType
        '
        Me.txtGenuineType.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGenuineType.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGenuineType.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGenuineType.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtGenuineType.DataField = "GenuineType"
        Me.txtGenuineType.Height = 0.3937008!
        Me.txtGenuineType.Left = 3.875!
        Me.txtGenuineType.MultiLine = False
        Me.txtGenuineType.Name = "txtGenuineType"
        Me.txtGenuineType.Style = "background-color: White; font-family: Lucida Sans Unicode; font-size: 11.25pt; fo" &
    "nt-weight: bold; text-align: center; vertical-align: middle; white-space: nowra" &
    "p; ddo-char-set: 0"
        Me.txtGenuineType.Text = "○"
        Me.txtGenuineType.Top = 0!
        Me.txtGenuineType.Width = 0.1339998!
        '
        'txtParts_Code
        '
        Me.txtParts_Code.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtParts_Code.DataField = "Parts_Code"
        Me.txtParts_Code.Height = 0.1968504!
        Me.txtParts_Code.Left = 2.677!
        Me.txtParts_Code.Name = "txtParts_Code"
        Me.txtParts_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" &
    "op; white-space: inherit; ddo-char-set: 0"
        Me.txtParts_Code.Text = Nothing
        Me.txtParts_Code.Top = 0!
        Me.txtParts_Code.Width = 0.9060003!
        '
        'txtDrawing_No
        '
        Me.txtDrawing_No.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDrawing_No.DataField = "Drawing_No"
        Me.txtDrawing_No.Height = 0.1968504!
        Me.txtDrawing_No.Left = 2.677!
        Me.txtDrawing_No.Name = "txtDrawing_No"
        Me.txtDrawing_No.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: t" &
    "op; white-space: inherit; ddo-char-set: 0"
        Me.txtDrawing_No.Text = Nothing
        Me.txtDrawing_No.Top = 0.1968504!
        Me.txtDrawing_No.Width = 0.9060003!
        '
        'PageFooter
        '
        Me.PageFooter.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblLorrora, Me.Label1, Me.lblPAGE, Me.Label2, Me.lblTotalT, Me.lblTPrice1, Me.lblTPrice2, Me.lblTPrice3, Me.lblTPrice4, Me.lblTPrice5, Me.lblTPrice6, Me.lblTPrice7, Me.lblTPrice8, Me.lblTPrice9, Me.lblTPrice10})
        Me.PageFooter.Height = 0.472441!
        Me.PageFooter.Name = "PageFooter"
        '
        'lblLorrora
        '
        Me.lblLorrora.Height = 0.1968504!
        Me.lblLorrora.HyperLink = Nothing
        Me.lblLorrora.Left = 0!
        Me.lblLorrora.MultiLine = False
        Me.lblLorrora.Name = "lblLorrora"
        Me.lblLorrora.Style = "background-color: White; color: Silver; font-family: Arial; font-size: 9pt; font-s" &
    "tyle: italic; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblLorrora.Text = "LORRORA"
        Me.lblLorrora.Top = 0.2456693!
        Me.lblLorrora.Width = 3.937008!
        '
        'Label1
        '
        Me.Label1.Height = 0.1574804!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 5.118111!
        Me.Label1.MultiLine = False
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: bold; te" &
    "xt-align: center; text-justify: auto; vertical-align: middle; white-space: nowra" &
    "p; ddo-char-set: 0"
        Me.Label1.Text = "-"
        Me.Label1.Top = 0.2850389!
        Me.Label1.Width = 0.1181107!
        '
        'lblPAGE
        '
        Me.lblPAGE.Height = 0.1574804!
        Me.lblPAGE.HyperLink = Nothing
        Me.lblPAGE.Left = 5.236221!
        Me.lblPAGE.MultiLine = False
        Me.lblPAGE.Name = "lblPAGE"
        Me.lblPAGE.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: center; te" &
    "xt-justify: auto; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPAGE.Text = "999999"
        Me.lblPAGE.Top = 0.2850389!
        Me.lblPAGE.Width = 0.5511808!
        '
        'Label2
        '
        Me.Label2.Height = 0.1574803!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 5.787402!
        Me.Label2.MultiLine = False
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: bold; te" &
    "xt-align: center; text-justify: auto; vertical-align: middle; white-space: nowra" &
    "p; ddo-char-set: 0"
        Me.Label2.Text = "-"
        Me.Label2.Top = 0.2850389!
        Me.Label2.Width = 0.1181102!
        '
        'lblTotalT
        '
        Me.lblTotalT.Height = 0.1968504!
        Me.lblTotalT.HyperLink = Nothing
        Me.lblTotalT.Left = 0.6299213!
        Me.lblTotalT.MultiLine = False
        Me.lblTotalT.Name = "lblTotalT"
        Me.lblTotalT.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; whi" &
    "te-space: nowrap; ddo-char-set: 0"
        Me.lblTotalT.Text = "Total Price (JPY) :  "
        Me.lblTotalT.Top = 0!
        Me.lblTotalT.Width = 3.348032!
        '
        'lblTPrice1
        '
        Me.lblTPrice1.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice1.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice1.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice1.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice1.Height = 0.1968504!
        Me.lblTPrice1.HyperLink = Nothing
        Me.lblTPrice1.Left = 4.008662!
        Me.lblTPrice1.Name = "lblTPrice1"
        Me.lblTPrice1.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTPrice1.Text = ""
        Me.lblTPrice1.Top = 1.192093E-07!
        Me.lblTPrice1.Width = 0.7086614!
        '
        'lblTPrice2
        '
        Me.lblTPrice2.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice2.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice2.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice2.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice2.Height = 0.1968504!
        Me.lblTPrice2.HyperLink = Nothing
        Me.lblTPrice2.Left = 4.717323!
        Me.lblTPrice2.Name = "lblTPrice2"
        Me.lblTPrice2.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTPrice2.Text = ""
        Me.lblTPrice2.Top = 1.192093E-07!
        Me.lblTPrice2.Width = 0.7086614!
        '
        'lblTPrice3
        '
        Me.lblTPrice3.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice3.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice3.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice3.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice3.Height = 0.1968504!
        Me.lblTPrice3.HyperLink = Nothing
        Me.lblTPrice3.Left = 5.425985!
        Me.lblTPrice3.Name = "lblTPrice3"
        Me.lblTPrice3.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTPrice3.Text = ""
        Me.lblTPrice3.Top = 1.192093E-07!
        Me.lblTPrice3.Width = 0.7086614!
        '
        'lblTPrice4
        '
        Me.lblTPrice4.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice4.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice4.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice4.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice4.Height = 0.1968504!
        Me.lblTPrice4.HyperLink = Nothing
        Me.lblTPrice4.Left = 6.134646!
        Me.lblTPrice4.Name = "lblTPrice4"
        Me.lblTPrice4.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTPrice4.Text = ""
        Me.lblTPrice4.Top = 1.192093E-07!
        Me.lblTPrice4.Width = 0.6693543!
        '
        'lblTPrice5
        '
        Me.lblTPrice5.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice5.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice5.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice5.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice5.Height = 0.1968504!
        Me.lblTPrice5.HyperLink = Nothing
        Me.lblTPrice5.Left = 6.803937!
        Me.lblTPrice5.Name = "lblTPrice5"
        Me.lblTPrice5.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTPrice5.Text = ""
        Me.lblTPrice5.Top = 1.192093E-07!
        Me.lblTPrice5.Width = 0.7086614!
        '
        'lblTPrice6
        '
        Me.lblTPrice6.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice6.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice6.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice6.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice6.Height = 0.1968504!
        Me.lblTPrice6.HyperLink = Nothing
        Me.lblTPrice6.Left = 7.512599!
        Me.lblTPrice6.Name = "lblTPrice6"
        Me.lblTPrice6.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTPrice6.Text = ""
        Me.lblTPrice6.Top = 2.384186E-07!
        Me.lblTPrice6.Width = 0.7086614!
        '
        'lblTPrice7
        '
        Me.lblTPrice7.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice7.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice7.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice7.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice7.Height = 0.1968504!
        Me.lblTPrice7.HyperLink = Nothing
        Me.lblTPrice7.Left = 8.221262!
        Me.lblTPrice7.Name = "lblTPrice7"
        Me.lblTPrice7.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTPrice7.Text = ""
        Me.lblTPrice7.Top = 1.192093E-07!
        Me.lblTPrice7.Width = 0.7086614!
        '
        'lblTPrice8
        '
        Me.lblTPrice8.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice8.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice8.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice8.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice8.Height = 0.1968504!
        Me.lblTPrice8.HyperLink = Nothing
        Me.lblTPrice8.Left = 8.929924!
        Me.lblTPrice8.Name = "lblTPrice8"
        Me.lblTPrice8.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTPrice8.Text = ""
        Me.lblTPrice8.Top = 0.001181364!
        Me.lblTPrice8.Width = 0.7086614!
        '
        'lblTPrice9
        '
        Me.lblTPrice9.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice9.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice9.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice9.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice9.Height = 0.1968504!
        Me.lblTPrice9.HyperLink = Nothing
        Me.lblTPrice9.Left = 9.638584!
        Me.lblTPrice9.Name = "lblTPrice9"
        Me.lblTPrice9.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTPrice9.Text = ""
        Me.lblTPrice9.Top = 1.192093E-07!
        Me.lblTPrice9.Width = 0.7086614!
        '
        'lblTPrice10
        '
        Me.lblTPrice10.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice10.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice10.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice10.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTPrice10.Height = 0.1968504!
        Me.lblTPrice10.HyperLink = Nothing
        Me.lblTPrice10.Left = 10.34725!
        Me.lblTPrice10.Name = "lblTPrice10"
        Me.lblTPrice10.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: right;" &
    " vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTPrice10.Text = ""
        Me.lblTPrice10.Top = 2.384186E-07!
        Me.lblTPrice10.Width = 0.7086614!
        '
        'arREQSQuotOrdrList
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 11.08268!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: B" &
            "lack; font-family: MS UI Gothic; ddo-char-set: 128", "Normal"))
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
        CType(Me.lblASSESS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSupp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDelivPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCodeNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDelivPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCodeNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMadeBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMadeBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMadeOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMadeOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDELIVDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDELIVFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAssessedOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAssessedOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAssessedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAssessedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSepa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDELIVTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblREQSNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtREQSNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRemark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDockUse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUgent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRoutine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optlUrgent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optlRoutine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSupp2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSupp3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRate3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSupp4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRate4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSupp5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRate5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSupp6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRate6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSupp7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRate7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSupp8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRate8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSupp9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurr9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRate9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSupp10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurr10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRate10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGenuineType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGenuineDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrderNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOrderNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPartsCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAssess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdr4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdr5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdr6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdr7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdr8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdr9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdr10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTORDR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTORDR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTORDR3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTORDR4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTORDR5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTORDR6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTORDR7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTORDR8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTORDR9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTORDR10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenuineType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTotalT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTPrice1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTPrice2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTPrice3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTPrice4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTPrice5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTPrice6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTPrice7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTPrice8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTPrice9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTPrice10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
End Class
