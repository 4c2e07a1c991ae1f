' Sets the Japanese captions for the HQS main menu tab, exports the parts and history grids to
' Excel, and handles order selection on the delivery tab. The caption routine writes text straight
' into the Spread column headers and passes each control through setJText with the same arguments.
' Each Excel button picks a file name from whichever radio option is checked and hands the grid
' and name to mdlExcelFunction. The delivery handler stores a delivery list id in glbDELIVListId,
' matches the order to an entry in the requisition combo, and only then reloads the parts list.
' CheckUndeliveredOrders shows a single warning when getUnorders returns rows.
#Region "Imports"

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports SPICS.GridSetup

Imports System.Drawing.Printing
Imports commonClassLibrary
Imports log4net

#End Region

Partial Public Class frmMain_HQS
    Inherits System.Windows.Forms.Form

#Region "Language Menu Tab"

    ''' <summary>
    ''' Replaces the captions on the ship list, import/export history grid, view and department
    ''' options, ship management buttons and every menu group with Japanese text, and logs a trace
    ''' line on entry and exit.
    ''' </summary>
    Private Sub setJpLangMenuTabHQS()
        log.DebugFormat("[TRACE] BEGIN : {0}",
            System.Reflection.MethodBase.GetCurrentMethod().Name)

        '****************************************************************************
        ' Top Section : label describing the use of the current menu screen
        '****************************************************************************
        lblMenuNote.Text = "　　　が、この欄にある場合は、ここをクリックして不足している在庫部品リストを表示してください。"

        '****************************************************************************
        ' Tab 0 : Upper Section : Header of ship list
        '****************************************************************************

        With sprSHIP.Sheets(0).ColumnHeader
            .Cells(0, 1).Text = "船名"
            .Cells(0, 2).Text = "コード"
            .Cells(0, 3).Text = "就航日"
            ' Columns 5 and 6 receive only a Note on the header cell, so any header text they
            ' already have is left unchanged.
            .Cells(0, 5).Note = "インポートデータ受信通知"
            .Cells(0, 6).Note = "サプライヤインポートデータ受信通知"
        End With

        '****************************************************************************
        ' Tab 0 : Lower Section : Import / Export History
        '****************************************************************************
        setJText(grpIMPEXPH, "インポートとエクスポートの履歴", True, 0.0F)
        ' The history header has two rows: row 0 holds the group titles (data date, order period,
        ' receipt period) and row 1 holds the sub-columns beneath them, such as import/export or
        ' start/end dates.
        With sprIMPEXPH.Sheets(0).ColumnHeader
            .Cells(0, 0).Text = "データ入出力日"
            .Cells(1, 0).Text = "インポート"
            .Cells(1, 1).Text = "エクスポート"
            .Cells(0, 2).Text = "発注期間"
            .Cells(1, 2).Text = "開始日"
            .Cells(1, 3).Text = "終了日"
            .Cells(0, 4).Text = "受領期間"
            .Cells(1, 4).Text = "開始日"
            .Cells(1, 5).Text = "終了日"
            ' vbCrLf splits these short half-width captions over two lines so they fit narrow
            ' columns 6 and 7.
            .Cells(0, 6).Text = "ﾏｽﾀｰ" & vbCrLf & "ﾃﾞｰﾀ"
            .Cells(0, 7).Text = "送信" & vbCrLf & "ｽﾃｰﾀｽ"
        End With

        setJText(lblSHIPView, "ビュー", True, 0.0F)
        setJText(rbtnSHIPdisp1, "全て", True, 0.0F)
        setJText(rbtnSHIPdisp2, "選択", True, 0.0F)

        setJText(grpDEPT, "所掌区分", True, 0.0F)
        setJText(optDeptDECK, "甲板部", True, 0.0F)
        setJText(optDeptENG, "機関部", True, 0.0F)
        setJText(btnMenuPRT, "印刷", True, 0.0F)
        setJText(btnMenuPrv, "プレビュー", True, 0.0F)
        setJText(btnUpload, "アップロード", True, 0.0F)
        setJText(btnEnd, "終了", True, 0.0F)

        '****************************************************************************
        ' Tab 0 : Right Section : Ship Management
        '****************************************************************************
        setJText(lblShip, "船舶", True, 0.0F)
        setJText(btnShipModify, "修正", True, 0.0F)
        setJText(btnShipAppend, "追加", True, 0.0F)
        setJText(btnShipDelete, "削除", True, 0.0F)

        '****************************************************************************
        ' Tab 1 : Right Section : Menus available when Requisition data is received
        '****************************************************************************
        setJText(grpMenu5, "要求データ受信時", True, 0.0F)
        setJText(btnImportREQS, "データのインポート", True, 0.0F)
        setJText(btnInpuAssessQty, "査定数の入力", True, 0.0F)
        setJText(btnRqstQuot, "見積り依頼", True, 0.0F)
        setJText(btnMakeOrderSheet, "注文書の作成", True, 0.0F)
        setJText(btnExportREQS, "データのエクスポート", True, 0.0F)
        setJText(lblAddOParts, "発注パーツ追加", True, 0.0F)
        setJText(btnAddTemp, "一時パーツ", True, 0.0F)
        setJText(btnMasterSelect, "マスター選択", True, 0.0F)
        '****************************************************************************
        ' Tab 1 : Right Section : Menus available when Delivery Receipt data is received
        '****************************************************************************
        setJText(grpMenu4, "受領データ受信時", True, 0.0F)
        setJText(btnImportDELIV, "データのインポート", True, 0.0F)
        setJText(btnReviewDELIV, "納入リストの確認・参照", True, 0.0F)

        setJText(grpMenu3, "年次報告書受信時", True, 0.0F)
        setJText(btnImportARPT, "データのインポート", True, 0.0F)
        setJText(btnReviewARPT, "年次報告書の参照", True, 0.0F)

        '****************************************************************************
        ' Tab 3 : Right Section : Lower : Menus available regardless of Data reception
        '****************************************************************************
        setJText(grpMenu6, "補助機能", True, 0.0F)
        setJText(btnReviewParts, "部品リストの確認・参照", True, 0.0F)
        setJText(btnUpdateMaster, "マスターデータの確認/更新", True, 0.0F)
        setJText(btnReviewHistory, "履歴参照", True, 0.0F)
        setJText(btnPASSWD, "パスワードの変更", True, 0.0F)
        setJText(btnCTRL, "オプション項目の設定", True, 0.0F)
        setJText(btnBackupRestore, "データベースのバックアップと復元", True, 0.0F)
        log.DebugFormat("[TRACE] END : {0}",
            System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub


#End Region

#Region "Export Section"

    ''' <summary>
    ''' The base file name depends on which parts option is checked: all parts gives AllPartsList
    ''' and undelivered gives UndeliveredPartsList. If neither is checked, the handler returns and
    ''' nothing is exported.
    ''' </summary>
    Private Sub btnExcel_Click(sender As System.Object, e As System.EventArgs) Handles btnExcel.Click
        Dim xlsFileName As String

        If optPartsAll.Checked = True Then
            xlsFileName = "AllPartsList"
        ElseIf optPartsUndlv.Checked = True Then
            xlsFileName = "UndeliveredPartsList"
        Else
            Exit Sub
        End If

        Call mdlExcelFunction.ExportParts(sprParts, xlsFileName)
    End Sub

    ''' <summary>
    ''' Follows the same pattern for the history grid, choosing OrderHistory or DeliveredHistory
    ''' from the checked option and exporting nothing if neither is checked.
    ''' </summary>
    Private Sub btnHISTORYExcel_Click(sender As System.Object, e As System.EventArgs) Handles btnHISTORYExcel.Click
        Dim xlsFileName As String

        If optHISTORYReqs.Checked = True Then
            xlsFileName = "OrderHistory"
        ElseIf optHISTORYDeliv.Checked = True Then
            xlsFileName = "DeliveredHistory"
        Else
            Exit Sub
        End If

        Call mdlExcelFunction.ExportHistory(sprHISTORY, xlsFileName)

    End Sub

