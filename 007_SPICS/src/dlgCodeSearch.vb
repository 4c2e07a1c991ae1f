' Lists the codes on the main window's active spreadsheet tab as a two-level tree, with equipment
' code nodes and item code children, and moves that sheet's active cell to the row the user picks.
' On load the dialog places itself just under the current tab's search button and builds the tree
' from sheet 0 of that tab's spread. OK reads the codes back from the start of the selected node's
' text and scans the same sheet for the first matching row. Load, SetTreeView and OK each pick the
' main form by glbAppInfo.SYSMODE (0 means frmMain_DALTETEC, anything else frmMain_HQS) and pick
' the spread and columns by the selected tab name. Those tab mappings must stay in step, or the
' codes read back will not line up with the searched columns.
Imports FarPoint.Excel
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports ActiveReports
Imports log4net

Public Class dlgCodeSearch
    ''' <summary>
    ''' Shared logger for the class; every traced method writes a BEGIN and an END line through it.
    ''' </summary>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        InitializeComponent()

        ' With LANG 1 the captions are switched to Japanese; any other value keeps the designer
        ' text.
        If glbAppInfo.LANG = 1 Then     ' 1:日本語
            Call setJText(Me, "コード検索", True, 0.0F)
            Call setJText(Me.btnCancel, "キャンセル", True, 0.0F)
            Call setJText(trvSearch, "", True, 0.0F)
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub dlgCodeSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim btnClick As System.Windows.Forms.Button = Nothing

        ' 検索ボタン選択時
        If glbAppInfo.SYSMODE = 0 Then
            ' HQS mode maps only the Parts, History and ARPT tabs, while DALTETEC mode also maps
            ' CSMD and REQS.
            Select Case frmMain_DALTETEC.tabMain.SelectedTab.Name
                Case S_Tab.Parts
                    btnClick = frmMain_DALTETEC.btnPartsSerch
                Case S_Tab.CSMD
                    btnClick = frmMain_DALTETEC.btnCSMDSearch
                Case S_Tab.REQS
                    btnClick = frmMain_DALTETEC.btnREQSSearch
                Case S_Tab.History
                    btnClick = frmMain_DALTETEC.btnHISTORYSearch
                Case S_Tab.ARPT
                    btnClick = frmMain_DALTETEC.btnARPTSearch
            End Select
        Else
            Select Case frmMain_HQS.tabMain.SelectedTab.Name
                Case S_Tab.Parts
                    btnClick = frmMain_HQS.btnPartsSerch
                Case S_Tab.History
                    btnClick = frmMain_HQS.btnHISTORYSearch
                Case S_Tab.ARPT
                    btnClick = frmMain_HQS.btnARPTSearch
            End Select
        End If

        ' ClientRectangle.Location is the button's own top-left, so PointToScreen gives its screen
        ' position. For a button at screen (300,120) with height 25, the dialog opens at Top 145,
        ' Left 300, directly beneath it.
        Dim loc As System.Drawing.Point = btnClick.ClientRectangle.Location
        Dim Screen_loc As System.Drawing.Point = btnClick.PointToScreen(loc)
        Me.Top = Screen_loc.Y + btnClick.Height
        Me.Left = Screen_loc.X

        ' Building the tree walks every row of the sheet, so a wait cursor is shown until it
        ' finishes.
        Me.Cursor = Cursors.WaitCursor
        Call SetTreeView()
        Me.Cursor = Cursors.Default
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    Private Sub dlgCodeSearch_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing on close frees the form after both OK and Cancel, since both end with Close.
        Me.Dispose()
    End Sub

    ' OK
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sprObj As FpSpread = Nothing
        Dim sEQCD As String
        Dim sITMCD As String
        ' Default columns for the equipment code and item code; the Select below overrides them
        ' per tab, using the same values as SetTreeView.
        Dim lngCol As Integer = 1
        Dim lngColITMCD As Integer = 2
        Dim lngRowCNT As Long

        ' Root nodes hold equipment codes and child nodes hold item codes. The code is read back
        ' from the start of the node text built in SetTreeView. Substring throws if that text is
        ' shorter than glbEquipLen. With no node picked (an empty list) there is no item to move to.
        If trvSearch.SelectedNode Is Nothing Then
            glbMSG = setIfLangText("A corresponding item did not exist.", "該当する項目がありません。")
            MsgBox(glbMSG, MsgBoxStyle.Information, glbAppInfo.TITLE)
            Exit Sub
        End If
        ' A node with no parent is a root, so the equipment code comes from its own text; for a
        ' child it comes from the parent root.
        If trvSearch.SelectedNode.Parent Is Nothing Then
            sEQCD = Trim(trvSearch.SelectedNode.Text.Substring(0, glbEquipLen))
        Else
            sEQCD = Trim(trvSearch.SelectedNode.Parent.Text.Substring(0, glbEquipLen))
        End If

        If trvSearch.SelectedNode.Parent Is Nothing Then
            sITMCD = ""
        Else
            ' Only a child node carries an item code, which fills the first cnstItemLen characters
            ' of its text.
            sITMCD = Trim(trvSearch.SelectedNode.Text.Substring(0, cnstItemLen))
        End If

        If glbAppInfo.SYSMODE = 0 Then
            Select Case frmMain_DALTETEC.tabMain.SelectedTab.Name
                Case S_Tab.Parts
                    sprObj = frmMain_DALTETEC.sprParts
                    lngCol = 1
                    lngColITMCD = 2
                Case S_Tab.CSMD
                    sprObj = frmMain_DALTETEC.sprCSMD
                    lngCol = 1
                    lngColITMCD = 2
                Case S_Tab.REQS
                    sprObj = frmMain_DALTETEC.sprREQS
                    lngCol = 1
                    lngColITMCD = 2
                Case S_Tab.History
                    sprObj = frmMain_DALTETEC.sprHISTORY
                    lngCol = 0
                    lngColITMCD = 1
                Case S_Tab.ARPT
                    sprObj = frmMain_DALTETEC.sprAnnualRep
                    lngCol = 0
                    lngColITMCD = 1
            End Select
        Else
            Select Case frmMain_HQS.tabMain.SelectedTab.Name
                Case S_Tab.Parts
                    sprObj = frmMain_HQS.sprParts
                    lngCol = 1
                    lngColITMCD = 2
                Case S_Tab.History
                    sprObj = frmMain_HQS.sprHISTORY
                    lngCol = 0
                    lngColITMCD = 1
                Case S_Tab.ARPT
                    sprObj = frmMain_HQS.sprAnnualRep
                    lngCol = 0
                    lngColITMCD = 1
            End Select
        End If


        ' This value is only a start; both loops below overwrite lngRowCNT with their counter.
        lngRowCNT = sprObj.Sheets(0).RowCount

        If sITMCD = "" Then
            ' On a match, Exit For leaves lngRowCNT on that row. With no match the loop ends with
            ' the counter one past the last row, so with 10 rows it ends at 10, and the check
            ' below catches that. A root selection lands on the first row holding that equipment
            ' code.
            For lngRowCNT = 0 To sprObj.Sheets(0).RowCount - 1
                If sEQCD = sprObj.Sheets(0).GetValue(lngRowCNT, lngCol) Then
                    Exit For
                End If
            Next
            '2011/12/13 項目コードが入っている場合－＞項目コードの検索方法変更
        Else
            For lngRowCNT = 0 To sprObj.Sheets(0).RowCount - 1
                ' Both cells are compared on every row, because And does not short-circuit; a row
                ' matches only when the equipment code and the item code are both equal.
                If sEQCD = sprObj.Sheets(0).GetValue(lngRowCNT, lngCol) And _
                    sITMCD = sprObj.Sheets(0).GetValue(lngRowCNT, lngColITMCD) Then
                    Exit For
                End If
            Next
        End If

        ' 該当する項目コードがない場合はアラート表示
        If lngRowCNT >= sprObj.Sheets(0).RowCount Then
            glbMSG = setIfLangText("A corresponding item did not exist.", "該当する項目がありません。")
            ' 該当する項目がありません。
            MsgBox(glbMSG, MsgBoxStyle.Information, glbAppInfo.TITLE)
            Exit Sub
        Else
            ' The active column is fixed at 1 whatever the code columns are. ShowActiveCell
            ' scrolls the row to the top-left of the view, and AddSelection adds a one-cell
            ' selection there.
            sprObj.Sheets(0).ActiveRowIndex = lngRowCNT
            sprObj.Sheets(0).ActiveColumnIndex = 1
            sprObj.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            sprObj.Sheets(0).AddSelection(sprObj.Sheets(0).ActiveRowIndex, sprObj.Sheets(0).ActiveColumnIndex, 1, 1)

            If glbAppInfo.SYSMODE = 0 Then
                ' The status text shows a 1-based position, so row index 4 of 10 rows shows "5 /
                ' 10".
                frmMain_DALTETEC.stsDBSIZE.Text = CStr(lngRowCNT + 1) & " / " & sprObj.Sheets(0).RowCount.ToString()
                ''2015/09/08 Add ゲージ表示
                Call frmMain_DALTETEC.StatusStrip1.Refresh()
            Else
                frmMain_HQS.stsDBSIZE.Text = CStr(lngRowCNT + 1) & " / " & sprObj.Sheets(0).RowCount.ToString()
                ''2015/09/08 Add ゲージ表示
                Call frmMain_HQS.StatusStrip1.Refresh()
            End If
        End If
        ' OK is returned only after a row was found; the not-found branch exits and leaves the
        ' dialog open.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ' ｷｬﾝｾﾙ
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel closes without touching the spread or the status bar.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ' ﾂﾘｰﾋﾞｭｰ設定
    Private Sub SetTreeView()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sEQNM As String
        Dim sprObj As FpSpread = Nothing
        Dim oldEQCD As String = ""
        Dim strText As String
        Dim strBuff As String
        Dim lngEQCDCol As Integer = 1
        Dim lngITMCDCol As Integer = 2
        Dim lngRowCnt As Integer
        Dim lngPCnt As Integer = 0
        Dim lngCCnt As Integer = 0
        Dim i As Integer
        Dim aryITMCD() As String
        Dim aryEQCD() As String
        Dim aryGyo() As Integer
        Dim lngMaxCnt As Integer
        ' OptionNo 2, the de-duplicating build, is chosen only for the History tab; every other
        ' tab uses the direct row-by-row build.
        Dim OptionNo As Integer = 1

        If glbAppInfo.SYSMODE = 0 Then
            Select Case frmMain_DALTETEC.tabMain.SelectedTab.Name
                Case S_Tab.Parts
                    sprObj = frmMain_DALTETEC.sprParts
                    lngEQCDCol = 1
                    lngITMCDCol = 2
                Case S_Tab.CSMD
                    sprObj = frmMain_DALTETEC.sprCSMD
                    lngEQCDCol = 1
                    lngITMCDCol = 2
                Case S_Tab.REQS
                    sprObj = frmMain_DALTETEC.sprREQS
                    lngEQCDCol = 1
                    lngITMCDCol = 2
                Case S_Tab.History
                    sprObj = frmMain_DALTETEC.sprHISTORY
                    lngEQCDCol = 0
                    lngITMCDCol = 1
                    OptionNo = 2
                Case S_Tab.ARPT
                    sprObj = frmMain_DALTETEC.sprAnnualRep
                    lngEQCDCol = 0
                    lngITMCDCol = 1
            End Select
        Else
            Select Case frmMain_HQS.tabMain.SelectedTab.Name
                Case S_Tab.Parts
                    sprObj = frmMain_HQS.sprParts
                    lngEQCDCol = 1
                    lngITMCDCol = 2
                Case S_Tab.History
                    sprObj = frmMain_HQS.sprHISTORY
                    lngEQCDCol = 0
                    lngITMCDCol = 1
                    OptionNo = 2
                Case S_Tab.ARPT
                    sprObj = frmMain_HQS.sprAnnualRep
                    lngEQCDCol = 0
                    lngITMCDCol = 1
            End Select
        End If

        ' 再描画を行わない              
        trvSearch.SuspendLayout()

        ' ツリーノードの一覧クリア
        trvSearch.Nodes.Clear()

        ' Here every sheet row becomes one child node. A new root starts whenever the equipment
        ' code differs from the previous row's, so rows must be grouped by equipment code to get
        ' one root per code.
        Select Case OptionNo
            Case 1  'マスタ以外で使用
                lngPCnt = 0
                lngCCnt = 0
                oldEQCD = ""
                For lngRowCnt = 0 To sprObj.Sheets(0).RowCount - 1
                    If oldEQCD <> sprObj.Sheets(0).GetValue(lngRowCnt, lngEQCDCol) Then
                        oldEQCD = sprObj.Sheets(0).GetValue(lngRowCnt, lngEQCDCol)
                        'デコード関数に変更　クロスサイトスクリプティング対策 20170203
                        sEQNM = DECODE_Str(sprObj.Sheets(0).GetValue(lngRowCnt, lngEQCDCol + 2))
                        lngPCnt += 1
                        ' Root text is "code | name", with the name two columns right of the code;
                        ' btnOK_Click reads the code back from the first glbEquipLen characters.
                        trvSearch.Nodes.Add("R" & lngPCnt, oldEQCD & " | " & sEQNM)
                        lngCCnt = 0
                    End If
                    strText = sprObj.Sheets(0).GetValue(lngRowCnt, lngITMCDCol)
                    'デコード関数に変更　クロスサイトスクリプティング対策 20170203
                    strBuff = DECODE_Str(sprObj.Sheets(0).GetValue(lngRowCnt, lngITMCDCol + 2))
                    lngCCnt += 1
                    ' lngPCnt - 1 indexes the most recently added root, so each child is attached
                    ' to the current group. Child keys take the form "C" & root number & "-" &
                    ' child number.
                    trvSearch.Nodes(lngPCnt - 1).Nodes.Add("C" & lngPCnt & "-" & lngCCnt, strText & " | " & strBuff)
                Next
            Case 2  'マスタで使用
                ' 要素の作成 -- 重複したレコードを削除
                Dim RowCount As Integer = sprObj.Sheets(0).RowCount
                ' VB array bounds are upper indices, so each array holds RowCount + 1 slots,
                ' enough even when every row is unique.
                aryEQCD = New String(RowCount) {}
                aryITMCD = New String(RowCount) {}
                aryGyo = New Integer(RowCount) {}    ' 行番号を記録する為
                lngMaxCnt = 0
                'dataRowからData RowLastまで行う
                For lngKeyDATARow As Integer = 0 To sprObj.Sheets(0).RowCount - 1
                    ' Scans the pairs recorded so far, leaving i equal to lngMaxCnt when none
                    ' match, and only then appends. Rows (A,1), (A,1), (B,2) give two entries with
                    ' aryGyo values 0 and 2, so each entry keeps the row of its first occurrence.
                    For i = 0 To lngMaxCnt - 1
                        'key項目が一致するか検索 key項目中に見つかった場合cntに数値がはいる
                        If aryEQCD(i) = sprObj.Sheets(0).GetValue(lngKeyDATARow, lngEQCDCol) And _
                           aryITMCD(i) = sprObj.Sheets(0).GetValue(lngKeyDATARow, lngITMCDCol) Then
                            Exit For
                        End If
                    Next
                    ' 見つからなかった場合に登録
                    If i >= lngMaxCnt Then
                        aryEQCD(lngMaxCnt) = sprObj.Sheets(0).GetValue(lngKeyDATARow, lngEQCDCol)
                        aryITMCD(lngMaxCnt) = sprObj.Sheets(0).GetValue(lngKeyDATARow, lngITMCDCol)
                        aryGyo(lngMaxCnt) = lngKeyDATARow
                        lngMaxCnt += 1
                    End If
                Next lngKeyDATARow
                ' データの作成
                lngPCnt = 0
                lngCCnt = 0
                oldEQCD = ""
                ' Unique pairs are turned into nodes in first-occurrence order, using the same
                ' consecutive-code grouping as case 1. Names are read from the recorded rows.
                For i = 0 To lngMaxCnt - 1
                    If oldEQCD <> aryEQCD(i) Then
                        ' Re-reading the code from the recorded row gives the same value as
                        ' aryEQCD(i), because that entry was copied from this cell.
                        oldEQCD = sprObj.Sheets(0).GetValue(aryGyo(i), lngEQCDCol)
                        'デコード関数に変更　クロスサイトスクリプティング対策 20170203
                        sEQNM = DECODE_Str(sprObj.Sheets(0).GetValue(aryGyo(i), lngEQCDCol + 2))
                        lngPCnt += 1
                        trvSearch.Nodes.Add("R" & lngPCnt, oldEQCD & " | " & sEQNM)
                        lngCCnt = 0
                    End If
                    strText = sprObj.Sheets(0).GetValue(aryGyo(i), lngITMCDCol)
                    strBuff = DECODE_Str(sprObj.Sheets(0).GetValue(aryGyo(i), lngITMCDCol + 2))
                    lngCCnt += 1
                    trvSearch.Nodes(lngPCnt - 1).Nodes.Add("C" & lngPCnt & "-" & lngCCnt, strText & " | " & strBuff)
                Next i
        End Select

        ' 再描画を行う
        trvSearch.ResumeLayout(True)
        ' Whichever build ran, the tree ends with one root per equipment code group and one child
        ' per row or unique pair.
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub


End Class
