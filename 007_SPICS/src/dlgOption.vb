' Shows a settings dialog that loads display, date, sort, category, currency, order notification,
' email and import/export choices from INI keys, control values and the common database, then
' writes them back when OK is pressed. The constructor swaps captions to Japanese, and the Load
' handler sets every control while glbSkipEvnt is raised so CheckedChanged handlers stay quiet.
' SYSMODE and option flags decide which groups appear, and btnOK_Click saves the email and
' import/export sections only when their groups are visible. After saving, OK runs several shared
' refresh routines before closing with DialogResult.OK. GetCurrencyData reads and SetCurrencyData
' updates the M_COMPANY row for glbCompanyID, the update inside a transaction.
Imports System.IO
Imports EmailLib
Imports log4net

Public Class dlgOption

    ''' <summary>
    ''' One logger shared by every instance; DeclaringType resolves to this class, so log lines are
    ''' tagged with dlgOption.
    ''' </summary>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Public Sub New()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' Only LANG 1 replaces captions; any other value keeps the designer text.
        If glbAppInfo.LANG = 1 Then
            setJText(Me, "画面設定", True, 0)
            setJText(Me.grpGV, "ガイダンスビュー", True, 0)
            setJText(Me.optGV1, "表示", True, 0)
            setJText(Me.optGV2, "自動終了", True, 0)
            setJText(Me.grpDF, "日付形式", True, 0)
            setJText(Me.grpSortType, "配列の並び替え", True, 0)
            setJText(Me.optSort1, "機器コード >> 部品コード", True, 0)
            setJText(Me.optSort2, "図面情報 >> 機器コード >> 部品コード", True, 0)
            setJText(Me.grpCategory, "カテゴリタイプ", True, 0)
            setJText(Me.GrpCurrency, "通貨", True, 0)
            setJText(Me.lblCurrency, "通貨", True, 0)
            setJText(Me.lblFormat, "書式", True, 0)
            setJText(Me.grpEmail, "メール機能", True, 0)
            setJText(Me.chkEM, "機能を使用する", True, 0)
            setJText(Me.Label1, "ユーザー番号", True, 0)
            setJText(Me.btnEM, "設定", True, 0)
            setJText(Me.rbtnMailType1, "Outlook", True, 0)
            setJText(Me.rbtnMailType2, "メールサーバー", True, 0)
            setJText(Me.grpImport, "インポート", True, 0)
            setJText(Me.rbtnAUTOImp_1, "手動", True, 0)
            setJText(Me.rbtnAUTOImp_2, "自動", True, 0)
            setJText(Me.Label3, "パス", True, 0)
            setJText(Me.btnBrowsI, "参照", True, 0)
            setJText(Me.grpTNInfo, "トレードネット情報", True, 0)
            setJText(Me.btnTNInfo, "設定", True, 0)
            setJText(Me.btnClose, "キャンセル", True, 0)
            setJText(Me.grpImpExpType, "インポート/エクスポート種別", True, 0)
            setJText(Me.grpImp, "インポート", True, 0)
            setJText(Me.rbAuto_I, "自動", True, 0)
            setJText(Me.rbManual_I, "手動", True, 0)
            setJText(Me.grpExp, "エクスポート", True, 0)
            setJText(Me.rbAuto_E, "自動", True, 0)
            setJText(Me.rbManual_E, "手動", True, 0)
            setJText(Me.btnEM, "設定", True, 0)
            setJText(Me.grpStandard, "標準タイトル", True, 0)
            setJText(Me.optStd, "標準在庫数", True, 0)
            setJText(Me.optRule, "法定予備品数", True, 0)
            setJText(Me.grpOrderNotification, "発注通知", True, 0)
            setJText(Me.lblOrderNotification, "未発注の通知設定（0は通知無効）", True, 0)

        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    Private Sub frmOption_Load(sender As Object, e As EventArgs) Handles Me.Load

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        'initialize
        glbSkipEvnt = True

        'Guidance view
        Select Case GetINIValue("SYSTEM", "INIT_GUIDE", "")
            ' INIT_GUIDE "1" selects the auto-close option; any other value, including a missing
            ' key, selects display, matching the "0"/"1" that OK writes.
            Case "1"
                Me.optGV2.Checked = True
            Case Else
                Me.optGV1.Checked = True
        End Select

        'date format
        Select Case UCase(GetINIValue("CONTROL", "DATEFORMAT", ""))
            ' The value is upper-cased first, so "dd/mm/yyyy" also matches; anything else,
            ' including empty, selects optDF3, which OK saves as "YYYY/MM/DD".
            Case "DD/MM/YYYY"
                Me.optDF1.Checked = True
            Case "MM/DD/YYYY"
                Me.optDF2.Checked = True
            Case Else
                Me.optDF3.Checked = True
        End Select

        'sort type
        Select Case GetINIValue("CONTROL", "SORTTYPE", "")
            ' Only "0" selects optSort2; every other value selects optSort1, which OK saves as
            ' "1".
            Case "0"
                Me.optSort2.Checked = True
            Case Else
                Me.optSort1.Checked = True
        End Select

        'Standard Category Title
        Select Case UCase(getControlValue("CONTROL_VAL1"))
            Case "TYPE"
                Me.optCat1.Checked = True
            Case "SMS"
                Me.optCat2.Checked = True
            Case Else
                ' An unrecognised CONTROL_VAL1 falls to optCat3, which OK writes back as "TMSA",
                ' so unknown values are replaced once the dialog is confirmed.
                Me.optCat3.Checked = True
        End Select

        'Standard Name
        Select Case UCase(getControlValue("CONTROL_VAL2"))
            Case "STANDARD"
                Me.optStd.Checked = True
            Case "RULE"
                Me.optRule.Checked = True
            Case Else
                ' An unknown CONTROL_VAL2 is treated the same as "STANDARD".
                Me.optStd.Checked = True
        End Select

        'Order Notification
        If glbAppInfo.SYSMODE = SystemMode.SP Then
            Me.grpOrderNotification.Visible = False
        Else
            If GetINIValue("CONTROL", "UNORDER_NOTIFICATION", "") = "" Then
                ' Seeds "0" when the key is empty so the CInt below receives a number; per the
                ' label, 0 turns the notification off.
                Call SetINIValue("CONTROL", "UNORDER_NOTIFICATION", "0", "")
            End If
            Me.numUnorderNotification.Value = CInt(GetINIValue("CONTROL", "UNORDER_NOTIFICATION", ""))
        End If


        'Currency
        If glbAppInfo.SYSMODE = SystemMode.SP Then
            Me.GrpCurrency.Visible = False
        Else
            ' The INI currency code is shown first; GetCurrencyData overwrites it only if the
            ' company row is found.
            Me.txtCurrency.Text = GetCurrencyCode()
            Me.cmbCFormat.Items.Clear()
            ' Item order matters: the index equals the number of decimal places, and
            ' GetCurrencyData selects by that index.
            Me.cmbCFormat.Items.Add("999,999")
            Me.cmbCFormat.Items.Add("999,999.9")
            Me.cmbCFormat.Items.Add("999,999.99")
            Me.cmbCFormat.Items.Add("999,999.999")

            GetCurrencyData()
        End If

        'Email function
        Me.grpEmail.Visible = False

        ' The email group is visible only in SP mode with OPTION_FLAG9 set to "1"; all other
        ' setups keep it hidden and OK skips email saving.
        If glbAppInfo.SYSMODE = SystemMode.SP AndAlso getOptionValue("OPTION_FLAG9") = "1" Then
            Me.grpEmail.Visible = True
            If GetINIValue("EMAIL", "CID", "") = "" Then
                ' A missing customer ID defaults to 1 so the numeric box has a value.
                Call SetINIValue("EMAIL", "CID", "1", "")
            End If

            Me.numtxtUID.Value = GetINIValue("EMAIL", "CID", "")
            '0 == outlook ,1 ==Mail Server
            If GetINIValue("EMAIL", "TYPE", "") = "" Then
                ' A missing mail type is seeded as "0", so the Outlook option is chosen by
                ' default.
                Call SetINIValue("EMAIL", "TYPE", "0", "")
            End If
            If GetINIValue("EMAIL", "TYPE", "") = "0" Then
                Me.rbtnMailType1.Checked = True
                Me.rbtnMailType2.Checked = False
            Else
                Me.rbtnMailType1.Checked = False
                Me.rbtnMailType2.Checked = True
            End If

            'DBファイルの存在確認
            If Not File.Exists(glbAppInfo.DB_PATH & "ADMAXC_EmailInf.mdb") Then
                ' Without the email database the user is told, the dialog closes and loading
                ' stops, so the groups set up below are never initialised.
                glbMSG = setIfLangText("It does not exist in the place where the 'ADMAXC_EmailInf.mdb' was specified." & vbCrLf & "Please confirm SPICSC.ini, and specify a correct place. ",
                              "指定された場所に'ADMAXC_EmailInf.mdb'が存在しません。" & vbCrLf & "PMSC.iniファイルを確認し、正しいパスを指定してください。")

                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, CType(-1, MessageBoxDefaultButton))
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Me.Close()
                Exit Sub
            End If

            Call chkEMAILINF2()

            ' Repeats the enable logic of chkEM_CheckedChanged, because that handler is suppressed
            ' by glbSkipEvnt while loading.
            If GetINIValue("EMAIL", "USE", "") = "1" Then
                Me.chkEM.Checked = True
                Me.numtxtUID.Enabled = True
                Me.btnEM.Enabled = True
                Me.rbtnMailType1.Enabled = True
                Me.rbtnMailType2.Enabled = True
            Else
                Me.chkEM.Checked = False
                Me.numtxtUID.Enabled = False
                Me.btnEM.Enabled = False
                Me.rbtnMailType1.Enabled = False
                Me.rbtnMailType2.Enabled = False
            End If
        End If

        'import automation
        Me.grpImport.Visible = False
        'Trade Net information
        If getOptionValue("OPTION_FLAG10") = "1" Then
            ' The trade net group is shown only when OPTION_FLAG10 is "1".
            Me.grpTNInfo.Visible = True
        Else
            Me.grpTNInfo.Visible = False
        End If

        ' The import/export type group is handled in both system modes (ship and HQS), and only when
        ' OPTION_FLAG15 is "1".
        Select Case glbAppInfo.SYSMODE

            Case SystemMode.SP, SystemMode.HQ

                If getOptionValue("OPTION_FLAG15") = "1" Then
                    Me.grpImpExpType.Visible = True
                    ' An empty IMPORT_TYPE is stored as "0" (manual) before being read back.
                    If GetINIValue("CONTROL", "IMPORT_TYPE", "") = "" Then
                        Call SetINIValue("CONTROL", "IMPORT_TYPE", "0", "")
                    End If
                    ' "0" selects manual; any other non-empty value selects automatic.
                    If GetINIValue("CONTROL", "IMPORT_TYPE", "") = "0" Then
                        Me.rbAuto_I.Checked = False
                        Me.rbManual_I.Checked = True
                    Else
                        Me.rbAuto_I.Checked = True
                        Me.rbManual_I.Checked = False
                    End If

                    ' Same seeding and mapping as the import type, applied to EXPORT_TYPE.
                    If GetINIValue("CONTROL", "EXPORT_TYPE", "") = "" Then
                        Call SetINIValue("CONTROL", "EXPORT_TYPE", "0", "")
                    End If
                    If GetINIValue("CONTROL", "EXPORT_TYPE", "") = "0" Then
                        Me.rbAuto_E.Checked = False
                        Me.rbManual_E.Checked = True
                    Else
                        Me.rbAuto_E.Checked = True
                        Me.rbManual_E.Checked = False
                    End If
                Else
                    Me.grpImpExpType.Visible = False

                End If

        End Select

        ' Cleared only after all controls are set, so the user's later clicks reach the
        ' CheckedChanged handlers.
        glbSkipEvnt = False

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    Private Sub dlgOption_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the form as soon as it closes, whether through OK, Cancel or the load-time
        ' error path.
        Me.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        'Currency
        If glbAppInfo.SYSMODE = SystemMode.HQ AndAlso Me.txtCurrency.Text.Length <> 3 Then
            ' Validation runs before any write, so a rejected currency leaves every setting
            ' unchanged; e.g. "US" or "EURO" is refused, while "USD" passes.
            glbMSG = setIfLangText("Please input currency by three characters.",
                                   "通貨単位は3文字で入力してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
            Me.txtCurrency.SelectAll()
            Exit Sub
        End If

        'Guidance View
        If Me.optGV1.Checked = True Then
            ' Writes the same "0"/"1" values that the Load handler reads.
            Call SetINIValue("SYSTEM", "INIT_GUIDE", "0", "")
        Else
            Call SetINIValue("SYSTEM", "INIT_GUIDE", "1", "")
        End If
        'date format        
        If Me.optDF1.Checked = True Then
            Call SetINIValue("CONTROL", "DATEFORMAT", "DD/MM/YYYY", "")
        ElseIf Me.optDF2.Checked Then
            Call SetINIValue("CONTROL", "DATEFORMAT", "MM/DD/YYYY", "")
        Else
            Call SetINIValue("CONTROL", "DATEFORMAT", "YYYY/MM/DD", "")
        End If

        'sort type
        If Me.optSort1.Checked = True Then
            Call SetINIValue("CONTROL", "SORTTYPE", "1", "")
        Else
            Call SetINIValue("CONTROL", "SORTTYPE", "0", "")
        End If

        'Category Title
        If Me.optCat1.Checked = True Then
            ' Category and standard-name choices go through setControlValue rather than the INI
            ' file, mirroring how Load reads them with getControlValue.
            Call setControlValue("CONTROL_VAL1", "TYPE")
        ElseIf Me.optCat2.Checked Then
            Call setControlValue("CONTROL_VAL1", "SMS")
        Else
            Call setControlValue("CONTROL_VAL1", "TMSA")
        End If

        'Standard Name
        If Me.optStd.Checked = True Then
            Call setControlValue("CONTROL_VAL2", "Standard")
        ElseIf Me.optRule.Checked Then
            Call setControlValue("CONTROL_VAL2", "Rule")
        Else
            Call setControlValue("CONTROL_VAL2", "Standard")
        End If

        'Order Notification
        If glbAppInfo.SYSMODE <> SystemMode.SP Then
            ' Saved only outside SP mode, the same condition under which the group is visible.
            Call SetINIValue("CONTROL", "UNORDER_NOTIFICATION", Me.numUnorderNotification.Value, "")
        End If

        'カレンシー情報追加
        If glbAppInfo.SYSMODE = SystemMode.HQ Then
            ' The currency group is visible in every non-SP mode, but only HQ mode writes its
            ' values to the database.
            SetCurrencyData()
        End If

        ' Runs after the control values above are written and before the email and import/export
        ' sections.
        Call getControlOption()

        'Email Function
        If Me.grpEmail.Visible Then


            If Me.chkEM.Checked Then
                Call SetINIValue("EMAIL", "USE", "1", "")
            Else
                Call SetINIValue("EMAIL", "USE", "0", "")
            End If

            If Me.rbtnMailType1.Checked Then
                Call SetINIValue("EMAIL", "TYPE", "0", "")
            Else
                Call SetINIValue("EMAIL", "TYPE", "1", "")
            End If

            ' The customer ID is written to the INI file before the database is checked for a
            ' matching row.
            Call SetINIValue("EMAIL", "CID", Me.numtxtUID.Value, "")


            Dim cnn As Object = Nothing
            Dim cmd As Object = Nothing
            cnn = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;" &
                                         "Data Source=" & glbAppInfo.DB_PATH & "ADMAXC_EmailInf.mdb;" &
                                         "Jet OLEDB:Database Password=<DB_PASSWORD>;")
            Call setCommandObjOLEDB(cmd, cnn, "")

            ' Counts rows for the chosen user number to decide whether a record must be created.
            Dim sql As String = "SELECT COUNT(*) FROM EMAIL_INF1 " &
                "WHERE ID=" & CStr(Me.numtxtUID.Value) & ";"
            Call setCommandObjOLEDB(cmd, Nothing, sql)
            ' Inserts a row holding only the ID when none exists; e.g. user number 3 with no row
            ' yields INSERT INTO EMAIL_INF1 (ID) VALUES (3), while an existing row is left
            ' untouched.
            If cmd.ExecuteScalar = 0 Then
                sql = "INSERT INTO EMAIL_INF1 (ID)" &
                                         " VALUES (" & CStr(Me.numtxtUID.Value) & ")"
                Call setCommandObjOLEDB(cmd, Nothing, sql)
                log.InfoFormat("[DB] SQL Write Command : {0}", sql)
                cmd.ExecuteNonQuery()
            End If
            ' The connection is closed before the command object is released.
            Call closeDatabase(cnn)
            Call subDispose(cmd)

        End If

        'Automation
        If Me.grpImpExpType.Visible Then
            ' The INI value and glbAutoImpFlg are set together so running code sees the change
            ' without rereading the file.
            If Me.rbAuto_I.Checked Then
                Call SetINIValue("CONTROL", "IMPORT_TYPE", "1", "")
                glbAutoImpFlg = True
            Else
                Call SetINIValue("CONTROL", "IMPORT_TYPE", "0", "")
                glbAutoImpFlg = False
            End If

            If Me.rbAuto_E.Checked Then
                ' Same pairing for export: EXPORT_TYPE and glbAutoExpFlg.
                Call SetINIValue("CONTROL", "EXPORT_TYPE", "1", "")
                glbAutoExpFlg = True
            Else
                Call SetINIValue("CONTROL", "EXPORT_TYPE", "0", "")
                glbAutoExpFlg = False
            End If
        End If


        ' These refreshes run after every setting is saved, whichever sections actually changed.
        Call setShipList()
        Call setImpExpHistory()
        Call setShipList_ShortagePartsAlive()
        Call SetImportDataMark()

        ' DialogResult is set before Close so a caller using ShowDialog receives OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Cancel writes nothing; everything saved so far came only from defaults seeded during
        ' Load.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub chkEM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEM.CheckedChanged


        ' Ignored while Load is filling controls; afterwards the box enables or disables every
        ' email control together.
        If Not glbSkipEvnt Then
            If Me.chkEM.Checked Then
                Me.numtxtUID.Enabled = True
                Me.btnEM.Enabled = True
                Me.rbtnMailType1.Enabled = True
                Me.rbtnMailType2.Enabled = True
            Else
                Me.numtxtUID.Enabled = False
                Me.btnEM.Enabled = False
                Me.rbtnMailType1.Enabled = False
                Me.rbtnMailType2.Enabled = False
            End If
        End If


        Exit Sub

    End Sub


    ''' <summary>
    ''' Opens the email settings through clsSetEmailInfo, passing the application path, symbol,
    ''' title and INI path.
    ''' </summary>
    Private Sub btnEM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEM.Click
        Dim oSetEmailInfo As New clsSetEmailInfo

        oSetEmailInfo.pAppPath = Application.StartupPath
        oSetEmailInfo.pAppSymbol = "SPICSC"
        oSetEmailInfo.pApptitle = glbAppInfo.TITLE_L
        oSetEmailInfo.pINIFilePath = glbINIPATH & "\SPICSC.ini"

        ' Uses the radio button currently checked, not the saved TYPE key: Outlook calls setParm,
        ' the mail server option calls setParm3, both with the current user number.
        If Me.rbtnMailType1.Checked Then
            oSetEmailInfo.setParm(Me, CType(Me.numtxtUID.Value, Integer), 0)
        Else
            oSetEmailInfo.setParm3(Me, CType(Me.numtxtUID.Value, Integer), 0)
        End If

    End Sub
    Private Sub btnBrowsI_Click(sender As Object, e As EventArgs) Handles btnBrowsI.Click

        Dim objDlg As FolderBrowserDialog
        objDlg = Me.FolderBrowserDlg
        objDlg.SelectedPath = txtPath.Text
        If objDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Guarantees a trailing backslash; e.g. "C:\Data" becomes "C:\Data\", while a root
            ' such as "C:\" is kept as is.
            If objDlg.SelectedPath.Substring((objDlg.SelectedPath.Length - 1), 1) = "\" Then
                Me.txtPath.Text = objDlg.SelectedPath
            Else
                Me.txtPath.Text = objDlg.SelectedPath & "\"
            End If
        End If
        objDlg = Nothing

    End Sub

    Private Sub btnTNInfo_Click(sender As Object, e As EventArgs) Handles btnTNInfo.Click
        Dim frm As dlgTNInfo
        frm = New dlgTNInfo()
        ' Shown modeless with this dialog as owner, so it stays above it without blocking it.
        frm.Show(Me)
    End Sub

    Private Sub GetCurrencyData()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim dtr As Object = Nothing
        Dim sql As String

        ' Reads the company row for glbCompanyID from the common database.
        sql = "SELECT * FROM M_COMPANY WHERE COMPANY_ID=" & CStr(glbCompanyID) & ";"

        cnn = openDatabase(glbCNN_CMNDB)
        Call setCommandObj(cmd, cnn, sql)

        dtr = setDataReader(cmd)

        ' When no row is found, the currency text from GetCurrencyCode stays and no format is
        ' selected.
        If dtr.Read Then

            Me.txtCurrency.Text = CStr(dtr.Item("CURRENCY"))
            Dim sFormat As String = CStr(dtr.Item("CURRENCY_FORMAT"))
            ' No dot, or a dot in first position, selects the whole-number format at index 0.
            If sFormat.IndexOf(".") <= 0 Then
                Me.cmbCFormat.SelectedIndex = 0
            Else
                ' Counts the digits after the dot; e.g. "999,999.99" has length 10 and its dot at
                ' index 7, so 10 - 7 - 1 = 2 selects index 2, and three or more digits select
                ' index 3.
                Select Case sFormat.Length - sFormat.IndexOf(".") - 1
                    Case 1
                        Me.cmbCFormat.SelectedIndex = 1
                    Case 2
                        Me.cmbCFormat.SelectedIndex = 2
                    Case Else
                        Me.cmbCFormat.SelectedIndex = 3
                End Select
            End If

        End If
        ' The reader is closed before the connection, then both objects are released.
        Call closeDataReader(dtr)
        Call closeDatabase(cnn)
        Call subDispose(dtr)
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    Private Sub SetCurrencyData()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim trn As Object = Nothing
        Dim sql As String

        sql = "UPDATE M_COMPANY SET "

        ' With DB_TYPE 0 the CURRENCY column name is written in brackets; other database types use
        ' it bare.
        If glbAppInfo.DB_TYPE = 0 Then
            ' Single quotes in the user's text are doubled so the SQL literal stays intact.
            sql = sql & "[CURRENCY]='" & Replace(Me.txtCurrency.Text, "'", "''") & "', "
        Else
            sql = sql & "CURRENCY='" & Replace(Me.txtCurrency.Text, "'", "''") & "', "
        End If

        ' The format is stored exactly as the combo shows it, e.g. "999,999.99", which
        ' GetCurrencyData later parses by its dot position.
        sql = sql & "CURRENCY_FORMAT='" & Me.cmbCFormat.Text & "' "
        sql = sql & "WHERE  COMPANY_ID=" & CStr(glbCompanyID) & ";"

        cnn = openDatabase(glbCNN_CMNDB)
        Call setCommandObj(cmd, cnn, sql)
        ' The update runs inside a transaction tied to this connection and command.
        trn = setTransaction(cnn, cmd)

        Try
            log.InfoFormat("[DB] SQL Write Command : {0}", sql)
            cmd.ExecuteNonQuery()
            trn.Commit()
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

            Call WriteTraceLog(Me.Name & " : SetCurrencyData()", ex)
            trn.Rollback()
        End Try

        ' The connection is closed after the commit or rollback, then the command is released.
        Call closeDatabase(cnn)
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub


End Class
