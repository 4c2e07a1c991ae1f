Option Strict Off
Option Explicit On

Imports log4net
Imports Microsoft.VisualBasic.ControlChars
Partial Module mdlREQSTab
    
    ''' <summary>
    ''' Creates, validates, reads and deletes requisition and order numbers in ORDER_List, and loads
    ''' the current ORDER_List row into the ship-side or HQS main form. Most methods act on the row
    ''' named by the shared glbORDERListId, filtered by glbCompanyID and glbAppInfo.SHIP_ID. When
    ''' glbAppInfo.INIT_DEPT is 0, each query's department test is flipped from "='E'" to
    ''' "&lt;&gt;'E'". getAndMakeORDERDetail sets glbORDERListId to the row it loads, so the other
    ''' methods then work on that row. It also sets g_REQSselectopt to 1 or 2 to record which
    ''' requisition option button it checked.
    ''' </summary>
    Public g_REQSselectopt As Short
    
    ''' <summary>
    ''' Returns the placeholder "New Requisition" unless option flag 19 is "1". With that flag it
    ''' builds RFQ, a two-digit fiscal year, JSR and a four-digit serial, for example
    ''' "RFQ25JSR0042". When SYSMODE is "1", the result is always "HQS_New Requisition", even if a
    ''' number was built.
    ''' </summary>
    Public Function makeNewREQSNo() As String
        
        log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        
        Dim strREQSNo As String
        Dim strReqf As String
        Dim strReqif As String
        Dim strYear As String
        Dim strSerial As String
        
        strREQSNo = "New Requisition"
        
        If getOptionValue("OPTION_FLAG19") = "1" Then
            strReqf = "RFQ"
            Dim intFiscalYear As Integer = getFiscalYear(Date.Now)
            ' Mod 100 with format "00" keeps two digits, so 2025 gives "25" and 2005 gives "05".
            strYear = (intFiscalYear Mod 100).ToString("00")
            strReqif = "JSR"
            strSerial = getREQSSerialNumber(intFiscalYear)
            strREQSNo = strReqf & strYear & strReqif & strSerial
        End If
        
        If glbAppInfo.SYSMODE = "1" Then
            strREQSNo = "HQS_New Requisition"
        End If

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        
        Return strREQSNo
        
    End Function

    ''' <summary>
    ''' Finds the Requisition_No of the row with the latest CREATE_DATE on or after April 1 of the
    ''' fiscal year, and returns its last four digits plus one. If there is no such row, or the
    ''' number is not 12 characters, it returns "0000".
    ''' </summary>
    Private Function getREQSSerialNumber(fiscalYear As Integer) As String
        
        log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String
        Dim rs As Object = Nothing
        Dim strMaxReqNo As String = Nothing

        cnn = openDatabase(glbCNN_SHPDB)
        Try

        Call setCommandObj(cmd, cnn, "")

        strSQL = "SELECT Requisition_No FROM ORDER_List "
        strSQL += "WHERE CREATE_DATE = ("
        strSQL += "SELECT MAX(CREATE_DATE) "
        strSQL += "FROM ORDER_List "
        ' The year is put into a #-delimited date literal, so the search starts at April 1 of
        ' fiscalYear.
        strSQL += "WHERE CREATE_DATE >= #" & fiscalYear & "/04/01 00:00:00#"
        strSQL += ");"

        Call setCommandObj(cmd, Nothing, strSQL)
        ' The query first runs as a scalar only to test whether any row exists. It then runs again
        ' through a reader to fetch the value.
        If cmd.ExecuteScalar() = Nothing Then
            Return "0000"
        End If

        rs = setDataReader(cmd)
        ' If several rows share the maximum CREATE_DATE, the value from the last row read is kept.
        Do While rs.Read()
            strMaxReqNo = DECODE_Str(rs("Requisition_No"))
        Loop
        ' Twelve characters matches the generated layout: 3 for RFQ, 2 for the year, 3 for JSR and
        ' 4 for the serial. Other numbers restart the serial at "0000".
        If strMaxReqNo.Length <> 12 Then
            Return "0000"
        End If
        ' "RFQ25JSR0041" gives 41, then 42, which is formatted as "0042". After 9999 the format
        ' gives five digits, "10000". If the last four characters are not digits, Integer.Parse
        ' throws.
        Dim lastid As Integer = Integer.Parse(strMaxReqNo.Substring(strMaxReqNo.Length - 4))
        lastid += 1

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        
        Return lastid.ToString("0000")

        Finally
            ' The Finally block releases the reader, connection and command on every return path,
            ' including both early "0000" returns.
            If rs IsNot Nothing Then Call closeDataReader(rs)
            Call closeDatabase(cnn)
            Call subDispose(rs)
            Call subDispose(cmd)
        End Try

    End Function

    ''' <summary>
    ''' Returns True when p_reqNo is the unsaved placeholder (checked only when aNew is 0). It also
    ''' returns True when a matching ORDER_List row already holds that number. aType 1 checks
    ''' ORDER_NO against the "New Order" placeholders, and otherwise Requisition_No is checked.
    ''' </summary>
    Public Function chkREQSNo(p_reqNo As String, Optional aType As Integer = 0, Optional aNew As Integer = 0) As Boolean
        
        log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String

        Dim chkResult As Boolean = False
        Dim wstrReqNo As String = "Requisition"

        If aType = 1 Then
            wstrReqNo = "Order"
        End If

        If aNew = 0 Then
            ' This placeholder matches the default text from makeNewREQSNo for requisitions,
            ' including the HQS_ prefix used when SYSMODE is "1".
            Dim NewReqNo As String = "New " & wstrReqNo
            If glbAppInfo.SYSMODE = "1" Then
                NewReqNo = "HQS_New " & wstrReqNo
            End If

            If p_reqNo = NewReqNo Then
                chkResult = True
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, Reflection.MethodBase.GetCurrentMethod().Name)
                Return chkResult
            End If
        End If

        strSQL = "SELECT Count(*) FROM ORDER_List "
        strSQL += "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "

        If aType = 1 Then
            ' For order numbers, the current row glbORDERListId is always excluded, so a row never
            ' counts as its own duplicate.
            strSQL += "AND ORDER_NO='" & DECODE_Str2(p_reqNo) & "' AND ORDER_List_ID<>" & glbORDERListId & ";"
        Else
            strSQL += "AND Requisition_No='" & DECODE_Str2(p_reqNo) & "'"
            ' For requisitions, the current row is excluded only when aNew is 0. With aNew set,
            ' every matching row counts.
            If aNew = 0 Then
                strSQL += " AND ORDER_List_ID<>" & glbORDERListId
            End If
            strSQL += ";"
        End If

        If glbAppInfo.INIT_DEPT = 0 Then
            ' Replace changes every "='E'" in the finished SQL, which turns the department filter
            ' into "all departments except E".
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        cnn = openDatabase(glbCNN_SHPDB)

        Call setCommandObj(cmd, cnn, strSQL)

        If cmd.ExecuteScalar() > 0 Then
            chkResult = True
        End If

        Call closeDatabase(cnn)
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        
        Return chkResult

    End Function

    ''' <summary>
    ''' Returns the Requisition_No, or the ORDER_NO when aType is 1, of the current glbORDERListId
    ''' row. If the column is DBNull, strREQSNo is never assigned, so the function returns Nothing.
    ''' </summary>
    Public Function getREQSNo(Optional aType As Integer = 0) As String
        
        log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String
        Dim strREQSNo As String

        If aType = 1 Then
            strSQL = "SELECT ORDER_NO FROM ORDER_List "
        Else
            strSQL = "SELECT Requisition_No FROM ORDER_List "
        End If

        strSQL += "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL += "AND ORDER_List_ID=" & glbORDERListId & ";"

        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        cnn = openDatabase(glbCNN_SHPDB)

        Call setCommandObj(cmd, cnn, strSQL)

        Dim objREQSNo As Object = cmd.ExecuteScalar()
        If Not IsDBNull(objREQSNo) Then strREQSNo = objREQSNo

        Call closeDatabase(cnn)
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        
        Return strREQSNo

    End Function

    ''' <summary>
    ''' Deletes the current ORDER_List row only when no ORDER_History row for it has PMS_CALL 0 or
    ''' 2. Returns True only when the DELETE was issued.
    ''' </summary>
    Public Function chkAndDeleteORDERList() As Boolean
        
        log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim ComCmd As Object = Nothing

        Dim strSQL As String
        Dim rs As Object = Nothing

        Dim blnDeleted As Boolean = False

        strSQL = "SELECT * FROM ORDER_History "
        strSQL += "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL += "AND ORDER_List_ID=" & glbORDERListId & " And (PMS_CALL=2 OR PMS_CALL=0);"

        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        cnn = openDatabase(glbCNN_SHPDB)

        Call setCommandObj(cmd, cnn, strSQL)

        rs = setDataReader(cmd)

        If Not rs.HasRows Then
            strSQL = "DELETE FROM ORDER_List "
            strSQL += "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL += "AND ORDER_List_ID=" & glbORDERListId & ";"

            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            ' The DELETE runs on its own command object while the reader from cmd is still open on
            ' the same connection.
            Call setCommandObj(ComCmd, cnn, strSQL)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)

            Call ComCmd.ExecuteNonQuery()

            blnDeleted = True
        End If
        Call closeDataReader(rs)
        Call closeDatabase(cnn)

        Call subDispose(rs)
        Call subDispose(cmd)
        Call subDispose(ComCmd)

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        
        Return blnDeleted
        
    End Function

    ''' <summary>
    ''' Loads one ORDER_List row into the form and returns an edit-state code. The code is 0 for no
    ''' row. On the ship side, 1 means made, 2 means made and assessed, 3 means not made with no
    ''' history, and 4 means not made with history. On the HQS side, 1 means made and 2 means not
    ''' made.
    ''' </summary>
    Public Function getAndMakeORDERDetail() As Integer

        log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String
        Dim rs As Object = Nothing

        strSQL = "SELECT * FROM ORDER_List "
        strSQL += "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "

        ' With no current id, the sort type decides which row is read first. Type 0 sorts Made_On
        ' ascending, type 1 sorts by id only, type 2 also requires Status True, and type 3 sorts
        ' Made_On descending. Any other value adds no ORDER BY.
        If glbORDERListId > 0 Then
            strSQL += "AND ORDER_List_ID=" & glbORDERListId
        Else
            Select Case glbREQSHistorySortType
                Case 0
                    strSQL += "ORDER BY Made_On, ORDER_L_ID DESC;"

                'SPiCS(3.04.00) ADD START
                Case 1
                    strSQL += "ORDER BY ORDER_L_ID DESC;"

                Case 2
                    strSQL += "AND Status=True ORDER BY ORDER_L_ID DESC;"

                'SPiCS(3.04.00) ADD END

                Case 3
                    strSQL += "ORDER BY Made_On DESC, ORDER_L_ID DESC;"
            End Select
        End If

        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        cnn = openDatabase(glbCNN_SHPDB)

        Call setCommandObj(cmd, cnn, strSQL)

        rs = setDataReader(cmd)

        Dim blnEditFlg As Integer

        If Not rs.HasRows Then
            ' No matching row: the form fields are reset to defaults and the edit code is 0.
            Call setREQSTabORDERDetailDefault()

            blnEditFlg = 0

        Else
            Call rs.Read()

            ' The global id now names the loaded row, which chkREQSNo, getREQSNo and
            ' chkAndDeleteORDERList rely on.
            glbORDERListId = rs("ORDER_List_ID")
            ' SYSMODE 0 fills frmMain_DALTETEC. Any other value fills frmMain_HQS, which uses
            ' DECODE_Date mode 3 for the delivery dates instead of mode 2.
            If glbAppInfo.SYSMODE = 0 Then

                With frmMain_DALTETEC
                    .txtREQSNo.Text = DECODE_Str(rs("Requisition_No"))

                    .dtpREQSDelvDateFrom.Value = DECODE_Date(rs("Delivered_Date_From"), 2)
                    .dtptREQSDelvDateFrom.Text = DECODE_Date(.dtpREQSDelvDateFrom.Value, 6)
                    .dtpREQSDelvDateTo.Value = DECODE_Date(rs("Delivered_Date_To"), 2)
                    .dtptREQSDelvDateTo.Text = DECODE_Date(.dtpREQSDelvDateTo.Value, 6)

                    .txtREQSDelivPort.Text = DECODE_Str(rs("Port"))
                    .txtREQSRemark.Text = DECODE_Str(rs("remarks"))

                    .txtlREQSAssessOn.Text = DECODE_Date(rs("Assessed_On"), 6)
                    .txtlREQSAssessBy.Text = DECODE_Str(rs("Assessed_By"))

                    If rs("Status") Then
                        .txtlREQSMadeOn.Text = DECODE_Date(rs("Made_On"), 6)
                        .txtlREQSMadeBy.Text = DECODE_Str(rs("Made_by"))

                        ' Assessed_On is decoded before this test, so a non-empty text marks the
                        ' row as assessed and gives code 2.
                        If .txtlREQSAssessOn.Text <> "" Then
                            blnEditFlg = 2
                        Else
                            blnEditFlg = 1
                        End If
                    Else
                        .txtlREQSMadeOn.Text = ""
                        .txtlREQSMadeBy.Text = ""


                        ' glbSkipEvnt is True only while the three option buttons are set from
                        ' code, and it goes back to False right after.
                        glbSkipEvnt = True
                        If chkREQSHistoryExist(glbORDERListId) Then
                            frmMain_DALTETEC.optREQSAll.Checked = True
                            frmMain_DALTETEC.optREQSST.Checked = False
                            frmMain_DALTETEC.optREQSCSMD.Checked = False
                            ' g_REQSselectopt follows the checked button: 1 for All when history
                            ' exists, 2 for ST otherwise.
                            g_REQSselectopt = 1

                        Else
                            frmMain_DALTETEC.optREQSAll.Checked = False
                            frmMain_DALTETEC.optREQSST.Checked = True
                            frmMain_DALTETEC.optREQSCSMD.Checked = False
                            g_REQSselectopt = 2
                        End If
                        glbSkipEvnt = False

                        ' blnEditFlg holds an Integer code despite its name. Whether history
                        ' records exist splits the not-made state into 3 or 4.
                        If getOrderHistoryRecNum(glbORDERListId) = 0 Then
                            blnEditFlg = 3
                        Else
                            blnEditFlg = 4
                        End If

                    End If
                End With
            Else
                With frmMain_HQS
                    .txtREQSNo.Text = DECODE_Str(rs("Requisition_No"))

                    .dtpREQSDelvDateFrom.Value = DECODE_Date(rs("Delivered_Date_From"), 3)
                    .dtptREQSDelvDateFrom.Text = DECODE_Date(.dtpREQSDelvDateFrom.Value, 6)
                    .dtpREQSDelvDateTo.Value = DECODE_Date(rs("Delivered_Date_To"), 3)
                    .dtptREQSDelvDateTo.Text = DECODE_Date(.dtpREQSDelvDateTo.Value, 6)

                    .txtREQSDelivPort.Text = DECODE_Str(rs("Port"))
                    .txtREQSRemark.Text = DECODE_Str(rs("remarks"))
                    .txtOrderNo.Text = DECODE_Str(rs("ORDER_NO"))

                    If rs("Status") Then
                        .txtlREQSMadeOn.Text = DECODE_Date(rs("Made_On"), 6)
                        .txtlREQSMadeBy.Text = DECODE_Str(rs("Made_by"))
                        .txtlREQSAssessOn.Text = DECODE_Date(rs("Assessed_On"), 6)
                        .txtlREQSAssessBy.Text = DECODE_Str(rs("Assessed_by"))
                        .chkHQSAdding.Checked = False
                        blnEditFlg = 1
                    Else
                        .txtlREQSMadeOn.Text = ""
                        .txtlREQSMadeBy.Text = ""
                        .txtlREQSAssessOn.Text = ""
                        .txtlREQSAssessBy.Text = ""
                        ' On the HQS side, chkHQSAdding is checked only for rows whose Status is
                        ' false.
                        .chkHQSAdding.Checked = True
                        blnEditFlg = 2
                    End If
                End With
            End If

        End If

        Call closeDataReader(rs)

        Call closeDatabase(cnn)
        Call subDispose(rs)
        Call subDispose(cmd)

        ' setPoUrgentDock runs after the connection is closed, on every path, including when no
        ' row was found.
        setPoUrgentDock()

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
        
        Return blnEditFlg

    End Function

End Module
