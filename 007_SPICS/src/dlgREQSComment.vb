Imports log4net

Public Class dlgREQSComment

    ''' <summary>
    ''' ログ出力用
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Public Sub New()

        ' ログ出力
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        ' この呼び出しは、ウィンドウ デザイナで必要です。
        InitializeComponent()

        ' コントロール初期設定
        If glbAppInfo.LANG = 1 Then ' 日本語
            setJText(btnAttach, "添付ファイル", True, 0.0F)
            setJText(btnClose, "閉じる", True, 0.0F)
        End If

        ' ログ出力
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

    End Sub

    ''' <summary>
    ''' Fills the dialog from one history row, picked by glbCommentMode (1 for the order table, 2
    ''' for the delivery table) and by glbCommentID. It also decides whether the comment box can be
    ''' edited, which later tells btnClose_Click whether to write the text back.
    ''' </summary>
    Private Sub dlgREQSComment_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' ログ出力
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        Dim strSQL As String = ""
        Dim dbSHPCn As Object
        Dim dbCmd1 As Object = Nothing
        Dim dbRead As Object = Nothing

        ' Check SHPDB Connection
        dbSHPCn = openDatabase(glbCNN_SHPDB)
        ' The command is bound to the SHPDB connection here with no SQL yet. Each branch then
        ' passes Nothing and only supplies its SELECT text.
        setCommandObj(dbCmd1, dbSHPCn, "")

        ' Only modes 1 and 2 are handled. Any other value leaves the caption, the text box and the
        ' attachment controls as the designer set them, runs no query, and leaves dbRead as
        ' Nothing.
        Select Case glbCommentMode

            Case 1  'Requisition Comment
                Me.Text = setIfLangText("Requisition Comment", "発注コメント")
                btnAttach.Visible = True
                chkAttach.Visible = True
                ' cmnAttachment is shared outside this form, so it is emptied before loading.
                ' Otherwise, when the row has no attachments, names left from earlier use would
                ' stay in it.
                For i As Int16 = 0 To cmnAttachment.Length - 1
                    cmnAttachment(i) = ""
                Next

                strSQL = "SELECT * FROM ORDER_History "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND ORDER_History_ID=" & glbCommentID & ";"
                ' The department filter matches 'E' by default. For Dept_D, Replace turns
                ' "DEPT_CODE='E'" into "DEPT_CODE<>'E'". Replace changes every occurrence of
                ' "='E'", and this query holds just that one.
                If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If

                setCommandObj(dbCmd1, Nothing, strSQL)
                dbRead = setDataReader(dbCmd1)

                ' Only the first matching row is read. If no row matches, the text box keeps its
                ' designer text and chkAttach keeps its state.
                If dbRead.Read Then
                    Me.txtComment.Text = DECODE_Str(dbRead.Item("ORDR_Comment"))
                    If DECODE_Str(dbRead.Item("Attachment")) <> "" Then
                        chkAttach.Checked = True
                        Dim Att As String = DECODE_Str(dbRead.Item("Attachment"))
                        ' The Attachment column holds comma-separated names. For example,
                        ' "a.pdf,b.xls" gives cmnAttachment(0)="a.pdf" and
                        ' cmnAttachment(1)="b.xls", in stored order.
                        Dim AttArray() As String = Split(Att, ",")
                        For i As Int16 = 0 To AttArray.Length - 1
                            cmnAttachment(i) = AttArray(i)
                        Next
                    Else
                        chkAttach.Checked = False
                    End If
                End If

                Dim strMadeOn As String
                If glbAppInfo.SYSMODE = SystemMode.SP Then
                    strMadeOn = frmMain_DALTETEC.txtlREQSMadeOn.Text
                Else
                    strMadeOn = frmMain_HQS.txtlREQSMadeOn.Text
                End If
                ' With READ_ONLY authority the box is locked. btnClose_Click checks this same
                ' ReadOnly flag and then skips the UPDATE.
                If glbAppInfo.AUTHOR = MODE_USER.READ_ONLY Then
                    Me.txtComment.ReadOnly = True
                Else
                    Me.txtComment.ReadOnly = False
                End If

                closeDataReader(dbRead)


            ' Delivery comments have no attachments, so the attachment controls are hidden and
            ' cmnAttachment is neither cleared nor filled.
            Case 2  'Delivery Comment
                Me.Text = setIfLangText("Delivered Comment", "受領コメント")
                btnAttach.Visible = False
                chkAttach.Visible = False

                strSQL = "SELECT * FROM DELIV_History "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND DELIV_History_ID=" & glbCommentID & ";"
                If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If

                setCommandObj(dbCmd1, Nothing, strSQL)
                dbRead = setDataReader(dbCmd1)

                If dbRead.Read Then
                    Me.txtComment.Text = DECODE_Str(dbRead.Item("DELIV_Comment"))
                End If

                Dim strMadeOn As String
                If glbAppInfo.SYSMODE = SystemMode.SP Then
                    strMadeOn = frmMain_DALTETEC.txtlDELIVMadeOn.Text
                Else
                    strMadeOn = frmMain_HQS.txtlDELIVMadeOn.Text
                End If
                If glbAppInfo.AUTHOR = MODE_USER.READ_ONLY Then
                    Me.txtComment.ReadOnly = True
                Else
                    Me.txtComment.ReadOnly = False
                End If

                closeDataReader(dbRead)

        End Select

        ' DataBase Close
        closeDatabase(dbSHPCn)
        ' The reader and command are disposed after the connection is closed. In both modes the
        ' reader was already closed inside its branch.
        subDispose(dbRead)
        subDispose(dbCmd1)

        ' ログ出力
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

    End Sub

    Private Sub dlgREQSComment_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        Me.Dispose()

    End Sub

    ''' <summary>
    ''' When the box is editable, writes the text back to the row that was loaded. It then sets
    ''' DialogResult to tell the caller whether a comment (or, in mode 1, an attachment) exists.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        If Me.txtComment.ReadOnly = False Then

            Dim strSQL As String = ""
            Dim dbSHPCn As Object
            Dim dbCmd1 As Object = Nothing
            Dim st As Object = Nothing
            Dim blnFailed As Boolean = False

            Select Case glbCommentMode

                Case 1  'Requisition Comment
                    strSQL = "UPDATE ORDER_History "
                    strSQL = strSQL & "SET ORDR_Comment='" & DECODE_Str2(Me.txtComment.Text) & "' "
                    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    strSQL = strSQL & "AND ORDER_History_ID=" & glbCommentID & ";"

                Case 2  'Delivery Comment

                    strSQL = "UPDATE DELIV_History "
                    strSQL = strSQL & "SET DELIV_Comment='" & DECODE_Str2(Me.txtComment.Text) & "' "
                    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    strSQL = strSQL & "AND DELIV_History_ID=" & glbCommentID & ";"

            End Select

            ' The same department swap as in Load, so the UPDATE targets exactly the row that the
            ' SELECT read.
            If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            ' strSQL stays empty when glbCommentMode is neither 1 nor 2, so nothing is written and
            ' the dialog goes straight to setting its result.
            If strSQL <> "" Then

                dbSHPCn = openDatabase(glbCNN_SHPDB)
                setCommandObj(dbCmd1, dbSHPCn, strSQL)
                ' The UPDATE runs inside a transaction. It is committed only after ExecuteNonQuery
                ' succeeds, and it is rolled back in the Catch.
                st = setTransaction(dbSHPCn, dbCmd1)

                ' データ書込処理
                Try
                    'ログ出力
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    'SQLコマンド実行
                    dbCmd1.ExecuteNonQuery()
                    st.Commit()

                Catch ex As Exception
                    ' ログ出力
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    WriteTraceLog(Me.Name & " : btnClose_Click()", ex)
                    st.Rollback()
                    blnFailed = True
                    glbMSG = setIfLangText("Save failed.", "保存に失敗しました。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, CType(-1, MessageBoxDefaultButton))
                End Try

                ' DataBase Close
                closeDatabase(dbSHPCn)
                subDispose(dbCmd1)
                ' After a failed save the method returns before DialogResult is set or Close is
                ' called, so the dialog stays open with the typed text still in it.
                If blnFailed Then Exit Sub
            End If
        End If

        ' No is the default. For example, in mode 1 a comment of "   " with cmnAttachment(0)=""
        ' trims to length 0 and stays No. The same blank comment with one attachment gives Yes.
        Me.DialogResult = Windows.Forms.DialogResult.No

        If glbCommentMode = 1 Then  ' Create New Order
            If Trim(Me.txtComment.Text).Length > 0 OrElse cmnAttachment(0) <> "" Then
                Me.DialogResult = Windows.Forms.DialogResult.Yes
            End If
        Else    ' Sent New Delivery
            ' In delivery mode only non-blank text counts, because attachments are not used there.
            If Trim(Me.txtComment.Text).Length > 0 Then
                Me.DialogResult = Windows.Forms.DialogResult.Yes
            End If
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Opens the attachment dialog modally, then syncs the checkbox from cmnAttachment. As in
    ''' btnClose_Click, a non-empty first entry is the only test for whether any attachment exists.
    ''' </summary>
    Private Sub btnAttach_Click(sender As Object, e As EventArgs) Handles btnAttach.Click
        Dim instance As New dlgAttachment
        instance.ShowDialog(Me)
        If cmnAttachment(0) <> "" Then
            chkAttach.Checked = True
        Else
            chkAttach.Checked = False
        End If

    End Sub
End Class
