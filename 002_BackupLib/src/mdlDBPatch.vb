Option Strict Off
Option Explicit On

''' <summary>
''' Each AlterTable method builds a list of Jet DDL and UPDATE statements for one database file,
''' then runs them in list order over one OLE DB connection. Every HasField, isExistsTableMDB and
''' HasPriKey check runs while the list is being built, before any statement runs. So every check
''' sees the file as it was at the start of the call, not as earlier queued statements will leave
''' it. Each statement runs in its own Try: a failure is written to the console, the rest still run,
''' and statements already run are not rolled back.
''' </summary>
Module mdlDBPatch

    '============ ADMAXCDB ============
    Public Sub AlterTableADMAXCDB(ByVal p_MdbFile As String)

        ' conn and cmd are Object and late-bound under Option Strict Off, so ExecuteNonQuery and
        ' the other members are resolved at run time.
        Dim conn As Object
        Dim cmd As Object
        Dim i As Short
        ' The array has 101 slots, indexes 0 to 100. Storing at index 101 throws outside any Try,
        ' which ends the method before any queued statement has run.
        Dim sqls(100) As String
        Dim J As Short

        ' Every slot starts as "". Slots that J steps over without filling are then skipped by the
        ' run loop.
        For i = 0 To sqls.Length - 1
            sqls(i) = ""
        Next

        ' The Jet 4.0 provider opens the .mdb at p_MdbFile, and the path goes into the connection
        ' string exactly as given.
        conn = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_MdbFile & ";Jet OLEDB:Database Password=YOUR_PASSWORD;")

        Call setCommandObjOLEDB(cmd, conn, "")


        'M_COMPANY
        For i = 1 To 15

            ' i runs from 1 to 15 and yields SYSTEM_FLAG1 to SYSTEM_FLAG15; for example, i = 3
            ' checks and adds SYSTEM_FLAG3.
            If (Not HasField(conn, "M_COMPANY", "SYSTEM_FLAG" & i.ToString)) Then

                ' ADD COLUMN and SET DEFAULT are separate statements, and the SET DEFAULT must
                ' follow the ADD. Both are queued only when HasField reports the column absent.
                sqls((J)) = "ALTER TABLE M_COMPANY ADD COLUMN SYSTEM_FLAG" & i.ToString & " BIT ;"
                J += 1
                sqls((J)) = "ALTER TABLE M_COMPANY ALTER SYSTEM_FLAG" & i.ToString & " SET DEFAULT False ;"
                J += 1
            End If

        Next

        If (Not HasField(conn, "M_COMPANY", "ADDRESS")) Then

            sqls((J)) = "ALTER TABLE M_COMPANY ADD COLUMN ADDRESS TEXT(255) ;"
            J += 1
            ' The doubled quotes in the VB literal put "" into the SQL, which gives the column a
            ' zero-length text default. The same pattern is used for every text default in this
            ' file.
            sqls((J)) = "ALTER TABLE M_COMPANY ALTER ADDRESS SET DEFAULT """" ;"
            J += 1

        End If

        If (Not HasField(conn, "M_COMPANY", "TEL")) Then

            sqls((J)) = "ALTER TABLE M_COMPANY ADD COLUMN TEL TEXT(50) ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_COMPANY ALTER TEL SET DEFAULT """" ;"
            J += 1

        End If

        If (Not HasField(conn, "M_COMPANY", "FAX")) Then

            sqls((J)) = "ALTER TABLE M_COMPANY ADD COLUMN FAX TEXT(50) ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_COMPANY ALTER FAX SET DEFAULT """" ;"
            J += 1

        End If

        'M_SHIP
        If (Not HasField(conn, "M_SHIP", "IMO_NO")) Then

            ' IMO_NO is added as NOT NULL, and its zero-length default is set by the next
            ' statement.
            sqls((J)) = "ALTER TABLE M_SHIP ADD COLUMN IMO_NO TEXT(20) NOT NULL ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_SHIP ALTER IMO_NO SET DEFAULT """" ;"
            J += 1

        End If

        If (Not HasField(conn, "M_SHIP", "CALL_SIGN")) Then

            sqls((J)) = "ALTER TABLE M_SHIP ADD COLUMN CALL_SIGN TEXT(20) NOT NULL ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_SHIP ALTER CALL_SIGN SET DEFAULT """" ;"
            J += 1

        End If

        If Not isExistsTableMDB(conn, "M_SHIP2") Then

            ' M_SHIP2 is created only when missing. For an existing table, only SHIP_NO is touched
            ' in the Else branch.
            sqls((J)) = "CREATE TABLE M_SHIP2 ("
            sqls((J)) = sqls((J)) & "COMPANY_ID int not null, "
            sqls((J)) = sqls((J)) & "SHIP_CODE TEXT(10)," 'Dept Code,Categoryは出来ないため保留（oleDB）
            sqls((J)) = sqls((J)) & "ID counter primary key, "
            sqls((J)) = sqls((J)) & "SHIP_CODE2 TEXT(15)," 'SHIP_CODEは最終的に１文字になる予定なので使用しない
            sqls((J)) = sqls((J)) & "SHIP_NO TEXT(15));" 'オルカの番号、Alter文

            J += 1
        Else

            If Not HasField(conn, "M_SHIP2", "SHIP_NO") Then

                sqls((J)) = "ALTER TABLE M_SHIP2 ADD COLUMN SHIP_NO TEXT(15) ;"
                J += 1

            Else

                ' SHIP_NO already exists, so ALTER COLUMN restates it as TEXT(15) and allows Null.
                sqls((J)) = "ALTER TABLE M_SHIP2 ALTER COLUMN SHIP_NO TEXT(15) NULL ;"
                J += 1

            End If

        End If

        ' These three defaults are queued on every call, for a table created just above as well as
        ' for an existing one. The CREATE sits at a lower index, so it runs first.
        sqls((J)) = "ALTER TABLE M_SHIP2 ALTER SHIP_CODE SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE M_SHIP2 ALTER SHIP_CODE2 SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE M_SHIP2 ALTER SHIP_NO SET DEFAULT """" ;"
        J += 1

        If Not HasField(conn, "M_PERSON", "DEPT_CODE") Then

            sqls((J)) = "ALTER TABLE M_PERSON ADD COLUMN DEPT_CODE TEXT(1) NOT NULL ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_PERSON ALTER DEPT_CODE SET DEFAULT """" ;"
            J += 1

        End If

        If Not HasField(conn, "M_PERSON", "PIC_CODE") Then

            sqls((J)) = "ALTER TABLE M_PERSON ADD COLUMN PIC_CODE TEXT(1) NOT NULL ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_PERSON ALTER PIC_CODE SET DEFAULT """" ;"
            J += 1

        End If

        If Not HasField(conn, "MM_EQUIPMENT", "SEG") Then

            ' SEG is a SMALLINT, and its default 0 is set right after the ADD.
            sqls((J)) = "ALTER TABLE MM_EQUIPMENT ADD COLUMN SEG SMALLINT;"
            J += 1
            sqls((J)) = "ALTER TABLE MM_EQUIPMENT ALTER SEG SET DEFAULT 0 ;"
            J += 1

        End If

        ' The CREATE is queued only when SUPPLIER_Master is missing, so an existing table keeps
        ' its rows. The SET DEFAULT statements that follow act on the new or the existing table.
        If Not isExistsTableMDB(conn, "SUPPLIER_Master") Then
        sqls((J)) = "CREATE TABLE SUPPLIER_Master ("

        sqls((J)) = sqls((J)) & "COMPANY_ID int not null, "
        sqls((J)) = sqls((J)) & "SUPP_ID counter primary key, "
        sqls((J)) = sqls((J)) & "SUPPLIER_ID int not null, "
        sqls((J)) = sqls((J)) & "SUPPLIER_CODE varchar(15), "
        sqls((J)) = sqls((J)) & "SUPPLIER_NAME varchar(50), "
        ' CURRENCY is bracketed because it is also the name of a Jet data type.
        sqls((J)) = sqls((J)) & "[CURRENCY] varchar(50), "
        sqls((J)) = sqls((J)) & "CURRENCY_RATE varchar(50), "
        sqls((J)) = sqls((J)) & "COUNTRY varchar(50), "
        sqls((J)) = sqls((J)) & "ADDRESS varchar(255),"
        sqls((J)) = sqls((J)) & "TEL varchar(50), "
        sqls((J)) = sqls((J)) & "FAX varchar(50), "
        sqls((J)) = sqls((J)) & "Email varchar(50), "
        sqls((J)) = sqls((J)) & "PERSON varchar(50), "
        sqls((J)) = sqls((J)) & "DEL BIT, "
        sqls((J)) = sqls((J)) & "DISP BIT, "
        sqls((J)) = sqls((J)) & "ZIP varchar(20), "
        sqls((J)) = sqls((J)) & "LOCATION varchar(50), "
        sqls((J)) = sqls((J)) & "TNID varchar(20));"

        J += 1
        End If

        ' Defaults are set by separate ALTER statements, one per column. Each one needs its column
        ' to exist, so they must stay after the CREATE in the list.
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER COMPANY_ID SET DEFAULT 1 ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER SUPPLIER_ID SET DEFAULT 0 ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER SUPPLIER_CODE SET DEFAULT """" ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER SUPPLIER_NAME SET DEFAULT """" ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER [CURRENCY] SET DEFAULT """" ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER CURRENCY_RATE SET DEFAULT """" ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER COUNTRY SET DEFAULT """" ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER ADDRESS SET DEFAULT """" ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER TEL SET DEFAULT """" ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER FAX SET DEFAULT """" ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER Email SET DEFAULT """" ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER PERSON SET DEFAULT """" ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER DEL SET DEFAULT False ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER DISP SET DEFAULT False ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER ZIP SET DEFAULT """" ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER LOCATION SET DEFAULT """" ;"
        J += 1
        sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER TNID SET DEFAULT """" ;"
        J += 1

        If (Not HasField(conn, "SUPPLIER_Master", "MAIL_TEMPLATE_ID")) Then
            ' HasField here looks at SUPPLIER_Master as it stood before the CREATE above, because
            ' that is only queued and has not run yet. This J += 1 leaves one slot
            ' empty, and the run loop skips it.
            J += 1
            sqls((J)) = "ALTER TABLE SUPPLIER_Master ADD COLUMN MAIL_TEMPLATE_ID int not null;"
            J += 1
            sqls((J)) = "ALTER TABLE SUPPLIER_Master ALTER MAIL_TEMPLATE_ID SET DEFAULT 0 ;"
        End If
        J += 1

        If Not isExistsTableMDB(conn, "PO_Master") Then
            ' PO_Master follows the same rule as SUPPLIER_Master: it is created only when missing.
        sqls((J)) = "CREATE TABLE PO_Master ("
        ' Here the defaults are written inside CREATE TABLE rather than as separate ALTER
        ' statements. The Jet OLE DB provider accepts the DEFAULT clause in DDL.
        sqls((J)) = sqls((J)) & "COMPANY_ID int not null DEFAULT 1, "
        sqls((J)) = sqls((J)) & "po_id counter primary key, "
        sqls((J)) = sqls((J)) & "po_master_id int not null DEFAULT 0, "
        sqls((J)) = sqls((J)) & "po_CODE int not null DEFAULT 0, "
        sqls((J)) = sqls((J)) & "po_name varchar(50) DEFAULT """");"
        J += 1
        End If

        If (Not isExistsTableMDB(conn, "M_EQUIP_CONV")) Then

            sqls((J)) = "CREATE TABLE M_EQUIP_CONV (COMPANY_ID INT NOT NULL, SHIP_ID INT NOT NULL, DEPT_CODE VARCHAR(1) NOT NULL, " & _
                        "CONV_ID COUNTER PRIMARY KEY, EQUIP_CODE VARCHAR(8) NOT NULL, CUSTOM_EQUIP_CODE VARCHAR(8) NOT NULL, " & _
                        "PMS_USE YESNO DEFAULT NO, " & _
                        "SPICS_USE YESNO DEFAULT NO, " & _
                        "APPLICATION_FLAG VARCHAR(2) DEFAULT """");"

            J += 1
        End If

        For i = 0 To J - 1
            ' Indexes 0 to J - 1 run in the order they were queued, so a CREATE or ADD COLUMN runs
            ' before any SET DEFAULT placed after it. Empty slots are skipped.
            If sqls(i) <> "" Then

                Call setCommandObjOLEDB(cmd, Nothing, sqls(i))

                Try
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    ' The message holds the index, the SQL text and the error, and the loop goes
                    ' on. When an ADD COLUMN fails, the SET DEFAULT queued after it also fails and
                    ' is logged in turn.
                    Console.WriteLine("AlterTableADMAXCDB() {0} {1}: [エラースルー] {2}", i.ToString, sqls(i), ex.Message)
                End Try

            End If
        Next

        Call closeDatabaseOLEDB(conn)
        Call subDispose(cmd)
        Call subDispose(conn)


    End Sub

    '============ ABLOGCDB ============
    Public Sub AlterTableABLOGCDB(ByVal p_MdbFile As String)

        Dim conn As Object
        Dim cmd As Object
        Dim i As Short
        ' The array has 101 slots. In the worst case every check below queues its statements,
        ' which comes to exactly 101 statements at indexes 0 to 100. Any further statement in this
        ' method needs a larger array.
        Dim sqls(100) As String
        Dim J As Short

        For i = 0 To sqls.Length - 1
            sqls(i) = ""
        Next

        conn = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_MdbFile & ";Jet OLEDB:Database Password=YOUR_PASSWORD;")

        Call setCommandObjOLEDB(cmd, conn, "")

        If Not isExistsTableMDB(conn, "EMISSION_FACTOR") Then

            ' This key is named MyFieldConstraint. Any later DROP CONSTRAINT on this table must
            ' use that name, not PrimaryKey as the Sea_Trial statements below use.
            sqls((J)) = "CREATE TABLE EMISSION_FACTOR (COMPANY_ID LONG NOT NULL DEFAULT 1, SHIP_ID LONG NOT NULL DEFAULT 1, " & _
                        "ID COUNTER CONSTRAINT MyFieldConstraint PRIMARY KEY, " & _
                        "FACTOR1 DOUBLE Default 1, " & _
                        "FACTOR2 DOUBLE Default 1, " & _
                        "FACTOR3 DOUBLE Default 1, " & _
                        "FACTOR4 DOUBLE Default 1, " & _
                        "FACTOR5 DOUBLE Default 1, " & _
                        "FACTOR6 DOUBLE Default 1, " & _
                        "FACTOR7 DOUBLE Default 1, " & _
                        "FACTOR8 DOUBLE Default 1, " & _
                        "FACTOR9 DOUBLE Default 1, " & _
                        "FACTOR10 DOUBLE Default 1);"

            J += 1
        End If

        If Not HasField(conn, "Voyage_List", "SubmitData") Then
            sqls((J)) = "ALTER TABLE Voyage_List ADD COLUMN SubmitData BIT;"
            J += 1
            sqls((J)) = "ALTER TABLE Voyage_List ALTER SubmitData SET DEFAULT FALSE ;"
            J += 1
        End If

        If Not HasField(conn, "Voyage_List", "SubmitFname") Then
            sqls((J)) = "ALTER TABLE Voyage_List ADD COLUMN SubmitFname TEXT(255);"
            J += 1
            sqls((J)) = "ALTER TABLE Voyage_List ALTER COLUMN SubmitFname SET DEFAULT """" ;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "MELOInTH") Then

            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN MELOInTH DOUBLE;"
            J += 1

        End If

        If Not HasField(conn, "Ablog_Entry", "MELOInTL") Then

            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN MELOInTL DOUBLE;"
            J += 1

        End If

        If Not HasField(conn, "Ablog_Entry", "LadenBallast") Then

            ' A Jet BYTE column holds 0 to 255.
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN LadenBallast BYTE;"
            J += 1

        End If


        If Not HasField(conn, "Ablog_Entry", "IDENTIFIER_SEL") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN IDENTIFIER_SEL BYTE;"
            J += 1
        End If


        If Not HasField(conn, "Ablog_Entry", "STS_MODE") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN STS_MODE BIT;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "LSMGO_Supply") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN LSMGO_Supply DOUBLE;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "LSMGO_ROB") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN LSMGO_ROB DOUBLE;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "LFO_Supply") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN LFO_Supply DOUBLE;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "LFO_ROB") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN LFO_ROB DOUBLE;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "ME-LSMGO_Cons") Then
            ' The brackets are needed because the hyphen would otherwise be read as a minus sign.
            ' HasField above is given the name without brackets.
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN [ME-LSMGO_Cons] DOUBLE;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "GE-LSMGO_Cons") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN [GE-LSMGO_Cons] DOUBLE;"
            J += 1

            sqls((J)) = "ALTER TABLE Ablog_Entry ALTER [GE-LSMGO_Cons] SET DEFAULT 0 ;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "Boiler-LSMGO_Cons") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN [Boiler-LSMGO_Cons] DOUBLE;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "ME-LFO_Cons") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN [ME-LFO_Cons] DOUBLE;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "GE-LFO_Cons") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN [GE-LFO_Cons] DOUBLE;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "Boiler-LFO_Cons") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN [Boiler-LFO_Cons] DOUBLE;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "BOG_Cons") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN BOG_Cons DOUBLE;"
            J += 1
        End If


        sqls((J)) = "ALTER TABLE Ablog_Entry ALTER COLUMN Port_Name TEXT(50) ;"
        J += 1
        sqls((J)) = "ALTER TABLE Ablog_Entry ALTER Port_Name SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE Ablog_Entry ALTER COLUMN Berth_Name TEXT(50) ;"
        J += 1
        sqls((J)) = "ALTER TABLE Ablog_Entry ALTER Berth_Name SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE Ablog_Entry ALTER COLUMN Destination TEXT(50) ;"
        J += 1
        sqls((J)) = "ALTER TABLE Ablog_Entry ALTER Destination SET DEFAULT """" ;"
        J += 1

        If Not HasField(conn, "Ablog_Entry", "QRT_Output") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN QRT_Output BIT;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "TG_FLAG") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN TG_FLAG BIT ;"
            J += 1
        End If

        ' Each pass of i adds one set of six columns: FO_TYPE1, FO_ST_DATE1, FO_RCV_DATE1,
        ' FO_DENCITY1, FO_VIS1 and FO_SULPHER1, then the sets numbered 2 and 3. That is up to 21
        ' statements in all, since FO_TYPE also gets a default.
        For i = 1 To 3

            If Not HasField(conn, "Ablog_Entry", "FO_TYPE" & i.ToString) Then

                sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN FO_TYPE" & i.ToString & " BYTE;"
                J += 1
                sqls((J)) = "ALTER TABLE Ablog_Entry ALTER FO_TYPE" & i.ToString & " SET DEFAULT 0 ;"
                J += 1

            End If

            If Not HasField(conn, "Ablog_Entry", "FO_ST_DATE" & i.ToString) Then
                sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN FO_ST_DATE" & i.ToString & " DATETIME;"
                J += 1
            End If

            If Not HasField(conn, "Ablog_Entry", "FO_RCV_DATE" & i.ToString) Then
                sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN FO_RCV_DATE" & i.ToString & " DATETIME;"
                J += 1
            End If

            If Not HasField(conn, "Ablog_Entry", "FO_DENCITY" & i.ToString) Then
                sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN FO_DENCITY" & i.ToString & " DOUBLE;"
                J += 1
            End If

            If Not HasField(conn, "Ablog_Entry", "FO_VIS" & i.ToString) Then
                sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN FO_VIS" & i.ToString & " DOUBLE;"
                J += 1
            End If

            If Not HasField(conn, "Ablog_Entry", "FO_SULPHER" & i.ToString) Then
                sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN FO_SULPHER" & i.ToString & " DOUBLE;"
                J += 1
            End If


        Next

        ' '2010/1/7 log_entryフィールド追加．----------------.s
        If Not HasField(conn, "Ablog_Entry", "DistanceRun_HP_LOG") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN DistanceRun_HP_LOG DOUBLE;"
            J += 1
        End If
        If Not HasField(conn, "Ablog_Entry", "Speed_HP_LOG") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN Speed_HP_LOG DOUBLE;"
            J += 1
        End If
        If Not HasField(conn, "Ablog_Entry", "Propeller_Slip_LOG") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN Propeller_Slip_LOG DOUBLE;"
            J += 1
        End If
        ' '2010/1/7 log_entryフィールド追加．----------------.e

        If Not HasField(conn, "Ablog_Entry", "ME_PowerR") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN ME_PowerR DOUBLE;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "Port_Code") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN Port_Code TEXT(10);"
            J += 1
        End If
        If Not HasField(conn, "Ablog_Entry", "Port_Code_Dest") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN Port_Code_Dest TEXT(10);"
            J += 1
        End If
        If Not HasField(conn, "Ablog_Entry", "Status") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN Status TEXT(20);"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "GYRO") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN GYRO DOUBLE;"
            J += 1
        End If
        If Not HasField(conn, "Ablog_Entry", "PILOT") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN PILOT DATETIME;"
            J += 1
        End If
        If Not HasField(conn, "Ablog_Entry", "SBE") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN SBE DATETIME;"
            J += 1
        End If
        If Not HasField(conn, "Ablog_Entry", "DfB") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN DfB DATETIME;"
            J += 1
        End If
        If Not HasField(conn, "Ablog_Entry", "BT") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN BT DATETIME;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "EST") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN EST DATETIME;"
            J += 1
        Else
            ' When EST already exists, its type is restated as DATETIME instead of adding the
            ' column.
            sqls((J)) = "ALTER TABLE Ablog_Entry ALTER COLUMN EST DATETIME;"
            J += 1
        End If

        If Not HasField(conn, "Ablog_Entry", "Remarks") Then
            sqls((J)) = "ALTER TABLE Ablog_Entry ADD COLUMN Remarks MEMO;"
            J += 1
        End If

        If Not HasField(conn, "Working_Hour", "Captain") Then
            sqls((J)) = "ALTER TABLE Working_Hour ADD COLUMN Captain TEXT(50);"
            J += 1
            sqls((J)) = "ALTER TABLE Working_Hour ALTER COLUMN Captain SET DEFAULT """" ;"
            J += 1
        End If

        If Not HasField(conn, "Working_Hour", "ChiefOff") Then
            sqls((J)) = "ALTER TABLE Working_Hour ADD COLUMN ChiefOff TEXT(50);"
            J += 1
            sqls((J)) = "ALTER TABLE Working_Hour ALTER COLUMN ChiefOff SET DEFAULT """" ;"
            J += 1
        End If

        If Not HasField(conn, "Working_Hour", "ChiefEng") Then
            sqls((J)) = "ALTER TABLE Working_Hour ADD COLUMN ChiefEng TEXT(50);"
            J += 1
            sqls((J)) = "ALTER TABLE Working_Hour ALTER COLUMN ChiefEng SET DEFAULT """" ;"
            J += 1
        End If

        If Not HasField(conn, "Working_Hour", "PIC_Position1") Then
            sqls((J)) = "ALTER TABLE Working_Hour ADD COLUMN PIC_Position1 TEXT(20);"
            J += 1
            sqls((J)) = "ALTER TABLE Working_Hour ALTER COLUMN PIC_Position1 SET DEFAULT """" ;"
            J += 1
        End If

        If Not HasField(conn, "Working_Hour", "PIC_Name1") Then
            sqls((J)) = "ALTER TABLE Working_Hour ADD COLUMN PIC_Name1 TEXT(50);"
            J += 1
            sqls((J)) = "ALTER TABLE Working_Hour ALTER COLUMN PIC_Name1 SET DEFAULT """" ;"
            J += 1
        End If

        If Not HasField(conn, "Working_Hour", "PIC_Position2") Then
            sqls((J)) = "ALTER TABLE Working_Hour ADD COLUMN PIC_Position2 TEXT(20);"
            J += 1
            sqls((J)) = "ALTER TABLE Working_Hour ALTER COLUMN PIC_Position2 SET DEFAULT """" ;"
            J += 1
        End If

        If Not HasField(conn, "Working_Hour", "PIC_Name2") Then
            sqls((J)) = "ALTER TABLE Working_Hour ADD COLUMN PIC_Name2 TEXT(50);"
            J += 1
            sqls((J)) = "ALTER TABLE Working_Hour ALTER COLUMN PIC_Name2 SET DEFAULT """" ;"
            J += 1
        End If

        If Not HasField(conn, "Working_Hour", "#4GE_WHr") Then
            ' The brackets are needed because the name starts with #, which Jet uses to delimit
            ' date literals. HasField is given the bare name.
            sqls((J)) = "ALTER TABLE Working_Hour ADD COLUMN [#4GE_WHr] LONG;"
            J += 1
        End If
        If Not HasField(conn, "Working_Hour", "#4GE_WMin") Then
            sqls((J)) = "ALTER TABLE Working_Hour ADD COLUMN [#4GE_WMin] LONG;"
            J += 1
        End If
        If Not HasField(conn, "Working_Hour", "#4CPE_WHr") Then
            sqls((J)) = "ALTER TABLE Working_Hour ADD COLUMN [#4CPE_WHr] LONG;"
            J += 1
        End If
        If Not HasField(conn, "Working_Hour", "#4CPE_WMin") Then
            sqls((J)) = "ALTER TABLE Working_Hour ADD COLUMN [#4CPE_WMin] LONG;"
            J += 1
        End If

        If Not HasField(conn, "Range_Set", "ExhGasTC1In_High") Then
            sqls((J)) = "ALTER TABLE Range_Set ADD COLUMN ExhGasTC1In_High DOUBLE;"
            J += 1
        End If
        If Not HasField(conn, "Range_Set", "ExhGasTC1In_Low") Then
            sqls((J)) = "ALTER TABLE Range_Set ADD COLUMN ExhGasTC1In_Low DOUBLE;"
            J += 1
        End If
        If Not HasField(conn, "Range_Set", "ExhGasTC1Out_High") Then
            sqls((J)) = "ALTER TABLE Range_Set ADD COLUMN ExhGasTC1Out_High DOUBLE;"
            J += 1
        End If
        If Not HasField(conn, "Range_Set", "ExhGasTC1Out_Low") Then
            sqls((J)) = "ALTER TABLE Range_Set ADD COLUMN ExhGasTC1Out_Low DOUBLE;"
            J += 1
        End If
        If Not HasField(conn, "Range_Set", "ExhGasTC2In_High") Then
            sqls((J)) = "ALTER TABLE Range_Set ADD COLUMN ExhGasTC2In_High DOUBLE;"
            J += 1
        End If
        If Not HasField(conn, "Range_Set", "ExhGasTC2In_Low") Then
            sqls((J)) = "ALTER TABLE Range_Set ADD COLUMN ExhGasTC2In_Low DOUBLE;"
            J += 1
        End If
        If Not HasField(conn, "Range_Set", "ExhGasTC2Out_High") Then
            sqls((J)) = "ALTER TABLE Range_Set ADD COLUMN ExhGasTC2Out_High DOUBLE;"
            J += 1
        End If
        If Not HasField(conn, "Range_Set", "ExhGasTC2Out_Low") Then
            sqls((J)) = "ALTER TABLE Range_Set ADD COLUMN ExhGasTC2Out_Low DOUBLE;"
            J += 1
        End If

        If Not HasField(conn, "Range_Set", "MELOInTH_High") Then
            sqls((J)) = "ALTER TABLE Range_Set ADD COLUMN MELOInTH_High DOUBLE;"
            J += 1
        End If
        If Not HasField(conn, "Range_Set", "MELOInTH_Low") Then
            sqls((J)) = "ALTER TABLE Range_Set ADD COLUMN MELOInTH_Low DOUBLE;"
            J += 1
        End If

        If Not HasField(conn, "Range_Set", "MELOInTL_High") Then
            sqls((J)) = "ALTER TABLE Range_Set ADD COLUMN MELOInTL_High DOUBLE;"
            J += 1
        End If
        If Not HasField(conn, "Range_Set", "MELOInTL_Low") Then
            sqls((J)) = "ALTER TABLE Range_Set ADD COLUMN MELOInTL_Low DOUBLE;"
            J += 1
        End If

        ' This is queued on every call and placed ahead of the key drop, so SeaTrial_ID is changed
        ' to LONG before its primary key is removed.
        sqls((J)) = "ALTER TABLE Sea_Trial ALTER COLUMN SeaTrial_ID LONG;"
        J += 1
        ' HasPriKey is checked before any statement runs. The drop names the index PrimaryKey; if
        ' the key carries another name, this statement fails and is logged.
        If HasPriKey(conn, "Sea_Trial") Then
            sqls((J)) = "ALTER TABLE Sea_Trial DROP CONSTRAINT PrimaryKey;"
            J += 1
        End If

        sqls((J)) = "ALTER TABLE Sea_Trial_Disp ALTER COLUMN SeaTrial_ID LONG;"
        J += 1
        If HasPriKey(conn, "Sea_Trial_Disp") Then
            sqls((J)) = "ALTER TABLE Sea_Trial_Disp DROP CONSTRAINT PrimaryKey;"
            J += 1
        End If

        sqls((J)) = "ALTER TABLE Shop_Trial ALTER COLUMN ShopTrial_ID LONG;"
        J += 1
        If HasPriKey(conn, "Shop_Trial") Then
            sqls((J)) = "ALTER TABLE Shop_Trial DROP  CONSTRAINT PrimaryKey;"
            J += 1
        End If

        For i = 0 To J - 1

            If sqls(i) <> "" Then

                Call setCommandObjOLEDB(cmd, Nothing, sqls(i))

                Try
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    Console.WriteLine("AlterTableABLOGCDB() {0} {1}: [エラースルー] {2}", i.ToString, sqls(i), ex.Message)
                End Try
            End If

        Next

        Call closeDatabaseOLEDB(conn)
        Call subDispose(cmd)
        Call subDispose(conn)


    End Sub

    '============ PMSCDB ============
    Public Sub AlterTablePMSCDB(ByVal p_MdbFile As String)

        Dim conn As Object
        Dim cmd As Object
        Dim i As Short
        Dim sqls(100) As String
        Dim J As Short

        For i = 0 To sqls.Length - 1
            sqls(i) = ""
        Next

        conn = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_MdbFile & ";Jet OLEDB:Database Password=YOUR_PASSWORD;")

        Call setCommandObjOLEDB(cmd, conn, "")

        If Not HasField(conn, "M_REPORT", "WORK_RESULT_CODE") Then
            sqls((J)) = "ALTER TABLE M_REPORT ADD COLUMN WORK_RESULT_CODE TEXT(10) NOT NULL ;"
            J += 1
        End If

        sqls((J)) = "ALTER TABLE M_REPORT ALTER WORK_RESULT_CODE TEXT(10) ;"
        J += 1

        sqls((J)) = "ALTER TABLE M_REPORT ALTER WORK_RESULT_CODE SET DEFAULT """" ;"
        J += 1
        ' After VB undoes the doubled quotes, the SQL reads WHERE WORK_RESULT_CODE="''". This
        ' matches only values that are the two-character text of two apostrophes, and sets them to
        ' the zero-length string written as ''.
        sqls((J)) = "UPDATE M_REPORT SET WORK_RESULT_CODE='' WHERE WORK_RESULT_CODE=""''"" ;"
        J += 1

        sqls((J)) = "ALTER TABLE M_REPORT ALTER COLUMN REPORT_TYPE TEXT(2) ;"
        J += 1

        sqls((J)) = "ALTER TABLE M_REPORT ALTER REPORT_TYPE SET DEFAULT """" ;"
        J += 1

        If Not HasField(conn, "M_REPORT", "ATTACHMENT_HQS") Then

            sqls((J)) = "ALTER TABLE M_REPORT ADD COLUMN ATTACHMENT_HQS MEMO ;"
            J += 1

            sqls((J)) = "ALTER TABLE M_REPORT ALTER ATTACHMENT_HQS SET DEFAULT """" ;"
            J += 1

        End If


        If Not HasField(conn, "M_REPORT", "FREE_NAME") Then

            sqls((J)) = "ALTER TABLE M_REPORT ADD COLUMN FREE_NAME TEXT(255) ;"
            J += 1

            sqls((J)) = "ALTER TABLE M_REPORT ALTER FREE_NAME SET DEFAULT """" ;"
            J += 1

        End If

        If Not HasField(conn, "M_PLAN", "ATTACHMENT") Then

            sqls((J)) = "ALTER TABLE M_PLAN ADD COLUMN ATTACHMENT MEMO ;"
            J += 1

            sqls((J)) = "ALTER TABLE M_PLAN ALTER ATTACHMENT SET DEFAULT """" ;"
            J += 1

        End If

        ' This is queued even when ATTACHMENT already existed, so older files get the default too.
        ' When the column was just added above, the same default is set twice.
        sqls((J)) = "ALTER TABLE M_PLAN ALTER ATTACHMENT SET DEFAULT """" ;"
        J += 1
        ' This works like the M_REPORT update: only ATTACHMENT values that are the text of two
        ' apostrophes are replaced by a zero-length string.
        sqls((J)) = "UPDATE M_PLAN SET ATTACHMENT='' WHERE ATTACHMENT=""''"" ;"
        J += 1

        If Not HasField(conn, "M_PLAN", "EXT_JOB_TYPE") Then

            sqls((J)) = "ALTER TABLE M_PLAN ADD COLUMN EXT_JOB_TYPE TEXT(32) ;"
            J += 1

            sqls((J)) = "ALTER TABLE M_PLAN ALTER EXT_JOB_TYPE SET DEFAULT """" ;"
            J += 1

        End If

        If Not HasField(conn, "M_REPORT", "EXT_JOB_TYPE") Then

            sqls((J)) = "ALTER TABLE M_REPORT ADD COLUMN EXT_JOB_TYPE TEXT(32) ;"
            J += 1

            sqls((J)) = "ALTER TABLE M_REPORT ALTER EXT_JOB_TYPE SET DEFAULT """" ;"
            J += 1

        End If

        If Not isExistsTableMDB(conn, "M_CODE_CONV") Then

            ' M_CODE_CONV is created only when missing. An existing table keeps its columns as
            ' they are.
            sqls((J)) = "CREATE TABLE M_CODE_CONV (COMPANY_ID INT NOT NULL, SHIP_ID INT NOT NULL, DEPT_CODE VARCHAR(1) NOT NULL, " & _
                        "CONV_ID COUNTER PRIMARY KEY, EQUIP_CODE VARCHAR(8) NOT NULL, ITEM_CODE VARCHAR(3) NOT NULL, " & _
                        "CUSTOM_EQUIP_CODE VARCHAR(8) NOT NULL, CUSTOM_ITEM_CODE VARCHAR(3) NOT NULL, " & _
                        "APPLICATION_FLAG VARCHAR(1) DEFAULT """");"

            J += 1
        End If


        If Not HasField(conn, "M_REPORT", "EXT_JOB_TYPE") Then
            sqls((J)) = "ALTER TABLE M_REPORT ADD COLUMN EXT_JOB_TYPE TEXT(32) ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_REPORT ALTER EXT_JOB_TYPE SET DEFAULT """" ;"
            J += 1
        End If

        If Not HasField(conn, "M_REPORT", "HQS_IMPORTED") Then
            sqls((J)) = "ALTER TABLE M_REPORT ADD COLUMN HQS_IMPORTED BIT ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_REPORT ALTER HQS_IMPORTED SET DEFAULT False ;"
            J += 1
        End If

        If Not HasField(conn, "M_REPORT", "DELETED") Then
            sqls((J)) = "ALTER TABLE M_REPORT ADD COLUMN DELETED BIT ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_REPORT ALTER DELETED SET DEFAULT False ;"
            J += 1
        End If

        If Not HasField(conn, "M_REPORT", "CONFIRM_FLAG2") Then
            sqls((J)) = "ALTER TABLE M_REPORT ADD COLUMN CONFIRM_FLAG2 BIT ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_REPORT ALTER CONFIRM_FLAG2 SET DEFAULT False ;"
            J += 1
        End If

        If Not HasField(conn, "M_REPORT", "CONFIRM_USER2") Then
            sqls((J)) = "ALTER TABLE M_REPORT ADD COLUMN CONFIRM_USER2 TEXT(50) ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_REPORT ALTER CONFIRM_USER2 SET DEFAULT """" ;"
            J += 1
        End If

        If Not HasField(conn, "M_REPORT", "TR_HISTORY") Then
            sqls((J)) = "ALTER TABLE M_REPORT ADD COLUMN TR_HISTORY TEXT;"
            J += 1
            sqls((J)) = "ALTER TABLE M_REPORT ALTER TR_HISTORY SET DEFAULT """" ;"
            J += 1
        End If

        If Not HasField(conn, "M_REPORT", "EXPORTED_HQS_FLAG") Then
            sqls((J)) = "ALTER TABLE M_REPORT ADD COLUMN EXPORTED_HQS_FLAG BIT ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_REPORT ALTER EXPORTED_HQS_FLAG SET DEFAULT False ;"
            J += 1
        End If

        For i = 0 To J - 1

            If sqls(i) <> "" Then

                Call setCommandObjOLEDB(cmd, Nothing, sqls(i))

                Try
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    ' Unlike the ADMAXCDB and ABLOGCDB loops, this message leaves out the SQL
                    ' text. To find the statement, match i to its slot in sqls, counted in queue
                    ' order.
                    Console.WriteLine("AlterTablePMSCDB() {0}: [エラースルー] {1}", i.ToString, ex.Message)
                End Try

            End If
        Next

        Call closeDatabaseOLEDB(conn)
        Call subDispose(cmd)

    End Sub

    '============ SPICSCDB ============
    Public Sub AlterTableSPICSCDB(ByVal p_MdbFile As String)

        Dim conn As Object
        Dim cmd As Object

        Dim i As Short
        ' This array has 201 slots, indexes 0 to 200.
        Dim sqls(200) As String
        Dim J As Short

        For i = 0 To sqls.Length - 1
            sqls(i) = ""
        Next

        conn = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_MdbFile & ";Jet OLEDB:Database Password=YOUR_PASSWORD;")

        Call setCommandObjOLEDB(cmd, conn, "")



        sqls((J)) = "ALTER TABLE CSMD_History ALTER COLUMN Equip_Name TEXT(255) ;"
        J += 1

        sqls((J)) = "ALTER TABLE CSMD_History ALTER Equip_Name SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE CSMD_History ALTER COLUMN Parts_Name TEXT(200) ;"
        J += 1

        sqls((J)) = "ALTER TABLE CSMD_History ALTER Parts_Name SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE CSMD_History ALTER COLUMN Budget_Code TEXT(100) ;"
        J += 1

        sqls((J)) = "ALTER TABLE CSMD_History ALTER Budget_Code SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE CSMD_History ALTER COLUMN Dwg_No1 TEXT(200) ;"
        J += 1

        sqls((J)) = "ALTER TABLE CSMD_History ALTER Dwg_No1 SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE CSMD_History ALTER COLUMN Item_Code TEXT(100) ;"
        J += 1

        sqls((J)) = "ALTER TABLE CSMD_History ALTER Item_Code SET DEFAULT """" ;"
        J += 1

        If Not HasField(conn, "CSMD_History", "FinishedPlan") Then

            J += 1
            sqls((J)) = "ALTER TABLE CSMD_History ADD COLUMN FinishedPlan TEXT(200) ;"

        End If

        J += 1
        sqls((J)) = "ALTER TABLE CSMD_History ALTER FinishedPlan SET DEFAULT  """" ;"
        J += 1

        '2008/04/11 納品
        '納品No追加
        If Not HasField(conn, "DELIV_List", "Delivery_No") Then

            sqls((J)) = "ALTER TABLE DELIV_List ADD COLUMN Delivery_No TEXT(50) ;"
            J += 1

        End If

        ' This is queued whether or not Delivery_No was just added, so existing columns also get
        ' the default.
        sqls((J)) = "ALTER TABLE DELIV_List ALTER Delivery_No SET DEFAULT  """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE DELIV_History ALTER COLUMN Equip_Name TEXT(255) ;"
        J += 1

        sqls((J)) = "ALTER TABLE DELIV_History ALTER Equip_Name SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE DELIV_History ALTER COLUMN Parts_Name TEXT(200) ;"
        J += 1

        sqls((J)) = "ALTER TABLE DELIV_History ALTER Parts_Name SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE DELIV_History ALTER COLUMN Budget_Code TEXT(100) ;"
        J += 1

        sqls((J)) = "ALTER TABLE DELIV_History ALTER Budget_Code SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE DELIV_History ALTER COLUMN Dwg_No1 TEXT(200) ;"
        J += 1

        sqls((J)) = "ALTER TABLE DELIV_History ALTER Dwg_No1 SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE DELIV_History ALTER COLUMN Item_Code TEXT(100) ;"
        J += 1

        sqls((J)) = "ALTER TABLE DELIV_History ALTER Item_Code SET DEFAULT """" ;"
        J += 1

        If Not HasField(conn, "DELIV_History", "FinishedPlan") Then

            J += 1
            sqls((J)) = "ALTER TABLE DELIV_History ADD COLUMN FinishedPlan TEXT(200) ;"

        End If

        J += 1
        sqls((J)) = "ALTER TABLE DELIV_History ALTER FinishedPlan SET DEFAULT  """" ;"
        J += 1



        For i = 1 To 10
            ' i.ToString("00") pads to two digits: i = 7 gives Supplier_07_Fee, and i = 10 gives
            ' Supplier_10_Fee.
            If Not HasField(conn, "ORDER_List", "Supplier_" & i.ToString("00") & "_Fee") Then
                sqls((J)) = "ALTER TABLE ORDER_List ADD COLUMN Supplier_" & i.ToString("00") & "_Fee DOUBLE ;"
                J += 1
            End If
            ' This is queued for all ten columns on every call, including columns that already
            ' existed.
            sqls((J)) = "ALTER TABLE ORDER_List ALTER Supplier_" & i.ToString("00") & "_Fee SET DEFAULT 0 ;"
            J += 1
        Next


        '2009/8/9----履歴改ページについて ORDER_Historyテーブルの改修
        sqls((J)) = "ALTER TABLE ORDER_History ALTER COLUMN Equip_Name TEXT(255) ;"
        J += 1

        sqls((J)) = "ALTER TABLE ORDER_History ALTER Equip_Name SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE ORDER_History ALTER COLUMN Parts_Name TEXT(200) ;"
        J += 1

        sqls((J)) = "ALTER TABLE ORDER_History ALTER Parts_Name SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE ORDER_History ALTER COLUMN Order_Supplier_Code TEXT(50) ;"
        J += 1

        sqls((J)) = "ALTER TABLE ORDER_History ALTER Order_Supplier_Code SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE ORDER_History ALTER COLUMN Budget_Code TEXT(100) ;"
        J += 1

        sqls((J)) = "ALTER TABLE ORDER_History ALTER Budget_Code SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE ORDER_History ALTER COLUMN Dwg_No1 TEXT(200) ;"
        J += 1

        sqls((J)) = "ALTER TABLE ORDER_History ALTER Dwg_No1 SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE ORDER_History ALTER COLUMN Item_Code TEXT(100) ;"
        J += 1

        sqls((J)) = "ALTER TABLE ORDER_History ALTER Item_Code SET DEFAULT """" ;"
        J += 1

        If Not HasField(conn, "ORDER_History", "Attachment") Then
            sqls((J)) = "ALTER TABLE ORDER_History ADD COLUMN Attachment MEMO ;"
            J += 1
        End If

        ' This is queued whether or not Attachment was just added, so an existing MEMO column gets
        ' the default as well.
        sqls((J)) = "ALTER TABLE ORDER_History ALTER COLUMN Attachment SET DEFAULT """" ;"
        J += 1

        If Not HasField(conn, "ORDER_History", "FinishedPlan") Then

            J += 1
            sqls((J)) = "ALTER TABLE ORDER_History ADD COLUMN FinishedPlan TEXT(200) ;"

        End If

        J += 1
        sqls((J)) = "ALTER TABLE ORDER_History ALTER FinishedPlan SET DEFAULT  """" ;"
        J += 1

        '計画にはに品名が存在する為計画についてはそのままでよい

        sqls((J)) = "ALTER TABLE PARTS_Master ALTER COLUMN Equip_Name TEXT(255) ;"
        J += 1

        sqls((J)) = "ALTER TABLE PARTS_Master ALTER Equip_Name SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE PARTS_Master ALTER COLUMN Parts_Name TEXT(200) ;"
        J += 1

        sqls((J)) = "ALTER TABLE PARTS_Master ALTER Parts_Name SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE PARTS_Master ALTER COLUMN Budget_Code TEXT(100) ;"
        J += 1

        sqls((J)) = "ALTER TABLE PARTS_Master ALTER Budget_Code SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE PARTS_Master ALTER COLUMN Dwg_No1 TEXT(200) ;"
        J += 1

        sqls((J)) = "ALTER TABLE PARTS_Master ALTER Dwg_No1 SET DEFAULT """" ;"
        J += 1

        sqls((J)) = "ALTER TABLE PARTS_Master ALTER COLUMN Item_Code TEXT(100) ;"
        J += 1

        sqls((J)) = "ALTER TABLE PARTS_Master ALTER Item_Code SET DEFAULT """" ;"
        J += 1

        If Not HasField(conn, "PARTS_Master", "FinishedPlan") Then

            J += 1
            sqls((J)) = "ALTER TABLE PARTS_Master ADD COLUMN FinishedPlan TEXT(200) ;"

        End If

        J += 1
        sqls((J)) = "ALTER TABLE PARTS_Master ALTER FinishedPlan SET DEFAULT  """" ;"
        '2009/8/9----履歴改ページについて ORDER_Historyテーブルの改修

        If Not HasField(conn, "ORDER_List", "ORDER_NO") Then

            '2009/8/25 ORDER_NO 長さ変更 OK

            J += 1
            sqls((J)) = "ALTER TABLE ORDER_List ADD COLUMN ORDER_NO TEXT(50) ;"
            J += 1
            sqls((J)) = "ALTER TABLE ORDER_List ALTER ORDER_NO SET DEFAULT """" ;"

        End If

        '2009/09/07
        '補給品管理対応　発注及び納品履歴の補給品区分（国産品、輸入品）フィールド追加

        If Not HasField(conn, "ORDER_History", "GENUINE_TYPE") Then

            J += 1
            sqls((J)) = "ALTER TABLE ORDER_History ADD COLUMN GENUINE_TYPE INT ;"
            J += 1
            sqls((J)) = "ALTER TABLE ORDER_History ALTER GENUINE_TYPE SET DEFAULT 0 ;"

        End If

        If Not HasField(conn, "DELIV_History", "GENUINE_TYPE") Then

            J += 1
            sqls((J)) = "ALTER TABLE DELIV_History ADD COLUMN GENUINE_TYPE INT ;"
            J += 1
            sqls((J)) = "ALTER TABLE DELIV_History ALTER GENUINE_TYPE SET DEFAULT 0 ;"

        End If
        'End 2009/09/07
        J += 1


        If Not isExistsTableMDB(conn, "M_CATEGORY") Then

            ' Defaults for all the M_CATEGORY columns are set only when the table is created here.
            ' The Else branch sets defaults only for COMPANY_ID and CATEGORY_NO.
            sqls((J)) = "CREATE TABLE M_CATEGORY (COMPANY_ID LONG, CATEGORY_ID COUNTER PRIMARY KEY, CATEGORY_NO INT, " & _
                        "CATEGORY_CODE TEXT(2) NOT NULL, CATEGORY_NAME_E TEXT(20) NOT NULL, CATEGORY_NAME_J TEXT(20) NOT NULL);"
            J += 1

            sqls((J)) = "ALTER TABLE M_CATEGORY ALTER COMPANY_ID SET DEFAULT 1 ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_NO SET DEFAULT 1 ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_CODE SET DEFAULT """" ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_NAME_E SET DEFAULT """" ;"
            J += 1
            sqls((J)) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_NAME_J SET DEFAULT """" ;"
            J += 1

        Else

            If Not HasField(conn, "M_CATEGORY", "COMPANY_ID") Then
                sqls((J)) = "ALTER TABLE M_CATEGORY ADD COLUMN COMPANY_ID LONG ;"
                J += 1
            End If
            ' This is queued even when COMPANY_ID already existed, so existing tables get the
            ' default 1 as well.
            sqls((J)) = "ALTER TABLE M_CATEGORY ALTER COMPANY_ID SET DEFAULT 1 ;"
            J += 1

            If Not HasField(conn, "M_CATEGORY", "CATEGORY_NO") Then
                sqls((J)) = "ALTER TABLE M_CATEGORY ADD COLUMN CATEGORY_NO INT ;"
                J += 1
            End If
            sqls((J)) = "ALTER TABLE M_CATEGORY ALTER CATEGORY_NO SET DEFAULT 1 ;"
            J += 1

        End If

        If Not isExistsTableMDB(conn, "CODE_CONV") Then

            ' CODE_CONV is created only when missing. An existing CODE_CONV table is not altered
            ' by this method.
            sqls((J)) = "CREATE TABLE CODE_CONV (COMPANY_ID INT NOT NULL, SHIP_ID INT NOT NULL, DEPT_CODE VARCHAR(1) NOT NULL, " & _
                        "CONV_ID COUNTER PRIMARY KEY, Equip_Code VARCHAR(8) NOT NULL, Parts_Code INT NOT NULL, " & _
                        "CUSTOM_Equip_Code VARCHAR(8) NOT NULL, CUSTOM_Parts_Code INT NOT NULL, " & _
                        "APPLICATION_FLAG VARCHAR(1) DEFAULT """");"

            J += 1
        End If


        For i = 0 To J - 1
            If sqls(i) <> "" Then
                Call setCommandObjOLEDB(cmd, Nothing, sqls(i))
                Try
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    ' This message also gives only the slot index and the error, without the SQL
                    ' text.
                    Console.WriteLine("AlterTableSPICSCDB() {0}: [エラースルー] {1}", i.ToString, ex.Message)
                End Try

            End If
        Next

        Call closeDatabaseOLEDB(conn)
        Call subDispose(cmd)

    End Sub

    '============ PFMCDB ============
    Public Sub AlterTablePFMCDB(ByVal p_MdbFile As String)

        Dim conn As Object
        Dim cmd As Object
        Dim i As Short
        Dim sqls(200) As String
        Dim J As Short

        For i = 0 To sqls.Length - 1
            sqls(i) = ""
        Next

        conn = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_MdbFile & ";Jet OLEDB:Database Password=YOUR_PASSWORD;")

        Call setCommandObjOLEDB(cmd, conn, "")

        '===== 2014/01/06 ﾛｸﾞｼｰﾄ新型対応 ↓
        J = 0

        If Not isExistsTableMDB(conn, "FL_LOG") Then

            sqls((J)) = "CREATE TABLE FL_LOG (COMPANY_ID long not null, SHIP_ID long not null, ID counter primary key, " & _
                        "UTC_Date datetime, " & _
                        "Comment text(255), " & _
                        "BaseF bit not null, " & _
                        "Application_Flag text(2));"
            J += 1

            sqls((J)) = "ALTER TABLE FL_LOG ALTER COMPANY_ID SET DEFAULT 1 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_LOG ALTER SHIP_ID SET DEFAULT 1 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_LOG ALTER Comment SET DEFAULT """" ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_LOG ALTER BaseF SET DEFAULT False ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_LOG ALTER Application_Flag SET DEFAULT """" ;"
            J += 1

        End If

        If Not isExistsTableMDB(conn, "FL_DATA") Then

            sqls((J)) = "CREATE TABLE FL_DATA (COMPANY_ID long not null, SHIP_ID long not null, ID counter primary key, " & _
                        "UTC_Date datetime, " & _
                        "Cyl_No integer not null, " & _
                        "ME_RPM single, " & _
                        "Pmax single, " & _
                        "Pcomp single, " & _
                        "Pmi single, " & _
                        "IHP single, " & _
                        "dP_dTHmax single, " & _
                        "TH_dP_dTHmax single, " & _
                        "TH_ig single, " & _
                        "FOVon single, " & _
                        "FOVoff single, " & _
                        "Cycle single, " & _
                        "Deley single, " & _
                        "NofNPR single, " & _
                        "Rod_Crack single, " & _
                        "Filter single, " & _
                        "Equalizer single, " & _
                        "Change_Flag single, " & _
                        "THQ0 single, " & _
                        "THQ90 single, " & _
                        "THQ100 single, " & _
                        "RateofAftburn single, " & _
                        "Q100 single, " & _
                        "Pscav single, " & _
                        "EXHG_T single, " & _
                        "Liner_T single);"
            J += 1


            sqls((J)) = "ALTER TABLE FL_DATA ALTER COMPANY_ID SET DEFAULT 1 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER SHIP_ID SET DEFAULT 1 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER Cyl_No SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER ME_RPM SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER Pmax SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER Pcomp SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER Pmi SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER IHP SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER dP_dTHmax SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER TH_dP_dTHmax SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER TH_ig SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER FOVon SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER FOVoff SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER Cycle SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER Deley SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER NofNPR SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER Rod_Crack SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER Filter SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER Equalizer SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER Change_Flag SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER THQ0 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER THQ90 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER THQ100 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER RateofAftburn SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER Q100 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER Pscav SET DEFAULT 0 ;"
            J += 1
            'models:DS2013
            sqls((J)) = "ALTER TABLE FL_DATA ALTER EXHG_T SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DATA ALTER Liner_T SET DEFAULT 0 ;"
            J += 1

        End If

        If Not isExistsTableMDB(conn, "FL_DEFRECTION") Then

            sqls((J)) = "CREATE TABLE FL_DEFRECTION (COMPANY_ID long not null, SHIP_ID long not null, ID counter primary key, " & _
                        "Cyl_No integer not null, " & _
                        "UTC_Date datetime, " & _
                        "THQ0 single, " & _
                        "THQ90 single, " & _
                        "THQ100 single, " & _
                        "Aftburn single, " & _
                        "Q100 single, " & _
                        "Pmi single, " & _
                        "Pmax single, " & _
                        "Pcomp single, " & _
                        "Eng_Speed single, " & _
                        "EXHG_T single, " & _
                        "Liner_T single);"
            J += 1


            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER COMPANY_ID SET DEFAULT 1 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER SHIP_ID SET DEFAULT 1 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER Cyl_No SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER THQ0 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER THQ90 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER THQ100 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER Aftburn SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER Q100 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER Pmi SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER Pmax SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER Pcomp SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER Eng_Speed SET DEFAULT 0 ;"
            J += 1
            'models:DS2013
            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER EXHG_T SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_DEFRECTION ALTER Liner_T SET DEFAULT 0 ;"
            J += 1
        End If

        If Not isExistsTableMDB(conn, "FL_PRESS") Then

            sqls((J)) = "CREATE TABLE FL_PRESS (COMPANY_ID long not null, SHIP_ID long not null, ID counter primary key, " & _
                        "UTC_Date datetime, " & _
                        "Angle single, " & _
                        "Press1 single, " & _
                        "dQ_dTH1 single, " & _
                        "dp_dTH1 single, " & _
                        "Press2 single, " & _
                        "dQ_dTH2 single, " & _
                        "dp_dTH2 single, " & _
                        "Press3 single, " & _
                        "dQ_dTH3 single, " & _
                        "dp_dTH3 single, " & _
                        "Press4 single, " & _
                        "dQ_dTH4 single, " & _
                        "dp_dTH4 single, " & _
                        "Press5 single, " & _
                        "dQ_dTH5 single, " & _
                        "dp_dTH5 single, " & _
                        "Press6 single, " & _
                        "dQ_dTH6 single, " & _
                        "dp_dTH6 single, " & _
                        "Press7 single, " & _
                        "dQ_dTH7 single, " & _
                        "dp_dTH7 single, " & _
                        "Press8 single, " & _
                        "dQ_dTH8 single, " & _
                        "dp_dTH8 single, " & _
                        "Press9 single, " & _
                        "dQ_dTH9 single, " & _
                        "dp_dTH9 single, " & _
                        "Press10 single, " & _
                        "dQ_dTH10 single, " & _
                        "dp_dTH10 single, " & _
                        "Press11 single, " & _
                        "dQ_dTH11 single, " & _
                        "dp_dTH11 single, " & _
                        "Press12 single, " & _
                        "dQ_dTH12 single, " & _
                        "dp_dTH12 single);"
            J += 1

            sqls((J)) = "ALTER TABLE FL_PRESS ALTER COMPANY_ID SET DEFAULT 1 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER SHIP_ID SET DEFAULT 1 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER Angle SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER Press1 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dQ_dTH1 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dp_dTH1 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER Press2 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dQ_dTH2 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dp_dTH2 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER Press3 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dQ_dTH3 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dp_dTH3 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER Press4 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dQ_dTH4 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dp_dTH4 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER Press5 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dQ_dTH5 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dp_dTH5 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER Press6 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dQ_dTH6 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dp_dTH6 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER Press7 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dQ_dTH7 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dp_dTH7 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER Press8 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dQ_dTH8 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dp_dTH8 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER Press9 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dQ_dTH9 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dp_dTH9 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER Press10 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dQ_dTH10 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dp_dTH10 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER Press11 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dQ_dTH11 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dp_dTH11 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER Press12 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dQ_dTH12 SET DEFAULT 0 ;"
            J += 1
            sqls((J)) = "ALTER TABLE FL_PRESS ALTER dp_dTH12 SET DEFAULT 0 ;"
            J += 1

        End If

        If Not isExistsTableMDB(conn, "FL_TrendItem") Then

            sqls((J)) = "CREATE TABLE FL_TrendItem (COMPANY_ID long not null, SHIP_ID long not null, ID counter primary key, " & _
                        "DNo integer not null, " & _
                        "Title TEXT(40), " & _
                        "Unit TEXT(10), " & _
                        "TblNam TEXT(20), " & _
                        "FldNam TEXT(20), " & _
                        "Scl_Min_Default single, " & _
                        "Scl_Max_Default single, " & _
                        "FormatS TEXT(10), " & _
                        "Scl_Min single, " & _
                        "Scl_Max single, " & _
                        "Scl_2nd single, " & _
                        "Scl_Int single, " & _
                        "Scl_Tick single);"
            J += 1

        End If
        '===== 2014/01/06 ﾛｸﾞｼｰﾄ新型対応 ↑

        '2016/04/08.s
        If Not HasField(conn, "BASES", "CRl") Then

            ' CRl and CRa are checked separately, and each is added with default 0 only when
            ' absent.
            sqls((J)) = "ALTER TABLE BASES ADD COLUMN CRl double ;"
            J += 1
            sqls((J)) = "ALTER TABLE BASES ALTER CRl SET default 0 ;"
            J = J + 1

        End If

        If Not HasField(conn, "BASES", "CRa") Then

            sqls((J)) = "ALTER TABLE BASES ADD COLUMN CRa double ;"
            J += 1
            sqls((J)) = "ALTER TABLE BASES ALTER CRa SET default 0 ;"
            J = J + 1

        End If


        For i = 1 To 5

            ' Under Option Strict Off the Short i is joined as text, so i = 3 gives C53. This loop
            ' covers C51 to C55, and the next loop covers C61 to C65.
            If (Not HasField(conn, "BASEG", "C5" & i)) Then

                sqls((J)) = "ALTER TABLE BASEG ADD COLUMN C5" & i & " double ;"
                J += 1
                sqls((J)) = "ALTER TABLE BASEG ALTER C5" & i & " SET default 0 ;"
                J = J + 1

            End If

        Next

        For i = 1 To 5

            If (Not HasField(conn, "BASEG", "C6" & i)) Then
                sqls((J)) = "ALTER TABLE BASEG ADD COLUMN C6" & i & " double ;"
                J += 1
                sqls((J)) = "ALTER TABLE BASEG ALTER C6" & i & " SET default 0 ;"
                J = J + 1

            End If

        Next

        If (Not HasField(conn, "REPORTALW", "LinerTA")) Then
            sqls((J)) = "ALTER TABLE REPORTALW ADD COLUMN LinerTA single ;"
            J += 1
            sqls((J)) = "ALTER TABLE REPORTALW ALTER LinerTA SET default 0 ;"
            J = J + 1
        End If

        If (Not HasField(conn, "REPORTALW", "LinerTHL")) Then
            ' BYTE holds 0 to 255, and the default is 0.
            sqls((J)) = "ALTER TABLE REPORTALW ADD COLUMN LinerTHL byte ;"
            J += 1
            sqls((J)) = "ALTER TABLE REPORTALW ALTER LinerTHL SET default 0 ;"
            J = J + 1
        End If

        For i = 1 To 12

            ' This yields one column per i, LinerT1 to LinerT12, each a single with default 0.
            If (Not HasField(conn, "REPORT2", "LinerT" & i.ToString)) Then

                sqls((J)) = "ALTER TABLE REPORT2 ADD COLUMN LinerT" & i.ToString & " single ;"
                J += 1
                sqls((J)) = "ALTER TABLE REPORT2 ALTER LinerT" & i.ToString & " SET default 0 ;"
                J = J + 1

            End If

        Next

        If (Not HasField(conn, "REPORT2", "LinerTM")) Then
            sqls((J)) = "ALTER TABLE REPORT2 ADD COLUMN LinerTM single ;"
            J += 1
            sqls((J)) = "ALTER TABLE REPORT2 ALTER LinerTM SET default 0 ;"
            J = J + 1
        End If
        '2016/04/08.e

        For i = 0 To J - 1
            If sqls(i) <> "" Then
                Call setCommandObjOLEDB(cmd, Nothing, sqls(i))
                Try
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    Console.WriteLine("AlterTablePFMCDB() {0}: [エラースルー] {1}", i.ToString, ex.Message)
                End Try

            End If
        Next

        Call closeDatabaseOLEDB(conn)
        Call subDispose(cmd)
    End Sub

    '============ RBMCDB ============
    Public Sub AlterTableRBMCDB(ByVal p_MdbFile As String)

        Dim conn As Object
        Dim cmd As Object

        Dim i As Short
        Dim sqls(100) As String
        Dim J As Short

        For i = 0 To sqls.Length - 1
            sqls(i) = ""
        Next

        conn = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & p_MdbFile & ";Jet OLEDB:Database Password=YOUR_PASSWORD;")

        Call setCommandObjOLEDB(cmd, conn, "")

        For i = 0 To J - 1

            If sqls(i) <> "" Then

                Call setCommandObjOLEDB(cmd, Nothing, sqls(i))

                Try
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    Console.WriteLine("AlterTableRBMCDB() {0}: [エラースルー] {1}", i.ToString, ex.Message)
                End Try
            End If
        Next

        Call closeDatabaseOLEDB(conn)
        Call subDispose(cmd)
    End Sub

End Module
