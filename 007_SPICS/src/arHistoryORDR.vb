' Builds a landscape A4 ActiveReports listing of order-part history from the rows of the first
' sheet of the history spread on the main form. ReportStart sets up the page and header labels,
' then calls MakeUnBoundData to copy every spread row into arField and set arFCnt; the report is
' cancelled only if that call returns False. DataInitialize declares the unbound field names, and
' FetchData hands out one arField element per call, indexed by cDataCnt, until arFCnt is reached.
' For each detail row, Format greys a repeated equipment code, and BeforePrint resizes two stacked
' rows of text boxes so that together they fill the tallest full-height column.
Imports System.Drawing.Printing
Public Class arHistoryORDR
    ''' <summary>
    ''' Index of the next arField element that FetchData will hand out; it starts at 0 and is only
    ''' ever incremented.
    ''' </summary>
    Private cDataCnt As Integer = 0
    ''' <summary>
    ''' Running page number, advanced once per PageStart.
    ''' </summary>
    Private cPage As Integer = 0
    ''' <summary>
    ''' Equipment code of the previously formatted detail row, compared against each new row in
    ''' Detail_Format.
    ''' </summary>
    Private cEquip As String = ""
    '*****************************************************************************
    '   Report Group Bound Fields counter
    Private arFCnt As Long
    '*****************************************************************************
    'Report Group Bound Fields Class
    Private arField() As S_AFLD
    ''' <summary>
    ''' One report row. Work, Spare and ORDR are held as Long, while UnitPrice and TotalPrice are
    ''' held as strings built from NULLToZERO.
    ''' </summary>
    Private Structure S_AFLD
        Dim Equipment As String
        Dim Parts As String
        Dim Equipment_Name As String
        Dim Parts_Name As String
        Dim Parts_Code As String
        Dim FinishedPlan As String
        Dim Drawing_No As String
        Dim TMSA As String
        Dim GenuineType As String
        Dim Unit As String
        Dim Work As Long
        Dim Spare As Long
        Dim ORDRDate As String
        Dim ORDR As Long
        Dim REQSNO As String
        Dim SUPP As String
        Dim UnitPrice As String
        Dim TotalPrice As String
        Dim Item_Code As String
        Dim Cost_Code As String
    End Structure

    ''' <summary>
    ''' wH1 is the height of the upper stacked row, wH2 the lower row and wH the full-height
    ''' columns; all three are recomputed for each row in makeHeight.
    ''' </summary>
    Private wH1 As Single   ' Height
    Private wH2 As Single   ' Height
    Private wH As Single    ' Height

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' The control value decides the Spare caption. In the Japanese branch, "Rule" selects the
        ' statutory-stock wording and anything else selects the standard-stock wording.
        lblSpare.Text = getControlValue("CONTROL_VAL2")

        ' for Japanese
        If glbAppInfo.LANG = 1 Then
            setJText(lblPeriod, "期間 : ", True, 0.0F)
            setJText(lblCode, "コード", True, 0.0F)
            setJText(lblEquipment, "機器名称", True, 0.0F)
            setJText(lblParts, "部品名称", True, 0.0F)
            setJText(lblPartsCode, "メーカーコード", True, 0.0F)
            setJText(lblDrawingNo, "図面番号", True, 0.0F)
            setJText(lblGenuineStr, "G :○純正品 ●汎用品", True, 0.0F)
            setJText(lblUnit, "単位", True, 0.0F)
            setJText(lblWork, "稼働数", True, 0.0F)
            If lblSpare.Text = "Rule" Then
                setJText(lblSpare, "法定在庫数", True, 0.0F)
            Else
                setJText(lblSpare, "標準在庫数", True, 0.0F)
            End If
            setJText(lblORDRDate, "発注日", True, 0.0F)
            setJText(lblORDR, "発注数", True, 0.0F)
            setJText(lblREQSNo, "要求番号", True, 0.0F)
            setJText(lblSUPP, "仕入業者", True, 0.0F)
            setJText(lblUnitPrice, "単価", True, 0.0F)
            setJText(lblTotalPrice, "合計金額", True, 0.0F)
            setJText(lblItemCode, "図面情報" & vbCrLf & "(頁、品名番号)", True, 0.0F)
            setJText(lblCostCode, "予算" & vbCrLf & "区分", True, 0.0F)
            setJText(lblFinishedPlan, "完成図書", True, 0.0F)
        End If
    End Sub

    Private Sub arHistoryORDR_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        ' These names must match the keys FetchData writes, including the upper-case UNITPRICE and
        ' TOTALPRICE.
        Me.Fields.Add("Equipment")
        Me.Fields.Add("Parts")
        Me.Fields.Add("Equipment_Name")
        Me.Fields.Add("Parts_Name")
        Me.Fields.Add("Parts_Code")
        Me.Fields.Add("FinishedPlan")
        Me.Fields.Add("Drawing_No")
        Me.Fields.Add("TMSA")
        Me.Fields.Add("GenuineType")
        Me.Fields.Add("Unit")
        Me.Fields.Add("Work")
        Me.Fields.Add("Spare")
        Me.Fields.Add("ORDRDate")
        Me.Fields.Add("ORDR")
        Me.Fields.Add("REQSNO")
        Me.Fields.Add("SUPP")
        Me.Fields.Add("UNITPRICE")
        Me.Fields.Add("TOTALPRICE")
        Me.Fields.Add("Item_Code")
        Me.Fields.Add("Cost_Code")

    End Sub


    Private Sub arHistoryORDR_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        ' Once every copied row has been served, EOF ends the data. If the spread had zero rows,
        ' the first call ends the report with no detail rows.
        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
        Else
            Fields("Equipment").Value = arField(cDataCnt).Equipment
            Fields("Parts").Value = arField(cDataCnt).Parts
            Fields("Equipment_Name").Value = arField(cDataCnt).Equipment_Name
            Fields("Parts_Name").Value = arField(cDataCnt).Parts_Name
            Fields("Parts_Code").Value = arField(cDataCnt).Parts_Code
            Fields("FinishedPlan").Value = arField(cDataCnt).FinishedPlan
            Fields("Drawing_No").Value = arField(cDataCnt).Drawing_No
            Fields("TMSA").Value = DECODE_Str(arField(cDataCnt).TMSA)
            Fields("GenuineType").Value = arField(cDataCnt).GenuineType
            Fields("Unit").Value = arField(cDataCnt).Unit
            Fields("Work").Value = arField(cDataCnt).Work
            Fields("Spare").Value = arField(cDataCnt).Spare
            Fields("ORDRDate").Value = arField(cDataCnt).ORDRDate
            Fields("ORDR").Value = arField(cDataCnt).ORDR
            Fields("REQSNO").Value = arField(cDataCnt).REQSNO
            Fields("SUPP").Value = arField(cDataCnt).SUPP
            Fields("UNITPRICE").Value = arField(cDataCnt).UnitPrice
            Fields("TOTALPRICE").Value = arField(cDataCnt).TotalPrice
            Fields("Item_Code").Value = arField(cDataCnt).Item_Code
            Fields("Cost_Code").Value = arField(cDataCnt).Cost_Code
            ' The index is advanced before returning, so the next FetchData call reads the
            ' following element.
            cDataCnt += 1
            eArgs.EOF = False
        End If

    End Sub

    Private Sub arHistoryORDR_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PageStart
        cPage += 1
        lblPAGE.Text = cPage.ToString()
    End Sub


    Private Sub arHistoryORDR_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        Me.PageSettings.PaperKind = PaperKind.A4
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        ' Margins are given in centimetres and converted by CmToInch, because the page settings
        ' take inches.
        Me.PageSettings.Margins.Top = CmToInch(1.5F)
        Me.PageSettings.Margins.Left = CmToInch(0.7F)
        Me.PageSettings.Margins.Right = CmToInch(0.5F)
        Me.PageSettings.Margins.Bottom = CmToInch(0.5F)

        lblTMSA.Text = getControlValue("CONTROL_VAL1")
        If glbAppInfo.LANG = 1 Then
            lblPrintDate.Text = "日付 : " & DECODE_Date(Now, 6)
            lblHeader.Text = "履歴 (発注部品)"
        Else
            lblPrintDate.Text = "Date : " & DECODE_Date(Now, 6)
            lblHeader.Text = "History (Order Parts)"
        End If
        lblShipName.Text = makeShipTitle(1)
        lblCompany.Text = getCompanyNames()
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & Me.lblHeader.Text
        lblLorrora.Text = glbAppInfo.TITLE_L2
        ' The period shown is copied from the main form's labels, so it matches what that form
        ' displays.
        txtPeriodFrom.Text = My.Forms.frmMain_HQS.lblHISTORYPeriodFrom.Text
        txtPeriodTo.Text = My.Forms.frmMain_HQS.lblHISTORYPeriodTo.Text

        txtUnitPrice.OutputFormat = "#,##0.00"
        ' The total-price format comes from the currency setting. The grand total reuses it below,
        ' while the unit price always uses two decimals.
        txtTotalPrice.OutputFormat = chgCurrencyFmtStr(GetCurrencyFmt)

        If glbAppInfo.LANG = 1 Then
            lblGrandTotal.Text = "総額 (" & GetCurrencyCode() & ")"
        Else
            lblGrandTotal.Text = "Grand Total (" & GetCurrencyCode() & ")"
        End If


        txtGrandTotal.OutputFormat = txtTotalPrice.OutputFormat
        ' The grand total is not summed from the rows; it is copied from the main form's label.
        txtGrandTotal.Text = My.Forms.frmMain_HQS.lbltHISTORYGTotal.Text


        ' The row array must be built here, before the first FetchData call reads arField and
        ' arFCnt.
        If MakeUnBoundData() = False Then
            Me.Cancel()
        End If
    End Sub

    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint
        ' BeforePrint runs after Format, so txtGenuineType, which Format hid, is shown again here
        ' before the heights are recomputed from the boxes' current sizes.
        txtDummy2.Visible = False

        txtGenuineType.Visible = True

        Call makeHeight()
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Consecutive rows with the same equipment code show the code and name in grey; a new code
        ' is shown in black and becomes cEquip. For example, codes A, A, B print as black, grey,
        ' black.
        If cEquip = txtEquipment.Text Then
            ' same value
            ' set font color gray
            txtEquipment.ForeColor = Color.Gray
            txtEquipment_Name.ForeColor = Color.Gray
        Else
            cEquip = txtEquipment.Text

            ' change font color to black
            txtEquipment.ForeColor = Color.Black
            txtEquipment_Name.ForeColor = Color.Black
        End If

        txtGenuineType.Visible = False

    End Sub

    '*****************************************************************************
    '
    '   FUNCTION    MakeUnBoundData
    '
    '   PURPOSE     Make Data for Report
    '*****************************************************************************
    Private Function MakeUnBoundData() As Boolean
        Dim cV As Long
        ' Data comes from sheet 0 of the history spread. Columns are read by fixed index, and
        ' columns 13 and 15 to 17 are not read.
        Dim sW As FarPoint.Win.Spread.SheetView = My.Forms.frmMain_HQS.sprHISTORY.Sheets(0)
        arFCnt = 0

        With sW
            ' ReDim to RowCount gives RowCount+1 elements; only the first arFCnt are filled, and
            ' FetchData stops at arFCnt, so the last slot is not read.
            ReDim arField(.RowCount)
            For cV = 0 To .RowCount - 1
                ' Equipment is copied as is, while the other text columns go through DECODE_Str.
                arField(arFCnt).Equipment = .GetValue(cV, 0)
                arField(arFCnt).Parts = DECODE_Str(.GetValue(cV, 1))
                arField(arFCnt).Equipment_Name = DECODE_Str(.GetValue(cV, 2))
                arField(arFCnt).Parts_Name = DECODE_Str(.GetValue(cV, 3))
                arField(arFCnt).Parts_Code = DECODE_Str(.GetValue(cV, 5))
                arField(arFCnt).FinishedPlan = DECODE_Str(.GetValue(cV, 6))
                arField(arFCnt).Drawing_No = DECODE_Str(.GetValue(cV, 7))
                arField(arFCnt).TMSA = DECODE_Str(.GetValue(cV, 4))
                arField(arFCnt).GenuineType = DECODE_Str(.GetValue(cV, 8))
                arField(arFCnt).Unit = DECODE_Str(.GetValue(cV, 9))
                ' Work, Spare and ORDR rely on implicit conversion of the cell value to Long.
                arField(arFCnt).Work = .GetValue(cV, 10)
                arField(arFCnt).Spare = .GetValue(cV, 11)
                ' The order date uses style 6, the same format as the printed date in the header.
                arField(arFCnt).ORDRDate = DECODE_Date(.GetValue(cV, 12), 6)
                arField(arFCnt).ORDR = .GetValue(cV, 14)
                arField(arFCnt).REQSNO = DECODE_Str(.GetValue(cV, 18))
                arField(arFCnt).SUPP = DECODE_Str(.GetValue(cV, 19))
                ' Prices go through NULLToZERO, so empty cells become zero before they are stored
                ' as strings.
                arField(arFCnt).UnitPrice = NULLToZERO(.GetValue(cV, 20))
                arField(arFCnt).TotalPrice = NULLToZERO(.GetValue(cV, 21))
                arField(arFCnt).Item_Code = DECODE_Str(.GetValue(cV, 22))
                arField(arFCnt).Cost_Code = DECODE_Str(.GetValue(cV, 23))

                arFCnt += 1
            Next cV

        End With

        ' Every path shown returns True, so the cancel in ReportStart is not reached from here.
        Return True

    End Function

    Private Sub makeHeight()
        ' wH1 becomes the tallest of the upper-row boxes whose height can vary: Equipment_Name,
        ' Parts_Code and Item_Code.
        wH1 = txtEquipment_Name.Height
        If wH1 < txtParts_Code.Height Then
            wH1 = txtParts_Code.Height
        End If

        If wH1 < txtItem_Code.Height Then
            wH1 = txtItem_Code.Height
        End If

        ' wH2 becomes the tallest of the lower-row boxes whose height can vary.
        wH2 = txtParts_Name.Height
        If wH2 < txtDrawing_No.Height Then
            wH2 = txtDrawing_No.Height
        End If

        If wH2 < txtUnit.Height Then
            wH2 = txtUnit.Height
        End If

        If wH2 < txtReqsNo.Height Then
            wH2 = txtReqsNo.Height
        End If

        If wH2 < txtFinishedPlan.Height Then
            wH2 = txtFinishedPlan.Height
        End If

        ' wH is the section height, raised to the height of SUPP or Cost_Code if either is taller.
        wH = Detail.Height
        If wH < txtSUPP.Height Then
            wH = txtSUPP.Height
        End If

        If wH < txtCost_Code.Height Then
            wH = txtCost_Code.Height
        End If

        ' When the two rows are shorter than wH, the shorter row takes up the slack, or both get
        ' half if they are equal. For example, wH1=0.2, wH2=0.3 and wH=0.8 give wH1=0.5;
        ' wH1=wH2=0.2 and wH=0.6 give 0.3 each. If wH1+wH2 is already at least wH, both are left
        ' as they are.
        If wH1 + wH2 < wH Then
            If wH1 = wH2 Then
                wH1 = wH / 2
                wH2 = wH / 2
            ElseIf wH1 > wH2 Then
                wH2 = wH - wH1
            Else
                wH1 = wH - wH2
            End If
        End If

        ' Full-height boxes span both rows.
        txtSUPP.Height = wH
        txtCost_Code.Height = wH
        txtGenuineType.Height = wH

        txtEquipment.Height = wH1
        txtEquipment_Name.Height = wH1
        txtParts_Code.Height = wH1
        txtTMSA.Height = wH1
        txtWork.Height = wH1
        txtORDRDate.Height = wH1
        txtORDR.Height = wH1
        txtUnitPrice.Height = wH1
        txtItem_Code.Height = wH1
        ' The lower row starts where the upper row ends, so its top equals wH1.
        Dim temp As Single = wH1
        txtParts.Top = temp
        txtParts_Name.Top = temp
        txtDrawing_No.Top = temp
        txtUnit.Top = temp
        txtSpare.Top = temp
        txtReqsNo.Top = temp
        txtTotalPrice.Top = temp
        txtFinishedPlan.Top = temp

        txtParts.Height = wH2
        txtParts_Name.Height = wH2
        txtDrawing_No.Height = wH2
        txtUnit.Height = wH2
        txtSpare.Height = wH2
        txtReqsNo.Height = wH2
        txtTotalPrice.Height = wH2
        txtFinishedPlan.Height = wH2
    End Sub

End Class
