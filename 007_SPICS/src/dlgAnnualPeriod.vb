' Lists the ship's annual report periods in a grid, newest Made_On first, and lets the user pick
' one, change the newest period's end date, or delete an entry. setAnnualList fills the grid from
' Annual_List and keeps each row's Annual_List_ID in hidden column 4 and a change flag in hidden
' column 5. The button handlers read those columns to build their UPDATE and DELETE statements. OK
' and Delete both store the chosen ID in the shared cmnAnnualListID before calling
' setAnnualRepList(0). Every query is scoped by glbCompanyID, the ship ID and a DEPT_CODE filter.
Option Strict Off
Option Explicit On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports System.Reflection
Imports log4net

Public Class dlgAnnualPeriod
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

#Region "フォームモジュール内　変数定義"

#End Region

#Region "フォームイベント"

    ''' <summary>
    ''' Builds the designer controls, then, when glbAppInfo.LANG is 1, replaces the title, button
    ''' and column header captions with Japanese text.
    ''' </summary>
    Public Sub New()

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        'フォームを言語別に初期化する
        If glbAppInfo.LANG = 1 Then

            Call setJText(Me, "年次報告書", True, 0)        'タイトル
            Call setJText(btnModify, "修正", True, 0)
            Call setJText(btnDelete, "削除", True, 0)

            ' The column header has two rows: row 0 holds the group captions, and row 1 puts start
            ' and end captions under columns 0 and 1.
            With sprAnnualList.Sheets(0).ColumnHeader
                .Cells(0, 0).Text = "期間"
                .Cells(1, 0).Text = "開始"
                .Cells(1, 1).Text = "終了"
                .Cells(0, 2).Text = "作成日"
                .Cells(0, 3).Text = "作成者"
            End With
        End If

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)


    End Sub

    Private Sub dlgAnnualPeriod_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        ' Modify and Delete are hidden when SYSMODE is 1 or AUTHOR is 5. Otherwise they are shown,
        ' but setAnnualList and LeaveCell still decide whether they are enabled.
        If glbAppInfo.SYSMODE = 1 Or glbAppInfo.AUTHOR = 5 Then
            btnModify.Visible = False
            btnDelete.Visible = False
        Else
            btnModify.Visible = True
            btnDelete.Visible = True
        End If

        ' Loading the grid here also sets the record counter label and the enabled state of both
        ' buttons.
        Call setAnnualList()

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)

    End Sub

    ''' <summary>
    ''' The form disposes itself as soon as it starts closing.
    ''' </summary>
    Private Sub dlgAnnualPeriod_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        '終了処理
        Call Me.Dispose()

    End Sub

#End Region

#Region "ボタンイベント"

    '---------------------------------------------------------------------------------
    '   処理概要　: OKボタン押下処理
    '   引数　　　: 
    '   戻り値　　: 
    '---------------------------------------------------------------------------------
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' With an empty grid the shared ID becomes 0 and setAnnualRepList is skipped. Otherwise
        ' the hidden ID in column 4 of the active row is taken.
        If sprAnnualList.Sheets(0).RowCount = 0 Then
            cmnAnnualListID = 0
        Else
            cmnAnnualListID = sprAnnualList.Sheets(0).GetValue(sprAnnualList.Sheets(0).ActiveRowIndex, 4)
            Call setAnnualRepList(0)

        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    '---------------------------------------------------------------------------------
    '   処理概要　: 修正ボタン押下処理
    '   引数　　　: 
    '   戻り値　　: 
    '---------------------------------------------------------------------------------
    Private Sub btnModify_Click(sender As Object, e As EventArgs) Handles btnModify.Click

        ' The edit dialog is shown modally, and nothing is written unless it returns OK.
        Dim result As DialogResult = dlgAnnualEdit.ShowDialog(Me)

        If result = Windows.Forms.DialogResult.OK Then

            ' Only row 0, the newest period, is ever written, and only when its hidden flag in
            ' column 5 is 1. setAnnualList always loads 0 there, so the flag must be changed after
            ' loading for the update to run.
            If sprAnnualList.Sheets(0).GetValue(0, 5) = 1 Then

                Dim objCnn As Object = Nothing
                Dim objCmd As Object = Nothing
                Dim objTran As Object = Nothing
                Dim blnUpdated As Boolean = False
                Dim strSQL As String = ""

                'SQL作成
                strSQL = "UPDATE Annual_List SET Period_Current="
                ' The new Period_Current comes from row 0 column 1, converted by DECODE_Date with
                ' mode 8, and the result is concatenated straight into the statement.
                strSQL = strSQL & DECODE_Date(sprAnnualList.Sheets(0).GetValue(0, 1), 8) & " "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND Annual_List_ID=" & CLng(sprAnnualList.Sheets(0).GetValue(0, 4)) & ";"

                ' When INIT_DEPT is 0 the department test flips from equal to 'E' to anything
                ' other than 'E'. The same swap is made in every query here.
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If

                'データ更新モード
                objCnn = openDatabase(glbCNN_SHPDB)
                Call setCommandObj(objCmd, objCnn, strSQL)
                ' The transaction is bound to the command, so the single UPDATE is either
                ' committed or rolled back as a whole.
                objTran = setTransaction(objCnn, objCmd)

                Try

                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)

                    'SQL実行
                    objCmd.ExecuteNonQuery()

                    objTran.Commit()
                    ' The flag is set only after Commit succeeds, so a failure in either the
                    ' execute or the commit leaves it False.
                    blnUpdated = True

                Catch ex As Exception

                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

                    'トレースログ書き込み
                    Call WriteTraceLog(Me.Name & " : btnModify_Click()", ex)

                    'トランザクションロールバック
                    objTran.Rollback()

                End Try

                'データベース切断
                Call closeDatabase(objCnn)

                'オブジェクト破棄
                Call subDispose(objCmd)

                ' On success the flag is cleared and the report list refreshed. When the update was
                ' rolled back, the grid is reloaded from the database and the user is told.
                If blnUpdated Then
                    ' Clearing the flag means a later OK from the edit dialog writes nothing
                    ' unless the flag is raised again.
                    sprAnnualList.Sheets(0).SetValue(0, 5, 0)
                    Call setAnnualRepList(0)
                Else
                    Call setAnnualList()
                    glbMSG = setIfLangText("The period could not be updated.", "期間を更新できませんでした。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, CType(-1, MessageBoxDefaultButton))
                End If

            End If

        End If


    End Sub

    '---------------------------------------------------------------------------------
    '   処理概要　: 削除ボタン押下処理
    '   引数　　　: 
    '   戻り値　　: 
    '---------------------------------------------------------------------------------
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        glbMSG = setIfLangText("Are you sure to delete this item?", "この項目を削除してもよろしいですか？")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)

        ' The delete runs only after the user confirms with OK.
        If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = DialogResult.OK Then
            log.WarnFormat("[UI] Click OK")

            ' The active row is read before the query is built, and its hidden ID in column 4
            ' selects the record. Unlike the update, no transaction is used.
            Dim nrow As Integer = sprAnnualList.Sheets(0).ActiveRowIndex

            Dim objCnn As Object
            Dim objCmd As Object = Nothing

            Dim strSQL As String = ""

            'SQL作成
            strSQL = "DELETE FROM Annual_List "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND Annual_List_ID=" & CLng(sprAnnualList.Sheets(0).GetValue(nrow, 4)) & ";"
            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            'データベースオープン
            objCnn = openDatabase(glbCNN_SHPDB)
            ' setCommandObj sits inside the Try, so a failure while building the command is logged
            ' the same way as a failed execute.
            Try
                Call setCommandObj(objCmd, objCnn, strSQL)

                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)

                'SQL実行
                objCmd.ExecuteNonQuery()

            Catch ex As Exception

                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

                'トレースログ書き込み
                Call WriteTraceLog(Me.Name & " : btnDelete_Click()", ex)
                ' Exit Sub still runs the Finally block, so the connection is closed. The grid is
                ' not reloaded, and cmnAnnualListID keeps its earlier value.
                Exit Sub

            Finally
                'データベースクローズ
                Call closeDatabase(objCnn)
                'オブジェクト破棄
                Call subDispose(objCmd)
            End Try

            ' setAnnualList makes row 0 active, so the shared ID becomes the newest remaining
            ' period, or 0 when none remain. Unlike OK, setAnnualRepList runs even when the grid
            ' is empty.
            Call setAnnualList()

            If sprAnnualList.Sheets(0).RowCount = 0 Then
                cmnAnnualListID = 0
            Else
                cmnAnnualListID = sprAnnualList.Sheets(0).GetValue(sprAnnualList.Sheets(0).ActiveRowIndex, 4)
            End If
            Call setAnnualRepList(0)

        Else
            log.WarnFormat("[UI] Click Cancel")
        End If

    End Sub

#End Region

#Region "スプレッドイベント"

    ' *********************************************************************************
    '　処理概要: Spreadのアクティブロストリガー
    '　引数　　:
    '　戻り値　:
    ' *********************************************************************************
    Private Sub sprAnnualList_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles sprAnnualList.LeaveCell

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        Dim spr As FpSpread = CType(sender, FpSpread)

        ' A target row outside the grid, such as -1 or RowCount, leaves the label and buttons
        ' unchanged.
        If e.NewRow < 0 Or e.NewRow >= spr.Sheets(0).RowCount Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, MethodBase.GetCurrentMethod.Name)
            Exit Sub
        End If

        ' The counter is 1-based. For example, moving to row index 2 of 10 rows shows "3 / 10".
        lblRECC.Text = (e.NewRow + 1).ToString & " / " & spr.Sheets(0).RowCount.ToString

        ' Only the newest row, row 0, can be modified or deleted. Moving to any other row disables
        ' both buttons.
        If e.NewRow = 0 Then
            btnModify.Enabled = True
            btnDelete.Enabled = True
        Else
            btnModify.Enabled = False
            btnDelete.Enabled = False
        End If

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)

    End Sub

#End Region

#Region "スプレッドセット"

    '---------------------------------------------------------------------------------
    '   処理概要　: 年次報告期間一覧セット処理
    '   引数　　　: 
    '   戻り値　　: 
    '---------------------------------------------------------------------------------
    Private Sub setAnnualList()

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        Dim strSQL As String = ""

        Dim objCnn As Object = Nothing
        Dim objCmd As Object = Nothing
        Dim objRdr As Object = Nothing

        'SQL作成
        strSQL = "SELECT * FROM Annual_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' Rows without Made_On are left out of the list.
        If glbAppInfo.DB_TYPE = 0 Then
            strSQL = strSQL & "AND Not Made_On Is Null "
        Else
            strSQL = strSQL & "AND Not Made_On Is Null "
        End If
        ' Sorting newest first puts the latest period in row 0, the only row that the update
        ' touches.
        strSQL = strSQL & "ORDER BY Made_On DESC;"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        'データベースオープン
        objCnn = openDatabase(glbCNN_SHPDB)

        Call setCommandObj(objCmd, objCnn, strSQL)
        objRdr = setDataReader(objCmd)

        With sprAnnualList

            .SuspendLayout()

            ' The grid is cleared before reading and grows by one row per record, so an empty
            ' result leaves zero rows.
            .Sheets(0).RowCount = 0

            Dim lngRow As Long = 0

            Do While objRdr.Read
                '行数加算
                .Sheets(0).RowCount = lngRow + 1

                .Sheets(0).SetValue(lngRow, 0, DECODE_Date(objRdr.Item("Period_Last"), 1))
                .Sheets(0).SetValue(lngRow, 1, DECODE_Date(objRdr.Item("Period_Current"), 1))
                .Sheets(0).SetValue(lngRow, 2, DECODE_Date(objRdr.Item("Made_On"), 1))
                .Sheets(0).SetValue(lngRow, 3, DECODE_Str(objRdr.Item("Made_By")))
                .Sheets(0).SetValue(lngRow, 4, objRdr.Item("Annual_List_ID"))
                ' Each loaded row starts with its change flag at 0.
                .Sheets(0).SetValue(lngRow, 5, 0)   '更新/追加区分

                lngRow = lngRow + 1
            Loop

            '後処理
            Call closeDataReader(objRdr)
            Call closeDatabase(objCnn)
            Call subDispose(objRdr)
            Call subDispose(objCmd)

            'セルにフォーマットを追加
            CType(.Sheets(0).Columns(0).CellType, GeneralCellType).FormatString = glbAppOpt.strDATE_FMT
            CType(.Sheets(0).Columns(1).CellType, GeneralCellType).FormatString = glbAppOpt.strDATE_FMT
            CType(.Sheets(0).Columns(2).CellType, GeneralCellType).FormatString = glbAppOpt.strDATE_FMT

            ' The ID and flag columns stay in the sheet for code to read but are hidden from the
            ' user.
            .Sheets(0).Columns(4).Visible = False
            .Sheets(0).Columns(5).Visible = False

            .ResumeLayout(True)

            If .Sheets(0).RowCount = 0 Then
                lblRECC.Text = "0 / 0"
            Else
                lblRECC.Text = "1 / " & .Sheets(0).RowCount.ToString
            End If

            ' Both buttons are enabled only when rows exist, which matches row 0 being made active
            ' below.
            If .Sheets(0).RowCount > 0 Then
                btnModify.Enabled = True
                btnDelete.Enabled = True
            Else
                btnModify.Enabled = False
                btnDelete.Enabled = False
            End If

            ' Selection moves to the first cell of row 0, which agrees with the "1 / n" label and
            ' the enabled buttons. LeaveCell updates both as the user moves.
            .Sheets(0).ActiveRowIndex = 0
            .Sheets(0).ActiveColumnIndex = 0           '先頭カラムにフォーカスを移動
            .Sheets(0).AddSelection(0, 0, 1, 1)
            .SetViewportTopRow(0, 0)
            ' Focus moves to the grid so the keyboard acts on the selected row.
            CType(sprAnnualList, Control).Select()

        End With

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)

    End Sub

#End Region

End Class
