' Prints the consumed-parts history list as an ActiveReports report, using unbound data copied
' from the first sheet of the history spread on the main form. ReportStart sets up the page and
' headings, then MakeUnBoundData copies every sheet row into the arField array. FetchData then
' hands one array entry per call to the fields registered in DataInitialize. For each detail row,
' Format greys out a repeated equipment and BeforePrint (through makeHeight) lays the controls out
' in two stacked lines. PageStart numbers the pages.
Option Strict Off
Option Explicit On

Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Public Class arHistoryCSMD

    '初期設定....2008/12/17....Start
    Private cDataCnt As Integer = 0
    ''' <summary>
    ''' Page counter, raised once per PageStart and shown in lblPAGE; it starts at 0, so the first
    ''' page prints as 1.
    ''' </summary>
    Private cPage As Integer = 0    '----< Add 2009/03/05 >-----
    ''' <summary>
    ''' Equipment text of the last detail formatted; it is only replaced when the equipment changes,
    ''' so it carries over page breaks.
    ''' </summary>
    Private cEquip As String = ""   '----< Add 2009/03/10 >-----
    ''' <summary>
    ''' One report row, filled by MakeUnBoundData and read back by FetchData; member names match the
    ''' report field names except MaintCode/MaintItem, which feed MAINTCODE/MAINTITEM.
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
        Dim Unit As String
        Dim Work As Long
        Dim Spare As Long
        Dim CSMDDate As String
        Dim CSMD As Long
        Dim MaintCode As String
        Dim MaintItem As String
        Dim Item_Code As String
        Dim Cost_Code As String
    End Structure
    ''' <summary>
    ''' Number of rows actually loaded into arField; FetchData stops when its cursor reaches this
    ''' count.
    ''' </summary>
    Dim arFCnt As Long
    ''' <summary>
    ''' Sized to RowCount + 1 by ReDim, so it holds one unused spare slot after the loaded rows.
    ''' </summary>
    Dim arField() As S_AFLD
    ''' <summary>
    ''' Working heights for makeHeight: top line (wH1), bottom line (wH2) and the full detail (wH).
    ''' </summary>
    Private wH1 As Single, wH2 As Single, wH As Single

    ''' <summary>
    ''' Sets the header labels that do not depend on the print run: the spare-stock caption comes
    ''' from the control value, and the item and cost captions depend on OPTION_FLAG19.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()

        '----< Add 2011/05/11 >-------------------------------
        Me.lblSpare.Text = getControlValue("CONTROL_VAL2")

        '----< Add 2011/07/13 >-------------------------------
        If getOptionValue("OPTION_FLAG19") = "1" Then
            ' With OPTION_FLAG19 set to "1", the two code columns are captioned as product number
            ' and product code.
            Me.lblItemCode.Text = "Product No."
            Me.lblCostCode.Text = "Product Code"
        End If

        '----< Add 2011/01/14 >-------------------------------
        If glbAppInfo.LANG = 1 Then
            ' Japanese captions replace the English ones only when LANG is 1; all other language
            ' values keep the designer text.
            setJText(Me.lblPeriod, "期間 : ", True, 0)
            setJText(Me.lblCode, "コード", True, 0)
            setJText(Me.lblEquipment, "機器名称", True, 0)
            setJText(Me.lblParts, "部品名称", True, 0)
            setJText(Me.lblPartsCode, "メーカーコード", True, 0)
            setJText(Me.lblDrawingNo, "図面番号", True, 0)
            setJText(Me.lblUnit, "単位", True, 0)
            setJText(Me.lblWork, "稼働数", True, 0)
            '----< Mod 2011/06/03 >--------------------------------------------------
            If Me.lblSpare.Text = "Rule" Then
                ' Compares the caption already loaded from CONTROL_VAL2, so this choice depends on
                ' the constructor having read it first.
                setJText(Me.lblSpare, "法定在庫数", True, 0)
            Else
                setJText(Me.lblSpare, "標準在庫数", True, 0)
            End If
            setJText(Me.lblCSMDDate, "消費日", True, 0)
            setJText(Me.lblCSMD, "消耗部品数", True, 0)
            setJText(Me.lblMainteCode, "保守コード", True, 0)
            setJText(Me.lblMainteItem, "保守作業", True, 0)
            '----< Add 2011/07/13 >-------------------------------
            If getOptionValue("OPTION_FLAG19") = "0" Then
                ' In Japanese mode, any flag value other than "0" gets the product-style captions,
                ' matching the English override for "1".
                setJText(Me.lblItemCode, "図面情報" & ControlChars.CrLf & "(頁、品名番号)", True, 0)
                setJText(Me.lblCostCode, "予算" & ControlChars.CrLf & "区分", True, 0)
            Else
                setJText(Me.lblItemCode, "品名番号", True, 0)
                setJText(Me.lblCostCode, "品名" & ControlChars.CrLf & "コード", True, 0)
            End If
            setJText(Me.lblFinishedPlan, "完成図書", True, 0) '----< Add 2012/01/18 >-------------------------------
        End If
    End Sub

    'Each active report must have at least one section.

    Private Sub arHistoryCSMD_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        ' Registers the unbound field names; FetchData writes to these exact names, so a rename
        ' here must be made there too.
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
        Me.Fields.Add("CSMDDate")
        Me.Fields.Add("CSMD")
        Me.Fields.Add("MAINTCODE")
        Me.Fields.Add("MAINTITEM")
        Me.Fields.Add("Item_Code")
        Me.Fields.Add("Cost_Code")
    End Sub

    ''' <summary>
    ''' Hands the report one arField entry per call; cDataCnt is the cursor. For example, with 3
    ''' loaded rows, calls 1–3 return entries 0–2 and the 4th call sets EOF.
    ''' </summary>
    Private Sub arHistoryCSMD_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
        Else
            Me.Fields("Equipment").Value = arField(cDataCnt).Equipment
            Me.Fields("Parts").Value = arField(cDataCnt).Parts
            Me.Fields("Equipment_Name").Value = arField(cDataCnt).Equipment_Name
            Me.Fields("Parts_Name").Value = arField(cDataCnt).Parts_Name
            Me.Fields("Parts_Code").Value = arField(cDataCnt).Parts_Code
            Me.Fields("FinishedPlan").Value = arField(cDataCnt).FinishedPlan
            Me.Fields("Drawing_No").Value = arField(cDataCnt).Drawing_No
            ' TMSA was already passed through DECODE_Str in MakeUnBoundData and goes through it
            ' again here.
            Me.Fields("TMSA").Value = DECODE_Str(arField(cDataCnt).TMSA)
            Me.Fields("Unit").Value = arField(cDataCnt).Unit
            Me.Fields("Work").Value = arField(cDataCnt).Work
            Me.Fields("Spare").Value = arField(cDataCnt).Spare
            Me.Fields("CSMDDate").Value = arField(cDataCnt).CSMDDate
            Me.Fields("CSMD").Value = arField(cDataCnt).CSMD
            Me.Fields("MAINTCODE").Value = arField(cDataCnt).MaintCode
            Me.Fields("MAINTITEM").Value = arField(cDataCnt).MaintItem
            Me.Fields("Item_Code").Value = arField(cDataCnt).Item_Code
            Me.Fields("Cost_Code").Value = arField(cDataCnt).Cost_Code
            ' Advance only after copying, so the next call reads the following entry.
            cDataCnt += 1
            eArgs.EOF = False
        End If
    End Sub

    ''' <summary>
    ''' Fires at each new page, so the page label always holds the current page number.
    ''' </summary>
    Private Sub arHistoryCSMD_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart '----< Add 2009/03/05 >-----
        cPage += 1
        Me.lblPAGE.Text = cPage.ToString
    End Sub

    ''' <summary>
    ''' Runs once before any data is fetched. It sets paper and headings, reads the period from the
    ''' same main form that supplies the rows, and loads the rows.
    ''' </summary>
    Private Sub arHistoryCSMD_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Me.PageSettings.PaperKind = Printing.PaperKind.A4
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape

        ' Page margins are in inches, so the centimetre values are converted.
        Me.PageSettings.Margins.Top = ActiveReport.CmToInch(1.5)
        Me.PageSettings.Margins.Left = ActiveReport.CmToInch(0.7)
        Me.PageSettings.Margins.Right = ActiveReport.CmToInch(0.5)
        Me.PageSettings.Margins.Bottom = ActiveReport.CmToInch(0.5)

        '----< Add 2011/05/12 >-------------------------------
        Me.lblTMSA.Text = getControlValue("CONTROL_VAL1")

        '----< Mod 2011/01/14 >-------------------------------
        If glbAppInfo.LANG = 1 Then
            ' The print date uses the current clock time, formatted by DECODE_Date with format 6.
            Me.lblPrintDate.Text = "日付 : " & DECODE_Date(Now, 6)
            setJText(Me.lblHeader, "履歴 (消耗部品)", True, 0)
        Else
            Me.lblPrintDate.Text = "Date : " & DECODE_Date(Now, 6)
            Me.lblHeader.Text = "History (Consumed Parts)"
        End If
        Me.lblShipName.Text = makeShipTitle(1)
        Me.lblCompany.Text = getCompanyNames()
        ' The document name is built after lblHeader is set, so it carries the language-specific
        ' title.
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & Me.lblHeader.Text
        Me.lblLorrora.Text = glbAppInfo.TITLE_L2

        '----< Mod 2010/09/13 >-------------------------------
        If glbAppInfo.SYSMODE = 0 Then
            ' SYSMODE 0 reads the period from frmMain_DALTETEC and any other value reads it from
            ' frmMain_HQS; MakeUnBoundData makes the same choice, so the period and the rows come
            ' from one form.
            Me.txtPeriodFrom.Text = frmMain_DALTETEC.lblHISTORYPeriodFrom.Text
            Me.txtPeriodTo.Text = frmMain_DALTETEC.lblHISTORYPeriodTo.Text
        Else
            Me.txtPeriodFrom.Text = frmMain_HQS.lblHISTORYPeriodFrom.Text
            Me.txtPeriodTo.Text = frmMain_HQS.lblHISTORYPeriodTo.Text
        End If

        ' The function returns True after copying the rows, so the report goes on to FetchData.
        If MakeUnBoundData() = False Then Me.Cancel()
    End Sub

    '-------------------------------------------------------------------------
    ' Detail が印刷される前に発生する
    '-------------------------------------------------------------------------
    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint
        ' Hides txtDummy2 on every detail row, then resizes that row's controls.
        Me.txtDummy2.Visible = False
        Call makeHeight() '----< Add 2011/03/16 >-------------------------------
    End Sub

    '-------------------------------------------------------------------------
    ' Detail がフォーマットされる前に発生する
    ' 機器名称を薄い色にして見づらくする処理
    ' 手法：機器名称が同じだったら常に色を薄くする
    '-------------------------------------------------------------------------
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        '----< Add 2010/10/18 薄い色のものが印字されないのを回避するため改造 >-----
        If cEquip = Me.txtEquipment.Text Then
            ' Same equipment as the previous row: both equipment columns print grey, so only the
            ' first row of a group stands out.
            Me.txtEquipment.ForeColor = System.Drawing.Color.Gray
            Me.txtEquipment_Name.ForeColor = System.Drawing.Color.Gray
        Else
            ' New equipment: remember it and print in black. Because cEquip is not reset per page,
            ' a group that spans a page break starts the new page in grey.
            cEquip = Me.txtEquipment.Text
            Me.txtEquipment.ForeColor = System.Drawing.Color.Black
            Me.txtEquipment_Name.ForeColor = System.Drawing.Color.Black
        End If
    End Sub

    '初期設定....2008/12/17....End

    '-------------------------------------------------------------------------
    ' バインードしていないフィールドを作成する
    ' 一覧表を作成する
    '-------------------------------------------------------------------------
    Private Function MakeUnBoundData() As Boolean
        ' Copies every row of the history sheet into arField, decoding text columns and leaving
        ' sheet columns 8, 14, 15 and 18–21 unused.
        Dim mSheet As FarPoint.Win.Spread.SheetView
        Dim iCnt As Long

        'データ設定
        '----< Mod 2010/09/13 >-------------------------------
        If glbAppInfo.SYSMODE = 0 Then
            ' Same SYSMODE choice as the period labels in ReportStart.
            mSheet = frmMain_DALTETEC.sprHISTORY.Sheets(0)
        Else
            mSheet = frmMain_HQS.sprHISTORY.Sheets(0)
        End If
        With mSheet
            arFCnt = 0
            ' Resets the count and reallocates the array, so running the report again replaces any
            ' earlier data.
            ReDim arField(.RowCount)
            For iCnt = 0 To .RowCount - 1
                ' Equipment is stored as-is without DECODE_Str, unlike the other text columns.
                arField(arFCnt).Equipment = .GetValue(iCnt, 0)
                arField(arFCnt).Parts = DECODE_Str(.GetValue(iCnt, 1))
                arField(arFCnt).Equipment_Name = DECODE_Str(.GetValue(iCnt, 2))
                arField(arFCnt).Parts_Name = DECODE_Str(.GetValue(iCnt, 3))
                arField(arFCnt).Parts_Code = DECODE_Str(.GetValue(iCnt, 5))
                arField(arFCnt).FinishedPlan = DECODE_Str(.GetValue(iCnt, 6))
                arField(arFCnt).Drawing_No = DECODE_Str(.GetValue(iCnt, 7))
                ' The TMSA value comes from sheet column 4, between the parts name and the parts
                ' code.
                arField(arFCnt).TMSA = DECODE_Str(.GetValue(iCnt, 4)) '----< Mod 2011/04/12 >------------
                arField(arFCnt).Unit = DECODE_Str(.GetValue(iCnt, 9)) '----< Mod 2011/04/12 >------------
                ' Option Strict Off lets the cell Object convert to Long implicitly; an empty cell
                ' (Nothing) becomes 0, and non-numeric text raises a conversion error.
                arField(arFCnt).Work = .GetValue(iCnt, 10)
                arField(arFCnt).Spare = .GetValue(iCnt, 11)
                ' The consumed date is formatted here with DECODE_Date format 6, so the report
                ' field receives text, not a date.
                arField(arFCnt).CSMDDate = DECODE_Date(.GetValue(iCnt, 12), 6) '----< Mod 2011/03/09 YYYY/MM/DD形式 >-------
                arField(arFCnt).CSMD = .GetValue(iCnt, 13)
                arField(arFCnt).MaintCode = DECODE_Str(.GetValue(iCnt, 16))
                arField(arFCnt).MaintItem = DECODE_Str(.GetValue(iCnt, 17))
                arField(arFCnt).Item_Code = DECODE_Str(.GetValue(iCnt, 22))
                arField(arFCnt).Cost_Code = DECODE_Str(.GetValue(iCnt, 23))
                arFCnt += 1
            Next
        End With
        Return True
    End Function

    '-------------------------------------------------------------------------
    ' Detail 明細行の高さを変化させる
    '-------------------------------------------------------------------------
    Private Sub makeHeight()
        ' wH1 is the tallest of the top-line controls whose heights are checked: the equipment
        ' name, parts code and item code.
        wH1 = Me.txtEquipment_Name.Height
        If wH1 < Me.txtParts_Code.Height Then wH1 = Me.txtParts_Code.Height
        If wH1 < Me.txtItem_Code.Height Then wH1 = Me.txtItem_Code.Height

        ' wH2 is the tallest of the checked bottom-line controls; txtParts and txtSpare are
        ' resized but not measured.
        wH2 = Me.txtParts_Name.Height
        If wH2 < Me.txtDrawing_No.Height Then wH2 = Me.txtDrawing_No.Height
        If wH2 < Me.txtUnit.Height Then wH2 = Me.txtUnit.Height
        If wH2 < Me.txtMaintItem.Height Then wH2 = Me.txtMaintItem.Height
        If wH2 < Me.txtFinishedPlan.Height Then wH2 = Me.txtFinishedPlan.Height

        ' wH is the full row height; txtCost_Code spans both lines, so a tall cost code can raise
        ' it above the designed detail height.
        wH = Detail.Height
        If wH < Me.txtCost_Code.Height Then wH = Me.txtCost_Code.Height

        ' If both lines together are shorter than the row, they are stretched to fill it. When the
        ' sum already reaches wH, both keep their own heights.
        If wH1 + wH2 < wH Then
            If wH1 = wH2 Then
                wH1 = wH / 2
                wH2 = wH / 2
            ElseIf wH1 > wH2 Then
                ' The shorter line takes the remainder; for example, with wH 0.5, wH1 0.3 and wH2
                ' 0.1, wH2 becomes 0.2.
                wH2 = wH - wH1
            Else
                wH1 = wH - wH2
            End If
        End If

        ' The spanning cost-code box gets the full height, and every top-line control gets wH1.
        Me.txtCost_Code.Height = wH
        Me.txtEquipment.Height = wH1

        Me.txtEquipment_Name.Height = wH1
        Me.txtParts_Code.Height = wH1
        Me.txtTMSA.Height = wH1
        Me.txtWork.Height = wH1
        Me.txtCSMDDate.Height = wH1
        Me.txtCSMD.Height = wH1
        Me.txtMaintCode.Height = wH1
        Me.txtItem_Code.Height = wH1

        ' Bottom-line controls start directly under the top line, so their Top equals wH1.
        Me.txtParts.Top = wH1

        Me.txtParts_Name.Top = wH1
        Me.txtDrawing_No.Top = wH1
        Me.txtUnit.Top = wH1
        Me.txtSpare.Top = wH1
        Me.txtMaintItem.Top = wH1
        Me.txtFinishedPlan.Top = wH1

        ' All bottom-line controls share wH2, so the bottom line ends at wH1 + wH2.
        Me.txtParts.Height = wH2
        Me.txtParts_Name.Height = wH2
        Me.txtDrawing_No.Height = wH2
        Me.txtUnit.Height = wH2
        Me.txtSpare.Height = wH2
        Me.txtMaintItem.Height = wH2
        Me.txtFinishedPlan.Height = wH2
    End Sub
End Class
