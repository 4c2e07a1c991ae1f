' Backs up and restores company data between the server databases and Access .mdb files, with SQL
' statements built as text from each source row. The backup copies .mdb templates into
' glbINIPATH\Temp. The company's master tables (M_COMPANY, M_SHIP, M_OPTION, M_PERSON) go into
' ADMAXC_DB.mdb, and each ship with SYSTEM_FLAG5 set gets its own MVRBMC_DB_<SHIP_CODE>.mdb
' holding five per-ship tables. The restore routines reverse this: restore_ADMAXC_DB_MVRBM merges
' the master tables, and the two MVRBMC routines load or relink the per-ship files by matching
' SHIP_CODE to the target's ship rows. Every routine reports progress through glbDlg's progress
' bars, and quoteColumnName and numericLiteral format the pieces of SQL that are not escaped
' strings.
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms

Module BackupRestoreFunctions

    ''' <summary>
    ''' Quotes a column name for an INSERT column list. When dbType is 0 it uses square brackets and
    ''' throws on any name that contains a bracket, since a bracket cannot be escaped there; for
    ''' example "OPTION" becomes "[OPTION]". Any other dbType uses backticks and doubles any
    ''' backtick inside, so a`b becomes `a``b`.
    ''' </summary>
    Private Function quoteColumnName(ByVal name As String, ByVal dbType As Integer) As String
        If dbType = 0 Then
            If name.IndexOfAny(New Char() {"["c, "]"c}) >= 0 Then
                Throw New ArgumentException("Invalid column name: " & name)
            End If
            Return "[" & name & "]"
        End If
        Return "`" & name.Replace("`", "``") & "`"
    End Function

    ''' <summary>
    ''' Turns a numeric or Boolean value into SQL text through CStr and throws on any other type
    ''' code, so strings and dates can never reach the SQL through this path. Nothing and DBNull
    ''' return an empty string, so callers that need 0 for a null have to check IsDBNull first.
    ''' </summary>
    Private Function numericLiteral(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then
            Return ""
        End If
        Select Case Convert.GetTypeCode(value)
            Case TypeCode.Boolean, TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, _
                 TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64, _
                 TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                Return CStr(value)
            Case Else
                Throw New ArgumentException("Invalid numeric value: " & value.ToString())
        End Select
    End Function

    ''' <summary>
    ''' Writes the backup under glbINIPATH\Temp. Each run overwrites the template copies, because
    ''' File.Copy is called with overwrite True. p_DEST_PATH is not read in this body.
    ''' </summary>
    Public Sub backupMySQL_MVRBM(ByVal p_DEST_PATH As String)

        Dim strM_Table() As String = {"M_COMPANY", "M_SHIP", "M_OPTION", "M_PERSON"}
        Dim strHeader() As String = {"Analysis_Table", _
                                     "Component_Table", _
                                     "Equipment_Table", _
                                     "InspectionD_Table", _
                                     "InspectionR_Table"}

        ' The second argument to setStrConn is 1 with a database name and 0 with an .mdb file
        ' path, and 0 is always paired with the OLE DB open calls.
        Dim _strConnADMAX_DB As String = DatabaseControl.setStrConn("admax_db", 1)
        Dim _strConnM_DB As String = DatabaseControl.setStrConn("mvrbm_db", 1)

        glbDlg.ProgressBarB.Value = 0
        glbDlg.ProgressBarB.Minimum = 0
        ' The bar starts with one step for each master table. More steps are added once the ships
        ' have been counted.
        glbDlg.ProgressBarB.Maximum = strM_Table.Length
        glbDlg.ProgressBarB.Visible = True
        glbDlg.ProgressBarB.Refresh()

        'ADMAX_DB
        Dim _objADMAX_DB As Object = Nothing
        Dim _objCommand_ADMAX_DB As Object = Nothing
        Dim _objReader_ADMAX_DB As Object = Nothing

        'M_DB
        Dim _objM_DB As Object = Nothing
        Dim _objCommand_M_DB As Object = Nothing
        Dim _objReader_M_DB As Object = Nothing

        'ADMAXC_DB
        Dim _objCMDB As Object = Nothing
        Dim _objCommand_CMDB As Object = Nothing

        Dim strSQL As String = ""

        Dim i As Int16
        'ADMAX_DB
        _objADMAX_DB = DatabaseControl.openDatabase(_strConnADMAX_DB)
        'ADMAX_DBcommand
        DatabaseControl.setCommandObj(_objCommand_ADMAX_DB, _objADMAX_DB, "")
        ' Counts the same ships that the later per-ship loop reads, so the progress total matches
        ' the steps that loop will take.
        strSQL = "SELECT Count(*) FROM M_SHIP WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SYSTEM_FLAG5=TRUE;"
        DatabaseControl.setCommandObj(_objCommand_ADMAX_DB, Nothing, strSQL)
        Dim shpCnt As Int16
        shpCnt = CShort(_objCommand_ADMAX_DB.ExecuteScalar())
        If shpCnt > 0 Then
            ' Adds one step per ship-and-table pair. For example, 3 flagged ships give 4 + 5 * 3 =
            ' 19 steps in all.
            glbDlg.ProgressBarB.Maximum += strHeader.Length * shpCnt
        End If
        'ADMAXC_DB
        System.IO.File.Copy(glbAPPPATH & "\Template\ADMAXC_DB.mdb", glbINIPATH & "\Temp\ADMAXC_DB.mdb", True)
        'ADMAXC_DB
        mdlDBPatch.AlterTableADMAXCDB(glbINIPATH & "\Temp\ADMAXC_DB.mdb")
        'ADMAXC_DBOLEDB
        _objCMDB = DatabaseControl.openDatabaseOLEDB(DatabaseControl.setStrConn(glbINIPATH & "\Temp\ADMAXC_DB.mdb", 0))
        'ADMAXC_DBcommand
        DatabaseControl.setCommandObjOLEDB(_objCommand_CMDB, _objCMDB, "")
        'SQL
        For i = 0 To strM_Table.Length - 1
            ' Every master table is filtered by the current company. The Select Case below narrows
            ' M_SHIP to flagged ships and M_OPTION to SYSTEM_NO 5, which matches what the restore
            ' reads back.
            strSQL = "SELECT * FROM " & strM_Table(i) & " "
            strSQL = strSQL & "WHERE COMPANY_ID=" & CStr(glbCompanyID)
            Select Case strM_Table(i)
                Case "M_SHIP"
                    strSQL = strSQL & " AND SYSTEM_FLAG5=TRUE;"
                Case "M_OPTION"
                    strSQL = strSQL & " AND SYSTEM_NO=5;"
                Case Else
                    strSQL = strSQL & ";"
            End Select
            'ADMAX_DBcommand
            DatabaseControl.setCommandObj(_objCommand_ADMAX_DB, Nothing, strSQL)
            ' A failure on one master table is written to the console and thrown again, so
            ' the backup stops instead of finishing without that table's rows. Finally
            ' closes the reader so the next table can reuse _objCommand_ADMAX_DB.
            Try
                'ADMAX_DBreader
                _objReader_ADMAX_DB = DatabaseControl.setDataReader(_objCommand_ADMAX_DB)
                'ADMAXC_DB
                DatabaseControl.insertDataMDB(strM_Table(i), _objReader_ADMAX_DB, _objCommand_CMDB)
            Catch ex As Exception
                ' Rethrowing leaves the ADMAX, M_DB and OLE DB connections open, because only the
                ' reader is closed in Finally.
                Console.WriteLine(ex.Message)
                Throw
            Finally
                DatabaseControl.closeDataReader(_objReader_ADMAX_DB)
            End Try
            ' Only advances after the table copied without an exception, because an exception is
            ' rethrown above.
            glbDlg.ProgressBarB.Value += 1
        Next
        'ADMAXC_DB
        DatabaseControl.closeDatabaseOLEDB(_objCMDB)
        ' The per-ship tables live in mvrbm_db, which is opened on its own connection and command.
        ' The ADMAX_DB reader below then stays open for the whole ship loop while the inner
        ' queries run through _objCommand_M_DB.
        _objM_DB = DatabaseControl.openDatabase(_strConnM_DB)
        'MVRBM_DBcommand
        DatabaseControl.setCommandObj(_objCommand_M_DB, _objM_DB, "")
        ' Uses the same filter as the count query, so the number of loop passes agrees with the
        ' progress total.
        strSQL = "SELECT * FROM M_SHIP WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SYSTEM_FLAG5=TRUE;"
        'ADMAX_DBcommand
        DatabaseControl.setCommandObj(_objCommand_ADMAX_DB, Nothing, strSQL)
        'ADMAX_DBreader
        _objReader_ADMAX_DB = DatabaseControl.setDataReader(_objCommand_ADMAX_DB)
        ' Each flagged ship gets a fresh copy of the per-ship template named by its SHIP_CODE. The
        ' copy is patched, opened, filled, and closed before the next ship, so _objCMDB only ever
        ' points at one file at a time.
        While _objReader_ADMAX_DB.Read()
            'ADMAXC_DB
            System.IO.File.Copy(glbAPPPATH & "\Template\MVRBMC_DB_xxx.mdb", glbINIPATH & "\Temp\MVRBMC_DB_" & _objReader_ADMAX_DB.Item("SHIP_CODE") & ".mdb", True)
            'ADMAXC_DB
            mdlDBPatch.AlterTableRBMCDB(glbINIPATH & "\Temp\MVRBMC_DB_" & _objReader_ADMAX_DB.Item("SHIP_CODE") & ".mdb")
            'ADMAXC_DBOLEDB
            _objCMDB = DatabaseControl.openDatabaseOLEDB(DatabaseControl.setStrConn(glbINIPATH & "\Temp\MVRBMC_DB_" & _objReader_ADMAX_DB.Item("SHIP_CODE") & ".mdb", 0))
            'ADMAXC_DBcommand
            DatabaseControl.setCommandObjOLEDB(_objCommand_CMDB, _objCMDB, "")

            'M_DBSQL
            For i = 0 To strHeader.Length - 1
                ' The five tables are filtered by both company and SHIP_ID, so each ship file only
                ' receives that ship's rows.
                strSQL = "SELECT * FROM " & strHeader(i) & " "
                ' SHIP_ID is concatenated unquoted, so it has to be numeric for the statement to
                ' parse.
                strSQL &= "WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_ID=" & _objReader_ADMAX_DB.Item("SHIP_ID") & ";"
                'M_DBcommand
                DatabaseControl.setCommandObj(_objCommand_M_DB, Nothing, strSQL)
                ' As with the master tables, a failing table is logged to the console and
                ' thrown again, so the backup stops.
                Try
                    'M_DBreader
                    _objReader_M_DB = DatabaseControl.setDataReader(_objCommand_M_DB)
                    'ADMAXC_DB
                    DatabaseControl.insertDataMDB(strHeader(i), _objReader_M_DB, _objCommand_CMDB)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                    Throw
                Finally
                    DatabaseControl.closeDataReader(_objReader_M_DB)
                End Try

                ' One step per table per ship, matching the strHeader.Length * shpCnt added
                ' earlier.
                glbDlg.ProgressBarB.Value += 1

            Next
            ' Closing each ship file inside the loop releases it before the next ship reuses
            ' _objCMDB and _objCommand_CMDB.
            DatabaseControl.closeDatabaseOLEDB(_objCMDB)

        End While

        ' Close order is the ship reader first, then the two server connections.
        DatabaseControl.closeDataReader(_objReader_ADMAX_DB)
        DatabaseControl.closeDatabase(_objM_DB)
        DatabaseControl.closeDatabase(_objADMAX_DB)

    End Sub

    ''' <summary>
    ''' ADMAXC_DBMVRBM_DB
    ''' </summary>
    ''' <returns>TRUE/FALSE </returns>
    Public Function restore_ADMAXC_DB_MVRBM(inDB As String) As Boolean

        'ADMAXC_DBOLEDB
        Dim _objADMAXC_DB As Object = Nothing
        ' Merges the backup's ADMAXC_DB.mdb (inDB followed directly by the file name, so inDB
        ' needs a trailing separator) into the live master tables under one transaction. The
        ' target is glbDBPATH\ADMAXC_DB.mdb when glbDBTYPE is 0, otherwise the ADMAX_DB server
        ' database. Returns True only after the commit; any exception rolls back, logs, shows a
        ' message, and returns False.
        Dim _strConnADMAXC_DB As String
        Dim _objCommandADMAXC_DB As Object = Nothing       'RecordSet

        'MVRBM_DB
        Dim _objMVRBM_DB As Object = Nothing
        Dim _strConnMVRBM_DB As String
        Dim _objCommandMVRBM_DB As Object = Nothing       'RecordSet
        Dim _objTrans As Object = Nothing

        Dim _objReader As Object = Nothing

        Dim _strSQL As String

        Dim i As Int16

        Dim blnSHIP_FLAG As Boolean
        Dim strCOLUMN As String
        Dim wkDataTyp As Object
        Dim wkData As String

        Dim flgRestore As Boolean = False

        'ADMAXC_DB
        _strConnADMAXC_DB = DatabaseControl.setStrConn(inDB & "ADMAXC_DB.mdb", 0)
        'ADMAXC_DB
        _objADMAXC_DB = DatabaseControl.openDatabaseOLEDB(_strConnADMAXC_DB)
        'ADMAXC_DBcmd
        DatabaseControl.setCommandObjOLEDB(_objCommandADMAXC_DB, _objADMAXC_DB, "")

        'DB
        If glbDBTYPE = 0 Then
            _strConnMVRBM_DB = DatabaseControl.setStrConn(glbDBPATH & "ADMAXC_DB.mdb", 0)
        Else
            _strConnMVRBM_DB = DatabaseControl.setStrConn("ADMAX_DB", 1)
        End If
        'MVRBM_DB
        _objMVRBM_DB = DatabaseControl.openDatabase(_strConnMVRBM_DB)
        'MVRBM_DBcmd
        DatabaseControl.setCommandObj(_objCommandMVRBM_DB, _objMVRBM_DB, "")

        ' Every write in this function goes through _objCommandMVRBM_DB, so all of it belongs to
        ' this transaction and is undone together on failure.
        _objTrans = DatabaseControl.setTransaction(_objMVRBM_DB, _objCommandMVRBM_DB)

        'ADMAXC_DB
        'MVRBM_DBM_SHIP
        glbDlg.ProgressBarR.Value = 0
        ' The three steps are M_SHIP, M_OPTION and M_PERSON. The third step is counted even when
        ' the M_PERSON copy is skipped.
        glbDlg.ProgressBarR.Minimum = 0
        'MVRBM_DBM_SHIP M_OPTION()M_PERSON()
        glbDlg.ProgressBarR.Maximum = 3

        Try
            ' Each backup ship is matched to the target by SHIP_CODE within the current company. A
            ' match only gets SYSTEM_FLAG5 set back on, and a code that is not found gets a new
            ' row.
            _strSQL = "SELECT * FROM M_SHIP ORDER BY SHIP_NAME;"

            DatabaseControl.setCommandObjOLEDB(_objCommandADMAXC_DB, Nothing, _strSQL)
            _objReader = DatabaseControl.setDataReaderOLEDB(_objCommandADMAXC_DB)
            Do While _objReader.Read()
                'CHECK
                _strSQL = "SELECT Count(*) FROM M_SHIP WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_CODE='" & chkEscapeString(_objReader.Item("SHIP_CODE").ToString(), glbDBTYPE) & "';"
                DatabaseControl.setCommandObj(_objCommandMVRBM_DB, Nothing, _strSQL)
                ' ExecuteScalar is late-bound on an Object, so the count is compared with <= 0
                ' without an explicit conversion.
                If _objCommandMVRBM_DB.ExecuteScalar() <= 0 Then
                    'INSERT
                    _strSQL = "INSERT INTO M_SHIP (COMPANY_ID"
                    ' COMPANY_ID is skipped because the column list already starts with it and the
                    ' value comes from glbCompanyID. SHIP_ID is skipped so the backup's ship ID is
                    ' not written into the target row.
                    For i = 0 To _objReader.FieldCount - 1
                        Select Case _objReader.GetName(i).ToString().ToUpper()
                            Case "COMPANY_ID", "SHIP_ID"
                            Case Else
                                _strSQL &= ","
                                _strSQL &= quoteColumnName(_objReader.GetName(i).ToString(), glbDBTYPE)
                        End Select
                    Next
                    ' The values list mirrors the column list. The company ID and its comma come
                    ' first, so blnSHIP_FLAG only adds a separator before the second copied value
                    ' onward.
                    _strSQL &= ") VALUES ("
                    _strSQL &= glbCompanyID.ToString() & ","
                    ' For example, with fields SHIP_ID, SHIP_CODE and SHIP_NAME and company 7, the
                    ' result is INSERT INTO M_SHIP (COMPANY_ID,[SHIP_CODE],[SHIP_NAME]) VALUES
                    ' (7,'A1', 'X'); when glbDBTYPE is 0.
                    blnSHIP_FLAG = False
                    For i = 0 To _objReader.FieldCount - 1
                        Select Case _objReader.GetName(i).ToString().ToUpper()
                            Case "COMPANY_ID", "SHIP_ID"
                            Case Else
                                If blnSHIP_FLAG Then
                                    _strSQL &= ", "
                                End If
                                ' The .NET type name picks the literal form. A null string becomes
                                ' '' because DBNull.ToString() is empty, a null date becomes NULL,
                                ' and a null of any other type becomes 0.
                                wkDataTyp = _objReader.GetFieldType(i).Name
                                If wkDataTyp = "String" Then
                                    wkData = chkEscapeString(_objReader.GetValue(i).ToString(), glbDBTYPE)
                                    _strSQL &= "'" & wkData & "'"
                                ElseIf wkDataTyp = "DateTime" Then
                                    ' Dates are written as yyyy/MM/dd HH:mm:ss, wrapped in # when
                                    ' glbDBTYPE is 0 and in quotes otherwise.
                                    If IsDBNull(_objReader.GetValue(i)) Then
                                        _strSQL &= "NULL"
                                    ElseIf glbDBTYPE = 0 Then
                                        _strSQL &= "#" & Format(_objReader.GetValue(i), "yyyy/MM/dd HH:mm:ss") & "#"
                                    Else
                                        _strSQL &= "'" & Format(_objReader.GetValue(i), "yyyy/MM/dd HH:mm:ss") & "'"
                                    End If
                                Else
                                    ' Any field type other than String or DateTime goes through
                                    ' numericLiteral, which throws for unsupported types and so
                                    ' ends the restore with a rollback.
                                    If IsDBNull(_objReader.GetValue(i)) Then
                                        _strSQL &= "0"
                                    Else
                                        _strSQL &= numericLiteral(_objReader.GetValue(i))
                                    End If
                                End If
                                blnSHIP_FLAG = True
                        End Select
                    Next
                    _strSQL &= ");"
                Else
                    'UPDATE
                    _strSQL = "UPDATE M_SHIP SET SYSTEM_FLAG5=True WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_CODE='" & chkEscapeString(_objReader.Item("SHIP_CODE").ToString(), glbDBTYPE) & "';"
                End If
                ' Both the INSERT and the UPDATE go out here on the target command, while the OLE
                ' DB reader keeps reading the backup on its own connection.
                DatabaseControl.setCommandObj(_objCommandMVRBM_DB, Nothing, _strSQL)
                _objCommandMVRBM_DB.ExecuteNonQuery()
            Loop
            DatabaseControl.closeDataReaderOLEDB(_objReader)
            glbDlg.ProgressBarR.Value += 1

            ' M_OPTION is replaced rather than merged: the company's SYSTEM_NO 5 row is deleted
            ' first, then at most one backup row is inserted, because the code uses If Read rather
            ' than a loop.
            _strSQL = "DELETE FROM M_OPTION WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SYSTEM_NO=5;"
            DatabaseControl.setCommandObj(_objCommandMVRBM_DB, Nothing, _strSQL)
            _objCommandMVRBM_DB.ExecuteNonQuery()
            ''INSERT
            _strSQL = "SELECT * FROM M_OPTION WHERE SYSTEM_NO=5;"
            DatabaseControl.setCommandObjOLEDB(_objCommandADMAXC_DB, Nothing, _strSQL)
            _objReader = DatabaseControl.setDataReaderOLEDB(_objCommandADMAXC_DB)
            If _objReader.Read Then
                ' Lists 2 fixed columns plus 20 flag, 5 data, 5 string and 5 control columns, 37
                ' in all. Every name ends with a comma, which the Substring call then trims from
                ' the last one.
                _strSQL = "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO, "
                For i = 1 To 20
                    strCOLUMN = "OPTION_FLAG" & CStr(i)
                    _strSQL &= strCOLUMN & ","
                Next
                For i = 1 To 5
                    strCOLUMN = "OPTION_DATA" & CStr(i)
                    _strSQL &= strCOLUMN & ","
                Next
                For i = 1 To 5
                    strCOLUMN = "OPTION_STR" & CStr(i)
                    _strSQL &= strCOLUMN & ","
                Next
                For i = 1 To 5
                    strCOLUMN = "CONTROL_VAL" & CStr(i)
                    _strSQL &= strCOLUMN & ","
                Next
                _strSQL = _strSQL.Substring(0, _strSQL.Length - 1) & ") VALUES ("

                _strSQL &= CStr(glbCompanyID) & ","
                _strSQL &= "5,"
                For i = 1 To 20
                    strCOLUMN = "OPTION_FLAG" & CStr(i)
                    ' IIf evaluates both branches, so numericLiteral also runs on a DBNull value.
                    ' It returns "" there, which is discarded in favour of "0".
                    _strSQL &= IIf(IsDBNull(_objReader.Item(strCOLUMN)), "0", numericLiteral(_objReader.Item(strCOLUMN))) & ","
                Next
                For i = 1 To 5
                    strCOLUMN = "OPTION_DATA" & CStr(i)
                    _strSQL &= IIf(IsDBNull(_objReader.Item(strCOLUMN)), "0", numericLiteral(_objReader.Item(strCOLUMN))) & ","
                Next
                For i = 1 To 5
                    strCOLUMN = "OPTION_STR" & CStr(i)
                    ' String and control columns are escaped and quoted, and a null becomes the
                    ' empty string literal.
                    _strSQL &= IIf(IsDBNull(_objReader.Item(strCOLUMN)), "''", "'" & chkEscapeString(_objReader.Item(strCOLUMN).ToString(), glbDBTYPE) & "'") & ","
                Next
                For i = 1 To 5
                    strCOLUMN = "CONTROL_VAL" & CStr(i)
                    _strSQL &= IIf(IsDBNull(_objReader.Item(strCOLUMN)), "''", "'" & chkEscapeString(_objReader.Item(strCOLUMN).ToString(), glbDBTYPE) & "'") & ","
                Next
                _strSQL = _strSQL.Substring(0, _strSQL.Length - 1) & ");"

                DatabaseControl.setCommandObj(_objCommandMVRBM_DB, Nothing, _strSQL)
                _objCommandMVRBM_DB.ExecuteNonQuery()
            End If
            DatabaseControl.closeDataReaderOLEDB(_objReader)
            glbDlg.ProgressBarR.Value += 1

            ' The M_PERSON step only runs when checkSYSTEM_USE returns False for system 5. In that
            ' case the company's people are replaced as a whole, with a delete and then one insert
            ' per backup row.
            If Not DatabaseControl.checkSYSTEM_USE(_objCommandMVRBM_DB, glbDBTYPE, 5) Then
                'MVRBM_DBM_PERSON
                _strSQL = "DELETE FROM M_PERSON WHERE COMPANY_ID=" & CStr(glbCompanyID) & ";"
                DatabaseControl.setCommandObj(_objCommandMVRBM_DB, Nothing, _strSQL)
                _objCommandMVRBM_DB.ExecuteNonQuery()
                'ADMAXC_DB
                'MVRBM_DBM_PERSON
                _strSQL = "SELECT * FROM M_PERSON ORDER BY PERSON_ID"
                DatabaseControl.setCommandObjOLEDB(_objCommandADMAXC_DB, Nothing, _strSQL)
                _objReader = DatabaseControl.setDataReaderOLEDB(_objCommandADMAXC_DB)
                Do While _objReader.Read()
                    ' PERSON_ID is copied from the backup, unlike SHIP_ID, so person IDs keep
                    ' their values. USER_RIGHT and PERSON_ID go through numericLiteral, which
                    ' turns a null into an empty value in the SQL.
                    _strSQL = "INSERT INTO M_PERSON (COMPANY_ID, PERSON_ID, USER_NAME, USER_PASSWORD, USER_RANK, USER_RIGHT) "
                    _strSQL &= "VALUES (" & glbCompanyID.ToString() & ", "
                    _strSQL &= numericLiteral(_objReader.Item("PERSON_ID")) & ", "
                    _strSQL &= "'" & chkEscapeString(_objReader.Item("USER_NAME").ToString(), glbDBTYPE) & "', "
                    _strSQL &= "'" & chkEscapeString(_objReader.Item("USER_PASSWORD").ToString(), glbDBTYPE) & "', "
                    _strSQL &= "'" & chkEscapeString(_objReader.Item("USER_RANK").ToString(), glbDBTYPE) & "', "
                    _strSQL &= numericLiteral(_objReader.Item("USER_RIGHT")) & ");"
                    'ADMAXC_DB
                    'MVRBM_DBM_PERSON
                    ''INSERT
                    DatabaseControl.setCommandObj(_objCommandMVRBM_DB, Nothing, _strSQL)
                    _objCommandMVRBM_DB.ExecuteNonQuery()
                Loop
                'ADMAXC_DB
                DatabaseControl.closeDataReaderOLEDB(_objReader)
            End If

            glbDlg.ProgressBarR.Value += 1

            ' The commit comes only after all three tables are written, so a failure at any step
            ' leaves the target unchanged.
            _objTrans.Commit()
            flgRestore = True
        Catch ex As Exception
            ' The rollback runs before the message box, so the data has already been restored to
            ' its earlier state while the user reads the error.
            _objTrans.RollBack()
            flgRestore = False
            WriteTraceLog("mdlfuncMVRBM -> restore_ADMAXC_DB_MVRBM() " & ex.ToString, Nothing)
            glbMSG = "SYSTEM Error !! " & vbCrLf & ex.Message
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
        Finally
            ' _objReader holds the last reader opened, which may already have been closed in the
            ' Try block. The connections are released whether the restore committed or not.
            If Not _objReader Is Nothing Then
                DatabaseControl.closeDataReaderOLEDB(_objReader)
            End If
            subDispose(_objCommandADMAXC_DB)
            DatabaseControl.closeDatabaseOLEDB(_objADMAXC_DB)
            subDispose(_objCommandMVRBM_DB)
            DatabaseControl.closeDatabase(_objMVRBM_DB)
        End Try

        Return flgRestore

    End Function

    ''' <summary>
    ''' Installs the backed-up ship files into glbDBPATH and relinks them to the ships in
    ''' glbDBPATH\ADMAXC_DB.mdb, which is the Access target that restore_ADMAXC_DB_MVRBM writes when
    ''' glbDBTYPE is 0. The files are moved, not copied, so they leave inDB. There is no transaction
    ''' here, and each update takes effect as it runs.
    ''' </summary>
    Public Sub restore_MVRBMC_DB_MVRBM(inDB As String)

        Dim di As IO.DirectoryInfo = New IO.DirectoryInfo(inDB)
        Dim flist As IO.FileInfo

        'MVRBMC_DB_xx.mdb
        Call subDeleteFile(glbDBPATH, "MVRBMC_DB*.mdb")

        glbDlg.ProgressBarR.Value = 0
        glbDlg.ProgressBarR.Minimum = 0
        ' The total counts every .mdb file, including ADMAXC_DB.mdb, and the loop below advances
        ' once for each file, so the bar ends full.
        glbDlg.ProgressBarR.Maximum = di.GetFiles("*.mdb").Count

        'ADMAXC_DB
        '==================================================================================================================================
        For Each flist In di.GetFiles("*.mdb")
            ' All files except ADMAXC_DB.mdb are moved. The MVRBMC_DB*.mdb files deleted above
            ' clear those names first, because File.Move throws when the destination file already
            ' exists.
            If flist.Name <> "ADMAXC_DB.mdb" Then
                'ADMAXC_DB
                System.IO.File.Move(flist.FullName, glbDBPATH & flist.Name)
            End If
            glbDlg.ProgressBarR.Value += 1
        Next

        'M_DB
        Dim strHeader() As String = {"Analysis_Table", _
                             "Component_Table", _
                             "Equipment_Table", _
                             "InspectionD_Table", _
                             "InspectionR_Table"}

        'ADMAXC_DB
        Dim _objADMAXCDB As Object = Nothing
        ' Holds the connection string for the Access copy of the master data, whose M_SHIP rows
        ' decide which moved files get linked.
        Dim _strADMAXCDB As String
        Dim _objCommanADMAXCDB As Object = Nothing

        Dim _objM_DB As Object = Nothing
        Dim _strAttachM_DB As String
        Dim _objCommanM_DB As Object = Nothing

        Dim _dtShips As Object = Nothing

        Dim _strSQL As String = ""

        Dim i, j As Int16

        'ACCESS_DB_PATH/ADMAXC_DB.mdb
        _strADMAXCDB = DatabaseControl.setStrConn(glbDBPATH & "ADMAXC_DB.mdb", 0)

        'ADMAX_DB
        _objADMAXCDB = DatabaseControl.openDatabaseOLEDB(_strADMAXCDB)

        'ADMAX_DBcmd
        DatabaseControl.setCommandObjOLEDB(_objCommanADMAXCDB, _objADMAXCDB, "")
        ' Only the company's flagged ships are read, in SHIP_CODE order. They are loaded into a
        ' data table, so the same command can run updates while the rows are walked.
        _strSQL = "SELECT * FROM M_SHIP WHERE Company_ID=" & CStr(glbCompanyID) & " AND SYSTEM_FLAG5=TRUE ORDER BY SHIP_CODE;"
        'ADMAX_DBSHIPID
        DatabaseControl.setCommandObjOLEDB(_objCommanADMAXCDB, Nothing, _strSQL)
        'ADMAX_DBdatatable
        DatabaseControl.setDataAdapterOLEDB(_objCommanADMAXCDB, _dtShips)
        For i = 0 To _dtShips.Rows().Count() - 1

            ' The file name is built from SHIP_CODE, the same key the backup used when it named
            ' the file.
            _strAttachM_DB = glbDBPATH & "MVRBMC_DB_" & _dtShips.Rows(i).Item("SHIP_CODE") & ".mdb"
            'MVRBM_DB
            If Not System.IO.File.Exists(_strAttachM_DB) Then

                ' A flagged ship with no matching file is unflagged, so the data no longer claims
                ' per-ship data it does not have.
                _strSQL = "UPDATE M_SHIP SET SYSTEM_FLAG5=FALSE WHERE Company_ID=" & CStr(glbCompanyID) & " AND SHIP_ID="
                _strSQL &= _dtShips.Rows(i).Item("SHIP_ID") & ";"
                'SQL
                DatabaseControl.setCommandObjOLEDB(_objCommanADMAXCDB, Nothing, _strSQL)
                _objCommanADMAXCDB.ExecuteNonQuery()

            Else

                ' Recomputes the same path as above before opening the file.
                _strAttachM_DB = glbDBPATH & "MVRBMC_DB_" & _dtShips.Rows(i).Item("SHIP_CODE") & ".mdb"
                ' DBDB
                _objM_DB = DatabaseControl.openDatabaseOLEDB(DatabaseControl.setStrConn(_strAttachM_DB, 0))

                DatabaseControl.setCommandObjOLEDB(_objCommanM_DB, _objM_DB, "")

                'ADMAXC_DB
                For j = 0 To strHeader.Count() - 1
                    'M_DB
                    _strSQL = "UPDATE " & strHeader(j) & " SET Company_ID=" & CStr(glbCompanyID) & ", SHIP_ID="
                    ' The UPDATE has no WHERE clause, so every row in the table is set to the
                    ' current company and to this ship's SHIP_ID in the target. That re-keys data
                    ' whose IDs came from the backup's source system.
                    _strSQL &= _dtShips.Rows(i).Item("SHIP_ID") & ";"
                    'DB
                    DatabaseControl.setCommandObjOLEDB(_objCommanM_DB, Nothing, _strSQL)
                    _objCommanM_DB.ExecuteNonQuery()
                Next

                ' Each ship file's command and connection are released before the next ship, and
                ' _objCommanM_DB is set up again on the next file.
                subDispose(_objCommanM_DB)

                'ADMAXC_DB
                DatabaseControl.closeDatabaseOLEDB(_objM_DB)

            End If
        Next

        ''ADMAXC_DBM_SHIP
        DatabaseControl.deleteM_SHIP(_objCommanADMAXCDB, 0)

        ' The master command is kept until after deleteM_SHIP, because that call uses it.
        subDispose(_objCommanADMAXCDB)

        DatabaseControl.closeDatabaseOLEDB(_objADMAXCDB)

    End Sub

    ''' <summary>
    ''' ADMAXC_DBMVRBMC_DB MySQL
    ''' </summary>
    ''' <returns>TRUE=/FALSE=</returns>
    Public Function restoreMySQL_MVRBMC_DB_MVRBM(inDB As String) As Boolean

        ' Loads the per-ship files from inDB into the MVRBM_DB server database under one
        ' transaction, with the ship list taken from ADMAX_DB. For each flagged ship, the ship's
        ' old rows are deleted first. Its file's rows are then inserted with the current company
        ' and the target's SHIP_ID. Returns True after the commit, or False after a rollback and
        ' an error message.
        Dim strHeader() As String = {"Analysis_Table", _
                                     "Component_Table", _
                                     "Equipment_Table", _
                                     "InspectionD_Table", _
                                     "InspectionR_Table"}

        'MVRBM_DB
        Dim _objMVRBM_DB As Object = Nothing
        ' The connection string is reused: first for ADMAX_DB, which supplies the ship list, then
        ' for MVRBM_DB, which receives the rows.
        Dim _strConnM_DB As String
        Dim _objCommandM_DB As Object = Nothing
        Dim _objCommandMVRBMC_DB As Object = Nothing
        Dim _dtShips As Object = Nothing
        Dim _objMVRBMC_DB As Object = Nothing
        Dim _objMDB As Object = Nothing
        Dim _objCommand As Object = Nothing
        Dim _objReader As Object = Nothing
        Dim _strSQL As String = ""
        Dim _strESCAPE As String = ""
        Dim i, j As Int16
        Dim _objTrans As Object = Nothing

        Dim flgRestore As Boolean = False

        'MVRBM_DB
        _strConnM_DB = DatabaseControl.setStrConn("ADMAX_DB", 1)
        'MVRBM_DB
        _objMVRBM_DB = DatabaseControl.openDatabase(_strConnM_DB)
        'MVRBM_DBcmd
        DatabaseControl.setCommandObj(_objCommandM_DB, _objMVRBM_DB, "")
        'MVRBMC_DB
        _strConnM_DB = DatabaseControl.setStrConn("MVRBM_DB", 1)
        'MVRBMC_DB
        _objMVRBMC_DB = DatabaseControl.openDatabase(_strConnM_DB)
        'MVRBMC_DBcmd
        DatabaseControl.setCommandObj(_objCommandMVRBMC_DB, _objMVRBMC_DB, "")
        ' Only the MVRBM_DB connection is in the transaction. Updates through _objCommandM_DB on
        ' ADMAX_DB are not undone by a rollback.
        _objTrans = DatabaseControl.setTransaction(_objMVRBMC_DB, _objCommandMVRBMC_DB)
        glbDlg.ProgressBarR.Value = 0
        glbDlg.ProgressBarR.Minimum = 0
        ' The bar tracks the five tables of the ship being loaded. It is reset to 0 for each ship
        ' and after each ship.
        glbDlg.ProgressBarR.Maximum = strHeader.Length

        Try
            'ADMAXC_DBM_SHIP
            _strSQL = "SELECT * FROM M_SHIP WHERE Company_ID=" & CStr(glbCompanyID) & " AND SYSTEM_FLAG5=TRUE ORDER BY SHIP_CODE;"
            'ADMAX_DBcommand
            DatabaseControl.setCommandObj(_objCommandM_DB, Nothing, _strSQL)
            ' The ship list is read into a data table first, so _objCommandM_DB is free for the
            ' SYSTEM_FLAG5 updates inside the loop.
            DatabaseControl.setDataAdapter(_objCommandM_DB, _dtShips)
            For i = 0 To _dtShips.Rows().Count() - 1
                ' Deletion comes before the file check, so a flagged ship's existing rows are
                ' removed even when no backup file exists for it.
                For j = 0 To strHeader.Length - 1
                    'MVRBMC_DBM_SHIP
                    _strSQL = "DELETE FROM " & strHeader(j) & " WHERE Company_ID=" & CStr(glbCompanyID) & " AND SHIP_ID="
                    _strSQL &= _dtShips.Rows(i).Item("SHIP_ID") & ";"
                    DatabaseControl.setCommandObj(_objCommandMVRBMC_DB, Nothing, _strSQL)
                    _objCommandMVRBMC_DB.ExecuteNonQuery()
                Next

                ' The file name uses SHIP_CODE, so a ship is matched between ADMAX_DB and the
                ' backup by code, not by ID.
                If Not System.IO.File.Exists(inDB & "MVRBMC_DB_" & _dtShips.Rows(i).Item("SHIP_CODE") & ".mdb") Then
                    'MVRBM_DBM_SHIP
                    _strSQL = "UPDATE M_SHIP SET SYSTEM_FLAG5=FALSE WHERE Company_ID=" & CStr(glbCompanyID) & " AND SHIP_ID="
                    _strSQL &= _dtShips.Rows(i).Item("SHIP_ID") & ";"
                    ' Runs on the ADMAX_DB connection, outside _objTrans, so the unflagging stays
                    ' in place even if a later ship fails.
                    DatabaseControl.setCommandObj(_objCommandM_DB, Nothing, _strSQL)
                    _objCommandM_DB.ExecuteNonQuery()
                Else
                    'MVRBMC_DB
                    _objMDB = DatabaseControl.openDatabaseOLEDB(DatabaseControl.setStrConn(inDB & "MVRBMC_DB_" & _dtShips.Rows(i).Item("SHIP_CODE") & ".mdb", 0))
                    'MVRBMC_DBcmd
                    DatabaseControl.setCommandObjOLEDB(_objCommand, _objMDB, "")

                    'MVRBMC_DB
                    glbDlg.ProgressBarR.Value = 0

                    ' lblCountR shows the running number of rows inserted for the current table
                    ' and is cleared after each table.
                    For j = 0 To strHeader.Length - 1
                        'MVRBMC_DBM_SHIP
                        glbDlg.lblCountR.Text = "0"
                        glbDlg.lblCountR.Refresh()

                        ' Every row in the ship's file is copied; the file holds only that ship's
                        ' rows, and the IDs are set from the ADMAX_DB ship row below.
                        _strSQL = "SELECT * FROM " & strHeader(j) & ";"

                        'MVRBMC_DBSQL
                        DatabaseControl.setCommandObjOLEDB(_objCommand, Nothing, _strSQL)
                        'MVRBMC_DBreader
                        _objReader = DatabaseControl.setDataReaderOLEDB(_objCommand)
                        ' Builds one INSERT per source row. _flgFirst is declared inside the loop,
                        ' so it starts False for each row, and the separator logic matches the
                        ' restore of M_SHIP.
                        Do While _objReader.Read()
                            Dim _flgFirst As Boolean = False
                            Dim dataTyp As Object
                            'MVRBMC_DB 
                            _strSQL = "INSERT INTO " & strHeader(j) & " (COMPANY_ID,SHIP_ID"
                            For k As Int16 = 0 To _objReader.FieldCount - 1
                                Select Case _objReader.GetName(k).ToString().ToUpper()
                                    ' Company and ship IDs come from glbCompanyID and the ADMAX_DB
                                    ' row, and the table's own ID columns are left out. This
                                    ' mirrors the skip list in the value loop, so the column count
                                    ' and value count stay equal.
                                    Case "COMPANY_ID", "SHIP_ID", "ANALYSIS_ID", "COMP_ID", "EQUIP_ID", "INSPECTIOND_ID", "INSPECTIONR_ID"
                                    Case Else
                                        _strSQL &= ","
                                        _strSQL &= quoteColumnName(_objReader.GetName(k).ToString(), 1)
                                End Select
                            Next
                            _strSQL &= ") VALUES ("
                            _strSQL &= glbCompanyID.ToString() & ","
                            ' The values start with the company ID and the target ship's SHIP_ID,
                            ' matching the column list that begins with COMPANY_ID,SHIP_ID.
                            _strSQL &= _dtShips.Rows(i).Item("SHIP_ID").ToString() & ","

                            For k As Int16 = 0 To _objReader.FieldCount - 1
                                Select Case _objReader.GetName(k).ToString().ToUpper()
                                    Case "COMPANY_ID", "SHIP_ID", "ANALYSIS_ID", "COMP_ID", "EQUIP_ID", "INSPECTIOND_ID", "INSPECTIONR_ID"
                                    Case Else
                                        If _flgFirst Then
                                            _strSQL &= ", "
                                        End If

                                        ' The literal rules are the same as for M_SHIP, with the
                                        ' dbType fixed at 1, so dates are always quoted and never
                                        ' written between #.
                                        dataTyp = _objReader.GetFieldType(k).Name
                                        If dataTyp = "String" Then
                                            _strESCAPE = chkEscapeString(_objReader.GetValue(k).ToString(), 1)
                                            _strSQL &= "'" & _strESCAPE & "'"
                                        ElseIf dataTyp = "DateTime" Then
                                            If IsDBNull(_objReader.GetValue(k)) Then
                                                _strSQL &= "NULL"
                                            Else
                                                _strSQL &= "'" & Format(_objReader.GetValue(k), "yyyy/MM/dd HH:mm:ss") & "'"
                                            End If
                                        Else
                                            If IsDBNull(_objReader.GetValue(k)) Then
                                                _strSQL &= "0"
                                            Else
                                                _strSQL &= numericLiteral(_objReader.GetValue(k))
                                            End If
                                        End If
                                        _flgFirst = True
                                End Select
                            Next
                            _strSQL &= ");"

                            ' Each insert runs on the transaction's command, so every ship's rows
                            ' are committed or rolled back together.
                            DatabaseControl.setCommandObj(_objCommandMVRBMC_DB, Nothing, _strSQL)
                            _objCommandMVRBMC_DB.ExecuteNonQuery()

                            ' Adds one to the displayed count by parsing the label's text as a
                            ' number, which is why it is set to "0" before each table.
                            glbDlg.lblCountR.Text = CStr(CDbl(glbDlg.lblCountR.Text) + 1)
                            glbDlg.lblCountR.Refresh()
                        Loop
                        'MVRBMC_DBreader
                        DatabaseControl.closeDataReaderOLEDB(_objReader)

                        'MVRBMC_DBM_SHIP
                        glbDlg.lblCountR.Text = ""
                        glbDlg.lblCountR.Refresh()
                        ' One step per table, up to the five set as Maximum, before the reset for
                        ' the next ship.
                        glbDlg.ProgressBarR.Value += 1
                    Next

                    'MVRBMC_DBcmd
                    subDispose(_objCommand)
                    'MVRBMC_DB
                    DatabaseControl.closeDatabaseOLEDB(_objMDB)

                    'MVRBMC_DB
                    glbDlg.ProgressBarR.Value = 0
                End If

            Next
            ' The commit comes after every ship is processed. deleteM_SHIP then runs on the
            ' ADMAX_DB command, outside the transaction.
            _objTrans.Commit()
            'MVRBMC_DB
            subDispose(_objCommandMVRBMC_DB)
            'MVRBMC_DB
            DatabaseControl.closeDatabase(_objMVRBMC_DB)
            'ADMAXC_DBM_SHIP
            DatabaseControl.deleteM_SHIP(_objCommandM_DB, 1)

            flgRestore = True
        Catch ex As Exception
            ' The rollback undoes only the MVRBM_DB deletes and inserts. The SYSTEM_FLAG5 updates
            ' made through ADMAX_DB stay.
            _objTrans.RollBack()
            flgRestore = False
            WriteTraceLog("mdlfuncMVRBM -> restore_MVRBMC_DB_MVRBM() " & ex.ToString, Nothing)
            glbMSG = "SYSTEM Error !! " & vbCrLf & ex.Message
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
        Finally
            If Not _objMDB Is Nothing Then
                subDispose(_objCommand)
                DatabaseControl.closeDatabaseOLEDB(_objMDB)
            End If
            If Not _objMVRBMC_DB Is Nothing Then
                subDispose(_objCommandMVRBMC_DB)
                DatabaseControl.closeDatabase(_objMVRBMC_DB)
            End If
            subDispose(_objCommandM_DB)
            DatabaseControl.closeDatabase(_objMVRBM_DB)
        End Try

        Return flgRestore

    End Function

End Module
