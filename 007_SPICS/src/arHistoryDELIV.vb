' Prints the delivered-parts history held in the history spread sheet of the main form, with
' SYSMODE choosing which form. ReportStart sets the page, header and period labels, then
' MakeUnBoundData copies every sheet row into arField. FetchData hands one arField entry per call
' to the unbound fields until cDataCnt reaches arFCnt. For each detail row, Detail_Format greys
' repeated equipment codes using cEquip, and Detail_BeforePrint calls makeHeight to stack the text
' boxes into two bands. cDataCnt, cPage and cEquip are never reset, so running the same instance
' again starts from their previous values.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports System.Drawing.Printing
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Public Class arHistoryDELIV

    ''' <summary>
    ''' One report row, filled by MakeUnBoundData and read by FetchData under the same field names
    ''' that DataInitialize registers.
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
        Dim DELIVDate As String
        Dim DELIV As Long
        Dim DELIVPORT As String
        Dim UNITPRICE As Double
        Dim TOTALPRICE As Double
        Dim Item_Code As String
        Dim Cost_Code As String
    End Structure

    ''' <summary>
    ''' Index of the next arField entry that FetchData will emit.
    ''' </summary>
    Dim cDataCnt As Integer = 0
    Dim cPage As Integer = 0
    ''' <summary>
    ''' Equipment code of the previous detail row, used to grey out repeats.
    ''' </summary>
    Dim cEquip As String = ""

    ''' <summary>
    ''' Count of filled arField entries; after MakeUnBoundData it equals the sheet's row count.
    ''' </summary>
    Dim arFCnt As Long               'フィールドカウンタ
    ''' <summary>
    ''' ReDim to RowCount leaves one spare slot at the end; only indices below arFCnt are read.
    ''' </summary>
    Dim arField() As S_AFLD
    ''' <summary>
    ''' wH1 and wH2 are the upper and lower band heights and wH is the full row height, all computed
    ''' in makeHeight.
    ''' </summary>
    Dim wH1 As Single
    Dim wH2 As Single
    Dim wH As Single

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。    
        InitializeComponent()

        ' ヘッダにタイトル名設定
        lblSpare.Text = mdlCommon.getControlValue("CONTROL_VAL2")

        ' Exactly "1" relabels the item and cost columns; the Japanese branch below tests for "0"
        ' instead, so any other value falls to its Else.
        If getOptionValue("OPTION_FLAG19") = "1" Then
            lblItemCode.Text = "Product No."
            lblCostCode.Text = "Product Code"
        End If

        ' LANG 1 replaces the captions with Japanese text; any other value keeps the captions
        ' already set.
        If glbAppInfo.LANG = 1 Then
            ' 日本語
            setJText(lblPeriod, "期間 : ", True, 0)
            setJText(lblGrandTotal, "総額(US$) :", True, 0)
            setJText(lblCode, "コード", True, 0)
            setJText(lblEquipment, "機器名称", True, 0)
            setJText(lblParts, "部品名称", True, 0)
            setJText(lblPartsCode, "メーカーコード", True, 0)
            setJText(lblDrawingNo, "図表番号", True, 0)
            setJText(lblGenuineStr, "G :○純正品 ●汎用品", True, 0)
            setJText(lblUnit, "単位", True, 0)
            setJText(lblWork, "稼働数", True, 0)
            ' Compares the control value read into lblSpare above, before this block overwrites
            ' it, to pick between the two Japanese stock captions.
            If lblSpare.Text = "Rule" Then
                setJText(lblSpare, "法定在庫数", True, 0)
            Else
                setJText(lblSpare, "標準在庫数", True, 0)
            End If
            setJText(lblCSMDDate, "受領日", True, 0)
            setJText(lblDELIV, "受領数", True, 0)
            setJText(lblDelivPort, "受領港", True, 0)
            setJText(lblUnitPrice, "通貨単価", True, 0)
            setJText(lblTotalPrice, "価格", True, 0)
            If getOptionValue("OPTION_FLAG19") = "0" Then
                setJText(lblItemCode, "図面情報" & vbCrLf & "(頁、品名番号)", True, 0)
                setJText(lblCostCode, "予算" & vbCrLf & "区分", True, 0)
            Else
                setJText(lblItemCode, "品名番号", True, 0)
                setJText(lblCostCode, "品名" & vbCrLf & "コード", True, 0)
            End If
            setJText(lblFinishedPlan, "完成図書", True, 0)
        End If

    End Sub

    ''' <summary>
    ''' Registers the unbound fields; every name written in FetchData must be added here first.
    ''' </summary>
    Private Sub arHistoryDELIV_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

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
        Me.Fields.Add("DELIVDate")
        Me.Fields.Add("DELIV")
        Me.Fields.Add("DELIVPORT")
        Me.Fields.Add("UNITPRICE")
        Me.Fields.Add("TOTALPRICE")
        Me.Fields.Add("Item_Code")
        Me.Fields.Add("Cost_Code")

    End Sub

    ''' <summary>
    ''' Called once per record; when the sheet had no rows, arFCnt is 0 and the first call ends the
    ''' report with no detail rows.
    ''' </summary>
    Private Sub arHistoryDELIV_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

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
        Me.Fields("TMSA").Value = DECODE_Str(arField(cDataCnt).TMSA)
        Me.Fields("GenuineType").Value = arField(cDataCnt).GenuineType
        Me.Fields("Unit").Value = arField(cDataCnt).Unit
        Me.Fields("Work").Value = arField(cDataCnt).Work
        Me.Fields("Spare").Value = arField(cDataCnt).Spare
        Me.Fields("DELIVDate").Value = arField(cDataCnt).DELIVDate
        Me.Fields("DELIV").Value = arField(cDataCnt).DELIV
        Me.Fields("DELIVPORT").Value = arField(cDataCnt).DELIVPORT
        Me.Fields("UNITPRICE").Value = arField(cDataCnt).UNITPRICE
        Me.Fields("TOTALPRICE").Value = arField(cDataCnt).TOTALPRICE
        Me.Fields("Item_Code").Value = arField(cDataCnt).Item_Code
        Me.Fields("Cost_Code").Value = arField(cDataCnt).Cost_Code

        ' Advance only after every field is copied; EOF False tells the engine a record is ready.
        cDataCnt += 1
        eArgs.EOF = False

    End Sub

    ''' <summary>
    ''' Page numbers come from this counter, which starts at 0 and only grows.
    ''' </summary>
    Private Sub arHistoryDELIV_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart

        cPage += 1
        lblPAGE.Text = cPage.ToString

    End Sub

    ''' <summary>
    ''' A4 landscape; margins are given in centimetres and converted because the settings are in
    ''' inches.
    ''' </summary>
    Private Sub arHistoryDELIV_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart

        Me.PageSettings.PaperKind = PaperKind.A4
        Me.PageSettings.Orientation = PageOrientation.Landscape
        Me.PageSettings.Margins.Top = ActiveReport.CmToInch(1.5) : Me.PageSettings.Margins.Left = ActiveReport.CmToInch(0.7)
        Me.PageSettings.Margins.Right = ActiveReport.CmToInch(0.5) : Me.PageSettings.Margins.Bottom = ActiveReport.CmToInch(0.5)

        ' ヘッダタイトル設定
        lblTMSA.Text = mdlCommon.getControlValue("CONTROL_VAL1")

        If glbAppInfo.LANG = 1 Then
            ' 日本語
            lblPrintDate.Text = "日付 : " & DECODE_Date(Now, 6)
            setJText(lblHeader, "履歴 (受領部品)", True, 0)
        Else
            lblPrintDate.Text = "Date : " & DECODE_Date(Now, 6)
            lblHeader.Text = "History (Delivered Parts)"
        End If

        '船名
        lblShipName.Text = makeShipTitle(1)
        '会社情報
        lblCompany.Text = getCompanyNames()

        ' The document name uses the header text set just above, so it follows the language
        ' choice.
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & lblHeader.Text
        lblLorrora.Text = glbAppInfo.TITLE_L2

        ' Unit price always shows two decimals, while the total price takes the format returned by
        ' GetCurrencyFmt.
        txtUnitPrice.OutputFormat = "#,##0.00"

        txtTotalPrice.OutputFormat = mdlCommon.chgCurrencyFmtStr(GetCurrencyFmt())

        ' SYSMODE 0 reads the period from frmMain_DALTETEC, shows the currency code beside the
        ' prices and hides the grand total; any other mode reads frmMain_HQS and prints its grand
        ' total label text.
        If (glbAppInfo.SYSMODE = 0) Then
            ' *** 単品的使用方法　***
            txtPeriodFrom.Text = frmMain_DALTETEC.lblHISTORYPeriodFrom.Text
            txtPeriodTo.Text = frmMain_DALTETEC.lblHISTORYPeriodTo.Text
            lblPriceCode.Text = "(" & GetCurrencyCode() & ")"
            lblGrandTotal.Visible = False
            txtGrandTotal.Visible = False
        Else
            ' *** 本社船統括機能付き ***
            txtPeriodFrom.Text = frmMain_HQS.lblHISTORYPeriodFrom.Text
            txtPeriodTo.Text = frmMain_HQS.lblHISTORYPeriodTo.Text
            lblPriceCode.Visible = False
            lblGrandTotal.Text = "Grand Total (" & GetCurrencyCode() & ")"
            ' The grand total reuses the total price format so both columns look alike.
            txtGrandTotal.OutputFormat = txtTotalPrice.OutputFormat
            txtGrandTotal.Text = frmMain_HQS.lbltHISTORYGTotal.Text
        End If

        ' The row buffer must be filled here, before the first FetchData; a False result cancels
        ' the report.
        If MakeUnBoundData() = False Then
            Me.Cancel()
        End If

    End Sub

    ''' <summary>
    ''' Runs after Detail_Format, so txtGenuineType, hidden there, is shown again here before
    ''' makeHeight lays out the row.
    ''' </summary>
    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint
        ' ダミー項目を非表示に
        txtDummy2.Visible = False
        txtGenuineType.Visible = True

        Call makeHeight()
    End Sub

    ''' <summary>
    ''' Rows are compared with the previous row, across page breaks too. For equipment codes A, A, B
    ''' the rows print black, gray, black.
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

        txtGenuineType.Visible = False
    End Sub

    ''' <summary>
    ''' Picks the sheet by SYSMODE, the same way ReportStart picks the period labels, and copies
    ''' each row into arField.
    ''' </summary>
    Private Function MakeUnBoundData() As Boolean
        Dim sv As SheetView = Nothing
        If (glbAppInfo.SYSMODE = 0) Then
            sv = frmMain_DALTETEC.sprHISTORY.Sheets(0)
        Else
            sv = frmMain_HQS.sprHISTORY.Sheets(0)
        End If
        Dim i As Long
        arFCnt = 0
        With sv
            ReDim arField(.RowCount)

            ' Sheet columns 13, 14 and 16 to 18 are not read, and TMSA comes from column 4
            ' although it is stored after Drawing_No.
            For i = 0 To .RowCount - 1 Step 1
                arField(arFCnt).Equipment = .GetValue(i, 0)
                arField(arFCnt).Parts = DECODE_Str(.GetValue(i, 1))
                arField(arFCnt).Equipment_Name = DECODE_Str(.GetValue(i, 2))
                arField(arFCnt).Parts_Name = DECODE_Str(.GetValue(i, 3))
                arField(arFCnt).Parts_Code = DECODE_Str(.GetValue(i, 5))
                arField(arFCnt).FinishedPlan = DECODE_Str(.GetValue(i, 6))
                arField(arFCnt).Drawing_No = DECODE_Str(.GetValue(i, 7))
                arField(arFCnt).TMSA = DECODE_Str(.GetValue(i, 4))
                arField(arFCnt).GenuineType = DECODE_Str(.GetValue(i, 8))
                arField(arFCnt).Unit = DECODE_Str(.GetValue(i, 9))
                ' The Work, Spare and DELIV counts take the cell value directly, while the two
                ' prices pass through NULLToZERO.
                arField(arFCnt).Work = .GetValue(i, 10)
                arField(arFCnt).Spare = .GetValue(i, 11)
                ' Dates use DECODE_Date style 6, the same style as the print date in the header.
                arField(arFCnt).DELIVDate = DECODE_Date(.GetValue(i, 12), 6)
                arField(arFCnt).DELIV = .GetValue(i, 15)
                arField(arFCnt).DELIVPORT = DECODE_Str(.GetValue(i, 19))
                arField(arFCnt).UNITPRICE = NULLToZERO(.GetValue(i, 20))
                arField(arFCnt).TOTALPRICE = NULLToZERO(.GetValue(i, 21))
                arField(arFCnt).Item_Code = DECODE_Str(.GetValue(i, 22))
                arField(arFCnt).Cost_Code = DECODE_Str(.GetValue(i, 23))

                arFCnt += 1
            Next

        End With


        Return True
    End Function

    ''' <summary>
    ''' Splits the detail row into an upper band (equipment, maker code, item code) and a lower band
    ''' (parts, drawing, unit, port, plan), each as tall as its tallest box.
    ''' </summary>
    Private Sub makeHeight()

        ' 品番の高さ計算
        wH1 = txtEquipment_Name.Height
        If wH1 < txtParts_Code.Height Then wH1 = txtParts_Code.Height
        If wH1 < txtItem_Code.Height Then wH1 = txtItem_Code.Height

        ' 品名、図番の高さ計算
        wH2 = txtParts_Name.Height
        If wH2 < txtDrawing_No.Height Then wH2 = txtDrawing_No.Height
        If wH2 < txtUnit.Height Then wH2 = txtUnit.Height
        If wH2 < txtDelivPort.Height Then wH2 = txtDelivPort.Height
        If wH2 < txtFinishedPlan.Height Then wH2 = txtFinishedPlan.Height

        wH = Detail.Height
        If wH < txtCost_Code.Height Then wH = txtCost_Code.Height

        ' Only stretches the bands when they are shorter than the row. Example: wH1 0.2, wH2 0.2,
        ' wH 0.6 gives 0.3 each; wH1 0.3, wH2 0.1 gives wH2 0.3. If the sum already reaches wH,
        ' both stay as they are.
        If wH1 + wH2 < wH Then           '総和 < Detailセクションの高さ
            If wH1 = wH2 Then               '前提：品番、品名、図番、等、連結 か 連結以外(独立)
                wH1 = wH / 2
                wH2 = wH / 2
            ElseIf wH1 > wH2 Then           '最大をセット、残りは空白  
                wH2 = wH - wH1
            Else
                wH1 = wH - wH2
            End If
        End If

        ' Cost code and genuine type span the full row height next to both bands.
        txtCost_Code.Height = wH
        txtGenuineType.Height = wH

        txtEquipment.Height = wH1
        txtEquipment_Name.Height = wH1
        txtParts_Code.Height = wH1
        txtTMSA.Height = wH1
        txtWork.Height = wH1
        txtDELIVDate.Height = wH1
        txtDELIV.Height = wH1
        txtUnitPrice.Height = wH1
        txtItem_Code.Height = wH1

        '高さセット
        Dim ww As Single
        ' The lower band starts right at the bottom of the upper band.
        ww = wH1
        txtParts.Top = ww
        txtParts_Name.Top = ww
        txtDrawing_No.Top = ww
        txtUnit.Top = ww
        txtSpare.Top = ww
        txtDelivPort.Top = ww
        txtTotalPrice.Top = ww
        txtFinishedPlan.Top = ww

        txtParts.Height = wH2
        txtParts_Name.Height = wH2
        txtDrawing_No.Height = wH2
        txtUnit.Height = wH2
        txtSpare.Height = wH2
        txtDelivPort.Height = wH2
        txtTotalPrice.Height = wH2
        txtFinishedPlan.Height = wH2
    End Sub

End Class
