' A form for choosing parts: it fills the sprREQS grid on load, relabels the grid headers in
' Japanese when LANG is 1, and lets the user tick rows in column 0. Ticking a row goes through
' selectREQS, which calls appendORDERHistory and adds the item code to the shared listHQSAddParts
' list. Unticking a row removes the code from that list and deletes the matching ORDER_History
' row. When column 0 is not a checkbox, a click opens a comment dialog for the row's history ID
' instead. A jump box searches part names downward from the active row.
Imports System.Reflection
Imports log4net
Public Partial Class frmPartsSelect
    Inherits System.Windows.Forms.Form
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType)
    Public Sub New()

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '　ﾎﾞﾀﾝ表示に所属部短縮名を適用　20210108
        CType(sprREQS.Sheets(0).ColumnHeader.Cells(0, 6).CellType, FarPoint.Win.Spread.CellType.ButtonCellType).Text = getControlValue("CONTROL_VAL1")

        ' The same control value later picks the Japanese caption of column 12: "Rule" gives the
        ' statutory-stock caption, and any other value gives the standard-stock caption.
        Dim strSYTANI As String = getControlValue("CONTROL_VAL2")
        sprREQS_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = strSYTANI

        With Me
            ' Only LANG 1 relabels the grid; in every other case the designer texts and the two
            ' control values set above stay.
            If glbAppInfo.LANG = 1 Then
                setJText(Me, "部品選択", True, 0)

                lblParts.Text = "部品名称:"
                btnClose.Text = "閉じる"
                btnJump.Text = "ジャンプ"

                With sprREQS.Sheets(0).ColumnHeader
                    .Cells(0, 1).Text = "コード"
                    .Cells(0, 3).Text = "機器名称"
                    .Cells(0, 4).Text = "部品名称"

                    .Cells(0, 5).Note = "* : 部品在庫不足"
                    .Cells(0, 7).Text = "メーカーコード"
                    .Cells(0, 8).Text = "完成図書"
                    .Cells(0, 9).Text = "図面番号"
                    .Cells(0, 10).Text = "単位"
                    .Cells(0, 11).Text = "稼働数"
                    If strSYTANI = "Rule" Then
                        ' Chr(13) & Chr(10) breaks the header into two lines.
                        .Cells(0, 12).Text = "法定" & Chr(13) & Chr(10) & "在庫数"
                    Else
                        .Cells(0, 12).Text = "標準" & Chr(13) & Chr(10) & "在庫数"
                    End If
                    .Cells(0, 13).Text = "実" & Chr(13) & Chr(10) & "在庫数"
                    .Cells(0, 14).Text = "未" & Chr(13) & Chr(10) & "受領数"
                    .Cells(0, 15).Text = "不足" & Chr(13) & Chr(10) & "部品数"
                    .Cells(0, 16).Text = "発注数"
                    .Cells(0, 17).Text = "査定数"
                    .Cells(0, 18).Text = "図面情報" & Chr(13) & Chr(10) & "(頁、品名番号)"
                    .Cells(0, 19).Text = "予算" & Chr(13) & Chr(10) & "区分"
                    .Cells(0, 20).Text = "備考"

                End With

            End If
        End With

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)
    End Sub
    Private Sub frmPartsSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The grid is filled here, after the constructor has already set the header captions.
        Call setOrderPartsSelectList(sprREQS)
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Call Me.Dispose()
        Exit Sub
    End Sub
    Private Sub sprREQS_CellClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprREQS.CellClick
        Select Case e.Column
            Case 0
                ' Header clicks never toggle or comment; a row-header click only calls
                ' setColumnWidth.
                If e.ColumnHeader <> True And e.RowHeader <> True Then
                    If TypeOf sprREQS.Sheets(0).Columns(e.Column).CellType Is FarPoint.Win.Spread.CellType.CheckBoxCellType Then

                        ' Users whose AUTHOR is 5 click without toggling anything.
                        If glbAppInfo.AUTHOR <> 5 Then
                            Call selectREQS(e.Row)
                        End If
                    Else
                        ' The comment mode and the history ID from column 23 are passed through
                        ' globals, so they must be set before the dialog opens.
                        glbCommentMode = 1
                        glbCommentID = CLng(sprREQS.Sheets(0).GetValue(e.Row, 23))
                        sprREQS.Sheets(0).ActiveRowIndex = e.Row
                        sprREQS.Sheets(0).AddSelection(e.Row, 0, 1, 1)
                        ' Yes marks columns 0 and 30 with "∗"; any other result clears both, so
                        ' the marker always reflects the last dialog result.
                        If dlgREQSComment.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                            sprREQS.Sheets(0).SetValue(e.Row, 0, "∗")
                            sprREQS.Sheets(0).SetValue(e.Row, 30, "∗")
                        Else
                            sprREQS.Sheets(0).SetValue(e.Row, 0, "")
                            sprREQS.Sheets(0).SetValue(e.Row, 30, "")
                        End If


                    End If
                ElseIf e.RowHeader = True Then
                    setColumnWidth(2, 1, True)
                End If
        End Select

    End Sub
    Public Sub selectREQS(p_Row As Long)
        Dim lngORDER_History_ID As Long
        Dim lngITEM_CODE As Long

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String

        ' Column 0 holds the tick state; a row that is not yet ticked takes the add path.
        If Not sprREQS.Sheets(0).GetValue(p_Row, 0) Then


            sprREQS.Sheets(0).SetValue(p_Row, 0, True)
            lngORDER_History_ID = NULLToZERO(sprREQS.Sheets(0).GetValue(p_Row, 23))
            lngITEM_CODE = NULLToZERO(sprREQS.Sheets(0).GetValue(p_Row, 22))
            Call appendORDERHistory(lngORDER_History_ID, lngITEM_CODE)
            listHQSAddParts.Add(lngITEM_CODE)

            ' The variable is written back after appendORDERHistory, so whatever that call leaves
            ' in it is the ID a later untick deletes.
            sprREQS.Sheets(0).SetValue(p_Row, 23, lngORDER_History_ID)
        Else

            ' Only parts added through listHQSAddParts in this form can be unticked; any other
            ' ticked row exits at once without changes.
            If listHQSAddParts.Contains(CLng(sprREQS.Sheets(0).GetValue(p_Row, 22))) Then
                sprREQS.Sheets(0).SetValue(p_Row, 0, False)
                lngITEM_CODE = NULLToZERO(sprREQS.Sheets(0).GetValue(p_Row, 22))
                listHQSAddParts.Remove(lngITEM_CODE)
                lngORDER_History_ID = NULLToZERO(sprREQS.Sheets(0).GetValue(p_Row, 23))
                ' The order quantity in column 16 is reset to 0.
                sprREQS.Sheets(0).SetValue(p_Row, 16, 0)

                cnn = openDatabase(glbCNN_SHPDB)
                setCommandObj(cmd, cnn, "")

                strSQL = "DELETE FROM ORDER_History "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND ORDER_History_ID=" & lngORDER_History_ID & ";"

                ' With INIT_DEPT 0, the first "='E'" becomes "<>'E'", so the delete targets rows
                ' outside department E instead.
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'", 1)
                End If

                Call setCommandObj(cmd, Nothing, strSQL)

                ' A failed delete is logged and shown but not rethrown; by this point the tick and
                ' the list entry are already cleared.
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", "mdlREQSTab(selectREQS-2):" & ex.Message)
                    gclsMessageBox.Show("mdlREQSTab(selectREQS-2):" & ex.Message, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
                End Try

                Call closeDatabase(cnn)

            Else
                Exit Sub
            End If
        End If

        ' On the tick path no command was created, so cmd is still Nothing here.
        Call subDispose(cmd)
        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)
    End Sub
    Private Sub txtJump_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtJump.KeyPress
    End Sub
    Private Sub btnJump_Click(sender As Object, e As EventArgs) Handles btnJump.Click
        If txtJump.Text.Length > 0 Then
            Dim X As Integer
            Dim i As Integer
            ' The search starts one row below the active row and does not wrap to the top.
            X = sprREQS.Sheets(0).ActiveRowIndex + 1
            For i = X To sprREQS.Sheets(0).RowCount - 1
                ' The match is a case-insensitive substring test on column 4, the parts-name
                ' column.
                If (sprREQS.Sheets(0).Cells(i, 4).Value).ToString.ToUpper.IndexOf(txtJump.Text.ToUpper) > -1 Then
                    Exit For
                End If
            Next i
            ' When no row matches, the loop ends with i equal to RowCount. For example, with 10
            ' rows and row 9 active, X is 10, the loop never runs, i stays 10, and nothing moves.
            If i < sprREQS.Sheets(0).RowCount Then
                sprREQS.Sheets(0).ActiveRowIndex = i
                ' The found row becomes active at column 1 and is scrolled to the top-left of the
                ' view.
                sprREQS.Sheets(0).ActiveColumnIndex = 1
                sprREQS.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            End If
        End If
    End Sub
End Class
