' Prints a landscape A4 parts requisition list with ActiveReports as an unbound report, its rows
' copied from the first sheet of a FarPoint spreadsheet on one of two main forms. The constructor
' sets column captions by language and option settings. ReportStart fills the page header from the
' same form, then calls MakeUnBoundData to copy every grid row into the arField array.
' DataInitialize declares the field names, and FetchData hands one array element per call to the
' engine. Each detail row is greyed for repeated equipment in Detail_Format and given matching
' line heights by makeHeight in Detail_BeforePrint, while glbAppInfo.SYSMODE picks both the form
' and the grid column layout.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System
Imports System.Drawing.Design
Imports System.Windows.Forms
Public Class arREQSPartsList
    ''' <summary>
    ''' Index of the next arField element FetchData will hand out; it starts at 0 and only grows, by
    ''' one per fetched row.
    ''' </summary>
    Private cDataCnt As Integer = 0
    ''' <summary>
    ''' Page counter shown in lblPAGE, raised by one at each PageStart, so the first page prints 1.
    ''' </summary>
    Private cPage As Integer = 0
    ''' <summary>
    ''' Equipment text of the previously formatted detail row, compared in Detail_Format to grey out
    ''' repeats; it starts empty.
    ''' </summary>
    Private cEquip As String = ""
    ''' <summary>
    ''' Number of filled arField elements, set by MakeUnBoundData; FetchData ends the report once
    ''' cDataCnt reaches it, so a grid with zero rows gives an empty detail.
    ''' </summary>
    Private arFCnt As Long
    Private arField() As S_AFLD
    ''' <summary>
    ''' One grid row as printed; the member names match the report field names declared in
    ''' DataInitialize and are copied one to one in FetchData.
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
        Dim Unit As String
        Dim Work As Long
        Dim Spare As Long
        Dim ONHND As Long
        Dim ONODR As Long
        Dim REQD_ORDR As Long
        Dim ORDR_ASSESS As Long
        Dim Item_Code As String
        Dim FinishedPlan As String
        Dim Cost_Code As String
        Dim Remarks As String
    End Structure
    ''' <summary>
    ''' Completion state of the order list from getOrderListStatus, set in ReportStart only when
    ''' SYSMODE is 0. MakeUnBoundData reads it afterwards to pick the quantity columns, so
    ''' ReportStart must set it before calling MakeUnBoundData. In the other mode it keeps its
    ''' default False.
    ''' </summary>
    Private wStatus As Boolean
    ''' <summary>
    ''' Builds the designer controls, then overrides captions; for LANG 1 the two quantity captions
    ''' set here are replaced again in ReportStart.
    ''' </summary>
    Public Sub New()
        '===================================================================
        ' 処理概要 : コンストラクタ
        ' 注      : なし
        ' 返り値   : なし
        ' 機能説明 : 
        ' 備考     : なし
        ' 特記事項 : なし
        '===================================================================
        MyBase.New()

        '
        'この呼び出しは、ユーザー　レポート デザイナが必要とします。
        '
        InitializeComponent()

        ' With OPTION_FLAG19 equal to "1" the item and cost code columns get product captions; any
        ' other value keeps the captions from InitializeComponent, unless the Japanese block below
        ' changes them.
        If getOptionValue("OPTION_FLAG19") = "1" Then
            lblItemCode.Text = "Product No."
            lblCostCode.Text = "Product Code"
        End If

        ' The spare column caption comes from a control value; the Japanese branch below tests
        ' that same text for "Rule" before replacing it, so this assignment must stay ahead of
        ' that test.
        lblSpare.Text = getControlValue("CONTROL_VAL2")

        ' With LANG equal to 1 every header caption is replaced through setJText with Japanese
        ' text; otherwise the English captions stay.
        If glbAppInfo.LANG = 1 Then
            setJText(lblCodeNo, "発注コード. : ", True, 0)
            setJText(lblREQSNo, "要求番号. : ", True, 0)
            setJText(lblOrderNo, "発注番号 : ", True, 0)
            setJText(lblRemark, "備考 : ", True, 0)
            setJText(lblNote, "が付いている場合、本船または本社からのコメントがあります。", True, 0)
            setJText(lblUgent, "緊急", True, 0)
            setJText(lblRoutine, "常時", True, 0)
            setJText(chkDockUse, "ドック使用", True, 0)
            setJText(lblDELIVDate, "受領日 : ", True, 0)
            setJText(lblDelivPort, "受領港 : ", True, 0)
            setJText(lblMadeOn, "作成日 : ", True, 0)
            setJText(lblMadeBy, "作成者 : ", True, 0)
            setJText(lblAssessedOn, "査定日 : ", True, 0)
            setJText(lblAssessedBy, "査定者 : ", True, 0)
            setJText(lblCode, "コード", True, 0)
            setJText(lblEquipment, "機器名称", True, 0)
            setJText(lblParts, "部品名称", True, 0)
            setJText(lblPartsCode, "メーカーコード", True, 0)
            setJText(lblDrawingNo, "図面番号", True, 0)
            setJText(lblUnit, "単位", True, 0)
            setJText(lblWork, "稼働数", True, 0)

            If lblSpare.Text = "Rule" Then
                setJText(lblSpare, "法定" & vbCrLf & "在庫数", True, 1)
            Else
                setJText(lblSpare, "標準" & vbCrLf & "在庫数", True, 1)
            End If

            setJText(lblONHND, "実" & vbCrLf & "在庫数", True, 0)
            setJText(lblONODR, "未" & vbCrLf & "受領数", True, 0)
            setJText(lblREQD_ORDR, "発注数", True, 0)
            setJText(lblORDR_ASSESS, "査定数", True, 0)

            ' Here only the value "0" selects the drawing information caption; "1" and any other
            ' value fall to the product number caption, unlike the English check above, which
            ' reacts only to "1".
            If getOptionValue("OPTION_FLAG19") = "0" Then
                setJText(lblItemCode, "図面情報" & vbCrLf & "(頁、品名番号)", True, -0.5)
            Else
                setJText(lblItemCode, "品名番号", True, 0)
            End If

            setJText(lblFinishedPlan, "完成図書", True, 0)

            If getOptionValue("OPTION_FLAG19") = "0" Then
                setJText(lblCostCode, "予算" & vbCrLf & "区分", True, 0)
            Else
                setJText(lblCostCode, "品名" & vbCrLf & "コード", True, 0)
            End If

            setJText(lblRemarks, "備考", True, 0)

        End If
    End Sub

    ''' <summary>
    ''' Registers the unbound field names that FetchData fills; values are set by field name there,
    ''' so each name must be spelled the same in both places.
    ''' </summary>
    Private Sub arREQSPartsList_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        '===================================================================
        ' 処理概要 : 出力するフィールド名を設定する。
        ' 注      : なし
        ' 返り値   : なし
        ' 機能説明 : 
        ' 備考     : なし
        ' 特記事項 : なし
        '===================================================================
        Me.Fields.Add("Comment")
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
        Me.Fields.Add("ONODR")
        Me.Fields.Add("REQD_ORDR")
        Me.Fields.Add("ORDR_ASSESS")
        Me.Fields.Add("Item_Code")
        Me.Fields.Add("FinishedPlan")
        Me.Fields.Add("Cost_Code")
        Me.Fields.Add("Remarks")
    End Sub

    ''' <summary>
    ''' Called by the engine for each detail record. It copies arField(cDataCnt) into the fields,
    ''' advances cDataCnt and reports EOF = False, until cDataCnt reaches arFCnt, when it sets EOF =
    ''' True and the detail ends. With three rows the engine gets rows 0, 1 and 2, and the fourth
    ''' call ends it.
    ''' </summary>
    Private Sub arREQSPartsList_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        '===================================================================
        ' 処理概要 : 1レコード分のデータをレポートに渡す
        ' 注      : なし
        ' 返り値   : なし
        ' 機能説明 : 
        ' 備考     : なし
        ' 特記事項 : なし
        '===================================================================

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
        ' TMSA already went through DECODE_Str in MakeUnBoundData and passes through it a second
        ' time here; every other field is copied as stored.
        Me.Fields("TMSA").Value = DECODE_Str(arField(cDataCnt).TMSA)
        Me.Fields("Unit").Value = arField(cDataCnt).Unit
        Me.Fields("Work").Value = arField(cDataCnt).Work
        Me.Fields("Spare").Value = arField(cDataCnt).Spare
        Me.Fields("ONHND").Value = arField(cDataCnt).ONHND
        Me.Fields("ONODR").Value = arField(cDataCnt).ONODR
        Me.Fields("REQD_ORDR").Value = arField(cDataCnt).REQD_ORDR
        Me.Fields("ORDR_ASSESS").Value = arField(cDataCnt).ORDR_ASSESS
        Me.Fields("Item_Code").Value = arField(cDataCnt).Item_Code
        Me.Fields("FinishedPlan").Value = arField(cDataCnt).FinishedPlan
        Me.Fields("Cost_Code").Value = arField(cDataCnt).Cost_Code
        Me.Fields("Remarks").Value = arField(cDataCnt).Remarks

        cDataCnt += 1

        eArgs.EOF = False
    End Sub

    Private Sub arREQSPartsList_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart
        '===================================================================
        ' 処理概要 : フッタ部の印刷
        ' 注      : なし
        ' 返り値   : なし
        ' 機能説明 : 
        ' 備考     : なし
        ' 特記事項 : なし
        '===================================================================
        cPage += 1
        lblPAGE.Text = cPage.ToString

    End Sub

    ''' <summary>
    ''' Runs once before any data is fetched: it sets paper and margins, header texts and captions,
    ''' copies the requisition header from the main form of the current mode, and finally loads the
    ''' row array.
    ''' </summary>
    Private Sub arREQSPartsList_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        '===================================================================
        ' 処理概要 : レポートを起動する時点の処理
        ' 注      : なし
        ' 返り値   : なし
        ' 機能説明 : 
        ' 備考     : なし
        ' 特記事項 : なし
        '===================================================================

        ' 用紙情報設定
        Me.PageSettings.PaperKind = PaperKind.A4
        Me.PageSettings.Orientation = PageOrientation.Landscape
        Me.PageSettings.Margins.Top = CmToInch(1.5)
        Me.PageSettings.Margins.Left = CmToInch(0.7)
        Me.PageSettings.Margins.Right = CmToInch(0.5)
        Me.PageSettings.Margins.Bottom = CmToInch(0.5)

        lblTMSA.Text = getControlValue("CONTROL_VAL1")
        ' プリント日
        lblPrintDate.Text = "Date : " & DECODE_Date(Now, 6)

        Dim wTitle As String = ""
        Dim wUgent As String
        Dim wRoutine As String

        ' The title and the two quantity captions depend on mode and completion. In SYSMODE 0 a
        ' completed order list shows order and assess quantities, while an open one shows required
        ' and order; the other mode always shows order and assess. These captions must agree with
        ' the columns MakeUnBoundData reads for the same wStatus.
        If glbAppInfo.LANG = 1 Then
            ' 見出し名設定
            If glbAppInfo.SYSMODE = 0 Then
                wStatus = getOrderListStatus(glbORDERListId)

                If wStatus = True Then
                    ' 完了後
                    wTitle = "部品発注 (完了後)"
                    setJText(lblREQD_ORDR, "発注数", True, 0)
                    setJText(lblORDR_ASSESS, "査定数", True, 0)
                Else
                    ' 完了前 
                    wTitle = "部品発注 (完了前)"
                    setJText(lblREQD_ORDR, "不足" & vbCrLf & "部品数", True, 0)
                    setJText(lblORDR_ASSESS, "発注数", True, 0)
                End If
            Else
                wTitle = "部品発注 (査定)"
                setJText(lblREQD_ORDR, "発注数", True, 0)
                setJText(lblORDR_ASSESS, "査定数", True, 0)
            End If
        Else
            ' 見出し名設定
            If glbAppInfo.SYSMODE = 0 Then
                wStatus = getOrderListStatus(glbORDERListId)

                If wStatus = True Then
                    ' 完了後
                    wTitle = "Parts Requisition (After Completion)"
                    lblREQD_ORDR.Text = "Order"
                    lblORDR_ASSESS.Text = "Assess"
                Else
                    ' 完了前
                    wTitle = "Parts Requisition (Before Completion)"
                    lblREQD_ORDR.Text = "Required"
                    lblORDR_ASSESS.Text = "Order"
                End If
            Else
                wTitle = "Parts Requisition (Assess)"
                lblREQD_ORDR.Text = "Order"
                lblORDR_ASSESS.Text = "Assess"
            End If
        End If
        lblHeader.Text = wTitle

        ' 船名タイトル
        lblShipName.Text = makeShipTitle(1)

        ' 社名
        lblCompany.Text = getCompanyNames()

        ' The document name joins the title line from glbAppInfo with the header just chosen, e.g.
        ' TITLE_L2 followed by a space and "Parts Requisition (Assess)".
        Document.Name = glbAppInfo.TITLE_L2 & " " & lblHeader.Text
        lblLorrora.Text = glbAppInfo.TITLE_L2

        ' The designer texts of the two option labels are saved first so they can be swapped
        ' below. When the form's routine option is checked, optlRoutine shows the saved urgent
        ' text and optlUrgent the saved routine text; otherwise each keeps its own.
        wUgent = optlUrgent.Text
        wRoutine = optlRoutine.Text

        If glbAppInfo.SYSMODE = 0 Then
            txtCodeNo.Text = frmMain_DALTETEC.cmbREQSCodeNo.Text
            txtREQSNo.Text = frmMain_DALTETEC.txtREQSNo.Text
            txtRemark.Text = frmMain_DALTETEC.txtREQSRemark.Text
            If frmMain_DALTETEC.optREQSRoutine.Checked = True Then
                optlRoutine.Text = wUgent
                optlUrgent.Text = wRoutine
            Else
                optlRoutine.Text = wRoutine
                optlUrgent.Text = wUgent
            End If
            chkDockUse.Checked = frmMain_DALTETEC.chkREQSDockUse.Checked
            txtDELIVFrom.Text = frmMain_DALTETEC.dtptREQSDelvDateFrom.Text
            txtDELIVTo.Text = frmMain_DALTETEC.dtptREQSDelvDateTo.Text
            txtDelivPort.Text = frmMain_DALTETEC.txtREQSDelivPort.Text
            ' In SYSMODE 0 the made and assessed lines are filled only for a completed order list;
            ' for an open one their labels and values are all hidden.
            If wStatus = True Then
                ' 完了後
                txtAssessedBy.Text = frmMain_DALTETEC.txtlREQSAssessBy.Text
                txtAssessedOn.Text = frmMain_DALTETEC.txtlREQSAssessOn.Text
                txtMadeBy.Text = frmMain_DALTETEC.txtlREQSMadeBy.Text
                txtMadeOn.Text = frmMain_DALTETEC.txtlREQSMadeOn.Text
            Else
                ' 完了前
                lblAssessedBy.Visible = False
                lblAssessedOn.Visible = False
                txtAssessedBy.Visible = False
                txtAssessedOn.Visible = False
                lblMadeBy.Visible = False
                lblMadeOn.Visible = False
                txtMadeBy.Visible = False
                txtMadeOn.Visible = False
            End If
        Else
            ' The other mode takes the same header items from frmMain_HQS, adds the order number,
            ' and always fills the made and assessed lines.
            txtCodeNo.Text = frmMain_HQS.cmbREQSCodeNo.Text
            txtREQSNo.Text = frmMain_HQS.txtREQSNo.Text
            txtOrderNo.Text = frmMain_HQS.txtOrderNo.Text
            txtRemark.Text = frmMain_HQS.txtREQSRemark.Text
            If frmMain_HQS.optREQSRoutine.Checked = True Then
                optlRoutine.Text = wUgent
                optlUrgent.Text = wRoutine
            Else
                optlRoutine.Text = wRoutine
                optlUrgent.Text = wUgent
            End If
            chkDockUse.Checked = frmMain_HQS.chkREQSDockUse.Checked
            txtDELIVFrom.Text = frmMain_HQS.dtptREQSDelvDateFrom.Text
            txtDELIVTo.Text = frmMain_HQS.dtptREQSDelvDateTo.Text
            txtDelivPort.Text = frmMain_HQS.txtREQSDelivPort.Text
            txtMadeBy.Text = frmMain_HQS.txtlREQSMadeBy.Text
            txtMadeOn.Text = frmMain_HQS.txtlREQSMadeOn.Text
            txtAssessedBy.Text = frmMain_HQS.txtlREQSAssessBy.Text
            txtAssessedOn.Text = frmMain_HQS.txtlREQSAssessOn.Text
        End If

        ' Loads arField from the grid last, after wStatus is known; a False result cancels the
        ' report.
        If MakeUnBoundData() = False Then
            Me.Cancel()
        End If

    End Sub

    ''' <summary>
    ''' Runs after Detail_Format for each row; it shows txtComment again, hides the three dummy
    ''' boxes, and lets makeHeight equalise the row's box heights.
    ''' </summary>
    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint
        '===================================================================
        ' 処理概要 : 明細見出し部の印刷
        ' 注      : なし
        ' 返り値   : なし
        ' 機能説明 : 
        ' 備考     : なし
        ' 特記事項 : なし
        '===================================================================
        txtComment.Visible = True
        txtDummy1.Visible = False
        txtDummy2.Visible = False
        txtDummy3.Visible = False

        Call makeHeight()

    End Sub

    ''' <summary>
    ''' Greys the equipment code and name when they repeat the previous row, so only the first row
    ''' of each equipment group prints them in black: rows with equipment A, A, B print black, grey,
    ''' black. Because cEquip starts empty, a first row with empty equipment is grey. It then hides
    ''' txtComment, which Detail_BeforePrint shows again.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        '===================================================================
        ' 処理概要 : 明細見出し部のフォーマット
        ' 注      : なし
        ' 返り値   : なし
        ' 機能説明 : 
        ' 備考     : なし
        ' 特記事項 : なし
        '===================================================================

        If cEquip = txtEquipment.Text Then
            txtEquipment.ForeColor = System.Drawing.Color.Gray
            txtEquipment_Name.ForeColor = System.Drawing.Color.Gray
        Else
            cEquip = txtEquipment.Text
            txtEquipment.ForeColor = System.Drawing.Color.Black
            txtEquipment_Name.ForeColor = System.Drawing.Color.Black
        End If

        txtComment.Visible = False
    End Sub

    ''' <summary>
    ''' Copies every row of the first sheet of the current mode's grid into arField and sets arFCnt
    ''' to the row count. Text cells go through DECODE_Str, while the six quantity cells are
    ''' assigned straight to the Long members.
    ''' </summary>
    Private Function MakeUnBoundData() As Boolean
        '===================================================================
        ' 処理概要 : Spread情報をレポート配列にセット。
        ' 注       : なし
        ' 返り値   : True
        ' 機能説明 : 
        ' 備考     : なし
        ' 特記事項 : なし
        '===================================================================
        Dim wCnt As Long
        Dim spr As FarPoint.Win.Spread.SheetView

        If glbAppInfo.SYSMODE = 0 Then
            '本船モード
            arFCnt = 0
            spr = frmMain_DALTETEC.sprREQS.Sheets(0)
            ' ReDim with RowCount as upper bound gives RowCount + 1 elements, and only the first
            ' arFCnt are filled and read; a grid of 5 rows gives 6 elements and arFCnt 5.
            ReDim arField(spr.RowCount)
            For wCnt = 0 To spr.RowCount - 1
                ' The comment cell sits in column 30 in this grid, while the other mode reads it
                ' from column 0.
                arField(arFCnt).Comment = DECODE_Str(spr.GetValue(wCnt, 30))
                arField(arFCnt).Equipment = DECODE_Str(spr.GetValue(wCnt, 1))
                arField(arFCnt).Parts = DECODE_Str(spr.GetValue(wCnt, 2))
                arField(arFCnt).Equipment_Name = DECODE_Str(spr.GetValue(wCnt, 3))
                arField(arFCnt).Parts_Name = DECODE_Str(spr.GetValue(wCnt, 4))
                arField(arFCnt).Parts_Code = DECODE_Str(spr.GetValue(wCnt, 7))
                arField(arFCnt).Drawing_No = DECODE_Str(spr.GetValue(wCnt, 9))
                arField(arFCnt).TMSA = DECODE_Str(spr.GetValue(wCnt, 6))
                arField(arFCnt).Unit = DECODE_Str(spr.GetValue(wCnt, 10))
                arField(arFCnt).Work = spr.GetValue(wCnt, 11)
                arField(arFCnt).Spare = spr.GetValue(wCnt, 12)
                arField(arFCnt).ONHND = spr.GetValue(wCnt, 13)
                arField(arFCnt).ONODR = spr.GetValue(wCnt, 14)
                ' The two quantity columns shift by one with completion: a completed list reads
                ' columns 16 and 17, an open one 15 and 16, matching the captions ReportStart set
                ' for the same wStatus.
                If wStatus = True Then
                    arField(arFCnt).REQD_ORDR = spr.GetValue(wCnt, 16)
                    arField(arFCnt).ORDR_ASSESS = spr.GetValue(wCnt, 17)
                Else
                    arField(arFCnt).REQD_ORDR = spr.GetValue(wCnt, 15)
                    arField(arFCnt).ORDR_ASSESS = spr.GetValue(wCnt, 16)
                End If
                arField(arFCnt).Item_Code = DECODE_Str(spr.GetValue(wCnt, 18))
                ' FinishedPlan is read only in this mode, from column 8, which puts drawing number
                ' through remarks one column later than in the other grid.
                arField(arFCnt).FinishedPlan = DECODE_Str(spr.GetValue(wCnt, 8))
                arField(arFCnt).Cost_Code = DECODE_Str(spr.GetValue(wCnt, 19))
                arField(arFCnt).Remarks = DECODE_Str(spr.GetValue(wCnt, 20))
                arFCnt += 1
            Next
            spr = Nothing
        Else
            '本社モード
            arFCnt = 0
            ' In this mode wStatus is not consulted: the quantities come from columns 15 and 16,
            ' column 14 is skipped, and FinishedPlan is left unset in each element.
            spr = frmMain_HQS.sprORDERAssess.Sheets(0)

            ReDim arField(spr.RowCount)
            For wCnt = 0 To spr.RowCount - 1
                arField(arFCnt).Comment = DECODE_Str(spr.GetValue(wCnt, 0))
                arField(arFCnt).Equipment = DECODE_Str(spr.GetValue(wCnt, 1))
                arField(arFCnt).Parts = DECODE_Str(spr.GetValue(wCnt, 2))
                arField(arFCnt).Equipment_Name = DECODE_Str(spr.GetValue(wCnt, 3))
                arField(arFCnt).Parts_Name = DECODE_Str(spr.GetValue(wCnt, 4))
                arField(arFCnt).Parts_Code = DECODE_Str(spr.GetValue(wCnt, 7))
                arField(arFCnt).Drawing_No = DECODE_Str(spr.GetValue(wCnt, 8))
                arField(arFCnt).TMSA = DECODE_Str(spr.GetValue(wCnt, 6))
                arField(arFCnt).Unit = DECODE_Str(spr.GetValue(wCnt, 9))
                arField(arFCnt).Work = spr.GetValue(wCnt, 10)
                arField(arFCnt).Spare = spr.GetValue(wCnt, 11)
                arField(arFCnt).ONHND = spr.GetValue(wCnt, 12)
                arField(arFCnt).ONODR = spr.GetValue(wCnt, 13)
                arField(arFCnt).REQD_ORDR = spr.GetValue(wCnt, 15)
                arField(arFCnt).ORDR_ASSESS = spr.GetValue(wCnt, 16)
                arField(arFCnt).Item_Code = DECODE_Str(spr.GetValue(wCnt, 17))
                arField(arFCnt).Cost_Code = DECODE_Str(spr.GetValue(wCnt, 18))
                arField(arFCnt).Remarks = DECODE_Str(spr.GetValue(wCnt, 19))
                arFCnt += 1
            Next
            spr = Nothing
        End If

        Return True

    End Function

    ''' <summary>
    ''' Class-level scratch values for makeHeight, recomputed on each call: wH1 for the first text
    ''' line of a row, wH2 for the second and wH for the full row height.
    ''' </summary>
    Dim wH1 As Single ' First Line
    Dim wH2 As Single ' Second Line
    Dim wH As Single

    ''' <summary>
    ''' Lays each detail row out as two stacked lines whose heights together fill the row.
    ''' First-line boxes get wH1 and sit at the top, second-line boxes get wH2 and start at wH1, and
    ''' full-height boxes get wH.
    ''' </summary>
    Private Sub makeHeight()

        ' wH1 is the tallest of the first-line boxes whose height can vary with their text.
        wH1 = txtEquipment_Name.Height
        If wH1 < txtParts_Code.Height Then wH1 = txtParts_Code.Height
        If wH1 < txtItem_Code.Height Then wH1 = txtItem_Code.Height

        wH2 = txtParts_Name.Height
        If wH2 < txtDrawing_No.Height Then wH2 = txtDrawing_No.Height
        If wH2 < txtUnit.Height Then wH2 = txtUnit.Height
        If wH2 < txtFinishedPlan.Height Then wH2 = txtFinishedPlan.Height

        ' wH is the tallest of the section itself and the boxes that span both lines; txtItem_Code
        ' counts here as well as in wH1.
        wH = Detail.Height
        If wH < txtItem_Code.Height Then wH = txtItem_Code.Height
        If wH < txtCost_Code.Height Then wH = txtCost_Code.Height
        If wH < txtRemarks.Height Then wH = txtRemarks.Height

        ' The two lines are stretched only when they fall short of the row. Equal lines split the
        ' row in half, so 0.2 and 0.2 in a 0.6 row become 0.3 each. Otherwise the taller line
        ' keeps its height and the shorter takes the rest, so 0.2 over 0.3 in a 0.8 row gives wH1
        ' = 0.5. If the lines already meet or exceed wH, nothing changes.
        If wH1 + wH2 < wH Then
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


        txtComment.Height = wH
        txtItem_Code.Height = wH
        txtCost_Code.Height = wH
        txtRemarks.Height = wH

        txtEquipment.Height = wH1
        txtEquipment_Name.Height = wH1
        txtParts_Code.Height = wH1
        txtTMSA.Height = wH1
        txtWork.Height = wH1
        txtONHND.Height = wH1
        txtREQD_ORDR.Height = wH1
        ' txtItem_Code was just set to wH above; this later assignment wins, so it ends at the
        ' first-line height wH1.
        txtItem_Code.Height = wH1

        ' Inside the With, .Top and .Height apply to txtParts; setting each second-line Top to wH1
        ' places that line directly under the first.
        With txtParts
            .Top = wH1
            txtParts_Name.Top = wH1
            txtDrawing_No.Top = wH1
            txtUnit.Top = wH1
            txtSpare.Top = wH1
            txtONODR.Top = wH1
            txtORDR_ASSESS.Top = wH1
            txtFinishedPlan.Top = wH1

            .Height = wH2
            txtParts_Name.Height = wH2
            txtDrawing_No.Height = wH2
            txtUnit.Height = wH2
            txtSpare.Height = wH2
            txtONODR.Height = wH2
            txtORDR_ASSESS.Height = wH2
            txtFinishedPlan.Height = wH2
        End With


    End Sub

    ''' <summary>
    ''' Empty handler for the page header's Format event.
    ''' </summary>
    Private Sub PageHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageHeader.Format
        '===================================================================
        ' 処理概要 : ページヘッダーフォーマット
        ' 注      : なし
        ' 返り値   : なし
        ' 機能説明 : 
        ' 備考     : なし
        ' 特記事項 : なし
        '===================================================================
    End Sub

End Class
