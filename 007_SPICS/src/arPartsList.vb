' Prints a parts list as an unbound report whose rows are copied from the first sheet of the parts
' grid on the active main form. The constructor sets the column captions, Japanese when LANG is 1.
' ReportStart sets up the page, title, print date and ship and company names, then fills the
' arField array through MakeUnBoundData. FetchData then hands those records to the fields
' registered in DataInitialize, one row per call. For each detail row, Format greys repeated
' equipment and BeforePrint calls makeHeight, which lays the controls out as two stacked text
' rows.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports System.Drawing.Printing.PaperKind

Public Class arPartsList
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Index of the next arField record for FetchData to read. It only counts up and is not reset
    ''' in this class.
    ''' </summary>
    Private cDataCnt As Integer = 0
    ''' <summary>
    ''' Page counter shown in lblPAGE; PageStart increments it before display, so the first page
    ''' shows 1.
    ''' </summary>
    Private cPage As Integer = 0
    ''' <summary>
    ''' Equipment code of the previous detail row, used by Detail_Format to spot repeats. Starting
    ''' at "" keeps the first row black unless its code is empty.
    ''' </summary>
    Private cEquip As String = ""
    ''' <summary>
    ''' Number of valid records in arField. FetchData stops when cDataCnt reaches it.
    ''' </summary>
    Private arFCnt As Long
    Private arField() As S_AFLD
    ''' <summary>
    ''' Layout heights in report units: wH1 for the upper text row, wH2 for the lower row, and wH
    ''' for the full detail height. makeHeight recomputes all three for every row.
    ''' </summary>
    Private wH1 As Single
    Private wH2 As Single
    Private wH As Single

    ''' <summary>
    ''' One buffered report row, holding a converted copy of one grid row. Work through REQD are
    ''' Long and Price is Double; the rest are strings.
    ''' </summary>
    Private Structure S_AFLD
        Dim Equipment As String
        Dim Parts As String
        Dim Equipment_Name As String
        Dim Parts_Name As String
        Dim Parts_Code As String
        Dim Drawing_No As String
        Dim Shortage As String
        Dim TMSA As String
        Dim Unit As String
        Dim Work As Long
        Dim Spare As Long
        Dim ONHND As Long
        Dim ONORD As Long
        Dim REQD As Long
        Dim Item_Code As String
        Dim FinishedPlan As String
        Dim Cost_Code As String
        Dim Price As Double
        Dim Store_Code As String
        Dim Store As String
        Dim Remarks As String
    End Structure
    Public Sub New()
        MyBase.New()

        'フォーム デザイナが必要です。
        InitializeComponent()

        'スペア品目名表示
        lblSpare.Text = getControlValue("CONTROL_VAL2")
        ' Under OPTION_FLAG19 "1", the item and cost columns become product number and code. The
        ' Japanese branch below checks for "0" instead, so any other flag value keeps the designer
        ' captions in English and takes the product captions in Japanese.
        If getOptionValue("OPTION_FLAG19") = "1" Then
            'アイテムコード列の表示を変更
            lblItemCode.Text = "Product No."
            lblCostCode.Text = "Product Code"
        End If

        If glbAppInfo.LANG = 1 Then
            '日本語
            Call setJText(lblShortageNote, "部品在庫不足")
            Call setJText(lblCode, "コード")
            Call setJText(lblEquipment, "機器名称")
            Call setJText(lblParts, "部品名称")
            Call setJText(lblPartsCode, "メーカーコード")
            Call setJText(lblDrawingNo, "図面番号")
            Call setJText(lblUnit, "単位")
            Call setJText(lblWork, "稼働数")
            ' lblSpare already holds CONTROL_VAL2 from above, so the Japanese spare caption
            ' depends on whether that control value is exactly "Rule".
            If lblSpare.Text = "Rule" Then
                Call setJText(lblSpare, "法定" & vbCrLf & "在庫数", True, 0.5)
            Else
                Call setJText(lblSpare, "標準" & vbCrLf & "在庫数", True, 0.5)
            End If
            Call setJText(lblONHND, "実" & vbCrLf & "在庫数")
            Call setJText(lblONORD, "未" & vbCrLf & "受領数")
            Call setJText(lblREQD, "不足" & vbCrLf & "部品数", True, -1)
            If getOptionValue("OPTION_FLAG19") = "0" Then
                '「出荷情報」
                Call setJText(lblItemCode, "図面情報" & vbCrLf & "(頁、品名番号)", True, -0.5)
            Else
                '「PRODUCT NO.」
                Call setJText(lblItemCode, "品名番号", True, -0.5)
            End If
            Call setJText(lblFinishedPlan, "完成図書")
            If getOptionValue("OPTION_FLAG19") = "0" Then
                '「発注No」
                Call setJText(lblCostCode, "予算" & vbCrLf & "区分")
            Else
                '「PRODUCT CODE」
                Call setJText(lblCostCode, "品名" & vbCrLf & "コード")
            End If
            Call setJText(lblPrice, "単価")
            Call setJText(lblStore, "保管場所")
            Call setJText(lblRemarks, "備考")
        End If

    End Sub


    ''' <summary>
    ''' Registers one unbound field per S_AFLD member. The names must match those written in
    ''' FetchData and the DataField names bound in the designer.
    ''' </summary>
    Private Sub arPartsList_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

        Me.Fields.Add("Equipment")
        Me.Fields.Add("Parts")
        Me.Fields.Add("Equipment_Name")
        Me.Fields.Add("Parts_Name")
        Me.Fields.Add("Parts_Code")
        Me.Fields.Add("Drawing_No")
        Me.Fields.Add("Shortage")
        Me.Fields.Add("TMSA")
        Me.Fields.Add("Unit")
        Me.Fields.Add("Work")
        Me.Fields.Add("Spare")
        Me.Fields.Add("ONHND")
        Me.Fields.Add("ONORD")
        Me.Fields.Add("REQD")
        Me.Fields.Add("Item_Code")
        Me.Fields.Add("FinishedPlan")
        Me.Fields.Add("Cost_Code")
        Me.Fields.Add("Price")
        Me.Fields.Add("Store_Code")
        Me.Fields.Add("Store")
        Me.Fields.Add("Remarks")

    End Sub

    Private Sub arPartsList_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        ' Returning EOF once every buffered record is used ends the detail section. If arFCnt is
        ' 0, the report has no detail rows.
        If cDataCnt >= arFCnt Then

            eArgs.EOF = True

        Else

            'フィールドにデータを設定
            Me.Fields("Equipment").Value = arField(cDataCnt).Equipment
            Me.Fields("Parts").Value = arField(cDataCnt).Parts
            Me.Fields("Equipment_Name").Value = arField(cDataCnt).Equipment_Name
            Me.Fields("Parts_Name").Value = arField(cDataCnt).Parts_Name
            Me.Fields("Parts_Code").Value = arField(cDataCnt).Parts_Code
            Me.Fields("Drawing_No").Value = arField(cDataCnt).Drawing_No
            Me.Fields("Shortage").Value = arField(cDataCnt).Shortage
            ' TMSA was already passed through DECODE_Str in MakeUnBoundData and goes through it a
            ' second time here.
            Me.Fields("TMSA").Value = DECODE_Str(arField(cDataCnt).TMSA)
            Me.Fields("Unit").Value = arField(cDataCnt).Unit
            Me.Fields("Work").Value = arField(cDataCnt).Work
            Me.Fields("Spare").Value = arField(cDataCnt).Spare
            Me.Fields("ONHND").Value = arField(cDataCnt).ONHND
            Me.Fields("ONORD").Value = arField(cDataCnt).ONORD
            Me.Fields("REQD").Value = arField(cDataCnt).REQD
            Me.Fields("Item_Code").Value = arField(cDataCnt).Item_Code
            Me.Fields("FinishedPlan").Value = arField(cDataCnt).FinishedPlan
            Me.Fields("Cost_Code").Value = arField(cDataCnt).Cost_Code
            Me.Fields("Price").Value = arField(cDataCnt).Price
            Me.Fields("Store_Code").Value = arField(cDataCnt).Store_Code
            Me.Fields("Store").Value = arField(cDataCnt).Store
            Me.Fields("Remarks").Value = arField(cDataCnt).Remarks

            ' The index advances only after all fields are set, so each FetchData call emits
            ' exactly one record.
            cDataCnt += 1
            eArgs.EOF = False

        End If

    End Sub

    Private Sub arPartsList_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart
        cPage += 1
        Me.lblPAGE.Text = cPage.ToString
    End Sub

    Private Sub arPartsList_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart

        '書類サイズ／方向の設定
        Me.PageSettings.PaperKind = A4
        ' The page is landscape A4, and the margins below are given in centimetres and converted
        ' to inches for ActiveReports.
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape

        Me.PageSettings.Margins.Top = ActiveReport.CmToInch(1.5)
        Me.PageSettings.Margins.Left = ActiveReport.CmToInch(0.7)
        Me.PageSettings.Margins.Right = ActiveReport.CmToInch(0.5)
        Me.PageSettings.Margins.Bottom = ActiveReport.CmToInch(0.5)


        Me.lblTMSA.Text = getControlValue("CONTROL_VAL1")
        Dim wkstr As String
        If glbAppInfo.LANG = 1 Then
            '日本語
            Me.lblPrintDate.Text = "日付 : " & DECODE_Date(Now, 6)

            '2008.4.24 Add サマリー内容により、タイトル変更
            wkstr = "部品リスト"
            ' The title suffix mirrors the filter chosen on the main form: all parts, shortage
            ' (REQD > 0), or undelivered (ONORD > 0). The last case covers any state where neither
            ' of the first two options is checked.
            If glbAppInfo.SYSMODE = 0 Then
                If frmMain_DALTETEC.optPartsAll.Checked = True Then
                    wkstr = wkstr & " (全部品)"
                ElseIf frmMain_DALTETEC.optPartsST.Checked = True Then
                    wkstr = wkstr & " (在庫不足 (不足部品数 > 0))"
                Else
                    wkstr = wkstr & " (未入荷部品 (未受領数 > 0))"
                End If
            Else
                If frmMain_HQS.optPartsAll.Checked = True Then
                    wkstr = wkstr & " (全予部品)"
                ElseIf frmMain_HQS.optPartsST.Checked = True Then
                    wkstr = wkstr & " (在庫不足 (不足部品数 > 0))"
                Else
                    wkstr = wkstr & " (未入荷部品 (未受領数 > 0))"
                End If
            End If
        Else
            Me.lblPrintDate.Text = "Date : " & DECODE_Date(Now, 6)

            '2008.4.24 Add サマリー内容により、タイトル変更
            wkstr = "Parts List"
            If glbAppInfo.SYSMODE = 0 Then
                If frmMain_DALTETEC.optPartsAll.Checked = True Then
                    wkstr = wkstr & " (All Parts)"
                ElseIf frmMain_DALTETEC.optPartsST.Checked = True Then
                    wkstr = wkstr & " (Shortage (REQD > 0))"
                Else
                    wkstr = wkstr & " (Undelivered (ONORD > 0))"
                End If
            Else
                If frmMain_HQS.optPartsAll.Checked = True Then
                    wkstr = wkstr & " (All Parts)"
                ElseIf frmMain_HQS.optPartsST.Checked = True Then
                    wkstr = wkstr & " (Shortage (REQD > 0))"
                Else
                    wkstr = wkstr & " (Undelivered (ONORD > 0))"
                End If
            End If
        End If
        'ヘッダーの設定
        Me.lblHeader.Text = wkstr

        '船名の設定
        Me.lblShipName.Text = makeShipTitle(1)
        '会社名の設定
        Me.lblCompany.Text = getCompanyNames()

        'レポートドキュメントの名称を更新
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & Me.lblHeader.Text
        Me.lblLorrora.Text = glbAppInfo.TITLE_L2
        ' The data must be buffered before FetchData runs. If MakeUnBoundData returns False, the
        ' report is cancelled rather than printed with an empty array.
        If (MakeUnBoundData() = False) Then Me.Cancel()

    End Sub

    ''' <summary>
    ''' Re-shows the shortage and REQD boxes that Detail_Format hides and hides the dummy sort
    ''' controls. It then recalculates the two-row layout for the current row.
    ''' </summary>
    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint

        '部品未入荷表示のソートアイテムをクリア
        Me.txtShortage.Visible = True
        Me.txtREQD.Visible = True
        'ソートアイテムをクリア
        Me.txtDummy2.Visible = False
        Me.txtDummy3.Visible = False
        makeHeight()
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        ' When a row has the same equipment code as the previous one, its equipment code and name
        ' print in gray. The first row of each new code prints in black and becomes the new
        ' comparison value.
        If cEquip = Me.txtEquipment.Text Then
            Me.txtEquipment.ForeColor = Drawing.Color.Gray
            Me.txtEquipment_Name.ForeColor = Drawing.Color.Gray
        Else
            cEquip = Me.txtEquipment.Text
            Me.txtEquipment.ForeColor = Drawing.Color.Black
            Me.txtEquipment_Name.ForeColor = Drawing.Color.Black
        End If

        '部品未入荷表示のソートアイテムをクリア
        Me.txtShortage.Visible = False
        Me.txtREQD.Visible = False
    End Sub

    ''' <summary>
    ''' Copies every row of the selected grid sheet into arField and resets arFCnt to the number
    ''' copied. Cell values are read by fixed column positions, so those indexes must change if the
    ''' grid's column order changes.
    ''' </summary>
    Private Function MakeUnBoundData() As Boolean

        Dim wkSpr As FarPoint.Win.Spread.SheetView
        ' SYSMODE 0 reads the DALTETEC main form, and any other value reads the HQS form. The title
        ' logic in ReportStart follows the same split.
        If glbAppInfo.SYSMODE = 0 Then
            wkSpr = frmMain_DALTETEC.sprParts.Sheets(0)
        Else
            wkSpr = frmMain_HQS.sprParts.Sheets(0)
        End If

        arFCnt = 0
        Dim wRow As Long

        With wkSpr

        ' ReDim with RowCount gives RowCount+1 slots. Reads stop at arFCnt, so the extra slot is
        ' never fetched.
        ReDim arField(.RowCount)

        For wRow = 0 To .RowCount - 1
                arField(arFCnt).Equipment = .GetValue(wRow, 1)
                arField(arFCnt).Parts = DECODE_Str(.GetValue(wRow, 2))
                arField(arFCnt).Equipment_Name = DECODE_Str(.GetValue(wRow, 3))
                arField(arFCnt).Parts_Name = DECODE_Str(.GetValue(wRow, 4))
                arField(arFCnt).Parts_Code = DECODE_Str(.GetValue(wRow, 7))
                arField(arFCnt).Shortage = DECODE_Str(.GetValue(wRow, 5))
                arField(arFCnt).Drawing_No = DECODE_Str(.GetValue(wRow, 9))
                arField(arFCnt).TMSA = DECODE_Str(.GetValue(wRow, 6))
                arField(arFCnt).Unit = DECODE_Str(.GetValue(wRow, 10))
                arField(arFCnt).Work = .GetValue(wRow, 11)
                arField(arFCnt).Spare = .GetValue(wRow, 12)
                arField(arFCnt).ONHND = .GetValue(wRow, 13)
                arField(arFCnt).ONORD = .GetValue(wRow, 14)
                arField(arFCnt).REQD = .GetValue(wRow, 15)
                arField(arFCnt).FinishedPlan = DECODE_Str(.GetValue(wRow, 8))
                arField(arFCnt).Item_Code = DECODE_Str(.GetValue(wRow, 16))
                arField(arFCnt).Cost_Code = DECODE_Str(.GetValue(wRow, 17))
                ' Price goes through NULLToZERO while the text columns use DECODE_Str. The numeric
                ' Work through REQD cells are assigned directly and rely on implicit conversion to
                ' Long.
                arField(arFCnt).Price = NULLToZERO(.GetValue(wRow, 18))
                arField(arFCnt).Store_Code = DECODE_Str(.GetValue(wRow, 20))
                arField(arFCnt).Store = DECODE_Str(.GetValue(wRow, 19))
                arField(arFCnt).Remarks = DECODE_Str(.GetValue(wRow, 28))
                arFCnt += 1
            Next

        End With

        Return True

    End Function

    ''' <summary>
    ''' Splits the detail height wH between an upper row of height wH1 and a lower row of height wH2
    ''' placed at top wH1. Single-row-spanning boxes such as Shortage, REQD, Cost_Code and Remarks
    ''' get the full wH. Each row height starts as the tallest of its controls.
    ''' </summary>
    Private Sub makeHeight()

        '機器名称1行目、品名名称2行目　１行目と２行目の高さを計算
        wH1 = Me.txtEquipment_Name.Height
        If wH1 < Me.txtParts_Code.Height Then wH1 = Me.txtParts_Code.Height
        If wH1 < Me.txtItem_Code.Height Then wH1 = Me.txtItem_Code.Height
        wH2 = Me.txtParts_Name.Height
        If wH2 < Me.txtDrawing_No.Height Then wH2 = Me.txtDrawing_No.Height
        If wH2 < Me.txtUnit.Height Then wH2 = Me.txtUnit.Height
        If wH2 < Me.txtStore.Height Then wH2 = Me.txtStore.Height
        If wH2 < Me.txtFinishedPlan.Height Then wH2 = Me.txtFinishedPlan.Height
        '全体の高さを計算
        wH = Me.Detail.Height
        If wH < Me.txtCost_Code.Height Then wH = Me.txtCost_Code.Height
        If wH < Me.txtRemarks.Height Then wH = Me.txtRemarks.Height
        '機器名称の高さを計算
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
        '2行目までの項目を設定
        Me.txtShortage.Height = wH
        Me.txtREQD.Height = wH
        Me.txtCost_Code.Height = wH
        Me.txtRemarks.Height = wH

        Me.txtEquipment.Height = wH1
        Me.txtEquipment_Name.Height = wH1
        Me.txtParts_Code.Height = wH1
        Me.txtTMSA.Height = wH1
        Me.txtWork.Height = wH1
        Me.txtONHND.Height = wH1
        Me.txtPrice.Height = wH1
        Me.txtItem_Code.Height = wH1

        ' The lower-row controls start where the upper row ends. Their Top must therefore be set
        ' from the final wH1, after the adjustment above.
        Dim Top As Single = wH1

        Me.txtParts.Top = Top
        Me.txtParts_Name.Top = Top
        Me.txtDrawing_No.Top = Top
        Me.txtUnit.Top = Top
        Me.txtSpare.Top = Top
        Me.txtONORD.Top = Top
        Me.txtStore_Code.Top = Top
        Me.txtStore.Top = Top
        Me.txtFinishedPlan.Top = Top

        Me.txtParts.Height = wH2
        Me.txtParts_Name.Height = wH2
        Me.txtDrawing_No.Height = wH2
        Me.txtUnit.Height = wH2
        Me.txtSpare.Height = wH2
        Me.txtONORD.Height = wH2
        Me.txtStore_Code.Height = wH2
        Me.txtStore.Height = wH2
        Me.txtFinishedPlan.Height = wH2

    End Sub

End Class
