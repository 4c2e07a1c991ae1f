' Writes requisition header and item changes to the ship database and keeps the stock figures in
' PARTS_Master in step with them. Every statement is built as SQL text filtered by glbCompanyID
' and glbAppInfo.SHIP_ID. Its DEPT_CODE='E' condition is rewritten to <>'E' when
' glbAppInfo.INIT_DEPT is False, so each query covers either the 'E' rows or all the others. When
' a list is marked made, updateORDERList walks the sprREQS grid, updates each ORDER_History row,
' then calls updatePARTSMasterONORD and updateREQD for that row's part, in that order.
' getOrderHistoryRecNum2 keeps w_dtHistoryRecNum between calls and must be driven OPEN, then any
' number of GET, then CLOSE.
Imports SPICS.Common.CodeDom.Compiler.CodeBuilder
Imports System.Reflection
Imports log4net
Imports SPICS.SDDList

Partial Module mdlREQSTab

    ' Add Logger

    Public w_dtHistoryRecNum As DataTable

    ''' <summary>
    ''' With p_Flag 1 the list identified by glbORDERListId is stamped as made and every grid row is
    ''' pushed into ORDER_History and PARTS_Master; any other value only saves the header fields
    ''' taken from the form (requisition number, port, remarks, delivery dates).
    ''' </summary>
    Public Sub updateORDERList(ByVal p_Flag As Integer)
        Dim conn As Object = Nothing
        Dim comm As Object = Nothing
        Dim w_SqlStr As String

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        w_SqlStr = "UPDATE ORDER_List SET "
        Select Case p_Flag
            Case 1
                w_SqlStr = w_SqlStr & "Made_On=" & DECODE_Date(convStrDate(frmMain_DALTETEC.txtlREQSMadeOn.Text), 8) & ","
                ' Single quotes in the user name are doubled so the value stays inside its SQL
                ' string literal.
                w_SqlStr = w_SqlStr & "Made_by='" & Replace(glbAppInfo.USER, "'", "''") & "',"
                ' With OPTION_FLAG14 set to "1" the list goes straight to ASSESSED with
                ' Asses=True; otherwise it stops at MADE.
                If getOptionValue("OPTION_FLAG14") = "1" Then  '  REQS履歴の承認者表示追加
                    w_SqlStr = w_SqlStr & "Asses=True, "
                    w_SqlStr = w_SqlStr & "ORDER_STATUS=" & OrderStatus.ASSESSED & ","
                Else
                    w_SqlStr = w_SqlStr & "ORDER_STATUS=" & OrderStatus.MADE & ","
                End If
                w_SqlStr = w_SqlStr & "Status=True "
            Case Else
                w_SqlStr = w_SqlStr & "Requisition_No='" & DECODE_Str2(frmMain_DALTETEC.txtREQSNo.Text) & "',"
                w_SqlStr = w_SqlStr & "Port='" & DECODE_Str2(frmMain_DALTETEC.txtREQSDelivPort.Text) & "',"
                w_SqlStr = w_SqlStr & "Remarks='" & DECODE_Str2(frmMain_DALTETEC.txtREQSRemark.Text) & "',"
                w_SqlStr = w_SqlStr & "Delivered_Date_From=" & DECODE_Date(convStrDate2(frmMain_DALTETEC.dtptREQSDelvDateFrom.Text), 8) & ","
                w_SqlStr = w_SqlStr & "Delivered_Date_To=" & DECODE_Date(convStrDate2(frmMain_DALTETEC.dtptREQSDelvDateTo.Text), 8) & " "
        End Select

        ' The WHERE clause is appended after both branches, so each branch ends its SET list
        ' without a trailing comma: Case 1 ends with Status=True and the other branch with the
        ' Delivered_Date_To column.
        w_SqlStr = w_SqlStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        w_SqlStr = w_SqlStr & "AND ORDER_List_ID=" & glbORDERListId & ";"

        ' Replace changes every "='E'" in the finished string, so this swap has to run only after
        ' the WHERE text is complete.
        If glbAppInfo.INIT_DEPT = False Then
            w_SqlStr = Replace(w_SqlStr, "='E'", "<>'E'")
        End If

        conn = openDatabase(glbCNN_SHPDB)
        Try
        Call setCommandObj(comm, conn, w_SqlStr)
        log.InfoFormat("[DB] SQL Write Command : {0}", w_SqlStr)
        comm.ExecuteNonQuery()

        Select Case p_Flag
            Case 1
                Dim w_i As Integer
                Dim w_OnODR As Integer
                Dim w_ReqOnODR As Integer
                Dim w_REQD_Ty As Integer
                Dim w_Std_Ty As Integer

                ' Each grid row supplies the part ID (column 22) and history ID (column 23) as
                ' Long, and the values for w_OnODR (16), w_Std_Ty (12) and w_ReqOnODR (13) as
                ' Integer.
                For w_i = 0 To frmMain_DALTETEC.sprREQS.Sheets(0).RowCount - 1
                    Dim w_PID As Long = frmMain_DALTETEC.sprREQS.Sheets(0).GetValue(w_i, 22)
                    Dim w_HID As Long = frmMain_DALTETEC.sprREQS.Sheets(0).GetValue(w_i, 23)
                    w_OnODR = frmMain_DALTETEC.sprREQS.Sheets(0).GetValue(w_i, 16)
                    w_Std_Ty = frmMain_DALTETEC.sprREQS.Sheets(0).GetValue(w_i, 12)
                    w_ReqOnODR = frmMain_DALTETEC.sprREQS.Sheets(0).GetValue(w_i, 13)
                    ' The required quantity is the standard less both on-order figures, floored at
                    ' zero: 10 - (3 + 4) gives 3, while 5 - (3 + 4) gives -2 and is stored as 0.
                    w_REQD_Ty = w_Std_Ty - (w_ReqOnODR + w_OnODR)
                    If w_REQD_Ty < 0 Then w_REQD_Ty = 0

                    ''  ORDER_History 更新
                    ''
                    w_SqlStr = "UPDATE ORDER_History SET "
                    ' Under OPTION_FLAG14 both ASSES and ONODR of the history row take the grid's
                    ' on-order value; REQD is written in either case.
                    If getOptionValue("OPTION_FLAG14") = "1" Then  '  REQS履歴の承認者表示追加
                        w_SqlStr = w_SqlStr & "ASSES=" & w_OnODR & ", "
                        w_SqlStr = w_SqlStr & "ONODR=" & w_OnODR & ", "
                    End If
                    w_SqlStr = w_SqlStr & "REQD=" & w_REQD_Ty & " "

                    w_SqlStr = w_SqlStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    w_SqlStr = w_SqlStr & "AND ORDER_History_ID=" & w_HID & ";"

                    If glbAppInfo.INIT_DEPT = False Then
                        w_SqlStr = Replace(w_SqlStr, "='E'", "<>'E'")
                    End If

                    ' This statement runs while conn from the header update is still open, before
                    ' the Finally block closes it.
                    Call setCommandObj(comm, Nothing, w_SqlStr)
                    log.InfoFormat("[DB] SQL Write Command : {0}", w_SqlStr)
                    comm.ExecuteNonQuery()

                    ''  PARTS_Master 更新
                    ''
                    frmMain_DALTETEC.sprREQS.Sheets(0).SetValue(w_i, 15, w_REQD_Ty)
                    ' w_OnODR is added to the part's ONODR before updateREQD runs, because
                    ' updateREQD reads ONODR back from the table; swapping the two calls would
                    ' compute REQD from the old figure. Each of these helpers opens its own
                    ' connection while conn stays open.
                    Call updatePARTSMasterONORD(w_PID, w_OnODR)
                    Call updateREQD(w_PID)
                Next
            Case Else
        End Select

        ' The connection opened above stays open for the whole loop and is closed after all
        ' rows are written, or when a statement fails.
        Finally
            Call closeDatabase(conn)
            Call subDispose(comm)
        End Try

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Saves the selected purchase-order code, the urgent option and the dock-use check box for the
    ''' current list. The two flags are written as the literals True and False.
    ''' </summary>
    Public Sub updatePoUrgentDock()
        Dim conn As Object = Nothing
        Dim comm As Object = Nothing
        Dim w_SqlStr As String

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        w_SqlStr = "UPDATE ORDER_List SET "
        w_SqlStr = w_SqlStr & "po_Master_ID=" & frmMain_DALTETEC.cmbREQSCodeNo.SelectedValue & ","
        w_SqlStr = w_SqlStr & "urgent=" & IIf(frmMain_DALTETEC.optREQSUrgent.Checked, "True", "False") & ","
        w_SqlStr = w_SqlStr & "dock_use=" & IIf(frmMain_DALTETEC.chkREQSDockUse.Checked, "True", "False") & " "

        w_SqlStr = w_SqlStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        w_SqlStr = w_SqlStr & "AND ORDER_List_ID=" & glbORDERListId & ";"

        If glbAppInfo.INIT_DEPT = False Then
            w_SqlStr = Replace(w_SqlStr, "='E'", "<>'E'")
        End If

        conn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(comm, conn, w_SqlStr)
        log.InfoFormat("[DB] SQL Write Command : {0}", w_SqlStr)
        comm.ExecuteNonQuery()

        Call closeDatabase(conn)
        Call subDispose(comm)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Counts the ORDER_History rows of list pID with a fresh query on each call.
    ''' </summary>
    Public Function getOrderHistoryRecNum(ByVal pID As Long) As Long
        Dim conn As Object = Nothing
        Dim comm As Object = Nothing
        Dim w_SqlStr As String
        Dim w_Rt As Long

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        w_SqlStr = "SELECT Count(ORDER_List_ID) As CT FROM ORDER_History "
        w_SqlStr = w_SqlStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        w_SqlStr = w_SqlStr & "AND ORDER_List_ID=" & pID & ";"
        If glbAppInfo.INIT_DEPT = False Then
            w_SqlStr = Replace(w_SqlStr, "='E'", "<>'E'")
        End If

        conn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(comm, conn, w_SqlStr)
        ' Count always returns exactly one row, so ExecuteScalar yields a number even for a list
        ' with no history.
        w_Rt = comm.ExecuteScalar

        Call closeDatabase(conn)
        Call subDispose(comm)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
        getOrderHistoryRecNum = w_Rt
    End Function

    ''' <summary>
    ''' "OPEN" loads every list's history count at once into w_dtHistoryRecNum, "GET" looks up pID
    ''' in that table without touching the database, and "CLOSE" disposes the table. GET depends on
    ''' a prior OPEN; OPEN, CLOSE and any other flag return 0.
    ''' </summary>
    Public Function getOrderHistoryRecNum2(ByVal p_Flag As String, Optional ByVal pID As Long = 0) As Integer
        Dim w_Rt As Integer = 0
        Dim conn As Object = Nothing
        Dim comm As Object = Nothing
        Dim da As Object = Nothing
        Dim w_SqlStr As String
        Dim rows() As DataRow

        Select Case p_Flag
            Case "OPEN"
                conn = openDatabase(glbCNN_SHPDB)
                Call setCommandObj(comm, conn, "")

                w_SqlStr = "SELECT ORDER_List_ID, Count(ORDER_List_ID) As CT FROM ORDER_History "
                w_SqlStr = w_SqlStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                ' Grouping gives one row per ORDER_List_ID, which is what GET's Select filter
                ' expects.
                w_SqlStr = w_SqlStr & "GROUP BY ORDER_List_ID;"
                If glbAppInfo.INIT_DEPT = False Then
                    w_SqlStr = Replace(w_SqlStr, "='E'", "<>'E'")
                End If

                Call setCommandObj(comm, Nothing, w_SqlStr)
                ' The shared table is loaded here and the connection is closed right after, so
                ' later GET calls work only from memory.
                da = setDataAdapter(comm, w_dtHistoryRecNum)

                Call closeDatabase(conn)
                Call subDispose(da)
                Call subDispose(comm)
            Case "GET"
                rows = w_dtHistoryRecNum.Select("ORDER_List_ID=" & pID)
                ' A list with no history rows has no group in the table, so GET returns 0 for it.
                If rows.GetLength(0) > 0 Then
                    w_Rt = NULLToZERO(rows(0).Item("CT"))
                End If
            Case "CLOSE"
                ' After CLOSE, a new OPEN is needed before the next GET.
                Call subDispose(w_dtHistoryRecNum)
        End Select

        getOrderHistoryRecNum2 = w_Rt
    End Function

    ''' <summary>
    ''' Totals ONODR over all history rows whose list carries requisition number p_RNo and has
    ''' Status=True, such as lists stamped by updateORDERList with p_Flag 1.
    ''' </summary>
    Public Function getOrderHistoryONODRCnt(ByVal p_RNo As String) As Integer
        Dim conn As Object = Nothing
        Dim comm As Object = Nothing
        Dim w_SqlStr As String
        Dim w_Rt As Integer

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        ' Sum over no matching rows yields NULL, so the result goes through NULLToZERO before it
        ' is stored as an Integer.
        w_SqlStr = "SELECT Sum(ONODR) FROM ORDER_List "
        w_SqlStr = w_SqlStr & "INNER JOIN ORDER_History ON ORDER_List.ORDER_List_ID=ORDER_History.ORDER_List_ID "
        w_SqlStr = w_SqlStr & "WHERE ORDER_List.COMPANY_ID=" & glbCompanyID & " AND ORDER_List.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND ORDER_List.DEPT_CODE='E' "
        ' The requisition number has its single quotes doubled, and the DEPT_CODE swap below
        ' applies to the table-qualified ORDER_List condition.
        w_SqlStr = w_SqlStr & "AND ORDER_List.Requisition_No='" & Replace(p_RNo, "'", "''") & "' "
        w_SqlStr = w_SqlStr & "AND ORDER_List.Status=True;"
        If glbAppInfo.INIT_DEPT = False Then
            w_SqlStr = Replace(w_SqlStr, "='E'", "<>'E'")
        End If

        conn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(comm, conn, w_SqlStr)
        w_Rt = NULLToZERO(comm.ExecuteScalar)

        Call closeDatabase(conn)
        Call subDispose(comm)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
        getOrderHistoryONODRCnt = w_Rt
    End Function


    ''' <summary>
    ''' Adds p_ordr to the part's ONODR (a negative value subtracts), floors the result at zero,
    ''' writes it back and returns it, or returns 0 when no PARTS_Master row matches p_PID. Example:
    ''' ONODR 5 with p_ordr -8 gives -3, which is stored and returned as 0.
    ''' </summary>
    Public Function updatePARTSMasterONORD(ByVal p_PID As Integer, ByVal p_ordr As Integer) As Long
        Dim conn As Object = Nothing
        Dim comm As Object = Nothing
        Dim comm2 As Object = Nothing
        Dim w_dr As Object = Nothing
        Dim w_SqlStr As String
        Dim w_Rt As Long = 0

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        ''  READ ONHND
        ''
        w_SqlStr = "SELECT * FROM PARTS_Master "
        w_SqlStr = w_SqlStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        w_SqlStr = w_SqlStr & "AND PARTS_Master_ID=" & p_PID & ";"
        If glbAppInfo.INIT_DEPT = False Then
            w_SqlStr = Replace(w_SqlStr, "='E'", "<>'E'")
        End If

        conn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(comm, conn, w_SqlStr)
        w_dr = comm.ExecuteReader

        ' The UPDATE runs on a second command over the same connection while the reader is still
        ' open; the reader is closed before the connection.
        If w_dr.Read Then
            w_Rt = w_dr.Item("ONODR") + p_ordr
            If w_Rt < 0 Then w_Rt = 0

            w_SqlStr = "UPDATE PARTS_Master SET "
            w_SqlStr = w_SqlStr & "ONODR=" & w_Rt & " "
            w_SqlStr = w_SqlStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            w_SqlStr = w_SqlStr & "AND PARTS_Master_ID=" & p_PID & ";"
            If glbAppInfo.INIT_DEPT = False Then
                w_SqlStr = Replace(w_SqlStr, "='E'", "<>'E'")
            End If

            Call setCommandObj(comm2, conn, w_SqlStr)
            log.InfoFormat("[DB] SQL Write Command : {0}", w_SqlStr)
            comm2.ExecuteNonQuery()
        End If

        Call closeDataReader(w_dr)
        Call closeDatabase(conn)
        Call subDispose(w_dr)
        Call subDispose(comm)
        Call subDispose(comm2)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
        updatePARTSMasterONORD = w_Rt
    End Function

    ''' <summary>
    ''' Follows the same read, add, floor and write steps as updatePARTSMasterONORD, but on ONHND.
    ''' With miscItems True the column is set to 0, yet the function still returns the computed sum:
    ''' ONHND 4 plus p_ordr 2 writes 0 and returns 6.
    ''' </summary>
    Public Function updatePARTSMasterONHND(ByVal p_PID As Integer, ByVal p_ordr As Integer, Optional miscItems As Boolean = False) As Long
        Dim conn As Object = Nothing
        Dim comm As Object = Nothing
        Dim comm2 As Object = Nothing
        Dim w_dr As Object = Nothing
        Dim w_SqlStr As String
        Dim w_Rt As Long = 0

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        conn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(comm2, conn, "")

        ''  READ ONHND
        ''
        w_SqlStr = "SELECT * FROM PARTS_Master "
        w_SqlStr = w_SqlStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        w_SqlStr = w_SqlStr & "AND PARTS_Master_ID=" & p_PID & ";"
        If glbAppInfo.INIT_DEPT = False Then
            w_SqlStr = Replace(w_SqlStr, "='E'", "<>'E'")
        End If

        Call setCommandObj(comm, conn, w_SqlStr)
        w_dr = setDataReader(comm)

        If w_dr.Read Then
            w_Rt = w_dr.Item("ONHND") + p_ordr
            If w_Rt < 0 Then w_Rt = 0

            w_SqlStr = "UPDATE PARTS_Master SET "
            If miscItems Then w_SqlStr = w_SqlStr & "ONHND=0 " Else w_SqlStr = w_SqlStr & "ONHND=" & w_Rt & " "

            w_SqlStr = w_SqlStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            w_SqlStr = w_SqlStr & "AND PARTS_Master_ID=" & p_PID & ";"
            If glbAppInfo.INIT_DEPT = False Then
                w_SqlStr = Replace(w_SqlStr, "='E'", "<>'E'")
            End If

            Call setCommandObj(comm2, Nothing, w_SqlStr)
            log.InfoFormat("[DB] SQL Write Command : {0}", w_SqlStr)
            comm2.ExecuteNonQuery()
        End If

        Call closeDataReader(w_dr)
        Call closeDatabase(conn)

        Call subDispose(w_dr)
        Call subDispose(comm)
        Call subDispose(comm2)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
        updatePARTSMasterONHND = w_Rt
    End Function

    ''' <summary>
    ''' Recomputes REQD for one part as STD - (ONHND + ONODR), each read through NULLToZERO and
    ''' floored at zero, and returns it, or 0 when the part is not found. Example: STD 12, ONHND 5
    ''' and ONODR 4 give 3; STD 6 with the same stock gives -3, stored as 0.
    ''' </summary>
    Public Function updateREQD(ByVal p_PID As Long, Optional ByRef p_conn As Object = Nothing) As Integer
        Dim conn As Object = Nothing
        Dim comm As Object = Nothing
        Dim w_Da As Object = Nothing
        Dim w_dt As DataTable = Nothing
        Dim w_SqlStr As String
        Dim w_Rt As Long = 0

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        ' A connection passed in by the caller is used and left open; only a connection opened
        ' here is closed at the end.
        If p_conn Is Nothing Then
            conn = openDatabase(glbCNN_SHPDB)
        Else
            conn = p_conn
        End If

        ''  READ PARTS_Master
        ''
        w_SqlStr = "SELECT * FROM PARTS_Master "
        w_SqlStr = w_SqlStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        w_SqlStr = w_SqlStr & "AND PARTS_Master_ID=" & p_PID & ";"
        If glbAppInfo.INIT_DEPT = False Then
            w_SqlStr = Replace(w_SqlStr, "='E'", "<>'E'")
        End If

        Call setCommandObj(comm, conn, w_SqlStr)
        w_Da = setDataAdapter(comm, w_dt)

        If w_dt.Rows.Count > 0 Then
            ' ONHND and ONODR are read from the table, so any earlier update to either column must
            ' be written before this call to be counted.
            w_Rt = NULLToZERO(w_dt.Rows(0).Item("STD")) - (NULLToZERO(w_dt.Rows(0).Item("ONHND")) + NULLToZERO(w_dt.Rows(0).Item("ONODR")))
            If w_Rt < 0 Then w_Rt = 0

            w_SqlStr = "UPDATE PARTS_Master SET "
            w_SqlStr = w_SqlStr & "REQD=" & w_Rt & " "
            w_SqlStr = w_SqlStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            w_SqlStr = w_SqlStr & "AND PARTS_Master_ID=" & p_PID & ";"
            If glbAppInfo.INIT_DEPT = False Then
                w_SqlStr = Replace(w_SqlStr, "='E'", "<>'E'")
            End If

            Call setCommandObj(comm, Nothing, w_SqlStr)
            log.InfoFormat("[DB] SQL Write Command : {0}", w_SqlStr)
            comm.ExecuteNonQuery()
        End If

        If p_conn Is Nothing Then Call closeDatabase(conn)
        Call subDispose(w_dt)
        Call subDispose(w_Da)
        Call subDispose(comm)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)

        updateREQD = w_Rt
    End Function

End Module
