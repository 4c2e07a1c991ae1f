<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class arREQSList
	Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		MyBase.Dispose(disposing)
	End Sub

    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter

    'NOTE: The following procedure is required by ActiveReports Designer
    'It can be modified using ActiveReports Designer.
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arREQSList))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
        Me.lblShipName = New DataDynamics.ActiveReports.Label
        Me.lblHeader = New DataDynamics.ActiveReports.Label
        Me.lblPrintDate = New DataDynamics.ActiveReports.Label
        Me.lblCompany = New DataDynamics.ActiveReports.Label
        Me.lblCSMDDate = New DataDynamics.ActiveReports.Label
        Me.lblDELIVFRom = New DataDynamics.ActiveReports.Label
        Me.lblDELIVDate = New DataDynamics.ActiveReports.Label
        Me.lblDELIVTo = New DataDynamics.ActiveReports.Label
        Me.lblPort = New DataDynamics.ActiveReports.Label
        Me.lblMadeOn = New DataDynamics.ActiveReports.Label
        Me.lblMadeOnDate = New DataDynamics.ActiveReports.Label
        Me.Label3 = New DataDynamics.ActiveReports.Label
        Me.lblByHQS = New DataDynamics.ActiveReports.Label
        Me.lblTotalData = New DataDynamics.ActiveReports.Label
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.txtREQNo = New DataDynamics.ActiveReports.TextBox
        Me.txtDELIVFrom = New DataDynamics.ActiveReports.TextBox
        Me.txtDElIVTo = New DataDynamics.ActiveReports.TextBox
        Me.txtDELIVPort = New DataDynamics.ActiveReports.TextBox
        Me.txtMadeOn = New DataDynamics.ActiveReports.TextBox
        Me.chkStatus = New DataDynamics.ActiveReports.CheckBox
        Me.chkByHQS = New DataDynamics.ActiveReports.CheckBox
        Me.txtTotalData = New DataDynamics.ActiveReports.TextBox
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.lblLorrora = New DataDynamics.ActiveReports.Label
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.lblPAGE = New DataDynamics.ActiveReports.Label
        Me.Label2 = New DataDynamics.ActiveReports.Label
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCSMDDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDELIVFRom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDELIVDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDELIVTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMadeOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMadeOnDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblByHQS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTotalData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtREQNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDELIVFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDElIVTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDELIVPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMadeOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkByHQS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany, Me.lblCSMDDate, Me.lblDELIVFRom, Me.lblDELIVDate, Me.lblDELIVTo, Me.lblPort, Me.lblMadeOn, Me.lblMadeOnDate, Me.Label3, Me.lblByHQS, Me.lblTotalData})
        Me.PageHeader.Height = 1.141732!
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
        Me.lblHeader.Style = "font-family: Arial; font-size: 14.25pt; font-weight: bold; vertical-align: middle;" & _
            " white-space: nowrap; ddo-char-set: 0"
        Me.lblHeader.Text = "Order List"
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
        'lblCSMDDate
        '
        Me.lblCSMDDate.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCSMDDate.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCSMDDate.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCSMDDate.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCSMDDate.Height = 0.3937008!
        Me.lblCSMDDate.HyperLink = Nothing
        Me.lblCSMDDate.Left = 0!
        Me.lblCSMDDate.Name = "lblCSMDDate"
        Me.lblCSMDDate.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblCSMDDate.Text = "Requisition No."
        Me.lblCSMDDate.Top = 0.7472438!
        Me.lblCSMDDate.Width = 1.181102!
        '
        'lblDELIVFRom
        '
        Me.lblDELIVFRom.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVFRom.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVFRom.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVFRom.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVFRom.Height = 0.1968504!
        Me.lblDELIVFRom.HyperLink = Nothing
        Me.lblDELIVFRom.Left = 1.181102!
        Me.lblDELIVFRom.Name = "lblDELIVFRom"
        Me.lblDELIVFRom.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblDELIVFRom.Text = "From"
        Me.lblDELIVFRom.Top = 0.9440945!
        Me.lblDELIVFRom.Width = 0.7086614!
        '
        'lblDELIVDate
        '
        Me.lblDELIVDate.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVDate.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVDate.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVDate.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVDate.Height = 0.1968504!
        Me.lblDELIVDate.HyperLink = Nothing
        Me.lblDELIVDate.Left = 1.181102!
        Me.lblDELIVDate.MultiLine = False
        Me.lblDELIVDate.Name = "lblDELIVDate"
        Me.lblDELIVDate.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblDELIVDate.Text = "Delivery Date"
        Me.lblDELIVDate.Top = 0.7472441!
        Me.lblDELIVDate.Width = 1.417323!
        '
        'lblDELIVTo
        '
        Me.lblDELIVTo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVTo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVTo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVTo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVTo.Height = 0.1968504!
        Me.lblDELIVTo.HyperLink = Nothing
        Me.lblDELIVTo.Left = 1.889764!
        Me.lblDELIVTo.Name = "lblDELIVTo"
        Me.lblDELIVTo.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblDELIVTo.Text = "To"
        Me.lblDELIVTo.Top = 0.9440945!
        Me.lblDELIVTo.Width = 0.7086614!
        '
        'lblPort
        '
        Me.lblPort.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPort.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPort.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPort.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblPort.Height = 0.3937008!
        Me.lblPort.HyperLink = Nothing
        Me.lblPort.Left = 2.598425!
        Me.lblPort.MultiLine = False
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblPort.Text = "Port"
        Me.lblPort.Top = 0.7472441!
        Me.lblPort.Width = 2.362205!
        '
        'lblMadeOn
        '
        Me.lblMadeOn.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMadeOn.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMadeOn.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMadeOn.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMadeOn.Height = 0.1968504!
        Me.lblMadeOn.HyperLink = Nothing
        Me.lblMadeOn.Left = 4.96063!
        Me.lblMadeOn.MultiLine = False
        Me.lblMadeOn.Name = "lblMadeOn"
        Me.lblMadeOn.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblMadeOn.Text = "Made on"
        Me.lblMadeOn.Top = 0.7472441!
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
        Me.lblMadeOnDate.Left = 4.96063!
        Me.lblMadeOnDate.MultiLine = False
        Me.lblMadeOnDate.Name = "lblMadeOnDate"
        Me.lblMadeOnDate.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblMadeOnDate.Text = "Date"
        Me.lblMadeOnDate.Top = 0.9440948!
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
        Me.Label3.Left = 5.669292!
        Me.Label3.MultiLine = False
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.Label3.Text = "Status"
        Me.Label3.Top = 0.9440948!
        Me.Label3.Width = 0.7086611!
        '
        'lblByHQS
        '
        Me.lblByHQS.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblByHQS.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblByHQS.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblByHQS.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblByHQS.Height = 0.3937008!
        Me.lblByHQS.HyperLink = Nothing
        Me.lblByHQS.Left = 6.377953!
        Me.lblByHQS.Name = "lblByHQS"
        Me.lblByHQS.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblByHQS.Text = "Assess" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "By HQS"
        Me.lblByHQS.Top = 0.7472441!
        Me.lblByHQS.Width = 0.5724411!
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
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtREQNo, Me.txtDELIVFrom, Me.txtDElIVTo, Me.txtDELIVPort, Me.txtMadeOn, Me.chkStatus, Me.chkByHQS, Me.txtTotalData})
        Me.Detail.Height = 0.1968504!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txtREQNo
        '
        Me.txtREQNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQNo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQNo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQNo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQNo.DataField = "REQS_No"
        Me.txtREQNo.Height = 0.1968504!
        Me.txtREQNo.Left = 0!
        Me.txtREQNo.Name = "txtREQNo"
        Me.txtREQNo.Style = "font-family: Arial; font-size: 8.25pt; text-align: left; vertical-align: top; whi" & _
            "te-space: inherit; ddo-char-set: 0"
        Me.txtREQNo.Text = "12345"
        Me.txtREQNo.Top = 0!
        Me.txtREQNo.Width = 1.181102!
        '
        'txtDELIVFrom
        '
        Me.txtDELIVFrom.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVFrom.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVFrom.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVFrom.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVFrom.DataField = "DELIV_From"
        Me.txtDELIVFrom.Height = 0.1968504!
        Me.txtDELIVFrom.Left = 1.181102!
        Me.txtDELIVFrom.Name = "txtDELIVFrom"
        Me.txtDELIVFrom.Style = "font-family: Arial; font-size: 8.25pt; text-align: center; vertical-align: middle" & _
            "; white-space: nowrap; ddo-char-set: 0"
        Me.txtDELIVFrom.Text = "2010/12/25"
        Me.txtDELIVFrom.Top = 0!
        Me.txtDELIVFrom.Width = 0.7086614!
        '
        'txtDElIVTo
        '
        Me.txtDElIVTo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDElIVTo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDElIVTo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDElIVTo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDElIVTo.DataField = "DELIV_To"
        Me.txtDElIVTo.Height = 0.1968504!
        Me.txtDElIVTo.Left = 1.889764!
        Me.txtDElIVTo.Name = "txtDElIVTo"
        Me.txtDElIVTo.Style = "font-family: Arial; font-size: 8.25pt; text-align: center; vertical-align: middle" & _
            "; white-space: nowrap; ddo-char-set: 0"
        Me.txtDElIVTo.Text = "2010/12/25"
        Me.txtDElIVTo.Top = 0!
        Me.txtDElIVTo.Width = 0.7086611!
        '
        'txtDELIVPort
        '
        Me.txtDELIVPort.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVPort.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVPort.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVPort.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVPort.DataField = "DELIV_Port"
        Me.txtDELIVPort.Height = 0.1968504!
        Me.txtDELIVPort.Left = 2.598425!
        Me.txtDELIVPort.Name = "txtDELIVPort"
        Me.txtDELIVPort.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;" & _
            " ddo-char-set: 0"
        Me.txtDELIVPort.Text = Nothing
        Me.txtDELIVPort.Top = 0!
        Me.txtDELIVPort.Width = 2.362205!
        '
        'txtMadeOn
        '
        Me.txtMadeOn.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeOn.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeOn.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeOn.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMadeOn.DataField = "MadeOn"
        Me.txtMadeOn.Height = 0.1968504!
        Me.txtMadeOn.Left = 4.96063!
        Me.txtMadeOn.Name = "txtMadeOn"
        Me.txtMadeOn.Style = "font-family: Arial; font-size: 8.25pt; text-align: center; vertical-align: middle" & _
            "; white-space: nowrap; ddo-char-set: 0"
        Me.txtMadeOn.Text = Nothing
        Me.txtMadeOn.Top = 0!
        Me.txtMadeOn.Width = 0.7086611!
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
        Me.chkStatus.Left = 5.669292!
        Me.chkStatus.Name = "chkStatus"
        Me.chkStatus.Style = "font-family: Arial; font-size: 9.75pt; ddo-char-set: 0"
        Me.chkStatus.Text = ""
        Me.chkStatus.Top = 0!
        Me.chkStatus.Width = 0.7086611!
        '
        'chkByHQS
        '
        Me.chkByHQS.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkByHQS.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkByHQS.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkByHQS.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkByHQS.CheckAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkByHQS.DataField = "ByHQS"
        Me.chkByHQS.Height = 0.1968504!
        Me.chkByHQS.Left = 6.377953!
        Me.chkByHQS.Name = "chkByHQS"
        Me.chkByHQS.Style = "font-family: Arial; font-size: 9.75pt; ddo-char-set: 0"
        Me.chkByHQS.Text = ""
        Me.chkByHQS.Top = 0!
        Me.chkByHQS.Width = 0.5724411!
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
        Me.txtTotalData.Style = "font-family: Arial; font-size: 8.25pt; text-align: right; vertical-align: middle;" & _
            " white-space: nowrap; ddo-char-set: 0"
        Me.txtTotalData.Text = Nothing
        Me.txtTotalData.Top = 0!
        Me.txtTotalData.Width = 0.7086618!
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
        Me.lblLorrora.Width = 3.149606!
        '
        'Label1
        '
        Me.Label1.Height = 0.15625!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 3.551968!
        Me.Label1.MultiLine = False
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: b" & _
            "old; text-align: center; text-justify: auto; vertical-align: middle; white-spac" & _
            "e: nowrap; ddo-char-set: 0"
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
        Me.Label2.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: b" & _
            "old; text-align: center; text-justify: auto; vertical-align: middle; white-spac" & _
            "e: nowrap; ddo-char-set: 0"
        Me.Label2.Text = "-"
        Me.Label2.Top = 0.001574814!
        Me.Label2.Width = 0.09685042!
        '
        'arREQSList
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.677166!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; col" & _
                    "or: Black; font-family: MS UI Gothic; ddo-char-set: 128", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 14pt; font-weight: bold", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCSMDDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDELIVFRom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDELIVDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDELIVTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMadeOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMadeOnDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblByHQS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTotalData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtREQNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDELIVFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDElIVTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDELIVPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMadeOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkByHQS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalData, System.ComponentModel.ISupportInitialize).EndInit()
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
    Private WithEvents lblCSMDDate As DataDynamics.ActiveReports.Label
    Private WithEvents lblDELIVFRom As DataDynamics.ActiveReports.Label
    Private WithEvents lblDELIVDate As DataDynamics.ActiveReports.Label
    Private WithEvents lblDELIVTo As DataDynamics.ActiveReports.Label
    Private WithEvents lblMadeOn As DataDynamics.ActiveReports.Label
    Private WithEvents lblMadeOnDate As DataDynamics.ActiveReports.Label
    Private WithEvents Label3 As DataDynamics.ActiveReports.Label
    Private WithEvents lblTotalData As DataDynamics.ActiveReports.Label
    Private WithEvents lblLorrora As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents txtREQNo As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDELIVFrom As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDELIVPort As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtMadeOn As DataDynamics.ActiveReports.TextBox
    Private WithEvents chkStatus As DataDynamics.ActiveReports.CheckBox
    Private WithEvents txtTotalData As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblPort As DataDynamics.ActiveReports.Label
    Private WithEvents lblByHQS As DataDynamics.ActiveReports.Label
    Private WithEvents txtDElIVTo As DataDynamics.ActiveReports.TextBox
    Private WithEvents chkByHQS As DataDynamics.ActiveReports.CheckBox
End Class
