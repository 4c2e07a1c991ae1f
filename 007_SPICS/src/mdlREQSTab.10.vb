Option Strict Off
Option Explicit On
Imports FarPoint.Win.Spread
Imports System.Data.SqlClient
Imports log4net
Imports ShipsRequisLib


Partial Module mdlREQSTab

    ''' <summary>
    ''' Members take implicit values from 0 (TOP) up to 30 (Comment) in declaration order, for
    ''' example ONHND is 13 and ORDR is 16, so adding or moving a member shifts the value of every
    ''' member after it and any code that indexes by these values.
    ''' </summary>
    Public Enum REQSClm
        TOP
        EquipCode
        PartsCode
        EquipName
        PartsName
        Shortage
        Category
        Mfg_Code
        FinishedPlan
        DWGNo
        UNIT
        WORKING
        STD
        ONHND
        ONODR
        REQD
        ORDR
        ASSESS
        ItemCode
        BudgetCode
        REMARKS
        Empty1
        PARTS_Master_ID
        ORDER_History_ID
        Dwg_No1
        Dwg_No2
        Maker_Name
        UNIT_PRICE
        StoresShortName
        Stores_Code2
        Comment
    End Enum

    ''' <summary>
    ''' Copies every ORDER_History row of the order list that carries p_ReqNo into DELIV_History
    ''' under the newest delivery list, after writing p_ReqNo onto that list. Each statement is
    ''' built as a string and sent through one of three commands on two connections, and all objects
    ''' are released in the Finally block even when an insert throws.
    ''' </summary>
    Public Sub createDELIVList(ByVal p_ReqNo As String)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnDB As Object
        Dim cnDB1 As Object
        Dim cmDB As Object
        Dim cmDB2 As Object
        Dim cmDB_1 As Object
        Dim ADOR As Object
        Dim strSQL As String

        ' Starting these at Nothing lets the Finally block tell which objects were actually
        ' created before a failure.
        cmDB = Nothing
        cmDB2 = Nothing
        cmDB_1 = Nothing
        ADOR = Nothing

        ' Runs before any connection is opened here; the SELECT below then takes the delivery list
        ' row with the highest DELIV_L_ID.
        appendDELIVList()

        cnDB = Nothing
        cnDB1 = Nothing
        Try
        cnDB = openDatabase(glbCNN_SHPDB)                                           '船サーバーに交信権を取得する
        setCommandObj(cmDB, cnDB)                                                   'デフォルト値を設定する
        setCommandObj(cmDB2, cnDB)

        ' Writes go through cmDB_1 on this second connection because the reader on cmDB keeps the
        ' first connection busy for the whole loop below.
        cnDB1 = openDatabase(glbCNN_SHPDB)                                          '船サーバーに交信権を取得する
        setCommandObj(cmDB_1, cnDB1)

        strSQL = "SELECT DELIV_List_ID FROM DELIV_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "ORDER BY DELIV_L_ID DESC;"
        ' When INIT_DEPT is 0 the department filter flips from DEPT_CODE='E' to DEPT_CODE<>'E';
        ' every SELECT and UPDATE below repeats this same swap.
        If glbAppInfo.INIT_DEPT = 0 Then                                                                              'エンジン部の場合
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        setCommandObj(cmDB, Nothing, strSQL)
        ' ExecuteScalar returns only the first column of the first row, so with the DESC ordering
        ' this is the DELIV_List_ID of the newest list; the global keeps it for the UPDATE and the
        ' inserts that follow.
        glbDELIVListId = NULLToZERO(cmDB.ExecuteScalar())

        ' Ties the chosen delivery list to the requisition by storing p_ReqNo in its
        ' Requisition_No column.
        strSQL = "UPDATE DELIV_List SET Requisition_No='" & DECODE_Str2(p_ReqNo) & "' "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND DELIV_List_ID=" & glbDELIVListId & ";"
        If glbAppInfo.INIT_DEPT = 0 Then                                                                              'エンジン部の場合
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        setCommandObj(cmDB_1, Nothing, strSQL)
        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
        cmDB_1.ExecuteNonQuery()

        strSQL = "SELECT ORDER_List_ID FROM ORDER_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND Requisition_No = '" & DECODE_Str2(p_ReqNo) & "';"
        If glbAppInfo.INIT_DEPT = 0 Then                                                                              'エンジン部の場合
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        setCommandObj(cmDB, Nothing, strSQL)
        Dim lngORDER_List_ID As Long
        ' If several order lists share this requisition number, only the first row returned is
        ' used.
        lngORDER_List_ID = NULLToZERO(cmDB.ExecuteScalar())

        strSQL = "SELECT * FROM ORDER_History "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND ORDER_List_ID=" & lngORDER_List_ID & " "
        ' Ordering by ORDER_H_ID makes the delivery rows get inserted in the same order the order
        ' history rows were created.
        strSQL = strSQL & "ORDER BY ORDER_H_ID;"
        If glbAppInfo.INIT_DEPT = 0 Then                                                                              'エンジン部の場合
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        setCommandObj(cmDB, Nothing, strSQL)
        ADOR = setDataReader(cmDB)
        With ADOR
            '部品選択部（グリッドコントロール）の行数分ループする
            Do While .Read
                ' Each reader row becomes one INSERT; the column list and the VALUES list must
                ' stay in the same order, 30 entries each.
                strSQL = "INSERT INTO DELIV_History "
                strSQL = strSQL & "(COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,Budget_Code,Equip_Code,Equip_Name,Maker_Name,Parts_Master_ID,"
                ' The parts code column name comes from glbPartsCodeFieldName, and the same name
                ' is used to read the value at the matching position in VALUES.
                strSQL = strSQL & glbPartsCodeFieldName & ",Parts_Name,Mfg_Code,FinishedPlan,Dwg_No1,Dwg_No2,Category_ID,Category_ID2,Category_ID3,"
                ' MIN is also the name of an SQL aggregate, so the column is bracket-quoted when
                ' SYSMODE is 0 and sent bare otherwise.
                strSQL = strSQL & "Item_Code,Unit,STD," & IIf(glbAppInfo.SYSMODE = 0, "[MIN]", "MIN") & ",ONHND,ONODR,asses,deliv,Working,Remarks,Unit_Price,cbox)"
                strSQL = strSQL & " VALUES ("
                strSQL = strSQL & glbCompanyID.ToString & ","
                strSQL = strSQL & glbAppInfo.SHIP_ID.ToString & ","
                ' The department code written is 'D' when INIT_DEPT is 0 and 'E' otherwise,
                ' matching the inverted filters used elsewhere.
                strSQL = strSQL & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
                strSQL = strSQL & glbDELIVListId.ToString & ","
                ' Concatenating with an empty string turns a DBNull value into "", and doubling
                ' single quotes keeps a value such as O'Neil from ending the SQL literal early.
                strSQL = strSQL & "'" & Replace(.Item("Budget_Code") & "", "'", "''") & "',"
                strSQL = strSQL & "'" & Replace(.Item("Equip_Code") & "", "'", "''") & "',"
                strSQL = strSQL & "'" & DECODE_Str2(.Item("Equip_Name")) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(.Item("Maker_Name")) & "',"
                strSQL = strSQL & .Item("Parts_Master_ID") & ","
                strSQL = strSQL & getPartsCodeValue(.Item(glbPartsCodeFieldName), True) & ","
                strSQL = strSQL & "'" & DECODE_Str2(.Item("Parts_Name")) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(.Item("Mfg_Code")) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(.Item("FinishedPlan")) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(.Item("Dwg_No1")) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(.Item("Dwg_No2")) & "',"
                ' Nullable category ids are written as the bare keyword Null rather than a quoted
                ' string, so the column receives a real NULL.
                strSQL = strSQL & IIf(IsDBNull(.Item("Category_ID")), "Null", .Item("Category_ID")) & ","
                strSQL = strSQL & IIf(IsDBNull(.Item("Category_ID2")), "Null", .Item("Category_ID2")) & ","
                strSQL = strSQL & IIf(IsDBNull(.Item("Category_ID3")), "Null", .Item("Category_ID3")) & ","
                strSQL = strSQL & "'" & DECODE_Str2(.Item("Item_Code")) & "',"
                strSQL = strSQL & "'" & DECODE_Str2(.Item("Unit")) & "',"
                strSQL = strSQL & NULLToZERO(.Item("STD")) & ","
                strSQL = strSQL & NULLToZERO(.Item("MIN")) & ","
                strSQL = strSQL & NULLToZERO(.Item("ONHND")) & ","
                ' The ORDR quantity fills both ONODR and asses, so a row ordered at 5 starts with
                ' 5 on order and 5 assessed.
                strSQL = strSQL & NULLToZERO(.Item("ORDR")) & ","
                strSQL = strSQL & NULLToZERO(.Item("ORDR")) & ","
                ' The deliv quantity always starts at 0 for a newly copied row.
                strSQL = strSQL & " 0,"
                strSQL = strSQL & NULLToZERO(.Item("Working")) & ","
                strSQL = strSQL & "'" & DECODE_Str2(.Item("Remarks")) & "',"
                strSQL = strSQL & IIf(IsDBNull(.Item("Unit_Price")), "Null", .Item("Unit_Price")) & ","
                ' cbox starts as False for every copied row.
                strSQL = strSQL & "False);"
                If glbAppInfo.INIT_DEPT = 0 Then                                                                              'エンジン部の場合
                    strSQL = Replace(strSQL, "'E'", "'D'")
                End If
                setCommandObj(cmDB_1, Nothing, strSQL)

                ' A failed insert is logged and rethrown, which ends the loop; rows already
                ' inserted stay, and the Finally block still closes the reader and both
                ' connections.
                Try
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    cmDB_1.ExecuteNonQuery()
                Catch ex As Exception
                    log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                    log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                    Console.WriteLine("mdlREQSTab crateDelivList() : " & ex.Message)
                    Throw
                End Try

                strSQL = "SELECT DELIV_H_ID FROM DELIV_History "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND DELIV_List_ID=" & glbCSMDListId & " AND PARTS_Master_ID=" & .Item("Parts_Master_ID")
                If glbAppInfo.INIT_DEPT = 0 Then                                                                              'エンジン部の場合
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                setCommandObj(cmDB2, Nothing, strSQL)
                Dim lngDELIV_H_ID As Long
                lngDELIV_H_ID = cmDB2.ExecuteScalar()

                strSQL = "SELECT Count(*) FROM DELIV_History "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND DELIV_List_ID=" & glbORDERListId & " And Parts_Master_ID=" & .Item("Parts_Master_ID")
                If glbAppInfo.INIT_DEPT = 0 Then                                                                              'エンジン部の場合
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                setCommandObj(cmDB2, Nothing, strSQL)
                If NULLToZERO(cmDB2.ExecuteScalar()) > 0 Then
                    strSQL = "SELECT MAX(DELIV_History_ID) FROM DELIV_History "
                    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    If glbAppInfo.INIT_DEPT = 0 Then                                                                              'エンジン部の場合
                        strSQL = Replace(strSQL, "='E'", "<>'E'")
                    End If

                    setCommandObj(cmDB2, Nothing, strSQL)
                    Dim lngOrderHistoryID As Long
                    lngOrderHistoryID = NULLToZERO(cmDB2.ExecuteScalar()) + 1
                End If

                ' Copies each row's own DELIV_H_ID into DELIV_History_ID; the match is on list and
                ' part, so a part that appears twice in the order history updates both of its
                ' rows, each from its own DELIV_H_ID.
                strSQL = "UPDATE DELIV_History SET DELIV_History_ID=DELIV_H_ID "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND DELIV_List_ID=" & glbDELIVListId & " AND PARTS_Master_ID=" & .Item("Parts_Master_ID")
                If glbAppInfo.INIT_DEPT = 0 Then                                                                              'エンジン部の場合
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                setCommandObj(cmDB_1, Nothing, strSQL)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                cmDB_1.ExecuteNonQuery()
            Loop
        End With

        Finally
        ' The reader is closed before the connections it reads from, and only objects that were
        ' actually created are closed.
        If Not ADOR Is Nothing Then closeDataReader(ADOR)
        If Not cnDB1 Is Nothing Then closeDatabase(cnDB1)
        If Not cnDB Is Nothing Then closeDatabase(cnDB)

        subDispose(ADOR)
        subDispose(cmDB)
        subDispose(cmDB2)
        subDispose(cmDB_1)
        End Try

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    ''' <summary>
    ''' Returns True when any ORDER_History row of this company and ship has an ATTACHMENT value
    ''' that contains Fname anywhere, with no department filter. Because the match is on a
    ''' substring, Fname "a.pdf" also matches a stored "data.pdf".
    ''' </summary>
    Public Function checkAttachment(ByVal Fname As String, Optional ByVal Serial As Long = -1) As Boolean

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnDB As Object
        Dim cmDB As Object
        Dim ADOR As Object
        Dim strSQL As String

        cmDB = Nothing
        ADOR = Nothing
        checkAttachment = False

        strSQL = "SELECT * FROM ORDER_History "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " "
        strSQL = strSQL & "AND (ATTACHMENT Like '%" & Replace(Fname, "'", "''") & "%') "
        ' A Serial above 0 leaves that ORDER_History_ID row out of the search; the default -1, or
        ' 0, searches every row.
        If Serial > 0 Then
            strSQL = strSQL & "AND ORDER_History_ID<>" & Serial
        End If
        strSQL = strSQL & ";"

        cnDB = openDatabase(glbCNN_SHPDB)                                           '船サーバーに交信権を取得する
        setCommandObj(cmDB, cnDB, strSQL)
        ADOR = setDataReader(cmDB)
        With ADOR
            ' Only the presence of a row matters; none of the columns are read.
            If .HasRows Then
                checkAttachment = True
            End If
        End With

        ' Reader and connection are closed here in sequence with no Try block around them.
        closeDataReader(ADOR)
        closeDatabase(cnDB)

        subDispose(cnDB)
        subDispose(cmDB)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Function

End Module
