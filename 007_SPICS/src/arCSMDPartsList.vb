''' <summary>
''' Prints an A4 landscape consumed-parts list from the rows of the first sheet of the spread grid
''' on the main form. The constructor sets column captions, switching to Japanese when LANG is 1.
''' ReportStart sets page layout and header values, then calls MakeUnBoundData, which copies every
''' grid row into arField; the report is cancelled if that returns False. The engine then calls
''' FetchData once per record, which hands out arField entries in order until cDataCnt reaches
''' arFCnt. For each detail row, Detail_Format greys repeated equipment using cEquip, and
''' Detail_BeforePrint calls makeHeight to lay the row out as two stacked lines beside one tall
''' column.
''' </summary>
Public Class arCSMDPartsList

    ''' <summary>
    ''' One report row copied from the grid; the four counts are Long because MakeUnBoundData
    ''' converts those cells with CLng.
    ''' </summary>
    Private Structure S_AFLD
        Dim Equipment As String
        Dim Parts As String
        Dim Equipment_Name As String
        Dim Parts_Name As String
        Dim Parts_Code As String
        Dim Drawing_No As String
        Dim TMSA As String
        Dim Unit As String
        Dim Work As Long
        Dim Spare As Long
        Dim ONHND As Long
        Dim CSMD As Long
        Dim Item_Code As String
        Dim Cost_Code As String
        Dim Remarks As String
    End Structure

    ''' <summary>
    ''' Read cursor into arField, advanced only by FetchData.
    ''' </summary>
    Dim cDataCnt As Integer = 0     'データインデックス
    Dim cPage As Integer = 0        'ページ数
    ''' <summary>
    ''' Equipment text of the previously formatted detail row; it starts empty, so a first row with
    ''' empty equipment would already print grey.
    ''' </summary>
    Dim cEquip As String = ""       '機器名(前回のを記録)

    ''' <summary>
    ''' Number of filled arField entries; FetchData stops here rather than at the array length,
    ''' since the array has one slot more than the grid has rows.
    ''' </summary>
    Dim arFCnt As Long
    Dim arField() As S_AFLD

    Public Sub New()
        InitializeComponent()

        ' Must run before the language block, which tests this caption for "Rule" to choose the
        ' Japanese spare caption.
        lblSpare.Text = getControlValue("CONTROL_VAL2")
        ' Flag 19 set to "1" switches the two code captions to product numbering; the Japanese
        ' block below checks the same flag.
        If getOptionValue("OPTION_FLAG19") = "1" Then
            lblItemCode.Text = "Product No."
            lblCostCode.Text = "Product Code"
        End If

        If glbAppInfo.LANG = 1 Then
            setJText(lblCSMDDate, "消費日 :", True, 0)
            setJText(lblMainteCode, "保守コード :", True, 0)
            setJText(lblItem, "保守作業 : ", True, 0)
            setJText(lblMadeOn, "作成日 :", True, 0)
            setJText(lblMadeBy, "作成者 :", True, 0)
            setJText(lblCode, "コード", True, 0)
            setJText(lblEquipment, "機器名称", True, 0)
            setJText(lblParts, "部品名称", True, 0)
            setJText(lblPartsCode, "メーカーコード", True, 0)
            setJText(lblDrawingNo, "図面番号", True, 0)
            setJText(lblUnit, "単位", True, 0)
            setJText(lblWork, "稼働数", True, 0)
            If lblSpare.Text = "Rule" Then
                setJText(lblSpare, "法定" & vbCrLf & "在庫数", True, 0)
            Else
                setJText(lblSpare, "標準" & vbCrLf & "在庫数", True, 0)
            End If
            setJText(lblONHND, "実" & vbCrLf & "在庫数", True, 0)
            setJText(lblCSMD, "消耗" & vbCrLf & "部品数", True, 1)
            If getOptionValue("OPTION_FLAG19") = "0" Then
                setJText(lblItemCode, "図面情報" & vbCrLf & "(頁、品名番号)", True, 0)
                setJText(lblCostCode, "予算" & vbCrLf & "区分", True, 0)
            Else
                setJText(lblItemCode, "品名番号", True, 0)
                setJText(lblCostCode, "品名" & vbCrLf & "コード", True, 0)
            End If
            setJText(lblRemarks, "備考", True, 0)
        End If
    End Sub

    ''' <summary>
    ''' These names must match the ones FetchData writes for each record.
    ''' </summary>
    Private Sub arCSMDPartsList_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        Me.Fields.Add("Equipment")
        Me.Fields.Add("Parts")
        Me.Fields.Add("Equipment_Name")
        Me.Fields.Add("Parts_Name")
        Me.Fields.Add("Parts_Code")
        Me.Fields.Add("Drawing_No")
        Me.Fields.Add("TMSA")
        Me.Fields.Add("Unit")
        Me.Fields.Add("Work")
        Me.Fields.Add("Spare")
        Me.Fields.Add("ONHND")
        Me.Fields.Add("CSMD")
        Me.Fields.Add("Item_Code")
        Me.Fields.Add("Cost_Code")
        Me.Fields.Add("Remarks")
    End Sub

    ''' <summary>
    ''' With 3 stored rows, calls one to three return arField(0) to arField(2), and the fourth call
    ''' sets EOF, ending the detail section.
    ''' </summary>
    Private Sub arCSMDPartsList_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
        Else
            Me.Fields("Equipment").Value = arField(cDataCnt).Equipment
            Me.Fields("Parts").Value = arField(cDataCnt).Parts
            Me.Fields("Equipment_Name").Value = arField(cDataCnt).Equipment_Name
            Me.Fields("Parts_Name").Value = arField(cDataCnt).Parts_Name
            Me.Fields("Parts_Code").Value = arField(cDataCnt).Parts_Code
            Me.Fields("Drawing_No").Value = arField(cDataCnt).Drawing_No
            Me.Fields("TMSA").Value = DECODE_Str(arField(cDataCnt).TMSA)
            Me.Fields("Unit").Value = arField(cDataCnt).Unit
            Me.Fields("Work").Value = arField(cDataCnt).Work
            Me.Fields("Spare").Value = arField(cDataCnt).Spare
            Me.Fields("ONHND").Value = arField(cDataCnt).ONHND
            Me.Fields("CSMD").Value = arField(cDataCnt).CSMD
            Me.Fields("Item_Code").Value = arField(cDataCnt).Item_Code
            Me.Fields("Cost_Code").Value = arField(cDataCnt).Cost_Code
            Me.Fields("Remarks").Value = arField(cDataCnt).Remarks

            cDataCnt += 1
            eArgs.EOF = False
        End If
    End Sub

    ''' <summary>
    ''' Counts PageStart events, so the first page shows 1.
    ''' </summary>
    Private Sub arCSMDPartsList_PageStart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PageStart
        'ページ数
        cPage += 1
        lblPAGE.Text = cPage.ToString
    End Sub

    '印刷時
    Dim wStatus As Boolean      '기안자/작성자 저장기능 추가(2012.05.04)
    Private Sub arCSMDPartsList_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        'MDI_Settings
        Me.PageSettings.PaperKind = Printing.PaperKind.A4
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        Me.PageSettings.Margins.Top = CmToInch(1.5)
        Me.PageSettings.Margins.Left = CmToInch(0.7)
        Me.PageSettings.Margins.Right = CmToInch(0.5)
        Me.PageSettings.Margins.Bottom = CmToInch(0.5)
        'Title_Name
        lblTMSA.Text = getControlValue("CONTROL_VAL1")

        '入力1行目（今はCSMDListテーブルからとっている）
        wStatus = getCSMDListStatus(glbCSMDListId)

        If glbAppInfo.LANG = 1 Then
            'PrintDate
            lblPrintDate.Text = "日付 : " & DECODE_Date(Now, 6)
            '消費部品リスト（日本語)
            setJText(lblHeader, "消耗部品リスト", True, 0)
        Else
            'PrintDate
            lblPrintDate.Text = "Date : " & DECODE_Date(Now, 6)
            'Header
            lblHeader.Text = "Consumed Parts List"
        End If
        lblShipName.Text = makeShipTitle(ShipTitleFlag.JA)

        'Company Name
        lblCompany.Text = getCompanyNames()

        'Document.Name　が印刷ジョブ名になる.
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & Me.lblHeader.Text
        lblLorrora.Text = glbAppInfo.TITLE_L2

        ' In any other mode no data is built, arFCnt stays 0, and the first FetchData ends the
        ' report with no rows.
        If glbAppInfo.SYSMODE = 0 Then
            'データ設定
            txtCSMDDate.Text = frmMain_DALTETEC.dtptCSMDDate.Text
            txtMainteCode.Text = frmMain_DALTETEC.txtCSMDMainteCode.Text
            txtItem.Text = frmMain_DALTETEC.txtCSMDItem.Text
            If wStatus = True Then
                txtMadeOn.Text = frmMain_DALTETEC.txtlCSMDMadeOn.Text
                txtMadeBy.Text = frmMain_DALTETEC.txtlCSMDMadeBy.Text
            Else
                lblMadeBy.Visible = False
                lblMadeOn.Visible = False
                txtMadeBy.Visible = False
                txtMadeOn.Visible = False
            End If
            'キー情報(データ)作成
            If MakeUnBoundData() = False Then Me.Cancel()
        End If
    End Sub

    ''' <summary>
    ''' Hides the dummy boxes, then makeHeight evens out the row using the heights the boxes have at
    ''' this point.
    ''' </summary>
    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint
        txtDummy1.Visible = False
        txtDummy2.Visible = False
        txtDummy3.Visible = False
        makeHeight()
    End Sub

    ''' <summary>
    ''' Rows with equipment A, A, B print black, grey, black, since each row is compared with the
    ''' one before it.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        'Equipment表示制御
        If cEquip = txtEquipment.Text Then
            txtEquipment.ForeColor = System.Drawing.Color.Gray
            txtEquipment_Name.ForeColor = System.Drawing.Color.Gray
        Else
            cEquip = txtEquipment.Text
            txtEquipment.ForeColor = System.Drawing.Color.Black
            txtEquipment_Name.ForeColor = System.Drawing.Color.Black
        End If

    End Sub

    '%MakeUnBoundData 未結合データを作成する
    Private Function MakeUnBoundData() As Boolean
        Dim I As Long
        Dim wSheet As FarPoint.Win.Spread.SheetView

        'ターゲットシート設定
        If glbAppInfo.SYSMODE = 0 Then
            wSheet = frmMain_DALTETEC.sprCSMD.Sheets(0)
        Else
            Return False
        End If

        '初期化 
        arFCnt = 0
        'エリアの再定義
        ReDim arField(wSheet.RowCount)

        '未結合データ作成 
        With wSheet
            For I = 0 To .RowCount - 1
                ' Grid columns are read out of order (TMSA from 6, Parts_Code from 7), and columns
                ' 5, 13 and 17 to 19 are not read; Equipment alone uses CStr instead of
                ' DECODE_Str.
                arField(arFCnt).Equipment = CStr(.GetValue(I, 1))
                arField(arFCnt).Parts = DECODE_Str(.GetValue(I, 2))
                arField(arFCnt).Equipment_Name = DECODE_Str(.GetValue(I, 3))
                arField(arFCnt).Parts_Name = DECODE_Str(.GetValue(I, 4))
                arField(arFCnt).Parts_Code = DECODE_Str(.GetValue(I, 7))
                arField(arFCnt).Drawing_No = DECODE_Str(.GetValue(I, 8))
                arField(arFCnt).TMSA = DECODE_Str(.GetValue(I, 6))
                arField(arFCnt).Unit = DECODE_Str(.GetValue(I, 9))
                ' CLng turns an empty cell into 0 and rounds a fractional value to the nearest
                ' whole number, halves to even.
                arField(arFCnt).Work = CLng(.GetValue(I, 10))
                arField(arFCnt).Spare = CLng(.GetValue(I, 11))
                arField(arFCnt).ONHND = CLng(.GetValue(I, 12))
                arField(arFCnt).CSMD = CLng(.GetValue(I, 14))
                arField(arFCnt).Item_Code = DECODE_Str(.GetValue(I, 15))
                arField(arFCnt).Cost_Code = DECODE_Str(.GetValue(I, 16))
                arField(arFCnt).Remarks = DECODE_Str(.GetValue(I, 20))
                arFCnt += 1
            Next
        End With

        Return True
    End Function

    '%makeHeight Detail行の高さを調整する
    Dim wH1 As Single
    Dim wH2 As Single
    Dim wH As Single
    ''' <summary>
    ''' wH1 is the upper line's height (tallest of equipment name and parts code), wH2 the lower
    ''' line's (tallest of parts name, drawing number and unit), and wH the tall column's (tallest
    ''' of the detail section, item code, cost code and remarks).
    ''' </summary>
    Private Sub makeHeight()

        wH1 = txtEquipment_Name.Height
        If wH1 < txtParts_Code.Height Then wH1 = txtParts_Code.Height

        wH2 = txtParts_Name.Height
        If wH2 < txtDrawing_No.Height Then wH2 = txtDrawing_No.Height
        If wH2 < txtUnit.Height Then wH2 = txtUnit.Height

        wH = Me.Detail.Height
        If wH < Me.txtItem_Code.Height Then wH = txtItem_Code.Height
        If wH < Me.txtCost_Code.Height Then wH = txtCost_Code.Height
        If wH < Me.txtRemarks.Height Then wH = txtRemarks.Height

        ' If the two lines fall short of wH, equal lines split wH in half and otherwise the
        ' shorter line takes the rest: wH1 0.3, wH2 0.2, wH 0.8 gives wH2 0.5. If they already
        ' exceed wH, both keep their heights.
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

        ' The right-hand column boxes all take the full height wH.
        txtItem_Code.Height = wH
        txtCost_Code.Height = wH
        txtRemarks.Height = wH

        txtEquipment.Height = wH1
        txtEquipment_Name.Height = wH1
        txtParts_Code.Height = wH1
        txtTMSA.Height = wH1
        txtWork.Height = wH1
        txtONHND.Height = wH1

        ' Lower-line boxes start at wH1, directly under the upper line.
        txtParts.Top = wH1
        txtParts_Name.Top = wH1
        txtDrawing_No.Top = wH1
        txtUnit.Top = wH1
        txtSpare.Top = wH1
        txtCSMD.Top = wH1

        txtParts.Height = wH2
        txtParts_Name.Height = wH2
        txtDrawing_No.Height = wH2
        txtUnit.Height = wH2
        txtSpare.Height = wH2
        txtCSMD.Height = wH2
    End Sub

End Class
