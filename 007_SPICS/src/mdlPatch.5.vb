' Upgrades the schema of the Jet database file at a given path. It widens text columns, adds
' missing columns, sets column defaults and creates missing tables across the order, delivery,
' history, parts and master tables. The routine opens one OLE DB connection, fills a string array
' with Jet DDL statements and runs them one by one, then refills the front of the same array with
' a smaller second batch for M_CATEGORY and runs that. Checks through HasField, MDBTableExists and
' isExistsTable decide which ADD COLUMN and CREATE TABLE statements are queued, so the routine can
' be run again on a database it has already upgraded. A failing statement is logged and skipped,
' and the connection and command are released in a Finally block.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Module mdlPatch

    ''' <summary>
    ''' p_DB is the file path placed into the Jet connection string and also handed to
    ''' MDBTableExists, so both refer to the same file. Nothing is returned; the outcome of each
    ''' statement shows only in the log and on the console.
    ''' </summary>
    Public Sub Alter_Table_ImportExportDB(ByVal p_DB As String)

        ' The method name is read by reflection, so the BEGIN and END trace lines carry no literal
        ' name.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' CN and CM are declared as Object under Option Strict Off, so calls such as
        ' CM.ExecuteNonQuery are bound late at run time. CN is the connection, and CM is the
        ' single command object reused for every statement in both batches.
        Dim CN As Object = Nothing
        Dim CM As Object = Nothing

        ' Holds indices 0 to 150, so a batch can hold at most 151 statements, which is the most
        ' the first batch can queue.
        Dim strSQL(150) As String

        'SQL TEXT 定義
        Dim intMaxSQL As Integer = -1

        ' This one connection serves both batches and is closed after the second batch, or when an
        ' exception ends the upgrade early.
        CN = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_DB & ";Jet OLEDB:Database Password=<DB_PASSWORD>;")
        ' The Try has no Catch. An exception from building the queue or from a check such as
        ' HasField still reaches the caller, but only after the Finally block has closed CN and
        ' disposed CM.
        Try

        ' This is the only call that passes CN. Every later call passes Nothing for the
        ' connection, together with the next SQL text.
        setCommandObjOLEDB(CM, CN, "")

        '----- Equip_Name の長さを255文字に変更
        intMaxSQL += 1
        ' Each widened column is queued as a pair: ALTER COLUMN sets the new TEXT size, then SET
        ' DEFAULT gives an empty text default. Both are queued on every run without any check, so
        ' on a column that is already widened they simply run again, and a failure is only logged
        ' by the run loop.
        strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ALTER COLUMN Equip_Name TEXT(255) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ALTER Equip_Name SET DEFAULT """" ;"

        '----- Parts_Name の長さを200文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ALTER COLUMN Parts_Name TEXT(200) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ALTER Parts_Name SET DEFAULT """" ;"

        '----- Budget_Code の長さを100文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ALTER COLUMN Budget_Code TEXT(100) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ALTER Budget_Code SET DEFAULT """" ;"

        '----- Dwg_No1 の長さを200変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ALTER COLUMN Dwg_No1 TEXT(200) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ALTER Dwg_No1 SET DEFAULT """" ;"

        '----- Item_Code の長さを100文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ALTER COLUMN Item_Code TEXT(100) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ALTER Item_Code SET DEFAULT """" ;"

        '----- Delivery_No の項目追加
        If Not HasField(CN, "DELIV_List", "Delivery_No") Then
            intMaxSQL += 1
            ' HasField is evaluated while the queue is being built, before any statement in this
            ' batch has run, so each check sees the schema as it stood when the method started.
            strSQL(intMaxSQL) = "ALTER TABLE DELIV_List ADD COLUMN Delivery_No TEXT(50) ;"
        End If
        ' The SET DEFAULT is queued whether or not the ADD COLUMN was, so it also runs when the
        ' column already existed. This add-then-default pattern repeats for most added columns
        ' below.
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE DELIV_List ALTER Delivery_No SET DEFAULT  """" ;"

        '----- Equip_Name の長さを255文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ALTER COLUMN Equip_Name TEXT(255) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ALTER Equip_Name SET DEFAULT """" ;"

        '----- Parts_Name の長さを200文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ALTER COLUMN Parts_Name TEXT(200) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ALTER Parts_Name SET DEFAULT """" ;"

        '----- Budget_Code の長さを100文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ALTER COLUMN Budget_Code TEXT(100) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ALTER Budget_Code SET DEFAULT """" ;"

        '----- Dwg_No1 の長さを200変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ALTER COLUMN Dwg_No1 TEXT(200) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ALTER Dwg_No1 SET DEFAULT """" ;"

        '----- Item_Code の長さを100文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ALTER COLUMN Item_Code TEXT(100) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ALTER Item_Code SET DEFAULT """" ;"

        '------ 運賃項目追加
        If getOptionValue("OPTION_FLAG8") = "1" Then    '運賃を表示
            Dim ix As Integer
            ' This block runs only when getOptionValue returns exactly "1" for OPTION_FLAG8.
            ' ix.ToString("00") pads to two digits, so ix = 3 gives Supplier_03_Fee and ix = 10
            ' gives Supplier_10_Fee. The loop adds between ten and twenty statements to the queue,
            ' depending on how many fee columns are missing.
            For ix = 1 To 10
                If HasField(CN, "ORDER_List", "Supplier_" & ix.ToString("00") & "_Fee") = False Then
                    intMaxSQL += 1
                    strSQL(intMaxSQL) = "ALTER TABLE ORDER_List ADD COLUMN Supplier_" & ix.ToString("00") & "_Fee DOUBLE ;"
                End If
                intMaxSQL += 1
                ' SET DEFAULT 0 is queued for all ten fee columns on every run with the option on,
                ' whether or not an ADD preceded it.
                strSQL(intMaxSQL) = "ALTER TABLE ORDER_List ALTER Supplier_" & ix.ToString("00") & "_Fee SET DEFAULT 0 ;"
            Next
        End If

        '----- Equip_Name の長さを255文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER COLUMN Equip_Name TEXT(255) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER Equip_Name SET DEFAULT """" ;"

        '----- Parts_Name の長さを200文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER COLUMN Parts_Name TEXT(200) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER Parts_Name SET DEFAULT """" ;"

        '----- Order_Supplier_Code の長さを50文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER COLUMN Order_Supplier_Code TEXT(50) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER Order_Supplier_Code SET DEFAULT """" ;"

        '----- Budget_Code の長さを100文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER COLUMN Budget_Code TEXT(100) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER Budget_Code SET DEFAULT """" ;"

        '----- Dwg_No1 の長さを200変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER COLUMN Dwg_No1 TEXT(200) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER Dwg_No1 SET DEFAULT """" ;"

        '----- Item_Code の長さを100文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER COLUMN Item_Code TEXT(100) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER Item_Code SET DEFAULT """" ;"

        '----- Attachment 項目追加
        If Not HasField(CN, "ORDER_History", "Attachment") Then
            intMaxSQL += 1
            ' MEMO is Jet's long-text type, so Attachment is not given a TEXT length the way the
            ' other text columns are.
            strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ADD COLUMN Attachment MEMO ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER COLUMN Attachment SET DEFAULT """" ;"

        '----- Equip_Name の長さを255文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER COLUMN Equip_Name TEXT(255) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER Equip_Name SET DEFAULT """" ;"

        '----- Parts_Name の長さを200文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER COLUMN Parts_Name TEXT(200) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER Parts_Name SET DEFAULT """" ;"

        '----- Budget_Code の長さを100文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER COLUMN Budget_Code TEXT(100) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER Budget_Code SET DEFAULT """" ;"

        '----- Dwg_No1 の長さを200変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER COLUMN Dwg_No1 TEXT(200) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER Dwg_No1 SET DEFAULT """" ;"

        '----- Item_Code の長さを100文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER COLUMN Item_Code TEXT(100) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER Item_Code SET DEFAULT """" ;"

        '----- 材質列の追加
        If Not HasField(CN, "PARTS_Master", "MATERIALS") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ADD COLUMN MATERIALS TEXT(255) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER MATERIALS SET DEFAULT """" ;"

        '----- 他製番列の追加
        If Not HasField(CN, "PARTS_Master", "PARTS_WHERE_USED") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ADD COLUMN PARTS_WHERE_USED TEXT(255) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER PARTS_WHERE_USED SET DEFAULT """" ;"

        '----- IHM_TABLE_ID 項目追加
        If Not HasField(CN, "PARTS_Master", "IHM_TABLE_ID") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ADD COLUMN IHM_TABLE_ID LONG ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER IHM_TABLE_ID SET DEFAULT 0 ;"

        '----- IHM_PART_ID 項目追加
        If Not HasField(CN, "PARTS_Master", "IHM_PART_ID") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ADD COLUMN IHM_PART_ID LONG ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER IHM_PART_ID SET DEFAULT 0 ;"

        '----- SMD 項目追加
        If Not HasField(CN, "PARTS_Master", "SMD") Then
            intMaxSQL += 1
            ' YESNO is Jet's Boolean type, so the SMD, MD and SDoc flags take FALSE as their
            ' default.
            strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ADD COLUMN SMD YESNO ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER SMD SET DEFAULT FALSE ;"

        '----- MD 項目追加
        If Not HasField(CN, "PARTS_Master", "MD") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ADD COLUMN MD YESNO ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER MD SET DEFAULT FALSE ;"

        '----- SDoc 項目追加
        If Not HasField(CN, "PARTS_Master", "SDoc") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ADD COLUMN SDoc YESNO ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER SDoc SET DEFAULT FALSE ;"

        '----- 完成手配 項目追加
        If Not HasField(CN, "PARTS_Master", "FinishedPlan") Then
            ' FinishedPlan is added as TEXT(255) here and, in the blocks that follow, to
            ' CSMD_History, ORDER_History, DELIV_History, PARTS_Master2 and PARTS_Master3, each
            ' with its own HasField check.
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ADD COLUMN FinishedPlan TEXT(255) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER FinishedPlan SET DEFAULT  """" ;"

        '----- 完成手配 項目追加
        If Not HasField(CN, "CSMD_History", "FinishedPlan") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ADD COLUMN FinishedPlan TEXT(255) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ALTER FinishedPlan SET DEFAULT  """" ;"

        '----- 完成手配 項目追加
        If Not HasField(CN, "ORDER_History", "FinishedPlan") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ADD COLUMN FinishedPlan TEXT(255) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER FinishedPlan SET DEFAULT  """" ;"

        '----- 完成手配 項目追加
        If Not HasField(CN, "DELIV_History", "FinishedPlan") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ADD COLUMN FinishedPlan TEXT(255) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ALTER FinishedPlan SET DEFAULT  """" ;"

        '----- Equip_Name の長さを255文字に変更
        intMaxSQL += 1
        ' PARTS_Master2 and PARTS_Master3 receive the same widenings as PARTS_Master, as separate
        ' statements for each table.
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ALTER COLUMN Equip_Name TEXT(255) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ALTER Equip_Name SET DEFAULT """" ;"

        '----- Parts_Name の長さを200文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ALTER COLUMN Parts_Name TEXT(200) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ALTER Parts_Name SET DEFAULT """" ;"

        '----- Budget_Code の長さを100文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ALTER COLUMN Budget_Code TEXT(100) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ALTER Budget_Code SET DEFAULT """" ;"

        '----- Dwg_No1 の長さを200変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ALTER COLUMN Dwg_No1 TEXT(200) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ALTER Dwg_No1 SET DEFAULT """" ;"

        '----- Item_Code の長さを100文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ALTER COLUMN Item_Code TEXT(100) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ALTER Item_Code SET DEFAULT """" ;"

        '----- 完成手配 項目追加
        If Not HasField(CN, "PARTS_Master2", "FinishedPlan") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ADD COLUMN FinishedPlan TEXT(255) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ALTER FinishedPlan SET DEFAULT  """" ;"

        '----- Equip_Name の長さを255文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ALTER COLUMN Equip_Name TEXT(255) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ALTER Equip_Name SET DEFAULT """" ;"

        '----- Parts_Name の長さを200文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ALTER COLUMN Parts_Name TEXT(200) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ALTER Parts_Name SET DEFAULT """" ;"

        '----- Budget_Code の長さを100文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ALTER COLUMN Budget_Code TEXT(100) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ALTER Budget_Code SET DEFAULT """" ;"

        '----- Dwg_No1 の長さを200変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ALTER COLUMN Dwg_No1 TEXT(200) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ALTER Dwg_No1 SET DEFAULT """" ;"

        '----- Item_Code の長さを100文字に変更
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ALTER COLUMN Item_Code TEXT(100) ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ALTER Item_Code SET DEFAULT """" ;"

        '----- 完成手配 項目追加
        If Not HasField(CN, "PARTS_Master3", "FinishedPlan") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ADD COLUMN FinishedPlan TEXT(255) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ALTER FinishedPlan SET DEFAULT  """" ;"

        ' MDBTableExists takes the file path, whereas HasField takes CN. A CREATE TABLE fills a
        ' single slot: its column list is appended fragment by fragment with &=, and intMaxSQL is
        ' advanced only once.
        If Not MDBTableExists(p_DB, "M_SHIP2") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "CREATE TABLE M_SHIP2 ("
            strSQL(intMaxSQL) &= "COMPANY_ID int not null, "
            strSQL(intMaxSQL) &= "SHIP_CODE TEXT(10),"
            ' COUNTER is Jet's auto-number type, and here it makes ID the primary key of M_SHIP2.
            strSQL(intMaxSQL) &= "ID counter primary key, "
            strSQL(intMaxSQL) &= "SHIP_CODE2 TEXT(15),"
            strSQL(intMaxSQL) &= "SHIP_NO TEXT(15));"
        End If
        ' These defaults are queued whether the table already existed or is created in this batch.
        ' They sit after the CREATE in the queue, so they run after it.
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE M_SHIP2 ALTER SHIP_CODE SET DEFAULT """" ;"
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE M_SHIP2 ALTER SHIP_CODE2 SET DEFAULT """" ;"

        ' If SHIP_NO exists, it is only resized with NULL allowed; otherwise it is added and given
        ' a default. Only one branch queues statements, so this step adds either one statement or
        ' two.
        If Not HasField(CN, "M_SHIP2", "SHIP_NO") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE M_SHIP2 ADD COLUMN SHIP_NO TEXT(15) ;"
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE M_SHIP2 ALTER SHIP_NO SET DEFAULT """" ;"
        Else
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE M_SHIP2 ALTER COLUMN SHIP_NO TEXT(15) NULL ;"
        End If

        ' M_EQUIP_CONV gets its defaults inline in the CREATE, so no separate SET DEFAULT
        ' statements follow it.
        If Not MDBTableExists(p_DB, "M_EQUIP_CONV") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "CREATE TABLE M_EQUIP_CONV ("
            strSQL(intMaxSQL) &= "COMPANY_ID INT NOT NULL, "
            strSQL(intMaxSQL) &= "SHIP_ID INT NOT NULL, "
            strSQL(intMaxSQL) &= "DEPT_CODE VARCHAR(1) NOT NULL, "
            strSQL(intMaxSQL) &= "CONV_ID COUNTER PRIMARY KEY, "
            strSQL(intMaxSQL) &= "Equip_Code VARCHAR(8) NOT NULL, "
            strSQL(intMaxSQL) &= "CUSTOM_Equip_Code VARCHAR(8) NOT NULL, "
            strSQL(intMaxSQL) &= "PMS_USE YESNO DEFAULT NO, "
            strSQL(intMaxSQL) &= "SPICS_USE YESNO DEFAULT NO, "
            ' The closing fragment ends both the last column and the statement with ");", so the
            ' column before it must keep its trailing comma.
            strSQL(intMaxSQL) &= "APPLICATION_FLAG VARCHAR(2) DEFAULT """");"

        End If

        If Not MDBTableExists(p_DB, "CODE_CONV") Then
            '-- コード変換テーブル
            intMaxSQL += 1
            strSQL(intMaxSQL) = "CREATE TABLE CODE_CONV ("
            strSQL(intMaxSQL) &= "COMPANY_ID INT NOT NULL, "
            strSQL(intMaxSQL) &= "SHIP_ID INT NOT NULL, "
            strSQL(intMaxSQL) &= "DEPT_CODE VARCHAR(1) NOT NULL, "
            strSQL(intMaxSQL) &= "CONV_ID COUNTER PRIMARY KEY, "
            strSQL(intMaxSQL) &= "Equip_Code VARCHAR(8) NOT NULL, "
            strSQL(intMaxSQL) &= "Parts_Code INT, "
            strSQL(intMaxSQL) &= "CUSTOM_Equip_Code VARCHAR(8) NOT NULL, "
            strSQL(intMaxSQL) &= "CUSTOM_Parts_Code INT, "
            strSQL(intMaxSQL) &= "APPLICATION_FLAG VARCHAR(1) DEFAULT """");"
        End If
        ' DBVER_SPICS is created with only ITEM_NO and PATCH_NO and has no key or counter column.
        If Not MDBTableExists(p_DB, "DBVER_SPICS") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "CREATE TABLE DBVER_SPICS ("
            strSQL(intMaxSQL) &= "ITEM_NO INT NOT NULL, "
            strSQL(intMaxSQL) &= "PATCH_NO VARCHAR(20) DEFAULT """");"
        End If

        ' Parts_Code_Txt, a TEXT(50) column, is added to seven tables in turn. Each table gets its
        ' own check and an unconditional default.
        If Not HasField(CN, "CSMD_History", "Parts_Code_Txt") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ADD COLUMN Parts_Code_Txt TEXT(50) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE CSMD_History ALTER Parts_Code_Txt SET DEFAULT """" ;"

        If Not HasField(CN, "DELIV_History", "Parts_Code_Txt") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ADD COLUMN Parts_Code_Txt TEXT(50) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ALTER Parts_Code_Txt SET DEFAULT """" ;"

        If Not HasField(CN, "ORDER_History", "Parts_Code_Txt") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ADD COLUMN Parts_Code_Txt TEXT(50) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER Parts_Code_Txt SET DEFAULT """" ;"

        If Not HasField(CN, "PARTS_Master", "Parts_Code_Txt") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ADD COLUMN Parts_Code_Txt TEXT(50) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master ALTER Parts_Code_Txt SET DEFAULT  """" ;"

        If Not HasField(CN, "PARTS_Master2", "Parts_Code_Txt") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ADD COLUMN Parts_Code_Txt TEXT(50) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master2 ALTER Parts_Code_Txt SET DEFAULT  """" ;"

        If Not HasField(CN, "PARTS_Master3", "Parts_Code_Txt") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ADD COLUMN Parts_Code_Txt TEXT(50) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE PARTS_Master3 ALTER Parts_Code_Txt SET DEFAULT  """" ;"
        ' CODE_CONV may be created earlier in this same batch, but this check still runs before
        ' that CREATE has executed. For a new table, it therefore looks at a table that does not
        ' exist yet.
        If Not HasField(CN, "CODE_CONV", "Parts_Code_Txt") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE CODE_CONV ADD COLUMN Parts_Code_Txt TEXT(50) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE CODE_CONV ALTER Parts_Code_Txt SET DEFAULT """" ;"

        If Not HasField(CN, "CODE_CONV", "CUSTOM_Parts_Code_Txt") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE CODE_CONV ADD COLUMN CUSTOM_Parts_Code_Txt TEXT(50) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE CODE_CONV ALTER CUSTOM_Parts_Code_Txt SET DEFAULT """" ;"

        If Not HasField(CN, "ORDER_List", "Linking_ID") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE ORDER_List ADD COLUMN Linking_ID TEXT(64) ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_List ALTER Linking_ID SET DEFAULT """" ;"

        If Not HasField(CN, "ORDER_History", "HQS_ADD") Then
            intMaxSQL += 1
            ' Jet accepts BIT as a Boolean type, so FALSE is given as its default.
            strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ADD COLUMN HQS_ADD BIT ;"
        End If
        intMaxSQL += 1
        strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER HQS_ADD SET DEFAULT FALSE ;"

        '---- ORDER_NO 追加
        If Not HasField(CN, "ORDER_List", "ORDER_NO") Then
            ' From here on, the SET DEFAULT sits inside the If, so it is queued only in the run
            ' that adds the column. A database that already has ORDER_NO gets no statement for it
            ' at all.
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE ORDER_List ADD COLUMN ORDER_NO TEXT(255) ;"
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE ORDER_List ALTER ORDER_NO SET DEFAULT """" ;"
        End If

        If Not HasField(CN, "ORDER_List", "ORDER_STATUS") Then
            ' ORDER_STATUS follows the same pattern: its default of 0 is set only in the run that
            ' adds the column.
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE ORDER_List ADD COLUMN ORDER_STATUS INT ;"
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE ORDER_List ALTER ORDER_STATUS SET DEFAULT 0  ;"
        End If

        '部品区分追加
        If Not HasField(CN, "ORDER_History", "GENUINE_TYPE") Then
            ' GENUINE_TYPE is handled the same way for ORDER_History here and for DELIV_History
            ' below, each with its own check.
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ADD COLUMN GENUINE_TYPE INT ;"
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE ORDER_History ALTER GENUINE_TYPE SET DEFAULT 0 ;"
        End If
        If Not HasField(CN, "DELIV_History", "GENUINE_TYPE") Then
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ADD COLUMN GENUINE_TYPE INT ;"
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE DELIV_History ALTER GENUINE_TYPE SET DEFAULT 0 ;"
        End If

        If Not MDBTableExists(p_DB, "IHM_Master") Then

            intMaxSQL += 1
            strSQL(intMaxSQL) = "CREATE TABLE IHM_Master ("
            ' This block appends with += rather than &=. Both operands are String, so += also
            ' concatenates.
            strSQL(intMaxSQL) += "COMPANY_ID LONG NOT NULL DEFAULT 1,"
            strSQL(intMaxSQL) += "Ship_ID LONG NOT NULL DEFAULT 1,"
            ' The doubled quotes inside the VB literal put "D" into the SQL as a one-character
            ' text default.
            strSQL(intMaxSQL) += "DEPT_CODE TEXT(1) DEFAULT ""D"","
            ' AUTOINCREMENT is Jet's synonym for COUNTER, so IHM_PARTS_Idx is an auto-number
            ' primary key.
            strSQL(intMaxSQL) += "IHM_PARTS_Idx AUTOINCREMENT PRIMARY KEY,"
            strSQL(intMaxSQL) += "IHM_PARTS_Master_ID TEXT(128) NOT NULL DEFAULT """","
            strSQL(intMaxSQL) += "IHM_PARTS_CODE TEXT(10) DEFAULT """","
            strSQL(intMaxSQL) += "PARTS_NAME TEXT(255) DEFAULT """","
            strSQL(intMaxSQL) += "Equip_Code TEXT(8) NOT NULL DEFAULT """","
            strSQL(intMaxSQL) += "Equip_Name TEXT(255) DEFAULT """","
            strSQL(intMaxSQL) += "Mfg_Code TEXT(200) DEFAULT """","
            strSQL(intMaxSQL) += "Finished_Plan TEXT(255) DEFAULT """","
            strSQL(intMaxSQL) += "Dwg_No1 TEXT(200) DEFAULT """","
            strSQL(intMaxSQL) += "Dwg_No2 TEXT(100) DEFAULT """","
            strSQL(intMaxSQL) += "MATERIALS TEXT(255) DEFAULT """","
            strSQL(intMaxSQL) += "Category_ID LONG DEFAULT 0,"
            strSQL(intMaxSQL) += "Category_ID2 LONG DEFAULT 0,"
            strSQL(intMaxSQL) += "Category_ID3 LONG DEFAULT 0,"
            strSQL(intMaxSQL) += "UNIT TEXT(50) DEFAULT """","
            strSQL(intMaxSQL) += "Working INT DEFAULT 0,"
            strSQL(intMaxSQL) += "STD INT DEFAULT 0,"
            strSQL(intMaxSQL) += "ONHND INT DEFAULT 0,"
            strSQL(intMaxSQL) += "STORES_Master_ID LONG DEFAULT 0,"
            strSQL(intMaxSQL) += "Stores_Code2 TEXT(50) DEFAULT """","
            strSQL(intMaxSQL) += "PARTS_WHERE_USED TEXT(255) DEFAULT """","
            strSQL(intMaxSQL) += "IHM_TABLE_ID LONG DEFAULT 0,"
            strSQL(intMaxSQL) += "IHM_PART_ID LONG  NOT NULL DEFAULT 1,"
            strSQL(intMaxSQL) += "SMD YESNO DEFAULT FALSE,"
            strSQL(intMaxSQL) += "MD YESNO DEFAULT FALSE,"
            strSQL(intMaxSQL) += "SDoc YESNO DEFAULT FALSE,"
            strSQL(intMaxSQL) += "REMARKS MEMO DEFAULT """","
            strSQL(intMaxSQL) += "APPLICATION_FLAG TEXT(5) DEFAULT """","
            strSQL(intMaxSQL) += "APPEND_DATE DATETIME DEFAULT #1900/01/01#,"
            strSQL(intMaxSQL) += "APPEND_USER TEXT(50) DEFAULT """","
            strSQL(intMaxSQL) += "UPDATE_DATE DATETIME DEFAULT #1900/01/01#,"
            ' Every fragment ends in a comma except this last column, so the next fragment can
            ' close the list without an empty entry.
            strSQL(intMaxSQL) += "UPDATE_USER TEXT(50) DEFAULT """""
            strSQL(intMaxSQL) += ");"

        End If

        If Not HasField(CN, "ORDER_List", "CREATE_DATE") Then
            ' CREATE_DATE is added with its default only when missing. The default is written as a
            ' quoted text literal, unlike the #...# literals used in IHM_Master.
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE ORDER_List ADD COLUMN CREATE_DATE DATETIME ;"
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE ORDER_List ALTER CREATE_DATE SET DEFAULT ""1900/01/01 00:00:00""  ;"
        End If


        intMaxSQL += 1

        ' Int16 covers the index range 0 to 150 used by this loop.
        Dim ix3 As Int16
        ' Walks all 151 slots. Unused slots hold Nothing, which VB string comparison treats as
        ' equal to "", so the check below skips them as well.
        For ix3 = 0 To strSQL.Length - 1
            '空のコマンドは実行しない
            If strSQL(ix3) <> "" Then
                ' Each statement replaces the text of the same CM before it executes.
                setCommandObjOLEDB(CM, Nothing, strSQL(ix3))
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL(ix3))
                    ' The return value is ignored; a statement counts as done unless it throws.
                    CM.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failure is logged together with the slot index ix3, and the loop moves on.
                    ' A failing statement, such as an ALTER on a table the database lacks, does
                    ' not stop the statements after it.
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    Console.WriteLine("Alter_Table_ImportExportDB()-1 {0}: エラースルー", ix3.ToString)
                End Try
            End If
        Next

        ' Resetting to -1 reuses the front of the same array for the second batch. Slots from the
        ' first batch beyond the new count keep their old text, which is why the second loop is
        ' bounded by intMaxSQL instead of walking the whole array.
        intMaxSQL = -1

        '---- Category関連追加
        If Not isExistsTable(CN, "M_CATEGORY") Then
            ' isExistsTable is checked through CN after the first batch has run, so it sees any
            ' changes that batch made. For a new table, this branch queues the CREATE plus five
            ' defaults, filling slots 0 to 5.
            intMaxSQL += 1
            strSQL(intMaxSQL) = "CREATE TABLE M_CATEGORY (COMPANY_ID LONG, CATEGORY_ID COUNTER PRIMARY KEY, CATEGORY_NO INT, CATEGORY_CODE TEXT(2) NOT NULL, CATEGORY_NAME_E TEXT(20) NOT NULL, CATEGORY_NAME_J TEXT(20) NOT NULL);"

            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE M_CATEGORY ALTER COMPANY_ID SET DEFAULT 1 ;"
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_NO SET DEFAULT 1 ;"
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_CODE SET DEFAULT """" ;"
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_NAME_E SET DEFAULT """" ;"
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_NAME_J SET DEFAULT """" ;"

        Else
            ' This branch runs only when M_CATEGORY exists, so these HasField checks look at a
            ' real table. The COMPANY_ID and CATEGORY_NO defaults are queued even when the columns
            ' already exist.
            If Not HasField(CN, "M_CATEGORY", "COMPANY_ID") Then
                intMaxSQL += 1
                strSQL(intMaxSQL) = "ALTER TABLE M_CATEGORY ADD COLUMN COMPANY_ID LONG ;"
            End If
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE M_CATEGORY ALTER COMPANY_ID SET DEFAULT 1 ;"

            If Not HasField(CN, "M_CATEGORY", "CATEGORY_NO") Then
                intMaxSQL += 1
                strSQL(intMaxSQL) = "ALTER TABLE M_CATEGORY ADD COLUMN CATEGORY_NO INT ;"
            End If
            intMaxSQL += 1
            strSQL(intMaxSQL) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_NO SET DEFAULT 1 ;"
        End If


        ' This turns the last used index into a count. With a new table, intMaxSQL goes from 5 to
        ' 6 and the loop below runs slots 0 to 5. With an existing table that has both columns, it
        ' goes from 1 to 2 and the loop runs slots 0 and 1.
        intMaxSQL += 1

        Dim ix2 As Int16
        ' This loop needs no empty-string check, because every slot below the count was written in
        ' this batch.
        For ix2 = 0 To intMaxSQL - 1
            setCommandObjOLEDB(CM, Nothing, strSQL(ix2))
            ' As in the first loop, each statement has its own Try, so a failure is logged and the
            ' remaining statements still run.
            Try
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL(ix2))
                CM.ExecuteNonQuery()
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                Console.WriteLine("Alter_Table_ImportExportDB()-2 エラー : {0} {1}", ix2, ex.Message)
            End Try
        Next

        Finally
        '部品表DB クローズ
        closeDatabaseOLEDB(CN)
        ' CN is closed before CM is disposed. Both calls run whether the batches finished or an
        ' exception left the outer Try.
        subDispose(CM)
        End Try

        ' This line is reached only when no exception escaped the outer Try; after an exception,
        ' the END trace line is not written.
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

End Module
