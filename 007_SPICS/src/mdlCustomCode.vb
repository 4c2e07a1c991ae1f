' Keeps an in-memory map from original equipment codes, and from "equipment,parts" pairs, to
' customized codes, and keeps it in step with the conversion tables M_EQUIP_CONV (common database)
' and CODE_CONV (ship database). LoadCustomData must run first to fill the map. The lookup,
' reverse-lookup, duplicate-pair and max-parts functions then read only the map. The Add and
' ChangeUseFlg routines write to the database first and, for the Add routines, update the map only
' after the write succeeds. Every query filters on glbCompanyID and glbAppInfo.SHIP_ID, and
' INIT_DEPT = 0 switches the department condition from 'E' to not-'E', or to 'D' for inserts.
Option Explicit On

Imports System.Reflection
Imports log4net
Imports FarPoint.Win.Spread

Module mdlCustomCode
    Private ReadOnly log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType)

#Region "変数定義"
    '''--------------
    ''' グローバル変数
    '''--------------
    Private Property dicCustomCode As Dictionary(Of String, String) = New Dictionary(Of String, String)
#End Region

#Region "カスタマイズコード対応関数群"
    ''' <summary>
    ''' SQL文字列リテラル用エスケープ
    ''' </summary>
    Private Function EscapeSql(pValue As String) As String
        ' A Nothing value is returned unchanged. When it is concatenated into SQL it adds no text,
        ' so the literal becomes ''.
        If pValue Is Nothing Then
            Return pValue
        End If
        ' Doubling each single quote keeps the value inside its quoted SQL literal. For example,
        ' O'RING becomes O''RING.
        Return pValue.Replace("'", "''")
    End Function

    ''' <summary>
    ''' カスタムデータ読込
    ''' M_EQUIP_CONV & CODE_CONVのデータを読込
    ''' Dictionary(Of String, String)- Key:ORG Equip_Code -Value:Custom Equip_Code,Custom Parts_Code&
    ''' </summary>
    Public Sub LoadCustomData()
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim pCnnC As Object = Nothing
        Dim pCmdC As Object = Nothing
        Dim pCnnS As Object = Nothing
        Dim pCmdS As Object = Nothing
        Dim pDR As Object = Nothing
        Dim strSql As String

        Dim orgEquipCode As String
        Dim ctmEquipCode As String

        ' Clearing first makes a reload replace the map rather than merge into it. Otherwise every
        ' existing key would make Add throw, and the old values would survive.
        dicCustomCode.Clear()

        '****************************************************************
        'M_EQUIP_CONV用
        '****************************************************************
        '''------------------------
        ''' バックアップデータベース オープン 
        '''------------------------
        pCnnC = openDatabase(glbCNN_CMNDB)
        '''------------------------
        ''' SqlCommandオブジェクト生成
        '''------------------------
        setCommandObj(pCmdC, pCnnC)

        '---文字列設定
        strSql = "SELECT Equip_Code, CUSTOM_Equip_Code FROM M_EQUIP_CONV "
        strSql = strSql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"
        ' Replace changes every "='E'" in the text to "<>'E'". The statement has exactly one such
        ' fragment, so INIT_DEPT = 0 loads the rows of every department except E.
        If glbAppInfo.INIT_DEPT = 0 Then
            strSql = Replace(strSql, "='E'", "<>'E'")
        End If
        setCommandObj(pCmdC, , strSql)

        ' If setDataReader returns Nothing, the map gets no plain equipment entries and loading
        ' goes on to CODE_CONV.
        pDR = setDataReader(pCmdC)
        If Not IsNothing(pDR) Then
            While pDR.Read()
                orgEquipCode = pDR.Item("Equip_Code")
                ctmEquipCode = pDR.Item("CUSTOM_Equip_Code")

                Try
                    ' A duplicate Equip_Code makes Add throw. The error is caught per row, so the
                    ' first row read wins and the remaining rows still load.
                    dicCustomCode.Add(orgEquipCode, ctmEquipCode)
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                End Try
            End While
            closeDataReader(pDR)
        End If

        '''------------------------
        ''' バックアップデータベース クローズ
        '''------------------------
        closeDatabase(pCnnC)
        subDispose(pCmdC)

        '****************************************************************
        'CODE_CONV用
        '****************************************************************
        '''------------------------
        ''' 指定船データベース オープン 
        '''------------------------
        pCnnS = openDatabase(glbCNN_SHPDB)
        '''------------------------
        ''' SqlCommandオブジェクト生成
        '''------------------------
        setCommandObj(pCmdS, pCnnS)

        '---文字列設定
        strSql = "SELECT Equip_Code, " & glbPartsCodeFieldName & ", CUSTOM_Equip_Code, CUSTOM_" & glbPartsCodeFieldName & " FROM CODE_CONV "
        ' CODE_CONV is read from the ship database with the same company, ship and department
        ' filter as M_EQUIP_CONV.
        strSql = strSql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSql = Replace(strSql, "='E'", "<>'E'")
        End If
        setCommandObj(pCmdS, , strSql)

        pDR = setDataReader(pCmdS)
        Dim strKey As String
        Dim strValue As String
        If Not IsNothing(pDR) Then
            While pDR.Read()
                '---KEY(Equip_Code, Parts_Code)
                If IsDBNull(pDR.Item(glbPartsCodeFieldName)) Then
                    strKey = pDR.Item("Equip_Code")
                Else
                    ' Pair keys take the form "equip,parts", with the parts value passed through
                    ' getFormatPartsCode. For example, equipment E01 with a formatted parts code
                    ' 003 gives the key "E01,003". Callers must pass parts codes in that same form
                    ' to find the entry.
                    strKey = pDR.Item("Equip_Code") & "," & getFormatPartsCode(pDR.Item(glbPartsCodeFieldName))
                End If

                '---VALUE(CUSTOM_Equip_Code, CUSTOM_Parts_Code)
                If IsDBNull(pDR.Item("CUSTOM_" & glbPartsCodeFieldName)) Then
                    strValue = pDR.Item("CUSTOM_Equip_Code")
                Else
                    strValue = pDR.Item("CUSTOM_Equip_Code") & "," & getFormatPartsCode(pDR.Item("CUSTOM_" & glbPartsCodeFieldName))
                End If

                Try
                    ' Duplicate pair keys are logged and skipped, so the first row read wins.
                    dicCustomCode.Add(strKey, strValue)
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                End Try
            End While
            closeDataReader(pDR)
        End If

        '''------------------------
        ''' 指定船データベース クローズ
        '''------------------------
        closeDatabase(pCnnS)
        subDispose(pDR)
        subDispose(pCmdS)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' カスタマイズコード重複チェック(CUSTOM_Equip_Codeのみ)
    ''' </summary>
    ''' <param name="ctmEquipCode">カスタマイズ機器コード</param>
    ''' <returns>True:重複あり False:重複なし</returns>
    Public Function CheckDuplicate(ctmEquipCode As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim pCnnC As Object = Nothing
        Dim pCmdC As Object = Nothing
        Dim strSQL As String = ""
        Dim cnt As Long

        ' The duplicate check asks the database, not the map. It counts only rows with
        ' SPICS_USE=TRUE, so a custom code held only by rows flagged unused is not reported as a
        ' duplicate.
        strSQL = "SELECT Count(*) FROM M_EQUIP_CONV "
        strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' AND SPICS_USE=TRUE "
        strSQL &= "AND CUSTOM_EQUIP_CODE='" & EscapeSql(ctmEquipCode) & "';"
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        pCnnC = openDatabase(glbCNN_CMNDB)

        '''------------------------
        ''' SqlCommandオブジェクト生成
        '''------------------------
        setCommandObj(pCmdC, pCnnC, strSQL)
        ' The scalar count passes through NULLToZERO before it is compared. Any nonzero count
        ' means the custom code is already in use.
        cnt = NULLToZERO(pCmdC.ExecuteScalar)

        '''------------------------
        ''' データベースクローズ
        '''------------------------
        closeDatabase(pCnnC)

        subDispose(pCmdC)
        subDispose(pCnnC)

        If cnt = 0 Then
            CheckDuplicate = False
        Else
            CheckDuplicate = True
        End If

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
    End Function

    ''' <summary>
    ''' カスタマイズコード重複チェック(CUSTOM_Equip_Code,CUSTOM_Parts_Code)
    ''' </summary>
    ''' <param name="ctmEquipCode">カスタマイズ機器コード</param>
    ''' <param name="ctmPartsCode">カスタマイズ部品コード</param>
    ''' <returns>True:重複あり False:重複なし</returns>
    Public Function CheckDuplicate(ctmEquipCode As String, ctmPartsCode As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim dic As KeyValuePair(Of String, String)

        ' This overload scans only the map's values, one by one, for the exact text "equip,parts".
        ' For example, "C01" and "003" match the value "C01,003". The parts code must therefore be
        ' written in the same form that was stored.
        For Each dic In dicCustomCode
            If dic.Value = ctmEquipCode & "," & ctmPartsCode Then
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, MethodBase.GetCurrentMethod().Name)
                Return True
            End If
        Next

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
        Return False
    End Function

    ''' <summary>
    ''' 変換後Equipコード取得関数(Equip_Code)
    ''' </summary>
    ''' <param name="orgEquipCode">Equip_Code</param>
    ''' <param name="ctmEquipCode">CUSTOM_Equip_Code</param>
    Public Sub GetEquipCode(orgEquipCode As String, ByRef ctmEquipCode As String)
        ' The output defaults to the input, so an equipment code with no mapping comes back
        ' unchanged.
        ctmEquipCode = orgEquipCode
        If dicCustomCode.ContainsKey(orgEquipCode) Then
            ctmEquipCode = dicCustomCode(orgEquipCode)
        End If
    End Sub

    ''' <summary>
    ''' 変換後Equipコード取得関数
    ''' </summary>
    ''' <param name="ctmEquipCode">CUSTOM_Equip_Code</param>
    ''' <param name="orgEquipCode">Equip_Code</param>
    Public Sub GetOrgEquipCode(ctmEquipCode As String, ByRef orgEquipCode As String)
        ' This is the reverse lookup. ContainsValue is checked before the loop runs. If several
        ' keys map to the same custom code, the key enumerated last is the one returned.
        orgEquipCode = ctmEquipCode
        If dicCustomCode.ContainsValue(ctmEquipCode) Then
            For Each dic In dicCustomCode
                If dic.Value = ctmEquipCode Then
                    orgEquipCode = dic.Key
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' 変換後機器コード&変換後部品コード取得関数
    ''' </summary>
    ''' <param name="orgEquipCode">Equip_Code</param>
    ''' <param name="orgPartsCode">Parts_Code</param>
    ''' <param name="ctmEquipCode">CUSTOM_Equip_Code</param>
    ''' <param name="ctmPartsCode">CUSTOM_Parts_Code</param>
    Public Sub GetCustomCode(orgEquipCode As String, orgPartsCode As String, ByRef ctmEquipCode As String, ByRef ctmPartsCode As String)
        Dim strValue As String = ""

        ' The plain equipment mapping is applied first. When no pair entry exists, the caller gets
        ' the mapped equipment code and the unchanged parts code.
        GetEquipCode(orgEquipCode, ctmEquipCode)
        ctmPartsCode = orgPartsCode

        ' The pair key must match the stored text exactly. For example, "E01" and "003" look up
        ' "E01,003".
        If dicCustomCode.ContainsKey(orgEquipCode & "," & orgPartsCode) Then
            strValue = dicCustomCode(orgEquipCode & "," & orgPartsCode)
            ' The split is at the last comma, so an equipment part containing commas still splits
            ' correctly. For example, "C01,003" gives "C01" and "003". A value with no comma gives
            ' -1, and the earlier results stay.
            Dim i As Integer = strValue.LastIndexOf(",")
            If i <> -1 Then
                ctmEquipCode = strValue.Substring(0, i)
                ctmPartsCode = strValue.Substring(i + 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 真のコード取得関数
    ''' </summary>
    ''' <param name="ctmEquipCode">CUSTOM_Equip_Code</param>
    ''' <param name="ctmPartsCode">CUSTOM_Parts_Code</param>
    ''' <param name="orgEquipCode">Equip_Code</param>
    ''' <param name="orgPartsCode">Parts_Code</param>
    Public Sub GetOrgCode(ctmEquipCode As String, ctmPartsCode As String, ByRef orgEquipCode As String, ByRef orgPartsCode As String)
        ' This mirrors GetCustomCode: the equipment code is reverse-mapped first, then overridden
        ' when a matching pair value exists.
        GetOrgEquipCode(ctmEquipCode, orgEquipCode)
        orgPartsCode = ctmPartsCode

        If dicCustomCode.ContainsValue(ctmEquipCode & "," & ctmPartsCode) Then
            For Each dic In dicCustomCode
                ' Every key whose value matches is split, so the last match enumerated decides the
                ' result. A key with no comma leaves the plain-equipment result in place.
                If dic.Value = ctmEquipCode & "," & ctmPartsCode Then
                    Dim i As Integer = dic.Key.LastIndexOf(",")
                    If i <> -1 Then
                        orgEquipCode = dic.Key.Substring(0, i)
                        orgPartsCode = dic.Key.Substring(i + 1)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' 使用/未使用フラグ切替関数
    ''' </summary>
    ''' <param name="orgEquipCode">Equip_Code</param>
    Public Sub ChangeUseFlg(orgEquipCode As String, pflg As Boolean)
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim pCnnC As Object = Nothing
        Dim pCmdC As Object = Nothing
        Dim strSql As String
        Dim strAppFlg As String = ""
        ' Turning use on also clears APPLICATION_FLAG to an empty string. Turning it off leaves
        ' the flag as it is.
        If pflg Then
            strAppFlg = "APPLICATION_FLAG='', "
        End If

        pCnnC = openDatabase(glbCNN_CMNDB)
        setCommandObj(pCmdC, pCnnC)

        ' The update runs only for equipment codes already in the map. Otherwise nothing is
        ' written, and the map itself is never changed by this routine.
        If dicCustomCode.ContainsKey(orgEquipCode) Then
            Try
                ' The Boolean is concatenated as its VB text form, so the SQL reads SPICS_USE=True
                ' or SPICS_USE=False.
                strSql = "UPDATE M_EQUIP_CONV SET " & strAppFlg & "SPICS_USE=" & pflg & " "
                strSql = strSql & "WHERE COMPANY_ID=" & glbCompanyID & " And SHIP_ID = " & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSql = strSql & "AND Equip_Code='" & EscapeSql(orgEquipCode) & "';"
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSql = Replace(strSql, "='E'", "<>'E'")
                End If
                setCommandObj(pCmdC, , strSql)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSql)
                pCmdC.ExecuteNonQuery()

            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            End Try
        End If

        closeDatabase(pCnnC)
        subDispose(pCmdC)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' 変換済み部品コードMAX取得関数
    ''' </summary>
    ''' <param name="ctmEquipCode">CUSTOM_Equip_Code</param>
    ''' <returns>取得結果</returns>
    Public Function GetMaxPartsCode(ByRef ctmEquipCode As String) As Integer
        ' The function returns the largest numeric parts suffix among values whose equipment part
        ' equals ctmEquipCode, or -1 if there is none. For example, the values "C01,003" and
        ' "C01,010" give 10. A non-numeric suffix makes Integer.Parse throw, and nothing here
        ' catches it.
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)
        Dim n1 As Integer = -1
        Dim i As Integer

        For Each dic In dicCustomCode
            ' The LastIndexOf test comes first, so values with no comma (plain equipment codes)
            ' are skipped before Substring runs.
            If dic.Value.LastIndexOf(",") <> -1 AndAlso dic.Value.Substring(0, dic.Value.LastIndexOf(",")) = ctmEquipCode Then
                i = dic.Value.LastIndexOf(",")
                If i <> -1 Then
                    If n1 < Integer.Parse(dic.Value.Substring(i + 1)) Then
                        n1 = Integer.Parse(dic.Value.Substring(i + 1))
                    End If
                End If
            End If
        Next
        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
        Return n1

    End Function

    ''' <summary>
    ''' カスタマイズコード追加関数(Equip_Code)
    ''' </summary>
    ''' <param name="orgEquipCode">変換前機器コード</param>
    ''' <param name="ctmEquipCode">変換後機器コード</param>
    Public Sub AddEquipCode(orgEquipCode As String, ctmEquipCode As String)
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim pCnnC As Object = Nothing
        Dim pCmdC As Object = Nothing
        Dim strSql As String

        pCnnC = openDatabase(glbCNN_CMNDB)
        setCommandObj(pCmdC, pCnnC)

        ' An existing plain entry leads to an UPDATE of the conversion row. Otherwise a new
        ' M_EQUIP_CONV row is inserted.
        If dicCustomCode.ContainsKey(orgEquipCode) Then
            Try
                ' Changing the custom code also clears APPLICATION_FLAG and marks the row as used.
                strSql = "UPDATE M_EQUIP_CONV SET CUSTOM_Equip_Code='" & EscapeSql(ctmEquipCode) & "', APPLICATION_FLAG='', "
                strSql = strSql & "SPICS_USE=TRUE WHERE COMPANY_ID=" & glbCompanyID & " And SHIP_ID = " & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSql = strSql & "AND Equip_Code='" & EscapeSql(orgEquipCode) & "';"
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSql = Replace(strSql, "='E'", "<>'E'")
                End If
                setCommandObj(pCmdC, , strSql)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSql)
                pCmdC.ExecuteNonQuery()
                ' The map changes only after ExecuteNonQuery returns. If the update throws, the
                ' catch leaves the map as it was.
                dicCustomCode(orgEquipCode) = ctmEquipCode

                '変換されている全部品コードを変更
                For Each dickey In New List(Of String)(dicCustomCode.Keys)
                    ' The loop walks a copied key list so entries can be reassigned while it runs.
                    ' Only pair keys whose equipment part equals orgEquipCode get the new custom
                    ' equipment code in their values. CODE_CONV itself is not updated here.
                    If dickey.LastIndexOf(",") <> -1 AndAlso dickey.Substring(0, dickey.LastIndexOf(",")) = orgEquipCode Then
                        Dim value As String = dicCustomCode(dickey)
                        Dim i As Integer = value.LastIndexOf(",")
                        If i <> -1 Then
                            Dim str As String = value
                            ' Substring(i) keeps the comma and the custom parts code. For example,
                            ' the value "C01,003" with a new code C09 becomes "C09,003".
                            str = ctmEquipCode & value.Substring(i)
                            dicCustomCode(dickey) = str
                        End If
                    End If
                Next

            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            End Try
        Else
            Try
                strSql = "INSERT INTO M_EQUIP_CONV (COMPANY_ID, SHIP_ID, DEPT_CODE, Equip_Code, CUSTOM_Equip_Code, SPICS_USE, PMS_USE) "
                strSql &= "VALUES ("
                strSql = strSql & glbCompanyID & ","
                strSql = strSql & glbAppInfo.SHIP_ID & ","
                strSql &= "'E',"
                strSql = strSql & "'" & EscapeSql(orgEquipCode) & "',"
                strSql = strSql & "'" & EscapeSql(ctmEquipCode) & "',"
                strSql &= "TRUE,"
                strSql = strSql & GetPmsUseStatus(pCmdC, orgEquipCode) & ");"

                If glbAppInfo.INIT_DEPT = 0 Then
                    ' For INIT_DEPT = 0, every 'E' literal becomes 'D', so the new row is stored
                    ' under department D. The queries, by contrast, filter with <>'E'.
                    strSql = Replace(strSql, "'E'", "'D'")
                End If
                setCommandObj(pCmdC, , strSql)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSql)
                pCmdC.ExecuteNonQuery()

                ' The map gains the entry only after the insert succeeds. A failed insert is
                ' logged, and the map is left unchanged.
                dicCustomCode.Add(orgEquipCode, ctmEquipCode)

            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            End Try
        End If

        closeDatabase(pCnnC)
        subDispose(pCmdC)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' カスタマイズコード追加関数(Parts_Code)
    ''' </summary>
    ''' <param name="orgEquipCode">変換前機器コード</param>
    ''' <param name="orgPartsCode">変換前部品コード</param>
    ''' <param name="ctmEquipCode">変換後機器コード</param>
    ''' <param name="ctmPartsCode">変換後部品コード</param>
    Public Sub AddPartsCode(orgEquipCode As String, orgPartsCode As String, ctmEquipCode As String, ctmPartsCode As String)
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim pCnnC As Object = Nothing
        Dim pCmdC As Object = Nothing
        Dim pCnnS As Object = Nothing
        Dim pCmdS As Object = Nothing
        Dim strSql As String

        ' Both databases are opened here: CODE_CONV lives in the ship database and M_EQUIP_CONV in
        ' the common one.
        pCnnC = openDatabase(glbCNN_CMNDB)
        setCommandObj(pCmdC, pCnnC)
        pCnnS = openDatabase(glbCNN_SHPDB)
        setCommandObj(pCmdS, pCnnS)

        ' An existing pair leads to an UPDATE of only its CODE_CONV row. A new pair is inserted
        ' and then backed by an M_EQUIP_CONV row.
        If dicCustomCode.ContainsKey(orgEquipCode & "," & orgPartsCode) Then
            Try
                strSql = "UPDATE CODE_CONV SET CUSTOM_Equip_Code='" & EscapeSql(ctmEquipCode) & "', "
                ' Parts codes are written through getPartsCodeValue without added quotes, unlike
                ' the quoted, escaped equipment codes.
                strSql = strSql & "CUSTOM_" & glbPartsCodeFieldName & "=" & getPartsCodeValue(ctmPartsCode, True) & " "
                strSql = strSql & "WHERE COMPANY_ID=" & glbCompanyID & " And SHIP_ID = " & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSql = strSql & "AND Equip_Code='" & EscapeSql(orgEquipCode) & "' And " & glbPartsCodeFieldName & " = " & getPartsCodeValue(orgPartsCode, True) & ";"
                If glbAppInfo.INIT_DEPT = 0 Then
                    strSql = Replace(strSql, "='E'", "<>'E'")
                End If
                setCommandObj(pCmdS, , strSql)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSql)
                pCmdS.ExecuteNonQuery()

                ' The stored value uses the caller's parts text as given, not getFormatPartsCode.
                ' Later lookups match only if the same text is used.
                dicCustomCode(orgEquipCode & "," & orgPartsCode) = ctmEquipCode & "," & ctmPartsCode
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            End Try
        Else
            Try
                strSql = "INSERT INTO CODE_CONV (COMPANY_ID, SHIP_ID, DEPT_CODE, Equip_Code, " & glbPartsCodeFieldName
                strSql = strSql & ", CUSTOM_Equip_Code, CUSTOM_" & glbPartsCodeFieldName & ") "
                strSql &= "VALUES ("
                strSql = strSql & glbCompanyID & ","
                strSql = strSql & glbAppInfo.SHIP_ID & ","
                strSql &= "'E',"
                strSql = strSql & "'" & EscapeSql(orgEquipCode) & "',"
                strSql &= "" & getPartsCodeValue(orgPartsCode, True) & ","
                strSql = strSql & "'" & EscapeSql(ctmEquipCode) & "',"
                strSql &= "" & getPartsCodeValue(ctmPartsCode, True) & ");"

                If glbAppInfo.INIT_DEPT = 0 Then
                    strSql = Replace(strSql, "'E'", "'D'")
                End If
                setCommandObj(pCmdS, , strSql)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSql)
                pCmdS.ExecuteNonQuery()
                ' The pair is added to the map before the M_EQUIP_CONV step. If that step throws,
                ' the CODE_CONV row and the pair entry remain.
                dicCustomCode.Add(orgEquipCode & "," & orgPartsCode, ctmEquipCode & "," & ctmPartsCode)

                ' An equipment code with no plain entry gets a new M_EQUIP_CONV row. An existing
                ' one is only re-marked as used, and its custom equipment code is left unchanged
                ' even if ctmEquipCode differs.
                If Not dicCustomCode.ContainsKey(orgEquipCode) Then
                    strSql = "INSERT INTO M_EQUIP_CONV (COMPANY_ID, SHIP_ID, DEPT_CODE, Equip_Code, CUSTOM_Equip_Code, SPICS_USE, PMS_USE) "
                    strSql &= "VALUES ("
                    strSql = strSql & glbCompanyID & ","
                    strSql = strSql & glbAppInfo.SHIP_ID & ","
                    strSql &= "'E',"
                    strSql = strSql & "'" & EscapeSql(orgEquipCode) & "',"
                    strSql = strSql & "'" & EscapeSql(ctmEquipCode) & "',"
                    strSql &= "TRUE,"
                    strSql = strSql & GetPmsUseStatus(pCmdC, orgEquipCode) & ");"

                    If glbAppInfo.INIT_DEPT = 0 Then
                        strSql = Replace(strSql, "'E'", "'D'")
                    End If
                    setCommandObj(pCmdC, , strSql)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSql)
                    pCmdC.ExecuteNonQuery()
                Else
                    strSql = "UPDATE M_EQUIP_CONV SET SPICS_USE=TRUE "
                    strSql = strSql & "WHERE COMPANY_ID=" & glbCompanyID & " And SHIP_ID = " & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    strSql = strSql & "AND Equip_Code='" & EscapeSql(orgEquipCode) & "';"
                    If glbAppInfo.INIT_DEPT = 0 Then
                        strSql = Replace(strSql, "='E'", "<>'E'")
                    End If
                    setCommandObj(pCmdC, , strSql)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSql)
                    pCmdC.ExecuteNonQuery()
                End If

                ' The plain entry is added only after the M_EQUIP_CONV write succeeds. If that
                ' write throws, the map keeps the pair entry but gets no plain entry.
                If Not dicCustomCode.ContainsKey(orgEquipCode) Then
                    dicCustomCode.Add(orgEquipCode, ctmEquipCode)
                End If

            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            End Try
        End If

        ' Both connections are closed whether the branch succeeded or was caught.
        closeDatabase(pCnnS)
        closeDatabase(pCnnC)
        subDispose(pCmdS)
        subDispose(pCmdC)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' PMS使用ステータスを取り出す
    ''' </summary>
    ''' <param name="pEquipCode">Equipment Code</param>
    Public Function GetPmsUseStatus(pCmdC As Object, pEquipCode As String) As Boolean
        ' PMS_USE is read from M_EQUIPMENT using the caller's command object, whose text is
        ' overwritten. The result is False when the reader is Nothing or no row matches. When
        ' several rows match, the last row read decides the result.
        Dim pDr As Object = Nothing
        Dim strSql As String
        Dim pmsUse As Boolean = False

        strSql = "SELECT PMS_USE FROM M_EQUIPMENT "
        strSql = strSql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSql = strSql & "AND EQUIP_CODE='" & EscapeSql(pEquipCode) & "';"

        If glbAppInfo.INIT_DEPT = 0 Then
            strSql = Replace(strSql, "='E'", "<>'E'")
        End If
        setCommandObj(pCmdC, , strSql)
        pDr = setDataReader(pCmdC)
        If Not IsNothing(pDr) Then
            While pDr.Read()
                pmsUse = pDr.Item("PMS_USE")
            End While
        End If

        closeDataReader(pDr)
        subDispose(pDr)

        Return pmsUse
    End Function

    ''' <summary>
    ''' 変換対象存在チェック(Equip_Code)
    ''' </summary>
    ''' <param name="orgEquipCode">変換前機器コード</param>
    ''' <returns>True:存在あり   False：存在なし</returns>
    Public Function ContainsKey(orgEquipCode As String) As Boolean
        ' This checks the map only. An entry in M_EQUIP_CONV that was never loaded or added
        ' reports False.
        Return dicCustomCode.ContainsKey(orgEquipCode)
    End Function

    ''' <summary>
    ''' 変換対象存在チェック(Parts_Code)
    ''' </summary>
    ''' <param name="orgEquipCode">変換前機器コード</param>
    ''' <param name="orgPartsCode">変換前部品コード</param>
    ''' <returns>True:存在あり   False：存在なし</returns>
    Public Function ContainsKey(orgEquipCode As String, orgPartsCode As String) As Boolean
        ' The parts code must be in the same text form as the stored key, for example "E01" and
        ' "003" for "E01,003".
        Return dicCustomCode.ContainsKey(orgEquipCode & "," & orgPartsCode)
    End Function

    ''' <summary>
    ''' カスタマイズコード削除関数(Equip_Code単位)
    ''' </summary>
    ''' <param name="orgEquipCode">変換前機器コード</param>
    Public Sub DelEquipCode(orgEquipCode As String, pFlg As Boolean)
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Try
            ' Only the map changes, and only when pFlg is True. The database rows and any
            ' "equip,parts" entries for the same code stay.
            If dicCustomCode.ContainsKey(orgEquipCode) Then
                If pFlg Then
                    dicCustomCode.Remove(orgEquipCode)
                End If
            End If
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
        End Try

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
    End Sub
    ''' <summary>
    ''' This joins M_EQUIP_CONV to M_EQUIPMENT on company, ship, department and equipment code.
    ''' Conversion rows marked unused are set back to used wherever M_EQUIPMENT marks the equipment
    ''' as used. There is no department filter, so every department is covered, and the map is not
    ''' touched.
    ''' </summary>
    Public Sub ChkUseSpics()
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim pCnnC As Object = Nothing
        Dim pCmdC As Object = Nothing
        Dim pdaC As Object = Nothing
        Dim strSql As String
        Dim dtC As DataTable = Nothing

        ''''''''''''''''''''''''''''
        'バックアップデータベースオープン
        ''''''''''''''''''''''''''''
        pCnnC = openDatabase(glbCNN_CMNDB)

        ''''''''''''''''''''''''''''
        'SqlCommandオブジェクト生成
        ''''''''''''''''''''''''''''
        setCommandObj(pCmdC, pCnnC)

        '*************************
        strSql = "SELECT M_EQUIP_CONV.DEPT_CODE, M_EQUIP_CONV.EQUIP_CODE, M_EQUIPMENT.SPICS_USE FROM M_EQUIP_CONV INNER JOIN M_EQUIPMENT "
        strSql &= "ON M_EQUIP_CONV.COMPANY_ID = M_EQUIPMENT.COMPANY_ID "
        strSql &= "And M_EQUIP_CONV.SHIP_ID = M_EQUIPMENT.SHIP_ID "
        strSql &= "And M_EQUIP_CONV.DEPT_CODE = M_EQUIPMENT.DEPT_CODE "
        strSql &= "And M_EQUIP_CONV.EQUIP_CODE = M_EQUIPMENT.EQUIP_CODE "
        strSql = strSql & "WHERE M_EQUIP_CONV.COMPANY_ID=" & glbCompanyID & " AND M_EQUIP_CONV.SHIP_ID=" & glbAppInfo.SHIP_ID & " "
        ' NULL is tested separately because APPLICATION_FLAG<>'D' is not true for a NULL flag in
        ' SQL.
        strSql &= "AND (M_EQUIP_CONV.APPLICATION_FLAG<>'D' OR M_EQUIP_CONV.APPLICATION_FLAG IS NULL) "
        strSql &= "AND M_EQUIP_CONV.SPICS_USE=False;"

        setCommandObj(pCmdC, , strSql)
        ' dtC starts as Nothing and is enumerated next, so setDataAdapter must fill it.
        pdaC = setDataAdapter(pCmdC, dtC)

        For Each drC In dtC.Rows
            Try
                If drC.item("SPICS_USE") = True Then
                    strSql = "UPDATE M_EQUIP_CONV SET SPICS_USE=TRUE "
                    strSql = strSql & "WHERE COMPANY_ID=" & glbCompanyID & " And SHIP_ID = " & glbAppInfo.SHIP_ID & " "
                    ' Each row's own department code is written back, so rows from any department
                    ' update their own record.
                    strSql &= "AND DEPT_CODE='" & EscapeSql(drC.item("DEPT_CODE")) & "' "
                    strSql &= "AND Equip_Code='" & EscapeSql(drC.item("EQUIP_CODE")) & "';"
                    setCommandObj(pCmdC, , strSql)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSql)
                    pCmdC.ExecuteNonQuery()
                End If
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            End Try
        Next
        '*************************

        'バックアップデータベースクローズ
        closeDatabase(pCnnC)
        subDispose(pCmdC)
        subDispose(pdaC)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' 再ソート関数
    ''' </summary>
    Public Sub ReSort(pSpr As FpSpread, pEquipIndex As Integer, pPartsIndex As Integer, pItemIndex As Integer)
        '未使用フラグがのついているものは後ろに
        If dicCustomCode.Count > 0 Then
            ' Sorting runs only when the map has entries. The array has three slots, and sort type
            ' 1 fills only the first two.
            Dim sortKey(2) As SortInfo
            ' Sort type 1 orders by equipment and then parts. Any other value puts the item column
            ' first.
            If glbAppOpt.valSortType = 1 Then
                sortKey(0) = New SortInfo(pEquipIndex, True)
                sortKey(1) = New SortInfo(pPartsIndex, True)
            Else
                sortKey(0) = New SortInfo(pItemIndex, True)
                sortKey(1) = New SortInfo(pEquipIndex, True)
                sortKey(2) = New SortInfo(pPartsIndex, True)
            End If
            ' All rows and columns of the first sheet are sorted in ascending order on the chosen
            ' keys.
            pSpr.Sheets(0).SortRange(0, 0, pSpr.Sheets(0).RowCount, pSpr.Sheets(0).ColumnCount, True, sortKey)
        End If
    End Sub

#End Region

End Module
