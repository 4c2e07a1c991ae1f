Partial Public Class clsDBConv

    ''' <summary>
    ''' Converts the common source and every ship file under m_InPath into the company database for
    ''' m_COMPANYID, reporting progress through Response. Returns False when no common source exists
    ''' or the equipment template cannot be opened, and True otherwise.
    ''' </summary>
    Public Function Create_SPICS_DB() As Boolean
        ' Connections, commands and readers are late-bound Object variables that the helper calls
        ' fill in. cnSQL with Cmd3 writes to the company database, and cnProv with Cmd reads the
        ' common source. cnProv2 with CmdProv2 reads one ship file at a time, and cnSQL2 with
        ' CmdSQL2 writes that ship's output database. Cmd2 reads equipment from whichever source
        ' the ship's layout needs. dtTemp holds readers on the common source and dtTemp2 holds
        ' readers on the ship side.
        Dim cnSQL, cnProv As Object
        Dim cnSQL2, cnProv2 As Object
        Dim Cnt As Integer
        Dim R, I, J As Short
        Dim Cmd, Cmd2, Cmd3 As Object
        Dim CmdProv2, CmdSQL2 As Object
        Dim dtTemp, dtTemp2 As Object

        ' cnSQL2 in particular must start as Nothing. The ship loop closes the previous output
        ' connection only when cnSQL2 is not Nothing, so the first ship skips that close.
        cnSQL = Nothing : cnProv = Nothing
        cnSQL2 = Nothing : cnProv2 = Nothing
        dtTemp = Nothing : dtTemp2 = Nothing
        Cmd = Nothing : Cmd2 = Nothing : Cmd3 = Nothing
        CmdProv2 = Nothing : CmdSQL2 = Nothing

        Dim strSql, strIns, strConn As String
        Dim strConn_Admin As String
        Dim s As String
        Dim intID, intNo As Integer
        Dim blnAdmin As Boolean

        ' blnAdmin is reused for two purposes. Before the ship loop it describes the common
        ' source, choosing M_PERSON over USER_Master and SHIP_DELIV over SHIP_DELIVERY. Inside the
        ' loop each ship with a ship file overwrites it to describe that ship's file, and the
        ' per-ship copies read it from then on.
        blnAdmin = False

        ' g_DBType 0 writes Access files under m_OutPath. Any other value uses the named databases
        ' ADMAX_DB and SPICS_DB.
        If g_DBType = 0 Then
            ' The second argument of setStrConn follows the kind of name passed: 0 goes with an
            ' Access file path and 1 with a database name, the same split as g_DBType. The common
            ' source and each ship file always use 0, and each output database follows g_DBType in
            ' the same way as here.
            strConn_Admin = setStrConn(m_OutPath & "\ADMAXC_DB.mdb", 0)
        Else
            strConn_Admin = setStrConn("ADMAX_DB", 1)
        End If
        ' cnSQL stays open for the whole run. It is closed on both early-return paths and once
        ' more after the ship loop, so no return leaves it open.
        cnSQL = openDatabase(strConn_Admin)
        ' Cmd3 is bound here to the company database. Later calls pass Nothing as the connection
        ' and reuse it for every write to that database.
        setCommandObj(Cmd3, cnSQL, "")

        ' SPICS_Common.mdb wins over ADMAXC_DB.mdb when both exist. blnAdmin True selects the
        ' ADMAXC table names, such as M_PERSON instead of USER_Master.
        If System.IO.File.Exists(m_InPath & "\SPICS_Common.mdb") = True Then
            strConn = setStrConn(m_InPath & "\SPICS_Common.mdb", 0)
            blnAdmin = False
        ElseIf System.IO.File.Exists(m_InPath & "\ADMAXC_DB.mdb") Then
            strConn = setStrConn(m_InPath & "\ADMAXC_DB.mdb", 0)
            blnAdmin = True
        Else
            ' Neither common source exists, so return False before anything is written.
            closeDatabase(cnSQL)
            subDispose(cnSQL)
            Create_SPICS_DB = False
            Exit Function
        End If

        ' cnProv is the common source, opened through OLE DB, and Cmd is bound to it here. Later
        ' calls that pass Nothing keep that binding, so every read of M_OPTION, M_PERSON or
        ' USER_Master, SUPPLIER_Master, MM_EQUIPMENT and M_SHIP goes to the common source.
        cnProv = openDatabaseOLEDB(strConn)
        setCommandObjOLEDB(Cmd, cnProv, "")

        'Delete M_OPTION SYSTEM=2
        strSql = "DELETE FROM M_OPTION WHERE COMPANY_ID=" & m_COMPANYID & " AND SYSTEM_NO=2;"
        ' The company's SYSTEM_NO=2 option row is deleted first, so a rerun does not add a second
        ' one.
        setCommandObj(Cmd3, Nothing, strSql)
        Cmd3.ExecuteNonQuery()

        'Insert M_OPTION
        strSql = "SELECT COUNT(*) FROM M_OPTION WHERE SYSTEM_NO=2;"
        ' This count has no COMPANY_ID condition, so any SYSTEM_NO=2 row in the common source
        ' counts, whatever company it carries.
        setCommandObjOLEDB(Cmd, Nothing, strSql)

        ' Cnt starts at 0 and errors are swallowed, so a source without M_OPTION falls through to
        ' the default row below.
        Cnt = 0
        Try
            Cnt = Cmd.ExecuteScalar
        Catch ex As Exception
        End Try

        If Cnt > 0 Then
            strSql = "SELECT * FROM M_OPTION WHERE SYSTEM_NO=2;"
            setCommandObjOLEDB(Cmd, Nothing, strSql)

            dtTemp = setDataReaderOLEDB(Cmd)
            ' Only the first SYSTEM_NO=2 row is copied. NULL numbers become 0 and NULL strings
            ' become ''.
            If dtTemp.Read() Then
                strSql = "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO, "
                ' The column list is COMPANY_ID and SYSTEM_NO followed by 20 flags, 5 data fields,
                ' 5 strings and 5 control values: 37 names in all. Each name is followed by a
                ' comma, and the trim below removes the last one.
                For intNo = 1 To 20
                    strSql = strSql & "OPTION_FLAG" & intNo & ","
                Next
                For intNo = 1 To 5
                    strSql = strSql & "OPTION_DATA" & intNo & ","
                Next
                For intNo = 1 To 5
                    strSql = strSql & "OPTION_STR" & intNo & ","
                Next
                For intNo = 1 To 5
                    strSql = strSql & "CONTROL_VAL" & intNo & ","
                Next
                ' Drop the trailing comma, so "...CONTROL_VAL5," becomes "...CONTROL_VAL5) VALUES
                ' (".
                strSql = strSql.Substring(0, strSql.Length - 1) & ") VALUES ("
                ' The values follow the same order: the company ID, the literal 2 for SYSTEM_NO,
                ' then the 35 copied fields. Flags and data go in unquoted as numbers. Strings and
                ' control values are quoted after chkEscapeString, so the value count always
                ' matches the 37 columns.
                strSql = strSql & m_COMPANYID & ","
                strSql = strSql & "2" & ","
                For intNo = 1 To 20
                    ' IIf is a function, so both of its arguments are evaluated every time, and
                    ' only the chosen one is appended. The field is read here even when it is
                    ' DBNull.
                    strSql = strSql & IIf(IsDBNull(dtTemp.Item("OPTION_FLAG" & intNo)) = True, "0", dtTemp.Item("OPTION_FLAG" & intNo)) & ","
                Next
                For intNo = 1 To 5
                    strSql = strSql & IIf(IsDBNull(dtTemp.Item("OPTION_DATA" & intNo)) = True, "0", dtTemp.Item("OPTION_DATA" & intNo)) & ","
                Next
                For intNo = 1 To 5
                    strSql = strSql & IIf(IsDBNull(dtTemp.Item("OPTION_STR" & intNo)) = True, "''", "'" & chkEscapeString(dtTemp.Item("OPTION_STR" & intNo).ToString()) & "'") & ","
                Next
                For intNo = 1 To 5
                    strSql = strSql & IIf(IsDBNull(dtTemp.Item("CONTROL_VAL" & intNo)) = True, "''", "'" & chkEscapeString(dtTemp.Item("CONTROL_VAL" & intNo).ToString()) & "'") & ","
                Next
                ' The trailing comma after the last CONTROL_VAL value is cut here and replaced by
                ' ");", in the same way as for the column list.
                strSql = strSql.Substring(0, strSql.Length - 1) & ");"
                setCommandObj(Cmd3, Nothing, strSql)
                Cmd3.ExecuteNonQuery()
            End If
            ' The reader is closed inside the Cnt > 0 branch that opened it, whether or not a row
            ' was read.
            closeDataReaderOLEDB(dtTemp)
        Else
            ' With g_RUNType 0 a fixed default row is written: flags 1 to 5 as 1,1,1,0,1, plus the
            ' export template name. Otherwise each field is read from DBConvINST.ini beside the
            ' program, where the value "ERROR" counts as missing and is replaced by 0 or ''.
            If g_RUNType = 0 Then
                ' Only seven columns are named here, so the other option columns get whatever
                ' defaults the target M_OPTION table defines. With m_COMPANYID 7 the statement
                ' ends as VALUES (7,2,1,1,1,0,1,'ExportTemplate.xls');
                strSql = "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO, OPTION_FLAG1, OPTION_FLAG2, OPTION_FLAG3, OPTION_FLAG4, OPTION_FLAG5,OPTION_STR1) VALUES ("
                strSql = strSql & m_COMPANYID & ","
                strSql = strSql & "2" & ","
                strSql = strSql & "1" & ","
                strSql = strSql & "1" & ","
                strSql = strSql & "1" & ","
                strSql = strSql & "0" & ","
                strSql = strSql & "1" & ","
                strSql = strSql & "'ExportTemplate.xls'"
                strSql = strSql & ");"
            Else
                strSql = "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO, "
                For J = 1 To 20
                    strSql = strSql & "OPTION_FLAG" & J.ToString & ", "
                Next J
                For J = 1 To 5
                    strSql = strSql & "OPTION_DATA" & J.ToString & ", "
                Next J
                For J = 1 To 5
                    strSql = strSql & "OPTION_STR" & J.ToString & ", "
                Next J
                For J = 1 To 5
                    strSql = strSql & "CONTROL_VAL" & J.ToString & ", "
                Next J
                ' This column list joins with ", " so two characters are trimmed, while the VALUES
                ' list joins with "," and loses one. For example "CONTROL_VAL5, " ends as
                ' "CONTROL_VAL5) VALUES (".
                strSql = strSql.Substring(0, strSql.Length - 2) & ") VALUES ("
                strSql = strSql & m_COMPANYID & ","
                strSql = strSql & "2" & ","
                For J = 1 To 20
                    ' Each key in the OPTION section has the same name as its column, such as
                    ' OPTION_FLAG3 or CONTROL_VAL1. Numeric fields take the INI text unquoted, so
                    ' that text has to be a valid SQL number. Text fields are quoted and escaped.
                    ' The file path is built from Application.StartupPath, so the INI file must
                    ' sit beside the running program.
                    s = GetINIValue("OPTION", "OPTION_FLAG" & J.ToString, Application.StartupPath & "\DBConvINST.ini")
                    strSql = strSql & IIf(s = "ERROR", "0", s) & ","
                Next J
                For J = 1 To 5
                    s = GetINIValue("OPTION", "OPTION_DATA" & J.ToString, Application.StartupPath & "\DBConvINST.ini")
                    strSql = strSql & IIf(s = "ERROR", "0", s) & ","
                Next J
                For J = 1 To 5
                    s = GetINIValue("OPTION", "OPTION_STR" & J.ToString, Application.StartupPath & "\DBConvINST.ini")
                    strSql = strSql & IIf(s = "ERROR", "''", "'" & chkEscapeString(s) & "'") & ","
                Next J
                For J = 1 To 5
                    s = GetINIValue("OPTION", "CONTROL_VAL" & J.ToString, Application.StartupPath & "\DBConvINST.ini")
                    strSql = strSql & IIf(s = "ERROR", "''", "'" & chkEscapeString(s) & "'") & ","
                Next J
                strSql = strSql.Substring(0, strSql.Length - 1) & ");"

            End If
            ' Both default branches leave their statement in strSql and share this one execute on
            ' the company database.
            setCommandObj(Cmd3, Nothing, strSql)
            Cmd3.ExecuteNonQuery()
        End If

        RaiseEvent Response("M_PERSON Created")

        ' The count is limited to the target company, so users of other companies in the same
        ' database do not block the copy.
        strSql = "SELECT Count(*) FROM M_PERSON WHERE COMPANY_ID=" & m_COMPANYID & ";"
        setCommandObj(Cmd3, Nothing, strSql)

        ' Users are copied only when the company has none yet, so a rerun keeps existing users.
        ' PERSON_ID is taken over from the source.
        If Cmd3.ExecuteScalar <= 0 Then
            'Insert M_PERSON
            If blnAdmin = True Then
                ' The M_PERSON and USER_Master branches build the same insert and differ only in
                ' the source table name. Rows are read in PERSON_ID order, and each one is
                ' inserted as soon as it is read, so a failure part way through leaves the earlier
                ' users in place.
                strSql = "SELECT * FROM M_PERSON ORDER BY PERSON_ID;"
                setCommandObjOLEDB(Cmd, Nothing, strSql)

                dtTemp = setDataReaderOLEDB(Cmd)
                While dtTemp.Read()
                    strSql = "INSERT INTO M_PERSON (COMPANY_ID, PERSON_ID, USER_NAME, USER_PASSWORD, USER_RANK, USER_RIGHT) "
                    strSql = strSql & "VALUES (" & m_COMPANYID.ToString & ", "
                    ' PERSON_ID is appended unquoted, as a number, so the target keeps the source
                    ' IDs. A rerun never reaches this point while the company has users, so these
                    ' IDs are not inserted twice.
                    strSql = strSql & dtTemp.Item("PERSON_ID").ToString() & ", "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("USER_NAME").ToString()) & "', "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("USER_PASSWORD").ToString()) & "', "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("USER_RANK").ToString()) & "', "
                    ' USER_RIGHT is written unquoted, as a number.
                    strSql = strSql & dtTemp.Item("USER_RIGHT") & ");"
                    setCommandObj(Cmd3, Nothing, strSql)
                    Cmd3.ExecuteNonQuery()
                End While
                closeDataReaderOLEDB(dtTemp)
            Else
                strSql = "SELECT * FROM USER_Master ORDER BY PERSON_ID;"
                setCommandObjOLEDB(Cmd, Nothing, strSql)

                dtTemp = setDataReaderOLEDB(Cmd)
                While dtTemp.Read()
                    strSql = "INSERT INTO M_PERSON (COMPANY_ID, PERSON_ID, USER_NAME, USER_PASSWORD, USER_RANK, USER_RIGHT) "
                    strSql = strSql & "VALUES (" & m_COMPANYID.ToString & ", "
                    strSql = strSql & dtTemp.Item("PERSON_ID").ToString() & ", "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("USER_NAME").ToString()) & "', "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("USER_PASSWORD").ToString()) & "', "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("USER_RANK").ToString()) & "', "
                    strSql = strSql & dtTemp.Item("USER_RIGHT") & ");"
                    setCommandObj(Cmd3, Nothing, strSql)
                    Cmd3.ExecuteNonQuery()
                End While
                closeDataReaderOLEDB(dtTemp)
            End If
        End If

        ' The progress text is sent before the copy starts, so it names the step that begins, not
        ' one that has finished.
        RaiseEvent Response("PO_Master Created ")

        'Insert PO_Master
        strSql = "SELECT * FROM po_master ORDER BY po_master_id;"
        ' If the source has no po_master table the copy is skipped. Rows keep their source
        ' po_master_id.
        setCommandObjOLEDB(Cmd, cnProv, strSql)

        ' Cmd is rebound to cnProv here instead of being given Nothing, which has the same effect.
        ' When opening the reader throws, control jumps to PO_Master_END and no PO_Master row is
        ' written.
        Try
            dtTemp = setDataReaderOLEDB(Cmd)
        Catch ex As System.Exception
            GoTo PO_Master_END
        End Try

        strIns = ""
        While dtTemp.Read()
            ' strIns caches the fixed INSERT prefix. It is built on the first row and reused for
            ' the rest. With an empty table the prefix is never built and nothing is inserted.
            If strIns = "" Then
                strIns = "INSERT INTO PO_Master (COMPANY_ID, po_master_id, po_code, po_name) "
                strIns = strIns & "VALUES ("
            End If

            strSql = strIns
            ' Each statement joins the cached prefix with the company ID, the source po_master_id
            ' and the two escaped text columns. Unlike the supplier and equipment copies, no
            ' existence check runs before this insert.
            strSql = strSql & m_COMPANYID.ToString & ", "
            strSql = strSql & dtTemp.Item("po_master_id").ToString() & ", "
            strSql = strSql & "'" & chkEscapeString(dtTemp.Item("po_code").ToString()) & "', "
            strSql = strSql & "'" & chkEscapeString(dtTemp.Item("po_name").ToString()) & "');"

            setCommandObj(Cmd3, Nothing, strSql)
            Cmd3.ExecuteNonQuery()
        End While
PO_Master_END:
        closeDataReaderOLEDB(dtTemp)

        ' Suppliers are copied only when g_SYSMODE is not 0.
        If g_SYSMODE <> 0 Then
            RaiseEvent Response("SUPPLIER_Master Created ")

            strSql = "SELECT COUNT(*) FROM SUPPLIER_Master " & _
                     "WHERE COMPANY_ID=" & m_COMPANYID & _
                     " AND (SUPPLIER_CODE='---' OR SUPPLIER_CODE='------');"
            setCommandObj(Cmd3, Nothing, strSql)

            ' A placeholder supplier '---' with SUPPLIER_ID 0 is added unless one coded '---' or
            ' '------' already exists for the company.
            If Cmd3.ExecuteScalar <= 0 Then
                strSql = "INSERT INTO SUPPLIER_Master (COMPANY_ID, SUPPLIER_ID, SUPPLIER_CODE) "
                strSql = strSql & "VALUES ("
                strSql = strSql & m_COMPANYID.ToString & ", "
                ' The placeholder takes SUPPLIER_ID 0. The MAX+1 rule below counts it, so the
                ' first supplier copied into an otherwise empty company gets ID 1.
                strSql = strSql & "0" & ","
                strSql = strSql & "'---');"

                setCommandObj(Cmd3, Nothing, strSql)
                Cmd3.ExecuteNonQuery()
            End If

            'Insert SUPPLIER_Master
            strSql = "SELECT * FROM SUPPLIER_Master ORDER BY SUPPLIER_ID;"
            ' Source suppliers are read in SUPPLIER_ID order with no company condition.
            setCommandObjOLEDB(Cmd, Nothing, strSql)

            dtTemp = setDataReaderOLEDB(Cmd)

            strIns = ""
            While dtTemp.Read()
                ' Suppliers are matched on SUPPLIER_CODE only. A code already present for the
                ' company is skipped, and the source SUPPLIER_ID is not kept.
                strSql = "SELECT Count(*) FROM SUPPLIER_Master WHERE COMPANY_ID=" & m_COMPANYID
                ' A source row coded '---' matches the placeholder written above and is therefore
                ' skipped.
                strSql = strSql & " AND SUPPLIER_CODE='" & chkEscapeString(dtTemp.Item("SUPPLIER_CODE").ToString()) & "';"

                setCommandObj(Cmd3, Nothing, strSql)

                ' When the code already exists the source row is dropped entirely. None of the
                ' existing supplier's columns are updated.
                If Cmd3.ExecuteScalar <= 0 Then
                    If strIns = "" Then
                        strIns = "INSERT INTO SUPPLIER_Master (COMPANY_ID, SUPPLIER_ID, SUPPLIER_CODE, SUPPLIER_NAME, CURRENCY, CURRENCY_RATE, COUNTRY, ADDRESS, TEL, FAX, Email, PERSON) "
                        strIns = strIns & "VALUES ("
                    End If

                    ' The new ID is the company's highest SUPPLIER_ID plus one, read again for
                    ' each row. If the highest is 12, consecutive inserts get 13, 14 and so on.
                    strSql = "SELECT MAX(SUPPLIER_ID) FROM SUPPLIER_Master " & _
                             "WHERE COMPANY_ID=" & m_COMPANYID & ";"
                    setCommandObj(Cmd3, Nothing, strSql)
                    intNo = NULLToZERO(Cmd3.ExecuteScalar) + 1

                    strSql = strIns
                    strSql = strSql & m_COMPANYID.ToString & ", "
                    strSql = strSql & intNo.ToString & ", "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("SUPPLIER_CODE").ToString()) & "', "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("SUPPLIER_NAME").ToString()) & "', "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("CURRENCY").ToString()) & "', "
                    ' CURRENCY_RATE is quoted like the text columns, whatever its source type.
                    ' Every supplier column is read with ToString and escaped in the same way.
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("CURRENCY_RATE").ToString()) & "', "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("COUNTRY").ToString()) & "', "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("ADDRESS").ToString()) & "', "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("TEL").ToString()) & "', "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("FAX").ToString()) & "', "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("Email").ToString()) & "', "
                    strSql = strSql & "'" & chkEscapeString(dtTemp.Item("PERSON").ToString()) & "'); "
                    setCommandObj(Cmd3, Nothing, strSql)
                    Cmd3.ExecuteNonQuery()
                End If
            End While
            closeDataReaderOLEDB(dtTemp)
        End If

        RaiseEvent Response("MM_EQUIPMENT Created")

        'Insert MM_EQUIPMENT
        strSql = "SELECT * FROM MM_EQUIPMENT;"
        ' Equipment masters are read from the common source with no company or ship condition.
        ' Each source row is then checked against this company's MM_EQUIPMENT.
        setCommandObjOLEDB(Cmd, Nothing, strSql)

        dtTemp = setDataReaderOLEDB(Cmd)
        strIns = ""

        Cnt = 0
        While dtTemp.Read()

            ' Equipment masters are matched on DEPT_CODE and EQUIP_CODE, and existing ones are not
            ' changed.
            strSql = "SELECT Count(*) FROM MM_EQUIPMENT WHERE COMPANY_ID=" & m_COMPANYID
            strSql = strSql & " AND DEPT_CODE='" & chkEscapeString(dtTemp.Item("DEPT_CODE").ToString())
            strSql = strSql & "' AND EQUIP_CODE='" & chkEscapeString(dtTemp.Item("EQUIP_CODE").ToString()) & "';"
            setCommandObj(Cmd3, Nothing, strSql)

            If Cmd3.ExecuteScalar <= 0 Then
                strSql = "INSERT INTO MM_EQUIPMENT (COMPANY_ID"

                ' All source columns are copied except COMPANY_ID, which is written first, and
                ' EQUIP_ID, which is left out. Names are upper-cased before comparing, so the
                ' exclusion works in any casing.
                For I = 0 To dtTemp.FieldCount - 1
                    Select Case dtTemp.GetName(I).ToString.ToUpper
                        Case "COMPANY_ID", "EQUIP_ID"
                        Case Else
                            strSql = strSql & "," & dtTemp.GetName(I)
                    End Select
                Next
                strSql = strSql & ") VALUES ("
                ' The comma after the company ID separates it from the first copied value, and J
                ' then adds ", " only before later ones. Take company 7 and source columns
                ' EQUIP_ID, DEPT_CODE and EQUIP_CODE holding 5, 'D' and 'P1'. The statement
                ' becomes INSERT INTO MM_EQUIPMENT (COMPANY_ID,DEPT_CODE,EQUIP_CODE) VALUES
                ' (7,'D', 'P1');
                strSql = strSql & m_COMPANYID.ToString & ","
                ' J counts the values already written, so the separator goes only between values.
                J = 0
                ' The value loop repeats the column loop's exclusion test, so each value lines up
                ' with the column named in the same position.
                For I = 0 To dtTemp.FieldCount - 1
                    Select Case dtTemp.GetName(I).ToString.ToUpper
                        Case "COMPANY_ID", "EQUIP_ID"
                        Case Else
                            If J > 0 Then strSql = strSql & ", "
                            ' String columns are quoted and escaped. Other NULLs become 0, and
                            ' other values are appended in their default text form.
                            Select Case dtTemp.GetFieldType(I).Name
                                Case "String"
                                    s = chkEscapeString(dtTemp.GetValue(I).ToString)
                                    strSql = strSql & "'" & s & "'"
                                Case Else
                                    If IsDBNull(dtTemp.GetValue(I)) = True Then
                                        strSql = strSql & "0"
                                    Else
                                        strSql = strSql & dtTemp.GetValue(I)
                                    End If
                            End Select
                            J = J + 1
                    End Select
                Next
                strSql = strSql & ");"
                setCommandObj(Cmd3, Nothing, strSql)
                Cmd3.ExecuteNonQuery()
            End If
            ' Cnt counts every source row, skipped or not. DoEvents every 100 rows keeps the form
            ' responsive.
            Cnt = Cnt + 1
            ' The message carries the running count, so the caller gets one Response for every
            ' source row.
            RaiseEvent Response("MM_EQUIPMENT Created " & Cnt.ToString)

            If Cnt Mod 100 = 0 Then
                Application.DoEvents()
            End If
        End While
        closeDataReaderOLEDB(dtTemp)

        '*************************************************************************
        '   CONVERSION STARTED
        '*************************************************************************
        m_BOOK = New FarPoint.Win.Spread.FpSpread
        m_TCOL = 0
        m_TROW = 0
        m_CONVF = False

        ' Without the template file the new FpSpread is left as created and the conversion goes on
        ' to the ships.
        If System.IO.File.Exists(Application.StartupPath & "\Template\EquipConv.xls") = True Then
            Dim MyStream As System.IO.FileStream
            ' The stream is opened read-only and is closed and disposed after either outcome of
            ' OpenExcel.
            MyStream = New System.IO.FileStream(Application.StartupPath & "\Template\" & "EquipConv.xls", System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ' A failed open returns False after the company tables have already been written.
            If m_BOOK.OpenExcel(MyStream, FarPoint.Excel.ExcelOpenFlags.NoFlagsSet) = False Then
                ' At this point only Cmd, cnProv, Cmd3 and cnSQL have been created, so they are
                ' the only objects released here. The per-ship objects are still Nothing.
                MyStream.Close()
                MyStream.Dispose()
                subDispose(Cmd)
                closeDatabaseOLEDB(cnProv)
                subDispose(Cmd3)
                closeDatabase(cnSQL)
                Create_SPICS_DB = False
                Exit Function
            End If
            MyStream.Close()
            MyStream.Dispose()
        End If

        'Insert M_SHIP
        Dim intADMAXC_LoopCount As Short
        Dim strShip_Code As String
        intADMAXC_LoopCount = 0
        ' Ships are processed in SHIP_NAME order. This reader stays open on Cmd through the whole
        ' loop, which is why the per-ship reads use CmdProv2 and Cmd2 instead.
        strSql = "SELECT * FROM M_SHIP ORDER BY SHIP_NAME;"
        setCommandObjOLEDB(Cmd, Nothing, strSql)

        dtTemp = setDataReaderOLEDB(Cmd)
        While dtTemp.Read()
            ' SHIP_CODE drives everything per ship: the workbook lookup, the M_SHIP checks, the
            ' input file names and the output file name. Every M_SHIP lookup below is therefore by
            ' code, not by ID.
            strShip_Code = dtTemp.Item("SHIP_CODE")

            RaiseEvent Response("M_SHIP Created [" & strShip_Code & "]")

            ' m_CONVF is reset for every ship before the scan, so a match for one ship does not
            ' carry over to the next.
            m_CONVF = False
            If m_BOOK IsNot Nothing Then
                ' Ship codes sit in row index 5, starting at column index 11 and one every 4
                ' columns, and the scan ends at the first empty cell. On a match m_TCOL moves 2 to
                ' the right: a code found at 15 leaves m_TCOL at 17 and m_CONVF True.
                m_TCOL = 11
                m_TROW = 5
                Do While m_BOOK.Sheets(0).Cells(m_TROW, m_TCOL).Value <> ""
                    If m_BOOK.Sheets(0).Cells(m_TROW, m_TCOL).Value = strShip_Code Then
                        m_CONVF = True
                        m_TCOL = m_TCOL + 2
                        Exit Do
                    Else
                        m_TCOL = m_TCOL + 4
                    End If
                Loop
            End If

            ' A start trace line is written for every ship. The end line is written only for ships
            ' that have a ship file, because a skipped ship leaves the iteration before reaching
            ' it.
            WriteTraceLog("Create_SPICS_DB : [" & strShip_Code & "] Start " & Format(Now, "yyyy/MM/dd HH:mm:ss"), Nothing)

            ' Cmd3 is still bound to cnSQL, so setting CommandText directly has the same effect as
            ' calling setCommandObj with Nothing.
            Cmd3.CommandText = "SELECT Count(*) FROM M_SHIP WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_CODE='" & chkEscapeString(strShip_Code) & "';"
            ' A ship already in M_SHIP is not updated; only a missing one is inserted.
            If Cmd3.ExecuteScalar <= 0 Then
                strSql = "INSERT INTO M_SHIP (COMPANY_ID, SHIP_NAME, SHIP_CODE, SHIP_DELIV, SHIP_TYPE, SHIP_CLASS, SHIP_FLAG, SHIP_DWT, "
                strSql = strSql & "ME_MAKER, ME_TYPE, ME_NO, ME_POWER, ME_RPM) "

                strSql = strSql & "VALUES ("
                strSql = strSql & m_COMPANYID.ToString & ", "
                strSql = strSql & "'" & chkEscapeString(dtTemp.Item("SHIP_NAME").ToString()) & "', "
                strSql = strSql & "'" & chkEscapeString(dtTemp.Item("SHIP_CODE").ToString()) & "', "
                If blnAdmin = True Then
                    ' The delivery date is formatted as yyyy/MM/dd and written as quoted text.
                    ' blnAdmin picks the source column name, SHIP_DELIV or SHIP_DELIVERY.
                    strSql = strSql & "'" & Format(dtTemp.Item("SHIP_DELIV"), "yyyy/MM/dd") & "', "
                Else
                    strSql = strSql & "'" & Format(dtTemp.Item("SHIP_DELIVERY"), "yyyy/MM/dd") & "', "
                End If
                strSql = strSql & "'" & chkEscapeString(dtTemp.Item("SHIP_TYPE").ToString()) & "', "
                strSql = strSql & "'" & chkEscapeString(dtTemp.Item("SHIP_CLASS").ToString()) & "', "
                strSql = strSql & "'" & chkEscapeString(dtTemp.Item("SHIP_FLAG").ToString()) & "', "

                ' Unlike M_OPTION, NULL numbers here are written as NULL, not 0.
                strSql = strSql & IIf(IsDBNull(dtTemp.Item("SHIP_DWT")) = True, "NULL", dtTemp.Item("SHIP_DWT")) & ", "
                strSql = strSql & "'" & chkEscapeString(dtTemp.Item("ME_MAKER").ToString()) & "', "
                strSql = strSql & "'" & chkEscapeString(dtTemp.Item("ME_TYPE").ToString()) & "', "
                strSql = strSql & "'" & chkEscapeString(dtTemp.Item("ME_NO").ToString()) & "', "

                ' ME_POWER and ME_RPM follow the SHIP_DWT rule: each is appended unquoted when
                ' present and as NULL when DBNull.
                strSql = strSql & IIf(IsDBNull(dtTemp.Item("ME_POWER")) = True, "NULL", dtTemp.Item("ME_POWER")) & ", "
                strSql = strSql & IIf(IsDBNull(dtTemp.Item("ME_RPM")) = True, "NULL", dtTemp.Item("ME_RPM")) & ");"

                Cmd3.CommandText = strSql
                Cmd3.ExecuteNonQuery()
            End If
            ' SYSTEM_FLAG2 is set for every ship in the source list, even one whose ship file is
            ' missing below.
            strSql = "UPDATE M_SHIP SET SYSTEM_FLAG2=True WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_CODE='" & chkEscapeString(strShip_Code) & "';"
            setCommandObj(Cmd3, Nothing, strSql)
            Cmd3.ExecuteNonQuery()

            ' intID is the ship's ID in the target and keys every per-ship row written below. The
            ' source SHIP_ID is used only to read equipment.
            strSql = "SELECT SHIP_ID FROM M_SHIP WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_CODE='" & chkEscapeString(strShip_Code) & "';"
            setCommandObj(Cmd3, Nothing, strSql)
            ' This lookup runs whether or not the insert above ran. An existing ship keeps its ID,
            ' and a new ship gets the ID the company database assigned it.
            intID = Cmd3.ExecuteScalar()

            ' The ship file decides the layout. SPICS_DB_ files hold separate D and E tables, read
            ' in two passes (R = 2) with DEPT_CODE written as 'D' then 'E'. SPICSC_DB_ files hold
            ' one table per kind with its own DEPT_CODE (R = 1). From here blnAdmin describes the
            ' ship file, not the common source.
            If System.IO.File.Exists(m_InPath & "\SPICS_DB_" & strShip_Code & ".mdb") = True Then
                strConn = setStrConn(m_InPath & "\SPICS_DB_" & strShip_Code & ".mdb", 0)
                blnAdmin = False
                R = 2
            ElseIf System.IO.File.Exists(m_InPath & "\SPICSC_DB_" & strShip_Code & ".mdb") Then
                strConn = setStrConn(m_InPath & "\SPICSC_DB_" & strShip_Code & ".mdb", 0)
                blnAdmin = True
                R = 1
            Else
                ' With no ship file the ship is skipped. Its M_SHIP row and SYSTEM_FLAG2 are
                ' already written, and its earlier rows in the per-ship tables are left as they
                ' were.
                Continue While
            End If

            ' The ship file is opened here and closed at the end of this ship. CmdProv2 is rebound
            ' to it, so every per-ship table read through CmdProv2 goes to this file.
            cnProv2 = openDatabaseOLEDB(strConn)
            setCommandObjOLEDB(CmdProv2, cnProv2, "")

            If g_DBType = 0 Then
                ' For Access each ship gets a fresh copy of the template, overwriting any earlier
                ' output. Otherwise all ships share SPICS_DB, so each table below is cleared by
                ' COMPANY_ID and SHIP_ID before it is refilled.
                System.IO.File.Copy(Application.StartupPath & "\Template\SPICSC_DB_xxx.mdb", m_OutPath & "\SPICSC_DB_" & strShip_Code & ".mdb", True)
                strConn = setStrConn(m_OutPath & "\SPICSC_DB_" & strShip_Code & ".mdb", 0)
            Else
                strConn = setStrConn("SPICS_DB", 1)
            End If
            ' The previous ship's output connection is closed before the next one opens, so at
            ' most one output connection is open at a time. The last one is closed after the loop.
            If cnSQL2 IsNot Nothing Then closeDatabase(cnSQL2)
            cnSQL2 = openDatabase(strConn)
            setCommandObj(CmdSQL2, cnSQL2, "")

            RaiseEvent Response("Annual_List Created [" & strShip_Code & "]")

            'Annual_List
            strSql = "DELETE FROM Annual_List WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & intID & ";"
            ' Each per-ship table is cleared for this company and ship before it is refilled, so a
            ' rerun replaces rather than adds.
            setCommandObj(CmdSQL2, Nothing, strSql)
            CmdSQL2.ExecuteNonQuery()

            ' With R = 1 a single pass reads Annual_List. With R = 2, pass 1 reads Annual_D_List
            ' and pass 2 reads Annual_E_List, and both go into the same target table.
            For I = 1 To R

                If blnAdmin = True Then
                    strSql = "SELECT * FROM Annual_List ORDER BY DEPT_CODE, Annual_L_ID;"
                Else
                    If I = 1 Then
                        strSql = "SELECT * FROM Annual_D_List ORDER BY Annual_List_ID;"
                    Else
                        strSql = "SELECT * FROM Annual_E_List ORDER BY Annual_List_ID;"
                    End If
                End If
                setCommandObjOLEDB(CmdProv2, Nothing, strSql)

                dtTemp2 = setDataReaderOLEDB(CmdProv2)
                strIns = ""

                While dtTemp2.Read()
                    If strIns = "" Then
                        ' The column list is built once per pass from the first row's schema.
                        ' COMPANY_ID, Ship_ID and DEPT_CODE are written first by hand, the source
                        ' key is dropped, and spare1 to spare6 are left out. The values from
                        ' makeINSQueryValue must match this column set and order. A source table
                        ' with no rows inserts nothing.
                        strIns = "INSERT INTO Annual_List (COMPANY_ID,SHIP_ID,DEPT_CODE"

                        For J = 0 To dtTemp2.FieldCount - 1
                            Select Case dtTemp2.GetName(J)
                                ' Unlike the MM_EQUIPMENT copy, these names are not upper-cased
                                ' before comparing, so the Case labels must be spelled exactly
                                ' like the source column names, such as Ship_ID.
                                Case "COMPANY_ID", "Ship_ID", "DEPT_CODE", "Annual_L_ID"
                                Case "spare1", "spare2", "spare3", "spare4", "spare5", "spare6"
                                Case Else
                                    strIns = strIns & "," & dtTemp2.GetName(J)
                            End Select
                        Next

                        strIns = strIns & ") VALUES ("
                    End If
                    ' Each statement starts from the cached prefix and supplies the three
                    ' hand-written columns in order: the company ID, the target ship's intID and
                    ' DEPT_CODE.
                    strSql = strIns
                    strSql = strSql & m_COMPANYID.ToString & ","
                    strSql = strSql & intID.ToString & ","
                    If blnAdmin = True Then
                        strSql = strSql & "'" & chkEscapeString(dtTemp2.Item("DEPT_CODE").ToString()) & "',"
                    Else
                        If I = 1 Then
                            strSql = strSql & "'D',"
                        Else
                            strSql = strSql & "'E',"
                        End If
                    End If
                    ' Annual_List passes False to makeINSQueryValue for both layouts. CSMD, DELIV,
                    ' ORDER and PARTS pass blnAdmin, while ImpExp_History, STORES_Master and
                    ' M_EQUIPMENT also pass False.
                    strSql = strSql & makeINSQueryValue(dtTemp2, False)
                    strSql = strSql & ");"
                    setCommandObj(CmdSQL2, Nothing, strSql)
                    CmdSQL2.ExecuteNonQuery()
                End While
                closeDataReaderOLEDB(dtTemp2)
            Next I

            RaiseEvent Response("CSMD_List/CSMD_History Created [" & strShip_Code & "]")

            'CSMD_List
            strSql = "DELETE FROM CSMD_List WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & intID & ";"
            setCommandObj(CmdSQL2, Nothing, strSql)
            CmdSQL2.ExecuteNonQuery()

            strSql = "DELETE FROM CSMD_History WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & intID & ";"
            setCommandObj(CmdSQL2, Nothing, strSql)
            CmdSQL2.ExecuteNonQuery()

            ' Each pass copies a List table and then the matching History table for the same side.
            ' With R = 2 the order is D List, D History, E List, E History.
            For I = 1 To R
                If blnAdmin = True Then
                    strSql = "SELECT * FROM CSMD_List ORDER BY DEPT_CODE, CSMD_L_ID;"
                Else
                    If I = 1 Then
                        strSql = "SELECT * FROM CSMD_D_List ORDER BY CSMD_List_ID;"
                    Else
                        strSql = "SELECT * FROM CSMD_E_List ORDER BY CSMD_List_ID;"
                    End If
                End If
                setCommandObjOLEDB(CmdProv2, Nothing, strSql)

                dtTemp2 = setDataReaderOLEDB(CmdProv2)
                strIns = ""

                While dtTemp2.Read()
                    ' strIns is reset before each table, so List and History each build their own
                    ' prefix from their own first row.
                    If strIns = "" Then
                        strIns = "INSERT INTO CSMD_List (COMPANY_ID,SHIP_ID,DEPT_CODE"

                        For J = 0 To dtTemp2.FieldCount - 1
                            Select Case dtTemp2.GetName(J)
                                Case "COMPANY_ID", "Ship_ID", "DEPT_CODE", "CSMD_L_ID"
                                Case "spare1", "spare2", "spare3", "spare4", "spare5", "spare6"

                                Case Else
                                    strIns = strIns & "," & dtTemp2.GetName(J)
                            End Select
                        Next

                        strIns = strIns & ") VALUES ("
                    End If
                    strSql = strIns
                    strSql = strSql & m_COMPANYID.ToString & ","
                    strSql = strSql & intID.ToString & ","
                    If blnAdmin = True Then
                        strSql = strSql & "'" & chkEscapeString(dtTemp2.Item("DEPT_CODE").ToString()) & "',"
                    Else
                        If I = 1 Then
                            strSql = strSql & "'D',"
                        Else
                            strSql = strSql & "'E',"
                        End If
                    End If
                    strSql = strSql & makeINSQueryValue(dtTemp2, blnAdmin)
                    strSql = strSql & ");"
                    setCommandObj(CmdSQL2, Nothing, strSql)
                    CmdSQL2.ExecuteNonQuery()
                End While
                closeDataReaderOLEDB(dtTemp2)

                ' The History reader reuses CmdProv2 and dtTemp2 only after the List reader has
                ' been closed.
                If blnAdmin = True Then
                    strSql = "SELECT * FROM CSMD_History ORDER BY DEPT_CODE, CSMD_H_ID;"
                Else
                    If I = 1 Then
                        strSql = "SELECT * FROM CSMD_D_History ORDER BY CSMD_History_ID;"
                    Else
                        strSql = "SELECT * FROM CSMD_E_History ORDER BY CSMD_History_ID;"
                    End If
                End If
                setCommandObjOLEDB(CmdProv2, Nothing, strSql)

                dtTemp2 = setDataReaderOLEDB(CmdProv2)
                strIns = ""

                While dtTemp2.Read()

                    If strIns = "" Then
                        strIns = "INSERT INTO CSMD_History (COMPANY_ID,SHIP_ID,DEPT_CODE"

                        For J = 0 To dtTemp2.FieldCount - 1
                            Select Case dtTemp2.GetName(J)
                                Case "COMPANY_ID", "Ship_ID", "DEPT_CODE", "CSMD_H_ID"
                                Case "spare1", "spare2", "spare3", "spare4", "spare5", "spare6"

                                ' MIN is a SQL function name, so Access needs it in brackets to
                                ' use it as a column; the other database type takes it bare.
                                Case "MIN"
                                    strIns = strIns & ","
                                    If g_DBType = 0 Then
                                        strIns = strIns & "[" & dtTemp2.GetName(J) & "]"
                                    Else
                                        strIns = strIns & dtTemp2.GetName(J)
                                    End If
                                Case Else
                                    strIns = strIns & "," & dtTemp2.GetName(J)
                            End Select
                        Next

                        strIns = strIns & ") VALUES ("
                    End If
                    strSql = strIns
                    strSql = strSql & m_COMPANYID.ToString & ","
                    strSql = strSql & intID.ToString & ","
                    If blnAdmin = True Then
                        strSql = strSql & "'" & chkEscapeString(dtTemp2.Item("DEPT_CODE").ToString()) & "',"
                    Else
                        If I = 1 Then
                            strSql = strSql & "'D',"
                        Else
                            strSql = strSql & "'E',"
                        End If
                    End If
                    strSql = strSql & makeINSQueryValue(dtTemp2, blnAdmin)
                    strSql = strSql & ");"
                    setCommandObj(CmdSQL2, Nothing, strSql)
                    CmdSQL2.ExecuteNonQuery()
                End While
                closeDataReaderOLEDB(dtTemp2)
            Next I

            RaiseEvent Response("DELIV_List/DELIV_History Created [" & strShip_Code & "]")

            'DELIV_List
            strSql = "DELETE FROM DELIV_List WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & intID & ";"
            setCommandObj(CmdSQL2, Nothing, strSql)
            CmdSQL2.ExecuteNonQuery()

            strSql = "DELETE FROM DELIV_History WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & intID & ";"
            setCommandObj(CmdSQL2, Nothing, strSql)
            CmdSQL2.ExecuteNonQuery()

            For I = 1 To R
                If blnAdmin = True Then
                    strSql = "SELECT * FROM DELIV_List ORDER BY DEPT_CODE, DELIV_L_ID;"
                Else
                    If I = 1 Then
                        strSql = "SELECT * FROM DELIV_D_List ORDER BY DELIV_List_ID;"
                    Else
                        strSql = "SELECT * FROM DELIV_E_List ORDER BY DELIV_List_ID;"
                    End If
                End If
                setCommandObjOLEDB(CmdProv2, Nothing, strSql)

                dtTemp2 = setDataReaderOLEDB(CmdProv2)
                strIns = ""

                While dtTemp2.Read()
                    If strIns = "" Then
                        strIns = "INSERT INTO DELIV_List (COMPANY_ID,SHIP_ID,DEPT_CODE"

                        For J = 0 To dtTemp2.FieldCount - 1
                            Select Case dtTemp2.GetName(J)
                                Case "COMPANY_ID", "Ship_ID", "DEPT_CODE", "DELIV_L_ID"
                                Case "spare1", "spare2", "spare3", "spare4", "spare5", "spare6"

                                Case Else
                                    strIns = strIns & "," & dtTemp2.GetName(J)
                            End Select
                        Next

                        strIns = strIns & ") VALUES ("
                    End If
                    strSql = strIns
                    strSql = strSql & m_COMPANYID.ToString & ","
                    strSql = strSql & intID.ToString & ","
                    If blnAdmin = True Then
                        strSql = strSql & "'" & chkEscapeString(dtTemp2.Item("DEPT_CODE").ToString()) & "',"
                    Else
                        If I = 1 Then
                            strSql = strSql & "'D',"
                        Else
                            strSql = strSql & "'E',"
                        End If
                    End If
                    strSql = strSql & makeINSQueryValue(dtTemp2, blnAdmin)
                    strSql = strSql & ");"
                    setCommandObj(CmdSQL2, Nothing, strSql)
                    CmdSQL2.ExecuteNonQuery()
                End While
                closeDataReaderOLEDB(dtTemp2)

                If blnAdmin = True Then
                    strSql = "SELECT * FROM DELIV_History ORDER BY DEPT_CODE, DELIV_H_ID;"
                Else
                    If I = 1 Then
                        strSql = "SELECT * FROM DELIV_D_History ORDER BY DELIV_History_ID;"
                    Else
                        strSql = "SELECT * FROM DELIV_E_History ORDER BY DELIV_History_ID;"
                    End If
                End If
                setCommandObjOLEDB(CmdProv2, Nothing, strSql)

                dtTemp2 = setDataReaderOLEDB(CmdProv2)
                strIns = ""

                While dtTemp2.Read()

                    If strIns = "" Then
                        strIns = "INSERT INTO DELIV_History (COMPANY_ID,SHIP_ID,DEPT_CODE"

                        For J = 0 To dtTemp2.FieldCount - 1
                            Select Case dtTemp2.GetName(J)
                                Case "COMPANY_ID", "Ship_ID", "DEPT_CODE", "DELIV_H_ID"
                                Case "spare1", "spare2", "spare3", "spare4", "spare5", "spare6"

                                Case "MIN"
                                    strIns = strIns & ","
                                    If g_DBType = 0 Then
                                        strIns = strIns & "[" & dtTemp2.GetName(J) & "]"
                                    Else
                                        strIns = strIns & dtTemp2.GetName(J)
                                    End If
                                Case Else
                                    strIns = strIns & "," & dtTemp2.GetName(J)
                            End Select
                        Next

                        strIns = strIns & ") VALUES ("
                    End If
                    strSql = strIns
                    strSql = strSql & m_COMPANYID.ToString & ","
                    strSql = strSql & intID.ToString & ","
                    If blnAdmin = True Then
                        strSql = strSql & "'" & chkEscapeString(dtTemp2.Item("DEPT_CODE").ToString()) & "',"
                    Else
                        If I = 1 Then
                            strSql = strSql & "'D',"
                        Else
                            strSql = strSql & "'E',"
                        End If
                    End If
                    strSql = strSql & makeINSQueryValue(dtTemp2, blnAdmin)
                    strSql = strSql & ");"
                    setCommandObj(CmdSQL2, Nothing, strSql)
                    CmdSQL2.ExecuteNonQuery()
                End While
                closeDataReaderOLEDB(dtTemp2)
            Next I

            RaiseEvent Response("M_EQUIPMENT Created [" & strShip_Code & "]")

            ' Equipment rows used only by this system are removed, then SPICS_USE is cleared on
            ' the rest. Rows shared with PMS (PMS_USE true) survive and get their flag set again
            ' from the source below. The delete must run before the clear, or it would find no
            ' SPICS_USE rows to remove.
            strSql = "DELETE FROM M_EQUIPMENT WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & intID & " AND SPICS_USE=TRUE AND PMS_USE=FALSE;"
            ' The delete and the clear go through Cmd3, because M_EQUIPMENT lives in the company
            ' database, not in the per-ship output.
            setCommandObj(Cmd3, Nothing, strSql)
            Cmd3.ExecuteNonQuery()

            strSql = "UPDATE M_EQUIPMENT SET SPICS_USE=FALSE WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & intID & ";"
            setCommandObj(Cmd3, Nothing, strSql)
            Cmd3.ExecuteNonQuery()

            Cnt = 0

            For I = 1 To R

                If blnAdmin = True Then
                    ' For SPICSC_ files equipment is read from the common source (cnProv),
                    ' filtered by the source ship's SHIP_ID from the open M_SHIP row, not by
                    ' intID. Cmd2 leaves Cmd, whose M_SHIP reader is still open, untouched.
                    strSql = "SELECT * FROM M_EQUIPMENT WHERE SHIP_ID=" & dtTemp.Item("SHIP_ID") & " ORDER BY DEPT_CODE, EQUIP_ID;"
                Else
                    If I = 1 Then
                        strSql = "SELECT * FROM EQUIPMENTS_D_Master WHERE SHIP_ID=" & dtTemp.Item("SHIP_ID") & " ORDER BY EQUIPMENTS_Master_ID;"
                    Else
                        strSql = "SELECT * FROM EQUIPMENTS_E_Master WHERE SHIP_ID=" & dtTemp.Item("SHIP_ID") & " ORDER BY EQUIPMENTS_Master_ID;"
                    End If
                End If

                If blnAdmin = True Then
                    ' Cmd2 is rebound on every pass. For the SPICSC_ layout it reads the common
                    ' source, and for the SPICS_ layout it reads this ship's file.
                    setCommandObjOLEDB(Cmd2, cnProv, strSql)
                Else
                    setCommandObjOLEDB(Cmd2, cnProv2, strSql)
                End If

                ' dtTemp2 reads through Cmd2, not CmdProv2, because for the SPICSC_ layout the
                ' rows come from cnProv rather than the ship file.
                dtTemp2 = setDataReaderOLEDB(Cmd2)

                strIns = ""

                While dtTemp2.Read()
                    ' The existence check runs for each source row and looks for the EQUIP_CODE
                    ' and DEPT_CODE pair within this company and this ship.
                    strSql = "SELECT COUNT(*) FROM M_EQUIPMENT "
                    strSql = strSql & "WHERE COMPANY_ID=" & m_COMPANYID.ToString & " AND SHIP_ID=" & intID.ToString & _
                             " AND EQUIP_CODE='" & chkEscapeString(dtTemp2.Item("EQUIP_CODE").ToString()) & "' AND DEPT_CODE='" & chkEscapeString(dtTemp2.Item("DEPT_CODE").ToString()) & "';"

                    setCommandObj(Cmd3, Nothing, strSql)

                    ' A match on EQUIP_CODE and DEPT_CODE for this ship only refreshes SPICS_USE,
                    ' and the other columns of the existing row are kept. The match uses the
                    ' source row's own DEPT_CODE, while an inserted row gets 'D' or 'E' when R is
                    ' 2.
                    If Cmd3.ExecuteScalar > 0 Then
                        ' The source SPICS_USE value is turned into the SQL literal TRUE or FALSE,
                        ' so it must convert to Boolean for IIf.
                        strSql = "UPDATE M_EQUIPMENT SET SPICS_USE=" & IIf(dtTemp2.Item("SPICS_USE"), "TRUE", "FALSE") & " "
                        strSql = strSql & "WHERE COMPANY_ID=" & m_COMPANYID.ToString & " AND SHIP_ID=" & intID.ToString & _
                                 " AND EQUIP_CODE='" & chkEscapeString(dtTemp2.Item("EQUIP_CODE").ToString()) & "' AND DEPT_CODE='" & chkEscapeString(dtTemp2.Item("DEPT_CODE").ToString()) & "';"

                        setCommandObj(Cmd3, Nothing, strSql)
                        Cmd3.ExecuteNonQuery()

                    Else

                        If strIns = "" Then
                            ' SPICS_USE is the fourth column written by hand, so the schema loop
                            ' leaves it out. EQUIP_ID is left out too and is not copied.
                            strIns = "INSERT INTO M_EQUIPMENT (COMPANY_ID,SHIP_ID,DEPT_CODE,SPICS_USE"

                            For J = 0 To dtTemp2.FieldCount - 1
                                Select Case dtTemp2.GetName(J)
                                    Case "COMPANY_ID", "Ship_ID", "DEPT_CODE", "SPICS_USE", "EQUIP_ID"
                                    Case "spare1", "spare2", "spare3", "spare4", "spare5", "spare6"

                                    Case Else
                                        strIns = strIns & "," & dtTemp2.GetName(J)
                                End Select
                            Next

                            strIns = strIns & ") VALUES ("
                        End If

                        strSql = strIns
                        strSql = strSql & m_COMPANYID.ToString & ","
                        strSql = strSql & intID.ToString & ","
                        If blnAdmin = True Then
                            strSql = strSql & "'" & chkEscapeString(dtTemp2.Item("DEPT_CODE").ToString()) & "',"
                        Else
                            If I = 1 Then
                                strSql = strSql & "'D',"
                            Else
                                strSql = strSql & "'E',"
                            End If
                        End If
                        ' SPICS_USE comes right after DEPT_CODE, matching its place in the prefix.
                        ' makeINSQueryValue then adds the remaining values with False.
                        strSql = strSql & IIf(dtTemp2.Item("SPICS_USE"), "TRUE", "FALSE") & ","

                        strSql = strSql & makeINSQueryValue(dtTemp2, False)
                        strSql = strSql & ");"
                        setCommandObj(Cmd3, Nothing, strSql)
                        Cmd3.ExecuteNonQuery()
                    End If
                    ' Cnt counts updated and inserted rows together. It runs on across both passes
                    ' and is reset only before the loop.
                    Cnt = Cnt + 1

                    RaiseEvent Response("M_EQUIPMENT Created [" & strShip_Code & "] " & Cnt.ToString)

                    If Cnt Mod 100 = 0 Then
                        Application.DoEvents()
                    End If

                End While
                closeDataReaderOLEDB(dtTemp2)

                ' Rows just inserted carry EQUIPMENTS_Master_ID 0 and take their own EQUIP_ID.
                ' This statement has no COMPANY_ID or SHIP_ID condition, so it touches every row
                ' in M_EQUIPMENT still at 0.
                strSql = "UPDATE M_EQUIPMENT SET EQUIPMENTS_Master_ID=EQUIP_ID WHERE EQUIPMENTS_Master_ID=0"
                setCommandObj(Cmd3, Nothing, strSql)
                ' Because this runs after each pass, rows inserted in pass 1 already have their
                ' EQUIPMENTS_Master_ID before pass 2 begins.
                Cmd3.ExecuteNonQuery()
            Next

            RaiseEvent Response("ImpExp_History Created [" & strShip_Code & "]")
            'ImpExp_History
            strSql = "DELETE FROM ImpExp_History WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & intID & ";"
            setCommandObj(CmdSQL2, Nothing, strSql)
            CmdSQL2.ExecuteNonQuery()

            ' ImpExp_History is cleared and refilled like the tables above, ordered by ImpExp_ID
            ' in both layouts.
            For I = 1 To R
                If blnAdmin = True Then
                    strSql = "SELECT * FROM ImpExp_History ORDER BY DEPT_CODE, ImpExp_ID;"
                Else
                    If I = 1 Then
                        strSql = "SELECT * FROM ImpExp_D_History ORDER BY ImpExp_ID;"
                    Else
                        strSql = "SELECT * FROM ImpExp_E_History ORDER BY ImpExp_ID;"
                    End If
                End If
                setCommandObjOLEDB(CmdProv2, Nothing, strSql)

                dtTemp2 = setDataReaderOLEDB(CmdProv2)
                strIns = ""

                While dtTemp2.Read()

                    If strIns = "" Then
                        strIns = "INSERT INTO ImpExp_History (COMPANY_ID,SHIP_ID,DEPT_CODE"

                        For J = 0 To dtTemp2.FieldCount - 1
                            Select Case dtTemp2.GetName(J)
                                Case "COMPANY_ID", "Ship_ID", "DEPT_CODE", "ImpExp_ID"
                                Case "spare1", "spare2", "spare3", "spare4", "spare5", "spare6"

                                Case Else
                                    strIns = strIns & "," & dtTemp2.GetName(J)
                            End Select
                        Next

                        strIns = strIns & ") VALUES ("
                    End If
                    strSql = strIns
                    strSql = strSql & m_COMPANYID.ToString & ","
                    strSql = strSql & intID.ToString & ","
                    If blnAdmin = True Then
                        strSql = strSql & "'" & chkEscapeString(dtTemp2.Item("DEPT_CODE").ToString()) & "',"
                    Else
                        If I = 1 Then
                            strSql = strSql & "'D',"
                        Else
                            strSql = strSql & "'E',"
                        End If
                    End If
                    ' ImpExp_History passes False to makeINSQueryValue in both layouts.
                    strSql = strSql & makeINSQueryValue(dtTemp2, False)
                    strSql = strSql & ");"
                    setCommandObj(CmdSQL2, Nothing, strSql)
                    CmdSQL2.ExecuteNonQuery()
                End While
                closeDataReaderOLEDB(dtTemp2)
            Next I

            RaiseEvent Response("ORDER_List/ORDER_History Created [" & strShip_Code & "]")

            'ORDER_List
            strSql = "DELETE FROM ORDER_List WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & intID & ";"
            ' ORDER_List and ORDER_History are both cleared before the passes, and each pass
            ' copies the List table before the History table.
            setCommandObj(CmdSQL2, Nothing, strSql)
            CmdSQL2.ExecuteNonQuery()

            strSql = "DELETE FROM ORDER_History WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & intID & ";"
            setCommandObj(CmdSQL2, Nothing, strSql)
            CmdSQL2.ExecuteNonQuery()

            For I = 1 To R
                If blnAdmin = True Then
                    strSql = "SELECT * FROM ORDER_List ORDER BY DEPT_CODE, ORDER_L_ID;"
                Else
                    If I = 1 Then
                        strSql = "SELECT * FROM ORDER_D_List ORDER BY ORDER_List_ID;"
                    Else
                        strSql = "SELECT * FROM ORDER_E_List ORDER BY ORDER_List_ID;"
                    End If
                End If
                setCommandObjOLEDB(CmdProv2, Nothing, strSql)

                dtTemp2 = setDataReaderOLEDB(CmdProv2)
                strIns = ""

                While dtTemp2.Read()
                    If strIns = "" Then
                        strIns = "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE"

                        For J = 0 To dtTemp2.FieldCount - 1
                            Select Case dtTemp2.GetName(J)
                                Case "COMPANY_ID", "Ship_ID", "DEPT_CODE", "ORDER_L_ID"
                                Case "spare1", "spare2", "spare3", "spare4", "spare5", "spare6"

                                Case Else
                                    strIns = strIns & "," & dtTemp2.GetName(J)
                            End Select
                        Next

                        strIns = strIns & ") VALUES ("
                    End If
                    strSql = strIns
                    strSql = strSql & m_COMPANYID.ToString & ","
                    strSql = strSql & intID.ToString & ","
                    If blnAdmin = True Then
                        strSql = strSql & "'" & chkEscapeString(dtTemp2.Item("DEPT_CODE").ToString()) & "',"
                    Else
                        If I = 1 Then
                            strSql = strSql & "'D',"
                        Else
                            strSql = strSql & "'E',"
                        End If
                    End If
                    strSql = strSql & makeINSQueryValue(dtTemp2, blnAdmin)
                    strSql = strSql & ");"
                    setCommandObj(CmdSQL2, Nothing, strSql)
                    CmdSQL2.ExecuteNonQuery()
                End While
                closeDataReaderOLEDB(dtTemp2)

                If blnAdmin = True Then
                    strSql = "SELECT * FROM ORDER_History ORDER BY DEPT_CODE, ORDER_H_ID;"
                Else
                    If I = 1 Then
                        strSql = "SELECT * FROM ORDER_D_History ORDER BY ORDER_History_ID;"
                    Else
                        strSql = "SELECT * FROM ORDER_E_History ORDER BY ORDER_History_ID;"
                    End If
                End If
                setCommandObjOLEDB(CmdProv2, Nothing, strSql)

                dtTemp2 = setDataReaderOLEDB(CmdProv2)
                strIns = ""

                While dtTemp2.Read()

                    If strIns = "" Then
                        strIns = "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE"

                        For J = 0 To dtTemp2.FieldCount - 1
                            Select Case dtTemp2.GetName(J)
                                Case "COMPANY_ID", "Ship_ID", "DEPT_CODE", "ORDER_H_ID"
                                Case "spare1", "spare2", "spare3", "spare4", "spare5", "spare6"

                                Case "MIN"
                                    strIns = strIns & ","
                                    If g_DBType = 0 Then
                                        strIns = strIns & "[" & dtTemp2.GetName(J) & "]"
                                    Else
                                        strIns = strIns & dtTemp2.GetName(J)
                                    End If
                                Case Else
                                    strIns = strIns & "," & dtTemp2.GetName(J)
                            End Select
                        Next

                        strIns = strIns & ") VALUES ("
                    End If
                    strSql = strIns
                    strSql = strSql & m_COMPANYID.ToString & ","
                    strSql = strSql & intID.ToString & ","
                    If blnAdmin = True Then
                        strSql = strSql & "'" & chkEscapeString(dtTemp2.Item("DEPT_CODE").ToString()) & "',"
                    Else
                        If I = 1 Then
                            strSql = strSql & "'D',"
                        Else
                            strSql = strSql & "'E',"
                        End If
                    End If
                    strSql = strSql & makeINSQueryValue(dtTemp2, blnAdmin)
                    strSql = strSql & ");"
                    setCommandObj(CmdSQL2, Nothing, strSql)
                    CmdSQL2.ExecuteNonQuery()
                End While
                closeDataReaderOLEDB(dtTemp2)
            Next I

            RaiseEvent Response("PARTS_Master Created [" & strShip_Code & "]")

            'PARTS_Master
            strSql = "DELETE FROM PARTS_Master WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & intID & ";"
            ' PARTS_Master is cleared for this company and ship. Each pass then reports a running
            ' row count, with DoEvents every 100 rows.
            setCommandObj(CmdSQL2, Nothing, strSql)
            CmdSQL2.ExecuteNonQuery()

            For I = 1 To R
                ' Unlike the equipment count, Cnt restarts for each pass here.
                Cnt = 0
                If blnAdmin = True Then
                    strSql = "SELECT * FROM PARTS_Master ORDER BY DEPT_CODE, PARTS_ID;"
                Else
                    If I = 1 Then
                        strSql = "SELECT * FROM PARTS_D_Master ORDER BY PARTS_Master_ID;"
                    Else
                        strSql = "SELECT * FROM PARTS_E_Master ORDER BY PARTS_Master_ID;"
                    End If
                End If
                setCommandObjOLEDB(CmdProv2, Nothing, strSql)

                dtTemp2 = setDataReaderOLEDB(CmdProv2)
                strIns = ""

                While dtTemp2.Read()
                    If strIns = "" Then
                        strIns = "INSERT INTO PARTS_Master (COMPANY_ID,SHIP_ID,DEPT_CODE"

                        For J = 0 To dtTemp2.FieldCount - 1
                            Select Case dtTemp2.GetName(J)
                                ' PARTS_ID is the source key that is left out. MIN is bracketed
                                ' for Access, as in the history tables.
                                Case "COMPANY_ID", "Ship_ID", "DEPT_CODE", "PARTS_ID"
                                Case "spare1", "spare2", "spare3", "spare4", "spare5", "spare6"

                                Case "MIN"
                                    strIns = strIns & ","
                                    If g_DBType = 0 Then
                                        strIns = strIns & "[" & dtTemp2.GetName(J) & "]"
                                    Else
                                        strIns = strIns & dtTemp2.GetName(J)
                                    End If
                                Case Else
                                    strIns = strIns & "," & dtTemp2.GetName(J)
                            End Select
                        Next

                        strIns = strIns & ") VALUES ("
                    End If

                    strSql = strIns
                    strSql = strSql & m_COMPANYID.ToString & ","
                    strSql = strSql & intID.ToString & ","
                    If blnAdmin = True Then
                        strSql = strSql & "'" & chkEscapeString(dtTemp2.Item("DEPT_CODE").ToString()) & "',"
                    Else
                        If I = 1 Then
                            strSql = strSql & "'D',"
                        Else
                            strSql = strSql & "'E',"
                        End If
                    End If
                    strSql = strSql & makeINSQueryValue(dtTemp2, blnAdmin)
                    strSql = strSql & ");"
                    setCommandObj(CmdSQL2, Nothing, strSql)
                    CmdSQL2.ExecuteNonQuery()

                    Cnt = Cnt + 1
                    RaiseEvent Response("PARTS_Master Created [" & strShip_Code & "] " & Cnt.ToString)

                    If Cnt Mod 100 = 0 Then
                        Application.DoEvents()
                    End If
                End While
                closeDataReaderOLEDB(dtTemp2)
            Next

            RaiseEvent Response("STORES_Master Created [" & strShip_Code & "]")

            'STORES_Master
            strSql = "DELETE FROM STORES_Master WHERE COMPANY_ID=" & m_COMPANYID & " AND SHIP_ID=" & intID & ";"
            ' STORES_Master is cleared and refilled without a progress count, passing False to
            ' makeINSQueryValue.
            setCommandObj(CmdSQL2, Nothing, strSql)
            CmdSQL2.ExecuteNonQuery()

            For I = 1 To R
                If blnAdmin = True Then
                    strSql = "SELECT * FROM STORES_Master ORDER BY DEPT_CODE, STORES_ID;"
                Else
                    If I = 1 Then
                        strSql = "SELECT * FROM STORES_D_Master ORDER BY STORES_Master_ID;"
                    Else
                        strSql = "SELECT * FROM STORES_E_Master ORDER BY STORES_Master_ID;"
                    End If
                End If
                setCommandObjOLEDB(CmdProv2, Nothing, strSql)

                dtTemp2 = setDataReaderOLEDB(CmdProv2)
                strIns = ""

                While dtTemp2.Read()
                    If strIns = "" Then
                        strIns = "INSERT INTO STORES_Master (COMPANY_ID,SHIP_ID,DEPT_CODE"

                        For J = 0 To dtTemp2.FieldCount - 1
                            Select Case dtTemp2.GetName(J)
                                Case "COMPANY_ID", "Ship_ID", "DEPT_CODE", "STORES_ID"
                                Case "spare1", "spare2", "spare3", "spare4", "spare5", "spare6"

                                Case Else
                                    strIns = strIns & "," & dtTemp2.GetName(J)
                            End Select
                        Next

                        strIns = strIns & ") VALUES ("
                    End If
                    strSql = strIns
                    strSql = strSql & m_COMPANYID.ToString & ","
                    strSql = strSql & intID.ToString & ","
                    If blnAdmin = True Then
                        strSql = strSql & "'" & chkEscapeString(dtTemp2.Item("DEPT_CODE").ToString()) & "',"
                    Else
                        If I = 1 Then
                            strSql = strSql & "'D',"
                        Else
                            strSql = strSql & "'E',"
                        End If
                    End If
                    strSql = strSql & makeINSQueryValue(dtTemp2, False)
                    strSql = strSql & ");"
                    setCommandObj(CmdSQL2, Nothing, strSql)
                    CmdSQL2.ExecuteNonQuery()
                End While
                closeDataReaderOLEDB(dtTemp2)
            Next I

            ' The ship source is closed per ship; cnSQL2 is closed and opened again for the next
            ' ship.
            closeDatabaseOLEDB(cnProv2)
            ' DoEvents after each ship lets the form process pending messages before the next ship
            ' starts.
            WriteTraceLog("Create_SPICS_DB : [" & strShip_Code & "] End " & Format(Now, "yyyy/MM/dd HH:mm:ss"), Nothing)
            Application.DoEvents()
        End While
        ' The M_SHIP reader is closed only after the last ship, since the equipment query reads
        ' SHIP_ID from its current row.
        closeDataReaderOLEDB(dtTemp)

        ' The commands on the common source and the company database are disposed before those
        ' connections are closed.
        subDispose(Cmd)
        subDispose(CmdProv2)

        closeDatabaseOLEDB(cnProv)
        subDispose(Cmd3)
        subDispose(CmdSQL2)

        closeDatabase(cnSQL2)
        closeDatabase(cnSQL)

        ' This final Response marks the end of the run for the caller.
        RaiseEvent Response("End DBConv")
        ' Returns True also when ships were skipped for lack of a ship file.
        Create_SPICS_DB = True

    End Function

End Class