#End Region

#Region "Delivery Section"

    ''' <summary>
    ''' Runs when the order-number dropdown closes. It records the delivery list id, selects the
    ''' matching requisition, and only after that match refreshes the delivery parts list and input
    ''' mode.
    ''' </summary>
    Private Sub cmbDELIVOrderNo_DropDownClosed(sender As Object, e As EventArgs) _
        Handles cmbDELIVOrderNo.DropDownClosed
        Dim isReqsFound As Boolean
        Dim orderNo As mdlDELIVTab.OrderNoList

        'Define 発注 and 要求 Number become same
        isReqsFound = False

        ' SelectedIndex is -1 when no item is chosen, for example when the dropdown closes without
        ' a pick, so there is no order to process.
        If cmbDELIVOrderNo.SelectedIndex = -1 Then Exit Sub
        orderNo = CType(cmbDELIVOrderNo.SelectedItem, mdlDELIVTab.OrderNoList)
        With orderNo
            Dim Listid As List(Of Long)
            Listid = mdlDELIVTab.getDelivListIdByOrderNo(.Requisition_No)
            ' Only the first id returned is kept. If the list is empty, glbDELIVListId keeps
            ' whatever value it held before.
            If Listid.Count > 0 Then
                glbDELIVListId = Listid.First()
            End If

            'Confirm are and compare difference between REQS and DELIV No
            For Each objRowView As DataRowView In cmbDELIVREQSNo.Items
                With objRowView
                    If .Item("Requisition_No") = orderNo.Requisition_No Then
                        cmbDELIVREQSNo.SelectedIndex = cmbDELIVREQSNo.Items.IndexOf(objRowView)
                        isReqsFound = True
                        Exit For
                    End If
                End With
            Next

            '　There is no 要求番号
            If isReqsFound = False Then
                glbMSG = setIfLangText(
                    "No receipt history was found that corresponds to the purchase order number.",
                    "発注番号に該当する受領履歴が見つかりません。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}",
                    glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE,
                    MessageBoxButtons.OK, MessageBoxIcon.Warning,
                    CType(-1, MessageBoxDefaultButton))
                ' Clearing the order selection keeps an order that has no receipt history from
                ' staying visible. The early exit skips the parts-list refresh, so the grid keeps
                ' its previous contents.
                cmbDELIVOrderNo.SelectedIndex = -1
                Exit Sub
            End If

            ' These calls run only after a matching requisition has been selected and
            ' glbDELIVListId has been set.
            Call SetDELIVPartsList(2)
            Call setDELIVInputFrowMode(0)

        End With

    End Sub

    ''' <summary>
    ''' Warns the user once when parts are still unordered, rather than listing them.
    ''' </summary>
    Private Sub CheckUndeliveredOrders()
        Dim undeliveredOrders As List(Of HistoryObject)

        ' The check is skipped when SYSMODE is 0 or the notification setting is zero or negative.
        ' For example, a setting of 0 turns the warning off, while a setting of 3 leads to
        ' getUnorders(3).
        If (glbAppInfo.SYSMODE = 0 Or
            glbAppOpt.valUnorderNotification <= 0) Then Exit Sub


        undeliveredOrders = getUnorders(glbAppOpt.valUnorderNotification)
        ' With no matching history objects, the method returns without showing any message.
        If undeliveredOrders.Count < 1 Then Exit Sub

        glbMSG = setIfLangText("Some parts have not been orderd." & vbCrLf & "Please check it on order screen.",
                               "注文が完了していないパーツがあります。" & vbCrLf & "注文画面にてご確認ください。")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}",
            glbMSG)
        gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE,
                            MessageBoxButtons.OK, MessageBoxIcon.Warning,
                            CType(-1, MessageBoxDefaultButton))


    End Sub

#End Region

End Class
