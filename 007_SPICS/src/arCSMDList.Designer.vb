<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class arCSMDList
    Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReport はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'DataDynamics.ActiveReports.ActiveReport デザイナで必要です。
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter

    'メモ: 以下のプロシージャは DataDynamics.ActiveReports.ActiveReport デザイナで必要です。
    'DataDynamics.ActiveReports.ActiveReport デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arCSMDList))
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
        Me.lblShipName = New DataDynamics.ActiveReports.Label
        Me.lblHeader = New DataDynamics.ActiveReports.Label
        Me.lblPrintDate = New DataDynamics.ActiveReports.Label
        Me.lblCompany = New DataDynamics.ActiveReports.Label
        Me.lblCSMDDate = New DataDynamics.ActiveReports.Label
        Me.lblMainte = New DataDynamics.ActiveReports.Label
        Me.lblCode = New DataDynamics.ActiveReports.Label
        Me.lblItem = New DataDynamics.ActiveReports.Label
        Me.lblMadeOn = New DataDynamics.ActiveReports.Label
        Me.lblMadeOnDate = New DataDynamics.ActiveReports.Label
        Me.Label3 = New DataDynamics.ActiveReports.Label
        Me.lblTotalData = New DataDynamics.ActiveReports.Label
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.txtCSMDdate = New DataDynamics.ActiveReports.TextBox
        Me.txtMaintCode = New DataDynamics.ActiveReports.TextBox
        Me.txtMaintItem = New DataDynamics.ActiveReports.TextBox
        Me.txtMadeOn = New DataDynamics.ActiveReports.TextBox
        Me.chkStatus = New DataDynamics.ActiveReports.CheckBox
        Me.txtTotalData = New DataDynamics.ActiveReports.TextBox
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.lblAdmax = New DataDynamics.ActiveReports.Label
        Me.Label1 = New DataDynamics.ActiveReports.Label
        Me.lblPAGE = New DataDynamics.ActiveReports.Label
        Me.Label2 = New DataDynamics.ActiveReports.Label
        CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCSMDDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMainte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMadeOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMadeOnDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTotalData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCSMDdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaintCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaintItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMadeOn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAdmax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany, Me.lblCSMDDate, Me.lblMainte, Me.lblCode, Me.lblItem, Me.lblMadeOn, Me.lblMadeOnDate, Me.Label3, Me.lblTotalData})
        Me.PageHeader.Height = 1.141962!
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
        Me.lblHeader.Text = "Consumed List"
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
        Me.lblCSMDDate.Text = "Consumed Date"
        Me.lblCSMDDate.Top = 0.7472441!
        Me.lblCSMDDate.Width = 0.7086614!
        '
        'lblMainte
        '
        Me.lblMainte.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMainte.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMainte.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMainte.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblMainte.Height = 0.1968504!
        Me.lblMainte.HyperLink = Nothing
        Me.lblMainte.Left = 0.7086615!
        Me.lblMainte.Name = "lblMainte"
        Me.lblMainte.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblMainte.Text = "Maintenance"
        Me.lblMainte.Top = 0.7472441!
        Me.lblMainte.Width = 4.824409!
        '
        'lblCode
        '
        Me.lblCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblCode.Height = 0.1968504!
        Me.lblCode.HyperLink = Nothing
        Me.lblCode.Left = 0.7086616!
        Me.lblCode.MultiLine = False
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblCode.Text = "Code"
        Me.lblCode.Top = 0.9440945!
        Me.lblCode.Width = 1.629134!
        '
        'lblItem
        '
        Me.lblItem.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItem.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItem.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItem.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblItem.Height = 0.1968504!
        Me.lblItem.HyperLink = Nothing
        Me.lblItem.Left = 2.337795!
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; ddo-char-set: 0"
        Me.lblItem.Text = "Item"
        Me.lblItem.Top = 0.9440945!
        Me.lblItem.Width = 3.195276!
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
        Me.lblMadeOnDate.Left = 5.533071!
        Me.lblMadeOnDate.MultiLine = False
        Me.lblMadeOnDate.Name = "lblMadeOnDate"
        Me.lblMadeOnDate.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblMadeOnDate.Text = "Date"
        Me.lblMadeOnDate.Top = 0.9440945!
        Me.lblMadeOnDate.Width = 0.7086614!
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
        Me.Label3.Top = 0.9440945!
        Me.Label3.Width = 0.7086611!
        '
        'lblTotalData
        '
        Me.lblTotalData.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalData.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalData.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalData.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.lblTotalData.Height = 0.3937008!
        Me.lblTotalData.HyperLink = Nothing
        Me.lblTotalData.Left = 6.950394!
        Me.lblTotalData.Name = "lblTotalData"
        Me.lblTotalData.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
            "er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
        Me.lblTotalData.Text = "Total" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Data"
        Me.lblTotalData.Top = 0.7472441!
        Me.lblTotalData.Width = 0.7086611!
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtCSMDdate, Me.txtMaintCode, Me.txtMaintItem, Me.txtMadeOn, Me.chkStatus, Me.txtTotalData})
        Me.Detail.Height = 0.1968504!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'txtCSMDdate
        '
        Me.txtCSMDdate.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCSMDdate.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCSMDdate.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCSMDdate.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtCSMDdate.DataField = "CSMD_Date"
        Me.txtCSMDdate.Height = 0.1968504!
        Me.txtCSMDdate.Left = 0!
        Me.txtCSMDdate.MultiLine = False
        Me.txtCSMDdate.Name = "txtCSMDdate"
        Me.txtCSMDdate.Style = "font-family: Arial; font-size: 8.25pt; text-align: center; vertical-align: middle" & _
            "; white-space: nowrap; ddo-char-set: 0"
        Me.txtCSMDdate.Text = "2010/12/25"
        Me.txtCSMDdate.Top = 0!
        Me.txtCSMDdate.Width = 0.7086614!
        '
        'txtMaintCode
        '
        Me.txtMaintCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaintCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaintCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaintCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaintCode.DataField = "Maint_Code"
        Me.txtMaintCode.Height = 0.1968504!
        Me.txtMaintCode.Left = 0.7086615!
        Me.txtMaintCode.Name = "txtMaintCode"
        Me.txtMaintCode.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;" & _
            " ddo-char-set: 0"
        Me.txtMaintCode.Text = Nothing
        Me.txtMaintCode.Top = 0!
        Me.txtMaintCode.Width = 1.629134!
        '
        'txtMaintItem
        '
        Me.txtMaintItem.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaintItem.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaintItem.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaintItem.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtMaintItem.DataField = "Maint_Item"
        Me.txtMaintItem.Height = 0.1968504!
        Me.txtMaintItem.Left = 2.337795!
        Me.txtMaintItem.Name = "txtMaintItem"
        Me.txtMaintItem.Style = "font-family: Arial; font-size: 8.25pt; vertical-align: top; white-space: inherit;" & _
            " ddo-char-set: 0"
        Me.txtMaintItem.Text = Nothing
        Me.txtMaintItem.Top = 0!
        Me.txtMaintItem.Width = 3.195276!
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
        Me.txtMadeOn.Width = 0.7086613!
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
        Me.chkStatus.Width = 0.7086614!
        '
        'txtTotalData
        '
        Me.txtTotalData.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalData.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalData.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalData.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
        Me.txtTotalData.DataField = "TotalData"
        Me.txtTotalData.Height = 0.1968504!
        Me.txtTotalData.Left = 6.950394!
        Me.txtTotalData.Name = "txtTotalData"
        Me.txtTotalData.OutputFormat = resources.GetString("txtTotalData.OutputFormat")
        Me.txtTotalData.Style = "font-family: Arial; font-size: 8.25pt; text-align: right; vertical-align: middle;" & _
            " white-space: inherit; ddo-char-set: 0"
        Me.txtTotalData.Text = Nothing
        Me.txtTotalData.Top = 0!
        Me.txtTotalData.Width = 0.7086616!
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
        Me.lblAdmax.Text = "CMAXS-AD Spare Parts Inventory Contorol System"
        Me.lblAdmax.Top = 0!
        Me.lblAdmax.Width = 3.149606!
        '
        'Label1
        '
        Me.Label1.Height = 0.15625!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 3.551968!
        Me.Label1.MultiLine = False
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "background-color: White; font-family: Arial; font-size: 9pt; font-weight: bold; te" & _
            "xt-align: center; text-justify: auto; vertical-align: middle; white-space: nowr" & _
            "ap; ddo-char-set: 0"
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
            "xt-align: center; text-justify: auto; vertical-align: middle; white-space: nowr" & _
            "ap; ddo-char-set: 0"
        Me.Label2.Text = "-"
        Me.Label2.Top = 0.001574814!
        Me.Label2.Width = 0.09685042!
        '
        'arCSMDList
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.677166!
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
        CType(Me.lblCSMDDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMainte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMadeOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMadeOnDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTotalData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCSMDdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaintCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaintItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMadeOn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAdmax, System.ComponentModel.ISupportInitialize).EndInit()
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
    Private WithEvents lblMainte As DataDynamics.ActiveReports.Label
    Private WithEvents lblCode As DataDynamics.ActiveReports.Label
    Private WithEvents lblItem As DataDynamics.ActiveReports.Label
    Private WithEvents lblMadeOn As DataDynamics.ActiveReports.Label
    Private WithEvents lblAdmax As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents txtCSMDdate As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtMaintCode As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtMaintItem As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtMadeOn As DataDynamics.ActiveReports.TextBox
    Private WithEvents txtTotalData As DataDynamics.ActiveReports.TextBox
    Private WithEvents lblMadeOnDate As DataDynamics.ActiveReports.Label
    Private WithEvents Label3 As DataDynamics.ActiveReports.Label
    Private WithEvents lblTotalData As DataDynamics.ActiveReports.Label
    Private WithEvents chkStatus As DataDynamics.ActiveReports.CheckBox
End Class
