''' <summary>
''' Builds an A4 landscape report from the rows of the annual-report spreadsheet on the main form.
''' At ReportStart, MakeUnBoundData copies every sheet row into the arField buffer. FetchData then
''' hands one buffered row per call to the unbound fields registered in DataInitialize, stopping
''' when the counter reaches arFCnt. For each detail record, Format greys repeated equipment codes
''' and hides the count boxes, and BeforePrint shows them again and calls makeHeight to line up the
''' two stacked lines of a row with the full-height columns. Captions depend on language, option
''' flags and SYSMODE, and SYSMODE also picks which main form supplies the data and the header
''' values.
''' </summary>
Public Class arAnnualReport1
    ''' <summary>
    ''' Buffer for one report row; each member name matches a field name registered in
    ''' DataInitialize and filled in FetchData.
    ''' </summary>
    Private Structure S_AFLD
        Dim Comment As String
        Dim Equipment As String
        Dim Parts As String
        Dim Equipment_Name As String
        Dim Parts_Name As String
        Dim Parts_Code As String
        Dim Drawing_No As String
        Dim TMSA As String
        Dim GenuineType As String
        Dim Unit As String
        Dim Work As Long
        Dim Spare As Long
        Dim ONHNDLast As Long
        Dim ONHNDCurr As Long
        Dim CSMD As Long
        Dim ORDR As Long
        Dim DELIV As Long
        Dim Item_Code As String
        Dim Cost_Code As String
        Dim UnitPrice As Double
        Dim TotalPrice As Double
    End Structure

    ''' <summary>
    ''' Index of the next arField entry FetchData will hand out.
    ''' </summary>
    Private cDataCnt As Integer = 0
    ''' <summary>
    ''' Page counter that PageStart raises by one before printing it.
    ''' </summary>
    Private cPage As Integer = 0
    ''' <summary>
    ''' Equipment code of the previous detail record, so that Format can grey repeats.
    ''' </summary>
    Private cEquip As String = ""

    ''' <summary>
    ''' Number of rows MakeUnBoundData loaded; FetchData reports EOF once cDataCnt reaches it.
    ''' </summary>
    Private arFCnt As Long
    Private arField() As S_AFLD

    ''' <summary>
    ''' Set in ReportStart from checkDELIVListStatus.
    ''' </summary>
    Private wStatus As Boolean
    ''' <summary>
    ''' Heights worked out by makeHeight: wH1 for the upper line of a row, wH2 for the lower line,
    ''' wH for the full-height columns.
    ''' </summary>
    Private wH1, wH2, wH As Single

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        lblSpare.Text = getControlValue("CONTROL_VAL2")

        ' With OPTION_FLAG19 set to "1", the item and cost code columns are captioned as product
        ' number and product code.
        If getOptionValue("OPTION_FLAG19") = "1" Then
            lblItemCode.Text = "Product No."
            lblCostCode.Text = "Product" & vbCrLf & "Code"
        End If

        ' LANG 1 replaces the English designer captions with Japanese ones; the last setJText
        ' argument is 0 for most labels and -0.5 for the two on-hand sub-columns.
        If glbAppInfo.LANG = 1 Then
            setJText(lblPeriod, "期間 :", True, 0)
            setJText(lblMadeOn, "作成日 :", True, 0)
            setJText(lblMadeBy, "作成者 :", True, 0)
            setJText(lblGrandTotal, "総額(US$) :", True, 0)
            setJText(lblCode, "コード", True, 0)
            setJText(lblEquipment, "機器名称", True, 0)
            setJText(lblParts, "部品名称", True, 0)
            setJText(lblPartsCode, "メーカーコード", True, 0)
            setJText(lblDrawingNo, "図面番号", True, 0)
            setJText(lblUnit, "単位", True, 0)
            setJText(lblWork, "稼働数", True, 0)
            setJText(lblGenuineStr, "G :○純正品 ●汎用品", True, 0)
            If lblSpare.Text = "Rule" Then
                setJText(lblSpare, "法定" & vbCrLf & "在庫数", True, 0)
            Else
                setJText(lblSpare, "標準" & vbCrLf & "在庫数", True, 0)
            End If
            setJText(lblONHND, "部品在庫数", True, 0)
            setJText(lblONHNDLast, "最終" & vbCrLf & "記録", True, -0.5)
            setJText(lblONHNDCurr, "現部品", True, -0.5)
            setJText(lblTotal, "合計", True, 0)
            setJText(lblCSMD, "消耗" & vbCrLf & "部品数", True, 0)
            setJText(lblORDR, "発注数", True, 0)
            setJText(lblDELIV, "受領数", True, 0)
            ' Inside the Japanese branch, the same OPTION_FLAG19 test picks between the
            ' drawing/budget captions and the product captions.
            If getOptionValue("OPTION_FLAG19") = "0" Then
                setJText(lblItemCode, "図面情報" & vbCrLf & "(頁、品名番号)", True, 0)
                setJText(lblCostCode, "予算" & vbCrLf & "区分", False, 0)
            Else
                setJText(lblItemCode, "品名番号", True, 0)
                setJText(lblCostCode, "品名" & vbCrLf & "コード", False, 0)
            End If
            setJText(lblUnitPrice, "単価", True, 0)
            setJText(lblTotalPrice, "合計金額", True, 0)
        End If

        '*** Add 201006 ***
        If glbAppInfo.SYSMODE = 0 Then
            ' In SYSMODE 0 the genuine-type column is hidden, and its width goes to the parts code
            ' and drawing number columns in both the header and the detail, so the layout keeps
            ' its total width.
            lblPartsCode.Width = lblPartsCode.Width + lblGenuineType.Width
            lblDrawingNo.Width = lblDrawingNo.Width + lblGenuineType.Width
            lblGenuineType.Visible = False

            txtParts_Code.Width = txtParts_Code.Width + txtGenuineType.Width
            txtDrawing_No.Width = txtDrawing_No.Width + txtGenuineType.Width
            txtGenuineType.Visible = False
            lblGenuineStr.Visible = False
        End If
        '*** Add End ***

    End Sub

    ''' <summary>
    ''' Field names must match the strings FetchData assigns and the structure members; a name added
    ''' here but not filled would print empty.
    ''' </summary>
    Private Sub arAnnualReport_DataInitialize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize

        Me.Fields.Add("Comment")

        Me.Fields.Add("Equipment")
        Me.Fields.Add("Parts")
        Me.Fields.Add("Equipment_Name")
        Me.Fields.Add("Parts_Name")
        Me.Fields.Add("Parts_Code")
        Me.Fields.Add("Drawing_No")
        Me.Fields.Add("TMSA")
        Me.Fields.Add("GenuineType")
        Me.Fields.Add("Unit")
        Me.Fields.Add("Work")
        Me.Fields.Add("Spare")
        Me.Fields.Add("ONHNDLast")
        Me.Fields.Add("ONHNDCurr")
        Me.Fields.Add("CSMD")
        Me.Fields.Add("ORDR")
        Me.Fields.Add("DELIV")
        Me.Fields.Add("Item_Code")
        Me.Fields.Add("Cost_Code")
        Me.Fields.Add("UnitPrice")
        Me.Fields.Add("TotalPrice")

    End Sub

    ''' <summary>
    ''' Called by the report engine once per record; each call copies arField(cDataCnt) into the
    ''' fields and advances the index. For example, with arFCnt = 3 the calls at indexes 0, 1 and 2
    ''' return rows, and the fourth call sets EOF.
    ''' </summary>
    Private Sub arAnnualReport_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData

        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
            Exit Sub
        End If

        Me.Fields("Comment").Value = arField(cDataCnt).Comment

        Me.Fields("Equipment").Value = arField(cDataCnt).Equipment
        Me.Fields("Parts").Value = arField(cDataCnt).Parts
        Me.Fields("Equipment_Name").Value = arField(cDataCnt).Equipment_Name
        Me.Fields("Parts_Name").Value = arField(cDataCnt).Parts_Name
        Me.Fields("Parts_Code").Value = arField(cDataCnt).Parts_Code
        Me.Fields("Drawing_No").Value = arField(cDataCnt).Drawing_No
        ' TMSA goes through DECODE_Str a second time here, after MakeUnBoundData already decoded
        ' it.
        Me.Fields("TMSA").Value = DECODE_Str(arField(cDataCnt).TMSA)
        Me.Fields("GenuineType").Value = arField(cDataCnt).GenuineType
        Me.Fields("Unit").Value = arField(cDataCnt).Unit
        Me.Fields("Work").Value = arField(cDataCnt).Work
        Me.Fields("Spare").Value = arField(cDataCnt).Spare
        Me.Fields("ONHNDLast").Value = arField(cDataCnt).ONHNDLast
        Me.Fields("ONHNDCurr").Value = arField(cDataCnt).ONHNDCurr
        Me.Fields("CSMD").Value = arField(cDataCnt).CSMD
        Me.Fields("ORDR").Value = arField(cDataCnt).ORDR
        Me.Fields("DELIV").Value = arField(cDataCnt).DELIV
        Me.Fields("Item_Code").Value = arField(cDataCnt).Item_Code
        Me.Fields("Cost_Code").Value = arField(cDataCnt).Cost_Code
        Me.Fields("UnitPrice").Value = arField(cDataCnt).UnitPrice
        Me.Fields("TotalPrice").Value = arField(cDataCnt).TotalPrice
        cDataCnt += 1
        eArgs.EOF = False

    End Sub

    ''' <summary>
    ''' Runs before each page is printed, so the first page shows 1.
    ''' </summary>
    Private Sub arAnnualReport_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PageStart
        cPage += 1
        lblPAGE.Text = cPage.ToString()

    End Sub

    Private Sub arAnnualReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape

        ' Margins are given in centimetres and converted, because the page settings take inches.
        Me.PageSettings.Margins.Top = CmToInch(1.5)
        Me.PageSettings.Margins.Left = CmToInch(0.7)
        Me.PageSettings.Margins.Right = CmToInch(0.5)
        Me.PageSettings.Margins.Bottom = CmToInch(0.5)

        'Get DELIV status
        wStatus = checkDELIVListStatus(glbDELIVListId)

        lblTMSA.Text = getControlValue("CONTROL_VAL1")

        'Date, Ship, Company name and Title
        If glbAppInfo.LANG = 1 Then
            ' The print date uses the current time, formatted by DECODE_Date with style 6, with a
            ' Japanese or English prefix.
            lblPrintDate.Text = "日付 : " & DECODE_Date(Now(), 6)
            setJText(lblHeader, "年次報告書", True, 0)
        Else
            lblPrintDate.Text = "Date : " & DECODE_Date(Now(), 6)
            lblHeader.Text = "Annual Report"
        End If

        lblShipName.Text = makeShipTitle(1)
        lblCompany.Text = getCompanyNames()
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & lblHeader.Text
        lblLorrora.Text = glbAppInfo.TITLE_L2

        '----- Add 2010.11.16 -----
        txtUnitPrice.OutputFormat = "#,##0.00"
        ' Unit price always shows two decimals with thousands separators; total price and the
        ' grand total share one format derived from the configured currency.
        txtTotalPrice.OutputFormat = chgCurrencyFmtStr(GetCurrencyFmt())
        txtGrandTotal.OutputFormat = txtTotalPrice.OutputFormat
        '----- Add 2010.11.16 -----

        '----- Add 2012.03.01 -----
        If glbAppInfo.SYSMODE = 0 Then
            ' Period, grand total and author fields are copied from labels on whichever main form
            ' matches SYSMODE, the same form whose sheet MakeUnBoundData reads.
            txtPeriodFrom.Text = frmMain_DALTETEC.lblARPTPeriodFrom.Text
            txtPeriodTo.Text = frmMain_DALTETEC.lblARPTPeriodTo.Text
            lblGrandTotal.Text = frmMain_DALTETEC.lblARPTGTotal.Text
            txtGrandTotal.Text = frmMain_DALTETEC.lbltARPTGTotal.Text
            txtMadeBy.Text = frmMain_DALTETEC.lbltARPTMadeBy.Text
            txtMadeOn.Text = frmMain_DALTETEC.lbltARPTMadeOn.Text
        Else
            txtPeriodFrom.Text = frmMain_HQS.lblARPTPeriodFrom.Text
            txtPeriodTo.Text = frmMain_HQS.lblARPTPeriodTo.Text
            lblGrandTotal.Text = frmMain_HQS.lblARPTGTotal.Text
            txtGrandTotal.Text = frmMain_HQS.lbltARPTGTotal.Text
            txtMadeBy.Text = frmMain_HQS.lbltARPTMadeBy.Text
            txtMadeOn.Text = frmMain_HQS.lbltARPTMadeOn.Text
        End If
        '----- Add 2012.03.01 -----

        If MakeUnBoundData() = False Then Me.Cancel()

    End Sub

    ''' <summary>
    ''' For each record Format runs before BeforePrint, so the boxes Format hid are shown again here
    ''' once layout is done; the genuine-type box comes back only when SYSMODE is not 0.
    ''' </summary>
    Private Sub Detail_BeforePrint(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint

        txtONHNDLast.Visible = True
        txtONHNDCurr.Visible = True
        txtCSMD.Visible = True
        txtORDR.Visible = True
        txtDELIV.Visible = True
        txtGenuineType.Visible = (glbAppInfo.SYSMODE <> 0)

        txtDummy1.Visible = False
        txtDummy2.Visible = False

        ' Heights must be set after the section has been formatted, because makeHeight reads the
        ' grown heights of the text boxes.
        makeHeight()

    End Sub

    ''' <summary>
    ''' A record whose equipment code matches the previous record's code is greyed, so only the
    ''' first row of each equipment group prints in black. Codes A, A, B print black, grey, black.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

        If cEquip = txtEquipment.Text Then

            txtEquipment.ForeColor = System.Drawing.Color.Gray
            txtEquipment_Name.ForeColor = System.Drawing.Color.Gray

        Else
            cEquip = txtEquipment.Text

            txtEquipment.ForeColor = System.Drawing.Color.Black
            txtEquipment_Name.ForeColor = System.Drawing.Color.Black

        End If

        txtONHNDLast.Visible = False
        txtONHNDCurr.Visible = False
        txtCSMD.Visible = False
        txtORDR.Visible = False
        txtDELIV.Visible = False
        txtGenuineType.Visible = False

    End Sub

    ''' <summary>
    ''' Copies the sheet row by row; sheet columns map to members by fixed index. Columns 11 to 13
    ''' and 21 to 24 are not read, and TMSA comes from column 4 although column 5 holds the parts
    ''' code.
    ''' </summary>
    Private Function MakeUnBoundData() As Boolean

        Dim sh As FarPoint.Win.Spread.SheetView = Nothing

        If glbAppInfo.SYSMODE = 0 Then
            ' The sheet comes from the main form chosen by SYSMODE, the same choice the header
            ' fields in ReportStart follow.
            sh = frmMain_DALTETEC.sprAnnualRep.Sheets(0)
        Else
            sh = frmMain_HQS.sprAnnualRep.Sheets(0)
        End If

        arFCnt = 0
        With sh
            ' Sized from the row count before the loop, so every row has a slot; arFCnt, not the
            ' array length, bounds what FetchData reads.
            ReDim arField(.RowCount)

            Dim i As Long    'row index

            For i = 0 To .RowCount - 1

                arField(arFCnt).Equipment = CStr(.GetValue(i, 0))
                arField(arFCnt).Parts = DECODE_Str(.GetValue(i, 1))
                arField(arFCnt).Equipment_Name = DECODE_Str(.GetValue(i, 2))
                arField(arFCnt).Parts_Name = DECODE_Str(.GetValue(i, 3))
                arField(arFCnt).Parts_Code = DECODE_Str(.GetValue(i, 5))
                arField(arFCnt).Drawing_No = DECODE_Str(.GetValue(i, 6))
                arField(arFCnt).TMSA = DECODE_Str(.GetValue(i, 4))
                ' GenuineType is read only when SYSMODE is not 0, which matches the column being
                ' hidden in SYSMODE 0, where the member stays unset.
                If glbAppInfo.SYSMODE <> 0 Then
                    arField(arFCnt).GenuineType = DECODE_Str(.GetValue(i, 7))
                End If
                arField(arFCnt).Unit = DECODE_Str(.GetValue(i, 8))
                arField(arFCnt).Work = CLng(.GetValue(i, 9))
                arField(arFCnt).Spare = CLng(.GetValue(i, 10))
                arField(arFCnt).ONHNDLast = CLng(.GetValue(i, 14))
                arField(arFCnt).ONHNDCurr = CLng(.GetValue(i, 15))
                arField(arFCnt).CSMD = CLng(.GetValue(i, 16))
                arField(arFCnt).ORDR = CLng(.GetValue(i, 17))
                arField(arFCnt).DELIV = CLng(.GetValue(i, 18))
                arField(arFCnt).Item_Code = DECODE_Str(.GetValue(i, 19))
                arField(arFCnt).Cost_Code = DECODE_Str(.GetValue(i, 20))
                ' Price cells pass through NULLToZERO before conversion, so an empty price prints
                ' as 0.
                arField(arFCnt).UnitPrice = CDbl(NULLToZERO(.GetValue(i, 25)))
                arField(arFCnt).TotalPrice = CDbl(NULLToZERO(.GetValue(i, 26)))

                arFCnt += 1
            Next i

        End With

        Return True

    End Function

    ''' <summary>
    ''' Each row has an upper line (wH1) stacked on a lower line (wH2) next to full-height columns
    ''' (wH). wH1 and wH2 each start at the tallest box on their line, and wH is at least the detail
    ''' height and the tallest of the item and cost code boxes.
    ''' </summary>
    Private Sub makeHeight()

        wH1 = txtEquipment_Name.Height
        If wH1 < txtParts_Code.Height Then wH1 = txtParts_Code.Height
        wH2 = txtParts_Name.Height
        If wH2 < txtDrawing_No.Height Then wH2 = txtDrawing_No.Height
        If wH2 < txtUnit.Height Then wH2 = txtUnit.Height
        wH = Detail.Height
        If wH < txtItem_Code.Height Then wH = txtItem_Code.Height
        If wH < txtCost_Code.Height Then wH = txtCost_Code.Height

        ' When the two lines together are shorter than wH, the difference is shared out. With
        ' equal lines of 0.2 and wH of 0.6, each becomes 0.3. With 0.4 and 0.2 and wH of 0.8, the
        ' shorter line grows to 0.4. When the lines already fill wH, they are left as they are.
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

        '---
        txtONHNDLast.Height = wH
        txtONHNDCurr.Height = wH
        txtCSMD.Height = wH
        txtORDR.Height = wH
        txtDELIV.Height = wH

        txtItem_Code.Height = wH
        txtCost_Code.Height = wH

        txtGenuineType.Height = wH

        '--- 1
        txtEquipment.Height = wH1
        txtEquipment_Name.Height = wH1
        txtParts_Code.Height = wH1
        txtTMSA.Height = wH1
        txtWork.Height = wH1
        txtUnitPrice.Height = wH1

        ' The lower line starts right under the upper one, so its boxes are placed at top wH1.
        Dim wT As Single = wH1
        txtParts.Top = wT
        txtParts_Name.Top = wT
        txtDrawing_No.Top = wT
        txtUnit.Top = wT
        txtSpare.Top = wT
        txtTotalPrice.Top = wT

        '--- 2
        txtParts.Height = wH2
        txtParts_Name.Height = wH2
        txtDrawing_No.Height = wH2
        txtUnit.Height = wH2
        txtSpare.Height = wH2
        txtTotalPrice.Height = wH2
    End Sub
End Class
