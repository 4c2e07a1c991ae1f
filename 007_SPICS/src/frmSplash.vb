Option Explicit On


Imports log4net
''' <summary>
''' Startup and login form. The constructor reads the locale and the INI into globals. Load uses
''' those globals to resolve the database, the company and the ship. The password box or the PMS
''' settings file then finishes login and hands over to frmGuide.
''' </summary>
Public NotInheritable Class frmSplash
    ''' <summary>
    ''' Shared logger named after the declaring type, so every trace line from this form carries the
    ''' class name.
    ''' </summary>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Runs before Load and fills the globals that Load depends on: glbLCL, SYSMODE, SYSTYPE,
    ''' SBSMODE, LANG, glbINIPATH, the part-code settings and the thread cultures.
    ''' </summary>
    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        gclsMessageBox = New ButtonTextCustomizableMessageBox()
        ' Button captions are set to English whatever the language, so every message box in the
        ' program starts with these texts.
        gclsMessageBox.ButtonText.Yes = "Yes"
        gclsMessageBox.ButtonText.No = "No"
        gclsMessageBox.ButtonText.Cancel = "Cancel"
        gclsMessageBox.ButtonText.Ignore = "Ignore"
        gclsMessageBox.ButtonText.Retry = "Retry"
        gclsMessageBox.ButtonText.Abort = "Abort"

        ' Cleared here; getUser sets it to True only when the fixed administrator password is
        ' typed.
        glbAdminMode = False
        ' 国名の取得
        Dim sLang As System.Text.StringBuilder = New System.Text.StringBuilder(256)
        ' LOCALE_SENGCOUNTRY asks for the English country name of the system default locale,
        ' written into the 256-character buffer. glbLCL is later compared with "Japan" to decide
        ' whether Japanese may be used at all.
        GetLocaleInfo(LOCALE_SYSTEM_DEFAULT, LOCALE_SENGCOUNTRY, sLang, sLang.Capacity)
        glbLCL = sLang.ToString()
        ' Without SPICSC.ini in the program folder nothing can start. The message language is
        ' chosen from the locale directly, because LANG has not been read yet and setIfLangText
        ' cannot be relied on here.
        If Not IO.File.Exists(Application.StartupPath & "\SPICSC.ini") Then
            If glbLCL = "Japan" Then
                glbMSG = "ファイル(SPICSC.ini)が見つかりません。"
            Else
                glbMSG = "File(SPICSC.ini) is not found."
            End If
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, My.Application.Info.Trademark & "SPICS", MessageBoxButtons.OK, MessageBoxIcon.Error, CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End        ' 位置 :Forms! frmSplash

        End If


        ' glbINIPATH points at the program folder, the folder whose SPICSC.ini was just checked,
        ' while the SYSTEM values are read. It is switched to the per-user folder further down.
        glbINIPATH = Application.StartupPath
        glbAppInfo.SYSMODE = GetINIValue("SYSTEM", "MODE", "")
        Dim sbsmode As String
        Dim systype As String
        systype = GetINIValue("SYSTEM", "TYPE", "")
        ' A non-numeric or empty TYPE falls back to 0. For example, "1" gives SYSTYPE 1, while ""
        ' or "abc" gives 0.
        If IsNumeric(systype) Then
            glbAppInfo.SYSTYPE = systype
        Else
            glbAppInfo.SYSTYPE = 0
        End If

        ' Same fallback for SBSMODE: only a numeric value is kept, anything else becomes 0.
        sbsmode = GetINIValue("SYSTEM", "SBSMODE", "")
        If IsNumeric(sbsmode) Then
            glbAppInfo.SBSMODE = sbsmode
        Else
            glbAppInfo.SBSMODE = 0
        End If


        ' SYSMODE 0 is the shipboard system and any other value is the headquarters system. Each
        ' gets its own subfolder under the roaming application data folder, so the two modes keep
        ' separate INI copies.
        If glbAppInfo.SYSMODE = 0 Then
            glbINIPATH = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\SPICS\DALTETEC"
        Else
            glbINIPATH = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\SPICS\HQS"
        End If
        '載せ先のフォルダがなかったら作成する
        If Not IO.Directory.Exists(glbINIPATH) Then
            IO.Directory.CreateDirectory(glbINIPATH)
        End If
        ' The program-folder INI is copied only when no per-user copy exists. An existing copy is
        ' never overwritten, so settings saved by SetINIValue survive restarts, and File.Copy
        ' never meets an existing target.
        If Not IO.File.Exists(glbINIPATH & "\SPICSC.ini") Then
            System.IO.File.Copy(Application.StartupPath & "\SPICSC.ini", glbINIPATH & "\SPICSC.ini")
        End If

        glbAppInfo.LANG = GetINIValue("SYSTEM", "LANG", "")
        ' Japanese (LANG 1) is honoured only on a Japanese-locale system. For example, LANG=1 on a
        ' machine whose country is "United States" becomes 0 and runs in en-US.
        If glbAppInfo.LANG = 1 AndAlso glbLCL <> "Japan" Then
            glbAppInfo.LANG = 0
        End If

        If glbAppInfo.LANG = 0 Then
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Else
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("ja-JP")
        End If
        ' The UI culture copies the formatting culture, so resource lookups and number or date
        ' formats follow the same language.
        System.Threading.Thread.CurrentThread.CurrentUICulture = System.Threading.Thread.CurrentThread.CurrentCulture

        ' Japanese captions are applied in code. The form text becomes a suffix that Load later
        ' prefixes with the product title.
        If glbAppInfo.LANG = 1 Then
            Text = " - [ログイン]"
            setJText(lblTitle, "予備品管理システム", True, 0)
            setJText(lblSYSMODE, "", True, 0)
            setJText(lblLicenseTo, "", True, 1.0)
            setJText(lblPWD, "パスワード --->", True, -0.5)
        End If

        ' PARTSTYPE "1" switches to six-character part codes stored in the text field. The
        ' temporary parts code default in Load follows the same switch.
        If GetINIValue("CONTROL", "PARTSTYPE", "") = "1" Then
            glbPartsCodeType = 1
            cnstItemLen = 6
            glbPartsCodeFormat = EMPTY
            glbPartsCodeFieldName = "Parts_Code_Txt"
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)
    End Sub

    ''' <summary>
    ''' Startup sequence. It sets the title and version, checks for a second instance, opens the
    ''' common database and updates its schema, and resolves the company. It then syncs the option
    ''' language, checks the trial expiry and picks the ship, builds the ship connection string and
    ''' creates tables. Finally it runs PMS auto-login, renames the log, and sets the import/export
    ''' flags and temporary codes. Any exception ends the process through the Catch.
    ''' </summary>
    Private Sub frmSplash_Load(sender As Object, e As EventArgs) Handles Me.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        Dim sMyDir = New System.Text.StringBuilder(256)
        Dim cnCMNDB As Object = Nothing
        Dim cmCMNDB As Object = Nothing
        Dim Dt As DataTable = Nothing


        Dim adpCMNDB As Object = Nothing
        Dim sSQL As String
        Dim i As Integer

        ' Built from glbINIPATH after the constructor moved it to the per-user folder, so the PMS
        ' file is looked for there, not beside the executable.
        Dim PMSToSpics As String = glbINIPATH & "\pms2spics.ini"

        ' SYSTYPE 1 shows a fixed trademark text; otherwise the assembly trademark is used. TITLE
        ' is the caption for every later message box.
        If glbAppInfo.SYSTYPE = 1 Then
            lblTradeMark.Text = "ADMAX-SPICS"
        Else
            lblTradeMark.Text = My.Application.Info.Trademark
        End If
        glbAppInfo.TITLE = lblTradeMark.Text
        Me.Text = glbAppInfo.TITLE & Me.Text
        lblVersion.Text = "Ver." & My.Application.Info.Version.Major.ToString _
                                 & "." & My.Application.Info.Version.Minor.ToString _
                                 & "." & My.Application.Info.Version.Build.ToString _
                                 & "." & My.Application.Info.Version.Revision.ToString

        glbAppInfo.TITLE_L2 = lblTradeMark.Text & " " & lblTitle.Text

        If glbAppInfo.SYSMODE = 0 Then
            lblSYSMODE.Text = setIfLangText("[Shipboard System]", "[本船システム]")
            glbAppInfo.TITLE_L = lblTradeMark.Text & " " & lblTitle.Text & " [DALTETEC] " & "- " & lblVersion.Text & " -"
            ' With SBSMODE 1 only instances owned by the same Windows user are counted, so several
            ' users on one machine can each run one copy. Otherwise any second process with this
            ' name on the machine blocks startup.
            If glbAppInfo.SBSMODE = 1 Then
                checkMultiplexStartForServer()
            Else
                ' The current process is included in the result, so more than one match means
                ' another instance is already running.
                If Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName).Length() > 1 Then
                    glbMSG = setIfLangText("Multiplex starting cannot be performed. ", "多重起動はできません。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, CType(-1, MessageBoxDefaultButton))
                    log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod.Name)
                    End
                End If
            End If
            WriteTraceLog("Start DALTETEC" & " : " & "USER=" & System.Environment.UserName, Nothing)
        Else
            lblSYSMODE.Text = setIfLangText("[Headquarters System]", "[本社システム]")
            glbAppInfo.TITLE_L = lblTradeMark.Text & " " & lblTitle.Text & " [HQS] " & "- " & lblVersion.Text & " -"

            ' Headquarters mode always uses the per-user WMI count, the same logic as
            ' checkMultiplexStartForServer. A duplicate ends the process without a message.
            Dim computer As String = "."
            Dim ms As System.Management.ManagementScope = New System.Management.ManagementScope("\\" & computer & "\root\cimv2")
            ms.Connect()

            '//Win32_Processから、自プロセスと同じ名前のものを抽出
            Dim query As System.Management.ObjectQuery = New System.Management.ObjectQuery("SELECT * FROM Win32_Process WHERE name='" & Process.GetCurrentProcess().ProcessName & ".exe'")
            Dim searcher As System.Management.ManagementObjectSearcher =
                New System.Management.ManagementObjectSearcher(ms, query)

            '//検索
            Dim queryCollection As System.Management.ManagementObjectCollection = searcher.Get()

            '//同じユーザーのプロセスを数える
            Dim m As System.Management.ManagementObject
            Dim args(0) As Object
            Dim cnl As Int16 = 0
            For Each m In queryCollection
                ' GetOwner writes its first output parameter, the owning user name, back into
                ' args(0). That value is compared with the current user below.
                m.InvokeMethod("GetOwner", args)
                If CStr(args(0)) = Environment.UserName Then
                    cnl = cnl + 1
                    ' The running process is one of the matches, so the second match for this user
                    ' is the duplicate.
                    If cnl > 1 Then
                        log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod.Name)
                        End
                    End If
                End If
            Next
            WriteTraceLog("Start HQS" & " : " & "USER=" & System.Environment.UserName, Nothing)
        End If

        Try
            ' Every database setting comes from the DB section. The stored password goes through
            ' Password_Func before it is put into the MySQL connection string.
            glbAppInfo.DB_TYPE = GetINIValue("DB" & EMPTY, "TYPE", "")
            glbAppInfo.DB_PATH = GetINIValue("DB" & EMPTY, "PATH", "")
            glbAppInfo.MYSQL_DS = GetINIValue("DB" & EMPTY, "DATASOURCE", "")
            glbAppInfo.MYSQL_UID = GetINIValue("DB" & EMPTY, "USERID", "")
            glbAppInfo.MYSQL_PWD = Password_Func("RESET", GetINIValue("DB" & EMPTY, "PWD", ""))

            'Get path & create DB connect object
            If glbAppInfo.DB_TYPE = 0 Then
                '管理DBコネクション
                unblockFile(glbAppInfo.DB_PATH)
                glbAppInfo.CMN_DB = glbAppInfo.DB_PATH & "ADMAXC_DB.mdb"
                If Not IO.File.Exists(glbAppInfo.CMN_DB) Then
                    glbMSG = setIfLangText("Passing doesn't exist or the data base is not found." & vbCrLf &
                                           "Please confirm 'SPICSC.ini', and specify a correct place.", "パスが存在しないかデータベースが見つかりません。" & vbCrLf &
                                           "SPICSC.iniファイルを確認し、正しいパスを指定してください。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, CType(-1, MessageBoxDefaultButton))
                    log.DebugFormat("[TRACE] Return {0} : {1}", 3, System.Reflection.MethodBase.GetCurrentMethod.Name)
                    End        ' 位置 :Forms! frmSplash
                End If
                glbCNN_CMNDB = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & glbAppInfo.CMN_DB & ";Jet OLEDB:Database Password=<DB_PASSWORD>;"
                cnCMNDB = openDatabase(glbCNN_CMNDB)
                setCommandObj(cmCMNDB, cnCMNDB, "")
                sSQL = "SELECT TOP 1 COMPANY_CODE FROM M_COMPANY ORDER BY COMPANY_ID;"
                setCommandObj(cmCMNDB, Nothing, sSQL)
            Else
                '管理DBコネクション
                glbCNN_CMNDB = "Database=admax_db;Data Source=" & glbAppInfo.MYSQL_DS & ";User Id=" & glbAppInfo.MYSQL_UID & ";Password=" & glbAppInfo.MYSQL_PWD
                ' Non-Jet types connect to the common MySQL database using the data source, user
                ' and password read above.
                cnCMNDB = openDatabase(glbCNN_CMNDB)
                setCommandObj(cmCMNDB, cnCMNDB, "")
            End If
            ' Schema updates run on the common database before any company or ship query that may
            ' depend on them.
            Alter_Table_CMNDB()
            CreateIHMMaster()

            '2014/11/24 ADD START  会社コード取得条件追記
            glbCompanyID = 0
            Dim accountName As String
            ' Only headquarters on MySQL maps the Windows user to an account, then to a company
            ' code, then to a company id. Each step stops startup with its own message if nothing
            ' is found. Other combinations simply take the company row the database returns first.
            If glbAppInfo.SYSMODE = 1 Then
                accountName = System.Environment.UserName
                If glbAppInfo.DB_TYPE = 1 Then
                    sSQL = "SELECT COMPANY_CODE FROM M_ACCOUNT WHERE ACCOUNT_NAME = '" & sqlEscape(accountName) & "';"
                    setCommandObj(cmCMNDB, Nothing, sSQL)
                    glbCompanyCODE = DECODE_Str(cmCMNDB.ExecuteScalar())
                    ' An empty code means the current Windows user has no account row.
                    If glbCompanyCODE = EMPTY Then
                        glbMSG = setIfLangText("A user's registration is required. " & vbCrLf _
                                               & "Please ask a management center.", "ユーザー登録の必要があります。" & vbCrLf _
                                               & "管理センターにお問い合わせください。")
                        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                        gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                        closeDatabase(cnCMNDB)
                        subDispose(cmCMNDB)
                        log.DebugFormat("[TRACE] Return {0} : {1}", 4, System.Reflection.MethodBase.GetCurrentMethod.Name)
                        End
                    End If

                    sSQL = "SELECT COMPANY_ID FROM M_COMPANY WHERE COMPANY_CODE = '" & sqlEscape(glbCompanyCODE) & "';"
                    setCommandObj(cmCMNDB, Nothing, sSQL)

                    ' A missing company row gives 0, which stops startup just below.
                    glbCompanyID = NULLToZERO(cmCMNDB.ExecuteScalar())
                    If glbCompanyID = 0 Then
                        glbMSG = setIfLangText("A system cannot be used in this account. " & vbCrLf _
                                               & "Please ask a management center.", "このアカウントではシステムを使用できません。" & vbCrLf _
                                               & "管理センターにお問い合わせください。")
                        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                        gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                        closeDatabase(cnCMNDB)
                        subDispose(cmCMNDB)
                        log.DebugFormat("[TRACE] Return {0} : {1}", 5, System.Reflection.MethodBase.GetCurrentMethod.Name)
                        End
                    End If
                    '確認:船の契約状態フラグが０の場合は未契約のため使用できない
                    sSQL = "SELECT COUNT(*) FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_FLAG2=TRUE;"
                    setCommandObj(cmCMNDB, Nothing, sSQL)
                    If NULLToZERO(cmCMNDB.ExecuteScalar()) <= 0 Then
                        glbMSG = setIfLangText("This system is uncontracted, so it can't be used." & vbCrLf _
                                               & "Please ask a management center.", "このシステムは未契約のため使用できません。" & vbCrLf _
                                               & "管理センターにお問い合わせください。")
                        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                        gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                        closeDatabase(cnCMNDB)
                        subDispose(cmCMNDB)
                        log.DebugFormat("[TRACE] Return {0} : {1}", 6, System.Reflection.MethodBase.GetCurrentMethod.Name)
                        End
                    End If
                Else
                    sSQL = "SELECT COMPANY_ID FROM M_COMPANY;"
                    setCommandObj(cmCMNDB, Nothing, sSQL)

                    ' ExecuteScalar returns the first column of the first row, so with several
                    ' companies the one chosen depends on the database's row order.
                    glbCompanyID = cmCMNDB.ExecuteScalar()

                    sSQL = "SELECT COMPANY_CODE FROM M_COMPANY WHERE COMPANY_ID=" & glbCompanyID & ";"
                    setCommandObj(cmCMNDB, Nothing, sSQL)
                    glbCompanyCODE = cmCMNDB.ExecuteScalar()
                End If
            Else
                sSQL = "SELECT COMPANY_ID FROM M_COMPANY;"
                setCommandObj(cmCMNDB, Nothing, sSQL)

                glbCompanyID = cmCMNDB.ExecuteScalar()

                sSQL = "SELECT COMPANY_CODE FROM M_COMPANY WHERE COMPANY_ID=" & glbCompanyID & ";"
                setCommandObj(cmCMNDB, Nothing, sSQL)
                glbCompanyCODE = cmCMNDB.ExecuteScalar()
            End If
            '2014/11/24 ADD  END

            '2015/01/27 ADD START オプションテーブルとシステムに言語設定が一致しているか
            optionChange()
            optionflag17Change()

            Console.WriteLine(CByte(getOptionValue("OPTION_FLAG12")))
            ' On a Japanese-locale machine the option table's language wins over the INI. A
            ' mismatch writes the option value to LANG and restarts, so the constructor runs again
            ' with the new culture. Exit Sub keeps this instance from continuing while it shuts
            ' down.
            If glbLCL = "Japan" AndAlso
                glbAppInfo.LANG <> CByte(getOptionValue("OPTION_FLAG12")) Then
                Call SetINIValue("SYSTEM", "LANG", getOptionValue("OPTION_FLAG12"), "")
                closeDatabase(cnCMNDB)
                subDispose(cmCMNDB)
                Console.WriteLine("リスタート")
                Application.Restart()
                log.DebugFormat("[TRACE] Return {0} : {1}", 7, System.Reflection.MethodBase.GetCurrentMethod.Name)
                Exit Sub
            End If
            '2015/01/27 ADD END

            Alter_Table_M_CATEGORY()
            '試用期間が過ぎている場合は終了
            '2014/10/21 ADD START
            sSQL = "SELECT Count(*) FROM M_COMPANY WHERE COMPANY_ID=" & glbCompanyID & " AND EXPIRE_DATE < Now();"
            setCommandObj(cmCMNDB, Nothing, sSQL)
            If (cmCMNDB.ExecuteScalar() > 0) Then
                glbMSG = setIfLangText("The trial employment period of the program has passed.", "プログラムの試用期間が過ぎています。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
                closeDatabase(cnCMNDB)
                subDispose(cmCMNDB)
                log.DebugFormat("[TRACE] Return {0} : {1}", 8, System.Reflection.MethodBase.GetCurrentMethod.Name)
                End        ' 位置 :Forms! frmSplash
            End If
            '2014/10/21 ADD END

            glbAppInfo.SHIP_ID = 0
            ' Only contracted ships of the resolved company, sorted by name. The selection below
            ' depends on this order.
            sSQL = "SELECT SHIP_ID, SHIP_CODE FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_FLAG2=TRUE ORDER BY SHIP_NAME;"
            setCommandObj(cmCMNDB, cnCMNDB, sSQL)
            adpCMNDB = setDataAdapter(cmCMNDB, Dt)

            'SBSの場合は先頭の船にする
            '本社の場合はINIの船番号の船にする（無い場合は先頭の船）
            If (glbAppInfo.SYSMODE = 0) Then
                If (Dt.Rows.Count > 0) Then
                    glbAppInfo.SHIP_CODE = Dt.Rows(0)("SHIP_CODE")
                    ' Replace swaps only the first "xxx" for the ship code. For example, code
                    ' "A01" gives "SPICSC_DB_A01.mdb" under DB_PATH.
                    glbAppInfo.SHIP_DB = glbAppInfo.DB_PATH & Replace("SPICSC_DB_xxx.mdb", "xxx", glbAppInfo.SHIP_CODE, 1, 1)
                    If IO.File.Exists(glbAppInfo.SHIP_DB) Then
                        glbAppInfo.SHIP_ID = Dt.Rows(0)("SHIP_ID")
                    End If
                End If
            Else
                ' A missing or non-numeric SHIPNO becomes 0, which matches no ship and falls back
                ' to the first row.
                Dim nSHIPNO As Long = NULLToZERO(GetINIValue("SYSTEM", "SHIPNO", ""))
                For i = 0 To Dt.Rows.Count - 1
                    If nSHIPNO = Dt.Rows(i)("SHIP_ID") Then
                        Exit For
                    End If
                Next
                ' When the loop finds no match it leaves i equal to Rows.Count. For example, ship
                ' ids 3 and 7 with SHIPNO 9 end with i = 2, which resets to row 0. With no rows at
                ' all, the Rows(0) access below throws and lands in the Catch.
                If i >= Dt.Rows.Count Then
                    i = 0
                End If
                glbAppInfo.SHIP_CODE = Dt.Rows(i)("SHIP_CODE")
                glbAppInfo.SHIP_DB = glbAppInfo.DB_PATH & Replace("SPICSC_DB_xxx.mdb", "xxx", glbAppInfo.SHIP_CODE, 1, 1)
                glbAppInfo.SHIP_ID = Dt.Rows(i)("SHIP_ID")
            End If

            ' Only the shipboard path can reach this with 0: either no contracted ship, or the
            ' first ship's file is missing. In the first case SHIP_DB is still empty in the
            ' message.
            If (glbAppInfo.SHIP_ID = 0) Then
                glbMSG = setIfLangText("File(" & glbAppInfo.SHIP_DB & ") is not found.", "ファイル(" & glbAppInfo.SHIP_DB & ")が見つかりません。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, CType(-1, MessageBoxDefaultButton))
                log.DebugFormat("[TRACE] Return {0} : {1}", 9, System.Reflection.MethodBase.GetCurrentMethod.Name)
                End        ' 位置 :Forms! frmSplash
            End If

            '2020/07/03 START 船フォルダ作成
            createImageFolder()
            createAttacheFolder()
            '2020/07/03 END

            If glbAppInfo.DB_TYPE = 0 Then
                glbCNN_SHPDB = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & glbAppInfo.SHIP_DB & ";Jet OLEDB:Database Password=<DB_PASSWORD>;"
            Else
                glbCNN_SHPDB = "Database=spics_db;Data Source=" & glbAppInfo.MYSQL_DS & ";User Id=" & glbAppInfo.MYSQL_UID & ";Password=" & glbAppInfo.MYSQL_PWD
            End If

            sSQL = "SELECT COMPANY_NAME FROM M_COMPANY WHERE COMPANY_ID=" & glbCompanyID & ";"
            setCommandObj(cmCMNDB, cnCMNDB, sSQL)
            ' The licensee label shows the company name of the resolved company id.
            lblLicenseTo.Text = cmCMNDB.ExecuteScalar()

            ' The common connection is released here. Later helpers such as getUser reopen it from
            ' glbCNN_CMNDB whenever they need it.
            closeDatabase(cnCMNDB)
            subDispose(Dt)
            subDispose(adpCMNDB)
            subDispose(cmCMNDB)

            lblCopylight.Text = My.Application.Info.Copyright & " All right reserved."

            'テーブル作成
            CreateSupplierMaster()
            ' Table creation comes after both connection strings are set.
            CreatePO_Master()

            '2022/03/21 追加 PMS連携
            'pms2spics.iniが存在しない場合は移行未実行と判断
            If glbAppInfo.SYSMODE = 0 Then
                ' The PMS file supplies the password. It is placed in txtPassword first because
                ' getUser reads it from there, and the guide then opens without waiting for Enter.
                If IO.File.Exists(PMSToSpics) Then
                    readPmsToSpicsIni(True, PMSToSpics)
                    txtPassword.Text = glbPmsToSpics.password
                    glbAppInfo.PASS = glbPmsToSpics.password
                    glbAppInfo.INIT_DEPT = CInt(glbPmsToSpics.department)
                    getUser()
                    ' The guide is shown before this form disposes itself, so the program lives on.
                    frmGuide.Show()
                    Me.Dispose()
                Else
                    ' Without the PMS file, all PMS state is zeroed and the user types the
                    ' password manually.
                    glbPmsToSpics.Mode = 0
                    glbPmsToSpics.initial = 0
                    glbPmsToSpics.csmd_new = 0
                    txtPassword.Text = ""
                End If
            Else
                glbPmsToSpics.Mode = 0
                glbPmsToSpics.initial = 0
                glbPmsToSpics.csmd_new = 0
                txtPassword.Text = ""
            End If
            '追加終了-------------------------------------------2022/03/21

            'Add 2020/05/15
            '起動したままで別の会社のデータベースを参照することがあるため、デーリーローテートするログの出力時に
            'ログファイル名称を変更できるように、初期化処理としてファイル名称を変更する
            Dim KEY As String = "LogDailyAppender"
            ' The daily log file is renamed per company code and ActivateOptions reopens the file
            ' under the new name. If no appender with this name is configured, the cast yields
            ' Nothing and setting File throws into the Catch.
            Dim appenderRich As Appender.RollingFileAppender = _
                    CType(CType(LogManager.GetRepository, log4net.Repository.Hierarchy.Hierarchy).Root.GetAppender(KEY), Appender.RollingFileAppender)
            appenderRich.File = ".\Log\SPICS_" & glbCompanyCODE & ".log"

            appenderRich.ActivateOptions()


            'Add 2020/04/02 インストールフォルダにiniファイルがない場合はコピーする処理を追加
            If (glbAppInfo.SYSMODE = 1) Then
                ' Only the headquarters mode refreshes the default INI in the per-user folder.
                Call AddDefaultIni(glbINIPATH, "SPICSC.ini")
            End If

            '2018/03/25 追加 自動インポート・エクスポート
            If (getOptionValue("OPTION_FLAG15") = "1") Then
                '本社用
                Select Case GetINIValue("CONTROL", "IMPORT_TYPE", "")
                    Case "0"
                        glbAutoImpFlg = False
                    Case "1"
                        glbAutoImpFlg = True
                End Select

                Select Case GetINIValue("CONTROL", "EXPORT_TYPE", "")
                    Case "0"
                        glbAutoExpFlg = False
                    Case "1"
                        glbAutoExpFlg = True
                End Select
            Else
                '船用
                glbAutoImpFlg = False
                glbAutoExpFlg = False

            End If
            '追加終了-------------------------------------------2018/03/25

            '2020/04/04 テンポラリコード
            '一時的に活用するコード
            glbTempEquipCode = GetINIValue("TEMPORARY", "EQUIPCODE", "")
            glbTempPartsCode = GetINIValue("TEMPORARY", "PARTSCODE", "")

            If glbTempEquipCode = EMPTY Then
                glbTempEquipCode = "TEMPITEM"
                SetINIValue("TEMPORARY", "EQUIPCODE", glbTempEquipCode, "")
            End If
            If glbTempPartsCode = EMPTY Then
                ' The parts default follows the code length: "999999" for six-character codes
                ' (PARTSTYPE 1), otherwise "9999".
                If GetINIValue("CONTROL", "PARTSTYPE", "") = "1" Then
                    glbTempPartsCode = "999999"
                Else
                    glbTempPartsCode = "9999"
                End If
                SetINIValue("TEMPORARY", "PARTSCODE", glbTempPartsCode, "")
            End If

        Catch ex As Exception
            ' Any failure in the sequence is logged twice, shown with the full exception text,
            ' traced, and then the command and connection are released before the process ends.
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            glbMSG = setIfLangText("System error !!", "システムエラー!!")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG & vbCrLf & vbCrLf & ex.ToString)
            gclsMessageBox.Show(glbMSG & vbCrLf & vbCrLf & ex.ToString, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, CType(-1, MessageBoxDefaultButton))
            WriteTraceLog(Me.Name & " : " & glbMSG, ex)
            subDispose(cmCMNDB)
            closeDatabase(cnCMNDB)
            log.DebugFormat("[TRACE] Return {0} : {1}", 10, System.Reflection.MethodBase.GetCurrentMethod.Name)
            End
        End Try
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)
    End Sub

    ''' <summary>
    ''' Queries WMI for processes whose name is this executable's name plus ".exe", counts those
    ''' owned by the current Windows user, and ends the process at the second one.
    ''' </summary>
    Private Sub checkMultiplexStartForServer()

        Dim computer As String = "."
        Dim ms As System.Management.ManagementScope = New System.Management.ManagementScope("\\" & computer & "\root\cimv2")
        ms.Connect()

        '//Win32_Processから、自プロセスと同じ名前のものを抽出
        Dim query As System.Management.ObjectQuery = New System.Management.ObjectQuery("SELECT * FROM Win32_Process WHERE name='" & Process.GetCurrentProcess().ProcessName & ".exe'")
        Dim searcher As System.Management.ManagementObjectSearcher =
            New System.Management.ManagementObjectSearcher(ms, query)

        '//検索
        Dim queryCollection As System.Management.ManagementObjectCollection = searcher.Get()

        '//同じユーザーのプロセスを数える
        Dim m As System.Management.ManagementObject
        Dim args(0) As Object
        Dim cnl As Int16 = 0
        For Each m In queryCollection
            ' Output parameters come back through args, so args(0) holds the owner's user name
            ' after the call.
            m.InvokeMethod("GetOwner", args)
            If CStr(args(0)) = Environment.UserName Then
                cnl = cnl + 1
                If cnl > 1 Then
                    log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod.Name)
                    End
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Only the Enter key triggers login. An unknown password clears the box and keeps the splash
    ''' open; a known one stores the password and moves to the guide.
    ''' </summary>
    Private Sub txtPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyDown
        If e.KeyCode = Keys.Enter Then
            getUser()
            If glbAppInfo.USER = EMPTY Then
                glbMSG = setIfLangText("The password is different.", "入力されたパスワードは登録されていません。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, CType(-1, MessageBoxDefaultButton))
                txtPassword.Text = ""
                Return
            End If
            glbAppInfo.PASS = txtPassword.Text
            ' The guide is shown before this form disposes itself, so the program lives on.
            frmGuide.Show()
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Only a close started by the user, such as the title bar X, ends the whole application. Other
    ''' close reasons leave it running.
    ''' </summary>
    Private Sub frmSplash_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            Application.[Exit]()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the person row for the text in txtPassword within glbCompanyID. It sets USER,
    ''' AUTHOR and glbAdminMode, which the callers check after it returns.
    ''' </summary>
    Private Sub getUser()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        Dim cmCMMDB As Object = Nothing
        Dim cnCMMDB As Object
        Dim drRdr As Object
        Dim sSQL As String

        ' Defaults stay in place when no row matches: an empty USER, which callers treat as a
        ' failed login, and AUTHOR 5.
        glbAppInfo.USER = EMPTY
        glbAppInfo.AUTHOR = 5

        cnCMMDB = openDatabase(glbCNN_CMNDB)
        ' The fixed administrator password needs no stored password. It logs in as the first
        ' person with User_Right 2 in the company.
        If txtPassword.Text = "<ADMIN_PASSWORD>" Then             '管理者ログイン
            glbAdminMode = True
            sSQL = "SELECT * FROM M_Person WHERE User_Right=2 AND COMPANY_ID=" & glbCompanyID & ";"
        Else
            glbAdminMode = False
            sSQL = "SELECT * FROM M_PERSON WHERE COMPANY_ID=" & glbCompanyID & " AND USER_PASSWORD='" & sqlEscape(txtPassword.Text) & "';"
        End If
        setCommandObj(cmCMMDB, cnCMMDB, sSQL)
        drRdr = setDataReader(cmCMMDB)
        ' Only the first matching row is read; further rows with the same password are ignored.
        If (drRdr.Read()) Then
            glbAppInfo.USER = drRdr.Item("USER_NAME")
            glbAppInfo.AUTHOR = drRdr.Item("USER_RIGHT")
        End If
        closeDataReader(drRdr)
        closeDatabase(cnCMMDB)
        subDispose(drRdr)
        subDispose(cmCMMDB)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)
    End Sub

    'SQL文字列リテラル用のエスケープ（MySQLの場合は\も対象）
    Private Shared Function sqlEscape(ByVal value As String) As String
        ' Doubles single quotes for every database type and also doubles backslashes for non-Jet
        ' types. For example, MySQL turns a\'b into a\\''b, while Jet turns it into a\''b.
        If glbAppInfo.DB_TYPE <> 0 Then
            value = Replace(value, "\", "\\")
        End If
        Return Replace(value, "'", "''")
    End Function

End Class
