' Moves data between the local ship and common databases and exchange archive files. On import,
' selectImpFile (through a dialog) or selectEmailImpFile (the newest received file) unpacks a
' .cmx/.zip archive into the Import folder under glbINIPATH and sets g_ImportMDBFileL to the
' extracted Access file; checkDBVER and the conversion-table routines then read from that file.
' The conversion routines and gcEquipment write or prune M_EQUIP_CONV, CODE_CONV and M_EQUIPMENT
' rows for the current company, ship and department, and they turn every ='E' filter into <>'E'
' when INIT_DEPT is 0. On export, ExportFunctionHQS calls selectExportFile, makeExportMDB,
' copyExportTable for each table, and then finishExport, in that order. The archive is built from
' a newly emptied Export folder.
Option Strict Off
Option Explicit On

Imports log4net

Module mdlExpImpFunc

    'データエクスポート
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    '2010.01.14 インポート機能追加   Start ------------------

    'インポート用
    Public g_ImportTargetID As String = ""
    ''' <summary>
    ''' Full path of the database to import. selectImpFile sets it to the chosen Excel file or to
    ''' the extracted .mdb, and unpackImpFile sets it to the extracted .mdb. A cancelled selection
    ''' leaves the previous value in place.
    ''' </summary>
    Public g_ImportMDBFileL As String

    ''' <summary>
    ''' File name without its folder. Only the Excel branch of selectImpFile sets it, so after an
    ''' archive import it still holds whatever an earlier Excel selection left there.
    ''' </summary>
    Public g_ImportMDBFileS As String
    'インポート用
    Public Function selectImpFile(ByVal p_frm As Form _
                                  , ByVal p_Mode As Integer
                      ) As Boolean

        'インポートファルを選択して、DBにコピーする
        'p_mode 0:デッキ　1:エンジン
        'internal変数
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        ' Returns True only after a file has been chosen and the database to import exists on
        ' disk. Each cancel or failed check returns False. Failed checks other than a cancel or a
        ' failed unzip also show a warning box first.
        Dim fileName As String
        Dim _OfDialog As System.Windows.Forms.OpenFileDialog

        ' The dialog belongs to the main form of the running system mode. SYSMODE 0 uses one main
        ' form and any other value uses the other.
        If glbAppInfo.SYSMODE = 0 Then
            _OfDialog = frmMain_DALTETEC.OpenFileDialog
        Else
            _OfDialog = frmMain_HQS.OpenFileDialog
        End If
        With _OfDialog
            ' The starting folder is the last import folder, stored under [PATH] IMP in the INI
            ' file. An empty value falls back to My Documents.
            fileName = GetINIValue("PATH", "IMP", "")
            If fileName = "" Then fileName = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            ' When valExcelImpExp is 1, an Excel workbook is imported directly with no unpacking.
            ' Any other value takes the archive branch, which extracts into the Import folder.
            If glbAppOpt.valExcelImpExp = 1 Then
                .Filter = "Excel File|*.xls"
                .InitialDirectory = fileName
                ' The wildcard name makes the dialog open with only .xls files listed.
                .FileName = "*.xls"

                If .ShowDialog(p_frm) = DialogResult.Cancel Then
                    log.DebugFormat("[TRACE] Return {0} : {1}", 1, Reflection.MethodBase.GetCurrentMethod().Name)
                    Return False
                End If

                g_ImportMDBFileL = .FileName
                g_ImportMDBFileS = .SafeFileName

                ' The dialog returns a name the user may have typed, so the file is checked for
                ' existence before it is used.
                If System.IO.File.Exists(g_ImportMDBFileL) = False Then

                    glbMSG = setIfLangText("The specified import file is not found.", "選択したインポートファイルが見つかりません。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
                    log.DebugFormat("[TRACE] Return {0} : {1}", 2, Reflection.MethodBase.GetCurrentMethod().Name)
                    Return False
                End If
                'INIFILEに記録
                fileName = System.IO.Path.GetDirectoryName(g_ImportMDBFileL)
                ' The folder is remembered only after the file has been found, so the next import
                ' opens there.
                SetINIValue("PATH", "IMP", fileName, "")

            Else
                Dim selFileName As String

                ' SYSTYPE only changes the caption of the filter. Both captions accept .cmx and
                ' .zip.
                If glbAppInfo.SYSTYPE = 1 Then
                    .Filter = "ADMAX Archive Files (*.cmx, *.zip)|*.cmx;*.zip"
                Else
                    .Filter = "CMAXS Archive Files (*.cmx, *.zip)|*.cmx;*.zip"
                End If
                .AddExtension = True

                .InitialDirectory = fileName
                'ファイル名は固定

                If glbAppInfo.SYSMODE = 0 Then
                    ' The DALTETEC-form dialog (mode 0) preselects HQS-named archives and the HQS form
                    ' preselects DALTETEC ones; department 0 picks Deck, otherwise Engine.
                    If glbAppInfo.INIT_DEPT = 0 Then
                        .FileName = "SPICSC_HQS_" + glbAppInfo.SHIP_CODE + "_Deck*.*"
                    Else
                        .FileName = "SPICSC_HQS_" + glbAppInfo.SHIP_CODE + "_Engine*.*"
                    End If
                Else
                    If glbAppInfo.INIT_DEPT = 0 Then
                        ' Example: in the non-zero mode with ship code X1 and department 1, the
                        ' dialog preselects SPICSC_DALTETEC_X1_Engine*.*.
                        .FileName = "SPICSC_DALTETEC_" + glbAppInfo.SHIP_CODE + "_Deck*.*"
                    Else
                        .FileName = "SPICSC_DALTETEC_" + glbAppInfo.SHIP_CODE + "_Engine*.*"
                    End If
                End If

                If .ShowDialog(p_frm) = DialogResult.Cancel Then
                    log.DebugFormat("[TRACE] Return {0} : {1}", 3, Reflection.MethodBase.GetCurrentMethod().Name)
                    Return False
                End If

                selFileName = .FileName
                ' The filter does not stop the user from typing some other name. The test compares
                ' upper-cased extensions, so .Zip and .CMX both pass, and anything else is
                ' rejected with a message.
                If System.IO.Path.GetExtension(selFileName).ToUpper <> ".ZIP" And System.IO.Path.GetExtension(selFileName).ToUpper <> ".CMX" Then

                    glbMSG = setIfLangText("The file is not correct. Please select the file where correct data is included.", "このファイルは正しい受信用ファイルではありません。正しいファイルを選択してください｡ ")

                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
                    log.DebugFormat("[TRACE] Return {0} : {1}", 4, Reflection.MethodBase.GetCurrentMethod().Name)
                    Return False
                End If

                'INIFILEに記録
                fileName = System.IO.Path.GetDirectoryName(selFileName)
                ' The folder is saved before unpacking, so it is remembered even if extraction or
                ' the ship check below fails.
                SetINIValue("PATH", "IMP", fileName, "")

                Dim iniPath As String
                ' The archive is extracted into an Import subfolder beside the INI files. This is
                ' the same location unpackImpFile uses.
                iniPath = glbINIPATH & "\Import\"

                If System.IO.Directory.Exists(iniPath) = False Then
                    System.IO.Directory.CreateDirectory(iniPath)
                End If


                'Zipファイルの解凍　通信を前提としたデータ
                subDeleteFile(iniPath, "*.*")

                ' The folder was emptied just above, so a database left over from an earlier
                ' archive cannot pass the check that follows. If GetZip fails, the method returns
                ' False without a message of its own.
                If mdlZIP.GetZip(selFileName, iniPath) = False Then
                    log.DebugFormat("[TRACE] Return {0} : {1}", 5, Reflection.MethodBase.GetCurrentMethod().Name)
                    Return False
                End If


                ' The archive must contain the database named for this ship. For example, ship
                ' code X1 expects SPICSC_DB_X1.mdb. An archive from another ship extracts under a
                ' different name, so the check below fails with the "different ship" message.
                g_ImportMDBFileL = iniPath & "SPICSC_DB_" + glbAppInfo.SHIP_CODE + ".mdb"

                If System.IO.File.Exists(g_ImportMDBFileL) = False Then

                    ' This message is built without setIfLangText, so it appears in English
                    ' whatever the language setting is.
                    glbMSG = "The specified import file is not found." & vbCrLf
                    glbMSG = glbMSG & "There is a possibility of the import file of a different ship." & vbCrLf
                    glbMSG = glbMSG & "Please confirm it."
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))
                    log.DebugFormat("[TRACE] Return {0} : {1}", 5, Reflection.MethodBase.GetCurrentMethod().Name)
                    Return False
                End If

            End If
        End With

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod.Name())
        '-----------------------------------------------------
        Return True

    End Function

    ''' <summary>
    ''' Imports without a dialog. getNewestInfo is given the ship code, p_Mode and g_ImportTargetID,
    ''' and returns the path of the newest received file. An empty path means there is nothing to
    ''' import.
    ''' </summary>
    Public Function selectEmailImpFile(ByVal p_Mode As Integer
                      ) As Boolean

        'インポートファルを選択して、DBにコピーする
        'p_mode 0:デッキ　1:エンジン
        'internal変数

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        '-----------------------------------------------------
        Dim fileName As String

        fileName = GetINIValue("PATH", "IMP", "")
        If fileName = "" Then fileName = My.Computer.FileSystem.SpecialDirectories.MyDocuments

        '受信済みの最新ファイル（メール連携DB）を取込む。そのIDでインポート結果を登録する(g_ImportTargetID)
        fileName = getNewestInfo(glbAppInfo.SHIP_CODE, p_Mode, g_ImportTargetID)
        ' OrElse keeps unpackImpFile from running on an empty name. Both kinds of failure return
        ' False without showing a message.
        If fileName = "" OrElse unpackImpFile(fileName) = False Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod.Name())
        '-----------------------------------------------------
        Return True

    End Function

    ''' <summary>
    ''' 受信ファイル(.cmx/.zip)をImportフォルダに解凍する（ファイル選択のない取込：メール連携・自動インポート）。
    ''' Unpacks as selectImpFile does; the archive must hold this ship's database.
    ''' </summary>
    Public Function unpackImpFile(ByVal aFile As String) As Boolean
        ' Does the same unpacking as the archive branch of selectImpFile but shows no messages.
        ' g_ImportMDBFileL is set to the expected path even when that file turns out to be
        ' missing, so callers must check the result before using the path.
        Dim iniPath As String = glbINIPATH & "\Import\"
        If System.IO.Directory.Exists(iniPath) = False Then System.IO.Directory.CreateDirectory(iniPath)
        subDeleteFile(iniPath, "*.*")
        If mdlZIP.GetZip(aFile, iniPath) = False Then Return False
        g_ImportMDBFileL = iniPath & "SPICSC_DB_" + glbAppInfo.SHIP_CODE + ".mdb"
        Return System.IO.File.Exists(g_ImportMDBFileL)
    End Function


    ''' <summary>
    ''' Copies this ship's M_EQUIP_CONV rows from the common database and its CODE_CONV rows from
    ''' the ship database into aTargetMdbFile. It uses the Jet form INSERT INTO … IN '' "connect
    ''' string", so each source connection writes straight into the target file. SELECT * with no
    ''' column list requires the target tables to exist already with matching columns.
    ''' </summary>
    Public Sub exportCustomConvertTable(ByRef aCommonSrc As Object, ByRef aShipSrc As Object, ByRef aTargetMdbFile As String)
        Dim sqlstr As String
        sqlstr = "INSERT INTO M_EQUIP_CONV IN '' ""MS Access;DATABASE=" & aTargetMdbFile & ";PWD=YOUR_DB_PASSWORD"" SELECT * FROM M_EQUIP_CONV "
        sqlstr = sqlstr + "WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E';"
        If (glbAppInfo.INIT_DEPT = 0) Then
            ' INIT_DEPT 0 replaces ='E' with <>'E', so department 0 takes every row whose
            ' DEPT_CODE is not E. Any other value takes only E rows. The same rule recurs
            ' throughout the module.
            sqlstr = Replace(sqlstr, "='E'", "<>'E'")
        End If
        setCommandObj(aCommonSrc, Nothing, sqlstr)
        log.InfoFormat("[DB] SQL Write Command : {0}", sqlstr)
        aCommonSrc.ExecuteNonQuery()

        sqlstr = "INSERT INTO CODE_CONV IN '' ""MS Access;DATABASE=" & aTargetMdbFile & ";PWD=YOUR_DB_PASSWORD"" SELECT * FROM CODE_CONV "
        sqlstr = sqlstr + "WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E';"
        If (glbAppInfo.INIT_DEPT = 0) Then
            sqlstr = Replace(sqlstr, "='E'", "<>'E'")
        End If
        setCommandObj(aShipSrc, Nothing, sqlstr)
        log.InfoFormat("[DB] SQL Write Command : {0}", sqlstr)
        aShipSrc.ExecuteNonQuery()

    End Sub

    ''' <summary>
    ''' Clears applied changes in four steps. It deletes equipment conversion rows used by neither
    ''' PMS_USE nor SPICS_USE, then blanks APPLICATION_FLAG on the rest. It then deletes CODE_CONV
    ''' rows flagged 'D' and blanks their flags. Each delete must run before the flag reset that
    ''' follows it, or the 'D' rows would no longer match.
    ''' </summary>
    Public Sub deleteCustomConvertTable(ByRef aCommonSrc As Object, ByRef aShipSrc As Object)
        Dim sqlstr As String
        sqlstr = "DELETE FROM M_EQUIP_CONV "
        sqlstr = sqlstr + "WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E' "
        sqlstr = sqlstr + "AND PMS_USE=FALSE AND SPICS_USE=FALSE;"
        If (glbAppInfo.INIT_DEPT = 0) Then
            sqlstr = Replace(sqlstr, "='E'", "<>'E'")
        End If
        setCommandObj(aCommonSrc, Nothing, sqlstr)
        log.InfoFormat("[DB] {0}", sqlstr)
        aCommonSrc.ExecuteNonQuery()

        ' Runs after the delete, so every M_EQUIP_CONV row that remains for this ship and
        ' department has its flag cleared.
        sqlstr = "UPDATE M_EQUIP_CONV SET APPLICATION_FLAG='' "
        sqlstr = sqlstr + "WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E';"
        If (glbAppInfo.INIT_DEPT = 0) Then
            sqlstr = Replace(sqlstr, "='E'", "<>'E'")
        End If
        setCommandObj(aCommonSrc, Nothing, sqlstr)
        log.InfoFormat("[DB] {0}", sqlstr)
        aCommonSrc.ExecuteNonQuery()

        ' CODE_CONV lives in the ship database, so these two statements go through aShipSrc and
        ' not aCommonSrc.
        sqlstr = "DELETE FROM CODE_CONV "
        sqlstr = sqlstr + "WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E' AND APPLICATION_FLAG='D';"
        If (glbAppInfo.INIT_DEPT = 0) Then
            sqlstr = Replace(sqlstr, "='E'", "<>'E'")
        End If
        setCommandObj(aShipSrc, Nothing, sqlstr)
        log.InfoFormat("[DB] {0}", sqlstr)
        aShipSrc.ExecuteNonQuery()

        sqlstr = "UPDATE CODE_CONV SET APPLICATION_FLAG='' "
        sqlstr = sqlstr + "WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E';"
        If (glbAppInfo.INIT_DEPT = 0) Then
            sqlstr = Replace(sqlstr, "='E'", "<>'E'")
        End If
        setCommandObj(aShipSrc, Nothing, sqlstr)
        log.InfoFormat("[DB] {0}", sqlstr)
        aShipSrc.ExecuteNonQuery()

    End Sub

    ''' <summary>
    ''' Merges the import file's M_EQUIP_CONV rows into the common database. The source query has no
    ''' company or ship filter, so every row of the chosen department is applied under the current
    ''' glbCompanyID and SHIP_ID. Rows are matched on EQUIP_CODE.
    ''' </summary>
    Public Sub importCustomEquipConvertTable(ByRef aSrc As Object, ByRef aCommonDst As Object)
        Dim sqlstr As String
        sqlstr = "SELECT * FROM M_EQUIP_CONV WHERE DEPT_CODE='E';"
        If (glbAppInfo.INIT_DEPT = 0) Then
            sqlstr = Replace(sqlstr, "='E'", "<>'E'")
        End If
        ' aSrc is an OLEDB command on the import file and takes the OLEDB helpers. aCommonDst uses
        ' the main-database helpers.
        setCommandObjOLEDB(aSrc, Nothing, sqlstr)


        Dim rs As Object
        rs = setDataReaderOLEDB(aSrc)

        While rs.Read()
            sqlstr = "SELECT Count(*) FROM M_EQUIP_CONV WHERE DEPT_CODE='E' "
            sqlstr = sqlstr + "AND COMPANY_ID=" & CStr(glbCompanyID) & " "
            sqlstr = sqlstr + "AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " "
            ' DECODE_Str converts the field to a string first. chkEscapeStringACCESS then doubles
            ' single quotes so the code can sit inside '…'.
            sqlstr = sqlstr & "AND EQUIP_CODE='" & chkEscapeStringACCESS(DECODE_Str(rs("EQUIP_CODE"))) & "';"
            If (glbAppInfo.INIT_DEPT = 0) Then
                sqlstr = Replace(sqlstr, "='E'", "<>'E'")
            End If
            setCommandObj(aCommonDst, Nothing, sqlstr)
            '----- ２重登録防止
            If aCommonDst.ExecuteScalar = 0 Then
                ' A count of 0 means the code is new for this ship, so the whole row is inserted
                ' under the local company and ship IDs. Otherwise the existing row is updated.
                sqlstr = "INSERT INTO M_EQUIP_CONV(COMPANY_ID, SHIP_ID, DEPT_CODE, EQUIP_CODE, CUSTOM_EQUIP_CODE, PMS_USE, SPICS_USE, APPLICATION_FLAG) VALUES("
                sqlstr = sqlstr & CStr(glbCompanyID) & ", "
                sqlstr = sqlstr & CStr(glbAppInfo.SHIP_ID) & ", "
                sqlstr = sqlstr & "'" & chkEscapeStringACCESS(DECODE_Str(rs("DEPT_CODE"))) & "', "
                sqlstr = sqlstr & "'" & chkEscapeStringACCESS(DECODE_Str(rs("EQUIP_CODE"))) & "', "
                sqlstr = sqlstr & "'" & chkEscapeStringACCESS(DECODE_Str(rs("CUSTOM_EQUIP_CODE"))) & "', "
                ' CStr(CBool(…)) writes True or False as a bare word, which Jet reads as a boolean
                ' literal.
                sqlstr = sqlstr & CStr(CBool(rs("PMS_USE"))) & ", "
                sqlstr = sqlstr & CStr(CBool(rs("SPICS_USE"))) & ", "
                sqlstr = sqlstr & "'" & chkEscapeStringACCESS(DECODE_Str(rs("APPLICATION_FLAG"))) & "');"
            Else
                ' The update changes CUSTOM_EQUIP_CODE, APPLICATION_FLAG and SPICS_USE only.
                ' PMS_USE is set only when a row is first inserted and keeps its local value
                ' afterwards.
                sqlstr = "UPDATE M_EQUIP_CONV SET "
                sqlstr = sqlstr & "CUSTOM_EQUIP_CODE='" & chkEscapeStringACCESS(DECODE_Str(rs("CUSTOM_EQUIP_CODE"))) & "', "
                sqlstr = sqlstr & "APPLICATION_FLAG='" & chkEscapeStringACCESS(DECODE_Str(rs("APPLICATION_FLAG"))) & "', "
                sqlstr = sqlstr & "SPICS_USE=" & CStr(CBool(rs("SPICS_USE"))) & " "
                sqlstr = sqlstr + "WHERE DEPT_CODE='E' "
                sqlstr = sqlstr & "AND EQUIP_CODE='" & chkEscapeStringACCESS(DECODE_Str(rs("EQUIP_CODE"))) & "' "
                sqlstr = sqlstr + "AND COMPANY_ID=" & CStr(glbCompanyID) & " "
                sqlstr = sqlstr + "AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & ";"
                If (glbAppInfo.INIT_DEPT = 0) Then
                    sqlstr = Replace(sqlstr, "='E'", "<>'E'")
                End If
            End If
            setCommandObj(aCommonDst, Nothing, sqlstr)
            log.InfoFormat("[DB] {0}", sqlstr)
            aCommonDst.ExecuteNonQuery()
        End While
        closeDataReaderOLEDB(rs)
    End Sub

    ''' <summary>
    ''' Replaces the data instead of merging it. All of this ship's CODE_CONV rows for the
    ''' department are deleted first, and then every import row is inserted, so any local row absent
    ''' from the import disappears. The part-code column name comes from glbPartsCodeFieldName, and
    ''' its counterpart uses the same name with a CUSTOM_ prefix.
    ''' </summary>
    Public Sub importCustomCodeConvertTable(ByRef aSrc As Object, ByRef aShipDst As Object)
        Dim sqlstr As String
        sqlstr = "DELETE FROM CODE_CONV WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E';"
        If (glbAppInfo.INIT_DEPT = 0) Then
            sqlstr = Replace(sqlstr, "='E'", "<>'E'")
        End If
        setCommandObj(aShipDst, Nothing, sqlstr)
        log.InfoFormat("[DB] {0}", sqlstr)
        aShipDst.ExecuteNonQuery()

        ' The source query, like the one in importCustomEquipConvertTable, has no company or ship
        ' filter.
        sqlstr = "SELECT * FROM CODE_CONV WHERE DEPT_CODE='E'"
        If (glbAppInfo.INIT_DEPT = 0) Then
            sqlstr = Replace(sqlstr, "='E'", "<>'E'")
        End If
        setCommandObjOLEDB(aSrc, Nothing, sqlstr)

        Dim rs As Object
        rs = setDataReaderOLEDB(aSrc)
        While rs.Read()
            ' Example: if glbPartsCodeFieldName is ITEM_CODE, the column list reads COMPANY_ID,
            ' SHIP_ID, DEPT_CODE, EQUIP_CODE, ITEM_CODE, CUSTOM_EQUIP_CODE, CUSTOM_ITEM_CODE,
            ' APPLICATION_FLAG.
            sqlstr = "INSERT INTO CODE_CONV(COMPANY_ID, SHIP_ID, DEPT_CODE, EQUIP_CODE, " & glbPartsCodeFieldName
            sqlstr = sqlstr + ", CUSTOM_EQUIP_CODE, CUSTOM_" & glbPartsCodeFieldName & ", APPLICATION_FLAG) VALUES("
            sqlstr = sqlstr & CStr(glbCompanyID) & ", "
            sqlstr = sqlstr & CStr(glbAppInfo.SHIP_ID) & ", "
            sqlstr = sqlstr & "'" & chkEscapeStringACCESS(DECODE_Str(rs("DEPT_CODE"))) & "', "
            sqlstr = sqlstr & "'" & chkEscapeStringACCESS(DECODE_Str(rs("EQUIP_CODE"))) & "', "
            ' getPartsCodeValue's result is placed in VALUES with no quotes added here, so it must
            ' return literal SQL text for the part code.
            sqlstr = sqlstr & getPartsCodeValue(rs(glbPartsCodeFieldName), True) & ", "
            sqlstr = sqlstr & "'" & chkEscapeStringACCESS(DECODE_Str(rs("CUSTOM_EQUIP_CODE"))) & "', "
            sqlstr = sqlstr & getPartsCodeValue(rs("CUSTOM_" & glbPartsCodeFieldName), True) & ", "
            sqlstr = sqlstr & "'" & chkEscapeStringACCESS(DECODE_Str(rs("APPLICATION_FLAG"))) & "');"

            setCommandObj(aShipDst, Nothing, sqlstr)
            log.InfoFormat("[DB] {0}", sqlstr)
            aShipDst.ExecuteNonQuery()
        End While
        closeDataReaderOLEDB(rs)
    End Sub


    ''' <summary>
    ''' Retires equipment the import no longer lists. For each SPICS_USE equipment row of this
    ''' company, ship and department in the common database, it counts rows with the same EQUIP_CODE
    ''' in the import file. On zero, it sets SPICS_USE to FALSE on the master and conversion rows
    ''' and deletes the code's CODE_CONV rows. Nothing runs if either command is Nothing.
    ''' </summary>
    Public Sub gcEquipment(ByRef aCommandCommon As Object, ByRef aCommandShip As Object, ByVal aCNN_IMPDB As Object)

        If (Not aCommandCommon Is Nothing) And (Not aCommandShip Is Nothing) Then
            Dim cmdImport As Object
            Dim sqlstr As String
            Dim rsMstr As Object
            Dim cnnImpDb As Object
            Dim cmdCMNDB As Object
            Dim cnnCmnDb As Object
            ' The reads use their own connections, opened here and closed below. aCNN_IMPDB is
            ' taken as an OLEDB connection string. All writes go through the caller's commands.
            cnnImpDb = openDatabaseOLEDB(CStr(aCNN_IMPDB))
            setCommandObjOLEDB(cmdImport, cnnImpDb, "")

            cnnCmnDb = openDatabase(glbCNN_CMNDB)
            setCommandObj(cmdCMNDB, cnnCmnDb, "")

            '2010.01.07 ﾃｰﾌﾞﾙ項目変更 Start -----------------
            sqlstr = "SELECT * FROM M_EQUIPMENT WHERE SPICS_USE=TRUE AND DEPT_CODE='E' AND COMPANY_ID=" & CStr(glbCompanyID)
            '2010.01.07 ﾃｰﾌﾞﾙ項目変更 End   -----------------

            sqlstr = sqlstr & " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & ";"

            If (glbAppInfo.INIT_DEPT = 0) Then
                sqlstr = Replace(sqlstr, "='E'", "<>'E'")
            End If
            setCommandObj(cmdCMNDB, Nothing, sqlstr)

            rsMstr = setDataReader(cmdCMNDB)
            If Not rsMstr Is Nothing Then
                Try
                    While rsMstr.Read
                        '2010.01.07 ﾃｰﾌﾞﾙ項目変更 Start -----------------
                        sqlstr = "SELECT Count(*) FROM M_EQUIPMENT WHERE SPICS_USE=TRUE AND DEPT_CODE='E' AND EQUIP_CODE='" & chkEscapeStringACCESS(DECODE_Str(rsMstr("EQUIP_CODE"))) & "';"
                        '2010.01.07 ﾃｰﾌﾞﾙ項目変更 End   -----------------

                        If (glbAppInfo.INIT_DEPT = 0) Then
                            ' The count in the import file filters only on SPICS_USE, department
                            ' and code, not on company or ship.
                            sqlstr = Replace(sqlstr, "='E'", "<>'E'")
                        End If
                        setCommandObjOLEDB(cmdImport, Nothing, sqlstr)

                        ' Zero means the import no longer has this equipment active. The row is
                        ' kept but flagged off in both the master and the conversion table.
                        If cmdImport.ExecuteScalar = 0 Then
                            '2010.01.07 ﾃｰﾌﾞﾙ項目変更   Start -----------------
                            sqlstr = "UPDATE M_EQUIPMENT SET SPICS_USE=FALSE "
                            '2010.01.07 ﾃｰﾌﾞﾙ項目変更   End   -----------------
                            sqlstr = sqlstr & "WHERE EQUIP_ID=" & NULLToZERO(rsMstr("EQUIP_ID")) & ";"
                            setCommandObj(aCommandCommon, Nothing, sqlstr)
                            log.InfoFormat("[DB] {0}", sqlstr)
                            aCommandCommon.ExecuteNonQuery()
                            '2010.01.07 ﾃｰﾌﾞﾙ項目変更   Start -----------------
                            sqlstr = "UPDATE M_EQUIP_CONV SET SPICS_USE=FALSE "
                            '2010.01.07 ﾃｰﾌﾞﾙ項目変更   End    -----------------
                            sqlstr = sqlstr + "WHERE DEPT_CODE='E' "
                            sqlstr = sqlstr & "AND EQUIP_CODE='" & chkEscapeStringACCESS(DECODE_Str(rsMstr("EQUIP_CODE"))) & "' "
                            sqlstr = sqlstr + "AND COMPANY_ID=" & CStr(glbCompanyID) & " "
                            sqlstr = sqlstr + "AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & ";"
                            If (glbAppInfo.INIT_DEPT = 0) Then
                                sqlstr = Replace(sqlstr, "='E'", "<>'E'")
                            End If

                            setCommandObj(aCommandCommon, Nothing, sqlstr)
                            log.InfoFormat("[DB] {0}", sqlstr)
                            aCommandCommon.ExecuteNonQuery()

                            ' An empty item code makes deletePartsByCode remove every CODE_CONV
                            ' row for this equipment code.
                            deletePartsByCode(aCommandShip, DECODE_Str(rsMstr("EQUIP_CODE")), "")
                            System.Console.WriteLine("gcEquipment deletePlanByCode " + DECODE_Str(rsMstr("EQUIP_CODE")))

                        End If
                    End While
                Catch ex As Exception
                    ' On failure, the reader, both connections and both commands are closed here
                    ' and the exception is rethrown. The final delete and flag reset below are
                    ' then skipped.
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    closeDataReader(rsMstr)
                    subDispose(rsMstr)
                    closeDatabase(cnnCmnDb)
                    subDispose(cmdCMNDB)
                    closeDatabaseOLEDB(cnnImpDb)
                    subDispose(cmdImport)
                    Throw
                End Try
                closeDataReader(rsMstr)
                subDispose(rsMstr)
            End If
            closeDatabase(cnnCmnDb)
            subDispose(cmdCMNDB)

            closeDatabaseOLEDB(cnnImpDb)
            subDispose(cmdImport)

            ' Runs after the loop, so it also removes equipment that the loop just switched off
            ' and that has PMS_USE already FALSE.
            sqlstr = "DELETE FROM M_EQUIPMENT "
            sqlstr = sqlstr + "WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E' "
            sqlstr = sqlstr + "AND PMS_USE=FALSE AND SPICS_USE=FALSE;"
            If (glbAppInfo.INIT_DEPT = 0) Then
                sqlstr = Replace(sqlstr, "='E'", "<>'E'")
            End If
            setCommandObj(aCommandCommon, Nothing, sqlstr)
            log.InfoFormat("[DB] {0}", sqlstr)
            aCommandCommon.ExecuteNonQuery()

            '2010.01.07 ﾃｰﾌﾞﾙ項目変更   Start -----------------
            sqlstr = "UPDATE M_EQUIPMENT SET APPLICATION_FLAG='' "
            ' Only 'SD' flags are cleared. Rows carrying any other APPLICATION_FLAG value keep it.
            sqlstr = sqlstr + "WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E' "
            sqlstr = sqlstr + "AND APPLICATION_FLAG='SD';"
            If (glbAppInfo.INIT_DEPT = 0) Then
                sqlstr = Replace(sqlstr, "='E'", "<>'E'")
            End If
            setCommandObj(aCommandCommon, Nothing, sqlstr)
            log.InfoFormat("[DB] {0}", sqlstr)
            aCommandCommon.ExecuteNonQuery()
            '2010.01.07 ﾃｰﾌﾞﾙ項目変更   End    -----------------

        End If

    End Sub

    ''' <summary>
    ''' Does nothing when aCommand is Nothing or aEquipcode is empty. A non-empty aItemcode narrows
    ''' the delete to that single ITEM_CODE.
    ''' </summary>
    Public Sub deletePartsByCode(ByRef aCommand As Object, ByVal aEquipcode As String, ByVal aItemcode As String)
        Dim sqlstr As String

        If Not aCommand Is Nothing Then
            If (aEquipcode <> "") Then
                sqlstr = "DELETE FROM CODE_CONV "
                sqlstr = sqlstr + "WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E' AND EQUIP_CODE='" & chkEscapeStringACCESS(aEquipcode) & "' "
                If aItemcode <> "" Then
                    sqlstr = sqlstr & "AND ITEM_CODE='" & chkEscapeStringACCESS(aItemcode) & "';"
                Else
                    sqlstr = sqlstr & ";"
                End If
                If (glbAppInfo.INIT_DEPT = 0) Then
                    sqlstr = Replace(sqlstr, "='E'", "<>'E'")
                End If
                setCommandObj(aCommand, Nothing, sqlstr)
                log.InfoFormat("[DB] {0}", sqlstr)
                aCommand.ExecuteNonQuery()
            End If
        End If


    End Sub


    ''' <summary>
    ''' Returns False when the import file has no DBVER_SPICS table, and otherwise applies the
    ''' version rule below.
    ''' </summary>
    Public Function checkDBVER(ByVal aImpMDBFile As String, ByVal aShipDB As String) As Boolean
        Dim flgOK As Boolean = False

        Dim importDbVer As String = ""
        Dim shipDbVer As String = ""

        If MDBTableExists(aImpMDBFile, "DBVER_SPICS") = False Then
            Return flgOK
        End If

        ' The import file is read through a Jet OLEDB string built from its path. aShipDB is
        ' passed as it is to the main-database helpers.
        importDbVer = getDBVER("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & aImpMDBFile & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD;", True)
        shipDbVer = getDBVER(aShipDB)

        ' PATCH_NO values compare as strings, not numbers, so "9" >= "10" is true. The import is
        ' also accepted when the first four characters match, e.g. "1.02.3" against "1.02.5". The
        ' prefix test is skipped when either version is shorter than four characters.
        If importDbVer >= shipDbVer OrElse (importDbVer.Length >= 4 AndAlso shipDbVer.Length >= 4 AndAlso importDbVer.Substring(0, 4) = shipDbVer.Substring(0, 4)) Then
            flgOK = True
        End If

        Return flgOK
    End Function


    ''' <summary>
    ''' Reads PATCH_NO for ITEM_NO 1 from DBVER_SPICS. aFlg True uses the OLEDB helpers for an
    ''' Access file, and False uses the main-database helpers. If there is no matching row, the
    ''' result is an empty string. If there are several, the last one read wins.
    ''' </summary>
    Public Function getDBVER(ByVal a_strConn As String, Optional ByVal aFlg As Boolean = False) As String

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim rs As Object = Nothing

        Dim ret As String = ""
        Dim SqlStr As String = ""

        SqlStr = "SELECT PATCH_NO FROM DBVER_SPICS WHERE ITEM_NO=1"

        If aFlg Then

            cnn = openDatabaseOLEDB(a_strConn)
            setCommandObjOLEDB(cmd, cnn, SqlStr)
            rs = setDataReaderOLEDB(cmd)
        Else

            cnn = openDatabase(a_strConn)
            setCommandObj(cmd, cnn, SqlStr)
            rs = setDataReader(cmd)
        End If

        While rs.read
            ret = DECODE_Str(rs.item("PATCH_NO"))
        End While

        If aFlg Then
            closeDataReaderOLEDB(rs)
            closeDatabaseOLEDB(cnn)
        Else
            closeDataReader(rs)
            closeDatabase(cnn)
        End If
        subDispose(cmd)
        Return ret

    End Function

    ''' <summary>
    ''' Builds the "(columns) VALUES (values)" part of an INSERT from the current row of p_dr.
    ''' p_Type 0 gives Access syntax: a bracketed MIN, doubled quotes and #date#. Any other value
    ''' gives backslash escapes and quoted dates. Both loops skip the same columns so that names and
    ''' values stay aligned.
    ''' </summary>
    Public Function makeINSQuery(ByRef p_dr As Object, ByVal p_kfld As String, ByVal p_Type As Byte) As String

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        Dim ret As String = ""
        Dim col As String = ""
        Dim buf As String
        Dim ctr As Short = 0

        'フィールド部生成
        ret = "("
        For wkCtr As Int16 = 0 To CShort(p_dr.FieldCount - 1)
            buf = p_dr.GetName(wkCtr)
            Select Case buf.ToUpper
                Case "MIN"
                    ' MIN is bracketed only for Access. The values loop does not need this case
                    ' because it affects only the column name.
                    If p_Type = 0 Then buf = "[" & buf & "]"
                Case "SUPPLIER_01_FEE", "SUPPLIER_02_FEE", "SUPPLIER_03_FEE", "SUPPLIER_04_FEE", "SUPPLIER_05_FEE", "SUPPLIER_06_FEE", "SUPPLIER_07_FEE", "SUPPLIER_08_FEE", "SUPPLIER_09_FEE", "SUPPLIER_10_FEE"
                    ' The ten supplier fee columns are left out entirely when option OPTION_FLAG8
                    ' is "0".
                    If getOptionValue("OPTION_FLAG8") = "0" Then Continue For
                ' CALL_SIGN and the key field p_kfld are never written, so the target keeps or
                ' assigns its own key.
                Case "CALL_SIGN", p_kfld
                    Continue For
            End Select

            ' ctr counts only the columns actually emitted, so commas are placed correctly even
            ' when the first fields are skipped.
            If ctr > 0 Then ret = ret & ","
            ret = ret & buf
            ctr = ctr + 1
        Next wkCtr
        ret = ret & ") VALUES ("

        'データ部生成
        ctr = 0
        For wkCtr As Int16 = 0 To CShort(p_dr.FieldCount - 1)
            buf = p_dr.GetName(wkCtr)
            Select Case buf.ToUpper
                Case "SUPPLIER_01_FEE", "SUPPLIER_02_FEE", "SUPPLIER_03_FEE", "SUPPLIER_04_FEE", "SUPPLIER_05_FEE", "SUPPLIER_06_FEE", "SUPPLIER_07_FEE", "SUPPLIER_08_FEE", "SUPPLIER_09_FEE", "SUPPLIER_10_FEE"
                    If getOptionValue("OPTION_FLAG8") = "0" Then Continue For
                Case "CALL_SIGN", p_kfld
                    Continue For
            End Select

            If ctr > 0 Then ret = ret & ","
            ' The value format is chosen by the .NET type name of the field. For a String column,
            ' a DBNull value turns into an empty string through ToString, so it is written as ''
            ' and not as NULL.
            Select Case p_dr.GetFieldType(wkCtr).Name
                Case "String"
                    If p_Type = 0 Then
                        col = chkEscapeStringACCESS(p_dr.GetValue(wkCtr).ToString)
                    Else
                        col = chkEscapeString(p_dr.GetValue(wkCtr).ToString)
                    End If
                    ret = ret & "'" & col & "'"
                Case "DateTime"
                    If IsDBNull(p_dr.GetValue(wkCtr)) Then
                        ret = ret & "NULL"
                    Else
                        If p_Type = 0 Then
                            ' Dates are written as yyyy/MM/dd HH:mm:ss, wrapped in # for Access or
                            ' in quotes otherwise.
                            ret = ret & "#" & Format(p_dr.GetValue(wkCtr), "yyyy/MM/dd HH:mm:ss") & "#"
                        Else
                            ret = ret & "'" & Format(p_dr.GetValue(wkCtr), "yyyy/MM/dd HH:mm:ss") & "'"
                        End If
                    End If
                Case Else
                    If IsDBNull(p_dr.GetValue(wkCtr)) Then
                        ret = ret & "NULL"
                    Else
                        ' Numbers, booleans and any other types are appended in their default
                        ' string form, without quotes.
                        ret = ret & p_dr.GetValue(wkCtr)
                    End If
            End Select
            ctr = ctr + 1
        Next wkCtr
        ret = ret & ")"

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name())

        Return ret

    End Function

    ''' <summary>
    ''' Backslashes are escaped first so the backslashes added for quotes are not doubled again.
    ''' Example: a'b\c becomes a\'b\\c.
    ''' </summary>
    Private Function chkEscapeString(ByVal p_str As String) As String

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        Dim wkstr As String
        wkstr = Replace(Replace(Replace(p_str, "\", "\\", 1, -1, CompareMethod.Text), "'", "\'", 1, -1, CompareMethod.Text), """", "\""", 1, -1, CompareMethod.Text)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name())

        Return wkstr

    End Function

    ''' <summary>
    ''' Doubles each single quote for Access string literals. Example: it's becomes it''s.
    ''' </summary>
    Private Function chkEscapeStringACCESS(ByVal p_str As String) As String

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)

        Dim wkstr As String
        wkstr = Replace(p_str, "'", "''", 1, -1, CompareMethod.Text)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name())

        Return wkstr

    End Function

    ''' <summary>
    ''' Returns the highest Parts_Master_ID for glbTempEquipCode within this company, ship and
    ''' department. That global must be set before the call. When no row matches, MAX gives NULL,
    ''' which is passed through NULLToZERO.
    ''' </summary>
    Public Function getPartsMasterID(ByVal p_cmd As Object) As Long
        Dim sqlstr As String
        sqlstr = "SELECT MAX(Parts_Master_ID) FROM Parts_Master "
        sqlstr = sqlstr + "WHERE COMPANY_ID=" & CStr(glbCompanyID) & " AND SHIP_ID=" & CStr(glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E' "
        sqlstr = sqlstr & "AND Equip_Code='" & chkEscapeStringACCESS(glbTempEquipCode) & "';"
        If (glbAppInfo.INIT_DEPT = 0) Then
            sqlstr = Replace(sqlstr, "='E'", "<>'E'")
        End If
        setCommandObj(p_cmd, Nothing, sqlstr)
        getPartsMasterID = NULLToZERO(p_cmd.ExecuteScalar)
    End Function

    '2026 交換ファイル作成（本船→本社：dlgExport_DALTETEC、本社→本船：ExportFunctionHQS）  Start ------------------

    ''' <summary>
    ''' 本社から本船へのエクスポート（本社 発注メニューの[データのエクスポート]）。選択中の船・部門の
    ''' 発注(ORDER_List/ORDER_History)、部品(PARTS_Master)、カテゴリ、船情報、コード変換と DBVER_SPICS を
    ''' 交換用DB(Template\SPICSC_DB_xxx.mdb)に写し、export.info と共に SPICSC_HQS_&lt;船&gt;_&lt;Deck|Engine&gt;_&lt;日時&gt;.cmx
    ''' に圧縮する。自動エクスポートはメール連携DBへ登録、手動は保存先を選ぶ。戻値：True = 成功
    ''' </summary>
    Public Function ExportFunctionHQS(ByVal p_Owner As Form) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' An empty name means the save dialog was cancelled. Nothing has been created or emptied
        ' at that point.
        Dim zipFile As String = selectExportFile(p_Owner, "SPICSC_HQS_")
        If zipFile = "" Then Return False

        Dim expDir As String = glbINIPATH & "\Export\"
        Dim expMdb As String = makeExportMDB(expDir)
        Dim cnEXP As Object = Nothing
        Dim cnSHP As Object = Nothing
        Dim cnCMN As Object = Nothing
        ' Example: INIT_DEPT 0 gives <>'E', so the filters below read DEPT_CODE<>'E'. Any other
        ' value gives DEPT_CODE='E'.
        Dim dept As String = IIf(glbAppInfo.INIT_DEPT = 0, "<>", "=") & "'E'"
        Try
            cnEXP = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & expMdb & ";")
            cnSHP = openDatabase(glbCNN_SHPDB)
            cnCMN = openDatabase(glbCNN_CMNDB)

            ' DBVER_SPICS is copied whole so the receiving side's checkDBVER can compare versions.
            copyExportTable(cnSHP, expMdb, cnEXP, "DBVER_SPICS", "")
            For Each tbl As String In New String() {"ORDER_List", "ORDER_History", "PARTS_Master", "CODE_CONV"}
                ' The company and ship IDs are bound to the two ? placeholders in order.
                copyExportTable(cnSHP, expMdb, cnEXP, tbl, "WHERE COMPANY_ID=? AND SHIP_ID=? AND DEPT_CODE" & dept, glbCompanyID, glbAppInfo.SHIP_ID)
            Next
            copyExportTable(cnCMN, expMdb, cnEXP, "M_EQUIP_CONV", "WHERE COMPANY_ID=? AND SHIP_ID=? AND DEPT_CODE" & dept, glbCompanyID, glbAppInfo.SHIP_ID)
            copyExportTable(cnCMN, expMdb, cnEXP, "M_CATEGORY", "WHERE COMPANY_ID=?", glbCompanyID)
            copyExportTable(cnCMN, expMdb, cnEXP, "M_SHIP", "WHERE COMPANY_ID=? AND SHIP_ID=?", glbCompanyID, glbAppInfo.SHIP_ID)
            ' M_SHIP2 is filtered by ship code, not by ship ID.
            copyExportTable(cnCMN, expMdb, cnEXP, "M_SHIP2", "WHERE COMPANY_ID=? AND SHIP_CODE=?", glbCompanyID, glbAppInfo.SHIP_CODE)
            ' The export and common connections are closed before finishExport zips the folder, so
            ' the database file is no longer held open while it is archived.
            closeDatabaseOLEDB(cnEXP)
            cnEXP = Nothing
            closeDatabase(cnCMN)
            cnCMN = Nothing

            ' The ship connection stays open until here because finishExport writes the history
            ' row through it.
            finishExport(cnSHP, expDir, zipFile, SystemMode.HQ)
            closeDatabase(cnSHP)
            cnSHP = Nothing

            glbMSG = setIfLangText("Data export has been completed.", "エクスポート処理は正常に終了しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return True
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            Call WriteTraceLog("ExportFunctionHQS()", ex)
            If cnEXP IsNot Nothing Then closeDatabaseOLEDB(cnEXP)
            If cnSHP IsNot Nothing Then closeDatabase(cnSHP)
            If cnCMN IsNot Nothing Then closeDatabase(cnCMN)
            glbMSG = setIfLangText("System error on Exportfunction : " & ex.Message, "システムエラー：エクスポート処理でエラーが発生しました。 : " & ex.Message)
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, CType(-1, MessageBoxDefaultButton))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' エクスポートファイル名の決定。自動エクスポートは INI フォルダの一時ファイル、手動は保存先を選ぶ
    ''' （[PATH] EXP に記録）。p_Prefix は SPICSC_DALTETEC_（本船）または SPICSC_HQS_（本社）。キャンセルは ""。
    ''' </summary>
    Public Function selectExportFile(ByVal p_Owner As Form, ByVal p_Prefix As String) As String
        ' Example: prefix SPICSC_HQS_, ship code X1 and department 1 give SPICSC_HQS_X1_Engine_
        ' followed by the current yyyyMMddHHmmss and .cmx.
        Dim zipName As String = p_Prefix & glbAppInfo.SHIP_CODE & "_" & IIf(glbAppInfo.INIT_DEPT = 0, "Deck", "Engine") & "_" & Format(Now, "yyyyMMddHHmmss") & ".cmx"
        ' Automatic export skips the dialog and writes into the INI folder. finishExport deletes
        ' that file after the notice is sent.
        If glbAutoExpFlg Then Return glbINIPATH & "\" & zipName

        Using sfd As New SaveFileDialog
            sfd.Filter = "CMAXS Archive Files (*.cmx)|*.cmx"
            sfd.InitialDirectory = GetINIValue("PATH", "EXP", "")
            If sfd.InitialDirectory = "" Then sfd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            sfd.FileName = zipName
            ' Any dialog result other than OK returns "", and the saved folder is updated only
            ' after OK.
            If sfd.ShowDialog(p_Owner) <> DialogResult.OK Then Return ""
            SetINIValue("PATH", "EXP", System.IO.Path.GetDirectoryName(sfd.FileName), "")
            Return sfd.FileName
        End Using
    End Function

    ''' <summary>
    ''' 交換用DBの作成：Export フォルダを空にしてテンプレートを SPICSC_DB_&lt;船&gt;.mdb として置き、
    ''' 交換用の表に整える（Alter_Table_ImportExportDB）。戻値：作成したファイル
    ''' </summary>
    Public Function makeExportMDB(ByVal p_ExpDir As String) As String
        ' The Export folder is emptied before the template is copied, so the archive contains only
        ' what this export writes. File.Copy throws if the template is missing under the startup
        ' path's Template folder.
        Dim expMdb As String = p_ExpDir & "SPICSC_DB_" & glbAppInfo.SHIP_CODE & ".mdb"
        If Not System.IO.Directory.Exists(p_ExpDir) Then System.IO.Directory.CreateDirectory(p_ExpDir)
        subDeleteFile(p_ExpDir, "*.*")
        System.IO.File.Copy(Application.StartupPath & "\Template\SPICSC_DB_xxx.mdb", expMdb, True)
        Alter_Table_ImportExportDB(expMdb)
        Return expMdb
    End Function

    ''' <summary>
    ''' エクスポートの仕上げ：export.info を書き、履歴(ImpExp_History)を登録して圧縮する。
    ''' 自動エクスポートはメール連携DBへ登録（ExportNotice）して一時ファイルを消す。手動は Export フォルダを空にする。
    ''' </summary>
    Public Sub finishExport(ByVal p_ShipConn As Object, ByVal p_ExpDir As String, ByVal p_ZipFile As String, ByVal p_SystemMode As Byte)
        ' SetExportInfo returns the send ID that is later passed to ExportNotice. The history row
        ' records Import=False to mark an export, with department D for INIT_DEPT 0 and E
        ' otherwise.
        Dim sendID As String = SetExportInfo(Now, Nothing, Nothing)
        Dim cmd As Object = Nothing
        prepareCommand(cmd, p_ShipConn, "INSERT INTO ImpExp_History (COMPANY_ID, SHIP_ID, DEPT_CODE, Import, ImpExp_Date) VALUES (?, ?, ?, ?, ?)",
                       glbCompanyID, glbAppInfo.SHIP_ID, IIf(glbAppInfo.INIT_DEPT = 0, "D", "E"), False, Now)
        log.InfoFormat("[DB] SQL Write Command : {0}", cmd.CommandText)
        cmd.ExecuteNonQuery()
        subDispose(cmd)

        ' A failed zip throws, so ExportFunctionHQS reports the error instead of claiming success.
        If mdlZIP.CreateZip(p_ExpDir, p_ZipFile, 1) = False Then Throw New System.IO.IOException("CreateZip : " & p_ZipFile)
        If glbAutoExpFlg Then
            ' For an automatic export, the notice is registered and then the temporary archive is
            ' deleted, while the Export folder's contents stay until the next makeExportMDB
            ' empties it. A manual export keeps the archive at the chosen path and empties the
            ' folder now.
            ExportNotice(p_ZipFile, sendID, p_ExpDir, p_SystemMode)
            System.IO.File.Delete(p_ZipFile)
        Else
            subDeleteFile(p_ExpDir, "*.*")
        End If
    End Sub

    ''' <summary>
    ''' 表の行を交換用DB(Jet)へ写す。元に表が無ければ何もしない。写し先に表が無ければ元の列で作る。
    ''' 両方にある列だけを写す。p_Where の ? に p_Values を順に渡す。
    ''' </summary>
    Public Sub copyExportTable(ByVal p_Src As Object, ByVal p_DstFile As String, ByVal p_Dst As Object, ByVal p_Table As String,
                               ByVal p_Where As String, ByVal ParamArray p_Values() As Object)
        copyExportTableAs(p_Src, p_DstFile, p_Dst, p_Table, p_Table, p_Where, p_Values)
    End Sub

    ''' <summary>
    ''' copyExportTable の写し先の表名を指定する版（本船の PARTS_Master を交換用DBの PARTS_Master2/3 へ）
    ''' </summary>
    Public Sub copyExportTableAs(ByVal p_Src As Object, ByVal p_DstFile As String, ByVal p_Dst As Object, ByVal p_Table As String,
                                 ByVal p_DstTable As String, ByVal p_Where As String, ByVal ParamArray p_Values() As Object)
        ' Does nothing when the source table is missing. The two connections belong to the caller
        ' and are not closed here.
        If isExistsTable(p_Src, p_Table) = False Then Exit Sub

        Dim cmS As Object = Nothing
        Dim cmD As Object = Nothing
        Dim rd As Object = Nothing
        Try
            ' p_Values is passed on as an array, so the ? placeholders in p_Where take its
            ' elements in order.
            prepareCommand(cmS, p_Src, "SELECT * FROM " & p_Table & " " & p_Where, p_Values)
            rd = setDataReader(cmS)
            setCommandObjOLEDB(cmD, p_Dst, "")

            ' When the target table is missing, it is created from the source columns, with each
            ' type mapped by jetColumnType.
            If MDBTableExists(p_DstFile, p_DstTable) = False Then
                Dim ddl As New List(Of String)
                For i As Integer = 0 To rd.FieldCount - 1
                    ddl.Add("[" & rd.GetName(i) & "] " & jetColumnType(rd.GetFieldType(i)))
                Next
                setCommandObjOLEDB(cmD, Nothing, "CREATE TABLE " & p_DstTable & " (" & String.Join(", ", ddl.ToArray()) & ");")
                log.InfoFormat("[DB] SQL Write Command : {0}", cmD.CommandText)
                cmD.ExecuteNonQuery()
            End If

            '写し先の列
            Dim dstCols As New List(Of String)
            ' WHERE 1=0 returns no rows and serves only to read the target's column names.
            setCommandObjOLEDB(cmD, Nothing, "SELECT * FROM " & p_DstTable & " WHERE 1=0;")
            Dim rdD As Object = setDataReaderOLEDB(cmD)
            For i As Integer = 0 To rdD.FieldCount - 1
                dstCols.Add(rdD.GetName(i).ToUpper())
            Next
            closeDataReaderOLEDB(rdD)

            Dim cols As New List(Of String)
            For i As Integer = 0 To rd.FieldCount - 1
                ' Names are compared case-insensitively, the source spelling is kept, and source
                ' columns missing from the target are dropped.
                If dstCols.Contains(rd.GetName(i).ToUpper()) Then cols.Add(rd.GetName(i))
            Next
            ' Example: shared columns A and B give INSERT INTO T ([A], [B]) VALUES (?, ?);
            Dim ins As String = "INSERT INTO " & p_DstTable & " ([" & String.Join("], [", cols.ToArray()) & "]) VALUES (" &
                                String.Join(", ", Enumerable.Repeat("?", cols.Count).ToArray()) & ");"
            While rd.Read()
                Dim vals As New List(Of Object)
                For Each c As String In cols
                    vals.Add(rd.Item(c))
                Next
                Dim cmI As Object = Nothing
                ' A new command is built for each row. OLEDB binds ? parameters by position, so
                ' the names p0, p1 and so on only need to follow the order of cols.
                setCommandObjOLEDB(cmI, p_Dst, ins)
                For i As Integer = 0 To vals.Count - 1
                    cmI.Parameters.AddWithValue("p" & i, vals(i))
                Next
                cmI.ExecuteNonQuery()
                subDispose(cmI)
            End While
        Finally
            If rd IsNot Nothing Then rd.Close()
            subDispose(cmS)
            subDispose(cmD)
        End Try
    End Sub

    ''' <summary>
    ''' 主DBのコマンドを作る（? の値はパラメータ。MySQL では @p0, @p1 ... に置き換える）
    ''' </summary>
    Private Sub prepareCommand(ByRef p_Cmd As Object, ByVal p_Conn As Object, ByVal p_Sql As String, ByVal ParamArray p_Values() As Object)
        ' An OleDb connection keeps the ? placeholders and binds them by position. Any other
        ' connection has each ? replaced in order by @p0, @p1 and so on, for example COMPANY_ID=?
        ' AND SHIP_ID=? becomes COMPANY_ID=@p0 AND SHIP_ID=@p1. The SQL must contain at least as
        ' many ? as there are values, or IndexOf returns -1 and Substring throws.
        Dim sql As String = p_Sql
        If TypeOf p_Conn Is System.Data.OleDb.OleDbConnection Then
            setCommandObjOLEDB(p_Cmd, p_Conn, sql)
            For i As Integer = 0 To p_Values.Length - 1
                p_Cmd.Parameters.AddWithValue("p" & i, p_Values(i))
            Next
        Else
            For i As Integer = 0 To p_Values.Length - 1
                Dim pos As Integer = sql.IndexOf("?")
                sql = sql.Substring(0, pos) & "@p" & i & sql.Substring(pos + 1)
            Next
            setCommandObj(p_Cmd, p_Conn, sql)
            For i As Integer = 0 To p_Values.Length - 1
                p_Cmd.Parameters.AddWithValue("@p" & i, p_Values(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' 交換用DBに表を作るときの列の型
    ''' </summary>
    Private Function jetColumnType(ByVal p_Type As Type) As String
        ' All integer types map to LONG, floating and decimal types to DOUBLE, Boolean to BIT and
        ' DateTime to DATETIME. Anything else, strings included, becomes TEXT(255).
        Select Case Type.GetTypeCode(p_Type)
            Case TypeCode.Boolean : Return "BIT"
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64 : Return "LONG"
            Case TypeCode.Single, TypeCode.Double, TypeCode.Decimal : Return "DOUBLE"
            Case TypeCode.DateTime : Return "DATETIME"
            Case Else : Return "TEXT(255)"
        End Select
    End Function

    '2026 交換ファイル作成  End ------------------

End Module
