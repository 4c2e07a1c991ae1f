' Answers delivery-list questions for the current company, ship and department group, and fills
' the requisition and order selectors on the main form. Each routine builds SQL text, opens its
' own connection with openDatabase, wraps the text with setCommandObj, and reads one scalar, a
' reader or a filled table before closing and disposing. Every query filters on DEPT_CODE='E';
' when glbAppInfo.INIT_DEPT is 0, the text "='E'" is rewritten to "<>'E'", so the same query
' targets every other department. chkAndDeleteDELIVList relies on glbDELIVListId being set first,
' and setDELIVREQSComboData relies on REQSNoCombohaba already holding at least two elements.
Option Strict Off
Option Explicit On

Imports log4net

Partial Module mdlDELIVTab

    ''' <summary>
    ''' Table bound to cmbDELIVREQSNo: one row per delivery list, holding DELIV_List_ID as the value
    ''' and Requisition_No as the display text. setDataAdapter fills it.
    ''' </summary>
    Public REQSNoComboDT As DataTable

    ''' <summary>
    ''' Column sizes measured for the owner-drawn requisition combo. Element 0 keeps only a text
    ''' height, because its width is zeroed, and element 1 holds the requisition column width. This
    ''' routine writes into the array but does not allocate it.
    ''' </summary>
    Public REQSNoCombohaba() As System.Drawing.SizeF

    ''' <summary>
    ''' Removes the current delivery list (glbDELIVListId) only when none of its history rows is
    ''' ticked (cbox=True), and returns True only when the deletes ran. For example, if two history
    ''' rows are still ticked, nothing is deleted and False is returned.
    ''' </summary>
    Public Function chkAndDeleteDELIVList() As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnnDB As Object = Nothing
        Dim cnnWrite As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim cmdWrite As Object = Nothing
        Dim rtn As Object = Nothing
        Dim SQLcmd As String
        chkAndDeleteDELIVList = False

        cnnDB = openDatabase(glbCNN_SHPDB) '官内DBオープン
        ' A second connection is opened because the data reader below stays open on cnnDB while
        ' the deletes run, and a connection with an open reader cannot normally run another
        ' command.
        cnnWrite = openDatabase(glbCNN_SHPDB) '官内DBオープン

        SQLcmd = "SELECT * FROM DELIV_History "
        SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLcmd = SQLcmd & "AND DELIV_List_ID=" & glbDELIVListId & " And cbox=True;"
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        setCommandObj(cmdDB, cnnDB, SQLcmd)
        rtn = setDataReader(cmdDB)

        ' The reader is used only to test for rows; its contents are never read.
        If Not rtn.HasRows Then

            ' The list row is deleted first, then its history rows, and both deletes use the same
            ' department filter as the check above.
            SQLcmd = "DELETE FROM DELIV_List "
            SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            SQLcmd = SQLcmd & "AND DELIV_List_ID=" & glbDELIVListId & ";"
            If glbAppInfo.INIT_DEPT = 0 Then
                SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
            End If

            setCommandObj(cmdWrite, cnnWrite, SQLcmd)
            log.InfoFormat("[DB] SQL Write Command : {0}", SQLcmd)
            cmdWrite.ExecuteNonQuery()

            SQLcmd = "DELETE FROM DELIV_History "
            SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            SQLcmd = SQLcmd & "AND DELIV_List_ID=" & glbDELIVListId & ";"
            If glbAppInfo.INIT_DEPT = 0 Then
                SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
            End If

            ' Reuses cmdWrite from the list delete and passes Nothing instead of a connection, so
            ' only the SQL text changes for the second delete.
            setCommandObj(cmdWrite, Nothing, SQLcmd)
            log.InfoFormat("[DB] SQL Write Command : {0}", SQLcmd)
            cmdWrite.ExecuteNonQuery()

            chkAndDeleteDELIVList = True

        End If

        ' Cleanup runs on both paths, whether or not anything was deleted.
        closeDataReader(rtn)
        closeDatabase(cnnDB)
        closeDatabase(cnnWrite)

        subDispose(rtn)
        subDispose(cmdDB)
        subDispose(cmdWrite)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Function

    ''' <summary>
    ''' Finds the open list (Status=False) with the highest DELIV_L_ID, and hands its DELIV_List_ID
    ''' back through p_LID. Returns True only when that ID is positive, so p_LID is left at 0 or
    ''' below when no open list exists.
    ''' </summary>
    Public Function checkDELIVListStatusOff(Optional ByRef p_LID As Long = 0) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnnDB As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim SQLcmd As String
        checkDELIVListStatusOff = False

        SQLcmd = "SELECT DELIV_List_ID FROM DELIV_List "
        SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLcmd = SQLcmd + "AND Status=False ORDER BY DELIV_L_ID DESC;"
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        cnnDB = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmdDB, cnnDB, SQLcmd)
        ' ExecuteScalar reads only the first column of the first row, so the DESC ordering is what
        ' picks the newest open list.
        p_LID = NULLToZERO(cmdDB.ExecuteScalar())

        If p_LID > 0 Then
            checkDELIVListStatusOff = True
        End If

        closeDatabase(cnnDB)
        subDispose(cmdDB)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Function

    ''' <summary>
    ''' Returns the Status flag of list p_LID. Under Option Strict Off, the Object from
    ''' ExecuteScalar is converted to Boolean implicitly, and a missing row (Nothing) becomes False.
    ''' </summary>
    Public Function checkDELIVListStatus(ByVal p_LID As Long) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnnDB As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim SQLcmd As String = "SELECT Status FROM DELIV_List "
        SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLcmd = SQLcmd & "AND DELIV_List_ID=" & p_LID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        cnnDB = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmdDB, cnnDB, SQLcmd)
        checkDELIVListStatus = cmdDB.ExecuteScalar()

        closeDatabase(cnnDB)
        subDispose(cmdDB)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Function

    ''' <summary>
    ''' Reports whether any delivery list exists for this ship and department group, and returns
    ''' through p_ID the ID that sorts first. When glbDELIVHistorySortType is 0, that is the oldest
    ''' Made_On date, with ties broken by the highest DELIV_L_ID. Otherwise it is simply the highest
    ''' DELIV_L_ID.
    ''' </summary>
    Private Function chkDELIVListExist(Optional ByRef p_ID As Long = 0) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnnDB As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim SQLcmd As String
        chkDELIVListExist = False

        SQLcmd = "SELECT DELIV_List_ID FROM DELIV_List "
        SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        If glbDELIVHistorySortType = 0 Then
            SQLcmd = SQLcmd & "ORDER BY Made_On ASC, DELIV_L_ID DESC;"
        Else
            SQLcmd = SQLcmd & "ORDER BY DELIV_L_ID DESC;"
        End If
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        cnnDB = openDatabase(glbCNN_SHPDB)

        setCommandObj(cmdDB, cnnDB, SQLcmd)
        p_ID = NULLToZERO(cmdDB.ExecuteScalar())

        If p_ID > 0 Then
            chkDELIVListExist = True
        End If

        closeDatabase(cnnDB)
        subDispose(cmdDB)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Function

    ''' <summary>
    ''' Checks whether part p_PID is already ticked in some other delivery list that carries the
    ''' same requisition number. List p_LID is excluded, so a part ticked only in the list being
    ''' edited returns False.
    ''' </summary>
    Public Function chkOthercbox(ByVal p_REQSNO As String, ByVal p_LID As Long, ByVal p_PID As Long) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnnDB As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim SQLcmd As String
        chkOthercbox = False

        SQLcmd = "SELECT Count(DELIV_History.cbox) AS CT FROM DELIV_List "
        SQLcmd = SQLcmd & "INNER JOIN DELIV_History ON DELIV_List.DELIV_List_ID=DELIV_History.DELIV_List_ID "
        SQLcmd = SQLcmd & "WHERE DELIV_List.COMPANY_ID=" & glbCompanyID & " AND DELIV_List.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DELIV_List.DEPT_CODE='E' "
        ' Single quotes are doubled so the value stays inside the SQL literal; for example, AB'C
        ' is sent as 'AB''C'.
        SQLcmd = SQLcmd & "AND DELIV_List.Requisition_No='" & Replace(p_REQSNO, "'", "''") & "' "
        SQLcmd = SQLcmd & "AND DELIV_History.cbox=True "
        SQLcmd = SQLcmd & "AND DELIV_History.DELIV_List_ID<>" & p_LID & " "
        SQLcmd = SQLcmd & "AND DELIV_History.PARTS_Master_ID=" & p_PID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        cnnDB = openDatabase(glbCNN_SHPDB)

        setCommandObj(cmdDB, cnnDB, SQLcmd)
        'DBアクセス
        If NULLToZERO(cmdDB.ExecuteScalar()) > 0 Then
            chkOthercbox = True
        End If

        closeDatabase(cnnDB)
        subDispose(cmdDB)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Function

    ''' <summary>
    ''' Counts ticked history rows across all delivery lists that carry requisition p_REQS. Count on
    ''' cbox matches the row count here, because the filter already requires cbox=True.
    ''' </summary>
    Public Function getDelivHistoryRecNum(p_REQS As String) As Long
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnnDB As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim SQLcmd As String

        SQLcmd = "SELECT Count(DELIV_History.cbox) AS CT FROM DELIV_List "
        SQLcmd = SQLcmd & "INNER JOIN DELIV_History ON DELIV_List.DELIV_List_ID=DELIV_History.DELIV_List_ID "
        SQLcmd = SQLcmd & "WHERE DELIV_List.COMPANY_ID=" & glbCompanyID & " AND DELIV_List.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DELIV_List.DEPT_CODE='E' "
        SQLcmd = SQLcmd & "AND DELIV_List.Requisition_No='" & Replace(p_REQS, "'", "''") & "' AND DELIV_History.cbox=True;"
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        cnnDB = openDatabase(glbCNN_SHPDB)

        setCommandObj(cmdDB, cnnDB, SQLcmd)
        getDelivHistoryRecNum = NULLToZERO(cmdDB.ExecuteScalar())

        closeDatabase(cnnDB)
        subDispose(cmdDB)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Function

    ''' <summary>
    ''' Counts the ticked history rows of one delivery list; p_LID is matched on the DELIV_List side
    ''' of the join.
    ''' </summary>
    Public Function getDelivHistoryckNum(ByVal p_LID As Long) As Long
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '削除レコード数を取得
        '----------------------------------------------
        Dim cnnDB As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim SQLcmd As String

        SQLcmd = "SELECT Count(*) FROM DELIV_List "
        SQLcmd = SQLcmd & "INNER JOIN DELIV_History ON DELIV_List.DELIV_List_ID=DELIV_History.DELIV_List_ID "
        SQLcmd = SQLcmd & "WHERE DELIV_List.COMPANY_ID=" & glbCompanyID & " AND DELIV_List.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DELIV_List.DEPT_CODE='E' "
        SQLcmd = SQLcmd & "AND DELIV_List.Deliv_List_ID=" & p_LID & " AND DELIV_History.cbox=True;"
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        cnnDB = openDatabase(glbCNN_SHPDB)

        setCommandObj(cmdDB, cnnDB, SQLcmd)
        getDelivHistoryckNum = NULLToZERO(cmdDB.ExecuteScalar())

        closeDatabase(cnnDB)
        subDispose(cmdDB)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Function

    ''' <summary>
    ''' Counts every history row of list pID, ticked or not. Together with getDelivHistoryckNum,
    ''' this gives a ticked-to-total comparison for a list.
    ''' </summary>
    Public Function getDelivHistoryRecNumAll(ByVal pID As Long) As Long
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        '総数を取得
        '----------------------------------------------
        Dim cnnDB As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim SQLcmd As String

        SQLcmd = "SELECT Count(*) FROM Deliv_History "
        SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLcmd = SQLcmd & "AND Deliv_List_ID=" & pID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        cnnDB = openDatabase(glbCNN_SHPDB) 'DBオープン
        setCommandObj(cmdDB, cnnDB, SQLcmd)

        ' Count(*) always yields one value, so the scalar is assigned directly without NULLToZERO.
        getDelivHistoryRecNumAll = cmdDB.ExecuteScalar()

        closeDatabase(cnnDB)
        subDispose(cmdDB)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Function

    ''' <summary>
    ''' Rebuilds both selectors on frmMain_HQS. The requisition combo is bound to REQSNoComboDT and
    ''' sized from measured text, and the order combo is filled with OrderNoList items. An order is
    ''' then preselected whose requisition matches the requisition combo's text.
    ''' </summary>
    Public Sub setDELIVREQSComboData()

        Dim cnnDB As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim dm As Object = Nothing
        Dim SQLcmd As String
        Dim OrderNoListDT As DataTable = Nothing

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The old binding is dropped first so that REQSNoComboDT can be refilled while nothing is
        ' bound to it.
        frmMain_HQS.cmbDELIVREQSNo.DataSource = Nothing

        'DELIV_List読込
        SQLcmd = "SELECT DELIV_List_ID, Requisition_No FROM DELIV_List "
        SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLcmd = SQLcmd & "ORDER BY DELIV_L_ID DESC;"
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        cnnDB = openDatabase(glbCNN_SHPDB) 'DBオープン
        setCommandObj(cmdDB, cnnDB, SQLcmd)

        dm = setDataAdapter(cmdDB, REQSNoComboDT)

        With frmMain_HQS.cmbDELIVREQSNo
            .DisplayMember = "Requisition_No"
            .ValueMember = "DELIV_List_ID"
            .DataSource = REQSNoComboDT
            ' OwnerDrawFixed leaves item painting to a draw handler; REQSNoCombohaba supplies the
            ' sizes for it.
            .DrawMode = DrawMode.OwnerDrawFixed
        End With

        Using g As System.Drawing.Graphics = frmMain_HQS.CreateGraphics()
            ' A single "#" is measured only to get the font's line height; its width is then
            ' cleared, so this entry adds nothing to the total width.
            REQSNoCombohaba(0) = g.MeasureString(StrDup(1, "#"), frmMain_HQS.cmbDELIVREQSNo.Font)
            REQSNoCombohaba(0).Width = 0
            ' Forty "#" characters set the width reserved for a requisition number. Four pixels
            ' are added below as padding before upGetHabaTotal sums both entries into the
            ' drop-down width.
            REQSNoCombohaba(1) = g.MeasureString(StrDup(40, "#"), frmMain_HQS.cmbDELIVREQSNo.Font)
        End Using
        REQSNoCombohaba(1).Width += 4
        frmMain_HQS.cmbDELIVREQSNo.DropDownWidth = upGetHabaTotal(2, REQSNoCombohaba)

        '発注
        '*********************************************************
        '発注選択COMBO作成（REQSNOでEの場合）
        '*********************************************************
        SQLcmd = "SELECT ORDER_NO, Requisition_No FROM ORDER_List "
        SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLcmd = SQLcmd & "ORDER BY ORDER_List_ID DESC;"
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        frmMain_HQS.cmbDELIVOrderNo.Items.Clear()

        ' The order query reuses the connection that is still open from the requisition query.
        setCommandObj(cmdDB, cnnDB, SQLcmd)

        setDataAdapter(cmdDB, OrderNoListDT)

        With OrderNoListDT
            For i As Integer = 0 To .Rows.Count - 1
                Dim oitem As New OrderNoList
                oitem.ORDER_NO = DECODE_Str(.Rows(i)("ORDER_NO"))
                ' Rows whose decoded ORDER_NO is empty are skipped, so item positions can differ
                ' from table row positions.
                If Not String.IsNullOrEmpty(oitem.ORDER_NO) Then
                    oitem.Requisition_No = CType(.Rows(i)("Requisition_No"), String)

                    frmMain_HQS.cmbDELIVOrderNo.Items.Add(oitem)
                End If
            Next
        End With

        Dim bolREQS As Boolean = False
        Dim oReq As OrderNoList
        ' Only the first match is selected. Since orders arrive newest first (ORDER_List_ID DESC),
        ' if items 2 and 5 both carry the displayed requisition, item 2 is chosen.
        For Each oReq In frmMain_HQS.cmbDELIVOrderNo.Items
            If oReq.Requisition_No = frmMain_HQS.cmbDELIVREQSNo.Text Then

                frmMain_HQS.cmbDELIVOrderNo.SelectedIndex = frmMain_HQS.cmbDELIVOrderNo.Items.IndexOf(oReq)

                bolREQS = True 'REQSに該当

                Exit For
            End If
        Next

        ' With no match, the order combo is left with nothing selected (-1), so no stale choice
        ' from a previous list remains.
        If bolREQS = False Then
            'REQSに該当なし
            frmMain_HQS.cmbDELIVOrderNo.SelectedIndex = (-1)
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        closeDatabase(cnnDB)

        subDispose(dm)
        subDispose(cmdDB)

    End Sub

    ''' <summary>
    ''' Reads the ORDR value of part p_PID in order list p_LID. Negative results are clamped to 0;
    ''' for example, -3 becomes 0.
    ''' </summary>
    Private Function getORDERODR(ByVal p_LID As Long, ByVal p_PID As Long) As Long
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnnDB As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim SQLcmd As String
        getORDERODR = 0

        SQLcmd = "SELECT ORDR FROM ORDER_History "
        SQLcmd = SQLcmd & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        SQLcmd = SQLcmd & "AND ORDER_List_ID=" & p_LID & " And  PARTS_Master_ID=" & p_PID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then
            SQLcmd = Replace(SQLcmd, "='E'", "<>'E'")
        End If

        cnnDB = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmdDB, cnnDB, SQLcmd)
        getORDERODR = NULLToZERO(cmdDB.ExecuteScalar())
        If getORDERODR < 0 Then getORDERODR = 0

        closeDatabase(cnnDB)
        subDispose(cmdDB)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Function

End Module
