Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' Copies PMS data between the MySQL databases and Access .mdb files, in both directions, and
''' reports progress on the shared glbDlg dialog. The backup fills a company-wide ADMAXC_DB.mdb and
''' one PMSC_DB_&lt;SHIP_CODE&gt;.mdb per ship, each from a template copy, and filters all its MySQL
''' queries by glbCompanyID. restore_ADMAXC_DB_PMS merges ships, options, conversions, persons, SMS
''' and equipment from a backup ADMAXC_DB.mdb into the master inside one transaction. It also sets
''' SYSTEM_FLAG1 on every restored ship, which is the flag the two ship-table restores later select
''' ships by. The ship-table restores then match ships by SHIP_CODE and rewrite COMPANY_ID and
''' SHIP_ID to the target's values. Throughout, T_IMPORTLOG and W_OVERDUE_RATE are keyed by
''' SHIP_CODE and the other ship tables by SHIP_ID.
''' </summary>
Module mdlfuncPMS

    ''' <summary>
    ''' MySQLのデータをバックアップ用のmdbにコピーする
    ''' </summary>
    ''' <param name="p_DEST_PATH">コピー先のPATH</param>
    ''' <param name="p_FastMode">　0：SAFE Backup,　1：FAST Backup　</param>
    Public Sub backupMySQL_PMS(p_DEST_PATH As String, Optional ByVal p_FastMode As Integer = 0)

        ' Company-wide tables copied once into ADMAXC_DB.mdb. Each one takes one step on
        ' ProgressBarB, so adding a table here also raises the bar's starting maximum.
        Dim L_ARTICLE_admax() As String = New String() {"M_COMPANY", "M_SHIP", "MM_EQUIPMENT", "M_EQUIPMENT", _
                                                        "M_OPTION", "M_SMS", "M_PERSON", "M_EQUIP_CONV"}

        ' Ship-level tables copied into every ship's PMSC_DB file. W_OVERDUE_RATE and T_IMPORTLOG
        ' are matched by SHIP_CODE below and all others by SHIP_ID. A table added here must
        ' therefore land in the right branch of both Select Case blocks further down.
        Dim L_ARTICLE_pms() As String = New String() {"M_PERIOD", "M_PIC", "M_PLAN", "M_REPORT", "W_OVERDUE_RATE", _
                                                      "T_IMPORTLOG", _
                                                      "T_LTP_IMP_EXP_HISTORY", "T_OVERDUE_RATE", "T_WR_IMP_EXP_HISTORY", _
                                                      "M_CODE_CONV"}

        ' setStrConn gets a database name with mode 1 for the MySQL connections, and a file path
        ' with mode 0 wherever an .mdb is opened through OLEDB.
        Dim L_StrConn_admax As String = setStrConn("admax_db", 1)

        Dim L_StrConn_pms As String = setStrConn("pms_db", 1)

        '******************************************************
        '進行状況表示画面　初期化
        '******************************************************
        With glbDlg

            ' At first the bar covers only the company tables; the per-ship steps are added once
            ' the ship count is known.
            .ProgressBarB.Value = 0
            .ProgressBarB.Minimum = 0
            .ProgressBarB.Maximum = L_ARTICLE_admax.Length
            .ProgressBarB.Visible = True
            .ProgressBarB.Refresh()

        End With

        '****************************************************************************************************
        'データベースオブジェクト（ADMAX）
        '****************************************************************************************************
        Dim LcnADmax As Object = Nothing 'データベースオブジェクト
        Dim L_Com_Admax As Object = Nothing 'コマンドオブジェクト

        '****************************************************************************************************
        'データベースオブジェクト（PMS）
        '****************************************************************************************************
        Dim LcnPms As Object = Nothing 'データベースオブジェクト
        Dim L_Com_Pms As Object = Nothing 'コマンドオブジェクト

        '****************************************************************************************************
        'データベースオブジェクト（mdb）
        '****************************************************************************************************
        Dim L_DB_Access As Object = Nothing 'データベースオブジェクト
        Dim L_Com_Access As Object = Nothing 'コマンドオブジェクト

        '****************************************************************************************************
        '変数定義
        '****************************************************************************************************
        Dim L_SQL As String
        Dim L_DataReaderA As Object = Nothing 'データリーダーオブジェクト
        Dim L_DataReaderP As Object = Nothing 'データリーダーオブジェクト
        ' Holds the result of ExecuteScalar, converted to Short under Option Strict Off.
        Dim L_SHIP_COUNT As Short

        ' The Try has no Catch: any failure propagates to the caller after the Finally has closed
        ' the readers and connections opened so far.
        Try

        '1つのMySQLサーバーとの接続をオープン
        LcnADmax = openDatabase(L_StrConn_admax)

        setCommandObj(L_Com_Admax, LcnADmax, "")

        '***********************************************************************************************************
        '   出力先PMSCが存在するかを調べる
        '***********************************************************************************************************
        L_SQL = "SELECT Count(*) FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_FLAG1=TRUE;"

        setCommandObj(L_Com_Admax, Nothing, L_SQL)
        ' Counts the company's ships flagged SYSTEM_FLAG1. This is the same filter the per-ship
        ' loop uses later, so the bar's total follows the ships actually processed.
        L_SHIP_COUNT = L_Com_Admax.ExecuteScalar
        If L_SHIP_COUNT > 0 Then
            ' Example: 8 company tables and 3 flagged ships give a maximum of 8 + 10 × 3 = 38.
            glbDlg.ProgressBarB.Maximum += L_ARTICLE_pms.Length * L_SHIP_COUNT
        End If


        'Template取得
        File.Copy(glbAPPPATH & "\Template\ADMAXC_DB.mdb", glbINIPATH & "\Temp\ADMAXC_DB.mdb", True)
        ' The template overwrites any earlier Temp\ADMAXC_DB.mdb, so each run starts from the
        ' template's tables. AlterTableADMAXCDB is then applied to the copy before it is opened.
        AlterTableADMAXCDB(glbINIPATH & "\Temp\ADMAXC_DB.mdb")
        L_DB_Access = openDatabaseOLEDB(setStrConn(glbINIPATH & "\Temp\ADMAXC_DB.mdb", 0))

        ' A single command object bound to the mdb connection is handed to insertDataMDB for every
        ' company table.
        setCommandObjOLEDB(L_Com_Access, L_DB_Access, "")

        For i As Short = 0 To L_ARTICLE_admax.Length - 1

            L_SQL = "SELECT * FROM " & L_ARTICLE_admax(i) & " "

            L_SQL &= "WHERE COMPANY_ID=" & glbCompanyID

            ' Extra filters keep only the rows the PMS side uses: flagged ships, equipment with
            ' PMS_USE, and the SYSTEM_NO 1 option row. The other tables take every row of the
            ' company.
            Select Case L_ARTICLE_admax(i)
                Case "M_SHIP"
                    L_SQL &= " AND SYSTEM_FLAG1=TRUE;"
                Case "M_EQUIPMENT"
                    L_SQL &= " AND PMS_USE=TRUE;"
                Case "M_OPTION"
                    L_SQL &= " AND SYSTEM_NO=1;"
                Case Else
                    L_SQL &= ";"
            End Select

            setCommandObj(L_Com_Admax, Nothing, L_SQL)

            Try
                ' insertDataMDB receives the open MySQL reader, the table name and the mdb
                ' command, and writes the rows into the same-named table of the template copy.
                L_DataReaderA = setDataReader(L_Com_Admax)
                insertDataMDB(L_ARTICLE_admax(i), L_DataReaderA, L_Com_Access)

            Catch ex As Exception
                ' The failing SELECT is written to the trace log and the exception is rethrown, so
                ' the backup stops at the first table that fails. The Finally still closes this
                ' table's reader.
                Console.WriteLine(ex.Message)
                WriteTraceLog("backupMySQL_PMS() ex1 " & L_SQL, Nothing)
                Throw
            Finally
                closeDataReader(L_DataReaderA)
            End Try

            'プログレスバー更新
            glbDlg.ProgressBarB.Value += 1

        Next

        'ADMAXC_DB.mdbを閉じる
        closeDatabaseOLEDB(L_DB_Access)

        'MySQLサーバーとの接続をオープン
        LcnPms = openDatabase(L_StrConn_pms)

        ' A second MySQL connection is used for the ship tables because the ship reader opened
        ' below stays open on the ADMAX connection for the whole per-ship loop.
        setCommandObj(L_Com_Pms, LcnPms, "")

        '対象船ごとのデータをPMSC_DB_xxx.mdbにコピー
        L_SQL = "SELECT * FROM M_SHIP WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_FLAG1=TRUE;"

        setCommandObj(L_Com_Admax, Nothing, L_SQL)

        L_DataReaderA = setDataReader(L_Com_Admax)

        ' One pass per flagged ship: its PMSC_DB_<SHIP_CODE>.mdb is built from the template,
        ' filled table by table, and closed before the next ship reuses L_DB_Access.
        While L_DataReaderA.Read

            'Template取得
            File.Copy(glbAPPPATH & "\Template\PMSC_DB_xxx.mdb", glbINIPATH & "\Temp\PMSC_DB_" & L_DataReaderA.Item("SHIP_CODE") & ".mdb", True)
            ' Same template handling as for ADMAXC_DB.mdb, with the ship code in the file name.
            ' The copy overwrites any file left from an earlier run.
            AlterTablePMSCDB(glbINIPATH & "\Temp\PMSC_DB_" & L_DataReaderA.Item("SHIP_CODE") & ".mdb")
            L_DB_Access = openDatabaseOLEDB(setStrConn(glbINIPATH & "\Temp\PMSC_DB_" & L_DataReaderA.Item("SHIP_CODE") & ".mdb", 0))


            setCommandObjOLEDB(L_Com_Access, L_DB_Access, "")

            For j As Short = 0 To L_ARTICLE_pms.Length - 1

                L_SQL = "SELECT * FROM " & L_ARTICLE_pms(j) & " "
                L_SQL &= "WHERE COMPANY_ID=" & glbCompanyID & " "

                ' These two tables carry SHIP_CODE rather than SHIP_ID. Here the code is escaped
                ' with flag 1, the value used wherever the statement goes to MySQL; the bulk
                ' branch uses 0 because the mdb engine parses its statement.
                Select Case L_ARTICLE_pms(j)
                    Case "W_OVERDUE_RATE", "T_IMPORTLOG"
                        L_SQL &= "AND SHIP_CODE='" & chkEscapeString(L_DataReaderA.Item("SHIP_CODE").ToString(), 1) & "' "
                    Case Else
                        L_SQL &= "AND SHIP_ID=" & L_DataReaderA.Item("SHIP_ID") & " "
                End Select

                ' p_FastMode 0 streams rows through this code with insertDataMDB. Any other value
                ' takes the bulk branch, where the mdb engine pulls the rows itself over ODBC.
                If p_FastMode = 0 Then
                    'DB間でのデータコピー（遅い）

                    L_SQL &= ";"

                    setCommandObj(L_Com_Pms, Nothing, L_SQL)

                    Try
                        L_DataReaderP = setDataReader(L_Com_Pms)
                        insertDataMDB(L_ARTICLE_pms(j), L_DataReaderP, L_Com_Access)

                    Catch ex As Exception
                        Console.WriteLine(ex.Message)

                        WriteTraceLog("backupMySQL_PMS() ex2 " & L_SQL, Nothing)
                        Throw

                    Finally
                        closeDataReader(L_DataReaderP)
                    End Try

                Else

                    'ファイル間でのデータコピー（高速！）

                    Dim L_INSERT_SQL As String = ""     'INSERT文字列
                    Dim L_SELECT_SQL As String = ""     'SELECT文字列

                    ' This reader only supplies the column names from the first row. Its statement
                    ' has the same filter as the row-by-row branch but no terminating semicolon.
                    setCommandObj(L_Com_Pms, LcnPms, L_SQL)
                    L_DataReaderP = setDataReader(L_Com_Pms)

                    'Select結果の一行目から列名を取得する
                    Dim L_isQuotes As Boolean = False

                    ' When the filter matches no rows, no column list is built and the table is
                    ' skipped with Continue For, leaving the template's table as it was.
                    If L_DataReaderP.Read Then

                        For k As Integer = 0 To L_DataReaderP.FieldCount - 1

                            Dim L_TmpField As Object = L_DataReaderP.GetName(k).ToUpper()

                            Select Case L_TmpField
                                ' Columns named ID, RID, SEATRIAL_ID and SHOPTRIAL_ID go into
                                ' neither list, so they are not copied from MySQL.
                                Case "ID", "RID", "SEATRIAL_ID", "SHOPTRIAL_ID"
                                Case Else
                                    Select Case L_TmpField
                                        ' These text columns are wrapped so that a NULL arrives as
                                        ' an empty string. For example, WORK_PROCEDURE becomes
                                        ' IIf(IsNull([WORK_PROCEDURE]), '', [WORK_PROCEDURE]) in
                                        ' the SELECT list, while the INSERT list just names
                                        ' WORK_PROCEDURE.
                                        Case "WORK_PROCEDURE", "ATTACHMENT", "REASON", "OUTLINE_TROUBLE", "SHIPS_COMMENT", "PRESUMED_CAUSE", _
                                            "COUNTERMEASURES", "COMPANY_COMMENT", "ATTACHMENT_HQS", "TR_HISTORY"
                                            L_SELECT_SQL &= "IIf(IsNull([" & L_TmpField & "]), '', [" & L_TmpField & "])"
                                        Case Else
                                            L_SELECT_SQL &= L_TmpField
                                    End Select

                                    L_INSERT_SQL &= "" & L_TmpField & ""

                                    ' Both lists gain the separator together so that their column
                                    ' positions line up. It is added after every copied column
                                    ' unless the reader's last column has been reached.
                                    If k <> L_DataReaderP.FieldCount - 1 Then
                                        L_INSERT_SQL &= ", "
                                        L_SELECT_SQL &= ", "
                                    End If
                            End Select

                        Next

                        ' Records that at least one row was read and that both column lists are
                        ' ready.
                        L_isQuotes = True

                    End If

                    ' The column-name reader is closed before the copy runs, because the copy
                    ' reaches MySQL through its own ODBC link rather than through LcnPms.
                    closeDataReader(L_DataReaderP)

                    If L_isQuotes = False Then
                        Continue For
                    End If

                    Dim L_SrcStrConn As String = setStrConn("pms_db", 2)
                    ' The bracketed external-source syntax lets the Access statement read the
                    ' MySQL table directly. It uses the MariaDB ODBC driver and the connection
                    ' text from setStrConn mode 2.
                    Dim L_SrcLinkedServer As String = "[odbc;Driver={MariaDB ODBC 3.2 Driver};" & L_SrcStrConn & "]." & L_ARTICLE_pms(j)

                    'データベースをコピー元とする。
                    Dim L_COPY_SQL As String = "insert into " & L_ARTICLE_pms(j) & "(" & L_INSERT_SQL & ") select " & L_SELECT_SQL & " from " & L_SrcLinkedServer & " "

                    ' The copy is a single INSERT ... SELECT executed by the mdb engine, so no row
                    ' passes through this code. For company 5 and ship id 12 on M_PLAN, it ends
                    ' with WHERE COMPANY_ID=5 AND SHIP_ID=12 ;
                    L_COPY_SQL &= "WHERE COMPANY_ID=" & glbCompanyID & " "

                    Select Case L_ARTICLE_pms(j)
                        Case "W_OVERDUE_RATE", "T_IMPORTLOG"
                            ' Escaped with flag 0 here because the mdb engine, not MySQL, parses
                            ' this statement.
                            L_COPY_SQL &= "AND SHIP_CODE='" & chkEscapeString(L_DataReaderA.Item("SHIP_CODE").ToString(), 0) & "' "
                        Case Else
                            L_COPY_SQL &= "AND SHIP_ID=" & L_DataReaderA.Item("SHIP_ID") & " "
                    End Select

                    L_COPY_SQL &= ";"

                    ' The shared mdb command is rebound to the current ship's connection and given
                    ' the copy statement.
                    setCommandObjOLEDB(L_Com_Access, L_DB_Access, L_COPY_SQL)

                    Try

                        L_Com_Access.ExecuteNonQuery()

                    Catch ex As Exception
                        Console.WriteLine(ex.Message)

                        ' The failure is logged and rethrown, which ends the whole backup.
                        WriteTraceLog("backupMySQL_PMS() ex3 " & L_SQL, Nothing)
                        Throw
                    End Try
                End If

                ' Advances the bar by one step for each ship table that was copied.
                glbDlg.ProgressBarB.Value += 1

            Next

            'pms_xxx.mdbを閉じる
            closeDatabaseOLEDB(L_DB_Access)

        End While

        Finally

            ' Cleanup runs in reverse order of opening: readers first, then the mdb, then both
            ' MySQL connections. Each one is closed only if it was ever assigned.
            If L_DataReaderP IsNot Nothing Then
                closeDataReader(L_DataReaderP)
            End If

            If L_DataReaderA IsNot Nothing Then
                closeDataReader(L_DataReaderA)
            End If

            If L_DB_Access IsNot Nothing Then
                closeDatabaseOLEDB(L_DB_Access)
            End If

            If LcnPms IsNot Nothing Then
                closeDatabase(LcnPms)
            End If

            If LcnADmax IsNot Nothing Then
                closeDatabase(LcnADmax)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' ADMAXC_DB.mdb PMSリストアニ必要な情報をストアする
    ''' </summary>
    ''' <param name="inDB">ADMAXC_DB.mdbのパス</param>
    Public Function restore_ADMAXC_DB_PMS(ByVal inDB As String) As Boolean

        'RESTORE対象のデータベースオブジェクト
        Dim LcnADmaxdb As Object = Nothing

        ' Two OLEDB commands share the backup mdb connection. L_Com_Access keeps the outer reader
        ' open while L_Com_ADmax_Access runs the lookups and the nested equipment reader.
        Dim L_Com_Access As Object = Nothing

        Dim L_Com_ADmax_Access As Object = Nothing

        Dim L_DataReader As Object = Nothing

        Dim L_DataReader_ADmax_Access2 As Object = Nothing

        Dim L_Conn_ADmax As Object = Nothing

        Dim L_Com_ADmax As Object = Nothing

        'トランザクションオブジェクト
        Dim L_Tran As Object = Nothing

        Dim L_SQL As String
        Dim L_StrConn As String

        Dim L_Ret As Boolean = False

        '******************************************************
        'データベースオープン
        '******************************************************
        'access
        L_StrConn = setStrConn(inDB & "ADMAXC_DB.mdb", 0)
        ' inDB must end with a path separator, because the file name is appended to it directly.
        LcnADmaxdb = openDatabaseOLEDB(L_StrConn)

        setCommandObjOLEDB(L_Com_Access, LcnADmaxdb, "")
        setCommandObjOLEDB(L_Com_ADmax_Access, LcnADmaxdb, "")

        'MySQL
        If glbDBTYPE = 0 Then
            ' When glbDBTYPE is 0, the master is the local ADMAXC_DB.mdb under glbDBPATH;
            ' otherwise it is the ADMAX_DB MySQL database. The same glbDBTYPE is passed to
            ' chkEscapeString and selects the date-literal style below.
            L_StrConn = setStrConn(glbDBPATH & "ADMAXC_DB.mdb", 0)
        Else
            L_StrConn = setStrConn("ADMAX_DB", 1)
        End If

        L_Conn_ADmax = openDatabase(L_StrConn)
        ' Every master write in this function goes through L_Com_ADmax, the command that is passed
        ' to setTransaction next.
        setCommandObj(L_Com_ADmax, L_Conn_ADmax, "")

        'トランザクション開始
        L_Tran = setTransaction(L_Conn_ADmax, L_Com_ADmax)

        'ProgressBar setting
        glbDlg.ProgressBarR.Value = 0
        glbDlg.ProgressBarR.Minimum = 0
        ' Seven stages advance the bar once each: ships, options, equipment conversion, persons
        ' (counted even when skipped), SMS, MM_EQUIPMENT and the PMS equipment merge.
        glbDlg.ProgressBarR.Maximum = 7


        Try

            ' Reads every ship in the backup file, whatever its company, and matches each one to
            ' the master by SHIP_CODE within glbCompanyID.
            L_SQL = "SELECT * FROM M_SHIP ORDER BY SHIP_NAME;"
            setCommandObjOLEDB(L_Com_Access, Nothing, L_SQL)
            L_DataReader = setDataReaderOLEDB(L_Com_Access)

            '全船ループ
            Dim COL_COUNT As Short
            Dim L_Field As String
            Dim L_RecCount As Short

            While L_DataReader.Read


                '******************************************************
                ' 自船が既にADMAXデータベースに存在するかを調べる
                '******************************************************
                L_SQL = "SELECT Count(*) FROM M_SHIP " & _
                        "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(L_DataReader.Item("SHIP_CODE").ToString(), glbDBTYPE) & "';"

                ' A count of 0 means the ship is new to the master for this company.
                setCommandObj(L_Com_ADmax, Nothing, L_SQL)
                'ADMAXに存在しないならば自船をINSERTする
                If L_Com_ADmax.ExecuteScalar <= 0 Then

                    'INSERT文の生成
                    L_SQL = "INSERT INTO M_SHIP (COMPANY_ID"
                    ' Builds the column list from the backup's own schema, leaving out COMPANY_ID
                    ' and SHIP_ID. The company comes from glbCompanyID and the backup's ship id is
                    ' not carried over, which is why later stages map ships by SHIP_CODE.
                    For COL_COUNT = 0 To L_DataReader.FieldCount() - 1

                        L_Field = L_DataReader.GetName(COL_COUNT).ToString().ToUpper()
                        Select Case L_Field
                            Case "COMPANY_ID"
                            Case "SHIP_ID"
                            Case Else
                                L_SQL &= ","
                                L_SQL &= L_DataReader.GetName(COL_COUNT)
                        End Select

                    Next

                    L_SQL &= ") VALUES ("

                    L_SQL &= glbCompanyID.ToString() & ","
                    L_RecCount = 0

                    ' Values follow in the same column order. Strings are quoted and escaped (a
                    ' NULL string becomes '' because DBNull's text is empty), null dates become
                    ' NULL, and other nulls become 0. For example, SHIP_CODE S1 and SHIP_NAME
                    ' Alpha for company 5 give INSERT INTO M_SHIP (COMPANY_ID,SHIP_CODE,SHIP_NAME)
                    ' VALUES (5,'S1','Alpha');
                    For COL_COUNT = 0 To L_DataReader.FieldCount() - 1

                        L_Field = L_DataReader.GetName(COL_COUNT).ToString().ToUpper()
                        Select Case L_Field
                            Case "COMPANY_ID"
                            Case "SHIP_ID"
                            Case Else

                                If L_RecCount > 0 Then
                                    L_SQL &= ", "
                                End If

                                Select Case L_DataReader.GetFieldType(COL_COUNT).Name

                                    Case "String"
                                        Dim L_Wstr As String = chkEscapeString(L_DataReader.GetValue(COL_COUNT).ToString(), glbDBTYPE)

                                        L_SQL &= "'" & L_Wstr & "'"

                                    Case "DateTime"
                                        Dim L_Wdate = L_DataReader.GetValue(COL_COUNT)

                                        If IsDBNull(L_Wdate) Then

                                            L_SQL &= "NULL"
                                        Else

                                            ' Access takes date literals between # signs and MySQL
                                            ' takes them between quotes; both use the yyyy/MM/dd
                                            ' HH:mm:ss format.
                                            If glbDBTYPE = 0 Then
                                                L_SQL &= "#" & Format(L_DataReader.GetValue(COL_COUNT), "yyyy/MM/dd HH:mm:ss") & "#"
                                            Else
                                                L_SQL &= "'" & Format(L_DataReader.GetValue(COL_COUNT), "yyyy/MM/dd HH:mm:ss") & "'"
                                            End If

                                        End If

                                    Case Else
                                        Dim L_WData = L_DataReader.GetValue(COL_COUNT)
                                        If IsDBNull(L_WData) Then
                                            L_SQL &= "0"
                                        Else
                                            L_SQL &= L_DataReader.GetValue(COL_COUNT)
                                        End If

                                End Select
                                L_RecCount += 1
                        End Select

                    Next
                    L_SQL &= ");"

                Else
                    '自船がMASTERに存在する場合、必要情報をUPDATE
                    L_SQL = "UPDATE M_SHIP SET SYSTEM_FLAG1=True " & _
                            "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(L_DataReader.Item("SHIP_CODE").ToString(), glbDBTYPE) & "';"

                End If

                ' Runs either the INSERT for a new ship or the UPDATE for an existing one. The
                ' UPDATE changes only SYSTEM_FLAG1 and keeps the master's other columns.
                setCommandObj(L_Com_ADmax, Nothing, L_SQL)
                L_Com_ADmax.ExecuteNonQuery()


            End While


            closeDataReaderOLEDB(L_DataReader)

            'ProgressBar count up
            glbDlg.ProgressBarR.Value += 1

            'Option
            L_SQL = "DELETE FROM M_OPTION WHERE COMPANY_ID=" & glbCompanyID & " AND SYSTEM_NO=1;"
            ' The SYSTEM_NO 1 option row is replaced rather than merged. The master's row for this
            ' company is deleted first, then the backup's first SYSTEM_NO 1 row, if there is one,
            ' is inserted.
            setCommandObj(L_Com_ADmax, Nothing, L_SQL)
            L_Com_ADmax.ExecuteNonQuery()

            L_SQL = "SELECT * FROM M_OPTION WHERE SYSTEM_NO=1;"
            setCommandObjOLEDB(L_Com_Access, Nothing, L_SQL)
            L_DataReader = setDataReaderOLEDB(L_Com_Access)

            If L_DataReader.Read Then


                L_SQL = "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO, "
                For i As Integer = 1 To 20
                    L_SQL &= "OPTION_FLAG" & i & ","
                Next

                For i As Integer = 1 To 5
                    L_SQL &= "OPTION_DATA" & i & ","
                Next

                For i As Integer = 1 To 5
                    L_SQL &= "OPTION_STR" & i & ","
                Next

                For i As Integer = 1 To 5
                    L_SQL &= "CONTROL_VAL" & i & ","
                Next

                ' The column list names 20 flags and 5 each of data, string and control columns,
                ' 35 in all after COMPANY_ID and SYSTEM_NO. Substring drops the comma left by the
                ' last loop.
                L_SQL = L_SQL.Substring(0, L_SQL.Length - 1) & ") VALUES ("
                L_SQL &= glbCompanyID & ","

                L_SQL &= "1,"

                ' Values are written in the same order. Null flags and data become 0, null strings
                ' and control values become '', and non-null text is escaped with the glbDBTYPE
                ' flag.
                For i As Integer = 1 To 20
                    L_SQL &= IIf(IsDBNull(L_DataReader.Item("OPTION_FLAG" & i)), "0", L_DataReader.Item("OPTION_FLAG" & i)) & ","
                Next

                For i As Integer = 1 To 5
                    L_SQL &= IIf(IsDBNull(L_DataReader.Item("OPTION_DATA" & i)), "0", L_DataReader.Item("OPTION_DATA" & i)) & ","
                Next

                For i As Integer = 1 To 5
                    L_SQL &= IIf(IsDBNull(L_DataReader.Item("OPTION_STR" & i)), "''", "'" & chkEscapeString(L_DataReader.Item("OPTION_STR" & i).ToString(), glbDBTYPE) & "'") & ","
                Next

                For i As Integer = 1 To 5
                    L_SQL &= IIf(IsDBNull(L_DataReader.Item("CONTROL_VAL" & i)), "''", "'" & chkEscapeString(L_DataReader.Item("CONTROL_VAL" & i).ToString(), glbDBTYPE) & "'") & ","
                Next


                ' Drops the comma after the last CONTROL_VAL before closing the statement.
                L_SQL = L_SQL.Substring(0, L_SQL.Length - 1) & ");"
                setCommandObj(L_Com_ADmax, Nothing, L_SQL)
                L_Com_ADmax.ExecuteNonQuery()

            End If


            closeDataReaderOLEDB(L_DataReader)

            'ProgressBar count up
            glbDlg.ProgressBarR.Value += 1

            'BRM Conversion
            L_SQL = "DELETE FROM M_EQUIP_CONV WHERE COMPANY_ID=" & glbCompanyID & ";"

            ' The company's equipment conversion rows are also replaced wholesale, by the backup's
            ' rows in CONV_ID order.
            setCommandObj(L_Com_ADmax, Nothing, L_SQL)
            L_Com_ADmax.ExecuteNonQuery()

            L_SQL = "SELECT * FROM M_EQUIP_CONV ORDER BY CONV_ID"

            setCommandObjOLEDB(L_Com_Access, Nothing, L_SQL)

            L_DataReader = setDataReaderOLEDB(L_Com_Access)

            While L_DataReader.Read

                L_SQL = "INSERT INTO M_EQUIP_CONV(COMPANY_ID, SHIP_ID, DEPT_CODE, EQUIP_CODE, CUSTOM_EQUIP_CODE, PMS_USE, SPICS_USE, APPLICATION_FLAG) VALUES("

                L_SQL &= glbCompanyID & ", "

                ' Translates the backup's SHIP_ID into the master's. The SHIP_CODE is read from
                ' the backup's M_SHIP, then the master SHIP_ID is looked up by company and code.
                ' If the backup has no ship with that id, the original value is kept.
                Dim L_ConvShipID As Object = L_DataReader.Item("SHIP_ID")
                setCommandObjOLEDB(L_Com_ADmax_Access, Nothing, "SELECT SHIP_CODE FROM M_SHIP WHERE SHIP_ID=@SHIP_ID;")
                L_Com_ADmax_Access.Parameters.AddWithValue("@SHIP_ID", L_ConvShipID)
                Dim L_ConvShipCode As Object = L_Com_ADmax_Access.ExecuteScalar()
                ' Parameters are cleared after each lookup because both commands are reused for
                ' later statements, which would otherwise carry these parameters.
                L_Com_ADmax_Access.Parameters.Clear()
                If L_ConvShipCode IsNot Nothing AndAlso Not IsDBNull(L_ConvShipCode) Then
                    setCommandObj(L_Com_ADmax, Nothing, "SELECT SHIP_ID FROM M_SHIP WHERE COMPANY_ID=@COMPANY_ID AND SHIP_CODE=@SHIP_CODE;")
                    L_Com_ADmax.Parameters.AddWithValue("@COMPANY_ID", glbCompanyID)
                    L_Com_ADmax.Parameters.AddWithValue("@SHIP_CODE", L_ConvShipCode.ToString())
                    L_ConvShipID = L_Com_ADmax.ExecuteScalar()
                    L_Com_ADmax.Parameters.Clear()
                End If
                L_SQL &= L_ConvShipID & ", "
                ' DECODE_Str is applied to the text columns before escaping. PMS_USE and SPICS_USE
                ' are written unquoted, exactly as read.
                L_SQL &= "'" & chkEscapeString(DECODE_Str(L_DataReader.Item("DEPT_CODE")), glbDBTYPE) & "', "
                L_SQL &= "'" & chkEscapeString(DECODE_Str(L_DataReader.Item("EQUIP_CODE")), glbDBTYPE) & "', "
                L_SQL &= "'" & chkEscapeString(DECODE_Str(L_DataReader.Item("CUSTOM_EQUIP_CODE")), glbDBTYPE) & "', "
                L_SQL &= L_DataReader.Item("PMS_USE") & ", "
                L_SQL &= L_DataReader.Item("SPICS_USE") & ", "
                L_SQL &= "'" & chkEscapeString(DECODE_Str(L_DataReader.Item("APPLICATION_FLAG")), glbDBTYPE) & "');"

                setCommandObj(L_Com_ADmax, Nothing, L_SQL)
                L_Com_ADmax.ExecuteNonQuery()

            End While

            closeDataReaderOLEDB(L_DataReader)

            'ProgressBar count up
            glbDlg.ProgressBarR.Value += 1

            'M_PERSONテーブルインポート
            If checkSYSTEM_USE(L_Com_ADmax, glbDBTYPE, 1) = False Then
                '削除
                L_SQL = "DELETE FROM M_PERSON WHERE COMPANY_ID=" & glbCompanyID & ";"
                ' Persons are replaced only when checkSYSTEM_USE with argument 1 returns False.
                ' Otherwise the master's M_PERSON rows are left untouched and only the progress
                ' step is taken.
                setCommandObj(L_Com_ADmax, Nothing, L_SQL)

                L_Com_ADmax.ExecuteNonQuery()

                L_SQL = "SELECT * FROM M_PERSON ORDER BY PERSON_ID"

                setCommandObjOLEDB(L_Com_Access, Nothing, L_SQL)

                L_DataReader = setDataReaderOLEDB(L_Com_Access)

                While L_DataReader.Read

                    L_SQL = "INSERT INTO M_PERSON (COMPANY_ID, PERSON_ID, USER_NAME, USER_PASSWORD, USER_RANK, USER_RIGHT) "
                    L_SQL &= "VALUES (" & glbCompanyID.ToString() & ", "
                    ' PERSON_ID is copied from the backup, unlike the key columns left out in the
                    ' other tables, and USER_RIGHT is written unquoted.
                    L_SQL &= L_DataReader.Item("PERSON_ID").ToString() & ", "
                    L_SQL &= "'" & chkEscapeString(L_DataReader.Item("USER_NAME").ToString(), glbDBTYPE) & "', "
                    L_SQL &= "'" & chkEscapeString(L_DataReader.Item("USER_PASSWORD").ToString(), glbDBTYPE) & "', "
                    L_SQL &= "'" & chkEscapeString(L_DataReader.Item("USER_RANK").ToString(), glbDBTYPE) & "', "
                    L_SQL &= L_DataReader.Item("USER_RIGHT") & ");"

                    setCommandObj(L_Com_ADmax, Nothing, L_SQL)

                    L_Com_ADmax.ExecuteNonQuery()

                End While

                closeDataReaderOLEDB(L_DataReader)

            End If

            'ProgressBar count up
            glbDlg.ProgressBarR.Value += 1

            'M_SMSテーブルインポート
            '削除
            L_SQL = "DELETE FROM M_SMS WHERE COMPANY_ID=" & glbCompanyID & ";"
            setCommandObj(L_Com_ADmax, Nothing, L_SQL)
            L_Com_ADmax.ExecuteNonQuery()

            L_SQL = "SELECT * FROM M_SMS ORDER BY SMS_CODE;"

            setCommandObjOLEDB(L_Com_Access, Nothing, L_SQL)
            L_DataReader = setDataReaderOLEDB(L_Com_Access)

            Dim L_SQL2 As String = ""
            While L_DataReader.Read

                ' The M_SMS INSERT head is built once from the first row's schema and reused for
                ' every row, leaving out SMS_ID.
                If L_SQL2 = "" Then

                    L_SQL2 = "INSERT INTO M_SMS (COMPANY_ID"
                    For COL_COUNT = 0 To L_DataReader.FieldCount() - 1

                        L_Field = L_DataReader.GetName(COL_COUNT).ToString().ToUpper()
                        Select Case L_Field
                            Case "COMPANY_ID"
                            Case "SMS_ID"
                            Case Else
                                L_SQL2 &= ","
                                L_SQL2 &= L_DataReader.GetName(COL_COUNT)
                        End Select

                    Next
                    L_SQL2 &= ") VALUES ("
                    L_SQL2 &= glbCompanyID.ToString() & ","

                End If

                L_SQL = L_SQL2
                L_RecCount = 0
                ' M_SMS has no DateTime branch: every non-string value is written as read, and
                ' nulls are written as 0.
                For COL_COUNT = 0 To L_DataReader.FieldCount() - 1

                    L_Field = L_DataReader.GetName(COL_COUNT).ToString().ToUpper()
                    Select Case L_Field
                        Case "COMPANY_ID"
                        Case "SMS_ID"
                        Case Else
                            If L_RecCount > 0 Then
                                L_SQL &= ", "
                            End If

                            If L_DataReader.GetFieldType(COL_COUNT).Name = "String" Then
                                Dim L_Wstr As String = chkEscapeString(L_DataReader.GetValue(COL_COUNT).ToString(), glbDBTYPE)
                                L_SQL &= "'" & L_Wstr & "'"
                            Else
                                If IsDBNull(L_DataReader.GetValue(COL_COUNT)) Then
                                    L_SQL &= "0"
                                Else
                                    L_SQL &= L_DataReader.GetValue(COL_COUNT)
                                End If
                            End If
                            L_RecCount += 1
                    End Select

                Next
                L_SQL &= ");"
                setCommandObj(L_Com_ADmax, Nothing, L_SQL)

                L_Com_ADmax.ExecuteNonQuery()

            End While

            closeDataReaderOLEDB(L_DataReader)
            'ProgressBar count up
            glbDlg.ProgressBarR.Value += 1

            'MM_EQUIPMENTテーブルインポート
            '削除
            L_SQL = "DELETE FROM MM_EQUIPMENT WHERE COMPANY_ID=" & glbCompanyID & ";"
            setCommandObj(L_Com_ADmax, Nothing, L_SQL)
            L_Com_ADmax.ExecuteNonQuery()
            ' lblCountR shows how many MM_EQUIPMENT rows have been inserted. Text += 1 adds
            ' numerically under Option Strict Off, so it reads 1, 2, 3 and so on.
            glbDlg.lblCountR.Text = "0"
            glbDlg.lblCountR.Refresh()
            L_SQL = "SELECT * FROM MM_EQUIPMENT;"
            setCommandObjOLEDB(L_Com_Access, Nothing, L_SQL)
            L_DataReader = setDataReaderOLEDB(L_Com_Access)

            L_SQL2 = ""

            Dim L_COL_COUNT As Short
            Dim L_count As Short
            While L_DataReader.Read


                ' Here the INSERT head is rebuilt for every row, leaving out COMPANY_ID and
                ' EQUIP_ID.
                L_SQL = "INSERT INTO MM_EQUIPMENT (COMPANY_ID"
                For L_COL_COUNT = 0 To L_DataReader.FieldCount() - 1

                    Dim L_Field2 = L_DataReader.GetName(L_COL_COUNT).ToString().ToUpper()
                    Select Case L_Field2
                        Case "COMPANY_ID"
                        Case "EQUIP_ID"
                        Case Else
                            L_SQL &= ","
                            L_SQL &= L_DataReader.GetName(L_COL_COUNT)
                    End Select

                Next
                L_SQL &= ") VALUES ("
                L_SQL &= glbCompanyID.ToString() & ","

                L_RecCount = 0
                For L_count = 0 To L_DataReader.FieldCount() - 1
                    Dim L_Field3 = L_DataReader.GetName(L_count).ToString().ToUpper()
                    Select Case L_Field3
                        Case "COMPANY_ID"
                        Case "EQUIP_ID"
                        Case Else
                            If L_RecCount > 0 Then
                                L_SQL &= ", "
                            End If


                            If L_DataReader.GetFieldType(L_count).Name = "String" Then
                                Dim L_Wstr As String = chkEscapeString(L_DataReader.GetValue(L_count).ToString(), glbDBTYPE)
                                L_SQL &= "'" & L_Wstr & "'"
                            Else
                                If IsDBNull(L_DataReader.GetValue(L_count)) Then
                                    L_SQL &= "0"
                                Else
                                    L_SQL &= L_DataReader.GetValue(L_count)
                                End If
                            End If
                            L_RecCount += 1
                    End Select

                Next
                L_SQL &= ");"

                setCommandObj(L_Com_ADmax, Nothing, L_SQL)
                L_Com_ADmax.ExecuteNonQuery()


                glbDlg.lblCountR.Text += 1
                glbDlg.lblCountR.Refresh()


            End While

            closeDataReaderOLEDB(L_DataReader)

            'ProgressBar count up
            glbDlg.ProgressBarR.Value += 1

            'PMS_USE　更新
            L_SQL = "SELECT * FROM M_SHIP ORDER BY SHIP_NAME;"
            ' The final stage merges PMS equipment ship by ship. For each backup ship, the master
            ' SHIP_ID is found by SHIP_CODE. Master equipment flagged PMS_USE but not SPICS_USE is
            ' deleted, and the backup's equipment rows are then inserted or updated.
            setCommandObjOLEDB(L_Com_Access, Nothing, L_SQL)
            L_DataReader = setDataReaderOLEDB(L_Com_Access)

            While L_DataReader.Read

                'ProgressBar count up
                glbDlg.lblCountR.Text = "0"
                glbDlg.lblCountR.Refresh()

                L_SQL = "SELECT SHIP_ID FROM M_SHIP "
                L_SQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(L_DataReader.Item("SHIP_CODE").ToString(), glbDBTYPE) & "';"

                setCommandObj(L_Com_ADmax, Nothing, L_SQL)

                L_Com_ADmax.ExecuteNonQuery()


                ' The master ship exists here because the first stage inserted or flagged every
                ' backup ship by its code.
                Dim L_ShipID As Integer = L_Com_ADmax.ExecuteScalar()

                '削除
                L_SQL = "DELETE FROM M_EQUIPMENT "
                L_SQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & L_ShipID & " "
                ' After this delete, a matching row found below is either one kept by the delete
                ' or one inserted earlier in this loop.
                L_SQL &= "AND PMS_USE=TRUE AND SPICS_USE=FALSE;"

                setCommandObj(L_Com_ADmax, Nothing, L_SQL)
                L_Com_ADmax.ExecuteNonQuery()

                L_SQL = "SELECT * FROM M_EQUIPMENT "
                ' The backup's equipment is read by the backup's own SHIP_ID, while the master
                ' side uses L_ShipID.
                L_SQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & L_DataReader.Item("SHIP_ID") & ";"

                setCommandObjOLEDB(L_Com_ADmax_Access, Nothing, L_SQL)
                L_DataReader_ADmax_Access2 = setDataReaderOLEDB(L_Com_ADmax_Access)

                While L_DataReader_ADmax_Access2.Read

                    L_SQL = "SELECT Count(*) FROM M_EQUIPMENT "
                    L_SQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & L_ShipID & " "
                    L_SQL &= "AND DEPT_CODE='" & chkEscapeString(L_DataReader_ADmax_Access2.Item("DEPT_CODE").ToString(), glbDBTYPE) & "' AND EQUIP_CODE='" & chkEscapeString(L_DataReader_ADmax_Access2.Item("EQUIP_CODE").ToString(), glbDBTYPE) & "';"

                    setCommandObj(L_Com_ADmax, Nothing, L_SQL)


                    ' A row is matched on ship, DEPT_CODE and EQUIP_CODE. With no match, the whole
                    ' backup row is inserted; with a match, PMS_USE is set and name, type, model
                    ' and maker are refreshed.
                    If L_Com_ADmax.ExecuteScalar <= 0 Then
                        'INSERT文生成


                        L_SQL = "INSERT INTO M_EQUIPMENT (COMPANY_ID,SHIP_ID"

                        ' COMPANY_ID, EQUIP_ID and SHIP_ID are left out of the copied columns.
                        ' Company and ship values are supplied explicitly from glbCompanyID and
                        ' L_ShipID.
                        For L_COL_COUNT = 0 To L_DataReader_ADmax_Access2.FieldCount() - 1

                            Dim L_Field2 = L_DataReader_ADmax_Access2.GetName(L_COL_COUNT).ToString().ToUpper()
                            Select Case L_Field2
                                Case "COMPANY_ID"
                                Case "EQUIP_ID"
                                Case "SHIP_ID"

                                Case Else
                                    L_SQL &= ","
                                    L_SQL &= L_DataReader_ADmax_Access2.GetName(L_COL_COUNT)
                            End Select

                        Next
                        L_SQL &= ") VALUES ("
                        L_SQL &= glbCompanyID.ToString() & ","
                        L_SQL &= L_ShipID.ToString() & ","
                        L_RecCount = 0
                        For L_COL_COUNT = 0 To L_DataReader_ADmax_Access2.FieldCount() - 1

                            Dim L_Field2 = L_DataReader_ADmax_Access2.GetName(L_COL_COUNT).ToString().ToUpper()
                            Select Case L_Field2
                                Case "COMPANY_ID"
                                Case "EQUIP_ID"
                                Case "SHIP_ID"
                                Case Else
                                    If L_RecCount > 0 Then
                                        L_SQL &= ", "
                                    End If

                                    ' Same value rules as the ship insert: quoted, escaped
                                    ' strings; NULL or #/quote-delimited dates depending on
                                    ' glbDBTYPE; and 0 for other nulls.
                                    Dim L_Ftype = L_DataReader_ADmax_Access2.GetFieldType(L_COL_COUNT).Name
                                    If L_Ftype = "String" Then

                                        Dim L_Wstr As String = chkEscapeString(L_DataReader_ADmax_Access2.GetValue(L_COL_COUNT).ToString(), glbDBTYPE)
                                        L_SQL &= "'" & L_Wstr & "'"

                                    ElseIf L_Ftype = "DateTime" Then
                                        Dim L_Wdate = L_DataReader_ADmax_Access2.GetValue(L_COL_COUNT)

                                        If IsDBNull(L_Wdate) Then

                                            L_SQL &= "NULL"
                                        Else

                                            If glbDBTYPE = 0 Then
                                                L_SQL &= "#" & Format(L_DataReader_ADmax_Access2.GetValue(L_COL_COUNT), "yyyy/MM/dd HH:mm:ss") & "#"
                                            Else

                                                L_SQL &= "'" & Format(L_DataReader_ADmax_Access2.GetValue(L_COL_COUNT), "yyyy/MM/dd HH:mm:ss") & "'"
                                            End If

                                        End If
                                    Else
                                        If IsDBNull(L_DataReader_ADmax_Access2.GetValue(L_COL_COUNT)) Then
                                            L_SQL &= "0"
                                        Else
                                            L_SQL &= L_DataReader_ADmax_Access2.GetValue(L_COL_COUNT)
                                        End If
                                    End If
                                    L_RecCount += 1
                            End Select

                        Next
                        L_SQL &= ");"

                    Else
                        'UPDATE

                        L_SQL = "UPDATE M_EQUIPMENT SET PMS_USE=TRUE "
                        L_SQL &= ", Equip_Name='" & chkEscapeString(L_DataReader_ADmax_Access2.Item("Equip_Name").ToString(), glbDBTYPE) & "' , " & _
                                "Equip_Type='" & chkEscapeString(L_DataReader_ADmax_Access2.Item("Equip_Type").ToString(), glbDBTYPE) & "' "
                        L_SQL &= ", Equip_Model='" & chkEscapeString(L_DataReader_ADmax_Access2.Item("Equip_Model").ToString(), glbDBTYPE) & "' , " & _
                                 "Maker_Name='" & chkEscapeString(L_DataReader_ADmax_Access2.Item("Maker_Name").ToString(), glbDBTYPE) & "' "

                        L_SQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & L_ShipID & " "
                        L_SQL &= "AND DEPT_CODE='" & chkEscapeString(L_DataReader_ADmax_Access2.Item("DEPT_CODE").ToString(), glbDBTYPE) & "' AND EQUIP_CODE='" & chkEscapeString(L_DataReader_ADmax_Access2.Item("EQUIP_CODE").ToString(), glbDBTYPE) & "';"

                    End If

                    setCommandObj(L_Com_ADmax, Nothing, L_SQL)
                    L_Com_ADmax.ExecuteNonQuery()

                    glbDlg.lblCountR.Text += 1
                    glbDlg.lblCountR.Refresh()

                End While

                closeDataReaderOLEDB(L_DataReader_ADmax_Access2)

            End While

            closeDataReaderOLEDB(L_DataReader)

            'ProgressBar count up
            glbDlg.ProgressBarR.Value += 1

            'トランザクションコミット
            L_Tran.Commit()

            ' Reached only after all seven stages have run. An exception anywhere in the Try calls
            ' RollBack instead of Commit.
            L_Ret = True

        Catch ex As Exception

            'トランザクションロールバック
            L_Tran.RollBack()

            ' The failure is logged with the full exception and shown in a message box, and the
            ' function returns False instead of rethrowing.
            L_Ret = False
            WriteTraceLog("mdlfuncPMS -> restore_ADMAXC_DB_PMS() " & ex.ToString(), Nothing)
            glbMSG = "SYSTEM Error !! " & Chr(13) & Chr(10) & ex.Message
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

        Finally

            ' Readers are closed before their commands are disposed. The backup mdb and the master
            ' connection are closed in every case.
            If L_DataReader IsNot Nothing Then
                closeDataReaderOLEDB(L_DataReader)
            End If

            If L_DataReader_ADmax_Access2 IsNot Nothing Then

                closeDataReaderOLEDB(L_DataReader_ADmax_Access2)
            End If

            subDispose(L_Com_ADmax_Access)

            subDispose(L_Com_Access)                  'コマンドオブジェクト開放

            closeDatabaseOLEDB(LcnADmaxdb)   'データベースオブジェクト開放

            subDispose(L_Com_ADmax)

            closeDatabase(L_Conn_ADmax)

        End Try

        Return L_Ret

    End Function

    ''' <summary>
    ''' PMSがADMAXC_DBのリストアした後でPMSC_DB.mdbを作成＆データをコピーをする（mdb限定）
    ''' </summary>
    ''' <param name="inDB">リストア対象のPMSC_DBのパス</param>
    ''' <remarks></remarks>
    Public Sub restore_PMSC_DB_PMS(ByVal inDB As String)

        ' inDB is the folder holding the backup's .mdb files and must end with a separator.
        ' Existing PMSC_DB*.mdb files in glbDBPATH are deleted first, so only this backup's ships
        ' have files afterwards. This also lets File.Move, which fails when the target exists,
        ' place the new files.
        Dim L_Dir_In As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(inDB)

        'PMSC_DBのバックアップがFULL形式でない場合を考慮したリストアの事前処理
        '  <PMSC_DB_xxx.mdb>を事前に削除する必要がある
        subDeleteFile(glbDBPATH, "PMSC_DB*.mdb")

        'ProgressBar setting
        glbDlg.ProgressBarR.Value = 0
        glbDlg.ProgressBarR.Minimum = 0
        ' The maximum counts every .mdb in the folder, ADMAXC_DB.mdb included, and every file
        ' advances the bar, moved or not. Example: ADMAXC_DB.mdb plus two ship files give a
        ' maximum of 3.
        glbDlg.ProgressBarR.Maximum = L_Dir_In.GetFiles("*.mdb").Count()

        '指定ディレクトリ内の*.mdbを対象にループ

        Dim L_COUNTER As Short
        For Each L_FileIn As System.IO.FileInfo In L_Dir_In.GetFiles("*.mdb")

            If L_FileIn.Name <> "ADMAXC_DB.mdb" Then

                ' Ship files are moved, not copied, so they leave the backup folder; ADMAXC_DB.mdb
                ' stays where it is.
                File.Move(L_FileIn.FullName, glbDBPATH & L_FileIn.Name)

            End If

            glbDlg.ProgressBarR.Value += 1

        Next

        ' The same ten ship tables as the backup; each one is rewritten in place inside the moved
        ' files.
        Dim L_ARTICLE_pms() As String = New String() {"M_PERIOD", "M_PIC", "M_PLAN", "M_REPORT", "W_OVERDUE_RATE", _
                                                      "T_IMPORTLOG", _
                                                      "T_LTP_IMP_EXP_HISTORY", "T_OVERDUE_RATE", "T_WR_IMP_EXP_HISTORY", _
                                                      "M_CODE_CONV"}

        Dim LcnADmax As Object = Nothing
        Dim L_Com_ADmax_Access As Object = Nothing
        Dim L_DT_ADmax_Access As Object = Nothing

        Dim LcnPms As Object = Nothing
        Dim L_Com_Pms_Access As Object = Nothing

        Dim L_SQL As String = ""

        Try

        ' ADMAXC_DB.mdb接続
        LcnADmax = openDatabaseOLEDB(setStrConn(glbDBPATH & "ADMAXC_DB.mdb", 0))

        setCommandObjOLEDB(L_Com_ADmax_Access, LcnADmax, "")

        'ADMAXC_DBから自船の情報をSELECT
        L_SQL = "SELECT * FROM M_SHIP WHERE Company_ID=" & glbCompanyID & " AND SYSTEM_FLAG1=TRUE ORDER BY SHIP_CODE;"
        setCommandObjOLEDB(L_Com_ADmax_Access, Nothing, L_SQL)

        ' The ship list is loaded fully into a table, so the same command can run UPDATEs on
        ' ADMAXC_DB.mdb while the rows are walked.
        setDataAdapterOLEDB(L_Com_ADmax_Access, L_DT_ADmax_Access)

        '自船の主キー等を各々の船PMSC_DBに記録するためのループ
        For L_COUNTER = 0 To L_DT_ADmax_Access.Rows.Count - 1

            '対象船の中にPMSCのデータベースが存在するかを確認
            If File.Exists(glbDBPATH & "PMSC_DB_" & L_DT_ADmax_Access.Rows(L_COUNTER).Item("SHIP_CODE") & ".mdb") = False Then

                'ADMAXC_DBにおいて、PMSC_DBが存在しない船は対象外として物件管理をオフに
                L_SQL = "UPDATE M_SHIP SET SYSTEM_FLAG1=FALSE WHERE Company_ID=" & glbCompanyID & " " & _
                        "AND SHIP_CODE='" & chkEscapeString(L_DT_ADmax_Access.Rows(L_COUNTER).Item("SHIP_CODE").ToString(), 0) & "';"

                ' A flagged ship with no PMSC_DB file in glbDBPATH loses SYSTEM_FLAG1. The escape
                ' flag 0 matches this Access statement.
                setCommandObjOLEDB(L_Com_ADmax_Access, Nothing, L_SQL)
                L_Com_ADmax_Access.ExecuteNonQuery()

            Else
                'PMSC_DBが存在する場合には会社ID・船IDを更新する

                'UPDATE先のデータベースオブジェクトのオープン
                LcnPms = openDatabaseOLEDB(setStrConn(glbDBPATH & "PMSC_DB_" & L_DT_ADmax_Access.Rows(L_COUNTER).Item("SHIP_CODE") & ".mdb", 0))

                setCommandObjOLEDB(L_Com_Pms_Access, LcnPms, "")

                For i As Short = 0 To L_ARTICLE_pms.Count() - 1

                    Select Case L_ARTICLE_pms(i)
                        Case "T_IMPORTLOG", "W_OVERDUE_RATE"
                            ' There is no WHERE clause: every row in the ship's own file gets the
                            ' current company id. All tables except these two also get the ship's
                            ' SHIP_ID from ADMAXC_DB.mdb. Example: for SHIP_ID 12 under company 5,
                            ' M_PLAN gets Company_ID=5, SHIP_ID=12, but T_IMPORTLOG only gets
                            ' Company_ID=5.
                            L_SQL = "UPDATE " & L_ARTICLE_pms(i) & " SET Company_ID=" & glbCompanyID & ";"
                        Case Else
                            L_SQL = "UPDATE " & L_ARTICLE_pms(i) & " SET Company_ID=" & glbCompanyID & ", " & _
                                    "SHIP_ID=" & L_DT_ADmax_Access.Rows(L_COUNTER).Item("SHIP_ID") & ";"

                    End Select

                    setCommandObjOLEDB(L_Com_Pms_Access, Nothing, L_SQL)
                    L_Com_Pms_Access.ExecuteNonQuery()

                Next

                'PMSにおける作業中ファイルを子コネクション分クローズ　メモリーリークをふせぐ
                subDispose(L_Com_Pms_Access)

                ' Each ship's command and connection are released before the next ship opens its
                ' file into the same variables. After the loop, deleteM_SHIP runs with flag 0 on
                ' the ADMAXC_DB.mdb command.
                closeDatabaseOLEDB(LcnPms)


            End If

        Next


        '利用不可船を物理削除する (FULL,DIFFの場合)
        deleteM_SHIP(L_Com_ADmax_Access, 0)

        Finally

        ' There is no Catch here: errors propagate to the caller after the ship file and
        ' ADMAXC_DB.mdb connections are closed.
        If LcnPms IsNot Nothing Then
            subDispose(L_Com_Pms_Access)
            closeDatabaseOLEDB(LcnPms)
        End If

        'データベースが開かれていた場合閉じる
        subDispose(L_Com_ADmax_Access)

        'ADMAXC_DB.mdbを閉じる
        If LcnADmax IsNot Nothing Then
            closeDatabaseOLEDB(LcnADmax)
        End If

        End Try


    End Sub

    ''' <summary>
    ''' 「PMSC_DBのリストア処理」をMySQLのインポート機能を使って実行する
    ''' </summary>
    ''' <param name="inDB">バックアップ元PMSC_DBの存在するディレクトリパス</param>
    ''' <param name="p_FastMode">0：Safe Restore,　1：Fast Restore</param>
    ''' <remarks></remarks>
    Public Function restoreMySQL_PMSC_DB_PMS(ByVal inDB As String, Optional ByVal p_FastMode As Integer = 0) As Boolean

        ' Counts the values written in the current row so that commas go between them.
        Dim L_RecCount As Short

        ' The same ten ship tables. In the deletes, selects and inserts below, T_IMPORTLOG and
        ' W_OVERDUE_RATE are keyed by SHIP_CODE and the others by SHIP_ID.
        Dim L_ARTICLE_PMS_MYSQL() As String = New String() {"M_PERIOD", "M_PIC", "M_PLAN", "M_REPORT", "W_OVERDUE_RATE", "T_IMPORTLOG", "T_LTP_IMP_EXP_HISTORY", "T_OVERDUE_RATE", "T_WR_IMP_EXP_HISTORY", "M_CODE_CONV"}

        'ADMAXデータベースオブジェクト(MySQL)
        Dim LcnADMAX As Object = Nothing
        Dim L_Com_ADMAX As Object = Nothing

        '自船の情報（データテーブル）
        Dim L_DataReader_ADMAX As Object = Nothing

        '船ごとのPMSC_DBデータベースオブジェクト(ACCESS)
        Dim LcnPMS As Object = Nothing
        Dim L_Com_PMS As Object = Nothing

        'データリーダーオブジェクト
        Dim L_DataReader_ADMAX_ACCESS As Object = Nothing

        'PMSデータベースオブジェクト(MySQL)
        Dim LcnADMAXACCESS As Object = Nothing
        Dim L_Com_ADMAX_ACCESS As Object = Nothing

        'トランザクションオブジェクト
        Dim L_Tran As Object = Nothing

        Dim L_SQL As String = ""

        Dim L_Wstr As String = ""

        Dim L_Ret As Boolean = False

        '******************************************************
        'データベースオープン
        '******************************************************
        LcnADMAX = openDatabase(setStrConn("ADMAX_DB", 1))
        setCommandObj(L_Com_ADMAX, LcnADMAX, "")

        ' Ship tables live in the PMS_DB MySQL database and ships live in ADMAX_DB. Only the PMS
        ' connection gets a transaction.
        LcnADMAXACCESS = openDatabase(setStrConn("PMS_DB", 1))
        setCommandObj(L_Com_ADMAX_ACCESS, LcnADMAXACCESS, "")

        ' In mode 0 the transaction opens before any delete. In fast mode it opens later, after
        ' all TSV files are written, so the file conversion stays outside it.
        If p_FastMode = 0 Then
            'トランザクション開始
            L_Tran = setTransaction(LcnADMAXACCESS, L_Com_ADMAX_ACCESS)
        End If

        'ProgressBar setting
        glbDlg.ProgressBarR.Value = 0
        glbDlg.ProgressBarR.Minimum = 0
        glbDlg.ProgressBarR.Maximum = L_ARTICLE_PMS_MYSQL.Length


        Try

            '***************************************************************************************
            'データベース内から自船の情報を取得
            '***************************************************************************************
            L_SQL = "SELECT * FROM M_SHIP WHERE Company_ID=" & glbCompanyID & " AND SYSTEM_FLAG1=TRUE ORDER BY SHIP_CODE;"

            setCommandObj(L_Com_ADMAX, Nothing, L_SQL)
            ' The flagged ships are loaded into a table, so L_Com_ADMAX can run the SYSTEM_FLAG1
            ' update while they are iterated.
            setDataAdapter(L_Com_ADMAX, L_DataReader_ADMAX)

            ' The maximum becomes tables × flagged ships, for example 10 × 4 = 40. Each ship with
            ' a file advances it once per table.
            glbDlg.ProgressBarR.Maximum = L_ARTICLE_PMS_MYSQL.Length * L_DataReader_ADMAX.Rows.Count()

            For i As Short = 0 To L_DataReader_ADMAX.Rows.Count() - 1


                'データコピー（遅い）の場合は既存データを削除
                If p_FastMode = 0 Then

                    'Delete文を作成
                    For j As Short = 0 To L_ARTICLE_PMS_MYSQL.Length - 1

                        ' Mode 0 clears this ship's rows from every table before checking for its
                        ' file. A ship without a backup file therefore ends with no rows in these
                        ' tables.
                        Select Case L_ARTICLE_PMS_MYSQL(j)
                            Case "T_IMPORTLOG", "W_OVERDUE_RATE"

                                L_SQL = "DELETE FROM " & L_ARTICLE_PMS_MYSQL(j) & " WHERE Company_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(L_DataReader_ADMAX.Rows(i).Item("SHIP_CODE").ToString(), 1) & "';"
                            Case Else

                                L_SQL = "DELETE FROM " & L_ARTICLE_PMS_MYSQL(j) & " WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID=" & L_DataReader_ADMAX.Rows(i).Item("SHIP_ID") & ";"

                        End Select

                        setCommandObj(L_Com_ADMAX_ACCESS, Nothing, L_SQL)

                        L_Com_ADMAX_ACCESS.ExecuteNonQuery()

                    Next

                End If

                '対象船のPMSC_DBが存在するかを確認
                If File.Exists(inDB & "PMSC_DB_" & L_DataReader_ADMAX.Rows(i).Item("SHIP_CODE") & ".mdb") = False Then

                    'PMSC_DBが存在しない船は対象外として物件管理をオフに
                    L_SQL = "UPDATE M_SHIP SET SYSTEM_FLAG1=FALSE WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID=" & L_DataReader_ADMAX.Rows(i).Item("SHIP_ID") & ";"

                    ' The flag is cleared through the ADMAX connection, not through the PMS
                    ' connection the transaction was opened on.
                    setCommandObj(L_Com_ADMAX, Nothing, L_SQL)
                    L_Com_ADMAX.ExecuteNonQuery()

                Else

                    'データベースにコネクト
                    LcnPMS = openDatabaseOLEDB(setStrConn(inDB & "PMSC_DB_" & L_DataReader_ADMAX.Rows(i).Item("SHIP_CODE") & ".mdb", 0))
                    ' These files are read from inDB, not glbDBPATH. inDB must end with a
                    ' separator because the file name is appended directly.
                    setCommandObjOLEDB(L_Com_PMS, LcnPMS, "")

                    For j As Short = 0 To L_ARTICLE_PMS_MYSQL.Length - 1

                        glbDlg.lblCountR.Text = "0"
                        glbDlg.lblCountR.Refresh()

                        Select Case L_ARTICLE_PMS_MYSQL(j)
                            Case "T_IMPORTLOG", "W_OVERDUE_RATE"
                                ' Inside the ship's own file, only these two tables are filtered,
                                ' by company and ship code with escape flag 0 for Access; the
                                ' other tables are read whole.
                                L_SQL = "SELECT * FROM " & L_ARTICLE_PMS_MYSQL(j) & " WHERE Company_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(L_DataReader_ADMAX.Rows(i).Item("SHIP_CODE").ToString(), 0) & "';"
                            Case Else
                                L_SQL = "SELECT * FROM " & L_ARTICLE_PMS_MYSQL(j) & ";"

                        End Select

                        setCommandObjOLEDB(L_Com_PMS, Nothing, L_SQL)

                        L_DataReader_ADMAX_ACCESS = setDataReaderOLEDB(L_Com_PMS)


                        If p_FastMode = 0 Then

                            'データコピー（遅い）

                            While L_DataReader_ADMAX_ACCESS.Read

                                L_RecCount = 0
                                Select Case L_ARTICLE_PMS_MYSQL(j)
                                    Case "T_IMPORTLOG", "W_OVERDUE_RATE"

                                        L_SQL = "INSERT INTO " & L_ARTICLE_PMS_MYSQL(j) & " (COMPANY_ID"

                                    Case Else

                                        L_SQL = "INSERT INTO " & L_ARTICLE_PMS_MYSQL(j) & " (COMPANY_ID,SHIP_ID"

                                End Select

                                ' The key columns COMPANY_ID, SHIP_ID, PERIOD_ID, PIC_ID, PLAN_ID,
                                ' REPORT_ID and SERIAL are not copied. COMPANY_ID comes from
                                ' glbCompanyID, and SHIP_ID, except in the two code-keyed tables,
                                ' comes from the master ship row.
                                For COL_COUNT As Short = 0 To L_DataReader_ADMAX_ACCESS.FieldCount() - 1

                                    Select Case L_DataReader_ADMAX_ACCESS.GetName(COL_COUNT).ToString().ToUpper()
                                        Case "COMPANY_ID"
                                        Case "SHIP_ID"
                                        Case "PERIOD_ID"
                                        Case "PIC_ID"
                                        Case "PLAN_ID"
                                        Case "REPORT_ID"
                                        Case "SERIAL"
                                        Case Else
                                            L_SQL &= ","
                                            L_SQL &= L_DataReader_ADMAX_ACCESS.GetName(COL_COUNT)
                                    End Select

                                Next

                                L_SQL &= ") VALUES ("

                                L_SQL &= glbCompanyID.ToString() & ","


                                Select Case L_ARTICLE_PMS_MYSQL(j)
                                    Case "T_IMPORTLOG", "W_OVERDUE_RATE"

                                    Case Else
                                        L_SQL &= L_DataReader_ADMAX.Rows(i).Item("SHIP_ID").ToString() & ","

                                End Select

                                For COL_COUNT As Short = 0 To L_DataReader_ADMAX_ACCESS.FieldCount() - 1

                                    Select Case L_DataReader_ADMAX_ACCESS.GetName(COL_COUNT).ToString().ToUpper()
                                        Case "COMPANY_ID"
                                        Case "SHIP_ID"
                                        Case "PERIOD_ID"
                                        Case "PIC_ID"
                                        Case "PLAN_ID"
                                        Case "REPORT_ID"
                                        Case "SERIAL"
                                        Case Else
                                            If L_RecCount > 0 Then
                                                L_SQL &= ", "
                                            End If
                                            Select Case L_DataReader_ADMAX_ACCESS.GetFieldType(COL_COUNT).Name
                                                Case "String"
                                                    ' Strings are escaped with flag 1 here because MySQL
                                                    ' parses this INSERT, even though the values came
                                                    ' from Access.
                                                    L_Wstr = chkEscapeString(L_DataReader_ADMAX_ACCESS.GetValue(COL_COUNT).ToString(), 1)
                                                    L_SQL &= "'" & L_Wstr & "'"
                                                Case "DateTime"
                                                    If IsDBNull(L_DataReader_ADMAX_ACCESS.GetValue(COL_COUNT)) Then

                                                        L_SQL &= "NULL"

                                                    Else
                                                        L_SQL &= "'" & Format(L_DataReader_ADMAX_ACCESS.GetValue(COL_COUNT), "yyyy/MM/dd HH:mm:ss") & "'"

                                                    End If
                                                Case Else
                                                    If IsDBNull(L_DataReader_ADMAX_ACCESS.GetValue(COL_COUNT)) Then
                                                        L_SQL &= "0"
                                                    Else
                                                        L_SQL &= L_DataReader_ADMAX_ACCESS.GetValue(COL_COUNT)
                                                    End If
                                            End Select
                                            L_RecCount += 1
                                    End Select

                                Next
                                L_SQL &= ");"

                                ' Each row becomes a separate INSERT on the PMS command. lblCountR
                                ' shows the running row count for the table.
                                setCommandObj(L_Com_ADMAX_ACCESS, Nothing, L_SQL)

                                L_Com_ADMAX_ACCESS.ExecuteNonQuery()

                                glbDlg.lblCountR.Text += 1
                                glbDlg.lblCountR.Refresh()

                            End While

                            closeDataReaderOLEDB(L_DataReader_ADMAX_ACCESS)

                        Else
                            'TSVファイルに変換（速い）

                            Dim L_Quates As Boolean = True

                            Dim L_COLUMN_SQL As String = ""

                            glbDlg.lblStatus.Text = "Converting..."

                            ' Fast mode builds the table as TSV text in memory. The first line is
                            ' the comma-separated column list, later used both as the skipped
                            ' header and as the LOAD DATA column list. Each following line holds
                            ' one row's values separated by tabs.
                            Dim L_TSV_DATA As System.Text.StringBuilder = New System.Text.StringBuilder()

                            While L_DataReader_ADMAX_ACCESS.Read

                                '1行目に列名を出力する
                                If L_Quates Then

                                    L_RecCount = 0
                                    Select Case L_ARTICLE_PMS_MYSQL(j)
                                        Case "T_IMPORTLOG", "W_OVERDUE_RATE"
                                            L_COLUMN_SQL = "COMPANY_ID"
                                        Case Else
                                            L_COLUMN_SQL = "COMPANY_ID,SHIP_ID"
                                    End Select

                                    For COL_COUNT As Short = 0 To L_DataReader_ADMAX_ACCESS.FieldCount() - 1

                                        Select Case L_DataReader_ADMAX_ACCESS.GetName(COL_COUNT).ToString().ToUpper()
                                            Case "COMPANY_ID"
                                            Case "SHIP_ID"
                                            Case "PERIOD_ID"
                                            Case "PIC_ID"
                                            Case "PLAN_ID"
                                            Case "REPORT_ID"
                                            Case "SERIAL"
                                            Case Else
                                                L_COLUMN_SQL &= ","
                                                L_COLUMN_SQL &= L_DataReader_ADMAX_ACCESS.GetName(COL_COUNT)
                                        End Select

                                    Next

                                    L_TSV_DATA.Append(L_COLUMN_SQL & vbCrLf)

                                    L_Quates = False
                                End If

                                ' The company id and, except in the two code-keyed tables, the
                                ' ship id lead every line, in the same order as the header.
                                L_TSV_DATA.Append("""" & glbCompanyID.ToString() & """" & vbTab)

                                Select Case L_ARTICLE_PMS_MYSQL(j)
                                    Case "T_IMPORTLOG", "W_OVERDUE_RATE"

                                    Case Else
                                        L_TSV_DATA.Append("""" & L_DataReader_ADMAX.Rows(i).Item("SHIP_ID").ToString() & """" & vbTab)

                                End Select

                                For COL_COUNT As Short = 0 To L_DataReader_ADMAX_ACCESS.FieldCount() - 1

                                    Select Case L_DataReader_ADMAX_ACCESS.GetName(COL_COUNT).ToString().ToUpper()
                                        Case "COMPANY_ID"
                                        Case "SHIP_ID"
                                        Case "PERIOD_ID"
                                        Case "PIC_ID"
                                        Case "PLAN_ID"
                                        Case "REPORT_ID"
                                        Case "SERIAL"
                                        Case Else
                                            Select Case L_DataReader_ADMAX_ACCESS.GetFieldType(COL_COUNT).Name
                                                Case "String"
                                                    ' Strings are enclosed in double quotes with any
                                                    ' inner quotes doubled, matching ENCLOSED BY and
                                                    ' ESCAPED BY in the load. Example: company 5, ship
                                                    ' 12, the text He said "hi" and a True flag give "5"
                                                    ' tab "12" tab "He said ""hi""" tab 1.
                                                    L_Wstr = Replace(L_DataReader_ADMAX_ACCESS.GetValue(COL_COUNT).ToString(), """", """""", 1, -1, CompareMethod.Text)
                                                    L_TSV_DATA.Append("""" & L_Wstr & """")
                                                Case "DateTime"
                                                    If IsDBNull(L_DataReader_ADMAX_ACCESS.GetValue(COL_COUNT)) Then
                                                        ' A null date is written as an unquoted NULL, and
                                                        ' Boolean columns as a bare 1 or 0.
                                                        L_TSV_DATA.Append("NULL")
                                                    Else
                                                        L_TSV_DATA.Append("""" & Format(L_DataReader_ADMAX_ACCESS.GetValue(COL_COUNT), "yyyy/MM/dd HH:mm:ss") & """")
                                                    End If
                                                Case "Boolean"
                                                    If CBool(L_DataReader_ADMAX_ACCESS.GetValue(COL_COUNT)) Then
                                                        L_TSV_DATA.Append("1")
                                                    Else
                                                        L_TSV_DATA.Append("0")
                                                    End If
                                                Case Else
                                                    If IsDBNull(L_DataReader_ADMAX_ACCESS.GetValue(COL_COUNT)) Then
                                                        ' Other null values become a quoted 0.
                                                        L_TSV_DATA.Append("""0""")
                                                    Else
                                                        L_TSV_DATA.Append(""""c & L_DataReader_ADMAX_ACCESS.GetValue(COL_COUNT) & """"c)
                                                    End If
                                            End Select
                                            L_TSV_DATA.Append(vbTab)
                                    End Select

                                Next

                                ' Removes the tab after the last value, then ends the line with
                                ' CRLF, the terminator named in the load statement.
                                L_TSV_DATA.Remove(L_TSV_DATA.Length - 1, 1)
                                L_TSV_DATA.Append(vbCrLf)

                                L_RecCount += 1

                                glbDlg.lblCountR.Text += 1
                                glbDlg.lblCountR.Refresh()

                            End While

                            closeDataReaderOLEDB(L_DataReader_ADMAX_ACCESS)

                            '船・テーブルごとのTSVファイルに出力
                            Dim L_TSV_NAME As String = glbINIPATH & "\Temp\" & L_DataReader_ADMAX.Rows(i).Item("SHIP_CODE") & "_" & L_ARTICLE_PMS_MYSQL(j) & ".tsv"

                            ' Writes one file per ship and table, named <SHIP_CODE>_<TABLE>.tsv
                            ' under glbINIPATH\Temp, in shift_jis to pair with CHARACTER SET cp932
                            ' in the load. A table with no rows gives an empty file.
                            Dim L_SW_DATA As System.IO.StreamWriter = New System.IO.StreamWriter(L_TSV_NAME, False, System.Text.Encoding.GetEncoding("shift_jis"))
                            L_SW_DATA.Write(L_TSV_DATA)
                            L_SW_DATA.Close()

                        End If

                        glbDlg.lblCountR.Text = ""
                        glbDlg.lblCountR.Refresh()

                        glbDlg.ProgressBarR.Value += 1
                        glbDlg.ProgressBarR.Refresh()

                    Next

                    subDispose(L_Com_PMS)
                    closeDatabaseOLEDB(LcnPMS)

                End If

            Next

            ' Second fast-mode pass. Inside one transaction on the PMS connection, each flagged
            ' ship's rows are deleted from every table and the TSV written for that ship is
            ' loaded.
            If p_FastMode = 1 Then

                'トランザクション開始
                L_Tran = setTransaction(LcnADMAXACCESS, L_Com_ADMAX_ACCESS)

                glbDlg.lblStatus.Text = "Restoring..."

                For i As Short = 0 To L_DataReader_ADMAX.Rows.Count() - 1

                    For j As Short = 0 To L_ARTICLE_PMS_MYSQL.Length - 1

                        Select Case L_ARTICLE_PMS_MYSQL(j)
                            Case "T_IMPORTLOG", "W_OVERDUE_RATE"
                                L_SQL = "DELETE FROM " & L_ARTICLE_PMS_MYSQL(j) & " WHERE Company_ID=" & glbCompanyID & " AND SHIP_CODE='" & chkEscapeString(L_DataReader_ADMAX.Rows(i).Item("SHIP_CODE").ToString(), 1) & "';"

                            Case Else

                                L_SQL = "DELETE FROM " & L_ARTICLE_PMS_MYSQL(j) & " WHERE Company_ID=" & glbCompanyID & " AND SHIP_ID=" & L_DataReader_ADMAX.Rows(i).Item("SHIP_ID") & ";"

                        End Select

                        setCommandObj(L_Com_ADMAX_ACCESS, Nothing, L_SQL)

                        L_Com_ADMAX_ACCESS.ExecuteNonQuery()

                        ' A ship without a backup file still has its rows deleted, but it has no
                        ' TSV to load.
                        If File.Exists(inDB & "PMSC_DB_" & L_DataReader_ADMAX.Rows(i).Item("SHIP_CODE") & ".mdb") = False Then
                            Continue For
                        End If

                        '船・テーブルごとのTSVファイルをインポート
                        Dim L_TSV_NAME As String = glbINIPATH & "\Temp\" & L_DataReader_ADMAX.Rows(i).Item("SHIP_CODE") & "_" & L_ARTICLE_PMS_MYSQL(j) & ".tsv"

                        'FILE OPEN
                        Dim L_SR_DATA As System.IO.StreamReader = New System.IO.StreamReader(L_TSV_NAME, System.Text.Encoding.GetEncoding("shift_jis"))

                        If IsNothing(L_SR_DATA) = False Then

                            Dim L_Columns As String

                            ' Only the header line is read. It is missing when the table had no
                            ' rows, and in that case no load is run.
                            L_Columns = L_SR_DATA.ReadLine        ' read First Row
                            L_SR_DATA.Close()

                            If String.IsNullOrEmpty(L_Columns) = False Then

                            ' The path goes inside a MySQL string literal, so backslashes and
                            ' single quotes are doubled. Example: C:\App\Temp\S1_M_PLAN.tsv
                            ' becomes C:\\App\\Temp\\S1_M_PLAN.tsv.
                            L_TSV_NAME = Replace(L_TSV_NAME, "\", "\\", 1, -1, CompareMethod.Text)  ' TSV fileName fullPath
                            L_TSV_NAME = Replace(L_TSV_NAME, "'", "''", 1, -1, CompareMethod.Text)

                            ' LOCAL makes the client send the file from this machine's Temp
                            ' folder. IGNORE 1 LINES skips the header, which is then reused as the
                            ' column list.
                            L_SQL = "LOAD DATA LOCAL INFILE '" & L_TSV_NAME & "' "
                            L_SQL &= "INTO TABLE " & L_ARTICLE_PMS_MYSQL(j) & " "

                            L_SQL &= "CHARACTER SET cp932 "

                            L_SQL &= "FIELDS TERMINATED BY '\t' "
                            L_SQL &= "ENCLOSED BY '""' ESCAPED BY '""' "

                            L_SQL &= "LINES TERMINATED BY '\r\n'"

                            L_SQL &= "IGNORE 1 LINES "

                            L_SQL &= "(" & L_Columns & ");"

                            setCommandObj(L_Com_ADMAX_ACCESS, Nothing, L_SQL)

                            L_Com_ADMAX_ACCESS.ExecuteNonQuery()

                            End If

                        End If


                    Next

                Next

            End If

            'トランザクションコミット
            L_Tran.Commit()

            ' After the commit, the PMS connection is closed here, before deleteM_SHIP runs with
            ' flag 1 on the ADMAX command.
            subDispose(L_Com_ADMAX_ACCESS)
            closeDatabase(LcnADMAXACCESS)

            '利用停止フラグの立っている船は物理削除する
            deleteM_SHIP(L_Com_ADMAX, 1)

            L_Ret = True

        Catch ex As Exception

            'トランザクションロールバック
            If L_Tran IsNot Nothing Then
                ' In fast mode, L_Tran is still Nothing if the failure happened before the load
                ' pass opened the transaction.
                L_Tran.RollBack()
            End If
            L_Ret = False
            WriteTraceLog("mdlfuncPMS -> restore_PMSC_DB_PMS() " & ex.ToString(), Nothing)
            glbMSG = "SYSTEM Error !! " & Chr(13) & Chr(10) & ex.Message
            gclsMessageBox.Show(glbMSG, glbAPPTITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

        Finally

            ' LcnPMS may still be open if a ship's table copy failed. The PMS connection is closed
            ' again only if it was assigned, while the ADMAX command and connection are released
            ' in every case.
            If LcnPMS IsNot Nothing Then
                subDispose(L_Com_PMS)
                closeDatabaseOLEDB(LcnPMS)
            End If

            If LcnADMAXACCESS IsNot Nothing Then
                subDispose(L_Com_ADMAX_ACCESS)
                closeDatabase(LcnADMAXACCESS)
            End If

            subDispose(L_Com_ADMAX)                  'コマンドオブジェクト開放
            closeDatabase(LcnADMAX)

        End Try

        Return L_Ret

    End Function

End Module
