' Reads and writes requisition order rows in the ship database's ORDER_List and ORDER_History
' tables, always scoped to the current company and ship. Every lookup and update is built with
' DEPT_CODE='E'. When INIT_DEPT is 0 it is rewritten to <>'E', so one setting chooses between the
' 'E' rows and all other rows. Each routine that opens a connection runs its commands through
' setCommandObj, then closes the connection and disposes the command before returning.
' appendORDERList inserts a row under a fresh requisition number, then finds that row by the
' number to assign its ORDER_List_ID, using getMaxOrderListID outside SYSMODE 0.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports FarPoint.Excel
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports ShipsRequisLib.subExportToExcel

Partial Module mdlREQSTab

#Region "script"

	''' <summary>
	''' Returns True when at least one ORDER_History row in the current company, ship and department
	''' group has p_ID as its ORDER_List_ID. Zero matching rows gives False.
	''' </summary>
	Public Function chkREQSHistoryExist(ByVal p_ID As Long) As Boolean

		log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

		Dim pobjHistoryCN As Object = Nothing
		Dim objCmd As Object = Nothing
		Dim strSQL As String
		Dim ret As Boolean = False

		strSQL = "SELECT Count(*) FROM ORDER_History "
		strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
		strSQL = strSQL & "AND ORDER_List_ID=" & p_ID & ";"

		' INIT_DEPT 0 turns the department filter from 'E' into every code except 'E'. The Replace
		' relies on "='E'" appearing only in the DEPT_CODE clause.
		If (glbAppInfo.INIT_DEPT = 0) Then
			strSQL = Replace(strSQL, "='E'", "<>'E'")
		End If

		pobjHistoryCN = openDatabase(glbCNN_SHPDB)

		Call setCommandObj(objCmd, pobjHistoryCN, strSQL)

		If (objCmd.ExecuteScalar > 0) Then
			ret = True
		End If

		Call closeDatabase(pobjHistoryCN)
		Call subDispose(objCmd)

		log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

		Return ret

	End Function

	''' <summary>
	''' Loads the requisition code, urgent/routine choice and dock-use flag of order glbORDERListId
	''' into the main form chosen by SYSMODE: 0 selects frmMain_DALTETEC and any other value selects
	''' frmMain_HQS. When no row matches, the same controls are cleared instead.
	''' </summary>
	Public Sub setPoUrgentDock()

		log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

		Dim pobjHistoryCN As Object = Nothing
		Dim objCmd As Object = Nothing
		Dim objRs As Object = Nothing
		Dim strSQL As String

		strSQL = "SELECT * FROM ORDER_List "
		strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
		strSQL = strSQL & "AND ORDER_List_ID=" & glbORDERListId & ";"

		If (glbAppInfo.INIT_DEPT = 0) Then
			strSQL = Replace(strSQL, "='E'", "<>'E'")
		End If

		pobjHistoryCN = openDatabase(glbCNN_SHPDB)

		Call setCommandObj(objCmd, pobjHistoryCN, strSQL)

		objRs = setDataReader(objCmd)

		' glbSkipEvnt is True only while the controls are set and the reader is closed. It is
		' reset before the connection closes.
		glbSkipEvnt = True

		If (objRs.Read) Then
			If (glbAppInfo.SYSMODE = 0) Then
				' A null po_Master_ID becomes 0 through NULLToZERO before it is used as the
				' combo's selected value.
				frmMain_DALTETEC.cmbREQSCodeNo.SelectedValue = NULLToZERO(objRs.Item("po_Master_ID"))

				' The urgent column decides which option button is checked; both are set
				' explicitly, so exactly one ends up on.
				If (objRs.Item("urgent")) Then
					frmMain_DALTETEC.optREQSUrgent.Checked = True
					frmMain_DALTETEC.optREQSRoutine.Checked = False
				Else
					frmMain_DALTETEC.optREQSUrgent.Checked = False
					frmMain_DALTETEC.optREQSRoutine.Checked = True
				End If

				frmMain_DALTETEC.chkREQSDockUse.Checked = objRs.Item("dock_use")
			Else
				frmMain_HQS.cmbREQSCodeNo.SelectedValue = NULLToZERO(objRs.Item("po_Master_ID"))

				If (objRs.Item("urgent")) Then
					frmMain_HQS.optREQSUrgent.Checked = True
					frmMain_HQS.optREQSRoutine.Checked = False
				Else
					frmMain_HQS.optREQSUrgent.Checked = False
					frmMain_HQS.optREQSRoutine.Checked = True
				End If

				frmMain_HQS.chkREQSDockUse.Checked = objRs.Item("dock_use")
			End If
		Else
			' With no matching row neither option is checked, so the urgent/routine choice is left
			' blank rather than defaulting to routine.
			If (glbAppInfo.SYSMODE = 0) Then
				frmMain_DALTETEC.cmbREQSCodeNo.Text = ""
				frmMain_DALTETEC.optREQSUrgent.Checked = False
				frmMain_DALTETEC.optREQSRoutine.Checked = False
				frmMain_DALTETEC.chkREQSDockUse.Checked = False
			Else
				frmMain_HQS.cmbREQSCodeNo.Text = ""
				frmMain_HQS.optREQSUrgent.Checked = False
				frmMain_HQS.optREQSRoutine.Checked = False
				frmMain_HQS.chkREQSDockUse.Checked = False
			End If
		End If

		Call closeDataReader(objRs)

		glbSkipEvnt = False

		Call closeDatabase(pobjHistoryCN)
		Call subDispose(objRs)
		Call subDispose(objCmd)

		log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

	End Sub

	''' <summary>
	''' Reads Made_On and Made_By of order p_OID into the ByRef arguments. Each is written only if
	''' the caller passed a non-Nothing value, so omitting an argument skips that column. If no row
	''' matches, both keep their incoming values.
	''' </summary>
	Public Sub getOrderMadeOnBy(ByVal p_OID As Long, _
									  Optional ByRef p_MadeOn As Object = Nothing, _
									  Optional ByRef p_MadeBy As Object = Nothing)

		log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

		Dim pobjHistoryCN As Object = Nothing
		Dim objCmd As Object = Nothing
		Dim objRs As Object = Nothing
		Dim strSQL As String

		strSQL = "SELECT * FROM ORDER_List "
		strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
		strSQL = strSQL & "AND ORDER_List_ID=" & p_OID & ";"

		If (glbAppInfo.INIT_DEPT = 0) Then
			strSQL = Replace(strSQL, "='E'", "<>'E'")
		End If

		pobjHistoryCN = openDatabase(glbCNN_SHPDB)

		Call setCommandObj(objCmd, pobjHistoryCN, strSQL)

		objRs = setDataReader(objCmd)

		If (objRs.Read) Then
			If (p_MadeOn IsNot Nothing) Then
				p_MadeOn = DECODE_Date(objRs.Item("Made_On"), 6)
			End If
			If (p_MadeBy IsNot Nothing) Then
				p_MadeBy = DECODE_Str(objRs.Item("Made_By"))
			End If
		End If

		Call closeDataReader(objRs)
		Call closeDatabase(pobjHistoryCN)
		Call subDispose(objRs)
		Call subDispose(objCmd)

		log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

	End Sub

	''' <summary>
	''' Creates a requisition in two steps. An INSERT adds a row with a fresh requisition number,
	''' then an UPDATE finds that row by the same number and sets its ORDER_List_ID, plus a
	''' Linking_ID in SYSMODE 1.
	''' </summary>
	Public Sub appendORDERList()

		log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

		Dim pobjHistoryCN As Object = Nothing
		Dim objCmd As Object = Nothing
		Dim strSQL As String
		Dim nextReqsNo As String = makeNewREQSNo()

		strSQL = "INSERT INTO ORDER_List "
		strSQL = strSQL & "(COMPANY_ID, SHIP_ID, DEPT_CODE, Requisition_No, Delivered_Date_From, Delivered_Date_To, Port, Made_On, Status, ORDER_STATUS,"
		strSQL = strSQL & "Asses, Assessed_on, Assessed_by, Made_by, CREATE_DATE) "

		strSQL = strSQL & "VALUES ("

		strSQL = strSQL & glbCompanyID & ","

		strSQL = strSQL & glbAppInfo.SHIP_ID & ","

		' INIT_DEPT 0 stores 'D', which the later <>'E' filters match; any other value stores 'E'.
		strSQL = strSQL & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","

		strSQL = strSQL & "'" & nextReqsNo & "',"

		' Both delivery dates start as the current time.
		strSQL = strSQL & DECODE_Date(Now, 8) & ","

		strSQL = strSQL & DECODE_Date(Now, 8) & ","

		' Values follow the column list in order: empty Port, Null Made_On, False Status,
		' ORDER_STATUS MADE, Asses 0, Null Assessed_on and empty Assessed_by.
		strSQL = strSQL & "'',"

		strSQL = strSQL & "Null,"
		strSQL = strSQL & "False,"
		strSQL = strSQL & OrderStatus.MADE & ","
		strSQL = strSQL & "0,"
		strSQL = strSQL & "Null,"

		strSQL = strSQL & "'',"

		' OPTION_FLAG19 "0" writes the fixed 1900/01/01 timestamp into CREATE_DATE; any other
		' value writes the current time. Both branches store an empty Made_by.
		If (getOptionValue("OPTION_FLAG19") = "0") Then
			strSQL = strSQL & "'',"
			strSQL = strSQL & """1900/01/01 00:00:00"");"
		Else
			strSQL = strSQL & "'',"
			strSQL = strSQL & DECODE_Date(Now, 10) & ");"
		End If

		pobjHistoryCN = openDatabase(glbCNN_SHPDB)

		Call setCommandObj(objCmd, pobjHistoryCN, strSQL)

		' A failed insert is logged and rethrown, so the ID lookup and UPDATE below do not run.
		Try
			log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
			objCmd.ExecuteNonQuery()
		Catch ex As Exception
			log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
			log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
			Call closeDatabase(pobjHistoryCN)
			Call subDispose(objCmd)
			Throw
		End Try

		Dim orderLId As Long
		Dim newORDERListID As Long

		' In SYSMODE 0 the new ID starts as ORDER_L_ID of the inserted row, looked up by its
		' requisition number. The queries below reuse objCmd with Nothing passed as the
		' connection.
		If (glbAppInfo.SYSMODE = "0") Then

			strSQL = "SELECT ORDER_L_ID FROM ORDER_List "
			strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " And SHIP_ID=" & glbAppInfo.SHIP_ID & " And DEPT_CODE='E' "
			strSQL = strSQL & "AND Requisition_No='" & nextReqsNo & "';"

			If (glbAppInfo.INIT_DEPT = 0) Then
				strSQL = Replace(strSQL, "='E'", "<>'E'")
			End If

			Call setCommandObj(objCmd, Nothing, strSQL)

			orderLId = NULLToZERO(objCmd.ExecuteScalar)
			newORDERListID = orderLId

			' If any row already holds that value as ORDER_List_ID, the ID falls back to the group
			' maximum plus one. Example: ORDER_L_ID 57, an existing ORDER_List_ID 57 and a maximum
			' of 120 give 121. With no clash the ID stays 57.
			strSQL = "SELECT Count(*) FROM ORDER_List "
			strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
			strSQL = strSQL & "AND ORDER_List_ID=" & orderLId & ";"

			If (glbAppInfo.INIT_DEPT = 0) Then
				strSQL = Replace(strSQL, "='E'", "<>'E'")
			End If

			Call setCommandObj(objCmd, Nothing, strSQL)

			If (NULLToZERO(objCmd.ExecuteScalar) > 0) Then
				strSQL = "SELECT MAX(ORDER_List_ID) FROM ORDER_List "
				strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"

				If (glbAppInfo.INIT_DEPT = 0) Then
					strSQL = Replace(strSQL, "='E'", "<>'E'")
				End If

				Call setCommandObj(objCmd, Nothing, strSQL)

				newORDERListID = NULLToZERO(objCmd.ExecuteScalar) + 1
			End If

		Else

			' Here IDs stay at or above 2000000000. A maximum of 1500, or 0 when the group is
			' empty, gives 2000000000, and a maximum of 2000000005 gives 2000000006.
			orderLId = getMaxOrderListID(objCmd)

			If (orderLId < 2000000000) Then
				newORDERListID = 2000000000
			Else
				newORDERListID = orderLId + 1
			End If

		End If

		strSQL = "UPDATE ORDER_List SET ORDER_List_ID=" & CStr(newORDERListID) & " "

		If (glbAppInfo.SYSMODE = "1") Then
			' Format "N" writes the GUID as 32 hex digits without hyphens.
			strSQL = strSQL & ", Linking_ID='" & System.Guid.NewGuid.ToString("N") & "' "
		End If

		' The row is matched by requisition number, so every row in the group sharing nextReqsNo
		' gets the new ID.
		strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
		strSQL = strSQL & "AND Requisition_No='" & nextReqsNo & "';"

		If (glbAppInfo.INIT_DEPT = 0) Then
			strSQL = Replace(strSQL, "='E'", "<>'E'")
		End If

		Call setCommandObj(objCmd, Nothing, strSQL)

		log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
		objCmd.ExecuteNonQuery()

		Call closeDatabase(pobjHistoryCN)
		Call subDispose(objCmd)

		log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

	End Sub

	''' <summary>
	''' Returns the largest ORDER_List_ID in the current company/ship/department group, or 0 when
	''' the group is empty. It runs on the caller's command object, passing Nothing as the
	''' connection.
	''' </summary>
	Public Function getMaxOrderListID(ByVal p_cmd As Object) As Long

		Dim strSQL As String

		strSQL = "SELECT MAX(ORDER_List_ID) FROM ORDER_List "
		strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"

		If (glbAppInfo.INIT_DEPT = 0) Then
			strSQL = Replace(strSQL, "='E'", "<>'E'")
		End If

		Call setCommandObj(p_cmd, Nothing, strSQL)

		Return NULLToZERO(p_cmd.ExecuteScalar)

	End Function

	''' <summary>
	''' Same lookup as getMaxOrderListID, but for ORDER_History_ID in ORDER_History, with 0 on an
	''' empty group.
	''' </summary>
	Public Function getMaxOrderHistoryID(ByVal p_cmd As Object) As Long

		Dim strSQL As String

		strSQL = "SELECT MAX(ORDER_History_ID) FROM ORDER_History "
		strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"

		If (glbAppInfo.INIT_DEPT = 0) Then
			strSQL = Replace(strSQL, "='E'", "<>'E'")
		End If

		Call setCommandObj(p_cmd, Nothing, strSQL)

		Return NULLToZERO(p_cmd.ExecuteScalar)

	End Function

#End Region

End Module
