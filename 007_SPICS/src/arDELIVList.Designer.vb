<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class arDELIVList
    Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReport は dispose をオーバーライドして、コンポーネント一覧をクリーンアップします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'その後、ActiveReport デザイナで必要です。
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    'メモ: 以下のプロシージャは ActiveReport デザイナで必要です。
    'ActiveReport デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arDELIVList))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
        Me.lblShipName = New DataDynamics.ActiveReports.Label
        Me.lblHeader = New DataDynamics.ActiveReports.Label
        Me.lblPrintDate = New DataDynamics.ActiveReports.Label
        Me.lblCompany = New DataDynamics.ActiveReports.Label
        Me.lblDELIVDate = New DataDynamics.ActiveReports.Label
        Me.lblPort = New DataDynamics.ActiveReports.Label
        Me.Label4 = New DataDynamics.ActiveReports.Label
        Me.lblMadeOn = New DataDynamics.ActiveReports.Label
        Me.lblMadeOnDate = New DataDynamics.ActiveReports.Label
        Me.Label3 = New DataDynamics.ActiveReports.Label
        Me.lblTotalData = New DataDynamics.ActiveReports.Label
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.txtDELIVDdate = New DataDynamics.ActiveReports.TextBox
        Me.txtDELIVPort = New DataDynamics.ActiveReports.TextBox
        Me.txtREQSNo = New DataDynamics.ActiveReports.TextBox
        Me.txtTotalData = New DataDynamics.ActiveReports.TextBox
        Me.chkStatus = New DataDynamics.ActiveReports.CheckBox
        Me.txtMadeOn = New DataDynamics.ActiveReports.TextBox
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.lblLorrora = New DataDynamics.ActiveReports.Label
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.lblPAGE = New DataDynamics.ActiveReports.Label
        Me.Label2 = New DataDynamics.ActiveReports.Label
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDELIVDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMadeOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMadeOnDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTotalData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDELIVDdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDELIVPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtREQSNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMadeOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany, Me.lblDELIVDate, Me.lblPort, Me.Label4, Me.lblMadeOn, Me.lblMadeOnDate, Me.Label3, Me.lblTotalData})
        Me.PageHeader.Height = 1.140945!
        Me.PageHeader.Name = "PageHeader"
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
        Me.lblShipName.Width = 6.031497!
        '
        'lblHeader
        '
        Me.lblHeader.Height = 0.2362205!
        Me.lblHeader.HyperLink = Nothing
        Me.lblHeader.Left = 0!
        Me.lblHeader.MultiLine = False
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Style = "font-family: Arial; font-size: 14.25pt; font-weight: bold; vertical-align: middle;" & _
            " white-space: nowrap; ddo-char-set: 0"
        Me.lblHeader.Text = "Delivered List"
        Me.lblHeader.Top = 0.4732284!
        Me.lblHeader.Width = 3.682678!
        '
        'lblPrintDate
        '
        Me.lblPrintDate.Height = 0.1968504!
        Me.lblPrintDate.HyperLink = Nothing
        Me.lblPrintDate.Left = 6.031497!
        Me.lblPrintDate.MultiLine = False
        Me.lblPrintDate.Name = "lblPrintDate"
        Me.lblPrintDate.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; wh" & _
            "ite-space: nowrap; ddo-char-set: 0"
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
        Me.lblCompany.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; wh" & _
            "ite-space: nowrap; ddo-char-set: 0"
        Me.lblCompany.Text = "lblCompany"
        Me.lblCompany.Top = 0.1968504!
        Me.lblCompany.Width = 3.976378!
        '
        'lblDELIVDate
        '
        Me.lblDELIVDate.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVDate.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVDate.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVDate.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVDate.Height = 0.3937007!
        Me.lblDELIVDate.HyperLink = Nothing
        Me.lblDELIVDate.Left = 0!
        Me.lblDELIVDate.Name = "lblDELIVDate"
        Me.lblDELIVDate.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblDELIVDate.Text = "Delivered" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Date"
        Me.lblDELIVDate.Top = 0.7472438!
        Me.lblDELIVDate.Width = 0.7086611!
        '
        'lblPort
        '
        Me.lblPort.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPort.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPort.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPort.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPort.Height = 0.3937008!
        Me.lblPort.HyperLink = Nothing
        Me.lblPort.Left = 0.7086615!
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblPort.Text = "Port"
        Me.lblPort.Top = 0.7472441!
        Me.lblPort.Width = 2.45748!
        '
        'Label4
        '
        Me.Label4.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label4.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label4.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label4.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label4.Height = 0.3937007!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 3.166142!
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.Label4.Text = "Requisition No."
        Me.Label4.Top = 0.7472441!
        Me.Label4.Width = 2.365355!
        '
        'lblMadeOn
        '
        Me.lblMadeOn.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMadeOn.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMadeOn.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMadeOn.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMadeOn.Height = 0.1968504!
        Me.lblMadeOn.HyperLink = Nothing
        Me.lblMadeOn.Left = 5.533071!
        Me.lblMadeOn.MultiLine = False
        Me.lblMadeOn.Name = "lblMadeOn"
        Me.lblMadeOn.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblMadeOn.Text = "Made On"
        Me.lblMadeOn.Top = 0.7472438!
        Me.lblMadeOn.Width = 1.417323!
        '
        'lblMadeOnDate
        '
        Me.lblMadeOnDate.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMadeOnDate.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMadeOnDate.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMadeOnDate.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMadeOnDate.Height = 0.1968504!
        Me.lblMadeOnDate.HyperLink = Nothing
        Me.lblMadeOnDate.Left = 5.533071!
        Me.lblMadeOnDate.MultiLine = False
        Me.lblMadeOnDate.Name = "lblMadeOnDate"
        Me.lblMadeOnDate.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblMadeOnDate.Text = "Date"
        Me.lblMadeOnDate.Top = 0.9440944!
        Me.lblMadeOnDate.Width = 0.7086611!
        '
        'Label3
        '
        Me.Label3.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label3.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label3.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label3.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.Label3.Height = 0.1968504!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 6.241733!
        Me.Label3.MultiLine = False
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.Label3.Text = "Status"
        Me.Label3.Top = 0.9440944!
        Me.Label3.Width = 0.7086611!
        '
        'lblTotalData
        '
        Me.lblTotalData.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalData.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalData.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalData.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalData.Height = 0.3937007!
        Me.lblTotalData.HyperLink = Nothing
        Me.lblTotalData.Left = 6.950396!
        Me.lblTotalData.Name = "lblTotalData"
        Me.lblTotalData.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTotalData.Text = "Total" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Data"
        Me.lblTotalData.Top = 0.7472438!
        Me.lblTotalData.Width = 0.7086611!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtDELIVDdate, Me.txtDELIVPort, Me.txtREQSNo, Me.txtTotalData, Me.chkStatus, Me.txtMadeOn})
        Me.Detail.Height = 0.1968504!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txtDELIVDdate
        '
        Me.txtDELIVDdate.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVDdate.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVDdate.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVDdate.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVDdate.DataField = "DELIV_Date"
        Me.txtDELIVDdate.Height = 0.1968504!
        Me.txtDELIVDdate.Left = 0!
        Me.txtDELIVDdate.MultiLine = False
        Me.txtDELIVDdate.Name = "txtDELIVDdate"
        Me.txtDELIVDdate.Style = "font-family: Arial; font-size: 8.25pt; text-align: center; vertical-align: middle" & _
            "; white-space: nowrap; ddo-char-set: 0"
        Me.txtDELIVDdate.Text = "2010/12/25"
        Me.txtDELIVDdate.Top = 0!
        Me.txtDELIVDdate.Width = 0.7086611!
        '
        'txtDELIVPort
        '
        Me.txtDELIVPort.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVPort.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVPort.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVPort.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVPort.DataField = "DELIV_Port"
        Me.txtDELIVPort.Height = 0.1968504!
        Me.txtDELIVPort.Left = 0.7086618!
        Me.txtDELIVPort.Name = "txtDELIVPort"
        Me.txtDELIVPort.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: nowrap; " & _
            "ddo-char-set: 0"
        Me.txtDELIVPort.Text = Nothing
        Me.txtDELIVPort.Top = 0!
        Me.txtDELIVPort.Width = 2.45748!
        '
        'txtREQSNo
        '
        Me.txtREQSNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSNo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSNo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSNo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSNo.DataField = "Requisition_No"
        Me.txtREQSNo.Height = 0.1968504!
        Me.txtREQSNo.Left = 3.166142!
        Me.txtREQSNo.Name = "txtREQSNo"
        Me.txtREQSNo.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: nowrap; " & _
            "ddo-char-set: 0"
        Me.txtREQSNo.Text = Nothing
        Me.txtREQSNo.Top = 0!
        Me.txtREQSNo.Width = 2.365355!
        '
        'txtTotalData
        '
        Me.txtTotalData.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalData.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalData.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalData.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalData.DataField = "TotalData"
        Me.txtTotalData.Height = 0.1968504!
        Me.txtTotalData.Left = 6.950396!
        Me.txtTotalData.Name = "txtTotalData"
        Me.txtTotalData.OutputFormat = resources.GetString("txtTotalData.OutputFormat")
        Me.txtTotalData.Style = "font-family: Arial; font-size: 8.25pt; text-align: center; vertical-align: middle;" & _
            " white-space: inherit; ddo-char-set: 0"
        Me.txtTotalData.Text = Nothing
        Me.txtTotalData.Top = 0!
        Me.txtTotalData.Width = 0.7086618!
        '
        'chkStatus
        '
        Me.chkStatus.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkStatus.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkStatus.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkStatus.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkStatus.CheckAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkStatus.DataField = "Status"
        Me.chkStatus.Height = 0.1968504!
        Me.chkStatus.Left = 6.241733!
        Me.chkStatus.Name = "chkStatus"
        Me.chkStatus.Style = "font-family: Arial; font-size: 9.75pt; ddo-char-set: 0"
        Me.chkStatus.Text = ""
        Me.chkStatus.Top = 0!
        Me.chkStatus.Width = 0.7086611!
        '
        'txtMadeOn
        '
        Me.txtMadeOn.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeOn.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeOn.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeOn.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeOn.DataField = "MadeOn"
        Me.txtMadeOn.Height = 0.1968504!
        Me.txtMadeOn.Left = 5.533071!
        Me.txtMadeOn.Name = "txtMadeOn"
        Me.txtMadeOn.Style = "font-family: Arial; font-size: 8.25pt; text-align: center; vertical-align: middle;" & _
            " white-space: inherit; ddo-char-set: 0"
        Me.txtMadeOn.Text = Nothing
        Me.txtMadeOn.Top = 0!
        Me.txtMadeOn.Width = 0.7086611!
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
        Me.lblLorrora.Style = "background-color: White; color: Silver; font-family: Arial; font-size: 9pt; font-s" & _
            "tyle: italic; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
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
        Me.Label1.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: bold; te" & _
            "xt-align: center; text-justify: auto; vertical-align: middle; white-space: nowra" & _
            "p; ddo-char-set: 0"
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
        Me.Label2.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: bold; te" & _
            "xt-align: center; text-justify: auto; vertical-align: middle; white-space: nowra" & _
            "p; ddo-char-set: 0"
        Me.Label2.Text = "-"
        Me.Label2.Top = 0.001574814!
        Me.Label2.Width = 0.09685042!
        '
        'arDELIVList
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.677166!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Bl" & _
                    "ack; font-family: MS UI Gothic; ddo-char-set: 128", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 14pt; font-weight: bold", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDELIVDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMadeOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMadeOnDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTotalData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDELIVDdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDELIVPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtREQSNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMadeOn, System.ComponentModel.ISupportInitialize).EndInit()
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
    Private WithEvents lblDELIVDate As DataDynamics.ActiveReports.Label
    Private WithEvents lblPort As DataDynamics.ActiveReports.Label
    Private WithEvents lblMadeOn As DataDynamics.ActiveReports.Label
    Private WithEvents lblMadeOnDate As DataDynamics.ActiveReports.Label
    Private WithEvents Label3 As DataDynamics.ActiveReports.Label
    Private WithEvents lblTotalData As DataDynamics.ActiveReports.Label
    Private WithEvents txtDELIVDdate As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDELIVPort As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtMadeOn As DataDynamics.ActiveReports.TextBox
    Private WithEvents chkStatus As DataDynamics.ActiveReports.CheckBox
    Private WithEvents txtTotalData As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblLorrora As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents Label4 As DataDynamics.ActiveReports.Label
    Private WithEvents txtREQSNo As DataDynamics.ActiveReports.TextBox
End Class
