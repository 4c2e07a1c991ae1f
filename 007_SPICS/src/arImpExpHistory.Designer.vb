<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class arImpExpHistory
    Inherits DataDynamics.ActiveReports.ActiveReport

    'Form は Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

#Region "Designer Part"
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter

    'メモ: 以下のプロシージャは ActiveReport デザイナーで必要です。
    'ActiveReport デザイナーを使用して変更できます。
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arImpExpHistory))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
        Me.lblShipName = New DataDynamics.ActiveReports.Label
        Me.lblHeader = New DataDynamics.ActiveReports.Label
        Me.lblPrintDate = New DataDynamics.ActiveReports.Label
        Me.lblCompany = New DataDynamics.ActiveReports.Label
        Me.lblDate = New DataDynamics.ActiveReports.Label
        Me.lblImp = New DataDynamics.ActiveReports.Label
        Me.lblExp = New DataDynamics.ActiveReports.Label
        Me.lblREQSData = New DataDynamics.ActiveReports.Label
        Me.lblREQSFrom = New DataDynamics.ActiveReports.Label
        Me.lblREQSTo = New DataDynamics.ActiveReports.Label
        Me.lblDelivery = New DataDynamics.ActiveReports.Label
        Me.lblDELIVFrom = New DataDynamics.ActiveReports.Label
        Me.lblDELIVTo = New DataDynamics.ActiveReports.Label
        Me.lblMaster = New DataDynamics.ActiveReports.Label
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.txtImp = New DataDynamics.ActiveReports.TextBox
        Me.txtExp = New DataDynamics.ActiveReports.TextBox
        Me.txtREQSFrom = New DataDynamics.ActiveReports.TextBox
        Me.txtREQSTo = New DataDynamics.ActiveReports.TextBox
        Me.txtDELIVFrom = New DataDynamics.ActiveReports.TextBox
        Me.txtDELIVTo = New DataDynamics.ActiveReports.TextBox
        Me.chkMaster = New DataDynamics.ActiveReports.CheckBox
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.lblLorrora = New DataDynamics.ActiveReports.Label
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.lblPAGE = New DataDynamics.ActiveReports.Label
        Me.Label2 = New DataDynamics.ActiveReports.Label
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblImp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblExp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblREQSData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblREQSFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblREQSTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDelivery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDELIVFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDELIVTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtImp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtREQSFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtREQSTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDELIVFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDELIVTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany, Me.lblDate, Me.lblImp, Me.lblExp, Me.lblREQSData, Me.lblREQSFrom, Me.lblREQSTo, Me.lblDelivery, Me.lblDELIVFrom, Me.lblDELIVTo, Me.lblMaster})
        Me.PageHeader.Height = 0.8858268!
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
        Me.lblShipName.Width = 6.031497!
        '
        'lblHeader
        '
        Me.lblHeader.Height = 0.2362205!
        Me.lblHeader.HyperLink = Nothing
        Me.lblHeader.Left = 0.0!
        Me.lblHeader.MultiLine = False
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Style = "font-family: Arial; font-size: 14.25pt; font-weight: bold; vertical-align: middle;" & _
            " white-space: nowrap; ddo-char-set: 0"
        Me.lblHeader.Text = "Import & Export History"
        Me.lblHeader.Top = 0.1968504!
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
        Me.lblPrintDate.Top = 0.0!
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
        'lblDate
        '
        Me.lblDate.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDate.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDate.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDate.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDate.Height = 0.1968504!
        Me.lblDate.HyperLink = Nothing
        Me.lblDate.Left = 0.580315!
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblDate.Text = "Date"
        Me.lblDate.Top = 0.4913386!
        Me.lblDate.Width = 1.97874!
        '
        'lblImp
        '
        Me.lblImp.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblImp.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblImp.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblImp.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblImp.Height = 0.1968504!
        Me.lblImp.HyperLink = Nothing
        Me.lblImp.Left = 0.5803151!
        Me.lblImp.Name = "lblImp"
        Me.lblImp.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblImp.Text = "Import"
        Me.lblImp.Top = 0.6881893!
        Me.lblImp.Width = 0.9944885!
        '
        'lblExp
        '
        Me.lblExp.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblExp.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblExp.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblExp.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblExp.Height = 0.1968504!
        Me.lblExp.HyperLink = Nothing
        Me.lblExp.Left = 1.564567!
        Me.lblExp.Name = "lblExp"
        Me.lblExp.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblExp.Text = "Export"
        Me.lblExp.Top = 0.6889764!
        Me.lblExp.Width = 0.9944885!
        '
        'lblREQSData
        '
        Me.lblREQSData.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQSData.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQSData.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQSData.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQSData.Height = 0.1968504!
        Me.lblREQSData.HyperLink = Nothing
        Me.lblREQSData.Left = 2.548819!
        Me.lblREQSData.Name = "lblREQSData"
        Me.lblREQSData.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblREQSData.Text = "Requisition Data"
        Me.lblREQSData.Top = 0.4913386!
        Me.lblREQSData.Width = 1.97874!
        '
        'lblREQSFrom
        '
        Me.lblREQSFrom.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQSFrom.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQSFrom.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQSFrom.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQSFrom.Height = 0.1968504!
        Me.lblREQSFrom.HyperLink = Nothing
        Me.lblREQSFrom.Left = 2.548819!
        Me.lblREQSFrom.MultiLine = False
        Me.lblREQSFrom.Name = "lblREQSFrom"
        Me.lblREQSFrom.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblREQSFrom.Text = "From"
        Me.lblREQSFrom.Top = 0.6881891!
        Me.lblREQSFrom.Width = 0.9944884!
        '
        'lblREQSTo
        '
        Me.lblREQSTo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQSTo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQSTo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQSTo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblREQSTo.Height = 0.1968504!
        Me.lblREQSTo.HyperLink = Nothing
        Me.lblREQSTo.Left = 3.533071!
        Me.lblREQSTo.Name = "lblREQSTo"
        Me.lblREQSTo.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblREQSTo.Text = "To"
        Me.lblREQSTo.Top = 0.6881891!
        Me.lblREQSTo.Width = 0.9944885!
        '
        'lblDelivery
        '
        Me.lblDelivery.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDelivery.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDelivery.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDelivery.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDelivery.Height = 0.1968504!
        Me.lblDelivery.HyperLink = Nothing
        Me.lblDelivery.Left = 4.517323!
        Me.lblDelivery.Name = "lblDelivery"
        Me.lblDelivery.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblDelivery.Text = "Delivered Data"
        Me.lblDelivery.Top = 0.4913386!
        Me.lblDelivery.Width = 1.968504!
        '
        'lblDELIVFrom
        '
        Me.lblDELIVFrom.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVFrom.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVFrom.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVFrom.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVFrom.Height = 0.1968504!
        Me.lblDELIVFrom.HyperLink = Nothing
        Me.lblDELIVFrom.Left = 4.517323!
        Me.lblDELIVFrom.MultiLine = False
        Me.lblDELIVFrom.Name = "lblDELIVFrom"
        Me.lblDELIVFrom.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblDELIVFrom.Text = "From"
        Me.lblDELIVFrom.Top = 0.6881891!
        Me.lblDELIVFrom.Width = 0.9944885!
        '
        'lblDELIVTo
        '
        Me.lblDELIVTo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVTo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVTo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVTo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblDELIVTo.Height = 0.1968504!
        Me.lblDELIVTo.HyperLink = Nothing
        Me.lblDELIVTo.Left = 5.501575!
        Me.lblDELIVTo.Name = "lblDELIVTo"
        Me.lblDELIVTo.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblDELIVTo.Text = "To"
        Me.lblDELIVTo.Top = 0.6881891!
        Me.lblDELIVTo.Width = 0.984252!
        '
        'lblMaster
        '
        Me.lblMaster.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMaster.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMaster.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMaster.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMaster.Height = 0.3937008!
        Me.lblMaster.HyperLink = Nothing
        Me.lblMaster.Left = 6.475591!
        Me.lblMaster.Name = "lblMaster"
        Me.lblMaster.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblMaster.Text = "Master" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Data"
        Me.lblMaster.Top = 0.4913386!
        Me.lblMaster.Width = 0.5905512!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtImp, Me.txtExp, Me.txtREQSFrom, Me.txtREQSTo, Me.txtDELIVFrom, Me.txtDELIVTo, Me.chkMaster})
        Me.Detail.Height = 0.1979166!
        Me.Detail.Name = "Detail"
        '
        'txtImp
        '
        Me.txtImp.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtImp.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtImp.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtImp.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtImp.DataField = "IMPORT_DATE"
        Me.txtImp.Height = 0.1968504!
        Me.txtImp.Left = 0.5787402!
        Me.txtImp.MultiLine = False
        Me.txtImp.Name = "txtImp"
        Me.txtImp.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: center; " & _
            "vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtImp.Text = Nothing
        Me.txtImp.Top = 0.0!
        Me.txtImp.Width = 0.9842521!
        '
        'txtExp
        '
        Me.txtExp.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtExp.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtExp.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtExp.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtExp.DataField = "EXPORT_DATE"
        Me.txtExp.Height = 0.1968504!
        Me.txtExp.Left = 1.562992!
        Me.txtExp.MultiLine = False
        Me.txtExp.Name = "txtExp"
        Me.txtExp.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: center; " & _
            "vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtExp.Text = Nothing
        Me.txtExp.Top = 0.0!
        Me.txtExp.Width = 0.9842521!
        '
        'txtREQSFrom
        '
        Me.txtREQSFrom.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSFrom.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSFrom.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSFrom.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSFrom.DataField = "REQS_FROM"
        Me.txtREQSFrom.Height = 0.1968504!
        Me.txtREQSFrom.Left = 2.547244!
        Me.txtREQSFrom.MultiLine = False
        Me.txtREQSFrom.Name = "txtREQSFrom"
        Me.txtREQSFrom.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: center; " & _
            "vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtREQSFrom.Text = Nothing
        Me.txtREQSFrom.Top = 0.0!
        Me.txtREQSFrom.Width = 0.9842521!
        '
        'txtREQSTo
        '
        Me.txtREQSTo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSTo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSTo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSTo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtREQSTo.DataField = "REQS_TO"
        Me.txtREQSTo.Height = 0.1968504!
        Me.txtREQSTo.Left = 3.531496!
        Me.txtREQSTo.MultiLine = False
        Me.txtREQSTo.Name = "txtREQSTo"
        Me.txtREQSTo.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: center; " & _
            "vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtREQSTo.Text = Nothing
        Me.txtREQSTo.Top = 0.0!
        Me.txtREQSTo.Width = 0.984252!
        '
        'txtDELIVFrom
        '
        Me.txtDELIVFrom.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVFrom.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVFrom.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVFrom.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVFrom.DataField = "DELIV_FROM"
        Me.txtDELIVFrom.Height = 0.1968504!
        Me.txtDELIVFrom.Left = 4.515748!
        Me.txtDELIVFrom.MultiLine = False
        Me.txtDELIVFrom.Name = "txtDELIVFrom"
        Me.txtDELIVFrom.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: center; " & _
            "vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtDELIVFrom.Text = Nothing
        Me.txtDELIVFrom.Top = 0.0!
        Me.txtDELIVFrom.Width = 0.9842521!
        '
        'txtDELIVTo
        '
        Me.txtDELIVTo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVTo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVTo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVTo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtDELIVTo.DataField = "DELIV_TO"
        Me.txtDELIVTo.Height = 0.1968504!
        Me.txtDELIVTo.Left = 5.5!
        Me.txtDELIVTo.MultiLine = False
        Me.txtDELIVTo.Name = "txtDELIVTo"
        Me.txtDELIVTo.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: center; " & _
            "vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.txtDELIVTo.Text = Nothing
        Me.txtDELIVTo.Top = 0.0!
        Me.txtDELIVTo.Width = 0.984252!
        '
        'chkMaster
        '
        Me.chkMaster.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkMaster.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkMaster.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkMaster.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.chkMaster.CheckAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkMaster.DataField = "MASTER_DATA"
        Me.chkMaster.Height = 0.1968504!
        Me.chkMaster.Left = 6.475591!
        Me.chkMaster.Name = "chkMaster"
        Me.chkMaster.Style = "font-family: Arial; font-size: 9.75pt; ddo-char-set: 0"
        Me.chkMaster.Text = ""
        Me.chkMaster.Top = 0.0!
        Me.chkMaster.Width = 0.5889766!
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
        Me.Label1.Top = 0.0!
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
        Me.lblPAGE.Top = 0.0!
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
        'arImpExpHistory
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.677166!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: B" & _
                    "lack; font-family: MS UI Gothic; ddo-char-set: 128", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 14pt; font-weight: bold", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblImp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblExp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblREQSData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblREQSFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblREQSTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDelivery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDELIVFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDELIVTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtImp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtREQSFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtREQSTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDELIVFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDELIVTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMaster, System.ComponentModel.ISupportInitialize).EndInit()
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
    Private WithEvents lblDate As DataDynamics.ActiveReports.Label
    Private WithEvents lblImp As DataDynamics.ActiveReports.Label
    Private WithEvents lblExp As DataDynamics.ActiveReports.Label
    Private WithEvents lblREQSData As DataDynamics.ActiveReports.Label
    Private WithEvents lblREQSFrom As DataDynamics.ActiveReports.Label
    Private WithEvents lblREQSTo As DataDynamics.ActiveReports.Label
    Private WithEvents lblDelivery As DataDynamics.ActiveReports.Label
    Private WithEvents lblLorrora As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents lblDELIVFrom As DataDynamics.ActiveReports.Label
    Private WithEvents lblDELIVTo As DataDynamics.ActiveReports.Label
    Private WithEvents lblMaster As DataDynamics.ActiveReports.Label
    Private WithEvents txtImp As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtExp As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtREQSFrom As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtREQSTo As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDELIVFrom As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtDELIVTo As DataDynamics.ActiveReports.TextBox
    Private WithEvents chkMaster As DataDynamics.ActiveReports.CheckBox
#End Region
End Class
