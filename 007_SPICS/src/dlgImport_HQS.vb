Imports System.IO
Imports System.Runtime.InteropServices
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.Win

Partial Public Class dlgImport_HQS
    Inherits System.Windows.Forms.Form

    '''----------------------------------------------------------------------
    ''' <summary>
    '''     データのインポート処理をします｡ </summary>
    ''' <returns>
    '''     処理結果  成功：True  失敗：False</returns>
    ''' <remarks>
    ''' </remarks>
    '''----------------------------------------------------------------------
    Private Function ImportFunction() As Boolean
        ' The method returns False without touching the form when the import file is missing,
        ' False after restoring the form when the version check fails, False from the Catch block
        ' on any exception, and True only after every selected section and the ImpExp_History
        ' insert have succeeded.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        ' The file check runs before the form is disabled or any connection is opened, so this
        ' early return has nothing to restore or close.
        If Not File.Exists(g_ImportMDBFileL) Then
            glbMSG = setIfLangText("The specified import file is not found.", "指定されたインポートファイルが見つかりません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod.Name)
            Return False
        End If

        '操作不可にする
        Me.Enabled = False
        ' The form stays disabled until every exit path re-enables it: the version-check return,
        ' the success path and the Catch block.
        Me.Cursor = Cursors.WaitCursor

        ' These data objects are declared as Object and used through late-bound calls such as
        ' read, Item and ExecuteNonQuery, so this code relies on Option Strict being off.
        Dim cnCMN As Object = Nothing
        Dim cmCMN As Object = Nothing
        Dim rdCMN As Object = Nothing

        '       Master格納配列
        Dim cnMASTER As Object = Nothing
        ' cnMASTER and cmMASTER are opened only inside the chkMaster branch, which is why the
        ' Catch block closes them only when they are not Nothing.
        Dim cmMASTER As Object = Nothing

        ' cnMDB reads the list tables of the import file. cmdQUERY and cmdQUERY2 are also bound to
        ' it, so their writes go into the import file, not the main database.
        Dim cnMDB As Object = Nothing
        Dim cmMDB As Object = Nothing

        '       History格納配列
        Dim cnHIST As Object = Nothing
        ' History queries use their own connection, cnHIST, to the same file. A history reader can
        ' then be opened and read to the end while rdMDB is still positioned on its parent list
        ' row.
        Dim cmHIST As Object = Nothing
        Dim rdMDB As Object = Nothing
        Dim rdHIST As Object = Nothing

        Dim Datasql As String = ""
        Dim Datasql2 As String = ""
        ' The requisition and delivery date bounds stay Nothing unless a Made_On range is found.
        ' They are written to ImpExp_History only when the matching checkbox is ticked.
        Dim strMinDate As Object = Nothing
        Dim strMaxDate As Object = Nothing
        Dim strMinDate_DV As Object = Nothing
        Dim strMaxDate_DV As Object = Nothing

        ' One Jet 4.0 OLE DB connection string to the chosen import file is used for cnMDB, cnHIST
        ' and the gcEquipment call.
        Dim constr As String
        constr = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                 "Data Source=" & g_ImportMDBFileL & ";" & _
                 "Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"

        '       インポートファイル内のDBバージョンをチェック
        If checkDBVER(g_ImportMDBFileL, glbCNN_SHPDB) = False Then
            ' checkDBVER runs before any connection is opened, so this branch only has to undo the
            ' disabled form and the wait cursor.
            glbMSG = setIfLangText("This export file is made by old version. Please export after updating to the new version of Shipboard system.", "このファイルは古いバージョンで作成されています。本船システムをバージョンアップした後、エクスポートして下さい｡ ")
            log.WarnFormat("[MESSAGE] {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            log.DebugFormat("[TRACE] Return {0} : {1}", 4, System.Reflection.MethodBase.GetCurrentMethod.Name)
            Return False
        End If

        '		読込モードでMDBをOPEN
        cnMDB = openDatabaseOLEDB(constr)
        setCommandObjOLEDB(cmMDB, cnMDB, "")

        cnHIST = openDatabaseOLEDB(constr)
        setCommandObjOLEDB(cmHIST, cnHIST, "")

        '        メインDB Connection
        cnCMN = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmCMN, cnCMN, "")

        ' Each section below resets Value to 0 and sets Maximum to its own row count, so the bar
        ' restarts per section. In the list/history sections it restarts per parent list row.
        ProgBar.Minimum = 0
        ProgBar.Maximum = 100
        ProgBar.Value = 0
        ProgBar.Visible = True

        Try

            If chkCSMD.Checked = True Then

                '                WorkTable データの取込み
                Datasql = "SELECT * FROM CSMD_List WHERE DEPT_CODE='E'"
                ' A filter written for 'E' is turned into its inverse when INIT_DEPT is 0. For
                ' example, "SELECT * FROM CSMD_List WHERE DEPT_CODE='E'" becomes "... WHERE
                ' DEPT_CODE<>'E'". Every section below uses the same Replace pattern, so the
                ' literal ='E' must stay in each query text for the switch to work.
                If glbAppInfo.INIT_DEPT = 0 Then
                    Datasql = Replace(Datasql, "='E'", "<>'E'")
                End If
                setCommandObjOLEDB(cmMDB, Nothing, Datasql)

                rdMDB = setDataReaderOLEDB(cmMDB)
                ' For each CSMD_List row in the file, the matching target row is looked up by
                ' company, ship, department and list ID. The write statement is built from both
                ' and executed, and then the row's CSMD_History records are imported the same way.
                While (rdMDB.read)

                    Datasql = "SELECT * FROM CSMD_List "
                    Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                    Datasql = Datasql & "AND CSMD_List_ID=" & rdMDB.Item("CSMD_List_ID") & ";"
                    setCommandObj(cmCMN, Nothing, Datasql)
                    rdCMN = setDataReader(cmCMN)

                    ' mekeExecuteSQL receives the source row and the target lookup reader and
                    ' returns the write statement to run. Later sections test its first six
                    ' characters for UPDATE or INSERT, so both forms are expected from it.
                    Datasql = mekeExecuteSQL(rdMDB, rdCMN, "CSMD_List", "CSMD_L_ID", "CSMD_List_ID", True)
                    ' The lookup reader is closed before cmCMN is repointed at the write
                    ' statement, so no reader remains open on cnCMN while the write executes.
                    closeDataReader(rdCMN)
                    Call setCommandObj(cmCMN, Nothing, Datasql)
                    log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                    cmCMN.ExecuteNonQuery()

                    Datasql = "SELECT COUNT(*) FROM CSMD_History "
                    Datasql = Datasql & "WHERE DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' AND CSMD_List_ID=" & rdMDB.Item("CSMD_List_ID") & ";"
                    setCommandObjOLEDB(cmHIST, Nothing, Datasql)

                    ' 変更するレコード数を取得
                    Dim count As Long = cmHIST.ExecuteScalar
                    ProgBar.Value = 0
                    ProgBar.Maximum = count

                    Datasql = "SELECT * FROM CSMD_History "
                    Datasql = Datasql & "WHERE DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' AND CSMD_List_ID=" & rdMDB.Item("CSMD_List_ID") & ";"
                    setCommandObjOLEDB(cmHIST, Nothing, Datasql)

                    rdHIST = setDataReaderOLEDB(cmHIST)
                    While (rdHIST.Read)
                        Datasql = "SELECT * FROM CSMD_History "
                        Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                        Datasql = Datasql & "AND CSMD_History_ID=" & rdHIST.Item("CSMD_History_ID") & ";"
                        setCommandObj(cmCMN, Nothing, Datasql)
                        rdCMN = setDataReader(cmCMN)

                        Datasql = mekeExecuteSQL(rdHIST, rdCMN, "CSMD_History", "CSMD_H_ID", "CSMD_History_ID", True)
                        closeDataReader(rdCMN)
                        Call setCommandObj(cmCMN, Nothing, Datasql)
                        log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                        cmCMN.ExecuteNonQuery()
                        ProgBar.Value += 1

                        ' The form was disabled at the start, so pumping messages here mainly lets
                        ' the progress bar repaint during long loops. Input to this form is not
                        ' acted on.
                        Application.DoEvents()

                    End While
                    closeDataReaderOLEDB(rdHIST)

                End While
                closeDataReaderOLEDB(rdMDB)

            End If

            If chkREQS.Checked = False Then
                ' When requisitions are not selected, the ORDER import and its date range are
                ' skipped. strMinDate and strMaxDate stay Nothing, which is harmless because the
                ' history insert reads them only when chkREQS is ticked.
                GoTo DELIV_Import
            End If


            Dim cmdQUERY As Object = Nothing      '//[Ship] - INF OF SHIP
            ' cmdQUERY runs on cnMDB, so the PARTS_Master2 flag updates issued below change the
            ' import file itself. The PARTS_Master2 pass further down later reads those flags.
            setCommandObjOLEDB(cmdQUERY, cnMDB, "")

            '            ORDER_List Table のインポート
            Datasql = "SELECT * FROM ORDER_List WHERE DEPT_CODE='E'"
            If glbAppInfo.INIT_DEPT = 0 Then
                Datasql = Replace(Datasql, "='E'", "<>'E'")
            End If
            setCommandObjOLEDB(cmMDB, Nothing, Datasql)

            rdMDB = setDataReaderOLEDB(cmMDB)
            ' ORDER_List rows take one of two paths. If the source row has Asses set and a
            ' non-empty Linking_ID, only IDs in the main database are realigned and nothing is
            ' imported for that row. Otherwise the row and its history are imported, unless the
            ' main database already has Asses set for that ID.
            While (rdMDB.read)

                '                データに更新がある場合の処理                
                'other ship already  analyze  , not update to main ships
                If rdMDB.Item("Asses") And _
                    DECODE_Str(rdMDB.Item("Linking_ID")) <> "" Then
                    '	        MDBのORDER_List_IDがメインと異なっていた場合は、MDBのORDER_List_IDを更新します
                    '	        メインのID
                    Datasql = "SELECT ORDER_List_ID,Linking_ID FROM ORDER_List "
                    ' The existing main-database row is found by Linking_ID rather than
                    ' ORDER_List_ID, because the point of this branch is to detect a row whose
                    ' ORDER_List_ID differs from the file's.
                    Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                    Datasql = Datasql & "AND Linking_ID='" & DECODE_Str(rdMDB.Item("Linking_ID")) & "';"
                    setCommandObj(cmCMN, Nothing, Datasql)
                    rdCMN = setDataReader(cmCMN)

                    If rdCMN.Read Then
                        If rdCMN.Item("ORDER_List_ID") <> rdMDB.Item("ORDER_List_ID") Then
                            ' Both values are copied into locals before the reader is closed,
                            ' because the two UPDATE statements below need them after the reader
                            ' is gone.
                            Dim Order_List_ID As Long = rdCMN.Item("ORDER_List_ID")
                            Dim Linking_ID As String = rdCMN.Item("Linking_ID")
                            closeDataReader(rdCMN)

                            '	メインのID
                            Datasql = "UPDATE ORDER_List SET ORDER_List_ID=" & rdMDB.Item("ORDER_List_ID") & " "
                            Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                            ' Linking_ID matches the file row's Linking_ID because the lookup
                            ' filtered on it, so this renumbers exactly the row that was found.
                            Datasql = Datasql & "And Linking_ID='" & Linking_ID & "';"

                            setCommandObj(cmCMN, Nothing, Datasql)
                            log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                            cmCMN.ExecuteNonQuery()

                            '	MDBのID
                            Datasql = "UPDATE ORDER_History SET ORDER_List_ID=" & rdMDB.Item("ORDER_List_ID") & " "
                            Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                            ' ORDER_History rows still carry the old main-database ORDER_List_ID,
                            ' captured in Order_List_ID before the list row was renumbered. This
                            ' moves them to the file's ID so list and history stay linked. For
                            ' example, if the main database has ID 57 and the file has ID 80,
                            ' history rows with 57 become 80.
                            Datasql = Datasql & "And ORDER_List_ID=" & Order_List_ID & ";"
                            setCommandObj(cmCMN, Nothing, Datasql)
                            log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                            cmCMN.ExecuteNonQuery()


                        End If

                    End If
                    ' On the renumbering path the reader was already closed before the updates.
                    ' Here it is closed for the cases where no row matched or the IDs were equal.
                    closeDataReader(rdCMN)

                Else
                    'check ship already update data import
                    'already update data from Asses flag check
                    '	        取込み先の本船で、すでに更新されていればスキップし、ORDER_List,ORDER_HistoryはUpdateしない
                    '	        ORDER_Listの更新フラグをチェックする

                    Datasql = "SELECT Asses FROM ORDER_List "
                    Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                    Datasql = Datasql & "AND ORDER_List_ID=" & rdMDB.Item("ORDER_List_ID") & ";"
                    setCommandObj(cmCMN, Nothing, Datasql)

                    rdCMN = setDataReader(cmCMN)

                    ' With AndAlso, a missing main-database row makes Read return False, so the
                    ' Else path runs and the row is imported. Only an existing row with Asses true
                    ' is skipped, and its history is skipped with it.
                    If (rdCMN.Read) AndAlso (rdCMN.Item("Asses")) Then
                        'TRUEの場合は、すでに他の船で解析で評価済みなのでスキップする
                        closeDataReader(rdCMN)


                    Else
                        closeDataReader(rdCMN)
                        '	他の本船において評価が付けられていない場合はUPDATEする
                        '	情報の更新があった場合において、ORDER_Listのインポートを行う
                        '	        既存のデータを確認するため＋検索条件部を指定する
                        Datasql = "SELECT * FROM ORDER_List "
                        Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " And SHIP_ID=" & glbAppInfo.SHIP_ID & " And DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                        Datasql = Datasql & "AND ORDER_List_ID=" & rdMDB.Item("ORDER_List_ID") & ";"

                        setCommandObj(cmCMN, Nothing, Datasql)
                        rdCMN = setDataReader(cmCMN)

                        ' Only this ORDER_List import path replaces the main-database row from the
                        ' file. The renumbering path above leaves the row's other columns
                        ' untouched.
                        Datasql = mekeExecuteSQL(rdMDB, rdCMN, "ORDER_List", "ORDER_L_ID", "ORDER_List_ID", True)
                        closeDataReader(rdCMN)

                        Call setCommandObj(cmCMN, Nothing, Datasql)
                        log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                        cmCMN.ExecuteNonQuery()

                        '変更するレコードを特定する
                        Datasql = "SELECT COUNT(*) FROM ORDER_History "
                        Datasql = Datasql & "WHERE DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' AND ORDER_List_ID=" & rdMDB.Item("ORDER_List_ID") & ";"
                        setCommandObjOLEDB(cmHIST, Nothing, Datasql)

                        ' 変更するレコード数を取得
                        Dim count As Long = cmHIST.ExecuteScalar
                        ProgBar.Value = 0
                        ProgBar.Maximum = count

                        Datasql = "SELECT * FROM ORDER_History "
                        Datasql = Datasql & "WHERE DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' AND ORDER_List_ID=" & rdMDB.Item("ORDER_List_ID") & ";"
                        setCommandObjOLEDB(cmHIST, Nothing, Datasql)

                        rdHIST = setDataReaderOLEDB(cmHIST)

                        While (rdHIST.Read)
                            Datasql = "SELECT * FROM ORDER_History "
                            ' The department for the history lookup comes from the history row
                            ' itself, while the list lookup used the list row's DEPT_CODE.
                            Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdHIST.Item("DEPT_CODE") & "' "
                            Datasql = Datasql & "AND ORDER_History_ID=" & rdHIST.Item("ORDER_History_ID") & ";"

                            setCommandObj(cmCMN, Nothing, Datasql)
                            rdCMN = setDataReader(cmCMN)

                            ' History rows use makeExecuteSQLForORDR instead of mekeExecuteSQL.
                            ' The result is still tested below as an UPDATE or INSERT statement.
                            Datasql = makeExecuteSQLForORDR(rdHIST, rdCMN, "ORDER_History", "ORDER_H_ID", "ORDER_History_ID")
                            closeDataReader(rdCMN)
                            Call setCommandObj(cmCMN, Nothing, Datasql)
                            log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                            cmCMN.ExecuteNonQuery()

                            Datasql2 = "UPDATE PARTS_Master2 SET "
                            ' The kind of history write decides the flag put on the part in the
                            ' file's PARTS_Master2. An UPDATE of an existing history row clears it
                            ' to '', and an INSERT of a new one sets 'U'. For example, a new
                            ' ORDER_History row for part 120 leaves PARTS_Master2 part 120 flagged
                            ' 'U'.
                            If Datasql.Substring(0, 6) = "UPDATE" Then
                                'Update の時
                                Datasql2 = Datasql2 & "APPLICATION_FLAG='' "
                            Else
                                'Insert の時
                                Datasql2 = Datasql2 & "APPLICATION_FLAG='U' "
                            End If
                            Datasql2 = Datasql2 & "WHERE DEPT_CODE='" & rdHIST.Item("DEPT_CODE") & "' AND PARTS_Master_ID=" & rdHIST.Item("PARTS_Master_ID") & ";"
                            ' The WHERE clause uses only DEPT_CODE and PARTS_Master_ID, because
                            ' PARTS_Master2 is queried in the file without company or ship
                            ' columns.
                            setCommandObjOLEDB(cmdQUERY, Nothing, Datasql2)
                            log.InfoFormat("[DB] SQL Write Command : {0}", Datasql2)
                            cmdQUERY.ExecuteNonQuery()
                            ProgBar.Value += 1

                        End While
                        closeDataReaderOLEDB(rdHIST)



                        ' In this section messages are pumped once per ORDER_List row after its
                        ' history loop, not once per history row.
                        Application.DoEvents()
                    End If
                End If


            End While
            closeDataReaderOLEDB(rdMDB)

            ' The requisition range is taken from every ORDER_List row in the file for the
            ' department, including rows that were skipped or only renumbered above.
            Datasql = "SELECT MIN(Made_On) As Min_Date, MAX(Made_On) As Max_Date FROM ORDER_List WHERE DEPT_CODE='E';"
            If glbAppInfo.INIT_DEPT = 0 Then
                Datasql = Replace(Datasql, "='E'", "<>'E'")
            End If
            setCommandObjOLEDB(cmMDB, Nothing, Datasql)

            rdMDB = setDataReaderOLEDB(cmMDB)
            If rdMDB.Read Then
                ' A NULL Min_Date means the file has no ORDER_List rows for the department. The
                ' range then falls back to the main database's range for this company, ship and
                ' department, and stays Nothing if that is empty too.
                If IsDBNull(rdMDB.Item("Min_Date")) = False Then
                    strMinDate = CDate(rdMDB.Item("Min_Date"))
                    strMaxDate = CDate(rdMDB.Item("Max_Date"))
                Else

                    Datasql = "SELECT MIN(Made_On) As Min_Date, MAX(Made_On) As Max_Date FROM ORDER_List WHERE COMPANY_ID=@COMPANY_ID AND SHIP_ID=@SHIP_ID AND DEPT_CODE='E';"
                    If glbAppInfo.INIT_DEPT = 0 Then
                        Datasql = Replace(Datasql, "='E'", "<>'E'")
                    End If
                    setCommandObj(cmCMN, Nothing, Datasql)
                    ' This is the only query here that uses named parameters. Parameters.Clear
                    ' afterwards keeps these values from being attached to the later concatenated
                    ' statements that reuse cmCMN.
                    cmCMN.Parameters.AddWithValue("@COMPANY_ID", glbCompanyID)
                    cmCMN.Parameters.AddWithValue("@SHIP_ID", glbAppInfo.SHIP_ID)
                    rdCMN = setDataReader(cmCMN)
                    If rdCMN.Read() AndAlso IsDBNull(rdCMN.Item("Min_Date")) = False Then
                        strMinDate = CDate(rdCMN.Item("Min_Date"))
                        strMaxDate = CDate(rdCMN.Item("Max_Date"))
                    End If
                    closeDataReader(rdCMN)
                    cmCMN.Parameters.Clear()

                End If
            End If
            closeDataReaderOLEDB(rdMDB)

            subDispose(cmdQUERY)

' Both GoTo jumps and the normal flow pass through the attachment copy, so attachments are copied
' whatever the checkboxes are.
DELIV_Import:
            '            添付ファイルの取込み
            If Not Directory.Exists(glbAttachPATH) Then
                Directory.CreateDirectory(glbAttachPATH)
            End If
            ' Attachments are expected in an AttachRequis folder next to the import file.
            Dim strImportDir As String = Path.GetDirectoryName(g_ImportMDBFileL)
            If Directory.Exists(strImportDir & "\AttachRequis") Then
                Dim attachFiles As FileInfo() = My.Computer.FileSystem.GetDirectoryInfo(strImportDir & "\AttachRequis").GetFiles("*.*")
                For idx As Integer = 0 To attachFiles.Length - 1
                    ' Files are copied flat into glbAttachPATH under their own names. The
                    ' overwrite flag True lets a file of the same name in the attachment folder be
                    ' replaced instead of throwing.
                    File.Copy(attachFiles(idx).FullName, glbAttachPATH & "\" & attachFiles(idx).Name, True)
                Next
                subDeleteFile(strImportDir & "\AttachRequis", "*.*")
                ' Directory.Delete without the recursive flag throws an IOException if the folder
                ' is not empty, so the folder's files must be removed before this call.
                Directory.Delete(strImportDir & "\AttachRequis")
            End If

            If chkDELIV.Checked = False Then
                ' Skipping deliveries leaves strMinDate_DV and strMaxDate_DV as Nothing, which the
                ' history insert then replaces with Null because chkDELIV is unchecked.
                GoTo PartsMaster_Import
            End If

            Dim cmdQUERY2 As Object = Nothing
            ' cmdQUERY2 writes into the file's PARTS_Master3 in the same way cmdQUERY wrote
            ' PARTS_Master2. The PARTS_Master3 pass in the non-master branch reads these flags.
            setCommandObjOLEDB(cmdQUERY2, cnMDB, "")

            '            DELIV_List Table のインポート
            Datasql = "SELECT * FROM DELIV_List WHERE DEPT_CODE='E'"
            If glbAppInfo.INIT_DEPT = 0 Then
                Datasql = Replace(Datasql, "='E'", "<>'E'")
            End If
            setCommandObjOLEDB(cmMDB, Nothing, Datasql)

            rdMDB = setDataReaderOLEDB(cmMDB)
            ' Unlike ORDER_List, every DELIV_List row in the file is written, with no Asses or
            ' Linking_ID checks.
            While (rdMDB.Read)

                Datasql = "SELECT * FROM DELIV_List WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                Datasql = Datasql & "AND DELIV_List_ID=" & rdMDB.Item("DELIV_List_ID") & ";"


                setCommandObj(cmCMN, Nothing, Datasql)
                rdCMN = setDataReader(cmCMN)

                Datasql = mekeExecuteSQL(rdMDB, rdCMN, "DELIV_List", "DELIV_L_ID", "DELIV_List_ID", True)
                closeDataReader(rdCMN)
                Call setCommandObj(cmCMN, Nothing, Datasql)
                log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                cmCMN.ExecuteNonQuery()


                '変更するレコードを特定する
                Datasql = "SELECT COUNT(*) FROM DELIV_History "
                Datasql = Datasql & "WHERE DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' AND DELIV_List_ID=" & rdMDB.Item("DELIV_List_ID") & ";"
                setCommandObjOLEDB(cmHIST, Nothing, Datasql)

                ' 変更するレコード数を取得
                Dim count As Long = cmHIST.ExecuteScalar
                ProgBar.Value = 0
                ProgBar.Maximum = count

                Datasql = "SELECT * FROM DELIV_History "
                Datasql = Datasql & "WHERE DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' AND DELIV_List_ID=" & rdMDB.Item("DELIV_List_ID") & ";"
                setCommandObjOLEDB(cmHIST, Nothing, Datasql)

                rdHIST = setDataReaderOLEDB(cmHIST)
                While (rdHIST.Read)
                    Datasql = "SELECT * FROM DELIV_History "
                    Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdHIST.Item("DEPT_CODE") & "' "
                    Datasql = Datasql & "AND DELIV_History_ID=" & rdHIST.Item("DELIV_History_ID") & ";"

                    setCommandObj(cmCMN, Nothing, Datasql)
                    rdCMN = setDataReader(cmCMN)
                    Datasql = mekeExecuteSQL(rdHIST, rdCMN, "DELIV_History", "DELIV_H_ID", "DELIV_History_ID", True)
                    closeDataReader(rdCMN)
                    Call setCommandObj(cmCMN, Nothing, Datasql)
                    log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                    cmCMN.ExecuteNonQuery()


                    Datasql2 = "UPDATE PARTS_Master3 SET "
                    ' An UPDATE clears the PARTS_Master3 flag to '' and an INSERT sets it to 'U',
                    ' mirroring the requisition section.
                    If Datasql.Substring(0, 6) = "UPDATE" Then
                        'Update の時
                        Datasql2 = Datasql2 & "APPLICATION_FLAG='' "
                    Else
                        'Insert の時
                        Datasql2 = Datasql2 & "APPLICATION_FLAG='U' "
                    End If
                    Datasql2 = Datasql2 & "WHERE DEPT_CODE='" & rdHIST.Item("DEPT_CODE") & "' AND PARTS_Master_ID=" & rdHIST.Item("PARTS_Master_ID") & ";"
                    setCommandObjOLEDB(cmdQUERY2, Nothing, Datasql2)
                    log.InfoFormat("[DB] SQL Write Command : {0}", Datasql2)
                    cmdQUERY2.ExecuteNonQuery()

                    ProgBar.Value += 1


                    Application.DoEvents()

                End While
                closeDataReaderOLEDB(rdHIST)

            End While
            closeDataReaderOLEDB(rdMDB)

            Datasql = "SELECT MIN(Made_On) As Min_Date, MAX(Made_On) As Max_Date FROM DELIV_List WHERE DEPT_CODE='E';"
            If glbAppInfo.INIT_DEPT = 0 Then
                Datasql = Replace(Datasql, "='E'", "<>'E'")
            End If
            setCommandObjOLEDB(cmMDB, Nothing, Datasql)

            rdMDB = setDataReaderOLEDB(cmMDB)
            ' No main-database fallback exists for deliveries. If the file has no DELIV_List rows
            ' for the department, the delivery range remains Nothing.
            If rdMDB.Read AndAlso IsDBNull(rdMDB.Item("Min_Date")) = False Then
                strMinDate_DV = CDate(rdMDB.Item("Min_Date"))
                strMaxDate_DV = CDate(rdMDB.Item("Max_Date"))

            End If
            closeDataReaderOLEDB(rdMDB)

            subDispose(cmdQUERY2)


PartsMaster_Import:
            ' Parts Data Query
            Dim counterH As Long = 0
            If chkMaster.Checked = True Then

                ' 変更するレコード数を取得
                Datasql = "SELECT COUNT(*) FROM PARTS_Master;"
                setCommandObjOLEDB(cmMDB, Nothing, Datasql)
                Dim count As Long = cmMDB.ExecuteScalar
                counterH += count

                ProgBar.Value = 0
                ProgBar.Maximum = count

                ' PARTS_Master is read for every department with no DEPT_CODE filter. The per-row
                ' lookup still uses each row's own DEPT_CODE, and rows are processed in
                ' PARTS_Master_ID order.
                Datasql = "SELECT * FROM PARTS_Master ORDER BY PARTS_Master_ID;"
                setCommandObjOLEDB(cmMDB, Nothing, Datasql)

                rdMDB = setDataReaderOLEDB(cmMDB)
                While (rdMDB.Read)

                    Datasql = "SELECT APPLICATION_FLAG FROM PARTS_Master "
                    ' Only APPLICATION_FLAG is selected here, so mekeExecuteSQL can base its
                    ' decision on that flag. An empty result means nothing is written for the row.
                    Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                    Datasql = Datasql & "AND PARTS_Master_ID=" & rdMDB.Item("PARTS_Master_ID") & ";"

                    setCommandObj(cmCMN, Nothing, Datasql)
                    rdCMN = setDataReader(cmCMN)

                    '                    システムで更新されていれば、このレコードのインポートは行わない
                    Datasql = mekeExecuteSQL(rdMDB, rdCMN, "PARTS_Master", "PARTS_ID", "PARTS_Master_ID", True)

                    closeDataReader(rdCMN)

                    If Datasql <> "" Then
                        Call setCommandObj(cmCMN, Nothing, Datasql)
                        log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                        cmCMN.ExecuteNonQuery()
                    End If

                    ProgBar.Value += 1

                    ' Label1 shows the number of rows processed so far in this pass, converted
                    ' from the integer progress value.
                    Label1.Text = ProgBar.Value
                    Application.DoEvents()

                End While
                closeDataReaderOLEDB(rdMDB)

                ' 変更するレコード数を取得
                Datasql = "SELECT COUNT(*) FROM STORES_Master;"
                setCommandObjOLEDB(cmMDB, Nothing, Datasql)
                count = cmMDB.ExecuteScalar
                counterH += count

                ProgBar.Value = 0
                ProgBar.Maximum = count

                ' The count covers every STORES_Master row, but the rows read are filtered by
                ' department. The bar can therefore stop short of Maximum; with a count of 0 the
                ' read is skipped entirely.
                If count > 0 Then
                    Datasql = "SELECT * FROM STORES_Master WHERE DEPT_CODE='E';"
                    If glbAppInfo.INIT_DEPT = 0 Then
                        Datasql = Replace(Datasql, "='E'", "<>'E'")
                    End If
                    setCommandObjOLEDB(cmMDB, Nothing, Datasql)

                    rdMDB = setDataReaderOLEDB(cmMDB)
                    While (rdMDB.Read)

                        Datasql = "SELECT * FROM STORES_Master "
                        Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                        Datasql = Datasql & "AND STORES_Master_ID=" & rdMDB.Item("STORES_Master_ID") & ";"

                        setCommandObj(cmCMN, Nothing, Datasql)
                        rdCMN = setDataReader(cmCMN)

                        Datasql = mekeExecuteSQL(rdMDB, rdCMN, "STORES_Master", "STORES_ID", "STORES_Master_ID", True)
                        closeDataReader(rdCMN)
                        Call setCommandObj(cmCMN, Nothing, Datasql)
                        log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                        cmCMN.ExecuteNonQuery()

                        ProgBar.Value += 1


                        Application.DoEvents()

                    End While
                    closeDataReaderOLEDB(rdMDB)
                End If

                ' Master Data Check 
                cnMASTER = openDatabase(glbCNN_CMNDB)
                setCommandObj(cmMASTER, cnMASTER, "")

                ' 変更するレコード数を取得 (E課ならEのフィルタを掛け、D課なら<>'E'にする)
                Datasql = "SELECT COUNT(*) FROM M_EQUIPMENT WHERE DEPT_CODE='E';"
                If glbAppInfo.INIT_DEPT = 0 Then Datasql = Replace(Datasql, "='E'", "<>'E'")
                setCommandObjOLEDB(cmMDB, Nothing, Datasql)
                count = cmMDB.ExecuteScalar
                counterH += count

                ProgBar.Value = 0
                ProgBar.Maximum = count

                Datasql = "SELECT * FROM M_EQUIPMENT WHERE DEPT_CODE='E';"
                If glbAppInfo.INIT_DEPT = 0 Then Datasql = Replace(Datasql, "='E'", "<>'E'")
                setCommandObjOLEDB(cmMDB, Nothing, Datasql)

                rdMDB = setDataReaderOLEDB(cmMDB)
                While (rdMDB.Read)

                    Datasql = "SELECT * FROM M_EQUIPMENT "
                    Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                    ' Equipment is matched on the text key EQUIP_CODE, quoted, instead of a
                    ' numeric ID.
                    Datasql = Datasql & "AND EQUIP_CODE='" & rdMDB.Item("EQUIP_CODE") & "';"

                    setCommandObj(cmMASTER, Nothing, Datasql)
                    rdCMN = setDataReader(cmMASTER)

                    Datasql = mekeExecuteSQLForEQUIP(rdMDB, rdCMN)
                    closeDataReader(rdCMN)
                    Call setCommandObj(cmMASTER, Nothing, Datasql)
                    log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                    cmMASTER.ExecuteNonQuery()
                    ' After a new equipment row is inserted, its EQUIPMENTS_Master_ID is set from
                    ' its own EQUIP_ID. This applies only to rows with SPICS_USE true, matched by
                    ' company, ship, department and EQUIP_CODE.
                    If Datasql.Substring(0, 6) = "INSERT" Then
                        Datasql = "UPDATE M_EQUIPMENT SET EQUIPMENTS_Master_ID=EQUIP_ID "
                        Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' " & _
                                            "AND SPICS_USE=TRUE "
                        Datasql = Datasql & "AND EQUIP_CODE='" & rdMDB.Item("EQUIP_CODE") & "';"

                        setCommandObj(cmMASTER, Nothing, Datasql)
                        log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                        cmMASTER.ExecuteNonQuery()
                    End If

                    ProgBar.Value += 1


                    Application.DoEvents()

                End While
                closeDataReaderOLEDB(rdMDB)

                ' These three calls run after all equipment rows are written and while cmMASTER is
                ' still open. The cleanup DELETE and flag reset below come after them, so their
                ' changes to PMS_USE, SPICS_USE or APPLICATION_FLAG are reflected in the cleanup.
                importCustomEquipConvertTable(cmMDB, cmMASTER)
                importCustomCodeConvertTable(cmMDB, cmCMN)
                gcEquipment(cmMASTER, cmCMN, constr)

                Datasql = ""
                ' Equipment used by neither PMS nor SPICS is removed for this company, ship and
                ' department once the import and conversion steps are done.
                Datasql = Datasql & "DELETE FROM M_EQUIPMENT "
                Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                Datasql = Datasql & "AND PMS_USE=FALSE AND SPICS_USE=FALSE;"
                If glbAppInfo.INIT_DEPT = 0 Then Datasql = Replace(Datasql, "='E'", "<>'E'")

                setCommandObj(cmMASTER, Nothing, Datasql)
                log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                cmMASTER.ExecuteNonQuery()

                '					各ケースにより使用状況を更新
                Datasql = ""
                ' Any 'SD' application flag left on the department's equipment is cleared to '' as
                ' the final equipment step.
                Datasql = Datasql & "UPDATE M_EQUIPMENT SET APPLICATION_FLAG='' "
                Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                Datasql = Datasql & "AND APPLICATION_FLAG='SD';"
                If glbAppInfo.INIT_DEPT = 0 Then Datasql = Replace(Datasql, "='E'", "<>'E'")
                setCommandObj(cmMASTER, Nothing, Datasql)
                log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                cmMASTER.ExecuteNonQuery()

                closeDatabase(cnMASTER)
                ' The equipment connection is closed here, but the variables keep their objects.
                ' The Catch block's IsNot Nothing checks are therefore true if a later step fails.
                subDispose(cmMASTER)

                ' Annual_List Import
                Datasql = "SELECT COUNT(*) FROM Annual_List WHERE DEPT_CODE='E'"
                If glbAppInfo.INIT_DEPT = 0 Then
                    Datasql = Replace(Datasql, "='E'", "<>'E'")
                End If
                setCommandObjOLEDB(cmMDB, Nothing, Datasql)
                count = cmMDB.executeScalar
                ProgBar.Value = 0
                ProgBar.Maximum = count

                Datasql = "SELECT * FROM Annual_List WHERE DEPT_CODE='E'"
                If glbAppInfo.INIT_DEPT = 0 Then
                    Datasql = Replace(Datasql, "='E'", "<>'E'")
                End If

                setCommandObjOLEDB(cmMDB, Nothing, Datasql)

                rdMDB = setDataReaderOLEDB(cmMDB)
                While (rdMDB.Read)
                    Datasql = "SELECT * FROM Annual_List "
                    Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                    Datasql = Datasql & "AND Annual_List_ID=" & rdMDB.Item("Annual_List_ID") & ";"

                    setCommandObj(cmCMN, Nothing, Datasql)
                    rdCMN = setDataReader(cmCMN)

                    Datasql = mekeExecuteSQL(rdMDB, rdCMN, "Annual_list", "Annual_L_ID", "Annual_List_ID", True)
                    closeDataReader(rdCMN)
                    Call setCommandObj(cmCMN, Nothing, Datasql)
                    log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                    cmCMN.ExecuteNonQuery()

                    ProgBar.Value += 1

                    Application.DoEvents()

                End While
                closeDataReaderOLEDB(rdMDB)

            Else

                '													更新されている部品No.を更新ステータスに更新
                Datasql = "SELECT COUNT(*) FROM PARTS_Master2 WHERE DEPT_CODE='E' AND APPLICATION_FLAG='U';"
                If glbAppInfo.INIT_DEPT = 0 Then Datasql = Replace(Datasql, "='E'", "<>'E'")
                setCommandObjOLEDB(cmMDB, Nothing, Datasql)
                Dim count As Long = cmMDB.ExecuteScalar

                ' インポートするレコード数を表示
                ProgBar.Value = 0
                ProgBar.Maximum = count

                Datasql = "SELECT * FROM PARTS_Master2 WHERE DEPT_CODE='E' AND APPLICATION_FLAG='U';"
                If glbAppInfo.INIT_DEPT = 0 Then Datasql = Replace(Datasql, "='E'", "<>'E'")
                setCommandObjOLEDB(cmMDB, Nothing, Datasql)

                rdMDB = setDataReaderOLEDB(cmMDB)
                While (rdMDB.Read)

                    Datasql = "SELECT APPLICATION_FLAG FROM PARTS_Master "
                    Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                    Datasql = Datasql & "AND PARTS_Master_ID=" & rdMDB.Item("PARTS_Master_ID") & ";"

                    setCommandObj(cmCMN, Nothing, Datasql)
                    rdCMN = setDataReader(cmCMN)
                    '                システムで更新されていれば、このレコードのインポートは行わない
                    Datasql = mekeExecuteSQL(rdMDB, rdCMN, "PARTS_Master", "PARTS_ID", "PARTS_Master_ID", True)
                    closeDataReader(rdCMN)
                    If Datasql <> "" Then
                        ' Imported parts are stored with the flag cleared. For example, a
                        ' generated statement containing APPLICATION_FLAG='U' is rewritten to
                        ' APPLICATION_FLAG=''. Text that does not match exactly is left unchanged.
                        Datasql = Replace(Datasql, "APPLICATION_FLAG='U'", "APPLICATION_FLAG=''")
                        Call setCommandObj(cmCMN, Nothing, Datasql)
                        log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                        cmCMN.ExecuteNonQuery()
                    End If

                    ProgBar.Value += 1


                    Application.DoEvents()

                End While
                closeDataReaderOLEDB(rdMDB)

                ' PARTS_Master3 is handled like PARTS_Master2, and its 'U' flags come from the
                ' delivery history pass.
                Datasql = "SELECT COUNT(*) FROM PARTS_Master3 WHERE DEPT_CODE='E' AND APPLICATION_FLAG='U';"
                If glbAppInfo.INIT_DEPT = 0 Then Datasql = Replace(Datasql, "='E'", "<>'E'")
                setCommandObjOLEDB(cmMDB, Nothing, Datasql)
                count = cmMDB.ExecuteScalar

                ' インポートするレコード数を表示
                ProgBar.Value = 0
                ProgBar.Maximum = count

                Datasql = "SELECT * FROM PARTS_Master3 WHERE DEPT_CODE='E' AND APPLICATION_FLAG='U';"
                If glbAppInfo.INIT_DEPT = 0 Then Datasql = Replace(Datasql, "='E'", "<>'E'")
                setCommandObjOLEDB(cmMDB, Nothing, Datasql)

                rdMDB = setDataReaderOLEDB(cmMDB)
                While (rdMDB.Read)

                    Datasql = "SELECT APPLICATION_FLAG FROM PARTS_Master "
                    Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                    Datasql = Datasql & "AND PARTS_Master_ID=" & rdMDB.Item("PARTS_Master_ID") & ";"

                    setCommandObj(cmCMN, Nothing, Datasql)
                    rdCMN = setDataReader(cmCMN)
                    '                システムで更新されていれば、このレコードのインポートは行わない
                    Datasql = mekeExecuteSQL(rdMDB, rdCMN, "PARTS_Master", "PARTS_ID", "PARTS_Master_ID", True)
                    closeDataReader(rdCMN)
                    If Datasql <> "" Then
                        Datasql = Replace(Datasql, "APPLICATION_FLAG='U'", "APPLICATION_FLAG=''")
                        Call setCommandObj(cmCMN, Nothing, Datasql)
                        log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                        cmCMN.ExecuteNonQuery()
                    End If

                    ProgBar.Value += 1


                    Application.DoEvents()

                End While
                closeDataReaderOLEDB(rdMDB)

            End If


            ' Parts IHM Data
            If chkIHMData.Checked = True Then
                ' 変更するレコード数を取得
                Datasql = "SELECT COUNT(*) FROM IHM_Master;"
                setCommandObjOLEDB(cmMDB, Nothing, Datasql)
                Dim count As Long = cmMDB.ExecuteScalar
                ProgBar.Value = 0
                ProgBar.Maximum = count

                ' IHM rows are read for all departments, ordered by IHM_PARTS_Master_ID.
                Datasql = "SELECT * FROM IHM_Master ORDER BY IHM_PARTS_Master_ID;"
                setCommandObjOLEDB(cmMDB, Nothing, Datasql)

                rdMDB = setDataReaderOLEDB(cmMDB)
                While (rdMDB.Read)

                    Datasql = "SELECT APPLICATION_FLAG FROM IHM_Master "
                    Datasql = Datasql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='" & rdMDB.Item("DEPT_CODE") & "' "
                    ' IHM_PARTS_Master_ID is a text key and is quoted, unlike the numeric IDs of
                    ' the other tables.
                    Datasql = Datasql & "AND IHM_PARTS_Master_ID='" & rdMDB.Item("IHM_PARTS_Master_ID") & "';"

                    setCommandObj(cmCMN, Nothing, Datasql)
                    rdCMN = setDataReader(cmCMN)

                    ' makeExecuteSQLForIHM may return an empty string. In that case nothing is
                    ' written and the row only advances the progress bar.
                    Datasql = makeExecuteSQLForIHM(rdMDB, rdCMN, "IHM_Master", "IHM_PARTS_Idx", "IHM_PARTS_Master_ID", True)
                    closeDataReader(rdCMN)

                    If Datasql <> "" Then
                        Call setCommandObj(cmCMN, Nothing, Datasql)
                        log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
                        cmCMN.ExecuteNonQuery()
                    End If

                    ProgBar.Value += 1

                    Label1.Text = ProgBar.Value
                    Application.DoEvents()

                End While
                closeDataReaderOLEDB(rdMDB)

            End If

            ' One ImpExp_History row records this import. Its VALUES list must stay in the same
            ' order as the column list above it.
            Datasql = "INSERT INTO ImpExp_History "
            Datasql = Datasql & "(COMPANY_ID, SHIP_ID, DEPT_CODE, Import, ImpExp_Date, Requisition_From, Requisition_To, Delivery_From, Delivery_To, Master_Data) "
            Datasql = Datasql & "VALUES ("
            Datasql = Datasql & glbCompanyID & ", "
            Datasql = Datasql & glbAppInfo.SHIP_ID & ", "
            ' The department stored in the history row follows INIT_DEPT the same way as the query
            ' filters: 'D' when it is 0, 'E' otherwise.
            Datasql = Datasql & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ", "

            Datasql = Datasql & "True, "
            Datasql = Datasql & DECODE_Date(Now, 8) & ", "

            ' Each date pair is written only when its section was selected. For example, with
            ' requisitions ticked, deliveries unticked and master data ticked but counterH at 0,
            ' the row ends with min, max, Null, Null, Null.
            If chkREQS.Checked = True Then
                Datasql = Datasql & DECODE_Date(strMinDate, 8) & ", "
                Datasql = Datasql & DECODE_Date(strMaxDate, 8) & ", "
            Else
                Datasql = Datasql & "Null, "
                Datasql = Datasql & "Null, "
            End If

            If chkDELIV.Checked = True Then
                Datasql = Datasql & DECODE_Date(strMinDate_DV, 8) & ", "
                Datasql = Datasql & DECODE_Date(strMaxDate_DV, 8) & ", "
            Else
                Datasql = Datasql & "Null, "
                Datasql = Datasql & "Null, "
            End If

            If chkMaster.Checked = True And counterH > 0 Then
                Datasql = Datasql & DECODE_Date(Now, 8) & ");"
            Else
                Datasql = Datasql & "Null);"
            End If
            ' cmCMN is still bound to the main connection, so only its text is replaced here
            ' before the insert.
            cmCMN.CommandText = Datasql

            log.InfoFormat("[DB] SQL Write Command : {0}", Datasql)
            cmCMN.ExecuteNonQuery()

            ' The connections are closed before the auto-import result is registered. A failure
            ' there is thrown into the Catch block, which closes them again.
            Call closeDatabaseOLEDB(cnMDB)
            Call closeDatabaseOLEDB(cnHIST)
            Call closeDatabase(cnCMN)

            Call subDispose(cmCMN)

            If glbAutoImpFlg = True Then
                ' In automatic mode a False registration result is turned into an exception. The
                ' Catch block then registers Failed for the same g_ImportTargetID and shows the
                ' error.
                If RegistImportResult(g_ImportTargetID, ExchangeDataAccessLib.DataStatus.Success) = False Then
                    Throw New Exception
                End If
            End If

            ' The form is re-enabled before the follow-up refresh calls and the completion
            ' message.
            ProgBar.Visible = False

            '操作可に戻す
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call setShipList_ShortagePartsAlive()
            '実績入庫データがあればマークの設定
            Call SetImportDataMark()
            'Customコードデータの更新
            LoadCustomData()

            glbMSG = setIfLangText("Data import has been completed.", "インポートは正常に終了しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))

        Catch ex As Exception
            ' Datasql and Datasql2 hold the last statements assigned, which are not necessarily
            ' the ones that failed. For example, Datasql2 can remain from an earlier PARTS_Master2
            ' or PARTS_Master3 update.
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            If Datasql <> "" Then log.ErrorFormat("SQL :{0}", Datasql)
            If Datasql2 <> "" Then log.ErrorFormat("SQL2 :{0}", Datasql2)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

            ' Every connection opened before the failure is closed here. The main and file
            ' connections are always open by the time the Try block runs.
            Call closeDatabaseOLEDB(cnMDB)
            Call closeDatabaseOLEDB(cnHIST)
            Call closeDatabase(cnCMN)
            If cnMASTER IsNot Nothing Then Call closeDatabase(cnMASTER)
            If cmMASTER IsNot Nothing Then Call subDispose(cmMASTER)

            ProgBar.Visible = False
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If glbAutoImpFlg = True Then
                ' The return value of this registration is not checked, because the method returns
                ' False regardless.
                RegistImportResult(g_ImportTargetID, ExchangeDataAccessLib.DataStatus.Failed)
            End If

            ' The exception message is appended to the text in either language so the user sees
            ' the cause.
            glbMSG = setIfLangText("System error on Importfunction : " & ex.Message, "システムエラー：インポート処理でエラーが発生しました。 : " & ex.Message)

            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod.Name)
            Return False
        End Try


        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)
        ' True is reached only when no exception was raised, including the registration step in
        ' automatic mode.
        Return True
    End Function
End Class
