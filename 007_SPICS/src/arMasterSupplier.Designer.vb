<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class arMasterSupplier
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'メモ: 以下のプロシージャは ActiveReports デザイナで必要になります。
    'ActiveReports デザイナを使用して変更できます。
    'コード エディタを使用して変更しないでください。
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arMasterSupplier))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader()
        Me.lblShipName = New DataDynamics.ActiveReports.Label()
        Me.lblHeader = New DataDynamics.ActiveReports.Label()
        Me.lblPrintDate = New DataDynamics.ActiveReports.Label()
        Me.lblCompany = New DataDynamics.ActiveReports.Label()
        Me.lblICode = New DataDynamics.ActiveReports.Label()
        Me.lblName = New DataDynamics.ActiveReports.Label()
        Me.lblPIC = New DataDynamics.ActiveReports.Label()
        Me.lblEmail = New DataDynamics.ActiveReports.Label()
        Me.lblTEL = New DataDynamics.ActiveReports.Label()
        Me.lblFAX = New DataDynamics.ActiveReports.Label()
        Me.lblADDR = New DataDynamics.ActiveReports.Label()
        Me.Detail = New DataDynamics.ActiveReports.Detail()
        Me.txtCode = New DataDynamics.ActiveReports.TextBox()
        Me.txtName = New DataDynamics.ActiveReports.TextBox()
        Me.txtPIC = New DataDynamics.ActiveReports.TextBox()
        Me.txtEmail = New DataDynamics.ActiveReports.TextBox()
        Me.txtTEL = New DataDynamics.ActiveReports.TextBox()
        Me.txtFAX = New DataDynamics.ActiveReports.TextBox()
        Me.txtADDR = New DataDynamics.ActiveReports.TextBox()
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter()
        Me.lblLorrora = New DataDynamics.ActiveReports.Label()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.lblPAGE = New DataDynamics.ActiveReports.Label()
        Me.Label2 = New DataDynamics.ActiveReports.Label()
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblICode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPIC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFAX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblADDR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPIC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFAX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtADDR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany, Me.lblICode, Me.lblName, Me.lblPIC, Me.lblEmail, Me.lblTEL, Me.lblFAX, Me.lblADDR})
        Me.PageHeader.Height = 0.7086614!
        Me.PageHeader.Name = "PageHeader"
        '
        'lblShipName
        '
        Me.lblShipName.Height = 0.1968504!
        Me.lblShipName.HyperLink = Nothing
        Me.lblShipName.Left = 0!
        Me.lblShipName.MultiLine = False
        Me.lblShipName.Name = "lblShipName"
        Me.lblShipName.Style = "font-family: Arial; font-size: 9.75pt; vertical-align: middle; white-space: nowra" &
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
        Me.lblHeader.Style = "font-family: Arial; font-size: 14.25pt; font-weight: bold; vertical-align: middle" &
    "; white-space: nowrap; ddo-char-set: 0"
        Me.lblHeader.Text = "Suppliers List"
        Me.lblHeader.Top = 0.1968504!
        Me.lblHeader.Width = 3.682678!
        '
        'lblPrintDate
        '
        Me.lblPrintDate.Height = 0.1968504!
        Me.lblPrintDate.HyperLink = Nothing
        Me.lblPrintDate.Left = 9.416536!
        Me.lblPrintDate.MultiLine = False
        Me.lblPrintDate.Name = "lblPrintDate"
        Me.lblPrintDate.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; wh" &
    "ite-space: nowrap; ddo-char-set: 0"
        Me.lblPrintDate.Text = "lblPrintDate"
        Me.lblPrintDate.Top = 0!
        Me.lblPrintDate.Width = 1.637794!
        '
        'lblCompany
        '
        Me.lblCompany.Height = 0.1968504!
        Me.lblCompany.HyperLink = Nothing
        Me.lblCompany.Left = 7.067717!
        Me.lblCompany.MultiLine = False
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; wh" &
    "ite-space: nowrap; ddo-char-set: 0"
        Me.lblCompany.Text = "lblCompany"
        Me.lblCompany.Top = 0.1968504!
        Me.lblCompany.Width = 3.976378!
        '
        'lblICode
        '
        Me.lblICode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblICode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblICode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblICode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblICode.Height = 0.1968504!
        Me.lblICode.HyperLink = Nothing
        Me.lblICode.Left = 0!
        Me.lblICode.Name = "lblICode"
        Me.lblICode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" &
    "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblICode.Text = "Code"
        Me.lblICode.Top = 0.511811!
        Me.lblICode.Width = 0.5511811!
        '
        'lblName
        '
        Me.lblName.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblName.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblName.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblName.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblName.Height = 0.1968504!
        Me.lblName.HyperLink = Nothing
        Me.lblName.Left = 0.5511811!
        Me.lblName.Name = "lblName"
        Me.lblName.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" &
    "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblName.Text = "Name"
        Me.lblName.Top = 0.5118111!
        Me.lblName.Width = 2.755906!
        '
        'lblPIC
        '
        Me.lblPIC.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPIC.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPIC.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPIC.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPIC.Height = 0.1968504!
        Me.lblPIC.HyperLink = Nothing
        Me.lblPIC.Left = 3.307087!
        Me.lblPIC.MultiLine = False
        Me.lblPIC.Name = "lblPIC"
        Me.lblPIC.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" &
    "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPIC.Text = "PIC"
        Me.lblPIC.Top = 0.5118111!
        Me.lblPIC.Width = 1.181102!
        '
        'lblEmail
        '
        Me.lblEmail.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEmail.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEmail.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEmail.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblEmail.Height = 0.1968504!
        Me.lblEmail.HyperLink = Nothing
        Me.lblEmail.Left = 4.488189!
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" &
    "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblEmail.Text = "E-Mail"
        Me.lblEmail.Top = 0.5118111!
        Me.lblEmail.Width = 1.574803!
        '
        'lblTEL
        '
        Me.lblTEL.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTEL.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTEL.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTEL.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTEL.Height = 0.1968504!
        Me.lblTEL.HyperLink = Nothing
        Me.lblTEL.Left = 6.062993!
        Me.lblTEL.MultiLine = False
        Me.lblTEL.Name = "lblTEL"
        Me.lblTEL.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" &
    "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTEL.Text = "TEL"
        Me.lblTEL.Top = 0.5118111!
        Me.lblTEL.Width = 1.377953!
        '
        'lblFAX
        '
        Me.lblFAX.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblFAX.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblFAX.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblFAX.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblFAX.Height = 0.1968504!
        Me.lblFAX.HyperLink = Nothing
        Me.lblFAX.Left = 7.440946!
        Me.lblFAX.MultiLine = False
        Me.lblFAX.Name = "lblFAX"
        Me.lblFAX.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" &
    "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblFAX.Text = "FAX"
        Me.lblFAX.Top = 0.5118111!
        Me.lblFAX.Width = 1.377953!
        '
        'lblADDR
        '
        Me.lblADDR.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblADDR.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblADDR.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblADDR.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblADDR.Height = 0.1968504!
        Me.lblADDR.HyperLink = Nothing
        Me.lblADDR.Left = 8.818898!
        Me.lblADDR.MultiLine = False
        Me.lblADDR.Name = "lblADDR"
        Me.lblADDR.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" &
    "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblADDR.Text = "Address"
        Me.lblADDR.Top = 0.5118111!
        Me.lblADDR.Width = 2.225197!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtCode, Me.txtName, Me.txtPIC, Me.txtEmail, Me.txtTEL, Me.txtFAX, Me.txtADDR})
        Me.Detail.Height = 0.1968504!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txtCode
        '
        Me.txtCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCode.DataField = "Code"
        Me.txtCode.Height = 0.1968504!
        Me.txtCode.Left = 0!
        Me.txtCode.MultiLine = False
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Style = "font-family: Arial; font-size: 8.25pt; text-align: left; vertical-align: middle; " &
    "white-space: nowrap; ddo-char-set: 0"
        Me.txtCode.Text = "AAAAAA"
        Me.txtCode.Top = 0!
        Me.txtCode.Width = 0.5511811!
        '
        'txtName
        '
        Me.txtName.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtName.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtName.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtName.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtName.DataField = "Name"
        Me.txtName.Height = 0.1968504!
        Me.txtName.Left = 0.5511811!
        Me.txtName.Name = "txtName"
        Me.txtName.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;" &
    " ddo-char-set: 0"
        Me.txtName.Text = Nothing
        Me.txtName.Top = 5.960464E-08!
        Me.txtName.Width = 2.755906!
        '
        'txtPIC
        '
        Me.txtPIC.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPIC.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPIC.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPIC.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtPIC.DataField = "PIC"
        Me.txtPIC.Height = 0.1968504!
        Me.txtPIC.Left = 3.307087!
        Me.txtPIC.Name = "txtPIC"
        Me.txtPIC.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;" &
    " ddo-char-set: 0"
        Me.txtPIC.Text = Nothing
        Me.txtPIC.Top = 5.960464E-08!
        Me.txtPIC.Width = 1.181102!
        '
        'txtEmail
        '
        Me.txtEmail.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEmail.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEmail.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEmail.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtEmail.DataField = "EMAIL"
        Me.txtEmail.Height = 0.1968504!
        Me.txtEmail.Left = 4.488189!
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;" &
    " ddo-char-set: 0"
        Me.txtEmail.Text = Nothing
        Me.txtEmail.Top = 5.960464E-08!
        Me.txtEmail.Width = 1.574803!
        '
        'txtTEL
        '
        Me.txtTEL.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTEL.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTEL.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTEL.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTEL.DataField = "TEL"
        Me.txtTEL.Height = 0.1968504!
        Me.txtTEL.Left = 6.062993!
        Me.txtTEL.Name = "txtTEL"
        Me.txtTEL.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;" &
    " ddo-char-set: 0"
        Me.txtTEL.Text = "+001-1234-1234-1234"
        Me.txtTEL.Top = 5.960464E-08!
        Me.txtTEL.Width = 1.377953!
        '
        'txtFAX
        '
        Me.txtFAX.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFAX.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFAX.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFAX.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtFAX.DataField = "FAX"
        Me.txtFAX.Height = 0.1968504!
        Me.txtFAX.Left = 7.440946!
        Me.txtFAX.Name = "txtFAX"
        Me.txtFAX.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;" &
    " ddo-char-set: 0"
        Me.txtFAX.Text = "+001-1234-1234-1234"
        Me.txtFAX.Top = 0!
        Me.txtFAX.Width = 1.377953!
        '
        'txtADDR
        '
        Me.txtADDR.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtADDR.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtADDR.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtADDR.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtADDR.DataField = "ADDR"
        Me.txtADDR.Height = 0.1968504!
        Me.txtADDR.Left = 8.818898!
        Me.txtADDR.Name = "txtADDR"
        Me.txtADDR.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;" &
    " ddo-char-set: 0"
        Me.txtADDR.Text = "+001-1234-1234-1234"
        Me.txtADDR.Top = 0!
        Me.txtADDR.Width = 2.225197!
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
        Me.lblLorrora.Style = "background-color: White; color: Silver; font-family: Arial; font-size: 9pt; font-s" &
    "tyle: italic; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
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
        Me.Label1.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: bold; t" &
    "ext-align: center; text-justify: auto; vertical-align: middle; white-space: nowr" &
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
        Me.lblPAGE.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: center; t" &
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
        Me.Label2.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: bold; t" &
    "ext-align: center; text-justify: auto; vertical-align: middle; white-space: nowr" &
    "ap; ddo-char-set: 0"
        Me.Label2.Text = "-"
        Me.Label2.Top = 0.0393697!
        Me.Label2.Width = 0.1181102!
        '
        'arMasterSupplier
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 11.08268!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color" &
            ": Black; font-family: MS UI Gothic; ddo-char-set: 128", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 14pt; font-weight: bold", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblICode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPIC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFAX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblADDR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPIC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFAX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtADDR, System.ComponentModel.ISupportInitialize).EndInit()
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
    Private WithEvents lblICode As DataDynamics.ActiveReports.Label
    Private WithEvents lblName As DataDynamics.ActiveReports.Label
    Private WithEvents lblPIC As DataDynamics.ActiveReports.Label
    Private WithEvents lblEmail As DataDynamics.ActiveReports.Label
    Private WithEvents lblTEL As DataDynamics.ActiveReports.Label
    Private WithEvents lblLorrora As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents txtCode As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtName As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtPIC As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtEmail As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTEL As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblFAX As DataDynamics.ActiveReports.Label
    Private WithEvents lblADDR As DataDynamics.ActiveReports.Label
    Private WithEvents txtFAX As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtADDR As DataDynamics.ActiveReports.TextBox
End Class
