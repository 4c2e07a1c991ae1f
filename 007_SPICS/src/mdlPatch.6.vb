' Brings two Jet (.mdb) template databases in the application's Template folder up to the current
' schema by adding missing columns, setting column defaults, restating text column widths, and
' creating or rebuilding tables. AlterTableMDB works in three batches. For each batch it probes
' the database with HasField, isExistsTable or MDBTableExists and appends the DDL it needs to the
' shared strSqlCMD array, with nowIdx tracking the last filled slot; it then runs the slots in
' ascending order through the single command object cmdDB. The first batch targets ADMAXC_DB.mdb,
' which is closed before SPICSC_DB_xxx.mdb is opened; the second and third batches share that one
' connection. Every statement runs in its own Try, so a failure is logged and the next statement
' still runs, and all probes see the database as it stood before its batch executed.
Partial Module mdlPatch

    '''=========================================================================
    '''<summary>プログラム不具合対応  初期データ修正（MDB)</summary>
    '''    テーブルに項目が存在しなければ追加
    '''=========================================================================
    Public Sub AlterTableMDB()
        ' The entry trace pairs with the END trace written just before the method returns, so the
        ' log brackets the schema work of all three batches.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        '----------------------------------------------------------------------
        ' M_COMPANY
        '----------------------------------------------------------------------
        Dim cnnDB As Object = Nothing        ' DBコネクション
        ' Declared as Object, so ExecuteNonQuery is called on it late-bound. This one command
        ' object is reused for every statement in all three batches: each statement is handed to
        ' setCommandObjOLEDB with this same object before it is executed.
        Dim cmdDB As Object = Nothing        ' DBコマンド
        ' The statement buffer is fixed at 112 slots, seven rows of 16 empty strings with indices
        ' 0 to 111, and all three batches reuse it; assigning past index 111 throws
        ' IndexOutOfRangeException. With every optional branch taken, the first batch fills 73
        ' slots, the second 110 and the third 6. The second batch therefore has only two spare
        ' slots, and any statement added to it must fit this size.
        Dim strSqlCMD() As String = {"", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                                     "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                                     "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                                     "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                                     "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                                     "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                                     "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""}        ' SQL文（可変長配列）
        ' The path of the first template is used both in the connection string and by
        ' MDBTableExists, which takes the file path rather than the open connection.
        Dim strDB As String = ""
        ' nowIdx holds the index of the last filled slot, so -1 means the batch is empty. Each
        ' statement is added by incrementing first and then assigning, which fills slots 0, 1, 2
        ' and onward with no gaps.
        Dim nowIdx As Short = -1
        ' Resolved against Application.StartupPath, so the template is looked up beside the
        ' running executable, whatever the current working directory is.
        strDB = Application.StartupPath & "\Template\ADMAXC_DB.mdb"

        ' Opens the first database through the Jet 4.0 OLE DB provider with a database password.
        ' Every statement up to the first close runs on this connection.
        cnnDB = mdlDBCtl.openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                                                "Data Source=" & strDB & ";Jet OLEDB:Database Password=<DB_PASSWORD>;")

        ' Binds cmdDB to the new connection with empty command text. This happens once, before the
        ' per-statement calls in the execution loop, which pass Nothing in place of the
        ' connection.
        Call mdlDBCtl.setCommandObjOLEDB(cmdDB, cnnDB, "")

        'M_CONPANY
        'SYSTEM_FLAG & i
        '   1～15　BIT DEFAULT False
        For i As Short = 1 To 15
            ' Column names are built from i without padding, giving SYSTEM_FLAG1 through
            ' SYSTEM_FLAG15. For i = 3, a missing SYSTEM_FLAG3 queues an ADD COLUMN followed by
            ' its SET DEFAULT False: two slots per missing flag, up to 30 in all.
            If HasField(cnnDB, "M_COMPANY", "SYSTEM_FLAG" & i.ToString) = False Then
                nowIdx += 1
                ' The ADD COLUMN must occupy the earlier slot. The loop runs slots in ascending
                ' order, and the SET DEFAULT queued next refers to the column this statement
                ' creates.
                strSqlCMD(nowIdx) = "ALTER TABLE M_COMPANY ADD COLUMN SYSTEM_FLAG" & i.ToString & " BIT ;"
                nowIdx += 1
                strSqlCMD(nowIdx) = "ALTER TABLE M_COMPANY ALTER SYSTEM_FLAG" & i.ToString & " SET DEFAULT False ;"
            End If
        Next
        ' ADDRESS, TEL and FAX follow the same add-then-default pair, each guarded by its own
        ' HasField probe, so only the missing ones are queued. The VB literal's doubled quotes
        ' reach Jet as "", an empty-string default.
        If HasField(cnnDB, "M_COMPANY", "ADDRESS") = False Then     '指定した項目がない場合
            nowIdx += 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_COMPANY ADD COLUMN ADDRESS TEXT(255) ;"
            nowIdx += 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_COMPANY ALTER ADDRESS SET DEFAULT """" ;"
        End If
        If HasField(cnnDB, "M_COMPANY", "TEL") = False Then     '指定した項目がない場合
            nowIdx += 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_COMPANY ADD COLUMN TEL TEXT(50) ;"
            nowIdx += 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_COMPANY ALTER TEL SET DEFAULT """" ;"
        End If
        If HasField(cnnDB, "M_COMPANY", "FAX") = False Then     '指定した項目がない場合
            nowIdx += 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_COMPANY ADD COLUMN FAX TEXT(50) ;"
            nowIdx += 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_COMPANY ALTER FAX SET DEFAULT """" ;"
        End If

        ' ID セグメント（Indx）追加

        ' 機番ID
        nowIdx += 1
        ' SEG and its default are queued without a HasField check. On a database that already has
        ' the column, the ADD fails, is logged by the execution loop and skipped, and the SET
        ' DEFAULT in the next slot still runs.
        strSqlCMD(nowIdx) = "ALTER TABLE MM_EQUIPMENT ADD COLUMN SEG SMALLINT ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE MM_EQUIPMENT ALTER SEG SET DEFAULT 0 ;"
        ' The CREATE is built by several string appends into one slot, so the whole table
        ' definition executes as a single statement.
        If mdlDBCtl.MDBTableExists(strDB, "M_SHIP2") = False Then   'テーブルなし
            nowIdx += 1
            strSqlCMD(nowIdx) = "CREATE TABLE M_SHIP2 ("

            strSqlCMD(nowIdx) &= "COMPANY_ID int not null, "
            strSqlCMD(nowIdx) &= "SHIP_CODE TEXT(10),"
            strSqlCMD(nowIdx) &= "ID counter primary key, "
            strSqlCMD(nowIdx) &= "SHIP_CODE2 TEXT(15),"
            strSqlCMD(nowIdx) &= "SHIP_NO TEXT(15));"
        End If
        nowIdx += 1
        ' The SHIP_CODE and SHIP_CODE2 defaults are queued whether or not the table existed, so
        ' they apply both to a table created earlier in this batch and to an existing one.
        strSqlCMD(nowIdx) = "ALTER TABLE M_SHIP2 ALTER SHIP_CODE SET DEFAULT """" ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE M_SHIP2 ALTER SHIP_CODE2 SET DEFAULT """" ;"
        ' Probes run while the batch is still being built, so this check sees M_SHIP2 as it was
        ' before the CREATE above executes. An existing SHIP_NO is redefined as a nullable
        ' TEXT(15) instead of being added.
        If HasField(cnnDB, "M_SHIP2", "SHIP_NO") = False Then     '指定した項目がない場合
            nowIdx += 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_SHIP2 ADD COLUMN SHIP_NO TEXT(15) ;"
            nowIdx += 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_SHIP2 ALTER SHIP_NO SET DEFAULT """" ;"
        Else
            nowIdx += 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_SHIP2 ALTER COLUMN SHIP_NO TEXT(15) NULL ;"
        End If
        If HasField(cnnDB, "M_PERSON", "DEPT_CODE") = False Then     '指定した項目がない場合
            nowIdx += 1
            ' DEPT_CODE and PIC_CODE are added as NOT NULL single-character text, and each is
            ' followed by an empty-string default in the next slot.
            strSqlCMD(nowIdx) = "ALTER TABLE M_PERSON ADD COLUMN DEPT_CODE TEXT(1) NOT NULL ;"
            nowIdx += 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_PERSON ALTER DEPT_CODE SET DEFAULT """" ;"
        End If
        If HasField(cnnDB, "M_PERSON", "PIC_CODE") = False Then     '指定した項目がない場合
            nowIdx += 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_PERSON ADD COLUMN PIC_CODE TEXT(1) NOT NULL ;"
            nowIdx += 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_PERSON ALTER PIC_CODE SET DEFAULT """" ;"
        End If

        nowIdx += 1
        ' The drop runs on every call with no existence check. On a database without
        ' SUPPLIER_Master it fails, is logged and skipped. Where the table exists, it is removed
        ' along with its rows, and the CREATE in the next slot rebuilds it empty.
        strSqlCMD(nowIdx) = "DROP TABLE SUPPLIER_Master ;"

        nowIdx += 1
        ' In the rebuilt SUPPLIER_Master, SUPP_ID is the auto-numbered key and SUPPLIER_ID is a
        ' separate required integer. CURRENCY is written in brackets as a delimited identifier.
        strSqlCMD(nowIdx) = "CREATE TABLE SUPPLIER_Master ("
        strSqlCMD(nowIdx) &= "COMPANY_ID int not null, "
        strSqlCMD(nowIdx) &= "SUPP_ID counter primary key, "
        strSqlCMD(nowIdx) &= "SUPPLIER_ID int not null, "
        strSqlCMD(nowIdx) &= "SUPPLIER_CODE varchar(15), "
        strSqlCMD(nowIdx) &= "SUPPLIER_NAME varchar(50), "
        strSqlCMD(nowIdx) &= "[CURRENCY] varchar(50), "
        strSqlCMD(nowIdx) &= "CURRENCY_RATE varchar(50), "
        strSqlCMD(nowIdx) &= "COUNTRY varchar(50), "
        strSqlCMD(nowIdx) &= "ADDRESS varchar(255), "
        strSqlCMD(nowIdx) &= "TEL varchar(50), "
        strSqlCMD(nowIdx) &= "FAX varchar(50), "
        strSqlCMD(nowIdx) &= "Email varchar(50), "
        strSqlCMD(nowIdx) &= "PERSON varchar(50), "
        ' MAIL_TEMPLATE_ID is NOT NULL, like COMPANY_ID and SUPPLIER_ID; the defaults queued after
        ' the CREATE give all three a value when an insert omits them.
        strSqlCMD(nowIdx) &= "MAIL_TEMPLATE_ID int not null,"
        strSqlCMD(nowIdx) &= "DEL BIT, "
        strSqlCMD(nowIdx) &= "DISP BIT);"

        nowIdx += 1
        ' The fifteen defaults that follow cover every column of the rebuilt table except SUPP_ID.
        ' They depend on the CREATE in the preceding slot having run, which the ascending
        ' execution order provides.
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER COMPANY_ID SET DEFAULT 1 ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER SUPPLIER_ID SET DEFAULT 0 ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER SUPPLIER_CODE SET DEFAULT """" ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER SUPPLIER_NAME SET DEFAULT """" ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER [CURRENCY] SET DEFAULT """" ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER CURRENCY_RATE SET DEFAULT """" ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER COUNTRY SET DEFAULT """" ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER ADDRESS SET DEFAULT """" ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER TEL SET DEFAULT """" ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER FAX SET DEFAULT """" ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER Email SET DEFAULT """" ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER PERSON SET DEFAULT """" ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER MAIL_TEMPLATE_ID SET DEFAULT 0 ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER DEL SET DEFAULT False ;"
        nowIdx += 1
        strSqlCMD(nowIdx) = "ALTER TABLE SUPPLIER_Master ALTER DISP SET DEFAULT False ;"


        ' isExistsTable probes through the open connection, unlike MDBTableExists. M_EQUIP_CONV
        ' declares its YESNO and text defaults inside the CREATE itself, so it needs no follow-up
        ' SET DEFAULT slots.
        If isExistsTable(cnnDB, "M_EQUIP_CONV") = False Then        '機番変換テーブルが存在しない場合
            nowIdx += 1
            strSqlCMD(nowIdx) = "CREATE TABLE M_EQUIP_CONV ("
            strSqlCMD(nowIdx) &= "COMPANY_ID INT NOT NULL, "
            strSqlCMD(nowIdx) &= "SHIP_ID INT NOT NULL, "
            strSqlCMD(nowIdx) &= "DEPT_CODE VARCHAR(1) NOT NULL, "
            strSqlCMD(nowIdx) &= "CONV_ID COUNTER PRIMARY KEY, "
            strSqlCMD(nowIdx) &= "EQUIP_CODE VARCHAR(8) NOT NULL, "
            strSqlCMD(nowIdx) &= "CUSTOM_EQUIP_CODE VARCHAR(8) NOT NULL, "
            strSqlCMD(nowIdx) &= "PMS_USE YESNO DEFAULT NO, "
            strSqlCMD(nowIdx) &= "SPICS_USE YESNO DEFAULT NO, "
            strSqlCMD(nowIdx) &= "APPLICATION_FLAG VARCHAR(2) DEFAULT """");"
        End If

        'IHM_Table
        If isExistsTable(cnnDB, "M_IHM_Table") = False Then        'IHM用テーブルが存在しない場合
            ' M_IHM_Table and M_IHM_Part each take four slots, a CREATE plus three empty-string
            ' defaults. Both are skipped entirely when the table is already present, so an
            ' existing table does not get its defaults reapplied.
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "CREATE TABLE M_IHM_Table ("
            strSqlCMD(nowIdx) &= "IHM_TABLE_ID COUNTER PRIMARY KEY, "
            strSqlCMD(nowIdx) &= "TABLE_TYPE TEXT(2) NOT NULL, "
            strSqlCMD(nowIdx) &= "DESCRIPTION TEXT(128), "
            strSqlCMD(nowIdx) &= "DESCRIPTION_J TEXT(128));"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_IHM_Table ALTER TABLE_TYPE SET DEFAULT """" ;"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_IHM_Table ALTER DESCRIPTION SET DEFAULT """" ;"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_IHM_Table ALTER DESCRIPTION_J SET DEFAULT """" ;"

        End If
        'IHM_Part
        If isExistsTable(cnnDB, "M_IHM_Part") = False Then        'IHM用テーブルが存在しない場合
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "CREATE TABLE M_IHM_Part ("
            strSqlCMD(nowIdx) &= "IHM_PART_ID COUNTER PRIMARY KEY, "
            strSqlCMD(nowIdx) &= "PART_TYPE TEXT(8) NOT NULL, "
            strSqlCMD(nowIdx) &= "DESCRIPTION TEXT(128), "
            strSqlCMD(nowIdx) &= "DESCRIPTION_J TEXT(128));"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_IHM_Part ALTER PART_TYPE SET DEFAULT """" ;"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_IHM_Part ALTER DESCRIPTION SET DEFAULT """" ;"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_IHM_Part ALTER DESCRIPTION_J SET DEFAULT """" ;"

        End If

        ' Turns the last index into a count, so the loop runs from slot 0 through the last filled
        ' one. With 3 statements, nowIdx goes from 2 to 3 and the loop covers 0, 1 and 2. With
        ' none, it goes from -1 to 0 and the loop body never runs.
        nowIdx = nowIdx + 1

        'SQL実行
        For col As Short = 0 To nowIdx - 1

            ' Slots run strictly in ascending order because later statements depend on earlier
            ' ones having executed, for example a SET DEFAULT following its ADD COLUMN or a CREATE
            ' following its DROP.
            If strSqlCMD(col) <> "" Then
                Call mdlDBCtl.setCommandObjOLEDB(cmdDB, Nothing, strSqlCMD(col))
                ' Each statement has its own Try. A failure is logged with its message and stack
                ' trace and echoed to the console tagged -1 with the slot index, and the loop
                ' moves on to the next slot instead of abandoning the batch.
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSqlCMD(col))
                    cmdDB.ExecuteNonQuery()
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    Console.WriteLine("AlterTableMDB()-1 {0}: [エラースルー] {1}", col.ToString, ex.Message)
                End Try
            End If
        Next
        ' The first database is closed and the command disposed before the second template is
        ' opened; cmdDB is set up again for the new connection.
        Call mdlDBCtl.closeDatabaseOLEDB(cnnDB)
        Call subDispose(cmdDB)

        '----------------------------------------------------------------------
        cnnDB = mdlDBCtl.openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                                              "Data Source=" & Application.StartupPath & "\Template\SPICSC_DB_xxx.mdb" & ";Jet OLEDB:Database Password=<DB_PASSWORD>;")
        ' SPICSC_DB_xxx.mdb is opened with the same provider and password and stays open through
        ' both the second and the third batch.
        Call mdlDBCtl.setCommandObjOLEDB(cmdDB, cnnDB, "")
        ' Resetting nowIdx starts a new batch in the same array. Slots left over from the first
        ' batch beyond the new count are never read, because the new batch overwrites slots from 0
        ' upward and the loop stops at its own count.
        nowIdx = -1

        nowIdx = nowIdx + 1
        ' ALTER COLUMN restates each text column at its target width, and the SET DEFAULT after it
        ' sets the empty-string default. Equip_Name 255, Parts_Name 200, Budget_Code 100, Dwg_No1
        ' 200 and Item_Code 100 are redefined this way in CSMD_History, DELIV_History,
        ' ORDER_History and PARTS_Master on every run. ORDER_History also gets Order_Supplier_Code
        ' at 50.
        strSqlCMD(nowIdx) = "ALTER TABLE CSMD_History ALTER COLUMN Equip_Name TEXT(255) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE CSMD_History ALTER Equip_Name SET DEFAULT """" ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE CSMD_History ALTER COLUMN Parts_Name TEXT(200) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE CSMD_History ALTER Parts_Name SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE CSMD_History ALTER COLUMN Budget_Code TEXT(100) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE CSMD_History ALTER Budget_Code SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE CSMD_History ALTER COLUMN Dwg_No1 TEXT(200) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE CSMD_History ALTER Dwg_No1 SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE CSMD_History ALTER COLUMN Item_Code TEXT(100) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE CSMD_History ALTER Item_Code SET DEFAULT """" ;"


        ' Delivery_No is added only when missing, but its default in the next slot is queued
        ' either way, so an existing column has its default reapplied. Most later single-column
        ' additions in this batch follow this pattern.
        If HasField(cnnDB, "DELIV_List", "Delivery_No") = False Then     '指定した項目がない場合
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE DELIV_List ADD COLUMN Delivery_No TEXT(50) ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE DELIV_List ALTER Delivery_No SET DEFAULT  """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ALTER COLUMN Equip_Name TEXT(255) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ALTER Equip_Name SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ALTER COLUMN Parts_Name TEXT(200) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ALTER Parts_Name SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ALTER COLUMN Budget_Code TEXT(100) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ALTER Budget_Code SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ALTER COLUMN Dwg_No1 TEXT(200) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ALTER Dwg_No1 SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ALTER COLUMN Item_Code TEXT(100) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ALTER Item_Code SET DEFAULT """" ;"

        ' VB's Or evaluates both operands, so getOptionValue("OPTION_FLAG8") is called even when
        ' SYSMODE is 1. The fee columns are queued when either condition holds.
        If glbAppInfo.SYSMODE = 1 Or getOptionValue("OPTION_FLAG8") = "1" Then
            'ORDER_List
            For col As Integer = 1 To 10
                ' col.ToString("00") pads to two digits, so col = 3 gives Supplier_03_Fee and col
                ' = 10 gives Supplier_10_Fee. Each of the ten columns takes up to two slots,
                ' twenty in all.
                If HasField(cnnDB, "ORDER_List", "Supplier_" & col.ToString("00") & "_Fee") = False Then
                    nowIdx = nowIdx + 1
                    strSqlCMD(nowIdx) = "ALTER TABLE ORDER_List " & "ADD COLUMN Supplier_" & col.ToString("00") & "_Fee DOUBLE ;"
                End If
                nowIdx = nowIdx + 1
                strSqlCMD(nowIdx) = "ALTER TABLE ORDER_List " & "ALTER Supplier_" & col.ToString("00") & "_Fee SET DEFAULT 0 ;"
            Next
        End If

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER COLUMN Equip_Name TEXT(255) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER Equip_Name SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER COLUMN Parts_Name TEXT(200) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER Parts_Name SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER COLUMN Order_Supplier_Code TEXT(50) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER Order_Supplier_Code SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER COLUMN Budget_Code TEXT(100) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER Budget_Code SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER COLUMN Dwg_No1 TEXT(200) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER Dwg_No1 SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER COLUMN Item_Code TEXT(100) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER Item_Code SET DEFAULT """" ;"

        ' Attachment is a MEMO column, and its default statement uses the ALTER COLUMN … SET
        ' DEFAULT form rather than the plain ALTER … SET DEFAULT used for the other columns.
        If HasField(cnnDB, "ORDER_History", "Attachment") = False Then     '指定した項目がない場合
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ADD COLUMN Attachment MEMO ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER COLUMN Attachment SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER COLUMN Equip_Name TEXT(255) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER Equip_Name SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER COLUMN Parts_Name TEXT(200) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER Parts_Name SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER COLUMN Budget_Code TEXT(100) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER Budget_Code SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER COLUMN Dwg_No1 TEXT(200) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER Dwg_No1 SET DEFAULT """" ;"

        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER COLUMN Item_Code TEXT(100) ;"
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER Item_Code SET DEFAULT """" ;"

        ' CODE_CONV is created in one statement with its APPLICATION_FLAG default inline. The
        ' Parts_Code_Txt and CUSTOM_Parts_Code_Txt probes further down run before this CREATE
        ' executes, so they see the table as it was when the batch was built.
        If isExistsTable(cnnDB, "CODE_CONV") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "CREATE TABLE CODE_CONV (COMPANY_ID INT NOT NULL, SHIP_ID INT NOT NULL, DEPT_CODE VARCHAR(1) NOT NULL, CONV_ID COUNTER PRIMARY KEY, Equip_Code VARCHAR(8) NOT NULL, Parts_Code INT, CUSTOM_Equip_Code VARCHAR(8) NOT NULL, CUSTOM_Parts_Code INT, APPLICATION_FLAG VARCHAR(1) DEFAULT """");"
        End If

        ' Parts_Code_Txt is added as TEXT(50) with an empty-string default to CSMD_History,
        ' DELIV_History, ORDER_History and PARTS_Master. Each table is probed separately, so only
        ' the tables lacking the column get the ADD.
        If HasField(cnnDB, "CSMD_History", "Parts_Code_Txt") = False Then     'Parts_Code_Txt 部品型番 2019/08/30
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE CSMD_History ADD COLUMN Parts_Code_Txt TEXT(50) ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE CSMD_History ALTER Parts_Code_Txt SET DEFAULT """" ;"

        If HasField(cnnDB, "DELIV_History", "Parts_Code_Txt") = False Then     'Parts_Code_Txt 部品型番 2019/09/05
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ADD COLUMN Parts_Code_Txt TEXT(50) ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ALTER Parts_Code_Txt SET DEFAULT """" ;"

        'Parts_Code_Txt 部品型番 2019/09/05
        If HasField(cnnDB, "ORDER_History", "Parts_Code_Txt") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ADD COLUMN Parts_Code_Txt TEXT(50) ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER Parts_Code_Txt SET DEFAULT """" ;"

        'Parts_Code_Txt 部品型番 2019/09/05
        If HasField(cnnDB, "PARTS_Master", "Parts_Code_Txt") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ADD COLUMN Parts_Code_Txt TEXT(50) ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER Parts_Code_Txt SET DEFAULT  """" ;"

        'Parts_Code_Txt 2019/09/05
        If HasField(cnnDB, "CODE_CONV", "Parts_Code_Txt") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE CODE_CONV ADD COLUMN Parts_Code_Txt TEXT(50) ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE CODE_CONV ALTER Parts_Code_Txt SET DEFAULT """" ;"

        'CUSTOM_Parts_Code_Txt 2019/09/05
        If HasField(cnnDB, "CODE_CONV", "CUSTOM_Parts_Code_Txt") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE CODE_CONV ADD COLUMN CUSTOM_Parts_Code_Txt TEXT(50) ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE CODE_CONV ALTER CUSTOM_Parts_Code_Txt SET DEFAULT """" ;"

        If HasField(cnnDB, "ImpExp_History", "SendID") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE ImpExp_History ADD COLUMN SendID TEXT(128) ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ImpExp_History ALTER SendID SET DEFAULT """" ;"

        If HasField(cnnDB, "ORDER_List", "Linking_ID") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE ORDER_List ADD COLUMN Linking_ID TEXT(64) ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_List ALTER Linking_ID SET DEFAULT """" ;"

        If HasField(cnnDB, "ORDER_History", "HQS_ADD") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ADD COLUMN HQS_ADD BIT ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER HQS_ADD SET DEFAULT FALSE ;"

        If HasField(cnnDB, "PARTS_Master", "MATERIALS") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ADD COLUMN MATERIALS TEXT(255) ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER MATERIALS SET DEFAULT """" ;"

        If HasField(cnnDB, "PARTS_Master", "PARTS_WHERE_USED") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ADD COLUMN PARTS_WHERE_USED TEXT(255) ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER PARTS_WHERE_USED SET DEFAULT """" ;"

        ' IHM_TABLE_ID and IHM_PART_ID are added as LONG with default 0, the same LONG type the
        ' columns of those names have in IHM_Master; SMD, MD and SDoc follow as YESNO columns
        ' defaulting to FALSE.
        If HasField(cnnDB, "PARTS_Master", "IHM_TABLE_ID") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ADD COLUMN IHM_TABLE_ID LONG ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER IHM_TABLE_ID SET DEFAULT 0 ;"

        If HasField(cnnDB, "PARTS_Master", "IHM_PART_ID") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ADD COLUMN IHM_PART_ID LONG ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER IHM_PART_ID SET DEFAULT 0 ;"

        If HasField(cnnDB, "PARTS_Master", "SMD") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ADD COLUMN SMD YESNO ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER SMD SET DEFAULT FALSE ;"

        If HasField(cnnDB, "PARTS_Master", "MD") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ADD COLUMN MD YESNO ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER MD SET DEFAULT FALSE ;"

        If HasField(cnnDB, "PARTS_Master", "SDoc") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ADD COLUMN SDoc YESNO ;"
        End If
        nowIdx = nowIdx + 1
        strSqlCMD(nowIdx) = "ALTER TABLE PARTS_Master ALTER SDoc SET DEFAULT FALSE ;"

        'ORDER_NO 注文書番号 2019/11/07
        If HasField(cnnDB, "ORDER_List", "ORDER_NO") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE ORDER_List ADD COLUMN ORDER_NO TEXT(255) ;"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE ORDER_List ALTER ORDER_NO SET DEFAULT """" ;"
        End If

        'ORDER_STATUS 注文区分 2020/01/20
        If HasField(cnnDB, "ORDER_List", "ORDER_STATUS") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE ORDER_List ADD COLUMN ORDER_STATUS INT ;"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE ORDER_List ALTER ORDER_STATUS SET DEFAULT 0  ;"
        End If
        'GENUINE_TYPE 2020/01/20
        If HasField(cnnDB, "ORDER_History", "GENUINE_TYPE") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ADD COLUMN GENUINE_TYPE INT ;"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE ORDER_History ALTER GENUINE_TYPE SET DEFAULT 0 ;"
        End If
        'GENUINE_TYPE 2020/01/20
        If HasField(cnnDB, "DELIV_History", "GENUINE_TYPE") = False Then
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ADD COLUMN GENUINE_TYPE INT ;"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE DELIV_History ALTER GENUINE_TYPE SET DEFAULT 0 ;"
        End If

        'IHM_Master
        If isExistsTable(cnnDB, "IHM_Master") = False Then        'IHM用テーブルが存在しない場合
            ' IHM_Master is built in one slot with every default given inline, including date
            ' defaults written as Jet # date literals, and IHM_PARTS_Idx as the AUTOINCREMENT key.
            ' The UPDATE_USER fragment ends without a comma because the closing parenthesis is
            ' appended after it.
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "CREATE TABLE IHM_Master ("
            strSqlCMD(nowIdx) &= "COMPANY_ID LONG NOT NULL DEFAULT 1,"
            strSqlCMD(nowIdx) &= "Ship_ID LONG NOT NULL DEFAULT 1,"
            strSqlCMD(nowIdx) &= "DEPT_CODE TEXT(1) DEFAULT ""D"","
            strSqlCMD(nowIdx) &= "IHM_PARTS_Idx AUTOINCREMENT PRIMARY KEY,"
            strSqlCMD(nowIdx) &= "IHM_PARTS_Master_ID TEXT(128) NOT NULL DEFAULT """","
            strSqlCMD(nowIdx) &= "IHM_PARTS_CODE TEXT(10) DEFAULT """","
            strSqlCMD(nowIdx) &= "PARTS_NAME TEXT(255) DEFAULT """","
            strSqlCMD(nowIdx) &= "Equip_Code TEXT(8) NOT NULL DEFAULT """","
            strSqlCMD(nowIdx) &= "Equip_Name TEXT(255) DEFAULT """","
            strSqlCMD(nowIdx) &= "Mfg_Code TEXT(200) DEFAULT """","
            strSqlCMD(nowIdx) &= "Finished_Plan TEXT(255) DEFAULT """","
            strSqlCMD(nowIdx) &= "Dwg_No1 TEXT(200) DEFAULT """","
            strSqlCMD(nowIdx) &= "Dwg_No2 TEXT(100) DEFAULT """","
            strSqlCMD(nowIdx) &= "MATERIALS TEXT(255) DEFAULT """","
            strSqlCMD(nowIdx) &= "Category_ID LONG DEFAULT 0,"
            strSqlCMD(nowIdx) &= "Category_ID2 LONG DEFAULT 0,"
            strSqlCMD(nowIdx) &= "Category_ID3 LONG DEFAULT 0,"
            strSqlCMD(nowIdx) &= "UNIT TEXT(50) DEFAULT """","
            strSqlCMD(nowIdx) &= "Working INT DEFAULT 0,"
            strSqlCMD(nowIdx) &= "STD INT DEFAULT 0,"
            strSqlCMD(nowIdx) &= "ONHND INT DEFAULT 0,"
            strSqlCMD(nowIdx) &= "STORES_Master_ID LONG DEFAULT 0,"
            strSqlCMD(nowIdx) &= "Stores_Code2 TEXT(50) DEFAULT """","
            strSqlCMD(nowIdx) &= "PARTS_WHERE_USED TEXT(255) DEFAULT """","
            strSqlCMD(nowIdx) &= "IHM_TABLE_ID LONG DEFAULT 0,"
            strSqlCMD(nowIdx) &= "IHM_PART_ID LONG  NOT NULL DEFAULT 1,"
            strSqlCMD(nowIdx) &= "SMD YESNO DEFAULT FALSE,"
            strSqlCMD(nowIdx) &= "MD YESNO DEFAULT FALSE,"
            strSqlCMD(nowIdx) &= "SDoc YESNO DEFAULT FALSE,"
            strSqlCMD(nowIdx) &= "REMARKS MEMO DEFAULT """","
            strSqlCMD(nowIdx) &= "APPLICATION_FLAG TEXT(5) DEFAULT """","
            strSqlCMD(nowIdx) &= "APPEND_DATE DATETIME DEFAULT #1900/01/01#,"
            strSqlCMD(nowIdx) &= "APPEND_USER TEXT(50) DEFAULT """","
            strSqlCMD(nowIdx) &= "UPDATE_DATE DATETIME DEFAULT #1900/01/01#,"
            strSqlCMD(nowIdx) &= "UPDATE_USER TEXT(50) DEFAULT """""
            strSqlCMD(nowIdx) &= ");"

        End If
        '手配データ発行日 2020/01/28 add-s 
        If HasField(cnnDB, "ORDER_List", "CREATE_DATE") = False Then   '指定した項目がない場合
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE ORDER_List ADD COLUMN CREATE_DATE DATETIME ;"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE ORDER_List " & "ALTER CREATE_DATE SET DEFAULT ""1900/01/01 00:00:00""  ;"
        End If

        ' Same index-to-count step as in the first batch: the last filled slot becomes the
        ' exclusive upper bound of the loop.
        nowIdx = nowIdx + 1

        'SQL実行
        For col As Short = 0 To nowIdx - 1
            If strSqlCMD(col) <> "" Then
                Call mdlDBCtl.setCommandObjOLEDB(cmdDB, Nothing, strSqlCMD(col))
                ' Failures are handled as in the first loop but tagged -2 on the console, so the
                ' console line identifies both the batch and the slot index.
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSqlCMD(col))
                    cmdDB.ExecuteNonQuery()
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    Console.WriteLine("AlterTableMDB()-2 {0}: [エラースルー] {1}", col.ToString, ex.Message)
                End Try
            End If
        Next

        ' The third batch reuses the still-open second connection and cmdDB without reopening;
        ' resetting nowIdx starts a fresh, empty batch.
        nowIdx = -1
        '----------------------------------------------------------------------
        ' M_CATEGORY
        '----------------------------------------------------------------------
        If isExistsTable(cnnDB, "M_CATEGORY") = False Then           '大分類テーブルがない場合

            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "CREATE TABLE M_CATEGORY (" & _
                                "COMPANY_ID LONG, " & _
                                "CATEGORY_ID COUNTER PRIMARY KEY, " & _
                                "CATEGORY_NO INT, " & _
                                "CATEGORY_CODE TEXT(2) NOT NULL, " & _
                                "CATEGORY_NAME_E TEXT(20) NOT NULL, " & _
                                "CATEGORY_NAME_J TEXT(20) NOT NULL);"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_CATEGORY ALTER COMPANY_ID SET DEFAULT 1 ;"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_NO SET DEFAULT 1 ;"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_CODE SET DEFAULT """" ;"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_NAME_E SET DEFAULT """" ;"
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_NAME_J SET DEFAULT """" ;"
        Else
            If HasField(cnnDB, "M_CATEGORY", "COMPANY_ID") = False Then     '指定した項目がない場合
                nowIdx = nowIdx + 1
                strSqlCMD(nowIdx) = "ALTER TABLE M_CATEGORY ADD COLUMN COMPANY_ID LONG ;"
            End If
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_CATEGORY ALTER COMPANY_ID SET DEFAULT 1 ;"

            If HasField(cnnDB, "M_CATEGORY", "CATEGORY_NO") = False Then     '指定した項目がない場合
                nowIdx = nowIdx + 1
                strSqlCMD(nowIdx) = "ALTER TABLE M_CATEGORY ADD COLUMN CATEGORY_NO INT ;"
            End If
            nowIdx = nowIdx + 1
            strSqlCMD(nowIdx) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_NO SET DEFAULT 1 ;"

        End If

        ' Same index-to-count step. When nothing was queued, nowIdx goes from -1 to 0 and the loop
        ' below does not run.
        nowIdx = nowIdx + 1

        'SQL実行
        For col As Short = 0 To nowIdx - 1
            ' This loop has no empty-string check. Every slot from 0 to nowIdx - 1 was assigned in
            ' this batch, so each holds a statement to execute.
            Call mdlDBCtl.setCommandObjOLEDB(cmdDB, Nothing, strSqlCMD(col))
            Try
                log.InfoFormat("[DB] SQL Write Command : {0}", strSqlCMD(col))
                cmdDB.ExecuteNonQuery()
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                ' Tagged -3 on the console, matching the third batch, with the same
                ' log-and-continue handling as the two earlier loops.
                Console.WriteLine("AlterTableMDB()-3 {0}: [エラースルー] {1}", col.ToString, ex.Message)
            End Try
        Next
        ' Closes the connection opened before the second batch, ending work on SPICSC_DB_xxx.mdb.
        ' cmdDB is disposed after the close, in the same order used after the first batch.
        Call mdlDBCtl.closeDatabaseOLEDB(cnnDB)
        Call subDispose(cmdDB)

        ' The END trace pairs with the BEGIN trace at entry.
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

End Module
