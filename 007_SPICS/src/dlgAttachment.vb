Imports log4net

''' <summary>
''' Dialog that lists up to cmnItemMax attachment names for the current ORDER_History record. It
''' copies added files into glbAttachPATH, saves the names as a comma-separated list through
''' updateAttachment, and opens read-only copies from glbINIPATH\Temp.
''' </summary>
Public Class dlgAttachment
    '******************************************************************************
    '**　機能：コンストラクタ
    '**　引数：なし
    '******************************************************************************
    Public Sub New()
        ' Each traced method logs BEGIN and END with its own name, found through reflection, so
        ' the log shows which handler ran.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If glbAppInfo.LANG = 1 Then
            ' 選択リスト > 添付ファイル
            Me.Text = "添付ファイル"
            ' Texts are replaced only when glbAppInfo.LANG is 1; for any other value the designer
            ' texts stay as they are.
            setJText(btnAdd, "追加", True, 0.0F)
            setJText(btnDelete, "削除", True, 0.0F)
            setJText(btnRefer, "参照", True, 0.0F)
            setJText(btnClose, "閉じる", True, 0.0F)
            setJText(lblAttachment, "添付ファイルリスト(最大5件)", True, 0.0F)
            setJText(lblNote, "使用中のPCにインストールされているアプリケーションソフトの有無により選択されたファイルを開くことができない場合があります。", True, 0.0F)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)
    End Sub

    ''' <summary>
    ''' One shared logger, named after the declaring type, serves every instance of the dialog.
    ''' </summary>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Caps the list length and bounds the loops in dispAttachList and updateAttachment, which read
    ''' and write cmnAttachment at indices 0 to cmnItemMax-1.
    ''' </summary>
    Private cmnItemMax As Short = 5     ' 添付ファイルの最大数

    '******************************************************************************
    '**　機能：画面ロード時の処理
    '**　引数：object sender　： 呼び出し元のコントロール
    '**　　　：EventArgs e　：イベント　 
    '******************************************************************************
    Private Sub dlgAttachment_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)

        ' 初期化
        btnAdd.Visible = False
        ' Add and Delete start hidden and are shown only in SYSMODE 0 when AUTHOR is not 5, so in
        ' every other case the dialog only lets files be opened.
        btnDelete.Visible = False

        ' 添付ファイルリストを表示
        ' 最初の1行目を選択状態にする
        dispAttachList()
        ' dispAttachList leaves the last row selected; this overrides it with the first, e.g. with
        ' 3 names row 0 is selected rather than row 2.
        If lstAttachment.Items.Count > 0 Then lstAttachment.SelectedIndex = 0
        If lstAttachment.Items.Count > 0 Then
            ' Refer needs a selected row, so it is enabled only when at least one name is listed.
            btnRefer.Enabled = True
        Else
            btnRefer.Enabled = False
        End If

        ' 追加・削除可能にする
        Select Case glbAppInfo.SYSMODE
            ' DALTETEC and Ship Side
            Case 0
                ' Admin権限以外の場合
                If (glbAppInfo.AUTHOR <> 5) Then
                    ' Delete follows the same empty-list rule as Refer; Add follows the limit
                    ' below.
                    btnAdd.Visible = True
                    btnDelete.Visible = True

                    If lstAttachment.Items.Count > 0 Then
                        btnDelete.Enabled = True
                    Else
                        btnDelete.Enabled = False
                    End If

                    ' Add stays enabled while there is room, e.g. 4 names enable it and 5 disable
                    ' it.
                    If lstAttachment.Items.Count < cmnItemMax Then
                        btnAdd.Enabled = True
                    Else
                        btnAdd.Enabled = False
                    End If
                End If

        End Select

        ' 一時ファイル格納フォルダがない場合、作成する
        If Not System.IO.Directory.Exists(glbINIPATH & "\Temp") Then
            ' btnClose_Click lists the files in this folder, so it is created on load as well as
            ' in OpenAttachment.
            System.IO.Directory.CreateDirectory(glbINIPATH & "\Temp")
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)

    End Sub

    '******************************************************************************
    '**　機能：フォームがクローズされた時の処理
    '**　引数：object sender　： 呼び出し元のコントロール
    '**　　　：EventArgs e　：イベント　 
    '******************************************************************************
    Private Sub dlgAttachment_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The form is disposed as soon as it closes, so each display needs a new instance.
        MyBase.Dispose()
    End Sub

    '******************************************************************************
    '**　機能：ボタン「閉じる」を選択した時の処理
    '**　引数：object sender　： 呼び出し元のコントロール
    '**　　　：EventArgs e　：イベント　 
    '******************************************************************************
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Dim objInfo As System.IO.FileInfo()
        Dim lvrIdx As Integer

        ' 一時ファイル格納フォルダの一時ファイルを全て削除する
        objInfo = My.Computer.FileSystem.GetDirectoryInfo(glbINIPATH & "\Temp").GetFiles("*.*")
        ' Every file in Temp is removed, including copies left by earlier sessions. This runs only
        ' on the Close button; closing the window another way goes straight to FormClosed and
        ' leaves the copies in place.
        For lvrIdx = 0 To objInfo.Length - 1
            Try
                ' OpenAttachment marks its copies read-only, and File.Delete refuses read-only
                ' files, so the attribute is reset first.
                System.IO.File.SetAttributes(objInfo(lvrIdx).FullName, System.IO.FileAttributes.Normal)
                System.IO.File.Delete(objInfo(lvrIdx).FullName)
            Catch ex As Exception
                ' A file that cannot be deleted, e.g. one still open in a viewer, is logged and
                ' skipped so the loop goes on with the rest.
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            End Try
        Next

        ' 閉じる
        Me.Close()

    End Sub

    '******************************************************************************
    '**　機能：ボタン「参照」を選択した時の処理
    '**　引数：object sender　： 呼び出し元のコントロール
    '**　　　：EventArgs e　：イベント　 
    '******************************************************************************
    Private Sub btnRefer_Click(sender As Object, e As EventArgs) Handles btnRefer.Click

        ' 添付ファイルを開く
        Call OpenAttachment()

    End Sub
    '******************************************************************************
    '**　機能：ボタン「追加」を選択した時の処理
    '**　引数：object sender　： 呼び出し元のコントロール
    '**　　　：EventArgs e　：イベント　 
    '******************************************************************************
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' lvrIdx walks the current list when checking for a duplicate name.
        Dim lvrIdx As Integer
        Dim lvrFileName As String

        'Set up the OpenFileDialog information:
        With Me.OpenFileDialog1

            'Set some filters for specific types of files:
            .Filter = "Document Files (*.xls,*.xlsx,*.doc,*.docx,*.pdf,*.txt)|*.xls;*.xlsx;*.doc;*.docx;*.pdf;*.txt" & _
            "|Picture Files (*.jpg,*.bmp,*.tif,*.gif,*.png)|*.jpg;*.bmp;*tif;*gif;*.png"

            'Set an initial directory:
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments

            'Set a filename manually rather than let the OpenFileDialog do it:
            .FileName = ""

            'Popup the OpenFileDialog and do the selection operation:
            If .ShowDialog(IIf(glbAppInfo.SYSMODE = 0, frmMain_DALTETEC, frmMain_HQS)) <> Windows.Forms.DialogResult.Cancel Then

                ' The destination is keyed only by file name, e.g. picking C:\Docs\a.pdf targets
                ' glbAttachPATH\a.pdf, so same-named files from different folders share one stored
                ' copy.
                lvrFileName = glbAttachPATH & "\" & OpenFileDialog1.SafeFileName

                ' 既存のリストに同じファイルがないかを調べる
                For lvrIdx = 0 To lstAttachment.Items.Count - 1
                    ' Names are compared in upper case, so Spec.PDF matches an existing spec.pdf.
                    If Me.OpenFileDialog1.SafeFileName.ToUpper() = lstAttachment.Items(lvrIdx).ToUpper() Then
                        ' 同一ファイルを上書きコピーOKかどうか？
                        If Me.OpenFileDialog1.FileName.ToUpper() <> lvrFileName.ToUpper() Then
                            glbMSG = setIfLangText("The file is already attached." & vbCrLf & _
                                                     "If you select [OK], the file is overwritten.", "ファイルは既に添付されています。" & vbCrLf & _
                                                     "[OK]を選択すると上書きされます。")
                            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                            ' Cancel leaves everything unchanged; OK falls through to the
                            ' overwrite copy.
                            Select Case gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OKCancel,
                                                            MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                                Case Windows.Forms.DialogResult.Cancel
                                    ' 元に戻す
                                    log.WarnFormat("[UI] Click Cancel")
                                    Exit Sub
                                Case Windows.Forms.DialogResult.OK
                                    log.WarnFormat("[UI] Click OK")
                            End Select
                            ' ファイル上書きコピー
                            System.IO.File.Copy(Me.OpenFileDialog1.FileName, lvrFileName, True)
                            ' The name is already listed, so after the copy the handler returns
                            ' without adding a row or calling updateAttachment.
                            Exit Sub
                        Else
                            ' 同一ファイル名としてファイル上書きいらないので戻る
                            glbMSG = setIfLangText("The file is already attached.", "ファイルは既に添付されています。")
                            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                            Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                            ' Picking the stored file again only informs the user; nothing
                            ' changes.
                            Exit Sub
                        End If
                    End If
                Next

                ' 他の依頼時に添付済のファイル名と同名だった場合
                If Me.OpenFileDialog1.FileName.ToUpper() <> lvrFileName.ToUpper() Then
                    ' Defaulting to Yes means a name with no file yet in the folder is copied
                    ' without asking.
                    Dim msgAns As Long = vbYes

                    ' A file with this name is already in the folder but not in this list. Yes
                    ' overwrites it, No keeps it and only adds the name, and Cancel adds nothing.
                    If System.IO.File.Exists(lvrFileName) = True Then
                        glbMSG = setIfLangText("The file is already existing for another report." & vbCrLf & _
                                                 "If you select [Yes], the existing file is overwritten." & vbCrLf & _
                                                 "If you select [No], the existing file isn't overwritten.", "ファイルは他のレポートで既に登録されています。" & vbCrLf & _
                                                 "[Yes]を選択すると上書きされます。" & vbCrLf & _
                                                 "[No]を選択するとリストのみ登録されます。")
                        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                        ' 更新確認
                        msgAns = gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.YesNoCancel,
                                                      MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                        If msgAns = MsgBoxResult.Cancel Then
                            ' キャンセルなので戻る
                            log.WarnFormat("[UI] Click Cancel")
                            Exit Sub
                        ElseIf msgAns = vbYes Then
                            log.WarnFormat("[UI] Click Yes")
                        ElseIf msgAns = vbNo Then
                            log.WarnFormat("[UI] Click No")
                        End If
                    End If

                    ' Only Yes, or the default when no prompt was shown, copies the file; No still
                    ' adds the name below.
                    If msgAns = vbYes Then
                        ' ファイル上書きコピー
                        System.IO.File.Copy(Me.OpenFileDialog1.FileName, lvrFileName, True)
                    End If
                End If

                ' 添付ファイルリストに追加する
                lstAttachment.Items.Add(Me.OpenFileDialog1.SafeFileName)
                ' The new name must be in the list before updateAttachment, which rebuilds the
                ' cache and database value from the list contents.
                updateAttachment()

                ' After a successful add the list is never empty, so Refer and Delete become
                ' usable.
                If lstAttachment.Items.Count > 0 Then
                    btnRefer.Enabled = True
                    btnDelete.Enabled = True
                End If

                ' e.g. the fifth add disables Add until a row is deleted.
                If lstAttachment.Items.Count >= cmnItemMax Then btnAdd.Enabled = False

                ' The newly added row is the last one and becomes the selection.
                lstAttachment.SelectedIndex = lstAttachment.Items.Count - 1
            End If
        End With

    End Sub

    '******************************************************************************
    '**　機能：ボタン「削除」を選択した時の処理
    '**　引数：object sender　： 呼び出し元のコントロール
    '**　　　：EventArgs e　：イベント　 
    '******************************************************************************
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        ' lvrFolderPath is the attachment folder with a trailing backslash, prefixed to listed
        ' names to build file paths.
        Dim lvrFolderPath As String

        ' リストが選択されていない場合、エラーで戻る
        If lstAttachment.SelectedItem = Nothing Then
            ' 削除する項目を選択してください
            glbMSG = setIfLangText("Please select the item to delete.", "削除する項目を選択してください。")
            ' With no row selected the handler warns and returns before any file or list change.
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        ' Listed names are stored without a folder, so this prefix builds each full path.
        lvrFolderPath = glbAttachPATH & "\"
        ' この添付ファイルを削除します。
        ' よろしいですか?
        glbMSG = setIfLangText("Are you sure to delete this attached file ?", "この添付ファイルを削除します。" & vbCrLf & _
                                                        "よろしいですか?")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.YesNo,
                                    MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = Windows.Forms.DialogResult.Yes Then
            log.WarnFormat("[UI] Click Yes")
            ' The stored file is handled only if it exists; the list entry is removed either way.
            If System.IO.File.Exists(lvrFolderPath & lstAttachment.Items(lstAttachment.SelectedIndex)) = True Then
                ' 他のレポートで使用されていないかチェックする
                If checkAttachment(lstAttachment.Items(lstAttachment.SelectedIndex), glbCommentID) = False Then
                    ' When checkAttachment returns False the file is renamed with a DEL#_ prefix,
                    ' e.g. a.pdf becomes DEL#_a.pdf. If a DEL#_ file with that name already
                    ' exists, the original is deleted instead, because Move cannot replace an
                    ' existing target. When checkAttachment returns True the file is left
                    ' untouched.
                    If System.IO.File.Exists(lvrFolderPath & "DEL#_" & lstAttachment.Items(lstAttachment.SelectedIndex)) = True Then
                        System.IO.File.Delete(lvrFolderPath & lstAttachment.Items(lstAttachment.SelectedIndex))
                    Else
                        System.IO.File.Move(lvrFolderPath & lstAttachment.Items(lstAttachment.SelectedIndex), lvrFolderPath & "DEL#_" & lstAttachment.Items(lstAttachment.SelectedIndex))
                    End If
                End If
            End If
            ' RemoveAt uses the row chosen before the prompt, and updateAttachment then writes the
            ' shortened list.
            lstAttachment.Items.RemoveAt(lstAttachment.SelectedIndex)
            updateAttachment()
        Else
            ' Answering No leaves the list as it was, but the button states and selection below
            ' are still refreshed.
            log.WarnFormat("[UI] Click No")
        End If

        ' Refer and Delete are disabled once the last name is gone.
        If lstAttachment.Items.Count <= 0 Then
            btnRefer.Enabled = False
            btnDelete.Enabled = False
        End If

        ' Any deletion that drops the count below cmnItemMax re-enables Add.
        If lstAttachment.Items.Count < cmnItemMax Then
            btnAdd.Enabled = True
        End If

        ' 最後の行のチェックを外し、最後行の左端にフォーカスを移す
        If lstAttachment.Items.Count > 0 Then
            ' When the current index is below Count, which includes -1 after RemoveAt clears the
            ' selection, the last row is selected. For example, deleting one of 3 names leaves 2
            ' and selects index 1.
            If lstAttachment.SelectedIndex >= lstAttachment.Items.Count Then
            Else
                lstAttachment.SelectedIndex = lstAttachment.Items.Count - 1
            End If
        End If
    End Sub

    '******************************************************************************
    '**　機能：リスト「添付ファイルリスト」をダブルクリックした時の処理
    '**　引数：object sender　： 呼び出し元のコントロール
    '**　　　：EventArgs  e　：イベント　 
    '******************************************************************************
    Private Sub lstAttachment_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstAttachment.MouseDoubleClick
        ' 添付ファイルを開く
        Call OpenAttachment()

    End Sub

    '******************************************************************************
    '**　機能：表示処理：添付ファイル
    '**　引数：なし
    '******************************************************************************
    Private Sub dispAttachList()
        Dim lvrIndex As Integer
        Dim lvrCount As Integer = 0

        ' The list is cleared first, so repeated calls do not duplicate rows.
        lstAttachment.Items.Clear()

        ' 添付ファイルリストを表示
        For lvrIndex = 0 To cmnItemMax - 1
            ' Empty slots are skipped and the rest close up, e.g. slots a, "", b show as a and b.
            If cmnAttachment(lvrIndex) <> "" Then
                lstAttachment.Items.Add(cmnAttachment(lvrIndex))
                lvrCount = lvrCount + 1
            End If
        Next lvrIndex

        ' 最後の行のチェックを外し、最後行の左端にフォーカスを移す
        If lstAttachment.Items.Count > 0 Then
            ' Right after Clear the index is -1, so this branch always selects the last loaded
            ' row.
            If lstAttachment.SelectedIndex >= lstAttachment.Items.Count Then

            Else
                lstAttachment.SelectedIndex = lstAttachment.Items.Count - 1
            End If
        End If

    End Sub

    '******************************************************************************
    '**　機能：添付、及び削除時に、REQUISロックを更新する処理
    '**　引数：なし
    '**　機能：　※ORDER_Historyの該当レコードへの添付ファイル名「Attachment」を
    '**　　　　　更新する
    '******************************************************************************
    Private Sub updateAttachment()
        ' Keeps cmnAttachment and the Attachment column in step with the list; both callers run it
        ' right after changing the list.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Dim lvrIndex As Integer
        Dim strSql As String
        Dim strAttach As String = ""

        'リストからキャッシュへ
        For lvrIndex = 0 To lstAttachment.Items.Count - 1
            ' Slots are filled in list order, so slot 0 always holds the first row.
            cmnAttachment(lvrIndex) = CStr(lstAttachment.Items(lvrIndex))
        Next

        ' Trailing slots are blanked so a removed name cannot reappear, e.g. 3 names clear slots 3
        ' and 4; with 5 names this loop does not run.
        For lvrIndex = lstAttachment.Items.Count To cmnItemMax - 1
            cmnAttachment(lvrIndex) = ""
        Next

        'キャッシュからDBへ
        For lvrIndex = 0 To lstAttachment.Items.Count - 1
            cmnAttachment(lvrIndex) = CStr(lstAttachment.Items(lvrIndex))
            ' Names are joined with commas and no trailing comma, e.g. a.pdf,b.jpg, and an empty
            ' list writes an empty string.
            If strAttach <> "" Then strAttach = strAttach & ","
            strAttach = strAttach & lstAttachment.Items(lvrIndex)
        Next

        '自分のレコードに対するUPDATE
        strSql = "UPDATE ORDER_History SET Attachment='" & Replace(strAttach, "'", "''") & "' "
        ' Before this, single quotes in names are doubled so the value stays one SQL literal. Only
        ' the row matching the company, ship and glbCommentID is updated, and the numeric IDs are
        ' appended unquoted.
        strSql = strSql & "WHERE DEPT_CODE='E' AND COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " "
        strSql = strSql & "AND ORDER_History_ID=" & glbCommentID & ";"

        '5.02.17 Add S
        If glbAppInfo.INIT_DEPT = 0 Then
            'glbDeptCodeが"E"でない場合はupdateしない条件を逆にする
            strSql = Replace(strSql, "='E'", "<>'E'")
        End If

        ' closeDatabase runs in Finally, so the connection closes even if ExecuteNonQuery throws.
        ' The exception still reaches the button handler after the list has already changed.
        Dim db As Object = openDatabase(glbCNN_SHPDB)
        Dim cmd As Object = Nothing
        Try
            Call setCommandObj(cmd, db, strSql)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSql)
            cmd.ExecuteNonQuery()
        Finally
            Call closeDatabase(db)
        End Try
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)

    End Sub

    '******************************************************************************
    '**　機能：添付ファイルを開く処理
    '**　引数：なし
    '**　機能：選択中の添付ファイルを開く
    '******************************************************************************
    Private Sub OpenAttachment()
        ' Shared by the Refer button and a double-click, so both open files the same way.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Dim lvrFilePath As String
        Dim lvrTempPath As String
        Dim lvrFileName As String
        Dim strPath As String
        ' Res receives the result of Run but is not examined afterwards.
        Dim Res As Integer
        Dim objShell As Object
        Dim myError As Boolean

        ' リストが選択されていない場合、エラーで戻る
        If lstAttachment.SelectedItem = Nothing Then
            ' 表示する項目を選択してください
            glbMSG = setIfLangText("Please select the item to refer.", "表示する項目を選択してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Exit Sub
        End If

        ' ファイルの存在チェック
        lvrFilePath = glbAttachPATH & "\" & lstAttachment.Items(lstAttachment.SelectedIndex)
        ' The stored copy in glbAttachPATH is checked first; a missing file stops here with a
        ' message.
        If System.IO.File.Exists(lvrFilePath) = False Then
            ' この添付ファイルは見つかりません。
            glbMSG = setIfLangText("This attached file is not found.", "この添付ファイルは見つかりません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Exit Sub
        End If

        ' ファイルのオープンNG拡張子チェック
        If System.IO.Path.GetExtension(lvrFilePath).ToLower = ".xlm" Then
            ' この添付ファイルは開けません。
            glbMSG = setIfLangText("This attached file is not opend.", "この添付ファイルは開けません。")
            ' The extension is compared in lower case, so A.XLM is refused as well as a.xlm,
            ' before anything is copied.
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 3, System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Exit Sub
        End If

        ' 一時ファイル格納フォルダがない場合、作成する
        If Not System.IO.Directory.Exists(glbINIPATH & "\Temp") Then
            ' OpenAttachment may run without Load having created the folder in this session, so it
            ' checks again.
            System.IO.Directory.CreateDirectory(glbINIPATH & "\Temp")
        End If

        ' ファイルのコピー
        lvrTempPath = glbINIPATH & "\Temp\" & lstAttachment.Items(lstAttachment.SelectedIndex)
        ' The temp copy is refreshed only if it is missing or its last-write time differs from the
        ' stored file. File.Copy keeps the source time, so later opens reuse the copy until the
        ' attachment changes. Its read-only flag is cleared first because the overwrite would fail
        ' on a read-only target.
        If System.IO.File.Exists(lvrTempPath) = False OrElse System.IO.File.GetLastWriteTime(lvrTempPath) <> System.IO.File.GetLastWriteTime(lvrFilePath) Then
            ' 一時フォルダにコピー
            If System.IO.File.Exists(lvrTempPath) Then System.IO.File.SetAttributes(lvrTempPath, IO.FileAttributes.Normal)
            ' The copy is set to ReadOnly alone, so the viewer cannot save over it in place.
            System.IO.File.Copy(lvrFilePath, lvrTempPath, True)
            ' 添付したファイルを読み取り専用にする
            System.IO.File.SetAttributes(lvrTempPath, IO.FileAttributes.ReadOnly)
        End If

        ' Late-bound WScript.Shell; Run opens the file with its associated program, window style
        ' 1, and False so the dialog does not wait for the program to exit.
        objShell = CreateObject("Wscript.Shell")
        myError = False

        ' The wait cursor is restored to the default after both launch attempts.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try
            ' The path is wrapped in double quotes so spaces in folder or file names do not split
            ' the command.
            lvrFileName = """" & lvrTempPath & """"
            Res = objShell.Run(lvrFileName, 1, False)
        Catch ex As Exception
            ' エラー発生時
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            ' エラー
            myError = True
        End Try

        ' Check File exists
        If myError = True Then
            Try
                ' If Run throws, e.g. when no program is associated, image extensions are retried
                ' with mspaint.exe and every other type shows a message.
                strPath = System.IO.Path.GetExtension(lvrTempPath).ToLower
                If strPath = ".jpg" OrElse strPath = ".bmp" OrElse strPath = ".tif" OrElse strPath = ".gif" OrElse strPath = ".png" Then
                    ' The quoted temp path is passed as Paint's argument.
                    lvrFileName = "mspaint.exe" & " " & """" & lvrTempPath & """"
                    Res = objShell.Run(lvrFileName, 1, False)
                Else
                    ' この添付ファイルは開けませんでした。
                    glbMSG = setIfLangText("This attached file is not opened.", "この添付ファイルは開けませんでした。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                End If
            Catch ex As Exception
                ' エラー発生時
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                ' A failure of the fallback itself is logged and shown with the same message as an
                ' unsupported type.
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                ' この添付ファイルは開けませんでした。
                glbMSG = setIfLangText("This attached file is not opened.", "この添付ファイルは開けませんでした。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            End Try
        End If

        ' The cursor is reset whichever path was taken, including after an error.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        objShell = Nothing

        ' Focus goes back to the list so the next row can be picked at once.
        lstAttachment.Focus()
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodInfo.GetCurrentMethod.Name)
    End Sub

End Class
