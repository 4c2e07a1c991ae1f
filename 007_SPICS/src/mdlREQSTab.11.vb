Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Module mdlREQSTab

    ' 要求画面部品リストの表示モード（setREQSPartsList の p_Mode 1:部品リスト 2,3:要求部品）
    Public gREQSDispMode As Integer
    ' ORDER_History をバッファに読込済みか（setREQSPartsList が False に戻す）
    Public cmnORDERHistoryGet As Boolean

    '---------------------------------------------------------------------
    '   【REQS】発注管理タブの待機画面を作成する（setCSMDTab の発注版）
    '   戻 り 値:   void
    '---------------------------------------------------------------------
    Public Sub setREQSTab()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Only the ship-side system (SystemMode.SP) builds this tab; in every other mode the
        ' method logs and returns before touching any control, so none of the labels, combo data
        ' or list below are set there.
        If glbAppInfo.SYSMODE <> SystemMode.SP Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return
        End If

        With frmMain_DALTETEC
            '船名
            .lblREQSSHIP.Text = makeShipTitle(1)
            'コード番号の選択肢
            Call setPoComboData()
            '受領日
            .dtpREQSDelvDateFrom.CustomFormat = glbAppOpt.strDATE_FMT
            .dtpREQSDelvDateTo.CustomFormat = glbAppOpt.strDATE_FMT
            ' The date pickers take CustomFormat and the masked boxes take Mask from the same
            ' option object, so both forms of the delivery date follow the layout chosen in the
            ' application options.
            .dtptREQSDelvDateFrom.Mask = glbAppOpt.strDATE_MSK
            .dtptREQSDelvDateTo.Mask = glbAppOpt.strDATE_MSK
            '在庫数の種類
            .sprREQS.Sheets(0).ColumnHeader.Cells(0, REQSClm.STD).Text = getControlValue("CONTROL_VAL2")

            '日本語モード
            If glbAppInfo.LANG = eLANG.JP Then
                ' Japanese captions are applied only when LANG is JP; in any other language the
                ' captions already on the controls stay as they are.
                Call setJText(.lblREQSTitle, "- 要求部品リスト -", True, 0.0F)
                Call setJText(.btnREQSMenu, "メニュー", True, 0.0F)
                Call setJText(.btnREQSPreview, "プレビュー", True, 0.0F)
                Call setJText(.btnREQSPrint, "印刷", True, 0.0F)
                Call setJText(.btnREQSSelNo, "要求番号選択", True, 0.0F)
                Call setJText(.btnREQSSelREQD, "要求部品の選択", True, 0.0F)
                Call setJText(.btnREQSInputOrder, "要求数の入力", True, 0.0F)
                Call setJText(.btnREQSComplete, "完了", True, 0.0F)
                Call setJText(.btnREQSDetail, "部品データ詳細", True, 0.0F)
                Call setJText(.btnREQSModify, "修正", True, 0.0F)
                Call setJText(.btnREQSAppend, "追加", True, 0.0F)
                Call setJText(.btnREQSDelete, "削除", True, 0.0F)
                Call setJText(.btnREQSSearch, "コード検索", True, 0.0F)
                Call setJText(.btnREQSFilter, "フィルタ", True, 0.0F)
                Call setJText(.lblREQSCodeNo, "コード番号", True, 0.0F)
                Call setJText(.lblREQSNo, "要求番号", True, 0.0F)
                Call setJText(.lblREQSRemark, "備考", True, 0.0F)
                Call setJText(.optREQSUrgent, "緊急", True, 0.0F)
                Call setJText(.optREQSRoutine, "常時", True, 0.0F)
                Call setJText(.chkREQSDockUse, "ドック使用", True, 0.0F)
                Call setJText(.lblPartsDelvDate, "受領日", True, 0.0F)
                Call setJText(.lblREQSDelivPort, "受領港", True, 0.0F)
                Call setJText(.lblREQSMadeOn, "作成日", True, 0.0F)
                Call setJText(.lblREQSMadeBy, "作成者", True, 0.0F)
                Call setJText(.lblREQSAssessOn, "査定日", True, 0.0F)
                Call setJText(.lblREQSAssessBy, "査定者", True, 0.0F)
                Call setJText(.grpREQSView, "ビュー", True, 0.0F)
                Call setJText(.optREQSAll, "全て", True, 0.0F)
                Call setJText(.optREQSST, "在庫不足", True, 0.0F)
                Call setJText(.optREQSCSMD, "消費部品", True, 0.0F)
            End If
        End With

        ' The header and rows are loaded before setColumnWidth runs for the REQS display, so the
        ' widths are applied to the filled sheet.
        Call setREQSParts()     'ヘッダ、データ初期表示

        'スプレッドの幅を設定する
        Call setColumnWidth(DispNo.REQS, 1, False)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    '   ヘッダーデータと要求部品リストの表示（setCSMDDisp の発注版）
    '   glbCallFromWorkFlow : 0:タブ 31:メニュー(発注シート作成) 32:要求数の入力
    '                         34:要求部品の選択 36:完了後 41:査定結果の確認
    '---------------------------------------------------------------------
    Public Sub setREQSParts()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim mode As Integer
        Dim lngOID As Long

        ' The flag stays True for the whole refill and is cleared only at the end of this method,
        ' together with glbCallFromWorkFlow.
        glbSkipEvnt = True

        ' A PMS hand-over (Mode "2") takes priority over glbCallFromWorkFlow; Mode is set back to
        ' "0" below and the workflow code to 0 at the end, so this path runs once per hand-over.
        If glbPmsToSpics.Mode = "2" Then
            '-----------------------------------------------------------------------
            ' PMSから連携されてきた場合（PMS の消耗部品リストから発注リストを作成する）
            '-----------------------------------------------------------------------
            Call makeNewREQSPmsToSpics()
            ' 作成した最新の発注リストを表示する
            glbORDERListId = 0
            glbREQSHistorySortType = 1
            mode = getAndMakeORDERDetail()
            ' Copied after getAndMakeORDERDetail so it keeps whatever list id that call left in
            ' glbORDERListId; the request was id 0 with sort type 1, as for the newest list.
            glbPMS_ORDERListId = glbORDERListId

            ' 画面を表示する
            frmMain_DALTETEC.WindowState = System.Windows.Forms.FormWindowState.Maximized
            frmMain_DALTETEC.Activate()

            glbPmsToSpics.Mode = "0"
        Else
            Select Case glbCallFromWorkFlow
                Case UiCntrl.RelUICall.REQS_ODER
                    ' 作成中（Status=False）の発注リストが無ければ新規作成する
                    If checkOrderListStatusOff(lngOID) = False Then
                        Call appendORDERList()
                        Call checkOrderListStatusOff(lngOID)
                    End If
                    glbORDERListId = lngOID
                    mode = getAndMakeORDERDetail()
                Case UiCntrl.RelUICall.REORDER
                    ' These two cases pick the screen mode directly without calling
                    ' getAndMakeORDERDetail: REORDER opens quantity input (4), and the literal 34,
                    ' the parts selection from the header list, opens the selection view (3).
                    mode = 4
                Case 34
                    mode = 3
                Case UiCntrl.RelUICall.CHECK_ACCSESS
                    ' 完了済みの最新の発注リスト
                    glbORDERListId = 0
                    ' Id 0 with sort type 2 asks getAndMakeORDERDetail for the newest completed
                    ' list, unlike the PMS path above, which uses sort type 1.
                    glbREQSHistorySortType = 2
                    mode = getAndMakeORDERDetail()
                Case Else
                    mode = getAndMakeORDERDetail()
            End Select
        End If

        ' Worked example: glbCallFromWorkFlow 34 gives mode 3, so the sheet gets input flow 1,
        ' display 1, parts list mode 1 and list mode 0; modes 0, 1 and 2 from
        ' getAndMakeORDERDetail all land in Case Else.
        Select Case mode
            Case 3
                '要求部品の選択（部品リストにチェック欄）
                Call setREQSInputFrowMode(1)
                Call setREQSDispMode(1)
                Call setREQSPartsList(1)
                Call setREQSPatsListMode(0)
            Case 4
                '要求数の入力
                Call setREQSInputFrowMode(2)
                Call setREQSDispMode(2)
                Call setREQSPartsList(2)
                Call setREQSPatsListMode(1)
            Case Else
                '0:データ無し 1:完了 2:査定済み（閲覧）
                Call setREQSInputFrowMode(0)
                Call setREQSDispMode(0)
                ' Case Else still shows the requested parts (list mode 2), with input flow and
                ' display set to 0.
                Call setREQSPartsList(2)
                Call setREQSPatsListMode(0)
        End Select

        ' Clearing the caller code means the next call, for example from the tab itself, falls to
        ' Case Else unless a caller sets it again.
        glbCallFromWorkFlow = 0
        glbSkipEvnt = False

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    '   要求部品の選択チェック（0列）の切替
    '   チェック無し→チェックして ORDER_History に追加、チェック有り→外して削除
    '---------------------------------------------------------------------
    Public Sub selectREQS(ByVal p_Row As Long)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim lngORDER_History_ID As Long
        Dim lngPID As Long
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String

        With frmMain_DALTETEC.sprREQS.Sheets(0)
            ' The parts id is read before the toggle; column 0 holds the check, and a Null cell
            ' reads as 0, which counts as unchecked.
            lngPID = NULLToZERO(.GetValue(p_Row, REQSClm.PARTS_Master_ID))
            If Not CBool(NULLToZERO(.GetValue(p_Row, 0))) Then
                .SetValue(p_Row, 0, True)
                lngORDER_History_ID = NULLToZERO(.GetValue(p_Row, REQSClm.ORDER_History_ID))
                ' The row's current history id is passed in and the value after the call is
                ' written back, so a later uncheck deletes that same ORDER_History record.
                Call appendORDERHistory(lngORDER_History_ID, lngPID)
                .SetValue(p_Row, REQSClm.ORDER_History_ID, lngORDER_History_ID)
            Else
                .SetValue(p_Row, 0, False)
                ' Unchecking also zeroes the order quantity entered in the row.
                .SetValue(p_Row, REQSClm.ORDR, 0)
                lngORDER_History_ID = NULLToZERO(.GetValue(p_Row, REQSClm.ORDER_History_ID))

                strSQL = "DELETE FROM ORDER_History "
                ' The delete is limited to the current company, ship and department. With
                ' INIT_DEPT 0 the Replace turns DEPT_CODE='E' into DEPT_CODE<>'E', matching every
                ' department code other than E.
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND ORDER_History_ID=" & lngORDER_History_ID & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If

                cnn = openDatabase(glbCNN_SHPDB)
                Call setCommandObj(cmd, cnn, strSQL)
                ' A failed delete is only logged; the connection is still closed and the row's
                ' history id still reset below.
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                End Try
                Call closeDatabase(cnn)
                Call subDispose(cmd)
                ' With the id cleared, checking the row again passes 0 to appendORDERHistory
                ' instead of the deleted id.
                .SetValue(p_Row, REQSClm.ORDER_History_ID, 0)
            End If
        End With

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

End Module
