' Deletes a ship, chosen by the code typed into the dialog, for the current company. After the
' user confirms, it checks that the ship exists in M_SHIP and then deletes its rows from M_SHIP
' and M_SHIP2 in one transaction, rolling back if either delete fails. After a commit it makes the
' matching row active in the main form's ship grid and closes with OK. The connection, company ID,
' language and title all come from shared globals.
Imports SPICS.mdlCommonTable
Imports System.Data.OleDb
Public Class frmShipDelete


#Region "Global Variables"
    ''' <summary>
    ''' One logger for the class, used for begin/end traces, message boxes and SQL writes.
    ''' </summary>
    Private Shared ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

#End Region

#Region "Procedure Region"

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' 画面コントロールの初期化
        InitializeComponent()

        ' Only LANG = 1 switches the title, guide, label and buttons to Japanese; any other value
        ' keeps the designer text.
        If glbAppInfo.LANG = 1 Then
            Call setJText(Me, "船舶の削除")           'タイトル（日本語化）
            Call setJText(lblGuide, "削除する船舶コード入力してください。")
            Call setJText(lblCode, "コード:")      '   コード（日本語化）
            Call setJText(btnDelete, "削除")         '  削除（日本語化）
            Call setJText(btnCancel, "キャンセル")     '  キャンセル（日本語化）
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub


#End Region

#Region "Windows Controls Events"

    Private Sub frmShipDelete_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The code box is blanked on every load, so the form never opens with an earlier entry.
        txtCode.Text = ""
        txtCode.SelectAll()

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    ''' <summary>
    ''' Releases the form as soon as it has closed.
    ''' </summary>
    Private Sub frmShipDelete_FormClosed(ByVal sender As Object,
                                        ByVal e As FormClosedEventArgs) _
        Handles MyBase.FormClosed

        MyBase.Dispose()

    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        Dim cnCN As Object = Nothing
        Dim cmCM As Object = Nothing
        Dim trTRN As Object = Nothing
        Dim rdRD As Object = Nothing

        ' With an empty code no connection opens and no message shows; only the final disposals
        ' run, on objects that are still Nothing.
        If txtCode.Text <> "" Then

            ' データベースのオープン
            cnCN = openDatabase(glbCNN_CMNDB)

            ' コマンド・オブジェクトのセット
            Call setCommandObj(cmCM, cnCN)

            'メッセージの表示
            glbMSG = setIfLangText("Are you sure to delete all relational data of selected ship?", "選択されている船舶に関連する全てのデータは削除されます。よろしいですか？")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            ' Only Yes goes on to the lookup; No falls through to close the connection and leaves
            ' the dialog open.
            If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.YesNo,
                MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = DialogResult.Yes Then
                log.WarnFormat("[UI] Click Yes")

                Dim strSQL As String = ""
                ' The ship is checked first, so an unknown code never starts a transaction. OleDb
                ' binds @SHIP_CODE by position, MySQL by its name.
                strSQL = "SELECT * FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE=@SHIP_CODE;"
                Call setCommandObj(cmCM, Nothing, strSQL)
                cmCM.Parameters.Clear()
                cmCM.Parameters.AddWithValue("@SHIP_CODE", txtCode.Text)
                rdRD = setDataReader(cmCM)

                ' An unknown code shows a message, releases everything and closes the dialog with
                ' Cancel before any transaction begins.
                If Not rdRD.HasRows Then
                    glbMSG = setIfLangText("The Ship Code is not correct.", "選択した船コードは存在しません")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, CType(-1, MessageBoxDefaultButton))
                    rdRD.Close()
                    closeDatabase(cnCN)
                    subDispose(rdRD)
                    subDispose(cmCM)
                    DialogResult = DialogResult.Cancel
                    Me.Close()
                    Exit Sub
                End If
                ' The reader is closed before the same connection runs further commands.
                rdRD.Close()
                ' トランザクションの設定
                trTRN = setTransaction(cnCN, cmCM)

                ' Both deletes share one transaction, so either both tables lose the ship's rows
                ' or, after any exception, neither does.
                Try
                    ' M_SHIPの削除
                    strSQL = "DELETE FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID &
                            " AND SHIP_CODE=@SHIP_CODE;"
                    Call setCommandObj(cmCM, Nothing, strSQL)
                    ' cmCM is reused for every statement, so its parameters are cleared before the
                    ' code is bound again.
                    cmCM.Parameters.Clear()
                    cmCM.Parameters.AddWithValue("@SHIP_CODE", txtCode.Text)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    cmCM.ExecuteNonQuery()

                    'M_SHIP2の削除
                    strSQL = "DELETE FROM M_SHIP2 WHERE COMPANY_ID=" & glbCompanyID &
                            " AND SHIP_CODE=@SHIP_CODE;"
                    Call setCommandObj(cmCM, Nothing, strSQL)
                    cmCM.Parameters.Clear()
                    cmCM.Parameters.AddWithValue("@SHIP_CODE", txtCode.Text)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    cmCM.ExecuteNonQuery()

                    trTRN.Commit()
                    Exit Try
                Catch ExceptionErr As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ExceptionErr.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ExceptionErr.StackTrace)

                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", ExceptionErr.Message)
                    gclsMessageBox.Show(ExceptionErr.Message, glbAppInfo.TITLE, MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                    ' After a failure the transaction is rolled back and the connection is closed,
                    ' but the dialog stays open with no result set, so the user can try again or
                    ' cancel.
                    trTRN.Rollback()
                    closeDatabase(cnCN)
                    subDispose(rdRD)
                    subDispose(cmCM)
                    Exit Sub
                End Try

                ' Searches column 2 of the main form's first sheet for the deleted code. If the
                ' code is in row 3, ActiveRowIndex becomes 3; with no match, the active row is
                ' left unchanged.
                Dim i As Integer
                For i = 0 To frmMain_HQS.sprSHIP.Sheets(0).RowCount - 1
                    If frmMain_HQS.sprSHIP.Sheets(0).GetValue(i, 2) = txtCode.Text Then
                        frmMain_HQS.sprSHIP.Sheets(0).ActiveRowIndex = i
                        Exit For
                    End If
                Next

                ' OK is returned only after a successful commit.
                DialogResult = DialogResult.OK
                Me.Close()
            Else
                log.WarnFormat("[UI] Click No")
            End If
            ' Reached after No and also after the OK close, because Me.Close does not end this
            ' method.
            closeDatabase(cnCN)

        End If

        ' Runs on every path except the two early exits, which release these objects themselves.
        subDispose(rdRD)
        subDispose(cmCM)

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click

        DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

#End Region

End Class
