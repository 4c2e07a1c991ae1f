' Drives the parts detail dialog: it loads one part into the fields, switches between view, modify
' (mode 1) and append (mode 2) through cmnPartsEditMode and setEditOn/setEditOff, and saves,
' cancels, deletes, browses or prints that part. The list grid the dialog follows is picked from
' glbAppInfo.SYSMODE (0 uses frmMain_DALTETEC, otherwise frmMain_HQS), the selected main tab and,
' on the order tab, the selected sub-tab. Previous, Next, Save and Cancel move or read that grid's
' active row and then call setPartsDetail to refill the fields. m_SkipEvent is raised around
' setPartsDetail in Load, Previous and Next. Load must succeed in setPartsDetail before Shown can
' switch into modify or append, and in SYSMODE 0 a save also syncs an attachment folder under
' glbImagePATH.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports FarPoint.Win
Imports log4net

''' <summary>
''' 部品明細画面
''' </summary>
''' <remarks></remarks>
Partial Public Class frmPartsDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ロードイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmPartsDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The order of steps matters: the image folder check and the combo data load run before
        ' setPartsDetail fills the fields, and view mode is applied only after a part was found.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)


        'イメージファイル格納用フォルダチェック
        Call createImageFolder()

        ' SYSMODE 1 hides all four attachment controls, so the attachment list is neither shown
        ' nor edited there; btnSave_Click only syncs attachment files in SYSMODE 0.
        If glbAppInfo.SYSMODE = 1 Then
            'スペック用
            btnAttachAdd.Visible = False
            btnAttachDel.Visible = False
            clbAttachFile.Visible = False
            lblAttachment.Visible = False
        End If

        'フォーム起動時の値を設定しておく
        cmbEquipCode.MaxLength = glbEquipLen
        txtPartsCode.MaxLength = cnstItemLen
        If glbPartsCodeType = 1 Then
            txtPartsCode.Width = 55
            txtPartsCode.CharacterCasing = CharacterCasing.Upper
        End If

        'ｺﾝﾎﾞﾎﾞｯｸｽのﾃﾞｰﾀ設定
        Call setComboData()

        'イベントフック削除
        m_SkipEvent = True

        '入力項目の初期化
        'フォーム起動時には、「指定部品コード」を入力して画面表示をしてもらった状態で起動する。
        '該当するパーツが見つからなければ起動しない
        If Not setPartsDetail() Then
            ' No matching part: the dialog returns Cancel and closes itself from Load, before any
            ' view or edit mode is applied.
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Me.Close()
            Exit Sub
        End If

        'イベントフック追加
        m_SkipEvent = False

        '編集不可にする
        Call setEditOff()

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)
    End Sub

    ''' <summary>
    ''' 表示後
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmPartsDetail_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)

        ' glbPartsOpenMode lets the caller open the dialog straight into editing by clicking
        ' Modify (1) or Append (2) in code once the form is shown; any other value leaves it in
        ' view mode.
        Select Case glbPartsOpenMode
            Case 1          '変更
                btnModify.PerformClick()
            Case 2          '追加
                btnAppend.PerformClick()
            Case Else       'NOP

        End Select

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)
    End Sub

    ''' <summary>
    ''' 閉じたあとのイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmPartsDetail_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        '明示的なDisposeが必要なオブジェクトを解放する
        Call subDispose(cmbDT1)
        Call subDispose(cmbDT2)
        Call subDispose(cmbDT3)
        Call subDispose(cmbDT4)
        Call subDispose(cmbDT5)
        Call subDispose(cmbDT6)

        ' The form disposes itself right after it closes, following the six cmbDT combos, so an
        ' instance must not be shown again once closed.
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' 終了
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Close always reports Cancel, even if a save succeeded earlier while the dialog was open.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' 追加
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAppend_Click(sender As Object, e As EventArgs) Handles btnAppend.Click
        ' Mode 2 marks append; btnSave_Click relies on it to take orgEquipCode and orgPartsCode
        ' from the newly entered codes.
        cmnPartsEditMode = 2

        '入力項目の初期化
        Call setPartsDetail_Append()

        '編集可にする
        Call setEditOn()
    End Sub

    ''' <summary>
    ''' 変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnModify_Click(sender As Object, e As EventArgs) Handles btnModify.Click
        ' Mode 1 marks modify; in SYSMODE 0, Previous and Next save automatically only in this
        ' mode.
        cmnPartsEditMode = 1

        '編集可にする
        Call setEditOn()

        ' Outside SYSMODE 0 focus goes to cmbTMSA1 if enabled, else to txtSTD if writable, and to
        ' neither when both are locked; in SYSMODE 0 the equipment code combo always gets focus.
        If glbAppInfo.SYSMODE <> 0 Then
            '初期カーソル指定

            If cmbTMSA1.Enabled Then
                cmbTMSA1.Focus()

            ElseIf Not txtSTD.ReadOnly Then
                txtSTD.Focus()

            End If
        Else
            cmbEquipCode.Focus()
        End If

    End Sub

    ''' <summary>
    ''' 保存イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Validates and saves, syncs attachment files in SYSMODE 0 only, returns to view mode,
        ' then finds the saved part in the active list grid and updates the status counter.
        Dim row As Integer
        Dim Spr As FarPoint.Win.Spread.FpSpread
        Dim k As Integer
        Dim kensaku As Integer
        Dim foundRow As Integer
        Dim foundCol As Integer
        Dim activeRow As Integer
        Dim strTabName As String

        'OPTION_FLAG19=1の場合、SHIP(TMSA=999)については、在庫数＝0の場合のみ登録可能
        If getOptionValue("OPTION_FLAG19") = "1" AndAlso cmbEquipCode.SelectedValue.Substring(0, 3) = "999" AndAlso CDbl(txtONHND.Text) <> 0 Then
            glbMSG = setIfLangText("Stock quantity cannot be registered as anything other than 0.",
                                        "在庫数は0以外登録できません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' In append mode the folder key is built from the new entries; in modify mode orgEquipCode
        ' and orgPartsCode keep the values they already held, so the attachment folder follows
        ' those codes rather than the edited fields.
        If cmnPartsEditMode = 2 Then
            'YOJ->YOH対応ためorgEquipCodeに当初のTMSA値を残す
            GetOrgEquipCode(CStr(cmbEquipCode.SelectedValue), orgEquipCode)
            'YOJ->YOH対応ためorgPartsCodeに当初の部品ｺｰﾄﾞ値を残す
            orgPartsCode = getFormatPartsCode(getPartsCodeValue(txtPartsCode.Text))
        End If
        ' Nothing below runs unless both the check and the save succeed; on failure the dialog
        ' stays in its current edit mode.
        If checkPartsEdit() Then
            If SaveParts() Then
                Dim strDept As String
                ' INIT_DEPT 0 maps to Deck and any other value to Engine; the word becomes the
                ' last part of the attachment folder name.
                If glbAppInfo.INIT_DEPT = 0 Then
                    strDept = "Deck"
                Else
                    strDept = "Engine"
                End If
                If glbAppInfo.SYSMODE = 0 Then
                    Dim strEquipCode As String = orgEquipCode
                    Dim strPartsCode As String = orgPartsCode
                    ' The folder name joins equipment code, parts code and department with no
                    ' separator, e.g. equipment A01, part 123 and Deck give
                    ' glbImagePATH\A01123Deck.
                    If Not System.IO.Directory.Exists(glbImagePATH & "\" & strEquipCode & strPartsCode & strDept) Then
                        System.IO.Directory.CreateDirectory(glbImagePATH & "\" & strEquipCode & strPartsCode & strDept)
                    End If

                    Dim files() As String = System.IO.Directory.GetFiles(glbImagePATH & "\" & strEquipCode & strPartsCode & strDept, "*.*")
                    ' attachfile maps each list item's Tag to its checked state; an item named
                    ' like the list file glbAttachFileList is never added.
                    Dim attachfile As New Hashtable
                    For Each item As ListViewItem In clbAttachFile.Items
                        If System.IO.Path.GetFileName(CType(item.Tag, String)) <> glbAttachFileList Then
                            attachfile(item.Tag) = item.Checked
                        End If
                    Next
                    ' A folder file is deleted when its bare name is not a key of attachfile, so
                    ' an attachment removed from the list also leaves the disk; the list file
                    ' itself is kept. A Tag holding a full path never equals a bare name, so only
                    ' bare-name keys protect a file here.
                    For Each inlist As String In files
                        If System.IO.Path.GetFileName(inlist) <> glbAttachFileList AndAlso Not attachfile.ContainsKey(System.IO.Path.GetFileName(inlist)) Then
                            System.IO.File.Delete(inlist)
                        End If
                    Next
                    ' The serialize/deserialize round trip yields a separate table, so keys can be
                    ' rewritten in imshashtable while attachfile.Keys is enumerated; changing
                    ' attachfile inside that loop would throw.
                    Dim imshashtable As Hashtable = Deserialize(Of Hashtable)(Serialize(attachfile))

                    For Each allitems As String In attachfile.Keys
                        ' Only files not yet in the folder are copied from their Tag path, and
                        ' their entry is rekeyed to the bare name with the same checked value,
                        ' e.g. C:\tmp\a.jpg becomes a.jpg; entries already present keep their key.
                        Dim savename As String = glbImagePATH & "\" & strEquipCode & strPartsCode & strDept & "\" & System.IO.Path.GetFileName(allitems)
                        If Not System.IO.File.Exists(savename) Then
                            System.IO.File.Copy(allitems, savename, True)

                            Dim val As Object = attachfile.Item(allitems)
                            imshashtable.Remove(allitems)
                            imshashtable.Add(System.IO.Path.GetFileName(allitems), val)
                        End If
                    Next
                    ' The resulting name-to-checked table is written as the list file inside the
                    ' same folder, replacing the previous list.
                    Call WriteHashTable(glbImagePATH & "\" & strEquipCode & strPartsCode & strDept & "\" & glbAttachFileList, imshashtable)

                End If
                '編集不可にする
                cmnPartsEditMode = 0
                Call setEditOff()
                Spr = Nothing
                If glbAppInfo.SYSMODE = 0 Then
                    strTabName = frmMain_DALTETEC.tabMain.SelectedTab.Name

                    ' k and kensaku are the grid columns holding the equipment code and the parts
                    ' code: 1 and 2 for most lists, 0 and 1 for the annual report and history
                    ' lists.
                    If strTabName = S_Tab.Parts Then
                        Spr = frmMain_DALTETEC.sprParts
                        k = 1
                        kensaku = 2

                    ElseIf strTabName = S_Tab.CSMD Then
                        Spr = frmMain_DALTETEC.sprCSMD
                        k = 1
                        kensaku = 2

                    ElseIf strTabName = S_Tab.REQS Then
                        Spr = frmMain_DALTETEC.sprREQS
                        k = 1
                        kensaku = 2

                    ElseIf strTabName = S_Tab.ARPT Then
                        Spr = frmMain_DALTETEC.sprAnnualRep
                        k = 0
                        kensaku = 1
                    End If
                Else
                    '一覧内容を選択行の内容に応じて更新
                    strTabName = frmMain_HQS.tabMain.SelectedTab.Name

                    If strTabName = S_Tab.ORDR Then
                        ' On the order tab the sub-tab index picks the grid; an index outside 0 to
                        ' 2 picks none.
                        Select Case frmMain_HQS.tabORDER.SelectedIndex
                            Case 0
                                Spr = frmMain_HQS.sprORDERAssess
                                k = 1
                                kensaku = 2

                            Case 1
                                Spr = frmMain_HQS.sprORDERQuotation
                                k = 1
                                kensaku = 2

                            Case 2
                                Spr = frmMain_HQS.sprORDEROrder
                                k = 1
                                kensaku = 2

                            Case Else
                                Exit Select
                        End Select
                    ElseIf strTabName = S_Tab.DELIV Then
                        Spr = frmMain_HQS.sprDELIV
                        k = 1
                        kensaku = 2

                    ElseIf strTabName = S_Tab.Parts Then
                        Spr = frmMain_HQS.sprParts
                        k = 1
                        kensaku = 2

                    ElseIf strTabName = S_Tab.History Then
                        Spr = frmMain_HQS.sprHISTORY
                        k = 0
                        kensaku = 1

                    ElseIf strTabName = S_Tab.ARPT Then
                        Spr = frmMain_HQS.sprAnnualRep
                        k = 0
                        kensaku = 1

                    End If
                End If

                With Spr.Sheets(0)
                    ' row holds the row count, so row - 1 is the last row searched; activeRow
                    ' records the row active before the save for the comparison below.
                    row = Spr.Sheets(0).RowCount
                    activeRow = Spr.Sheets(0).ActiveRowIndex

                    ' The parts code search starts at the row where the equipment code matched, so
                    ' the first row at or below it holding the parts code becomes active. Example:
                    ' equipment found at row 4 and parts code at row 6 makes row 6 active.
                    Spr.Search(0, CStr(cmbEquipCode.SelectedValue), True, True, False, False, False, False, 0, k, row - 1, k, foundRow, foundCol)
                    Spr.Search(0, txtPartsCode.Text, True, True, False, False, False, False, foundRow, kensaku, row - 1, kensaku, foundRow, foundCol)

                    .ActiveRowIndex = foundRow

                    Spr.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Left)

                    If glbAppInfo.SYSMODE = 0 Then
                        ' The status counter is one-based: active index 5 of 20 rows shows "6 /
                        ' 20".
                        frmMain_DALTETEC.stsDBSIZE.Text = (Spr.Sheets(0).ActiveRowIndex + 1).ToString & " / " & Spr.Sheets(0).RowCount.ToString
                        frmMain_DALTETEC.StatusStrip1.Refresh()
                    Else
                        frmMain_HQS.stsDBSIZE.Text = (Spr.Sheets(0).ActiveRowIndex + 1).ToString & " / " & Spr.Sheets(0).RowCount.ToString
                        frmMain_HQS.StatusStrip1.Refresh()
                    End If

                    '再表示
                    If activeRow <> foundRow Then
                        ' The fields are refilled only when the saved part sits on a different row
                        ' than the one active before the save.
                        Call setPartsDetail()
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' キャンセル
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' Cancel chooses the grid by the same mode and tab rules as Save and getActiveSpread.
        Dim Spr As FarPoint.Win.Spread.FpSpread = Nothing
        Dim strTabName As String

        If glbAppInfo.SYSMODE = 0 Then
            strTabName = frmMain_DALTETEC.tabMain.SelectedTab.Name

            If strTabName = S_Tab.Parts Then
                Spr = frmMain_DALTETEC.sprParts

            ElseIf strTabName = S_Tab.CSMD Then
                Spr = frmMain_DALTETEC.sprCSMD

            ElseIf strTabName = S_Tab.REQS Then
                Spr = frmMain_DALTETEC.sprREQS

            ElseIf strTabName = S_Tab.ARPT Then
                Spr = frmMain_DALTETEC.sprAnnualRep
            End If
        Else
            '一覧内容を選択行の内容に応じて更新
            strTabName = frmMain_HQS.tabMain.SelectedTab.Name

            If strTabName = S_Tab.ORDR Then
                Select Case frmMain_HQS.tabORDER.SelectedIndex
                    Case 0
                        Spr = frmMain_HQS.sprORDERAssess

                    Case 1
                        Spr = frmMain_HQS.sprORDERQuotation

                    Case 2
                        Spr = frmMain_HQS.sprORDEROrder

                    Case Else
                        Exit Select
                End Select
            ElseIf strTabName = S_Tab.DELIV Then
                Spr = frmMain_HQS.sprDELIV

            ElseIf strTabName = S_Tab.Parts Then
                Spr = frmMain_HQS.sprParts

            ElseIf strTabName = S_Tab.History Then
                Spr = frmMain_HQS.sprHISTORY

            ElseIf strTabName = S_Tab.ARPT Then
                Spr = frmMain_HQS.sprAnnualRep

            End If
        End If

        ' With an empty list there is nothing to show after cancelling, so the dialog closes with
        ' Cancel instead.
        If Spr.Sheets(0).Rows.Count <= 0 Then
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        '再表示
        If cmnPartsEditMode <> 0 Then
            ' Refilling through setPartsDetail throws away unsaved edits in modify or append mode;
            ' in view mode the fields are left as they are.
            Call setPartsDetail()
        End If

        '編集不可にする
        cmnPartsEditMode = 0
        Call setEditOff()
    End Sub

    ''' <summary>
    ''' 削除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        'Load出来ない機能はグレーアウトしてあるので、nothingのチェックは行わない
        Call deleteParts_Detail()

        '再表示
        Call setPartsDetail()
    End Sub

    ''' <summary>
    ''' 前の部品を呼び出すイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click

        ' Moves the list's active row up one and shows that part; saving before the move and
        ' keeping the edit state happen only in SYSMODE 0.
        Dim Spr As FarPoint.Win.Spread.FpSpread = Nothing
        Dim strTabName As String

        Dim Y As Integer

        If glbAppInfo.SYSMODE = 0 Then
            strTabName = frmMain_DALTETEC.tabMain.SelectedTab.Name

            If strTabName = S_Tab.Parts Then
                Spr = frmMain_DALTETEC.sprParts

            ElseIf strTabName = S_Tab.CSMD Then
                Spr = frmMain_DALTETEC.sprCSMD

            ElseIf strTabName = S_Tab.REQS Then
                Spr = frmMain_DALTETEC.sprREQS

            ElseIf strTabName = S_Tab.ARPT Then
                Spr = frmMain_DALTETEC.sprAnnualRep

            End If

            '現在編集中なら保存
            If cmnPartsEditMode = 1 Then
                ' Only modify mode saves before moving, and a failed save keeps the current row
                ' and fields; append mode is not saved here.
                If Not SaveParts() Then
                    Exit Sub
                End If
            End If

            ' At index 0 nothing moves and the fields stay unchanged.
            If Spr.Sheets(0).ActiveRowIndex > 0 Then
                With Spr.Sheets(0)
                    .ActiveRowIndex -= 1    '前の行を選択
                End With
                Spr.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Left)

                '件数表示を更新
                frmMain_DALTETEC.stsDBSIZE.Text = (Spr.Sheets(0).ActiveRowIndex + 1).ToString & " / " & Spr.Sheets(0).RowCount.ToString
                frmMain_DALTETEC.StatusStrip1.Refresh()

                'イベントフック(SelectionChangedイベントを動作させない)
                m_SkipEvent = True

                '入力項目を表示
                Call setPartsDetail()

                'イベントフック(SelectionChangedイベントを動作させない)
                m_SkipEvent = False

                ' The edit state is reapplied after the refill: view stays view, modify or append
                ' reenables editing, with layout suspended so the controls are laid out once at
                ' the end.
                Me.SuspendLayout()
                '編集状態の維持
                If cmnPartsEditMode = 0 Then
                    Call setEditOff()
                Else
                    Call setEditOn()
                End If

                Me.ResumeLayout(True)
            End If
        Else
            '一覧内容を選択行の内容に応じて更新
            strTabName = frmMain_HQS.tabMain.SelectedTab.Name

            If strTabName = S_Tab.ORDR Then
                Y = frmMain_HQS.tabORDER.SelectedIndex

                Select Case Y
                    Case 0
                        Spr = frmMain_HQS.sprORDERAssess

                    Case 1
                        Spr = frmMain_HQS.sprORDERQuotation

                    Case 2
                        Spr = frmMain_HQS.sprORDEROrder

                    Case Else
                        Exit Select
                End Select

            ElseIf strTabName = S_Tab.DELIV Then
                Spr = frmMain_HQS.sprDELIV

            ElseIf strTabName = S_Tab.Parts Then
                Spr = frmMain_HQS.sprParts

            ElseIf strTabName = S_Tab.History Then
                Spr = frmMain_HQS.sprHISTORY

            ElseIf strTabName = S_Tab.ARPT Then
                Spr = frmMain_HQS.sprAnnualRep

            End If

            ' The HQS branch has no automatic save, and edit mode is reset to view below even when
            ' the first row was already active.
            If Spr.Sheets(0).ActiveRowIndex > 0 Then
                With Spr.Sheets(0)
                    .ActiveRowIndex -= 1    '前の行を選択
                End With
                Spr.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Left)

                '件数表示を更新
                frmMain_HQS.stsDBSIZE.Text = (Spr.Sheets(0).ActiveRowIndex + 1).ToString & " / " & Spr.Sheets(0).RowCount.ToString
                frmMain_HQS.StatusStrip1.Refresh()

                'イベントフック(SelectionChangedイベントを動作させない)
                m_SkipEvent = True

                '入力項目を表示
                Call setPartsDetail()

                'イベントフック(SelectionChangedイベントを動作させない)
                m_SkipEvent = False

            End If

            '編集不可にする
            cmnPartsEditMode = 0
            Call setEditOff()

        End If

    End Sub

    ''' <summary>
    ''' 次の部品を表示するイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click

        ' max_row bounds the HQS branch only; the SYSMODE 0 branch compares against RowCount
        ' directly.
        Dim max_row As Long
        Dim Spr As FarPoint.Win.Spread.FpSpread = Nothing
        Dim strTabName As String
        Dim iTabIdx As Integer

        If glbAppInfo.SYSMODE = 0 Then
            '一覧内容を選択行の内容に応じて更新
            strTabName = frmMain_DALTETEC.tabMain.SelectedTab.Name

            If strTabName = S_Tab.Parts Then
                Spr = frmMain_DALTETEC.sprParts

            ElseIf strTabName = S_Tab.CSMD Then
                Spr = frmMain_DALTETEC.sprCSMD

            ElseIf strTabName = S_Tab.REQS Then
                Spr = frmMain_DALTETEC.sprREQS

            ElseIf strTabName = S_Tab.ARPT Then
                Spr = frmMain_DALTETEC.sprAnnualRep

            End If

            '現在編集中なら保存
            If cmnPartsEditMode = 1 Then
                ' Same rule as Previous: only modify mode saves first, and a failed save cancels
                ' the move.
                If Not SaveParts() Then
                    Exit Sub
                End If
            End If

            ' Moves only while a later row exists: with 10 rows the active index stops at 9.
            If Spr.Sheets(0).ActiveRowIndex < Spr.Sheets(0).RowCount - 1 Then
                With Spr.Sheets(0)
                    .ActiveRowIndex += 1
                End With

                Spr.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Left)

                '件数表示を更新
                frmMain_DALTETEC.stsDBSIZE.Text = (Spr.Sheets(0).ActiveRowIndex + 1).ToString & " / " & Spr.Sheets(0).RowCount.ToString
                frmMain_DALTETEC.StatusStrip1.Refresh()

                'イベントフック(SelectionChangedイベントを動作させない)
                m_SkipEvent = True

                Call setPartsDetail()

                'イベントフック(SelectionChangedイベントを動作させない)
                m_SkipEvent = False

                Me.SuspendLayout()
                '編集状態の維持
                If cmnPartsEditMode = 0 Then
                    Call setEditOff()
                Else
                    Call setEditOn()
                End If

                Me.ResumeLayout(True)
            End If
        Else
            '一覧内容を選択行の内容に応じて更新
            strTabName = frmMain_HQS.tabMain.SelectedTab.Name

            If strTabName = S_Tab.ORDR Then
                iTabIdx = frmMain_HQS.tabORDER.SelectedIndex
                Select Case iTabIdx
                    Case 0
                        Spr = frmMain_HQS.sprORDERAssess
                        ' Assess, delivery, parts, history and annual report use the full row
                        ' count as the bound, while quotation and order use one fewer, so Next
                        ' stops a row earlier on those two. Example: 10 quotation rows allow
                        ' advancing only up to index 8.
                        max_row = Spr.Sheets(0).RowCount

                    Case 1
                        Spr = frmMain_HQS.sprORDERQuotation
                        max_row = Spr.Sheets(0).RowCount - 1

                    Case 2
                        Spr = frmMain_HQS.sprORDEROrder
                        max_row = Spr.Sheets(0).RowCount - 1

                    Case Else
                        Exit Select
                End Select

            ElseIf strTabName = S_Tab.DELIV Then
                Spr = frmMain_HQS.sprDELIV
                max_row = Spr.Sheets(0).RowCount

            ElseIf strTabName = S_Tab.Parts Then
                Spr = frmMain_HQS.sprParts
                max_row = Spr.Sheets(0).RowCount

            ElseIf strTabName = S_Tab.History Then
                Spr = frmMain_HQS.sprHISTORY
                max_row = Spr.Sheets(0).RowCount

            ElseIf strTabName = S_Tab.ARPT Then
                Spr = frmMain_HQS.sprAnnualRep
                max_row = Spr.Sheets(0).RowCount

            End If

            If Spr.Sheets(0).ActiveRowIndex < max_row - 1 Then
                With Spr.Sheets(0)
                    .ActiveRowIndex += 1
                End With

                Spr.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Left)

                '件数表示を更新
                frmMain_HQS.stsDBSIZE.Text = (Spr.Sheets(0).ActiveRowIndex + 1).ToString & " / " & Spr.Sheets(0).RowCount.ToString
                frmMain_HQS.StatusStrip1.Refresh()

                'イベントフック(SelectionChangedイベントを動作させない)
                m_SkipEvent = True

                Call setPartsDetail()

                'イベントフック(SelectionChangedイベントを動作させない)
                m_SkipEvent = False

            End If

            '編集不可にする
            cmnPartsEditMode = 0
            ' As with Previous, the HQS branch always ends in view mode, whether or not the row
            ' moved.
            Call setEditOff()

        End If

    End Sub

    ''' <summary>
    ''' プレビュー・印刷ボタン押下イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPreview.Click, btnPrint.Click

        ' Preview and Print share this handler; the button that was clicked decides p_preview.
        Dim localSender As Button = DirectCast(sender, Button)
        'レポートビューアの生成(ダイアログボックスを表示する為)

        Dim dlgViewer As New dlgReportViewer()
        ' When no grid matches the mode and tab, activeSpr is Nothing and the report is still
        ' shown.
        Dim activeSpr As FarPoint.Win.Spread.FpSpread = getActiveSpread()
        ' The row check uses the grid of the active mode and tab. When it is empty the viewer is
        ' released without being shown.
        If activeSpr IsNot Nothing AndAlso activeSpr.Sheets(0).Rows.Count = 0 Then
            dlgViewer.Dispose()
        Else
            '表示レポート設定
            dlgViewer.p_targetReport = New arPartsDetail()
            '印刷プレビュー設定
            dlgViewer.p_preview = localSender.Equals(btnPreview)
            ' ShowDialog blocks until the viewer closes, after which the viewer is disposed.
            dlgViewer.ShowDialog(Me)
            dlgViewer.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' 現在のモード・タブに対応する一覧を取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getActiveSpread() As FarPoint.Win.Spread.FpSpread
        ' Follows the grid choice of the button handlers: SYSMODE 0 checks only the main tab,
        ' otherwise the main tab and, for the order tab, sub-tab index 0 to 2. Returns Nothing
        ' when no tab matches, including an order sub-tab index outside 0 to 2.
        Dim readData As String
        If glbAppInfo.SYSMODE = 0 Then
            readData = frmMain_DALTETEC.tabMain.SelectedTab.Name
            If readData = S_Tab.Parts Then Return frmMain_DALTETEC.sprParts
            If readData = S_Tab.CSMD Then Return frmMain_DALTETEC.sprCSMD
            If readData = S_Tab.REQS Then Return frmMain_DALTETEC.sprREQS
            If readData = S_Tab.ARPT Then Return frmMain_DALTETEC.sprAnnualRep
        Else
            readData = frmMain_HQS.tabMain.SelectedTab.Name
            If readData = S_Tab.ORDR Then
                Select Case frmMain_HQS.tabORDER.SelectedIndex
                    Case 0
                        Return frmMain_HQS.sprORDERAssess
                    Case 1
                        Return frmMain_HQS.sprORDERQuotation
                    Case 2
                        Return frmMain_HQS.sprORDEROrder
                End Select
            End If
            If readData = S_Tab.DELIV Then Return frmMain_HQS.sprDELIV
            If readData = S_Tab.Parts Then Return frmMain_HQS.sprParts
            If readData = S_Tab.History Then Return frmMain_HQS.sprHISTORY
            If readData = S_Tab.ARPT Then Return frmMain_HQS.sprAnnualRep
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' コンボボックスの幅若干拡張
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmb_DrawItem(sender As Object, e As DrawItemEventArgs) _
        Handles cmbStore.DrawItem, cmbTMSA3.DrawItem, cmbTMSA2.DrawItem, cmbTMSA1.DrawItem, _
        cmbEquipCode.DrawItem, cmbIHMTable.DrawItem, cmbIHMPart.DrawItem

        ' Dispatch is by control Name, so a renamed combo lands in Else. cmbEquipCode passes 2
        ' with haba1; cmbStore, cmbTMSA1, cmbIHMPart and cmbIHMTable pass 3 with their own haba
        ' values; cmbTMSA2 and cmbTMSA3 fall to Else and pass 3 with haba2.
        Select Case DirectCast(sender, ComboBox).Name

            Case "cmbEquipCode"
                Call cmb_DrawItemSub(sender, e, 2, haba1)              'EquipCSMD
            Case "cmbStore"
                Call cmb_DrawItemSub(sender, e, 3, haba3)              'Store
            Case "cmbTMSA1"
                Call cmb_DrawItemSub(sender, e, 3, haba4)              'TMSA1(Class-I)
            Case "cmbIHMPart"
                Call cmb_DrawItemSub(sender, e, 3, haba5)
            Case "cmbIHMTable"
                Call cmb_DrawItemSub(sender, e, 3, haba6)
            Case Else
                Call cmb_DrawItemSub(sender, e, 3, haba2)
        End Select

    End Sub

End Class
