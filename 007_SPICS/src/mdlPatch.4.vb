' Brings the common database schema up to the patch level DB_VER. When glbAppInfo.DB_TYPE is 0 it
' uses Access (.mdb) DDL; for any other value it uses MySQL-style DDL. Alter_Table_CMNDB first
' makes sure the DBVER_SPICS version table exists, then reads the patch number stored under
' ITEM_NO 1, and returns at once if that number is at or above DB_VER. Otherwise it deletes that
' row and queues the needed CREATE/ALTER statements in a string array, using HasField and
' MDBTableExists checks made before any of them runs. It then appends an INSERT of the new version
' and executes the array in order. Errors from queued statements are logged and skipped; only a
' failure while reading or clearing the version row is rethrown.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports log4net

Partial Module mdlPatch


    ''' <summary>
    ''' Can be run again: once the stored patch number reaches DB_VER, later calls only open the
    ''' database, read the version, close it and return.
    ''' </summary>
    Public Sub Alter_Table_CMNDB()
        Const THIS_METHOD_NAME As String = "Alter_Table_CMNDB"

        ' CMNDB and objCmd are untyped, so calls such as ExecuteNonQuery bind at run time, which
        ' Option Strict Off permits.
        Dim CMNDB As Object
        Dim objCmd As Object
        ' Statement queue with 73 slots (0 to 72). If every Access check fails, 64 statements are
        ' queued: 30 for the fifteen SYSTEM_FLAG columns, 6 for ADDRESS/TEL/FAX, 2 for SEG, 6 for
        ' M_SHIP2, 4 for M_PERSON, 6 for SUPPLIER_Master, 1 for M_EQUIP_CONV, 8 for the two IHM
        ' tables and 1 version INSERT. Enlarge it if you add checks.
        Dim strSQLW(72) As String
        ' While queuing, ptr is the index of the last filled slot; it is advanced before each
        ' assignment.
        Dim ptr As Short

        ' Written to the console in front of each swallowed error, to mark that execution carried
        ' on past it.
        Const MSG001 As String = "[エラースルー] "

        log.DebugFormat("[TRACE] BEGIN : {0}", THIS_METHOD_NAME)

        ptr = 0

        ' Every exit path below closes this connection with closeDatabase and disposes objCmd.
        CMNDB = openDatabase(glbCNN_CMNDB)
        ' The first call gives the command the open connection. Each later call passes Nothing
        ' plus new SQL text, so the one objCmd variable carries every statement.
        setCommandObj(objCmd, CMNDB, "")

        ' Access DDL has no IF NOT EXISTS, so the table is checked first. The other branch leaves
        ' an existing table to the server to skip.
        If glbAppInfo.DB_TYPE = 0 Then
            If MDBTableExists(glbCNN_CMNDB, "DBVER_SPICS") = False Then
                strSQLW(0) = "CREATE TABLE DBVER_SPICS (ITEM_NO int not null, PATCH_NO VARCHAR(20));"
            End If
        Else
            strSQLW(0) = "CREATE TABLE IF NOT EXISTS DBVER_SPICS (ITEM_NO INT NOT NULL DEFAULT 1, PATCH_NO VARCHAR(20) NOT NULL DEFAULT '') CHARSET=cp932;"
        End If

        ' If the Access table already exists, slot 0 stays empty and nothing runs. The version
        ' table is created at once, not queued, because the SELECT below needs it.
        If strSQLW(0) <> "" Then
            setCommandObj(objCmd, Nothing, strSQLW(0))
            Try
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQLW(0))

                objCmd.ExecuteNonQuery()
            Catch ex As Exception
                ' A failure here is only logged. If the table is still missing afterwards, the
                ' SELECT below throws and the error is rethrown.
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                Console.WriteLine("""CREATE TABLE DBVER_SPICS"" : " & MSG001 & "{0}", ex.Message)
            End Try
        End If

        strSQLW(0) = "SELECT PATCH_NO FROM DBVER_SPICS WHERE ITEM_NO=1;"
        setCommandObj(objCmd, Nothing, strSQLW(0))
        Try
        ' If the stored patch number is at least DB_VER, the schema counts as current and the
        ' method leaves without queuing anything.
        If DECODE_Str(objCmd.ExecuteScalar) >= DB_VER Then
            closeDatabase(CMNDB)
            subDispose(objCmd)

            log.DebugFormat("[TRACE] Return {0} : {1}", 1, THIS_METHOD_NAME)

            Exit Sub
        End If

        ' The old version row is removed before any schema change. The final queued INSERT then
        ' writes ITEM_NO 1 again, so it does not add a second row beside an old one.
        strSQLW(0) = "DELETE FROM DBVER_SPICS WHERE ITEM_NO=1;"
        setCommandObj(objCmd, Nothing, strSQLW(0))

        log.InfoFormat("[DB] SQL Write Command : {0}", strSQLW(0))

        objCmd.ExecuteNonQuery()
        Catch
            ' If reading or clearing the version fails, the connection and command are released
            ' and the exception is rethrown to the caller. No schema statement is attempted.
            closeDatabase(CMNDB)
            subDispose(objCmd)
            Throw
        End Try


        ' Slot 0 held the version statements. Clearing it and setting ptr to -1 makes the first
        ' queued statement land in slot 0.
        strSQLW(0) = ""
        ptr = -1

        'M_COMPANY
        For iLoopCnt As Short = 1 To 15

            ' Each of SYSTEM_FLAG1 to SYSTEM_FLAG15 that M_COMPANY lacks is added. On Access this
            ' takes two slots (add the column, then set its default); on the other path it takes
            ' one, with NOT NULL DEFAULT in the same statement.
            If HasField(CMNDB, "M_COMPANY", "SYSTEM_FLAG" & iLoopCnt.ToString) = False Then
                If glbAppInfo.DB_TYPE = 0 Then
                    ptr = ptr + 1
                    strSQLW(ptr) = "ALTER TABLE M_COMPANY ADD COLUMN SYSTEM_FLAG" & iLoopCnt.ToString & " BIT ;"
                    ptr = ptr + 1
                    strSQLW(ptr) = "ALTER TABLE M_COMPANY ALTER SYSTEM_FLAG" & iLoopCnt.ToString & " SET DEFAULT False ;"
                Else
                    ptr = ptr + 1
                    ' ALTER statements on the non-Access path name the admax_db schema explicitly.
                    ' The CREATE TABLE statements name no schema, so they go to the connection's
                    ' current database.
                    strSQLW(ptr) = "ALTER TABLE admax_db.M_COMPANY ADD COLUMN SYSTEM_FLAG" & iLoopCnt.ToString & " BIT NOT NULL DEFAULT False ;"
                End If
            End If

        Next

        ' ADDRESS, TEL and FAX follow the same pattern with empty-string defaults. The doubled
        ' quotes in the Access text put a literal "" into the SQL.
        If HasField(CMNDB, "M_COMPANY", "ADDRESS") = False Then
            If glbAppInfo.DB_TYPE = 0 Then
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_COMPANY ADD COLUMN ADDRESS TEXT(255) ;"
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_COMPANY ALTER ADDRESS SET DEFAULT """" ;"
            Else
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE admax_db.M_COMPANY ADD COLUMN ADDRESS VARCHAR(255) NOT NULL DEFAULT '' ;"
            End If
        End If
        If HasField(CMNDB, "M_COMPANY", "TEL") = False Then
            If glbAppInfo.DB_TYPE = 0 Then
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_COMPANY ADD COLUMN TEL TEXT(50) ;"
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_COMPANY ALTER TEL SET DEFAULT """" ;"
            Else
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE admax_db.M_COMPANY ADD COLUMN TEL VARCHAR(50) NOT NULL DEFAULT '' ;"
            End If
        End If
        If HasField(CMNDB, "M_COMPANY", "FAX") = False Then
            If glbAppInfo.DB_TYPE = 0 Then
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_COMPANY ADD COLUMN FAX TEXT(50) ;"
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_COMPANY ALTER FAX SET DEFAULT """" ;"
            Else
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE admax_db.M_COMPANY ADD COLUMN FAX VARCHAR(50) NOT NULL DEFAULT '' ;"
            End If
        End If

        'MM_EQUIPMENT
        If HasField(CMNDB, "MM_EQUIPMENT", "SEG") = False Then
            If glbAppInfo.DB_TYPE = 0 Then
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE MM_EQUIPMENT ADD COLUMN SEG SMALLINT ;"

                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE MM_EQUIPMENT ALTER SEG SET DEFAULT 0 ;"

            Else
                ptr = ptr + 1
                ' On this path SEG gets default 0 but no NOT NULL, unlike the other added columns.
                strSQLW(ptr) = "ALTER TABLE admax_db.MM_EQUIPMENT ADD COLUMN SEG SMALLINT DEFAULT 0 ;"
            End If
        End If

        'M_SHIP2
        If glbAppInfo.DB_TYPE = 0 Then
            ' On Access, the existence of M_SHIP2 is checked against the ADMAXC_DB.mdb file under
            ' glbAppInfo.DB_PATH.
            If MDBTableExists(glbAppInfo.DB_PATH & "ADMAXC_DB.mdb", "M_SHIP2") = False Then
                ptr = ptr + 1
                strSQLW(ptr) = "CREATE TABLE M_SHIP2 ("
                strSQLW(ptr) = strSQLW(ptr) & "COMPANY_ID int not null, "
                strSQLW(ptr) = strSQLW(ptr) & "SHIP_CODE TEXT(10),"
                ' COUNTER gives an auto-numbered primary key in Access.
                strSQLW(ptr) = strSQLW(ptr) & "ID counter primary key, "
                strSQLW(ptr) = strSQLW(ptr) & "SHIP_CODE2 TEXT(15),"
                strSQLW(ptr) = strSQLW(ptr) & "SHIP_NO TEXT(15));"
            End If

            ' These three default statements are queued whether or not the table was just created,
            ' so every patching run reapplies "" defaults to M_SHIP2.
            ptr = ptr + 1
            strSQLW(ptr) = "ALTER TABLE M_SHIP2 ALTER SHIP_CODE SET DEFAULT """" ;"
            ptr = ptr + 1
            strSQLW(ptr) = "ALTER TABLE M_SHIP2 ALTER SHIP_CODE2 SET DEFAULT """" ;"
            ptr = ptr + 1
            strSQLW(ptr) = "ALTER TABLE M_SHIP2 ALTER SHIP_NO SET DEFAULT """" ;"

        Else
            ptr = ptr + 1
            strSQLW(ptr) = "CREATE TABLE IF NOT EXISTS M_SHIP2 ("
            strSQLW(ptr) = strSQLW(ptr) & "COMPANY_ID INT NOT NULL DEFAULT 1, "
            strSQLW(ptr) = strSQLW(ptr) & "SHIP_CODE VARCHAR(10) NOT NULL DEFAULT '', "
            strSQLW(ptr) = strSQLW(ptr) & "ID INT NOT NULL PRIMARY KEY AUTO_INCREMENT, "
            strSQLW(ptr) = strSQLW(ptr) & "SHIP_CODE2 VARCHAR(15) NOT NULL DEFAULT '', "
            strSQLW(ptr) = strSQLW(ptr) & "SHIP_NO VARCHAR(15) DEFAULT '', "
            ' Adds a secondary index named SUB on COMPANY_ID.
            strSQLW(ptr) = strSQLW(ptr) & "INDEX SUB(COMPANY_ID)) "
            strSQLW(ptr) = strSQLW(ptr) & "CHARSET=cp932;"
        End If

        ' Like every check in this method, this looks at the schema as it stands now, before any
        ' queued statement, including the M_SHIP2 CREATE above, has run.
        If HasField(CMNDB, "M_SHIP2", "SHIP_NO") = False Then
            If glbAppInfo.DB_TYPE = 0 Then
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_SHIP2 ADD COLUMN SHIP_NO TEXT(15) ;"
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_SHIP2 ALTER SHIP_NO SET DEFAULT """" ;"
            Else
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE admax_db.M_SHIP2 ADD COLUMN SHIP_NO VARCHAR(15) DEFAULT '' ;"
            End If
        Else
            If glbAppInfo.DB_TYPE = 0 Then
                ptr = ptr + 1
                ' When SHIP_NO already exists on Access, its type is restated as TEXT(15) and it
                ' is made nullable.
                strSQLW(ptr) = "ALTER TABLE M_SHIP2 ALTER COLUMN SHIP_NO TEXT(15) NULL ;"
            End If
        End If

        'M_PERSON
        If HasField(CMNDB, "M_PERSON", "DEPT_CODE") = False Then
            If glbAppInfo.DB_TYPE = 0 Then
                ptr = ptr + 1
                ' DEPT_CODE and PIC_CODE are one-character codes, declared NOT NULL with a ""
                ' default set afterwards on Access.
                strSQLW(ptr) = "ALTER TABLE M_PERSON ADD COLUMN DEPT_CODE TEXT(1) NOT NULL ;"
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_PERSON ALTER DEPT_CODE SET DEFAULT """" ;"
            Else
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE admax_db.M_PERSON ADD COLUMN DEPT_CODE VARCHAR(1) NOT NULL DEFAULT '' ;"
            End If
        End If

        If HasField(CMNDB, "M_PERSON", "PIC_CODE") = False Then
            If glbAppInfo.DB_TYPE = 0 Then
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_PERSON ADD COLUMN PIC_CODE TEXT(1) NOT NULL ;"
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_PERSON ALTER PIC_CODE SET DEFAULT """" ;"
            Else
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE admax_db.M_PERSON ADD COLUMN PIC_CODE VARCHAR(1) NOT NULL DEFAULT '' ;"
            End If
        End If

        'SUPPLIER_Master
        If HasField(CMNDB, "SUPPLIER_Master", "DISP") = False Then
            If glbAppInfo.DB_TYPE = 0 Then
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE SUPPLIER_Master ADD COLUMN DISP BIT ;"
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE SUPPLIER_Master ALTER DISP SET DEFAULT False ;"
            Else
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE admax_db.SUPPLIER_Master ADD COLUMN DISP BIT NOT NULL DEFAULT False ;"
            End If
        End If

        If HasField(CMNDB, "SUPPLIER_Master", "DEL") = False Then
            If glbAppInfo.DB_TYPE = 0 Then
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE SUPPLIER_Master ADD COLUMN DEL BIT ;"
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE SUPPLIER_Master ALTER DEL SET DEFAULT False ;"
            Else
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE admax_db.SUPPLIER_Master ADD COLUMN DEL BIT NOT NULL DEFAULT False ;"
            End If
        End If

        ' SUPPLIER_CODE is reshaped on every patching run, with no field check. Access retypes it
        ' to TEXT(15) and then sets its default; the other path uses MODIFY COLUMN to make it
        ' varchar(15) NOT NULL DEFAULT ''.
        If glbAppInfo.DB_TYPE = 0 Then
            ptr = ptr + 1
            strSQLW(ptr) = "ALTER TABLE SUPPLIER_Master ALTER SUPPLIER_CODE TEXT(15) ;"
            ptr = ptr + 1
            strSQLW(ptr) = "ALTER TABLE SUPPLIER_Master ALTER SUPPLIER_CODE SET DEFAULT """" ;"
        Else
            ptr = ptr + 1
            strSQLW(ptr) = "ALTER TABLE admax_db.SUPPLIER_Master MODIFY COLUMN SUPPLIER_CODE varchar(15) not null DEFAULT '';"
        End If

        'M_EQUIP_CONV
        If glbAppInfo.DB_TYPE = 0 Then
            ' Unlike the M_SHIP2 and IHM checks, this one passes glbCNN_CMNDB.
            If MDBTableExists(glbCNN_CMNDB, "M_EQUIP_CONV") = False Then

                ptr = ptr + 1
                strSQLW(ptr) = "CREATE TABLE M_EQUIP_CONV ("

                strSQLW(ptr) = strSQLW(ptr) & "COMPANY_ID INT NOT NULL, "
                strSQLW(ptr) = strSQLW(ptr) & "SHIP_ID INT NOT NULL, "
                strSQLW(ptr) = strSQLW(ptr) & "DEPT_CODE VARCHAR(1) NOT NULL, "
                strSQLW(ptr) = strSQLW(ptr) & "CONV_ID COUNTER PRIMARY KEY, "

                strSQLW(ptr) = strSQLW(ptr) & "Equip_Code VARCHAR(8) NOT NULL, "
                strSQLW(ptr) = strSQLW(ptr) & "CUSTOM_Equip_Code VARCHAR(8) NOT NULL, "
                ' PMS_USE and SPICS_USE are Access yes/no fields that default to No. The other
                ' path declares them bit(1) with default 0.
                strSQLW(ptr) = strSQLW(ptr) & "PMS_USE YESNO DEFAULT NO, "
                strSQLW(ptr) = strSQLW(ptr) & "SPICS_USE YESNO DEFAULT NO, "
                strSQLW(ptr) = strSQLW(ptr) & "APPLICATION_FLAG VARCHAR(2) DEFAULT """");"

            End If
        Else
            ptr = ptr + 1
            strSQLW(ptr) = "CREATE TABLE IF NOT EXISTS M_EQUIP_CONV ("
            strSQLW(ptr) = strSQLW(ptr) & "COMPANY_ID INT NOT NULL DEFAULT 1, "
            strSQLW(ptr) = strSQLW(ptr) & "SHIP_ID INT NOT NULL DEFAULT 1, "
            strSQLW(ptr) = strSQLW(ptr) & "DEPT_CODE VARCHAR(1) NOT NULL DEFAULT '', "
            strSQLW(ptr) = strSQLW(ptr) & "CONV_ID INT AUTO_INCREMENT NOT NULL PRIMARY KEY , "

            strSQLW(ptr) = strSQLW(ptr) & "Equip_Code VARCHAR(8) NOT NULL DEFAULT '', "
            strSQLW(ptr) = strSQLW(ptr) & "CUSTOM_Equip_Code VARCHAR(8) NOT NULL DEFAULT '', "
            strSQLW(ptr) = strSQLW(ptr) & "PMS_USE bit(1) DEFAULT 0, "
            strSQLW(ptr) = strSQLW(ptr) & "SPICS_USE bit(1) DEFAULT 0, "
            strSQLW(ptr) = strSQLW(ptr) & "APPLICATION_FLAG VARCHAR(2) DEFAULT '') "

            strSQLW(ptr) = strSQLW(ptr) & "CHARSET=cp932;"

        End If

        'M_IHM_Table
        If glbAppInfo.DB_TYPE = 0 Then
            ' On Access, the CREATE and its three default statements are queued only when the
            ' table is missing, taking four slots. The same holds for M_IHM_Part below.
            If MDBTableExists(glbAppInfo.DB_PATH & "ADMAXC_DB.mdb", "M_IHM_Table") = False Then

                ptr = ptr + 1
                strSQLW(ptr) = "CREATE TABLE M_IHM_Table ("

                'IHM table ID
                strSQLW(ptr) = strSQLW(ptr) & "IHM_TABLE_ID COUNTER PRIMARY KEY, "
                'IHM table type
                strSQLW(ptr) = strSQLW(ptr) & "TABLE_TYPE TEXT(2) NOT NULL, "
                'IHM table description
                strSQLW(ptr) = strSQLW(ptr) & "DESCRIPTION TEXT(128), "
                'IHM table description japanese
                strSQLW(ptr) = strSQLW(ptr) & "DESCRIPTION_J TEXT(128));"

                'IHM table type
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_IHM_Table ALTER TABLE_TYPE SET DEFAULT """" ;"
                'IHM table description
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_IHM_Table ALTER DESCRIPTION SET DEFAULT """" ;"
                ' IHM table description japanese
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_IHM_Table ALTER DESCRIPTION_J SET DEFAULT """" ;"

            End If
        Else
            ptr = ptr + 1
            strSQLW(ptr) = "CREATE TABLE IF NOT EXISTS M_IHM_Table ("
            'IHM table ID
            strSQLW(ptr) = strSQLW(ptr) & "IHM_TABLE_ID INT NOT NULL PRIMARY KEY AUTO_INCREMENT, "
            'IHM table type
            strSQLW(ptr) = strSQLW(ptr) & "TABLE_TYPE VARCHAR(2) NOT NULL DEFAULT '', "
            'IHM table descrption
            strSQLW(ptr) = strSQLW(ptr) & "DESCRIPTION VARCHAR(128) DEFAULT '', "
            'IHM table descrption japanese
            strSQLW(ptr) = strSQLW(ptr) & "DESCRIPTION_J VARCHAR(128) DEFAULT '', "
            ' Secondary index SUB on TABLE_TYPE; M_IHM_Part gets the same on PART_TYPE.
            strSQLW(ptr) = strSQLW(ptr) & "INDEX SUB(TABLE_TYPE)) "
            strSQLW(ptr) = strSQLW(ptr) & "CHARSET=cp932;"

        End If


        'M_IHM_Part
        If glbAppInfo.DB_TYPE = 0 Then
            If MDBTableExists(glbAppInfo.DB_PATH & "ADMAXC_DB.mdb", "M_IHM_Part") = False Then

                ptr = ptr + 1
                strSQLW(ptr) = "CREATE TABLE M_IHM_Part ("

                'IHM part ID
                strSQLW(ptr) = strSQLW(ptr) & "IHM_PART_ID COUNTER PRIMARY KEY, "
                'IHM part type
                strSQLW(ptr) = strSQLW(ptr) & "PART_TYPE TEXT(8) NOT NULL, "
                'IHM table description
                strSQLW(ptr) = strSQLW(ptr) & "DESCRIPTION TEXT(128), "
                'IHM table description japanese
                strSQLW(ptr) = strSQLW(ptr) & "DESCRIPTION_J TEXT(128));"

                'IHM part type
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_IHM_Part ALTER PART_TYPE SET DEFAULT """" ;"
                'IHM table description
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_IHM_Part ALTER DESCRIPTION SET DEFAULT """" ;"
                'IHM table description japanese
                ptr = ptr + 1
                strSQLW(ptr) = "ALTER TABLE M_IHM_Part ALTER DESCRIPTION_J SET DEFAULT """" ;"

            End If
        Else
            ptr = ptr + 1
            strSQLW(ptr) = "CREATE TABLE IF NOT EXISTS M_IHM_Part ("
            'IHM part ID
            strSQLW(ptr) = strSQLW(ptr) & "IHM_PART_ID INT NOT NULL PRIMARY KEY AUTO_INCREMENT, "
            'IHM part type
            strSQLW(ptr) = strSQLW(ptr) & "PART_TYPE VARCHAR(8) NOT NULL DEFAULT '', "
            'IHM table descrption
            strSQLW(ptr) = strSQLW(ptr) & "DESCRIPTION VARCHAR(128) DEFAULT '', "
            'IHM table descrption japanese
            strSQLW(ptr) = strSQLW(ptr) & "DESCRIPTION_J VARCHAR(128) DEFAULT '', "
            strSQLW(ptr) = strSQLW(ptr) & "INDEX SUB(PART_TYPE)) "
            strSQLW(ptr) = strSQLW(ptr) & "CHARSET=cp932;"

        End If


        ' Queued last, so it runs only after every schema statement has been attempted. DB_VER is
        ' concatenated straight into the SQL literal.
        ptr = ptr + 1
        strSQLW(ptr) = "INSERT INTO DBVER_SPICS (ITEM_NO, PATCH_NO) "
        strSQLW(ptr) = strSQLW(ptr) & "VALUES (1, '" & DB_VER & "');"

        ' Turns ptr from the last index into a count. Example: a non-Access database with every
        ' column present queues slots 0 to 5 (M_SHIP2, SUPPLIER_CODE, M_EQUIP_CONV, M_IHM_Table,
        ' M_IHM_Part, INSERT); ptr ends at 5, becomes 6, and the loop runs 0 to 5.
        ptr = ptr + 1
        For indx As Short = 0 To ptr - 1
            ' Empty slots are skipped.
            If strSQLW(indx) <> "" Then
                setCommandObj(objCmd, Nothing, strSQLW(indx))
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQLW(indx))

                    objCmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failing statement is logged with its slot index and the loop carries on.
                    ' Later statements, including the version INSERT, still run after an earlier
                    ' one has failed.
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    Console.WriteLine("Alter_Table_CMNDB() {0}: " & MSG001 & "{1}", indx.ToString, ex.Message)
                End Try
            End If
        Next

        ' Released only after every queued statement has been attempted.
        closeDatabase(CMNDB)
        subDispose(objCmd)

        log.DebugFormat("[TRACE] END : {0}", THIS_METHOD_NAME)

    End Sub
End Module
