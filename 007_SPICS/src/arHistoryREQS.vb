Imports System.Drawing.Printing
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

''' <summary>
''' Builds a printable history of requisitioned parts from the main form's history grid, as an
''' unbound ActiveReports report. At ReportStart the page is set up, the header labels are filled,
''' and MakeUnBoundData copies every grid row into the arField array. FetchData then hands out one
''' record per call until cDataCnt reaches arFCnt. For each detail band, Detail_Format greys
''' repeated equipment codes and Detail_BeforePrint calls makeHeight to line up the two stacked
''' rows. The constructor picks column headings by language and an option flag, and PageStart
''' numbers the footer.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Public Class arHistoryREQS
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' One printed history row. Work, Spare and ORDR hold whole-number quantities.
    ''' </summary>
    Private Structure S_AFLD
        Dim Equipment As String
        Dim Parts As String
        Dim Equipment_Name As String
        Dim Parts_Name As String
        Dim Parts_Code As String
        Dim FinishedPlan As String
        Dim Drawing_No As String
        ''' <summary>
        ''' Holds text already passed through DECODE_Str in MakeUnBoundData; FetchData passes it
        ''' through DECODE_Str a second time.
        ''' </summary>
        Dim TMSA As String
        Dim Unit As String
        Dim Work As Long
        Dim Spare As Long
        ''' <summary>
        ''' Stored as the text DECODE_Date returns with format 6, not as a date value.
        ''' </summary>
        Dim ORDRDate As String
        Dim ORDR As Long
        Dim REQSNO As String
        Dim Item_Code As String
        Dim Cost_Code As String

    End Structure

    ''' <summary>
    ''' Created in InitializeComponent; the Detail section's Format and BeforePrint events are
    ''' handled further down through WithEvents.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter

    ''' <summary>
    ''' Index of the next arField record that FetchData hands out; only FetchData advances it.
    ''' </summary>
    Private cDataCnt As Integer = 0
    ''' <summary>
    ''' Page counter; only PageStart changes it.
    ''' </summary>
    Private cPage As Integer = 0
    ''' <summary>
    ''' Equipment code of the previous detail row, kept by Detail_Format.
    ''' </summary>
    Private cEquip As String = ""

    ''' <summary>
    ''' Number of filled records, set by MakeUnBoundData; FetchData is bounded by this count, not by
    ''' arField's length.
    ''' </summary>
    Private arFCnt As Long
    Private arField() As S_AFLD

    ''' <summary>
    ''' Scratch heights for makeHeight, in inches like the designer values.
    ''' </summary>
    Dim wH1 As Single
    Dim wH2 As Single
    Dim wH As Single

    ''' <summary>
    ''' Adds nothing of its own; it defers to the base report.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

	'NOTE: The following procedure is required by the ActiveReports Designer
	'It can be modified using the ActiveReports Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arHistoryREQS))
		Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
		Me.lblShipName = New DataDynamics.ActiveReports.Label
		Me.lblHeader = New DataDynamics.ActiveReports.Label
		Me.lblPrintDate = New DataDynamics.ActiveReports.Label
		Me.lblCompany = New DataDynamics.ActiveReports.Label
		Me.lblSepa = New DataDynamics.ActiveReports.Label
		Me.lblPeriod = New DataDynamics.ActiveReports.Label
		Me.txtPeriodFrom = New DataDynamics.ActiveReports.TextBox
		Me.txtPeriodTo = New DataDynamics.ActiveReports.TextBox
		Me.lblCode = New DataDynamics.ActiveReports.Label
		Me.lblEquipment = New DataDynamics.ActiveReports.Label
		Me.lblParts = New DataDynamics.ActiveReports.Label
		Me.lblPartsCode = New DataDynamics.ActiveReports.Label
		Me.lblDrawingNo = New DataDynamics.ActiveReports.Label
		Me.lblTMSA = New DataDynamics.ActiveReports.Label
		Me.lblUnit = New DataDynamics.ActiveReports.Label
		Me.lblWork = New DataDynamics.ActiveReports.Label
		Me.lblSpare = New DataDynamics.ActiveReports.Label
		Me.lblORDRDate = New DataDynamics.ActiveReports.Label
		Me.lblORDR = New DataDynamics.ActiveReports.Label
		Me.lblBlank = New DataDynamics.ActiveReports.Label
		Me.lblREQSNo = New DataDynamics.ActiveReports.Label
		Me.lblItemCode = New DataDynamics.ActiveReports.Label
		Me.lblCostCode = New DataDynamics.ActiveReports.Label
		Me.Detail = New DataDynamics.ActiveReports.Detail
		Me.txtEquipment = New DataDynamics.ActiveReports.TextBox
		Me.txtBlank = New DataDynamics.ActiveReports.TextBox
		Me.txtEquipment_Name = New DataDynamics.ActiveReports.TextBox
		Me.txtParts = New DataDynamics.ActiveReports.TextBox
		Me.txtParts_Name = New DataDynamics.ActiveReports.TextBox
		Me.txtParts_Code = New DataDynamics.ActiveReports.TextBox
		Me.txtDrawing_No = New DataDynamics.ActiveReports.TextBox
		Me.txtTMSA = New DataDynamics.ActiveReports.TextBox
		Me.txtUnit = New DataDynamics.ActiveReports.TextBox
		Me.txtWork = New DataDynamics.ActiveReports.TextBox
		Me.txtSpare = New DataDynamics.ActiveReports.TextBox
		Me.txtORDRDate = New DataDynamics.ActiveReports.TextBox
		Me.txtORDR = New DataDynamics.ActiveReports.TextBox
		Me.txtReqsNo = New DataDynamics.ActiveReports.TextBox
		Me.txtDummy2 = New DataDynamics.ActiveReports.TextBox
		Me.txtItem_Code = New DataDynamics.ActiveReports.TextBox
		Me.txtCost_Code = New DataDynamics.ActiveReports.TextBox
		Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
		Me.lblLorrora = New DataDynamics.ActiveReports.Label
		Me.Label1 = New DataDynamics.ActiveReports.Label
		Me.lblPAGE = New DataDynamics.ActiveReports.Label
		Me.Label2 = New DataDynamics.ActiveReports.Label
		Me.txtFinishedPlan = New DataDynamics.ActiveReports.TextBox
		Me.lblFinishedPlan = New DataDynamics.ActiveReports.Label
		CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblSepa, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtPeriodFrom, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtPeriodTo, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblCode, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblParts, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblPartsCode, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblWork, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblSpare, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblORDRDate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblORDR, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblBlank, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblREQSNo, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblCostCode, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtBlank, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtParts, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtTMSA, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtWork, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtSpare, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtORDRDate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtORDR, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtReqsNo, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDummy2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtItem_Code, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtCost_Code, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtFinishedPlan, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblFinishedPlan, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
		'
		'PageHeader
		'
		Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblShipName, Me.lblHeader, Me.lblPrintDate, Me.lblCompany, Me.lblSepa, Me.lblPeriod, Me.txtPeriodFrom, Me.txtPeriodTo, Me.lblCode, Me.lblEquipment, Me.lblParts, Me.lblPartsCode, Me.lblDrawingNo, Me.lblTMSA, Me.lblUnit, Me.lblWork, Me.lblSpare, Me.lblORDRDate, Me.lblORDR, Me.lblBlank, Me.lblREQSNo, Me.lblItemCode, Me.lblCostCode, Me.lblFinishedPlan})
		Me.PageHeader.Height = 1.338583!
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
		'lblSepa
		'
		Me.lblSepa.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblSepa.Height = 0.1770834!
		Me.lblSepa.HyperLink = Nothing
		Me.lblSepa.Left = 10.03347!
		Me.lblSepa.Name = "lblSepa"
		Me.lblSepa.Style = "font-family: Arial; font-size: 9pt; font-weight: bold; text-align: center; vertica" & _
	"l-align: middle; white-space: nowrap; ddo-char-set: 0"
		Me.lblSepa.Text = "-"
		Me.lblSepa.Top = 0.5582678!
		Me.lblSepa.Width = 0.2102365!
		'
		'lblPeriod
		'
		Me.lblPeriod.Height = 0.1770834!
		Me.lblPeriod.HyperLink = Nothing
		Me.lblPeriod.Left = 8.431097!
		Me.lblPeriod.Name = "lblPeriod"
		Me.lblPeriod.Style = "font-family: Arial; font-size: 9pt; text-align: right; vertical-align: middle; wh" & _
	"ite-space: nowrap; ddo-char-set: 0"
		Me.lblPeriod.Text = "Period : "
		Me.lblPeriod.Top = 0.5586615!
		Me.lblPeriod.Width = 0.7787403!
		'
		'txtPeriodFrom
		'
		Me.txtPeriodFrom.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtPeriodFrom.Height = 0.1771653!
		Me.txtPeriodFrom.Left = 9.251181!
		Me.txtPeriodFrom.Name = "txtPeriodFrom"
		Me.txtPeriodFrom.Style = "font-family: Arial; font-size: 9pt; text-align: center; vertical-align: middle; w" & _
	"hite-space: nowrap; ddo-char-set: 0"
		Me.txtPeriodFrom.Text = "2010/12/25"
		Me.txtPeriodFrom.Top = 0.5586615!
		Me.txtPeriodFrom.Width = 0.7787403!
		'
		'txtPeriodTo
		'
		Me.txtPeriodTo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtPeriodTo.Height = 0.1771653!
		Me.txtPeriodTo.Left = 10.24488!
		Me.txtPeriodTo.Name = "txtPeriodTo"
		Me.txtPeriodTo.Style = "font-family: Arial; font-size: 9pt; text-align: center; vertical-align: middle; w" & _
	"hite-space: nowrap; ddo-char-set: 0"
		Me.txtPeriodTo.Text = "2010/12/25"
		Me.txtPeriodTo.Top = 0.5582677!
		Me.txtPeriodTo.Width = 0.7787403!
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
		Me.lblCode.Top = 0.7874016!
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
		Me.lblEquipment.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
	"er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
		Me.lblEquipment.Text = "Equipment"
		Me.lblEquipment.Top = 0.7874016!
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
		Me.lblParts.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
	"er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
		Me.lblParts.Text = "Parts"
		Me.lblParts.Top = 1.062992!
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
		Me.lblPartsCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
	"er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
		Me.lblPartsCode.Text = "Part Code"
		Me.lblPartsCode.Top = 0.7874016!
		Me.lblPartsCode.Width = 1.456694!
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
		Me.lblDrawingNo.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
	"er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
		Me.lblDrawingNo.Text = "Drawing No."
		Me.lblDrawingNo.Top = 1.062992!
		Me.lblDrawingNo.Width = 1.456694!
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
		Me.lblUnit.Left = 5.472441!
		Me.lblUnit.Name = "lblUnit"
		Me.lblUnit.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
	"er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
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
		Me.lblWork.Left = 5.944882!
		Me.lblWork.Name = "lblWork"
		Me.lblWork.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
	"nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
		Me.lblWork.Text = "Working"
		Me.lblWork.Top = 0.7874016!
		Me.lblWork.Width = 0.551181!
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
		Me.lblSpare.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
	"nter; vertical-align: middle; white-space: inherit; ddo-char-set: 1"
		Me.lblSpare.Text = "Stabdard"
		Me.lblSpare.Top = 1.062992!
		Me.lblSpare.Width = 0.551181!
		'
		'lblORDRDate
		'
		Me.lblORDRDate.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblORDRDate.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblORDRDate.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblORDRDate.Height = 0.2755905!
		Me.lblORDRDate.HyperLink = Nothing
		Me.lblORDRDate.Left = 6.496063!
		Me.lblORDRDate.Name = "lblORDRDate"
		Me.lblORDRDate.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
	"er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
		Me.lblORDRDate.Text = "Date"
		Me.lblORDRDate.Top = 0.7874016!
		Me.lblORDRDate.Width = 0.7874014!
		'
		'lblORDR
		'
		Me.lblORDR.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblORDR.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblORDR.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblORDR.Height = 0.2755905!
		Me.lblORDR.HyperLink = Nothing
		Me.lblORDR.Left = 7.283465!
		Me.lblORDR.Name = "lblORDR"
		Me.lblORDR.Style = "background-color: LightGrey; font-family: Arial; font-size: 8.25pt; text-align: ce" & _
	"nter; vertical-align: middle; white-space: nowrap; ddo-char-set: 1"
		Me.lblORDR.Text = "Order"
		Me.lblORDR.Top = 0.7874016!
		Me.lblORDR.Width = 0.551181!
		'
		'lblBlank
		'
		Me.lblBlank.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblBlank.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblBlank.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblBlank.Height = 0.2755905!
		Me.lblBlank.HyperLink = Nothing
		Me.lblBlank.Left = 7.834646!
		Me.lblBlank.Name = "lblBlank"
		Me.lblBlank.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
	"er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
		Me.lblBlank.Text = "-----"
		Me.lblBlank.Top = 0.7874016!
		Me.lblBlank.Width = 0.9842521!
		'
		'lblREQSNo
		'
		Me.lblREQSNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblREQSNo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblREQSNo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblREQSNo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblREQSNo.Height = 0.2755905!
		Me.lblREQSNo.HyperLink = Nothing
		Me.lblREQSNo.Left = 6.496063!
		Me.lblREQSNo.Name = "lblREQSNo"
		Me.lblREQSNo.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
	"er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
		Me.lblREQSNo.Text = "Requisition No."
		Me.lblREQSNo.Top = 1.062992!
		Me.lblREQSNo.Width = 2.322835!
		'
		'lblItemCode
		'
		Me.lblItemCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblItemCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblItemCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblItemCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblItemCode.Height = 0.2755906!
		Me.lblItemCode.HyperLink = Nothing
		Me.lblItemCode.Left = 8.818898!
		Me.lblItemCode.Name = "lblItemCode"
		Me.lblItemCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
	"er; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
		Me.lblItemCode.Text = "Item Code"
		Me.lblItemCode.Top = 0.7874016!
		Me.lblItemCode.Width = 1.732283!
		'
		'lblCostCode
		'
		Me.lblCostCode.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblCostCode.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblCostCode.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblCostCode.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblCostCode.Height = 0.5511811!
		Me.lblCostCode.HyperLink = Nothing
		Me.lblCostCode.Left = 10.55118!
		Me.lblCostCode.Name = "lblCostCode"
		Me.lblCostCode.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
	"er; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
		Me.lblCostCode.Text = "Cost" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Code"
		Me.lblCostCode.Top = 0.7874016!
		Me.lblCostCode.Width = 0.472441!
		'
		'Detail
		'
		Me.Detail.ColumnSpacing = 0!
		Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.txtEquipment, Me.txtBlank, Me.txtEquipment_Name, Me.txtParts, Me.txtParts_Name, Me.txtParts_Code, Me.txtDrawing_No, Me.txtTMSA, Me.txtUnit, Me.txtWork, Me.txtSpare, Me.txtORDRDate, Me.txtORDR, Me.txtReqsNo, Me.txtDummy2, Me.txtItem_Code, Me.txtCost_Code, Me.txtFinishedPlan})
		Me.Detail.Height = 0.3937008!
		Me.Detail.KeepTogether = True
		Me.Detail.Name = "Detail"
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
		'txtBlank
		'
		Me.txtBlank.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtBlank.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtBlank.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtBlank.Height = 0.1968504!
		Me.txtBlank.Left = 7.834646!
		Me.txtBlank.Name = "txtBlank"
		Me.txtBlank.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: cente" & _
	"r; vertical-align: top; white-space: inherit; ddo-char-set: 0"
		Me.txtBlank.Text = "-----"
		Me.txtBlank.Top = 0!
		Me.txtBlank.Width = 0.9842521!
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
		Me.txtParts_Name.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
	"top; white-space: inherit; ddo-char-set: 0"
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
		Me.txtParts_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
	"top; white-space: inherit; ddo-char-set: 0"
		Me.txtParts_Code.Text = Nothing
		Me.txtParts_Code.Top = 0!
		Me.txtParts_Code.Width = 1.456694!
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
		Me.txtDrawing_No.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
	"top; white-space: inherit; ddo-char-set: 0"
		Me.txtDrawing_No.Text = Nothing
		Me.txtDrawing_No.Top = 0.1968504!
		Me.txtDrawing_No.Width = 1.456694!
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
	"iddle; white-space: inherit; ddo-char-set: 0"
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
		Me.txtWork.Width = 0.551181!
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
		Me.txtSpare.Width = 0.551181!
		'
		'txtORDRDate
		'
		Me.txtORDRDate.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtORDRDate.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtORDRDate.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtORDRDate.DataField = "ORDRDate"
		Me.txtORDRDate.Height = 0.1968504!
		Me.txtORDRDate.Left = 6.496063!
		Me.txtORDRDate.MultiLine = False
		Me.txtORDRDate.Name = "txtORDRDate"
		Me.txtORDRDate.OutputFormat = resources.GetString("txtORDRDate.OutputFormat")
		Me.txtORDRDate.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: cente" & _
	"r; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
		Me.txtORDRDate.Text = Nothing
		Me.txtORDRDate.Top = 0!
		Me.txtORDRDate.Width = 0.7874021!
		'
		'txtORDR
		'
		Me.txtORDR.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtORDR.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtORDR.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtORDR.DataField = "ORDR"
		Me.txtORDR.Height = 0.1968504!
		Me.txtORDR.Left = 7.283465!
		Me.txtORDR.MultiLine = False
		Me.txtORDR.Name = "txtORDR"
		Me.txtORDR.OutputFormat = resources.GetString("txtORDR.OutputFormat")
		Me.txtORDR.Style = "background-color: White; font-family: Arial; font-size: 9pt; text-align: right; v" & _
	"ertical-align: middle; white-space: nowrap; ddo-char-set: 0"
		Me.txtORDR.Text = Nothing
		Me.txtORDR.Top = 0!
		Me.txtORDR.Width = 0.551181!
		'
		'txtReqsNo
		'
		Me.txtReqsNo.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtReqsNo.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtReqsNo.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtReqsNo.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtReqsNo.DataField = "REQSNO"
		Me.txtReqsNo.Height = 0.1968504!
		Me.txtReqsNo.Left = 6.496063!
		Me.txtReqsNo.Name = "txtReqsNo"
		Me.txtReqsNo.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left" & _
	"; vertical-align: top; white-space: inherit; ddo-char-set: 0"
		Me.txtReqsNo.Text = Nothing
		Me.txtReqsNo.Top = 0.1968504!
		Me.txtReqsNo.Width = 2.322835!
		'
		'txtDummy2
		'
		Me.txtDummy2.Height = 0.1968504!
		Me.txtDummy2.Left = 10.56299!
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
		Me.txtItem_Code.Left = 8.818895!
		Me.txtItem_Code.Name = "txtItem_Code"
		Me.txtItem_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; vertical-align: " & _
	"top; white-space: inherit; ddo-char-set: 0"
		Me.txtItem_Code.Text = Nothing
		Me.txtItem_Code.Top = 0!
		Me.txtItem_Code.Width = 1.732283!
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
		Me.txtCost_Code.Left = 10.55118!
		Me.txtCost_Code.Name = "txtCost_Code"
		Me.txtCost_Code.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left" & _
	"; vertical-align: top; white-space: inherit; ddo-char-set: 0"
		Me.txtCost_Code.Text = Nothing
		Me.txtCost_Code.Top = 0!
		Me.txtCost_Code.Width = 0.472441!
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
		'txtFinishedPlan
		'
		Me.txtFinishedPlan.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtFinishedPlan.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtFinishedPlan.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtFinishedPlan.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.txtFinishedPlan.DataField = "FinishedPlan"
		Me.txtFinishedPlan.Height = 0.1968504!
		Me.txtFinishedPlan.Left = 8.818898!
		Me.txtFinishedPlan.Name = "txtFinishedPlan"
		Me.txtFinishedPlan.Style = "background-color: White; font-family: Arial; font-size: 8.25pt; text-align: left" & _
	"; vertical-align: middle; white-space: inherit; ddo-char-set: 0"
		Me.txtFinishedPlan.Text = Nothing
		Me.txtFinishedPlan.Top = 0.1968504!
		Me.txtFinishedPlan.Width = 1.732283!
		'
		'lblFinishedPlan
		'
		Me.lblFinishedPlan.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblFinishedPlan.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblFinishedPlan.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblFinishedPlan.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.Solid
		Me.lblFinishedPlan.Height = 0.2755905!
		Me.lblFinishedPlan.HyperLink = Nothing
		Me.lblFinishedPlan.Left = 8.818898!
		Me.lblFinishedPlan.Name = "lblFinishedPlan"
		Me.lblFinishedPlan.Style = "background-color: LightGrey; font-family: Arial; font-size: 9pt; text-align: cent" & _
	"er; vertical-align: middle; white-space: nowrap; ddo-char-set: 0"
		Me.lblFinishedPlan.Text = "Finished Plan"
		Me.lblFinishedPlan.Top = 1.062992!
		Me.lblFinishedPlan.Width = 1.732283!
		'
		'arHistoryREQS
		'
		Me.MasterReport = False
		Me.PageSettings.PaperHeight = 11.0!
		Me.PageSettings.PaperWidth = 8.5!
		Me.PrintWidth = 11.15039!
		Me.Sections.Add(Me.PageHeader)
		Me.Sections.Add(Me.Detail)
		Me.Sections.Add(Me.PageFooter)
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; " & _
					"color: Black; font-family: MS UI Gothic; ddo-char-set: 128", "Normal"))
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 14pt; font-weight: bold", "Heading2", "Normal"))
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
		CType(Me.lblShipName, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblHeader, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblCompany, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblSepa, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblPeriod, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtPeriodFrom, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtPeriodTo, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblCode, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblEquipment, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblParts, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblPartsCode, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblDrawingNo, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblTMSA, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblUnit, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblWork, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblSpare, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblORDRDate, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblORDR, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblBlank, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblREQSNo, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblItemCode, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblCostCode, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtEquipment, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtBlank, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtEquipment_Name, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtParts, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtParts_Name, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtParts_Code, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtDrawing_No, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtTMSA, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtUnit, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtWork, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtSpare, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtORDRDate, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtORDR, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtReqsNo, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtDummy2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtItem_Code, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtCost_Code, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblLorrora, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblPAGE, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtFinishedPlan, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblFinishedPlan, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

	End Sub
	''' <summary>
	''' Header labels that hold placeholder text from the designer get their real text in New and
	''' ReportStart.
	''' </summary>
	Private WithEvents lblShipName As DataDynamics.ActiveReports.Label
	Private WithEvents lblHeader As DataDynamics.ActiveReports.Label
	Private WithEvents lblPrintDate As DataDynamics.ActiveReports.Label
	Private WithEvents lblCompany As DataDynamics.ActiveReports.Label
	Private WithEvents lblSepa As DataDynamics.ActiveReports.Label
	Private WithEvents lblPeriod As DataDynamics.ActiveReports.Label
	Private WithEvents txtPeriodFrom As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtPeriodTo As DataDynamics.ActiveReports.TextBox
	Private WithEvents lblCode As DataDynamics.ActiveReports.Label
	Private WithEvents lblEquipment As DataDynamics.ActiveReports.Label
	Private WithEvents lblParts As DataDynamics.ActiveReports.Label
	Private WithEvents lblPartsCode As DataDynamics.ActiveReports.Label
	Private WithEvents lblDrawingNo As DataDynamics.ActiveReports.Label
	Private WithEvents lblTMSA As DataDynamics.ActiveReports.Label
	Private WithEvents lblUnit As DataDynamics.ActiveReports.Label
	Private WithEvents lblWork As DataDynamics.ActiveReports.Label
	Private WithEvents lblSpare As DataDynamics.ActiveReports.Label
	Private WithEvents lblORDRDate As DataDynamics.ActiveReports.Label
	Private WithEvents lblORDR As DataDynamics.ActiveReports.Label
	Private WithEvents lblBlank As DataDynamics.ActiveReports.Label
	Private WithEvents lblREQSNo As DataDynamics.ActiveReports.Label
	Private WithEvents lblItemCode As DataDynamics.ActiveReports.Label
	Private WithEvents lblCostCode As DataDynamics.ActiveReports.Label
	Private WithEvents txtEquipment As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtBlank As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtEquipment_Name As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtParts As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtParts_Name As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtParts_Code As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtDrawing_No As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtTMSA As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtUnit As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtWork As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtSpare As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtORDRDate As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtORDR As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtReqsNo As DataDynamics.ActiveReports.TextBox
	''' <summary>
	''' Has no DataField and is hidden on each detail row in Detail_BeforePrint.
	''' </summary>
	Private WithEvents txtDummy2 As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtItem_Code As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtCost_Code As DataDynamics.ActiveReports.TextBox
	Private WithEvents lblLorrora As DataDynamics.ActiveReports.Label
	Private WithEvents Label1 As DataDynamics.ActiveReports.Label
	''' <summary>
	''' Shows the designer text "999999" until PageStart overwrites it.
	''' </summary>
	Private WithEvents lblPAGE As DataDynamics.ActiveReports.Label
	Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents lblFinishedPlan As DataDynamics.ActiveReports.Label
    Private WithEvents txtFinishedPlan As DataDynamics.ActiveReports.TextBox


    ''' <summary>
    ''' InitializeComponent must run first, because every following line sets text on controls it
    ''' creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' In Japanese mode this heading is set again by setJText further down.
        Me.lblSpare.Text = getControlValue("CONTROL_VAL2")

        'Fleet Header:------Start------
        If getOptionValue("OPTION_FLAG19") = "1" Then
            '16 - Fleet
            Me.lblItemCode.Text = "Product No."
            ' In English this flag is the only thing that changes the Item Code and Cost Code
            ' headings from their designer text.
            Me.lblCostCode.Text = "Product Code"
        End If
        '-------End-------

        If glbAppInfo.LANG = eLANG.JP Then
            ' Every Japanese heading goes through setJText with the same True and 0 arguments,
            ' replacing the English designer text.
            Call setJText(lblPeriod, "期間 : ", True, 0)
            Call setJText(lblCode, "コード", True, 0)
            Call setJText(lblEquipment, "機器名称", True, 0)
            Call setJText(lblParts, "部品名称", True, 0)
            Call setJText(lblPartsCode, "メーカーコード", True, 0)
            Call setJText(lblDrawingNo, "図面番号", True, 0)
            Call setJText(lblUnit, "単位", True, 0)
            Call setJText(lblWork, "稼働数", True, 0)
            Call setJText(lblSpare, "標準在庫数", True, 0)
            Call setJText(lblORDRDate, "発注日", True, 0)
            Call setJText(lblORDR, "発注数", True, 0)
            Call setJText(lblREQSNo, "要求番号", True, 0)

            ' In Japanese, any value other than "0" gives the product headings. In English, only
            ' "1" does.
            If getOptionValue("OPTION_FLAG19") = "0" Then
                Call setJText(Me.lblItemCode, "図面情報" & vbCrLf & "(頁、品名番号)", True, 0)
                ' The vbCrLf splits the heading over two lines, which fits because lblCostCode is
                ' as tall as both heading rows together.
                Call setJText(Me.lblCostCode, "予算" & vbCrLf & "区分", True, 0)
            Else
                Call setJText(Me.lblItemCode, "品名番号", True, 0)
                Call setJText(Me.lblCostCode, "品名" & vbCrLf & "コード", True, 0)
            End If

            ' This heading is set whatever the option flag is.
            Call setJText(Me.lblFinishedPlan, "完成図書", True, 0)
        End If
    End Sub


    ''' <summary>
    ''' These names must match the DataField of the detail text boxes and the keys set in FetchData.
    ''' </summary>
    Private Sub arHistoryREQS_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

        ' FetchData looks up fields by name, so the order of these Add calls does not affect which
        ' value reaches which box.
        Me.Fields.Add("Equipment")
        Me.Fields.Add("Parts")

        Me.Fields.Add("Equipment_Name")
        Me.Fields.Add("Parts_Name")
        Me.Fields.Add("Parts_Code")
        Me.Fields.Add("FinishedPlan")

        Me.Fields.Add("Drawing_No")
        Me.Fields.Add("TMSA")
        Me.Fields.Add("Unit")
        Me.Fields.Add("Work")
        Me.Fields.Add("Spare")
        Me.Fields.Add("ORDRDate")

        Me.Fields.Add("ORDR")
        Me.Fields.Add("REQSNO")
        Me.Fields.Add("Item_Code")
        Me.Fields.Add("Cost_Code")

    End Sub
    ''' <summary>
    ''' Feeds one arField record per call. When cDataCnt reaches arFCnt it signals EOF, so an empty
    ''' grid gives a report with no detail rows.
    ''' </summary>
    Private Sub arHistoryREQS_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        ' Using >= means an arFCnt of 0 ends the data on the very first call.
        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
            Exit Sub
        End If

        Me.Fields("Equipment").Value = arField(cDataCnt).Equipment
        Me.Fields("Parts").Value = arField(cDataCnt).Parts
        Me.Fields("Equipment_Name").Value = arField(cDataCnt).Equipment_Name
        Me.Fields("Parts_Name").Value = arField(cDataCnt).Parts_Name
        Me.Fields("Parts_Code").Value = arField(cDataCnt).Parts_Code
        Me.Fields("FinishedPlan").Value = arField(cDataCnt).FinishedPlan
        Me.Fields("Drawing_No").Value = arField(cDataCnt).Drawing_No
        ' This is the only field decoded at fetch time; the others are copied as stored.
        Me.Fields("TMSA").Value = DECODE_Str(arField(cDataCnt).TMSA)
        Me.Fields("Unit").Value = arField(cDataCnt).Unit
        Me.Fields("Work").Value = arField(cDataCnt).Work
        Me.Fields("Spare").Value = arField(cDataCnt).Spare
        Me.Fields("ORDRDate").Value = arField(cDataCnt).ORDRDate
        Me.Fields("ORDR").Value = arField(cDataCnt).ORDR
        Me.Fields("REQSNO").Value = arField(cDataCnt).REQSNO
        Me.Fields("Item_Code").Value = arField(cDataCnt).Item_Code
        Me.Fields("Cost_Code").Value = arField(cDataCnt).Cost_Code
        ' Advanced before returning, so the next call reads the following record.
        cDataCnt += 1
        ' EOF False tells the engine a record was supplied and that FetchData should be called
        ' again.
        eArgs.EOF = False
    End Sub


    ''' <summary>
    ''' Counts pages from 1 for the footer.
    ''' </summary>
    Private Sub arHistoryREQS_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart
        ' Incremented before the page is drawn, so the first page shows 1.
        cPage += 1
        Me.lblPAGE.Text = cPage.ToString
    End Sub

    Private Sub arHistoryREQS_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        ' Replaces the designer's 8.5 x 11 portrait page. A4 landscape is 11.69 in wide; less 0.7
        ' cm and 0.5 cm margins (0.47 in), that leaves 11.22 in, enough for PrintWidth 11.15 in.
        Me.PageSettings.PaperKind = PaperKind.A4
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        ' Margins are set in inches, so CmToInch converts; for example, 1.5 cm becomes about 0.59
        ' in.
        Me.PageSettings.Margins.Top = ActiveReport.CmToInch(1.5)
        Me.PageSettings.Margins.Left = ActiveReport.CmToInch(0.7)
        Me.PageSettings.Margins.Right = ActiveReport.CmToInch(0.5)
        Me.PageSettings.Margins.Bottom = ActiveReport.CmToInch(0.5)

        ' The TMSA heading comes from a control value in both languages.
        Me.lblTMSA.Text = getControlValue("CONTROL_VAL1")

        If glbAppInfo.LANG = eLANG.JP Then
            ' Uses the same DECODE_Date format 6 as the order dates in the detail rows.
            Me.lblPrintDate.Text = "日付 : " & DECODE_Date(Now, 6)
            Call setJText(lblHeader, "履歴 (発注部品)", True, 0)
        Else
            Me.lblPrintDate.Text = "Date : " & DECODE_Date(Now, 6)
            Me.lblHeader.Text = "History (Requisition Parts)"
        End If

        ' Ship title and company names come from shared helpers.
        Me.lblShipName.Text = makeShipTitle(1)
        Me.lblCompany.Text = getCompanyNames()

        ' This must come after lblHeader is set, because the document name copies its text.
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & Me.lblHeader.Text
        ' The footer shows the same title prefix that starts the document name.
        Me.lblLorrora.Text = glbAppInfo.TITLE_L2

        ' The period is copied as label text from the main form and is not parsed as dates.
        Me.txtPeriodFrom.Text = frmMain_DALTETEC.lblHISTORYPeriodFrom.Text
        Me.txtPeriodTo.Text = frmMain_DALTETEC.lblHISTORYPeriodTo.Text

        ' The grid is read here, before any FetchData. If it returns False, the report is
        ' cancelled.
        If MakeUnBoundData() = False Then
            ' Cancel stops the report before any FetchData runs.
            Me.Cancel()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Runs after Format, once the grown box heights are known, so makeHeight can align the rows.
    ''' </summary>
    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint
        ' Hidden on every detail row before printing.
        Me.txtDummy2.Visible = False

        ' Must follow Format, so the heights it reads already include any growth from the row's
        ' text.
        Call makeHeight()
    End Sub

    ''' <summary>
    ''' Consecutive rows with the same equipment print the code and name in grey. cEquip starts
    ''' empty and is never reset, so the greying carries across page breaks.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' The first row is compared against the empty starting value, so a first row whose
        ' equipment text is empty prints grey.
        If cEquip = Me.txtEquipment.Text Then
            Me.txtEquipment.ForeColor = Color.Gray
            Me.txtEquipment_Name.ForeColor = Color.Gray
        Else
            cEquip = Me.txtEquipment.Text
            Me.txtEquipment.ForeColor = Color.Black
            Me.txtEquipment_Name.ForeColor = Color.Black
        End If
    End Sub
    ''' <summary>
    ''' Copies every row of the history grid into arField, in grid order. Text cells pass through
    ''' DECODE_Str, quantities through CLng, and the order date through DECODE_Date. This always
    ''' returns True.
    ''' </summary>
    Private Function MakeUnBoundData() As Boolean


        ' Reads the first sheet of the main form's grid directly, so that form must be loaded with
        ' its history shown before the report runs.
        With frmMain_DALTETEC.sprHISTORY.Sheets(0)

            Dim i As Long

            ' Reset so filling always starts from slot 0.
            arFCnt = 0

            ' ReDim sets the upper bound to RowCount, one slot more than there are rows. FetchData
            ' stops at arFCnt, not at the array length.
            ReDim arField(.RowCount)

            ' With RowCount 0 the loop body never runs, arFCnt stays 0 and the report has no
            ' detail rows.
            For i = 0 To .RowCount - 1
                ' Converted with CStr instead of DECODE_Str; this is the text that Detail_Format
                ' compares between rows.
                arField(arFCnt).Equipment = CStr(.GetValue(i, HIST1Clm.EquipCode))
                arField(arFCnt).Parts = DECODE_Str(.GetValue(i, HIST1Clm.PartsCode))
                arField(arFCnt).Equipment_Name = DECODE_Str(.GetValue(i, HIST1Clm.EquipName))
                arField(arFCnt).Parts_Name = DECODE_Str(.GetValue(i, HIST1Clm.PartsName))
                arField(arFCnt).Parts_Code = DECODE_Str(.GetValue(i, HIST1Clm.PartsCode))
                arField(arFCnt).FinishedPlan = DECODE_Str(.GetValue(i, HIST1Clm.FinishedPlan))
                arField(arFCnt).Drawing_No = DECODE_Str(.GetValue(i, HIST1Clm.DWGNo))
                arField(arFCnt).TMSA = DECODE_Str(.GetValue(i, HIST1Clm.Category))
                arField(arFCnt).Unit = DECODE_Str(.GetValue(i, HIST1Clm.UNIT))
                ' CLng throws on a cell that cannot convert, and nothing here catches it, so
                ' ReportStart would not reach the Cancel branch.
                arField(arFCnt).Work = CLng(.GetValue(i, HIST1Clm.WORKING))
                arField(arFCnt).Spare = CLng(.GetValue(i, HIST1Clm.STD))
                ' Order date, quantity and requisition number use HORDERClm indices, and item and
                ' budget codes use HIST2Clm, all on the same sheet.
                arField(arFCnt).ORDRDate = DECODE_Date(.GetValue(i, HORDERClm.MadeOn), 6)
                arField(arFCnt).ORDR = CLng(.GetValue(i, HORDERClm.ORDR))
                arField(arFCnt).REQSNO = DECODE_Str(.GetValue(i, HORDERClm.RequisitionNo))
                arField(arFCnt).Item_Code = DECODE_Str(.GetValue(i, HIST2Clm.ItemCode))
                arField(arFCnt).Cost_Code = DECODE_Str(.GetValue(i, HIST2Clm.BudgetCode))
                arFCnt += 1

            Next i
        End With

        MakeUnBoundData = True
    End Function

    ''' <summary>
    ''' Lays out the detail as two stacked rows. The top row (wH1) is the tallest of the equipment
    ''' name, part code and item code boxes. The bottom row (wH2) is the tallest of the parts name,
    ''' drawing, unit, requisition and plan boxes. Every box in a row then gets that row's height,
    ''' so the borders line up.
    ''' </summary>
    Private Sub makeHeight()


        ' The starting value is the first measured box; the next comparisons only raise it.
        wH1 = Me.txtEquipment_Name.Height

        If wH1 < Me.txtParts_Code.Height Then
            wH1 = Me.txtParts_Code.Height
        End If

        If wH1 < Me.txtItem_Code.Height Then
            wH1 = Me.txtItem_Code.Height
        End If

        wH2 = Me.txtParts_Name.Height

        If wH2 < Me.txtDrawing_No.Height Then
            wH2 = Me.txtDrawing_No.Height
        End If

        If wH2 < Me.txtUnit.Height Then
            wH2 = Me.txtUnit.Height
        End If

        If wH2 < Me.txtReqsNo.Height Then
            wH2 = Me.txtReqsNo.Height
        End If

        If wH2 < Me.txtFinishedPlan.Height Then
            wH2 = Me.txtFinishedPlan.Height
        End If

        ' wH is the full band height: the larger of the Detail height and the Cost Code box, which
        ' spans both rows.
        wH = Me.Detail.Height

        ' txtCost_Code has CanGrow False, so in practice this keeps wH at the Detail height unless
        ' that box's height was changed elsewhere.
        If wH < Me.txtCost_Code.Height Then
            wH = Me.txtCost_Code.Height
        End If

        ' The two rows are stretched only when together they fall short of wH. If the rows are
        ' equal, each gets half. Otherwise the taller row keeps its height and the shorter one
        ' takes the remainder. For example, with wH1 = 0.20, wH2 = 0.15 and wH = 0.3937, wH2
        ' becomes 0.1937.
        If wH1 + wH2 < wH Then
            ' With the designer heights of 0.1968504 each, the sum equals the Detail height of
            ' 0.3937008, so nothing is stretched.
            If wH1 = wH2 Then
                wH1 = wH / 2
                wH2 = wH / 2
            Else
                If wH1 > wH2 Then
                    wH2 = wH - wH1
                Else
                    wH1 = wH - wH2
                End If
            End If
        End If

        ' Cost Code spans both rows, so it gets the full band height.
        Me.txtCost_Code.Height = wH

        ' Single-line boxes in the top row are not measured; they only take the row height so
        ' their borders meet.
        Me.txtEquipment.Height = wH1
        Me.txtEquipment_Name.Height = wH1
        Me.txtParts_Code.Height = wH1

        Me.txtTMSA.Height = wH1
        Me.txtWork.Height = wH1
        Me.txtORDRDate.Height = wH1
        Me.txtORDR.Height = wH1
        Me.txtBlank.Height = wH1
        Me.txtItem_Code.Height = wH1

        Dim subH As Single

        ' For example, if the equipment name grows to 0.30 and the bottom row stays at 0.1969, the
        ' sum exceeds 0.3937, so nothing is stretched and the bottom row starts at 0.30.
        subH = wH1

        ' The bottom row starts where the top row ends, so a grown top row pushes the bottom row
        ' down rather than overlapping it.
        Me.txtParts.Top = subH
        Me.txtParts_Name.Top = subH

        Me.txtDrawing_No.Top = subH
        Me.txtUnit.Top = subH

        ' txtSpare is not measured, but it moves and resizes with the bottom row so it stays under
        ' txtWork.
        Me.txtSpare.Top = subH

        Me.txtReqsNo.Top = subH
        Me.txtFinishedPlan.Top = subH

        ' The bottom-row heights are set after the Top values, so each box ends exactly at wH1 +
        ' wH2.
        Me.txtParts.Height = wH2
        Me.txtParts_Name.Height = wH2

        Me.txtDrawing_No.Height = wH2
        Me.txtUnit.Height = wH2

        Me.txtSpare.Height = wH2
        Me.txtReqsNo.Height = wH2
        Me.txtFinishedPlan.Height = wH2
    End Sub

End Class
