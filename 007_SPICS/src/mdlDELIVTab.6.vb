' Defines the column layout for delivery rows and reads per-part order and delivery figures from
' the ship database. Each lookup builds one SQL string filtered by company, ship and department
' code. It opens its own connection, reads a scalar or a reader, then closes and disposes before
' returning. When INIT_DEPT is 0, the department test is rewritten after the string is complete,
' and numeric results below zero come back as 0.
Imports System.Reflection
Imports log4net

Partial Module mdlDELIVTab

    ''' <summary>
    ''' Members take consecutive values from TOP = 0, so EquipCode is 1 and MakerName is 28;
    ''' inserting a member shifts every later index.
    ''' </summary>
    Public Enum DELIVClm
        TOP = 0
        EquipCode
        PartsCode
        EquipName
        PartsName
        Shortage
        Category
        Mfg_Code
        DWGNo
        UNIT
        WORKING
        STD
        ONHND
        ONODR
        ASSESS
        DELIV
        Empty1
        ItemCode
        BudgetCode
        REMARKS
        Empty2
        PARTS_Master_ID
        DELIV_History_ID
        UNIT_PRICE
        StoresShortName
        Stores_Code2
        Dwg_No1
        Dwg_No2
        MakerName
    End Enum

    ''' <summary>
    ''' Returns ONODR from the ORDER_History row matching the order list id and part id, or 0 when
    ''' there is no value or it is negative.
    ''' </summary>
    Private Function getORDERONORD(ByVal p_LID As Long, ByVal p_PID As Long) As Long

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing, cmd As Object = Nothing, sql As String
        Dim iRet As Long = 0

        sql = "SELECT ONODR FROM ORDER_History "
        sql = sql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        sql = sql & "AND ORDER_List_ID=" & p_LID & " And  PARTS_Master_ID=" & p_PID & ";"
        ' Only the department filter contains "='E'", since the other conditions are numeric, so
        ' this turns it into DEPT_CODE<>'E'.
        If glbAppInfo.INIT_DEPT = 0 Then sql = Replace(sql, "='E'", "<>'E'")

        cnn = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmd, cnn, sql)
        ' A missing row or NULL value goes through NULLToZERO before the negative clamp below.
        iRet = NULLToZERO(cmd.ExecuteScalar)

        If iRet < 0 Then iRet = 0

        ' The connection is closed before the command is disposed, matching the order used by
        ' every lookup here.
        closeDatabase(cnn)
        subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)

        getORDERONORD = iRet

    End Function

    ''' <summary>
    ''' Same query shape as getORDERONORD, but reads the STD column; for example, a stored -3 is
    ''' returned as 0.
    ''' </summary>
    Private Function getORDERSTD(ByVal p_LID As Long, ByVal p_PID As Long) As Long

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing, cmd As Object = Nothing, sql As String
        Dim iRet As Long = 0

        sql = "SELECT STD FROM ORDER_History "
        sql = sql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        sql = sql & "AND ORDER_List_ID=" & p_LID & " And  PARTS_Master_ID=" & p_PID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then sql = Replace(sql, "='E'", "<>'E'")

        cnn = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmd, cnn, sql)
        iRet = NULLToZERO(cmd.ExecuteScalar)

        If iRet < 0 Then iRet = 0

        closeDatabase(cnn)
        subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)

        getORDERSTD = iRet

    End Function

    ''' <summary>
    ''' Same query shape as getORDERONORD, but reads the ONHND column.
    ''' </summary>
    Private Function getORDERONHND(ByVal p_LID As Long, ByVal p_PID As Long) As Long

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing, cmd As Object = Nothing, sql As String
        Dim iRet As Long = 0

        sql = "SELECT ONHND FROM ORDER_History "
        sql = sql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        sql = sql & "AND ORDER_List_ID=" & p_LID & " And  PARTS_Master_ID=" & p_PID & ";"
        If glbAppInfo.INIT_DEPT = 0 Then sql = Replace(sql, "='E'", "<>'E'")

        cnn = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmd, cnn, sql)
        iRet = NULLToZERO(cmd.ExecuteScalar)

        If iRet < 0 Then iRet = 0

        closeDatabase(cnn)
        subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
        getORDERONHND = iRet

    End Function

    ''' <summary>
    ''' Two-step lookup: resolves the requisition number to an ORDER_List_ID, then reads ASSES for
    ''' that list and part.
    ''' </summary>
    Private Function getORDEASSES(ByVal p_REQSNO As String, ByVal p_PID As Long) As Long

        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing, cmd As Object = Nothing, sql As String
        Dim iRetLID As Long = 0, iRet As Long = 0

        cnn = openDatabase(glbCNN_SHPDB)
        ' The command is created once with empty text; later calls replace its SQL and omit the
        ' connection, reusing the one bound here.
        setCommandObj(cmd, cnn, "")

        sql = "SELECT ORDER_List_ID FROM ORDER_List "
        sql = sql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' Single quotes in the requisition number are doubled so they stay inside the string
        ' literal.
        sql = sql & "AND Requisition_No='" & Replace(p_REQSNO, "'", "''") & "';"

        If glbAppInfo.INIT_DEPT = 0 Then sql = Replace(sql, "='E'", "<>'E'")

        setCommandObj(cmd, , sql)

        iRetLID = cmd.ExecuteScalar

        ' When no order list matches, the second query is skipped and the result stays 0.
        If NULLToZERO(iRetLID) > 0 Then

            sql = "SELECT ASSES FROM ORDER_History "

            sql = sql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            sql = sql & "AND ORDER_List_ID=" & iRetLID & " AND PARTS_Master_ID=" & p_PID & ";"
            If glbAppInfo.INIT_DEPT = 0 Then sql = Replace(sql, "='E'", "<>'E'")

            setCommandObj(cmd, , sql)

            iRet = NULLToZERO(cmd.ExecuteScalar)

            If iRet < 0 Then
                iRet = 0
            End If
        End If

        closeDatabase(cnn)
        subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)

        getORDEASSES = iRet

    End Function

    ''' <summary>
    ''' Collects every DELIV_List_ID for the order number, which may give several ids; the list is
    ''' empty when none match.
    ''' </summary>
    Function getDelivListIdByOrderNo(ByVal aOrderNo As String) As List(Of Long)
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim ret As New List(Of Long)

        Dim cmd As Object = Nothing

        Dim Cnn As Object = openDatabase(glbCNN_SHPDB)
        Dim sql As String

        sql = "SELECT DELIV_List_ID FROM DELIV_List "
        sql = sql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        sql = sql & "AND Requisition_No='" & DECODE_Str2(aOrderNo) & "';"

        ' Unlike the ORDER lookups, department 0 switches the filter to 'D' rather than to
        ' "<>'E'".
        If glbAppInfo.INIT_DEPT = 0 Then sql = Replace(sql, "='E'", "='D'")

        setCommandObj(cmd, Cnn, sql)

        Dim dr = setDataReader(cmd)
        While dr.Read
            Dim LID As Long = NULLToZERO(dr.Item("DELIV_List_ID"))
            ' A Long used as a condition is True when nonzero, so zero or NULL ids are left out.
            If LID Then
                ret.Add(LID)
            End If
        End While

        closeDataReader(dr)

        closeDatabase(Cnn)

        subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)
        Return ret
    End Function

    ''' <summary>
    ''' ToString returns only ORDER_NO, so wherever the object is rendered as text it shows the
    ''' order number, while Requisition_No is carried alongside.
    ''' </summary>
    Public Class OrderNoList
        Public ORDER_NO As String = ""
        Public Requisition_No As String = ""
        Public Overrides Function ToString() As String
            Return ORDER_NO
        End Function
    End Class

End Module
