' Brings the application's database schema up to a fixed patch level, either for an Access-style
' database (DB_TYPE 0, Jet SQL types such as TEXT, MEMO, YESNO and COUNTER) or for a MySQL
' database in the spics_db schema. It first makes sure the DBVER_SPICS version table exists, reads
' the patch number stored under ITEM_NO 1, and returns at once when that value is at least DB_VER.
' Otherwise it deletes that version row and builds an ordered list of ALTER, UPDATE and CREATE
' statements in strSQL. While building the list it checks existing columns with HasField, then
' runs the list from index 0 upward. A failing statement is logged and skipped, and the final
' statement in the list inserts the patch number '1300g'. The connection and command are held in
' Object variables and called late-bound, which requires Option Strict Off.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports log4net

Partial Module mdlPatch

    '***********************************************************************************
    '   テーブル定義変更
    '***********************************************************************************
    Public Sub Alter_Table()
        ' The entry and exit trace lines read the method name through reflection, so renaming the
        ' sub changes the logged name.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' cn and cm are declared As Object, so calls such as cm.ExecuteNonQuery and
        ' cm.ExecuteScalar are resolved at run time. These calls compile only because Option
        ' Strict is Off. A misspelled member therefore fails at run time, not at compile time.
        Dim cn As Object = Nothing
        Dim cm As Object = Nothing
        ' strSQL(142) has 143 slots, indices 0 to 142. Every statement queued in whichever branch
        ' runs, plus the closing INSERT, must fit in that range. Adding statements to either
        ' branch uses up this headroom.
        Dim strSQL(142) As String
        ' iCount starts at 0 so the optional CREATE for the version table lands in slot 0. It is
        ' reset to -1 before the upgrade list is built.
        Dim iCount As Short = 0

        ' Only this first setCommandObj call passes the open connection. Every later call passes
        ' Nothing for the connection together with a new SQL text for the same cm.
        cn = mdlDBCtl.openDatabase(glbCNN_SHPDB)
        mdlDBCtl.setCommandObj(cm, cn, "")

        ' DB_TYPE 0 selects the Jet/Access SQL dialect throughout this sub. Any other value is
        ' treated as MySQL, with schema-qualified names and CHARSET clauses.
        If glbAppInfo.DB_TYPE = 0 Then
            'バージョン管理テーブル
            If mdlDBCtl.MDBTableExists(glbCNN_SHPDB, "DBVER_SPICS") = False Then
                ' Slot 0 is filled only when the table is missing. If the table exists, strSQL(0)
                ' stays Nothing, and VB's string comparison treats Nothing as equal to "". In that
                ' case the execute block below is skipped.
                strSQL(iCount) = "CREATE TABLE DBVER_SPICS (ITEM_NO int not null, PATCH_NO VARCHAR(20));"
            End If
        Else
            '★注意　InnoDB作成時は、外部キー制約を組むこと！
            'バージョン管理テーブル
            strSQL(iCount) = "CREATE TABLE IF NOT EXISTS DBVER_SPICS (ITEM_NO INT NOT NULL DEFAULT 1, " & _
                                                                    "PATCH_NO VARCHAR(20) NOT NULL DEFAULT '') " & _
                                   "CHARSET=cp932;"
        End If
        'テーブル作成実行
        If strSQL(iCount) <> "" Then
            ' The MySQL CREATE uses IF NOT EXISTS, so on that path this statement is always queued
            ' and executed, even when the table already exists.
            mdlDBCtl.setCommandObj(cm, Nothing, strSQL(iCount))

            Try
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL(iCount))
                ' A failure here is logged and written to the console, and then execution
                ' continues. The SELECT below still runs against whatever table exists at that
                ' point.
                cm.ExecuteNonQuery()

            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

                'エラースルー
                Console.WriteLine("""CREATE TABLE DBVER_SPICS"" : " & "[エラースルー] {0}", ex.Message)
            End Try
        End If

        ' Slot 0 is reused for each one-off statement before the batch is built. The array only
        ' serves as scratch text here.
        strSQL(iCount) = "SELECT PATCH_NO FROM DBVER_SPICS WHERE ITEM_NO=1;"
        mdlDBCtl.setCommandObj(cm, Nothing, strSQL(iCount))

        ' ExecuteScalar returns the first column of the first matching row, and DECODE_Str
        ' converts it before the >= comparison with DB_VER. This SELECT and the DELETE below sit
        ' outside any Try, so an exception from either one propagates to the caller.
        If mdlCommon.DECODE_Str(cm.ExecuteScalar()) >= DB_VER Then
            'バージョンアップ済みの場合
            mdlDBCtl.closeDatabase(cn)
            ' The already-upgraded path closes the connection and disposes the command before
            ' leaving. It logs a return code of 1, which the normal path does not log.
            subDispose(cm)

            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Exit Sub
        End If
        '念のためデータをクリア
        strSQL(iCount) = "DELETE FROM DBVER_SPICS WHERE ITEM_NO=1;"
        ' The ITEM_NO 1 row is removed here, and the INSERT at the end of the batch writes it
        ' again. This keeps exactly one version row rather than appending a duplicate on each
        ' upgrade.
        mdlDBCtl.setCommandObj(cm, Nothing, strSQL(iCount))
        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL(iCount))
        cm.ExecuteNonQuery()

        '-------------------------------------------------------------------------------
        '   DBバージョンアップ（MDB分）
        '-------------------------------------------------------------------------------
        strSQL(iCount) = ""
        ' Setting iCount to -1 means each block can use the same increment-then-assign pattern,
        ' and the first queued statement lands in index 0. Slot 0 was cleared on the line above,
        ' so the DELETE text left there cannot run a second time.
        iCount = -1
        If glbAppInfo.DB_TYPE = 0 Then
            iCount = iCount + 1
            ' On the Jet path a column type is changed with ALTER COLUMN, and its default is set
            ' by a separate ALTER ... SET DEFAULT statement queued right after it. Both statements
            ' run in the order they are queued.
            strSQL(iCount) = "ALTER TABLE CSMD_History ALTER COLUMN Equip_Name TEXT(255) ;"

            iCount = iCount + 1
            ' The doubled quotes in the VB literal produce the Jet SQL fragment DEFAULT "", an
            ' empty-string default. The same pattern is used for every text column in this branch.
            strSQL(iCount) = "ALTER TABLE CSMD_History ALTER Equip_Name SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE CSMD_History ALTER COLUMN Parts_Name TEXT(200) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE CSMD_History ALTER Parts_Name SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE CSMD_History ALTER COLUMN Budget_Code TEXT(100) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE CSMD_History ALTER Budget_Code SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE CSMD_History ALTER COLUMN Dwg_No1 TEXT(200) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE CSMD_History ALTER Dwg_No1 SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE CSMD_History ALTER COLUMN Item_Code TEXT(100) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE CSMD_History ALTER Item_Code SET DEFAULT """" ;"

            ' HasField is called while the list is being built, before any queued statement has
            ' run. Every check therefore sees the schema as it was at the start of the upgrade.
            If Not HasField(cn, "DELIV_List", "Delivery_No") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE DELIV_List ADD COLUMN Delivery_No TEXT(50) ;"
            End If

            iCount = iCount + 1
            ' The SET DEFAULT is queued whether or not the ADD COLUMN above was queued. The
            ' default is reapplied to an existing Delivery_No column on every upgrade run.
            strSQL(iCount) = "ALTER TABLE DELIV_List ALTER Delivery_No SET DEFAULT  """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE DELIV_History ALTER COLUMN Equip_Name TEXT(255) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE DELIV_History ALTER Equip_Name SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE DELIV_History ALTER COLUMN Parts_Name TEXT(200) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE DELIV_History ALTER Parts_Name SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE DELIV_History ALTER COLUMN Budget_Code TEXT(100) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE DELIV_History ALTER Budget_Code SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE DELIV_History ALTER COLUMN Dwg_No1 TEXT(200) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE DELIV_History ALTER Dwg_No1 SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE DELIV_History ALTER COLUMN Item_Code TEXT(100) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE DELIV_History ALTER Item_Code SET DEFAULT """" ;"

            '発注先追加
            If getOptionValue("OPTION_FLAG8") = "1" Then
                ' The ten supplier fee columns are handled on the Jet path only when option value
                ' OPTION_FLAG8 equals "1". For example, i = 3 formats with "00" to "03", giving
                ' the column Supplier_03_Fee.
                For i As Integer = 1 To 10
                    If Not HasField(cn, "ORDER_List", "Supplier_" + i.ToString("00") + "_Fee") = True Then
                        iCount = iCount + 1
                        strSQL(iCount) = "ALTER TABLE ORDER_List ADD COLUMN Supplier_" + i.ToString("00") + "_Fee DOUBLE ;"
                    End If
                    iCount = iCount + 1
                    ' This SET DEFAULT 0 is queued for all ten indices inside the flag block, even
                    ' when the matching ADD COLUMN was skipped because the column exists.
                    strSQL(iCount) = "ALTER TABLE ORDER_List ALTER Supplier_" + i.ToString("00") + "_Fee SET DEFAULT 0 ;"
                Next
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER COLUMN Equip_Name TEXT(255) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER Equip_Name SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER COLUMN Parts_Name TEXT(200) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER Parts_Name SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER COLUMN Order_Supplier_Code TEXT(50) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER Order_Supplier_Code SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER COLUMN Budget_Code TEXT(100) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER Budget_Code SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER COLUMN Dwg_No1 TEXT(200) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER Dwg_No1 SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER COLUMN Item_Code TEXT(100) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER Item_Code SET DEFAULT """" ;"

            If Not HasField(cn, "ORDER_History", "Attachment") = True Then
                iCount = iCount + 1
                ' MEMO is the Jet long-text type. The following SET DEFAULT is queued even when
                ' Attachment already exists.
                strSQL(iCount) = "ALTER TABLE ORDER_History ADD COLUMN Attachment MEMO ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER Attachment SET DEFAULT """" ;"

            iCount = iCount + 1
            ' PARTS_Master receives the same five column type and default changes already queued
            ' for the three history tables.
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER COLUMN Equip_Name TEXT(255) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER Equip_Name SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER COLUMN Parts_Name TEXT(200) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER Parts_Name SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER COLUMN Budget_Code TEXT(100) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER Budget_Code SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER COLUMN Dwg_No1 TEXT(200) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER Dwg_No1 SET DEFAULT """" ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER COLUMN Item_Code TEXT(100) ;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER Item_Code SET DEFAULT """" ;"

            '出荷予定の追加
            If HasField(cn, "PARTS_Master", "FinishedPlan") = False Then
                ' Each FinishedPlan block checks one table and queues an ADD only if the column is
                ' missing. It always queues the matching SET DEFAULT afterwards, so the default
                ' statement runs after the ADD in execution order.
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE PARTS_Master ADD COLUMN FinishedPlan TEXT(255) ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER FinishedPlan SET DEFAULT  """" ;"

            If HasField(cn, "CSMD_History", "FinishedPlan") = False Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE CSMD_History ADD COLUMN FinishedPlan TEXT(255) ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE CSMD_History ALTER FinishedPlan SET DEFAULT  """" ;"

            If HasField(cn, "ORDER_History", "FinishedPlan") = False Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE ORDER_History ADD COLUMN FinishedPlan TEXT(255) ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER FinishedPlan SET DEFAULT  """" ;"

            If HasField(cn, "DELIV_History", "FinishedPlan") = False Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE DELIV_History ADD COLUMN FinishedPlan TEXT(255) ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE DELIV_History ALTER FinishedPlan SET DEFAULT  """" ;"

            'IHM項目追加用
            If HasField(cn, "PARTS_Master", "MATERIALS") = False Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE PARTS_Master ADD COLUMN MATERIALS TEXT(255) ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER MATERIALS SET DEFAULT """" ;"

            If HasField(cn, "PARTS_Master", "PARTS_WHERE_USED") = False Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE PARTS_Master ADD COLUMN PARTS_WHERE_USED TEXT(255) ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER PARTS_WHERE_USED SET DEFAULT """" ;"

            If HasField(cn, "PARTS_Master", "IHM_TABLE_ID") = False Then
                iCount = iCount + 1
                ' LONG is the Jet long-integer type. IHM_TABLE_ID and IHM_PART_ID both get a
                ' numeric default of 0, not an empty string.
                strSQL(iCount) = "ALTER TABLE PARTS_Master ADD COLUMN IHM_TABLE_ID LONG ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER IHM_TABLE_ID SET DEFAULT 0 ;"

            If HasField(cn, "PARTS_Master", "IHM_PART_ID") = False Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE PARTS_Master ADD COLUMN IHM_PART_ID LONG ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER IHM_PART_ID SET DEFAULT 0 ;"

            If HasField(cn, "PARTS_Master", "SMD") = False Then
                iCount = iCount + 1
                ' YESNO is the Jet boolean type. The SMD, MD and SDoc columns each get a separate
                ' SET DEFAULT FALSE statement.
                strSQL(iCount) = "ALTER TABLE PARTS_Master ADD COLUMN SMD YESNO ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER SMD SET DEFAULT FALSE ;"

            If HasField(cn, "PARTS_Master", "MD") = False Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE PARTS_Master ADD COLUMN MD YESNO ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER MD SET DEFAULT FALSE ;"

            If HasField(cn, "PARTS_Master", "SDoc") = False Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE PARTS_Master ADD COLUMN SDoc YESNO ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER SDoc SET DEFAULT FALSE ;"

            '空白除去
            iCount = iCount + 1
            ' These TRIM updates are queued after all the type changes for the same columns, so
            ' they run on the resized columns. They rewrite every row of the four tables on each
            ' upgrade, removing leading and trailing spaces from the five text fields.
            strSQL(iCount) = "UPDATE CSMD_History SET Equip_Name=TRIM(Equip_Name), " &
                                                           "Parts_Name=TRIM(Parts_Name), " &
                                                           "Budget_Code=TRIM(Budget_Code), " &
                                                           "Dwg_No1=TRIM(Dwg_No1), " &
                                                           "Item_Code=TRIM(Item_Code);"
            iCount = iCount + 1
            strSQL(iCount) = "UPDATE DELIV_History SET Equip_Name=TRIM(Equip_Name), " &
                                                           "Parts_Name=TRIM(Parts_Name), " &
                                                           "Budget_Code=TRIM(Budget_Code), " &
                                                           "Dwg_No1=TRIM(Dwg_No1), " &
                                                           "Item_Code=TRIM(Item_Code);"
            iCount = iCount + 1
            strSQL(iCount) = "UPDATE ORDER_History SET Equip_Name=TRIM(Equip_Name), " &
                                                           "Parts_Name=TRIM(Parts_Name), " &
                                                           "Budget_Code=TRIM(Budget_Code), " &
                                                           "Dwg_No1=TRIM(Dwg_No1), " &
                                                           "Item_Code=TRIM(Item_Code);"
            iCount = iCount + 1
            strSQL(iCount) = "UPDATE PARTS_Master SET Equip_Name=TRIM(Equip_Name), " &
                                                           "Parts_Name=TRIM(Parts_Name), " &
                                                           "Budget_Code=TRIM(Budget_Code), " &
                                                           "Dwg_No1=TRIM(Dwg_No1), " &
                                                           "Item_Code=TRIM(Item_Code);"

            '機番・品名コード変換テーブル作成
            If mdlDBCtl.MDBTableExists(glbCNN_SHPDB, "CODE_CONV") = False Then
                iCount = iCount + 1
                ' On the Jet path, CODE_CONV is created only when MDBTableExists reports it
                ' missing on glbCNN_SHPDB. The column checks further down use HasField on cn
                ' instead.
                strSQL(iCount) = "CREATE TABLE CODE_CONV ("
                strSQL(iCount) += "COMPANY_ID INT NOT NULL, "                       '会社識別コード
                strSQL(iCount) += "SHIP_ID INT NOT NULL, "                          '船識別コード
                strSQL(iCount) += "DEPT_CODE VARCHAR(1) NOT NULL, "                 '本船-[]/陸上-[]
                ' COUNTER is the Jet auto-number type and makes CONV_ID the primary key. Inserts
                ' can therefore leave CONV_ID out.
                strSQL(iCount) += "CONV_ID COUNTER PRIMARY KEY, "                   'オートナンバー
                strSQL(iCount) += "Equip_Code VARCHAR(8) NOT NULL, "                '機番コード
                strSQL(iCount) += "Parts_Code INT, "                                '品名コード
                strSQL(iCount) += "CUSTOM_Equip_Code VARCHAR(8) NOT NULL, "         'カスタム機番コード
                strSQL(iCount) += "CUSTOM_Parts_Code INT, "                         'カスタム品名コード
                ' The table definition is built by appending to one slot, so the whole CREATE runs
                ' as a single statement. The last column closes the parenthesis.
                strSQL(iCount) += "APPLICATION_FLAG VARCHAR(1) DEFAULT """");"      'アプリケーションフラグ
            End If
            '文字列機番・品名の追加
            If Not HasField(cn, "CSMD_History", "Parts_Code_Txt") = True Then
                iCount = iCount + 1
                ' The four history and master tables each get a Parts_Code_Txt TEXT(50) column
                ' only if it is missing. Each is followed by its own SET DEFAULT, queued
                ' unconditionally.
                strSQL(iCount) = "ALTER TABLE CSMD_History ADD COLUMN Parts_Code_Txt TEXT(50) ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE CSMD_History ALTER Parts_Code_Txt SET DEFAULT """" ;"

            If Not HasField(cn, "DELIV_History", "Parts_Code_Txt") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE DELIV_History ADD COLUMN Parts_Code_Txt TEXT(50) ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE DELIV_History ALTER Parts_Code_Txt SET DEFAULT """" ;"

            If Not HasField(cn, "ORDER_History", "Parts_Code_Txt") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE ORDER_History ADD COLUMN Parts_Code_Txt TEXT(50) ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE ORDER_History ALTER Parts_Code_Txt SET DEFAULT """" ;"

            If Not HasField(cn, "PARTS_Master", "Parts_Code_Txt") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE PARTS_Master ADD COLUMN Parts_Code_Txt TEXT(50) ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE PARTS_Master ALTER Parts_Code_Txt SET DEFAULT  """" ;"

            ' When CODE_CONV is created in this same run, HasField here is evaluated before the
            ' queued CREATE TABLE has executed.
            If Not HasField(cn, "CODE_CONV", "Parts_Code_Txt") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE CODE_CONV ADD COLUMN Parts_Code_Txt TEXT(50) ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE CODE_CONV ALTER Parts_Code_Txt SET DEFAULT """" ;"

            If Not HasField(cn, "CODE_CONV", "CUSTOM_Parts_Code_Txt") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE CODE_CONV ADD COLUMN CUSTOM_Parts_Code_Txt TEXT(50) ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE CODE_CONV ALTER CUSTOM_Parts_Code_Txt SET DEFAULT """" ;"

            iCount = iCount + 1
            ' These two type changes on CODE_CONV are queued on every upgrade run, whether or not
            ' the table was just created.
            strSQL(iCount) = "ALTER TABLE CODE_CONV ALTER COLUMN Parts_Code INT;"

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE CODE_CONV ALTER COLUMN CUSTOM_Parts_Code INT;"

            'SENDIDの追加
            If Not HasField(cn, "ImpExp_History", "SendID") = True Then
                ' From here on the Jet blocks put the SET DEFAULT inside the same If as the ADD
                ' COLUMN. A default is applied only when the column is newly added, unlike the
                ' earlier blocks.
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE ImpExp_History ADD COLUMN SendID TEXT(128) ;"

                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE ImpExp_History ALTER SendID SET DEFAULT """" ;"
            End If

            '外部発注番号の追加
            If Not HasField(cn, "ORDER_List", "Linking_ID") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE ORDER_List ADD COLUMN Linking_ID TEXT(64) ;"

                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE ORDER_List ALTER Linking_ID SET DEFAULT """" ;"
            End If

            'HQS追加者の追加
            If Not HasField(cn, "ORDER_History", "HQS_ADD") = True Then
                iCount = iCount + 1
                ' BIT is the column type used for HQS_ADD, with a default of False queued only
                ' when the column is added.
                strSQL(iCount) = "ALTER TABLE ORDER_History ADD COLUMN HQS_ADD BIT ;"

                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE ORDER_History ALTER HQS_ADD SET DEFAULT False ;"
            End If

            'SPICS発注システム連動に伴う項目追加
            If Not HasField(cn, "ORDER_List", "ORDER_NO") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE ORDER_List ADD COLUMN ORDER_NO TEXT(255) ;"

                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE ORDER_List ALTER ORDER_NO SET DEFAULT """" ;"
            End If

            If Not HasField(cn, "ORDER_List", "ORDER_STATUS") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE ORDER_List ADD COLUMN ORDER_STATUS INT ;"

                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE ORDER_List ALTER ORDER_STATUS SET DEFAULT 0  ;"
            End If

            '純正品対応の項目追加
            If Not HasField(cn, "ORDER_History", "GENUINE_TYPE") = True Then
                iCount = iCount + 1
                ' GENUINE_TYPE is checked separately on ORDER_History and DELIV_History. Each gets
                ' an INT column with default 0 only where it is missing.
                strSQL(iCount) = "ALTER TABLE ORDER_History ADD COLUMN GENUINE_TYPE INT ;"

                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE ORDER_History ALTER GENUINE_TYPE SET DEFAULT 0 ;"
            End If

            If Not HasField(cn, "DELIV_History", "GENUINE_TYPE") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE DELIV_History ADD COLUMN GENUINE_TYPE INT ;"

                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE DELIV_History ALTER GENUINE_TYPE SET DEFAULT 0 ;"
            End If

            'IHM_Master追加
            If mdlDBCtl.MDBTableExists(glbCNN_SHPDB, "IHM_Master") = False Then
                iCount = iCount + 1
                ' IHM_Master is created only when MDBTableExists reports it missing. All its
                ' defaults are declared inline in the CREATE, so no separate SET DEFAULT
                ' statements are needed.
                strSQL(iCount) = "CREATE TABLE IHM_Master ("
                strSQL(iCount) += "COMPANY_ID LONG NOT NULL DEFAULT 1,"
                strSQL(iCount) += "Ship_ID LONG NOT NULL DEFAULT 1,"
                strSQL(iCount) += "DEPT_CODE TEXT(1) DEFAULT ""D"","
                ' AUTOINCREMENT is the Jet auto-number type and makes IHM_PARTS_Idx the primary
                ' key.
                strSQL(iCount) += "IHM_PARTS_Idx AUTOINCREMENT PRIMARY KEY,"
                strSQL(iCount) += "IHM_PARTS_Master_ID TEXT(128) NOT NULL DEFAULT """","
                strSQL(iCount) += "IHM_PARTS_CODE TEXT(10) DEFAULT """","
                strSQL(iCount) += "PARTS_NAME TEXT(255) DEFAULT """","
                strSQL(iCount) += "Equip_Code TEXT(8) NOT NULL DEFAULT """","
                strSQL(iCount) += "Equip_Name TEXT(255) DEFAULT """","
                strSQL(iCount) += "Mfg_Code TEXT(200) DEFAULT """","
                strSQL(iCount) += "Finished_Plan TEXT(255) DEFAULT """","
                strSQL(iCount) += "Dwg_No1 TEXT(200) DEFAULT """","
                strSQL(iCount) += "Dwg_No2 TEXT(100) DEFAULT """","
                strSQL(iCount) += "MATERIALS TEXT(255) DEFAULT """","
                strSQL(iCount) += "Category_ID LONG DEFAULT 0,"
                strSQL(iCount) += "Category_ID2 LONG DEFAULT 0,"
                strSQL(iCount) += "Category_ID3 LONG DEFAULT 0,"
                strSQL(iCount) += "UNIT TEXT(50) DEFAULT """","
                strSQL(iCount) += "Working INT DEFAULT 0,"
                strSQL(iCount) += "STD INT DEFAULT 0,"
                strSQL(iCount) += "ONHND INT DEFAULT 0,"
                strSQL(iCount) += "STORES_Master_ID LONG DEFAULT 0,"
                strSQL(iCount) += "Stores_Code2 TEXT(50) DEFAULT """","
                strSQL(iCount) += "PARTS_WHERE_USED TEXT(255) DEFAULT """","
                strSQL(iCount) += "IHM_TABLE_ID LONG DEFAULT 0,"
                strSQL(iCount) += "IHM_PART_ID LONG  NOT NULL DEFAULT 1,"
                strSQL(iCount) += "SMD YESNO DEFAULT FALSE,"
                strSQL(iCount) += "MD YESNO DEFAULT FALSE,"
                strSQL(iCount) += "SDoc YESNO DEFAULT FALSE,"
                strSQL(iCount) += "REMARKS MEMO DEFAULT """","
                strSQL(iCount) += "APPLICATION_FLAG TEXT(5) DEFAULT """","
                ' Jet date literals are written between # signs. Both date columns default to
                ' 1900/01/01, not to NULL.
                strSQL(iCount) += "APPEND_DATE DATETIME DEFAULT #1900/01/01#,"
                strSQL(iCount) += "APPEND_USER TEXT(50) DEFAULT """","
                strSQL(iCount) += "UPDATE_DATE DATETIME DEFAULT #1900/01/01#,"
                strSQL(iCount) += "UPDATE_USER TEXT(50) DEFAULT """""
                strSQL(iCount) += ");"
            End If

            If Not HasField(cn, "ORDER_List", "CREATE_DATE") = True Then
                iCount = iCount + 1
                ' CREATE_DATE is added as DATETIME only if missing. The default set on the next
                ' statement is written as a quoted string rather than a #date# literal.
                strSQL(iCount) = "ALTER TABLE ORDER_List ADD COLUMN CREATE_DATE DATETIME ;"

                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE ORDER_List ALTER CREATE_DATE SET DEFAULT ""1900/01/01 00:00:00"" ;"
            End If
            '-------------------------------------------------------------------------------
            '   DBバージョンアップ（MySQL分）　※MySQLは構造の変更は戻せないので要注意
            '-------------------------------------------------------------------------------
        Else
            '更新内容記述
            'SPECSデータ連動による項目追加
            iCount = iCount + 1
            ' On MySQL, MODIFY COLUMN sets type, NOT NULL and default in one statement, so the Jet
            ' ALTER/SET DEFAULT pairs appear here as single lines. Table names carry the spics_db
            ' schema prefix.
            strSQL(iCount) = "ALTER TABLE spics_db.csmd_history MODIFY COLUMN Equip_Name varchar(255) Not null Default '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.csmd_history MODIFY COLUMN Parts_Name varchar(200) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.csmd_history MODIFY COLUMN Budget_Code varchar(100) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.csmd_history MODIFY COLUMN Dwg_No1 varchar(200) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.csmd_history MODIFY COLUMN Item_Code varchar(100) not null DEFAULT '' ;"

            If Not HasField(cn, "DELIV_List", "Delivery_No") = True Then
                iCount = iCount + 1
                ' The MySQL ADD COLUMN declares NOT NULL and the default inline, so no second
                ' statement is queued for Delivery_No.
                strSQL(iCount) = "ALTER TABLE spics_db.deliv_list ADD COLUMN Delivery_No varchar(50) not null DEFAULT '' ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.deliv_history MODIFY COLUMN Equip_Name varchar(255) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.deliv_history MODIFY COLUMN Parts_Name varchar(200) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.deliv_history MODIFY COLUMN Budget_Code varchar(100) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.deliv_history MODIFY COLUMN Dwg_No1 varchar(200) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.deliv_history MODIFY COLUMN Item_Code varchar(100) not null DEFAULT '' ;"

            '発注先追加
            For i As Integer = 1 To 10
                ' On the MySQL path the supplier fee loop is not gated by OPTION_FLAG8. All ten
                ' Supplier_NN_Fee columns are checked on every upgrade.
                If Not HasField(cn, "ORDER_List", "Supplier_" + i.ToString("00") + "_Fee") = True Then
                    iCount = iCount + 1
                    strSQL(iCount) = "ALTER TABLE spics_db.order_list ADD COLUMN Supplier_" + i.ToString("00") + "_Fee double not null DEFAULT 0 ;"
                End If
            Next
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.order_history MODIFY COLUMN Equip_Name varchar(255) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.order_history MODIFY COLUMN Parts_Name varchar(200) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.order_history MODIFY COLUMN Order_Supplier_Code varchar(50) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.order_history MODIFY COLUMN Budget_Code varchar(100) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.order_history MODIFY COLUMN Dwg_No1 varchar(200) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.order_history MODIFY COLUMN Item_Code varchar(100) not null DEFAULT '' ;"

            If Not HasField(cn, "ORDER_History", "Attachment") = True Then
                iCount = iCount + 1
                ' Attachment is added as mediumtext with no default clause, unlike the varchar
                ' columns added on this path.
                strSQL(iCount) = "ALTER TABLE spics_db.order_history ADD COLUMN Attachment mediumtext ;"
            End If

            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.parts_master MODIFY COLUMN Equip_Name varchar(255) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.parts_master MODIFY COLUMN Parts_Name varchar(200) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.parts_master MODIFY COLUMN Budget_Code varchar(100) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.parts_master MODIFY COLUMN Dwg_No1 varchar(200) not null DEFAULT '' ;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.parts_master MODIFY COLUMN Item_Code varchar(100) not null DEFAULT '' ;"

            '出荷予定の追加
            If Not HasField(cn, "parts_master", "FinishedPlan") = True Then
                iCount = iCount + 1
                ' The FinishedPlan, IHM and Parts_Code_Txt columns added on MySQL declare only a
                ' default, so they remain nullable. The modified columns above are declared NOT
                ' NULL.
                strSQL(iCount) = "ALTER TABLE spics_db.parts_master ADD COLUMN FinishedPlan VARCHAR(255) DEFAULT '' ;"
            End If

            If Not HasField(cn, "csmd_history", "FinishedPlan") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.csmd_history ADD COLUMN FinishedPlan VARCHAR(255) DEFAULT '' ;"
            End If

            If Not HasField(cn, "order_history", "FinishedPlan") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.order_history ADD COLUMN FinishedPlan VARCHAR(255) DEFAULT '' ;"
            End If

            If Not HasField(cn, "deliv_history", "FinishedPlan") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.deliv_history ADD COLUMN FinishedPlan VARCHAR(255) DEFAULT '' ;"
            End If

            'IHM項目追加用
            If Not HasField(cn, "parts_master", "MATERIALS") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.parts_master ADD COLUMN MATERIALS VARCHAR(255) DEFAULT '';"
            End If

            If Not HasField(cn, "parts_master", "PARTS_WHERE_USED") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.parts_master ADD COLUMN PARTS_WHERE_USED VARCHAR(255) DEFAULT '';"
            End If

            If Not HasField(cn, "parts_master", "IHM_TABLE_ID") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.parts_master ADD COLUMN IHM_TABLE_ID INT DEFAULT 0 ;"
            End If

            If Not HasField(cn, "parts_master", "IHM_PART_ID") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.parts_master ADD COLUMN IHM_PART_ID INT DEFAULT 0 ;"
            End If

            If Not HasField(cn, "parts_master", "SMD") = True Then
                iCount = iCount + 1
                ' SMD, MD and SDoc are added as BIT with default False. Each one is checked and
                ' added separately.
                strSQL(iCount) = "ALTER TABLE spics_db.parts_master ADD COLUMN SMD BIT DEFAULT False ;"
            End If

            If Not HasField(cn, "parts_master", "MD") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.parts_master ADD COLUMN MD BIT DEFAULT False ;"
            End If

            If Not HasField(cn, "parts_master", "SDoc") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.parts_master ADD COLUMN SDoc BIT DEFAULT False ;"
            End If

            '機番・品名コード変換テーブル作成
            iCount = iCount + 1
            ' CREATE TABLE IF NOT EXISTS is always queued on MySQL, so no existence check is made
            ' while the list is built.
            strSQL(iCount) = "CREATE TABLE IF NOT EXISTS spics_db.code_conv ("
            strSQL(iCount) += "COMPANY_ID INT(11) NOT NULL DEFAULT 1, "                      '会社識別コード
            strSQL(iCount) += "SHIP_ID INT NOT NULL DEFAULT 1, "                        '船識別コード
            strSQL(iCount) += "DEPT_CODE VARCHAR(1) NOT NULL DEFAULT '', "              '本船-[]/陸上-[]
            strSQL(iCount) += "CONV_ID INT AUTO_INCREMENT NOT NULL PRIMARY KEY , "      'オートナンバー
            strSQL(iCount) += "Equip_Code VARCHAR(8) NOT NULL DEFAULT '', "             '機番コード
            ' Parts_Code and CUSTOM_Parts_Code are SMALLINT on MySQL but INT in the Jet
            ' definition. The MODIFY statements below keep them SMALLINT on every run.
            strSQL(iCount) += "Parts_Code SMALLINT DEFAULT 0, "                         '品名コード
            strSQL(iCount) += "CUSTOM_Equip_Code VARCHAR(8) NOT NULL DEFAULT '', "      'カスタム機番コード
            strSQL(iCount) += "CUSTOM_Parts_Code SMALLINT DEFAULT 0, "                  'カスタム品名コード
            strSQL(iCount) += "APPLICATION_FLAG VARCHAR(1) DEFAULT '') "                'アプリケーションフラグ
            strSQL(iCount) += "CHARSET=cp932;"

            '文字列機番・品名の追加
            If Not HasField(cn, "parts_master", "Parts_Code_Txt") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.parts_master ADD COLUMN Parts_Code_Txt VARCHAR(50) DEFAULT '' ;"
            End If
            If Not HasField(cn, "csmd_history", "Parts_Code_Txt") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.csmd_history ADD COLUMN Parts_Code_Txt VARCHAR(50) DEFAULT '' ;"
            End If
            If Not HasField(cn, "order_history", "Parts_Code_Txt") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.order_history ADD COLUMN Parts_Code_Txt VARCHAR(50) DEFAULT '' ;"
            End If
            If Not HasField(cn, "deliv_history", "Parts_Code_Txt") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.deliv_history ADD COLUMN Parts_Code_Txt VARCHAR(50) DEFAULT '' ;"
            End If
            If Not HasField(cn, "code_conv", "Parts_Code_Txt") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.code_conv ADD COLUMN Parts_Code_Txt VARCHAR(50) DEFAULT '' ;"
            End If
            If Not HasField(cn, "code_conv", "CUSTOM_Parts_Code_Txt") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.code_conv ADD COLUMN CUSTOM_Parts_Code_Txt VARCHAR(50) DEFAULT '' ;"
            End If

            iCount = iCount + 1
            ' These two MODIFY statements are queued on every run and restate the column type
            ' without a default clause.
            strSQL(iCount) = "ALTER TABLE spics_db.code_conv MODIFY COLUMN Parts_Code SMALLINT;"
            iCount = iCount + 1
            strSQL(iCount) = "ALTER TABLE spics_db.code_conv MODIFY COLUMN CUSTOM_Parts_Code SMALLINT;"

            '発注システム連動時のSENDIDの追加
            If Not HasField(cn, "impexp_history", "SendID") = True Then
                iCount = iCount + 1
                ' On MySQL, SendID is added with its default in one statement, so only one slot is
                ' used per missing column.
                strSQL(iCount) = "ALTER TABLE spics_db.impexp_history ADD COLUMN SendID VARCHAR(128) DEFAULT '' ;"
            End If

            '外部発注番号の追加
            If Not HasField(cn, "order_list", "Linking_ID") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.order_list ADD COLUMN Linking_ID VARCHAR(64) DEFAULT '' ;"
            End If

            'HQS追加者の追加
            If Not HasField(cn, "order_history", "HQS_ADD") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.order_history ADD COLUMN HQS_ADD BIT DEFAULT False ;"
            End If

            'SPICS発注システム連動に伴う項目追加
            If Not HasField(cn, "order_list", "ORDER_NO") = True Then
                iCount = iCount + 1
                ' ORDER_NO and ORDER_STATUS are each checked independently, as on the Jet path.
                strSQL(iCount) = "ALTER TABLE spics_db.order_list ADD COLUMN ORDER_NO VARCHAR(255) DEFAULT '' ;"

            End If
            If Not HasField(cn, "order_list", "ORDER_STATUS") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.order_list ADD COLUMN ORDER_STATUS int DEFAULT 0 ;"
            End If

            '純正品対応の項目追加
            If Not HasField(cn, "order_history", "GENUINE_TYPE") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.order_history ADD COLUMN GENUINE_TYPE int DEFAULT 0 ;"
            End If
            If Not HasField(cn, "deliv_history", "GENUINE_TYPE") = True Then
                iCount = iCount + 1
                strSQL(iCount) = "ALTER TABLE spics_db.deliv_history ADD COLUMN GENUINE_TYPE int DEFAULT 0 ;"
            End If

            'IHMデータベースの追加
            iCount = iCount + 1
            ' The IHM table is created only if absent, with all columns and defaults declared
            ' inline. The table uses the same cp932 character set as the other tables created
            ' here.
            strSQL(iCount) = "CREATE TABLE IF NOT EXISTS spics_db.ihm_master ("
            strSQL(iCount) += "COMPANY_ID INT DEFAULT 0,"
            strSQL(iCount) += "Ship_ID INT DEFAULT 0,"
            strSQL(iCount) += "DEPT_CODE VARCHAR(1) DEFAULT 'D',"
            strSQL(iCount) += "IHM_PARTS_Idx INT AUTO_INCREMENT NOT NULL PRIMARY KEY ,"
            strSQL(iCount) += "IHM_PARTS_Master_ID VARCHAR(128) NOT NULL DEFAULT '',"
            strSQL(iCount) += "IHM_PARTS_CODE VARCHAR(10) DEFAULT '',"
            strSQL(iCount) += "PARTS_NAME VARCHAR(255) DEFAULT '',"
            strSQL(iCount) += "Equip_Code VARCHAR(8) NOT NULL DEFAULT '',"
            strSQL(iCount) += "Equip_Name VARCHAR(255) DEFAULT '',"
            strSQL(iCount) += "Mfg_Code VARCHAR(200) DEFAULT '',"
            strSQL(iCount) += "Finished_Plan VARCHAR(255) DEFAULT '',"
            strSQL(iCount) += "Dwg_No1 VARCHAR(200) DEFAULT '',"
            strSQL(iCount) += "Dwg_No2 VARCHAR(100) DEFAULT '',"
            strSQL(iCount) += "MATERIALS VARCHAR(255) DEFAULT '',"
            strSQL(iCount) += "Category_ID INT DEFAULT 0,"
            strSQL(iCount) += "Category_ID2 INT DEFAULT 0,"
            strSQL(iCount) += "Category_ID3 INT DEFAULT 0,"
            strSQL(iCount) += "UNIT VARCHAR(50) DEFAULT '',"
            strSQL(iCount) += "Working SMALLINT DEFAULT 0,"
            strSQL(iCount) += "STD SMALLINT DEFAULT 0,"
            strSQL(iCount) += "ONHND SMALLINT DEFAULT 0,"
            strSQL(iCount) += "STORES_Master_ID INT DEFAULT 0,"
            strSQL(iCount) += "Stores_Code2 VARCHAR(50) DEFAULT '',"
            strSQL(iCount) += "PARTS_WHERE_USED VARCHAR(255) DEFAULT '',"
            strSQL(iCount) += "IHM_TABLE_ID INT DEFAULT 0,"
            strSQL(iCount) += "IHM_PART_ID INT  NOT NULL DEFAULT 1,"
            strSQL(iCount) += "SMD BIT DEFAULT False,"
            strSQL(iCount) += "MD BIT DEFAULT False,"
            strSQL(iCount) += "SDoc BIT DEFAULT False,"
            ' REMARKS is MEDIUMTEXT with no default, so a new row leaves it NULL unless a value is
            ' given.
            strSQL(iCount) += "REMARKS MEDIUMTEXT,"
            strSQL(iCount) += "APPLICATION_FLAG VARCHAR(5) DEFAULT '',"
            ' On MySQL the date default is a quoted string that the server converts to a DATETIME
            ' value.
            strSQL(iCount) += "APPEND_DATE DATETIME DEFAULT '1900/01/01', "
            strSQL(iCount) += "APPEND_USER VARCHAR(50) DEFAULT '',"
            strSQL(iCount) += "UPDATE_DATE DATETIME DEFAULT '1900/01/01', "
            strSQL(iCount) += "UPDATE_USER VARCHAR(50) DEFAULT ''"
            strSQL(iCount) += ") CHARSET=cp932;"

            If Not HasField(cn, "order_list", "CREATE_DATE") = True Then
                iCount = iCount + 1
                ' CREATE_DATE is added with its default inline, so no separate statement is needed
                ' for the default.
                strSQL(iCount) = "ALTER TABLE spics_db.order_list ADD COLUMN CREATE_DATE datetime default '1900/01/01 00:00:00' ;"
            End If

        End If

        iCount = iCount + 1
        ' The version row is queued last in the batch, so it is inserted after all schema
        ' statements have been attempted. Failures earlier in the batch are skipped, so this row
        ' is written even when some changes did not apply. The increment that follows turns iCount
        ' into a count rather than the last index.
        strSQL(iCount) = "INSERT INTO DBVER_SPICS (ITEM_NO, PATCH_NO) VALUES (1, '1300g');"

        ' # TABLE実行
        iCount = iCount + 1
        ' The loop runs from 0 up to count - 1. For example, with two queued statements at indices
        ' 0 and 1, the INSERT goes to index 2, iCount becomes 3, and indices 0, 1 and 2 are
        ' executed in order.
        For i As Short = 0 To iCount - 1
            ' Slots left empty or Nothing are skipped, because VB compares Nothing as equal to "".
            If strSQL(i) <> "" Then
                mdlDBCtl.setCommandObj(cm, Nothing, strSQL(i))

                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL(i))
                    ' Each statement runs on its own with no transaction around the batch. A
                    ' failure is logged with its message and stack trace and echoed to the console
                    ' with its index, and the next statement still runs. Statements that succeeded
                    ' before a failure stay applied.
                    cm.ExecuteNonQuery()

                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

                    'エラースルー
                    Console.WriteLine("Alter_Table() {0}: " & "[エラースルー] {1}", i.ToString, ex.Message)
                End Try
            End If
        Next

        ' The connection is closed before the command is disposed, in the same order as on the
        ' early-return path.
        mdlDBCtl.closeDatabase(cn)
        subDispose(cm)

        ' The END trace is written only on this normal path. The early-return path logs its own
        ' return line instead.
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub


End Module
