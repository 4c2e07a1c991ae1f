' Edits one ship record in a dialog whose behaviour depends on glbShipOpenMode: mode 1 creates a
' ship and mode 2 edits the row that is active in frmMain_HQS.sprSHIP. Load fills the fields and
' takes a snapshot of them in the old* fields. Save compares the fields against that snapshot and
' checks the codes against the grid. It then writes M_SHIP, and also M_SHIP2 when OPTION_FLAG8 is
' not "0", inside one transaction on the glbCNN_CMNDB connection. When DB_TYPE is 0, a per-ship
' .mdb file is also copied from the xxx template or renamed, and glbCNN_SHPDB and
' glbAppInfo.SHIP_CODE are pointed at that file.
Option Explicit On

Imports System.Data.OleDb

Public Class frmShipEdit
    ' ログ
    Private Shared ReadOnly log As log4net.ILog =
      log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Values the fields held right after Load; btnSave_Click compares against them to decide
    ''' whether anything must be written and which duplicate checks to run.
    ''' </summary>
    Private oldCode As String
    Private oldCode2 As String          'V1.2.7 ADD
    Private oldSHIPNO As String         'V1.2.7 ADD
    Private oldName As String
    Private oldDeliv As DateTime

    '/* Event */
    Public Sub New()

        ' ログ出力
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' PGでの追加コードはこの行の下に追加します。
        If (glbAppInfo.LANG = 1) Then

            ' フォームのタイトル
            setJText(Me, "船舶", True, 0)

            ' ラベル＆ボタン
            setJText(lblCode, "コード", True, 0)
            setJText(lblCode2, "コード2", True, 0)               'V1.2.7 ADD
            setJText(lblName, "船名", True, 0)
            setJText(lblDelivery, "就航日", True, 0)
            setJText(btnSave, "保存", True, 0)
            setJText(btnCancel, "キャンセル", True, 0)
        End If

        'V1.2.7 ADD START
        If (getOptionValue("OPTION_FLAG8") = "0") Then
            ' With OPTION_FLAG8 at "0" the second code and ship number fields are hidden, and
            ' btnSave_Click uses the same flag to skip M_SHIP2, so these fields are not saved in
            ' that case.
            lblCode2.Visible = False
            txtCode2.Visible = False
            lblSHIPNO.Visible = False
            txtSHIPNO.Visible = False
        End If
        'V1.2.7 ADD END

        '入力可能日を１００年前までに制限する
        dtpDeliv.MinDate = DateAdd(DateInterval.Year, -100, convDate(Now(), 2))

        '// フォーマット設定
        dtpDeliv.CustomFormat = glbAppOpt.strDATE_FMT

        '' ログ出力
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Fills the fields according to glbShipOpenMode, so that value must be set before the form is
    ''' loaded.
    ''' </summary>
    Private Sub frmShipEdit_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        '-- ログ出力
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '// フォーマット設定
        dtpDeliv.CustomFormat = glbAppOpt.strDATE_FMT

        Select Case glbShipOpenMode
            Case 1
                ' New ships start with the code XXX; when DB_TYPE is 0, btnSave_Click refuses that
                ' code case-insensitively, so the user must replace it.
                txtCode.Text = "XXX"
                txtCode.ReadOnly = False
                txtCode2.Text = ""                    'V1.2.7 ADD
                txtCode2.ReadOnly = False             'V1.2.7 ADD
                txtName.Text = ""
                dtpDeliv.Value = Now()

                '// フォーカスを移しアクティブに
                txtCode.Select()

                'V1.2.7 ADD START
                txtSHIPNO.Text = ""
                txtSHIPNO.ReadOnly = False
                'V1.2.7 ADD END

            Case 2
                ' Edit mode reads the active grid row, where column 2 holds the code and column 1
                ' holds the name; the code is read-only here, so only the name, code 2, ship
                ' number and date can be changed.
                Dim selRow As Integer = frmMain_HQS.sprSHIP.Sheets(0).ActiveRowIndex

                txtCode.Text = CStr(frmMain_HQS.sprSHIP.Sheets(0).GetValue(selRow, 2))
                txtCode.ReadOnly = True
                txtCode2.Text = getShipCode2(txtCode.Text)    'V1.2.7 ADD
                txtCode2.ReadOnly = False                     'V1.2.7 ADD
                txtName.Text = CStr(frmMain_HQS.sprSHIP.Sheets(0).GetValue(selRow, 1))
                dtpDeliv.Value = getShipDelivery()

                '// フォーカスを移しアクティブに
                txtName.Select()

                'V1.2.7 ADD START
                txtSHIPNO.Text = getSHIPNO(txtCode.Text)
                txtSHIPNO.ReadOnly = False
                'V1.2.7 ADD END

            Case Else
                'ログ出力
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)

                ' Any other mode disposes the form and returns before the snapshot below is taken,
                ' so the form is never set up for saving.
                MyBase.Dispose()
                Exit Sub
        End Select

        ' The snapshot is taken after the fields are filled, so a dialog the user has not touched
        ' compares equal and Save writes nothing.
        oldCode = txtCode.Text
        oldCode2 = txtCode2.Text     'V1.2.7 ADD
        oldSHIPNO = txtSHIPNO.Text   'V1.2.7 ADD
        oldName = txtName.Text
        oldDeliv = dtpDeliv.Value

        '-- ログ出力
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Disposes the form whenever it closes, whether through Save, Cancel or the window frame.
    ''' </summary>
    Private Sub frmShipEdit_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '/* リソースの解放 */
        MyBase.Dispose()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        '// キャンセル
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks the edits and writes them when anything changed, then closes with OK, or with Cancel
    ''' if the database write threw; a failed check selects the offending text and returns without
    ''' closing, so the dialog stays open.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim tran As Object = Nothing
        Dim strSQL As String = ""
        Dim strSQL2 As String = ""
        Dim writeFlg As Boolean = False
        Dim prevCnnShp As String = glbCNN_SHPDB
        Dim prevShipCode As String = glbAppInfo.SHIP_CODE
        Dim dlgResult As Windows.Forms.DialogResult = Windows.Forms.DialogResult.OK

        ' FindRow starts at the active row and is passed to the grid search; the code reads the
        ' search result back from it.
        Dim FindRow As Integer = frmMain_HQS.sprSHIP.Sheets(0).ActiveRowIndex
        Dim FindCol As Integer = 0
        Dim sheetCntMain As Integer = frmMain_HQS.sprSHIP.Sheets(0).RowCount

        '----- Error CheckV1.2.5 20170818

        If oldCode <> txtCode.Text Then
            writeFlg = True
            ' A code shorter than three characters is rejected; for example, "AB" (length 2)
            ' selects the text and returns without a message.
            If (txtCode.Text.Length < 3) Then
                txtCode.SelectAll()
                Exit Sub
            End If

            ' Searches column 2 from row 0 to the last row for the new code; a non-negative
            ' FindRow afterwards means another ship already uses it.
            frmMain_HQS.sprSHIP.Search(0, txtCode.Text, True, True, False, False, False, False, 0, 2, sheetCntMain - 1, 2, FindRow, FindCol)
            If (FindRow >= 0) Then
                txtCode.SelectAll()
                Exit Sub
            End If
        End If

        If oldCode2 <> txtCode2.Text Then
            writeFlg = True
            ' The same duplicate check is made for code 2 against column 9; it runs only when code
            ' 2 changed, so a code 2 that stays blank is never searched.
            frmMain_HQS.sprSHIP.Search(0, txtCode2.Text, True, True, False, False, False, False, 0, 9, sheetCntMain - 1, 9, FindRow, FindCol)
            If (FindRow >= 0) Then
                txtCode2.SelectAll()
                Exit Sub
            End If
        End If

        If oldSHIPNO <> txtSHIPNO.Text Then
            writeFlg = True
        End If

        If oldName <> txtName.Text Then
            writeFlg = True
        End If
        ' A blank or whitespace-only name blocks saving even when nothing else changed.
        If Trim(txtName.Text) = "" Then txtName.SelectAll() : Exit Sub

        ' Compares the full DateTime values, including the time of day that Load copied from Now()
        ' in mode 1.
        If System.DateTime.Compare(oldDeliv, dtpDeliv.Value) <> 0 Then
            writeFlg = True
        End If

        ' When nothing changed, no database work happens and the dialog still closes with OK.
        If writeFlg = True Then
            Select Case glbShipOpenMode
                Case 1
                    If glbAppInfo.DB_TYPE = 0 Then
                        ' The template's own code cannot be used for a new ship file.
                        If String.Equals(txtCode.Text, "xxx", StringComparison.OrdinalIgnoreCase) Then
                            txtCode.SelectAll()
                            Exit Sub
                        End If
                        ' Any existing file for this code is deleted before the template
                        ' SPICSC_DB_xxx.mdb is copied, so the new ship starts from a fresh copy of
                        ' the template.
                        If IO.File.Exists(glbAppInfo.DB_PATH & "SPICSC_DB_" & txtCode.Text & ".mdb") Then
                            IO.File.Delete(glbAppInfo.DB_PATH & "SPICSC_DB_" & txtCode.Text & ".mdb")
                        End If
                        IO.File.Copy(glbAppInfo.DB_PATH & "SPICSC_DB_xxx.mdb", glbAppInfo.DB_PATH & "SPICSC_DB_" & txtCode.Text & ".mdb")

                        ' From here on the session points at the new file; if the insert fails,
                        ' the catch block restores both globals from prevCnnShp and prevShipCode.
                        glbCNN_SHPDB = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & glbAppInfo.DB_PATH & "SPICSC_DB_" & txtCode.Text & ".mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
                        glbAppInfo.SHIP_CODE = txtCode.Text
                    End If

                    '// SQL(INSERT文)の作成
                    strSQL = "INSERT INTO M_SHIP (COMPANY_ID, SHIP_CODE, SHIP_NAME, " _
                         & "SHIP_DELIV) "
                    strSQL = strSQL & "VALUES ("
                    strSQL = strSQL & glbCompanyID.ToString & ","
                    strSQL = strSQL & "'" & Replace(txtCode.Text, "'", "''") & "',"
                    strSQL = strSQL & "'" & Replace(Trim(txtName.Text), "'", "''") & "',"
                    strSQL = strSQL & "'" & DECODE_Date(dtpDeliv.Value, 7) & "');"

                Case 2

                    If glbAppInfo.DB_TYPE = 0 Then
                        If oldCode <> txtCode.Text Then
                            ' Changing the ship code also renames its .mdb file so the file name
                            ' keeps matching SHIP_CODE, and then the globals are pointed at the
                            ' renamed file.
                            IO.File.Move(glbAppInfo.DB_PATH & "SPICSC_DB_" & oldCode & ".mdb", glbAppInfo.DB_PATH & "SPICSC_DB_" & txtCode.Text & ".mdb")

                            glbCNN_SHPDB = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & glbAppInfo.DB_PATH & "SPICSC_DB_" & txtCode.Text & ".mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
                            glbAppInfo.SHIP_CODE = txtCode.Text
                        End If
                    End If

                    '// SQL(UPDATE文)の作成
                    strSQL = "UPDATE M_SHIP SET"
                    strSQL = strSQL & " SHIP_CODE='" & Replace(txtCode.Text, "'", "''") & "',"
                    strSQL = strSQL & " SHIP_NAME='" & Replace(Trim(txtName.Text), "'", "''") & "',"
                    strSQL = strSQL & " SHIP_DELIV=" & DECODE_Date(dtpDeliv.Value, 8)
                    strSQL = strSQL & " WHERE COMPANY_ID=" & glbCompanyID
                    ' The row is found by SHIP_ID from glbAppInfo rather than by code, so
                    ' SHIP_CODE itself can be rewritten by this statement.
                    strSQL = strSQL & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & ";"
            End Select

            '// トランザクション開始
            cnn = openDatabase(glbCNN_CMNDB)
            ' The first call passes the connection with empty text and the second passes only the
            ' SQL; the transaction is then started on that connection and command.
            setCommandObj(cmd, cnn, "")
            setCommandObj(cmd, Nothing, strSQL)
            tran = setTransaction(cnn, cmd)

            Try
                '// （登録・更新）
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                cmd.ExecuteNonQuery()

                'V1.2.7 ADD START
                If (getOptionValue("OPTION_FLAG8") <> "0") Then
                    ' The M_SHIP2 write reuses the same command, so it runs in the same
                    ' transaction and is rolled back together with M_SHIP if it fails.
                    Select Case glbShipOpenMode
                        Case 1
                            strSQL2 = "INSERT INTO M_SHIP2 (COMPANY_ID, SHIP_CODE, SHIP_CODE2, SHIP_NO) "
                            strSQL2 = strSQL2 & "VALUES ("
                            strSQL2 = strSQL2 & glbCompanyID.ToString & ","
                            strSQL2 = strSQL2 & "'" & Replace(txtCode.Text, "'", "''") & "',"
                            strSQL2 = strSQL2 & "'" & Replace(txtCode2.Text, "'", "''") & "',"
                            strSQL2 = strSQL2 & "'" & Replace(txtSHIPNO.Text, "'", "''") & "');"
                        Case 2
                            '// SQL(SELECT文)の作成
                            strSQL = "SELECT COUNT(*) FROM M_SHIP2 WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & Replace(txtCode.Text, "'", "''") & "';"
                            ' In edit mode M_SHIP2 may have no row yet for this code, so a
                            ' COUNT(*) by company and code chooses between INSERT and UPDATE; a
                            ' count of zero gives an INSERT.
                            setCommandObj(cmd, Nothing, strSQL)

                            '// （問い合わせ）
                            If cmd.ExecuteScalar <= 0 Then
                                strSQL2 = "INSERT INTO M_SHIP2 (COMPANY_ID, SHIP_CODE, SHIP_CODE2, SHIP_NO) "
                                strSQL2 = strSQL2 & "VALUES ("
                                strSQL2 = strSQL2 & glbCompanyID.ToString & ","
                                strSQL2 = strSQL2 & "'" & Replace(txtCode.Text, "'", "''") & "',"
                                strSQL2 = strSQL2 & "'" & Replace(txtCode2.Text, "'", "''") & "',"
                                strSQL2 = strSQL2 & "'" & Replace(txtSHIPNO.Text, "'", "''") & "');"
                            Else '// SQL(UPDATE文)の作成
                                strSQL2 = "UPDATE M_SHIP2 SET"
                                strSQL2 = strSQL2 & " SHIP_CODE2='" & Replace(txtCode2.Text, "'", "''") & "',"
                                strSQL2 = strSQL2 & " SHIP_NO='" & Replace(txtSHIPNO.Text, "'", "''") & "' "
                                strSQL2 = strSQL2 & " WHERE COMPANY_ID=" & glbCompanyID
                                strSQL2 = strSQL2 & " AND SHIP_CODE='" & Replace(txtCode.Text, "'", "''") & "';"

                            End If
                    End Select

                    setCommandObj(cmd, Nothing, strSQL2)
                    Try
                        '// （登録・更新）
                        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL2)
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                        log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                        ' Rethrowing passes the failure to the outer catch, which rolls back the
                        ' M_SHIP write as well.
                        Throw ex
                    End Try
                End If
                'V1.2.7 ADD END

                tran.Commit()

            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

                '// メッセージを表示する
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", ex.Message)
                gclsMessageBox.Show(ex.Message, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

                '230424 START
                WriteTraceLog("frmShipEdit : save", ex)
                '230424 END

                tran.Rollback()
                ' A failed write closes the dialog with Cancel instead of OK, so the caller can
                ' tell that nothing was saved.
                dlgResult = Windows.Forms.DialogResult.Cancel

                ' Only a new ship on DB_TYPE 0 has a file created by this call, so only that case
                ' deletes the copied file and restores the connection string and ship code saved
                ' on entry.
                If glbAppInfo.DB_TYPE = 0 AndAlso glbShipOpenMode = 1 AndAlso IO.File.Exists(glbAppInfo.DB_PATH & "SPICSC_DB_" & txtCode.Text & ".mdb") Then
                    IO.File.Delete(glbAppInfo.DB_PATH & "SPICSC_DB_" & txtCode.Text & ".mdb")
                    glbCNN_SHPDB = prevCnnShp
                    glbAppInfo.SHIP_CODE = prevShipCode
                End If

            End Try

            '/* データベースのクローズ */
            closeDatabase(cnn)
        End If

        '// リソースの破棄
        subDispose(cmd)
        subDispose(cnn)

        '// 結果を返す
        Me.DialogResult = dlgResult
        Me.Close()
    End Sub

End Class
