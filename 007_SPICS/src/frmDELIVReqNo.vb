' Lists finished requisitions from ORDER_List in a spread grid and, when the user confirms one,
' prepares its delivery records in DELIV_List and DELIV_History before closing with OK. Load fills
' the grid through setREQSList. OK, or a double-click that triggers it, reads the active row. It
' then checks the row and uses glbDELIVReqsMode to decide whether makeNewDelivered must create a
' delivery. Last, it stores the newest delivery id in glbDELIVListId and chooses the follow-on
' screen modes. Every query filters by company, ship and department, and INIT_DEPT = 0 swaps the
' department test from ='E' to <>'E'.
Option Explicit On

Imports log4net
Imports FarPoint.Win.Spread.CellType

Public Class frmDELIVReqNo

	''' <summary>
	''' One logger shared by every instance, keyed to this form's type; used only for trace, SQL and
	''' warning output.
	''' </summary>
	Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

	''' <summary>
	''' Captions are replaced only when LANG is 1. The grid header has two rows, with row 1 holding
	''' sub-captions under row-0 captions, and the cell columns match the DELIVLClm indexes, e.g.
	''' column 6 is Assess and column 7 is Total.
	''' </summary>
	Public Sub New()
		' この呼び出しは、Windows フォーム デザイナで必要です。
		log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
		InitializeComponent()

		' InitializeComponent() 呼び出しの後で初期化を追加します。

		If glbAppInfo.LANG = 1 Then
			setJText(btnOK, "OK", True, 0)
			setJText(btnCancel, "キャンセル", True, 0)
			setJText(CheckBox1, "完了", True, 0)
			With sprDELIVReqsNoList.Sheets(0).ColumnHeader
				.Cells(0, 0).Text = "要求番号"
				.Cells(0, 1).Text = "受領期間"
				.Cells(1, 1).Text = "開始日"
				.Cells(1, 2).Text = "終了日"
				.Cells(0, 3).Text = "受領港"
				.Cells(0, 4).Text = "作成日"
				.Cells(1, 4).Text = "日付"
				.Cells(1, 5).Text = "ｽﾃｰﾀｽ"
				.Cells(0, 6).Text = "本社" & vbCrLf & "査定"
				.Cells(0, 7).Text = "合計" & vbCrLf & "発注数"
			End With
		End If
		log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
	End Sub

	Private Sub frmDELIVReqNo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
		log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
		' The grid is filled before the row-count check below, so that check sees the loaded data.
		Me.Text = setIfLangText("Requisition", "発注")
		'データセット
		setREQSList()
		' With no rows there is no active row for btnOK_Click to read, so OK is disabled.
		If sprDELIVReqsNoList.Sheets(0).RowCount = 0 Then
			btnOK.Enabled = False
		End If
		setOperationMode(sprDELIVReqsNoList.Sheets(0), 2)
		log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
	End Sub

	''' <summary>
	''' Both OK and Cancel set DialogResult before calling Close, so this runs after the result is
	''' already decided.
	''' </summary>
	Private Sub frmDELIVReqNo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		MyBase.Dispose()
	End Sub

	Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
		Dim cnn As Object
		Dim odrList As Object = Nothing
		Dim odrHst As Object = Nothing
		Dim sql As String
		' Every value used below comes from the active row, including the hidden DockUse and
		' Urgent columns that setREQSList filled.
		Dim rowSelof As Integer = sprDELIVReqsNoList.Sheets(0).ActiveRowIndex
		Dim flgComp As Boolean = False
		Dim flgNewDeliv As Boolean = False
		Dim reqNo As String = CStr(sprDELIVReqsNoList.Sheets(0).GetValue(rowSelof, DELIVLClm.ReqsNo))
		Dim flgAsses As Boolean = CBool(sprDELIVReqsNoList.Sheets(0).GetValue(rowSelof, DELIVLClm.Assess))
		' Kept as the cell's string and turned into a Boolean with CBool only when passed to
		' makeNewDelivered; a string that CBool cannot parse would throw there.
		Dim flgDock As String = CStr(sprDELIVReqsNoList.Sheets(0).GetValue(rowSelof, DELIVLClm.DockUse))
		Dim flgUrgent As Boolean = CBool(sprDELIVReqsNoList.Sheets(0).GetValue(rowSelof, DELIVLClm.Urgent))

		'発注リストの本社査定済フラグが査定される前は
		'呼ばないように
		If flgAsses = False Then
			' A row whose Assess value is False is rejected before any database access.
			glbMSG = setIfLangText("Non Assessed requisition by HQS can not be opened.", "本社で確認されていない未査定の発注部品があります。")
			log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
			gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE,
												MessageBoxButtons.OK, MessageBoxIcon.Exclamation,
												CType(-1, MessageBoxDefaultButton))
			Exit Sub
		End If

		' Mode 1 creates a delivery record only when none exists yet for this requisition, so
		' flgNewDeliv is set when the query returns no rows.
		If glbDELIVReqsMode = EditMode.DELIV_New Then
			'新規作成画面から呼ばれた場合には、
			'入庫すべき発注部品（特に、発注部品中のNo.3項）が入庫ずみの場合には、
			'新しい入庫データを作る必要はない。
			sql = "SELECT * FROM DELIV_List "
			sql &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
			sql &= "AND Requisition_No='" & DECODE_Str2(reqNo) & "';"
			' Replace rewrites every "='E'" in the statement, e.g. "DEPT_CODE='E'" becomes
			' "DEPT_CODE<>'E'"; the same swap recurs after each query below.
			If glbAppInfo.INIT_DEPT = 0 Then
				sql = Replace(sql, "='E'", "<>'E'")
			End If
			cnn = openDatabase(glbCNN_SHPDB)
			setCommandObj(odrList, cnn, sql)
			odrHst = setDataReader(odrList)
			' Only the presence of rows matters here; no row is read.
			If Not odrHst.HasRows Then
				flgNewDeliv = True
			End If
			closeDataReader(odrHst)
			closeDatabase(cnn)
		Else
			'新しい発注データが作成されていて、
			'その前の入庫データが完了していない場合には
			'新しい入庫データを作らせない。
			If sprDELIVReqsNoList.Sheets(0).Rows(rowSelof).BackColor _
			<> Color.MistyRose Then
				' In change mode the row colour is the only gate. setREQSList paints a row
				' MistyRose when getOrderHistoryONODRCnt for its requisition is above zero, so any
				' other row is refused.
				glbMSG = setIfLangText("This requisition is finished.", "これは発注済です。")
				log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
				gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE,
													MessageBoxButtons.OK, MessageBoxIcon.Exclamation,
													CType(-1, MessageBoxDefaultButton))
				Exit Sub
			End If

			' Counts this requisition's delivery records whose Status is FALSE; even one blocks a
			' new delivery.
			sql = "SELECT Count(*) FROM DELIV_List "
			sql &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
			sql &= "AND Requisition_No='" & DECODE_Str2(reqNo) & "' "
			sql &= "AND Status=FALSE;"
			If glbAppInfo.INIT_DEPT = 0 Then
				sql = Replace(sql, "='E'", "<>'E'")
			End If
			cnn = openDatabase(glbCNN_SHPDB)
			setCommandObj(odrList, cnn, sql)
			' The scalar goes through NULLToZERO before the comparison.
			If NULLToZERO(odrList.ExecuteScalar) > 0 Then
				glbMSG = setIfLangText(
					"Un-completed 'Delivered' data for this 'Requisition' exists." & vbCrLf _
					& "Please complete former 'Delivered' data, before making new 'Delivered' data for this 'Requisition'.",
					"この発注データには未受領の部品が存在します。" & vbCrLf & "新しい発注データを作成する前に未受領の受領データを完了させてください。")
				log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
				gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE,
												MessageBoxButtons.OK, MessageBoxIcon.Exclamation,
												CType(-1, MessageBoxDefaultButton))
				' This early return closes the connection itself, because the shared closeDatabase
				' call below is skipped.
				closeDatabase(cnn)
				Exit Sub
			End If
			closeDatabase(cnn)
			' Change mode that passes both checks always creates a new delivery.
			flgNewDeliv = True
		End If

		If flgNewDeliv Then
			' Runs before the lookup below, so a delivery created here is visible to that query.
			makeNewDelivered(reqNo, CBool(flgDock), flgUrgent)
		End If

		'受領リストデータの読込
		'---->新規入庫では、無条件で追加可能。
		'---->入庫変更では、最終受領データが完了時には無条件で追加可能。
		'---->入庫変更では、最終受領データが途中時には
		'---->         その時の受領画面を開く。
		'テーブルの情報を取得
		cnn = openDatabase(glbCNN_SHPDB)
		sql = "SELECT * FROM DELIV_List "
		sql &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
		sql &= "AND Requisition_No='" & DECODE_Str2(reqNo) & "' "
		' Descending order makes the first Read return the newest delivery. If no row exists,
		' glbDELIVListId keeps its earlier value and flgComp stays False.
		sql &= "ORDER BY DELIV_List_ID DESC;"
		If glbAppInfo.INIT_DEPT = 0 Then
			sql = Replace(sql, "='E'", "<>'E'")
		End If
		setCommandObj(odrList, cnn, sql)
		odrHst = setDataReader(odrList)
		If odrHst.Read Then
			' Global handoff: the screen opened after this dialog works on this delivery id.
			glbDELIVListId = CLng(odrHst.Item("DELIV_List_ID"))
			'状態が完了した場合、下記に移行するために取得
			flgComp = CBool(odrHst.Item("Status"))
		End If
		closeDataReader(odrHst)
		closeDatabase(cnn)

		' Disposal follows the close calls, so both objects are released after their reader and
		' connection are closed.
		subDispose(odrHst)
		subDispose(odrList)

		' Only New mode sets up the detail lists here; change mode just closes with OK, leaving
		' glbDELIVListId set.
		If glbDELIVReqsMode = EditMode.DELIV_New Then
			'詳細設定
			setDELIVList(1)
			' Three cases. A completed newest delivery gives parts list 2 with flow 3. An open one
			' with no history rows from getDelivHistoryckNum gives 1 and 1. Otherwise it gives 2
			' and 2.
			If flgComp Then
				'ケース（１）新規発注データのとき
				SetDELIVPartsList(2)
				setDELIVInputFrowMode(3)

			ElseIf getDelivHistoryckNum(glbDELIVListId) = 0 Then
				'ケース（２）新規作成された入庫のリストの場合
				SetDELIVPartsList(1)
				setDELIVInputFrowMode(1)
			Else
				'ケース（３）変更修正
				SetDELIVPartsList(2)
				setDELIVInputFrowMode(2)
			End If
		End If

		' The caller sees OK only when every step above finished; an exception leaves the handler
		' before this line.
		Me.DialogResult = DialogResult.OK
		Me.Close()
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.DialogResult = DialogResult.Cancel
		Me.Close()
	End Sub

	''' <summary>
	''' Sends a double-click through the same checks as the OK button.
	''' </summary>
	Private Sub sprDELIVReqsNoList_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles sprDELIVReqsNoList.CellDoubleClick
		'ダブルクリックの時はOKボタンのクリックを実行する
		Me.btnOK.PerformClick()
	End Sub

	Private Sub sprDELIVReqsNoList_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles sprDELIVReqsNoList.LeaveCell
		' Ignores targets outside the sheet, such as -1 when focus leaves the grid.
		If e.NewRow < 0 Or e.NewRow >= sprDELIVReqsNoList.Sheets(0).RowCount Then Exit Sub
		' Shows a 1-based position, e.g. leaving for row index 4 of 10 rows shows " 5 / 10".
		lblReccnt.Text = " " & (e.NewRow + 1).ToString & " / " & sprDELIVReqsNoList.Sheets(0).RowCount.ToString
		lblReccnt.Refresh()
	End Sub

	''' <summary>
	''' Loads every ORDER_List row with Status True, newest ORDER_L_ID first, and
	''' Delivered_Date_From breaks ties.
	''' </summary>
	Private Sub setREQSList()
		log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
		Dim cnn As Object
		Dim odrList As Object = Nothing
		Dim odrData As Object = Nothing
		Dim sql As String
		'------>2008.06.10
		'発注Listから受領stop品も表示する
		sql = "SELECT * FROM ORDER_List "
		sql &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
		sql &= "AND Status=True "
		sql &= "ORDER BY ORDER_L_ID DESC, Delivered_Date_From;"
		If glbAppInfo.INIT_DEPT = 0 Then
			sql = Replace(sql, "='E'", "<>'E'")
		End If
		'<-----2008.06.10
		cnn = openDatabase(glbCNN_SHPDB)
		setCommandObj(odrList, cnn, sql)
		odrData = setDataReader(odrList)

		sprDELIVReqsNoList.SuspendLayout()
		' Resetting RowCount to zero clears earlier rows, so a repeat call rebuilds the grid
		' rather than appending.
		sprDELIVReqsNoList.Sheets(0).RowCount = 0
		Dim recCntHistry As Long
		Dim rowCount As Integer = 0
		While odrData.Read
			' Number of history records for this order, shown in the Total column.
			recCntHistry = getOrderHistoryRecNum(CLng(odrData.Item("ORDER_List_ID")))
			Select Case glbDELIVReqsMode
				Case EditMode.DELIV_New
					'新規作成時
				Case EditMode.DELIV_Change
					'変更時
			End Select

			' Grows the sheet by one row per record, so rowCount always equals the next row index.
			sprDELIVReqsNoList.Sheets(0).RowCount = rowCount + 1
			'背景色を変更
			If getOrderHistoryONODRCnt(DECODE_Str2(odrData.Item("Requisition_No"))) > 0 Then
				' This colour is the marker that btnOK_Click checks in change mode.
				sprDELIVReqsNoList.Sheets(0).Rows(rowCount).BackColor = Color.MistyRose
			End If
			sprDELIVReqsNoList.Sheets(0).SetValue(rowCount, DELIVLClm.ReqsNo, DECODE_Str(odrData.Item("Requisition_No")))
			' Both date columns use DECODE_Date with the same code; Made_On uses a different code,
			' and all three columns are later formatted with the application date format.
			sprDELIVReqsNoList.Sheets(0).SetValue(rowCount, DELIVLClm.DelivDate_F, DECODE_Date(odrData.Item("Delivered_Date_From"), 9))
			sprDELIVReqsNoList.Sheets(0).SetValue(rowCount, DELIVLClm.DelivDate_T, DECODE_Date(odrData.Item("Delivered_Date_To"), 9))
			sprDELIVReqsNoList.Sheets(0).SetValue(rowCount, DELIVLClm.Port, DECODE_Str(odrData.Item("Port")))
			sprDELIVReqsNoList.Sheets(0).SetValue(rowCount, DELIVLClm.MadeOn, DECODE_Date(odrData.Item("Made_On"), 1))
			sprDELIVReqsNoList.Sheets(0).SetValue(rowCount, DELIVLClm.Status, odrData.Item("Status"))
			sprDELIVReqsNoList.Sheets(0).SetValue(rowCount, DELIVLClm.Assess, odrData.Item("Asses"))
			sprDELIVReqsNoList.Sheets(0).SetValue(rowCount, DELIVLClm.Total, recCntHistry)

			' These hidden columns carry data for btnOK_Click and makeNewDelivered without showing
			' it.
			sprDELIVReqsNoList.Sheets(0).SetValue(rowCount, DELIVLClm.Order_List_ID, (odrData.Item("ORDER_List_ID")))
			sprDELIVReqsNoList.Sheets(0).SetValue(rowCount, DELIVLClm.DockUse, odrData.Item("dock_use"))
			sprDELIVReqsNoList.Sheets(0).SetValue(rowCount, DELIVLClm.Urgent, odrData.Item("urgent"))

			rowCount += 1
		End While
		closeDataReader(odrData)
		closeDatabase(cnn)
		subDispose(odrData)
		subDispose(odrList)

		' The cast throws if a date column's cell type is not GeneralCellType.
		CType(sprDELIVReqsNoList.Sheets(0).Columns(DELIVLClm.DelivDate_F).CellType, GeneralCellType).FormatString = glbAppOpt.strDATE_FMT
		CType(sprDELIVReqsNoList.Sheets(0).Columns(DELIVLClm.DelivDate_T).CellType, GeneralCellType).FormatString = glbAppOpt.strDATE_FMT
		CType(sprDELIVReqsNoList.Sheets(0).Columns(DELIVLClm.MadeOn).CellType, GeneralCellType).FormatString = glbAppOpt.strDATE_FMT
		' Status, Assess and Total cannot take focus, so keyboard movement skips them.
		sprDELIVReqsNoList.Sheets(0).Columns(DELIVLClm.Status).CanFocus = False
		sprDELIVReqsNoList.Sheets(0).Columns(DELIVLClm.Assess).CanFocus = False
		sprDELIVReqsNoList.Sheets(0).Columns(DELIVLClm.Total).CanFocus = False
		sprDELIVReqsNoList.Sheets(0).Columns(DELIVLClm.Order_List_ID).Visible = False
		sprDELIVReqsNoList.Sheets(0).Columns(DELIVLClm.Dummy).Visible = False
		sprDELIVReqsNoList.Sheets(0).Columns(DELIVLClm.DockUse).Visible = False
		sprDELIVReqsNoList.Sheets(0).Columns(DELIVLClm.Urgent).Visible = False

		sprDELIVReqsNoList.ResumeLayout(True)

		' Sets the label here because LeaveCell only updates it on movement.
		If sprDELIVReqsNoList.Sheets(0).RowCount = 0 Then
			lblReccnt.Text = " 0 / 0"
		Else
			lblReccnt.Text = " 1 / " & sprDELIVReqsNoList.Sheets(0).RowCount
		End If

		' Selects the first cell; Load then puts the grid into operation mode 2.
		sprDELIVReqsNoList.Sheets(0).AddSelection(0, 0, 1, 1)
		sprDELIVReqsNoList.Focus()
		log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
	End Sub

	''' <summary>
	''' Adds a delivery record for p_ReqNo and fills its parts. appendDELIVList adds a DELIV_List
	''' row, the highest DELIV_L_ID row gives the new id, and the requisition and flags are stamped
	''' on it. Each ORDER_History line of the matching order is then copied into DELIV_History.
	''' </summary>
	Private Sub makeNewDelivered(p_ReqNo As String, p_DockUse As Boolean, p_Urgent As Boolean)
		log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
		Dim cnn As Object
		Dim cnnCSMD As Object
		Dim odrList As Object = Nothing
		Dim odrHst As Object = Nothing
		Dim cmdData As Object = Nothing
		Dim odrData As Object = Nothing
		Dim sql As String
		Dim lngTmp As Long
		' Deliveries already tied to this requisition, counted before the UPDATE below stamps the
		' requisition number on the new row. Zero means this is the requisition's first delivery.
		Dim delivCnt As Short = 0

		'ケース（３）入庫リストのNo.は発注のNo.と等しいので
		' 新しいDELIV_List_IDをかみ出す。
		' Statusをfalseにすることで有効とする
		appendDELIVList()

		cnn = openDatabase(glbCNN_SHPDB)
		' Reads and writes use separate connections, so inserts can run while the ORDER_History
		' reader on cnn is still open.
		setCommandObj(odrList, cnn, "")
		setCommandObj(odrHst, cnn, "")
		cnnCSMD = openDatabase(glbCNN_SHPDB)
		setCommandObj(cmdData, cnnCSMD, "")

		sql = "SELECT Count(*) FROM DELIV_List "
		sql &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
		sql &= "AND Requisition_No='" & DECODE_Str2(p_ReqNo) & "';"
		If glbAppInfo.INIT_DEPT = 0 Then
			sql = Replace(sql, "='E'", "<>'E'")
		End If
		setCommandObj(odrList, cnn, sql)
		delivCnt = CShort(NULLToZERO(odrList.ExecuteScalar))

		'このStatusをfalseにすることで有効とする
		sql = "SELECT DELIV_List_ID FROM DELIV_List "
		sql &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
		sql &= "ORDER BY DELIV_L_ID DESC;"
		If glbAppInfo.INIT_DEPT = 0 Then
			sql = Replace(sql, "='E'", "<>'E'")
		End If
		setCommandObj(odrList, Nothing, sql)
		' ExecuteScalar returns the first row's id; with descending DELIV_L_ID order, that is the
		' row with the highest DELIV_L_ID.
		glbDELIVListId = CLng(NULLToZERO(odrList.ExecuteScalar))

		sql = "UPDATE DELIV_List SET Requisition_No='" & DECODE_Str2(p_ReqNo) & "', "
		' Writes the flags as the literals True and False, taken from the selected grid row.
		sql &= "dock_use=" & IIf(p_DockUse, "True", "False") & ", urgent=" & IIf(p_Urgent, "True", "False") & " "
		sql &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
		sql &= "AND DELIV_List_ID=" & glbDELIVListId & ";"
		If glbAppInfo.INIT_DEPT = 0 Then
			sql = Replace(sql, "='E'", "<>'E'")
		End If
		setCommandObj(cmdData, Nothing, sql)
		log.InfoFormat("[DB] SQL Write Command : {0}", sql)
		cmdData.ExecuteNonQuery()

		'発注リストデータに存在する部品を定める
		sql = "SELECT ORDER_List_ID FROM ORDER_List "
		sql &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
		sql &= "AND Requisition_No = '" & DECODE_Str2(p_ReqNo) & "';"
		If glbAppInfo.INIT_DEPT = 0 Then
			sql = Replace(sql, "='E'", "<>'E'")
		End If
		setCommandObj(odrList, Nothing, sql)
		' Only the first matching ORDER_List_ID is used, so history is copied from one order.
		lngTmp = CLng(NULLToZERO(odrList.ExecuteScalar))

		'発注履歴データに書かれてある内容をコピー
		sql = "SELECT * FROM ORDER_History "
		sql &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
		sql &= "AND ORDER_List_ID=" & lngTmp & " "
		' Ascending ORDER_H_ID keeps the copied lines in their original order.
		sql &= "ORDER BY ORDER_H_ID;"
		If glbAppInfo.INIT_DEPT = 0 Then
			sql = Replace(sql, "='E'", "<>'E'")
		End If
		setCommandObj(odrList, Nothing, sql)
		odrData = setDataReader(odrList)
		While odrData.Read
			sql = "INSERT INTO DELIV_History "
			sql &= "(COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,Budget_Code,Equip_Code,Equip_Name,Maker_Name,Parts_Master_ID,"
			' The parts-code column name comes from glbPartsCodeFieldName, and its value is
			' formatted by getPartsCodeValue.
			sql &= glbPartsCodeFieldName
			sql &= ",Parts_Name,Mfg_Code,FinishedPlan, Dwg_No1,Dwg_No2,Category_ID,Category_ID2,Category_ID3,"
			' MIN is bracketed when SYSMODE is 0, so it is read as a column name.
			sql &= "Item_Code,Unit,STD," & IIf(glbAppInfo.SYSMODE = 0, "[MIN]", "MIN") & ",ONHND,ONODR,asses,deliv,Working,Remarks,Unit_Price,cbox)"
			sql &= " VALUES ("
			sql &= glbCompanyID.ToString & ", "
			sql &= glbAppInfo.SHIP_ID.ToString & ", "
			' DEPT_CODE becomes 'D' when INIT_DEPT is 0; the Replace after the statement turns any
			' remaining 'E' literal into 'D' as well.
			sql &= IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ", "
			sql &= glbDELIVListId.ToString & ", "
			sql &= "'" & DECODE_Str2(odrData.Item("Budget_Code")) & "', "
			sql &= "'" & DECODE_Str2(odrData.Item("Equip_Code")) & "', "
			sql &= "'" & DECODE_Str2(odrData.Item("Equip_Name")) & "', "
			sql &= "'" & DECODE_Str2(odrData.Item("Maker_Name")) & "', "
			sql &= odrData.Item("Parts_Master_ID") & ", "
			sql &= getPartsCodeValue(odrData.Item(glbPartsCodeFieldName), True) & ", "
			sql &= "'" & DECODE_Str2(odrData.Item("Parts_Name")) & "', "
			sql &= "'" & DECODE_Str2(odrData.Item("Mfg_Code")) & "', "
			sql &= "'" & DECODE_Str2(odrData.Item("FinishedPlan")) & "', "
			sql &= "'" & DECODE_Str2(odrData.Item("Dwg_No1")) & "', "
			sql &= "'" & DECODE_Str2(odrData.Item("Dwg_No2")) & "', "
			sql &= IIf(IsDBNull(odrData.Item("Category_ID")), "Null", odrData.Item("Category_ID")) & ", "
			sql &= IIf(IsDBNull(odrData.Item("Category_ID2")), "Null", odrData.Item("Category_ID2")) & ", "
			sql &= IIf(IsDBNull(odrData.Item("Category_ID3")), "Null", odrData.Item("Category_ID3")) & ", "
			sql &= "'" & DECODE_Str2(odrData.Item("Item_Code")) & "', "
			sql &= "'" & DECODE_Str2(odrData.Item("Unit")) & "', "
			sql &= NULLToZERO(odrData.Item("STD")) & ", "
			sql &= NULLToZERO(odrData.Item("MIN")) & ", "
			sql &= NULLToZERO(odrData.Item("ONHND")) & ", "
			' The ONODR column takes the order's asses on a first delivery and its ONODR on later
			' ones. For example, with asses 5 and ONODR 3, ONODR becomes 5 when delivCnt is 0 and
			' 3 otherwise.
			If delivCnt = 0 Then
				sql &= NULLToZERO(odrData.Item("asses")) & ", "
			Else
				sql &= NULLToZERO(odrData.Item("ONODR")) & ", "
			End If
			sql &= NULLToZERO(odrData.Item("asses")) & ", "
			' deliv starts at 0 and cbox at False for every copied line, while asses is copied
			' unchanged.
			sql &= "0, "
			sql &= NULLToZERO(odrData.Item("Working")) & ", "
			sql &= "'" & DECODE_Str2(odrData.Item("Remarks")) & "', "
			sql &= IIf(IsDBNull(odrData.Item("Unit_Price")), "Null", odrData.Item("Unit_Price")) & ","
			sql &= "False);"
			If glbAppInfo.INIT_DEPT = 0 Then
				sql = Replace(sql, "'E'", "'D'")
			End If
			setCommandObj(cmdData, Nothing, sql)
			' A failed insert is logged and the loop goes on, so later statements still run for
			' that part.
			Try
				log.InfoFormat("[DB] SQL Write Command : {0}", sql)
				cmdData.ExecuteNonQuery()
			Catch ex As Exception
				log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
				log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
				Console.WriteLine("frmDELIVReqNo makeNewDelivered() : " & ex.Message)
			End Try

			sql = "SELECT DELIV_H_ID FROM DELIV_History "
			sql &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
			sql &= "AND DELIV_List_ID=" & glbCSMDListId & " AND PARTS_Master_ID=" & odrData.Item("Parts_Master_ID")
			If glbAppInfo.INIT_DEPT = 0 Then
				sql = Replace(sql, "='E'", "<>'E'")
			End If
			setCommandObj(odrHst, Nothing, sql)
			lngTmp = CLng(odrHst.ExecuteScalar)

			'20081227 linkItemTransferの場合、入庫予定品目の単価以後を更新する必要がある
			sql = "SELECT Count(*) FROM DELIV_History "
			sql &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
			sql &= "AND DELIV_List_ID=" & glbORDERListId & " And Parts_Master_ID=" & odrData.Item("Parts_Master_ID")
			If glbAppInfo.INIT_DEPT = 0 Then
				sql = Replace(sql, "='E'", "<>'E'")
			End If
			setCommandObj(odrHst, Nothing, sql)
			If NULLToZERO(odrHst.ExecuteScalar) > 0 Then
				sql = "SELECT MAX(DELIV_History_ID) FROM DELIV_History "
				sql &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
				If glbAppInfo.INIT_DEPT = 0 Then
					sql = Replace(sql, "='E'", "<>'E'")
				End If
				setCommandObj(odrHst, Nothing, sql)
				lngTmp = CLng(NULLToZERO(odrHst.ExecuteScalar) + 1)
			End If

			' Copies DELIV_H_ID into DELIV_History_ID for this delivery's rows of the current
			' part.
			sql = "UPDATE DELIV_History SET DELIV_History_ID=DELIV_H_ID "
			sql &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
			sql &= "AND DELIV_List_ID=" & glbDELIVListId & " AND PARTS_Master_ID=" & odrData.Item("Parts_Master_ID")
			If glbAppInfo.INIT_DEPT = 0 Then
				sql = Replace(sql, "='E'", "<>'E'")
			End If
			'状態を変える
			setCommandObj(cmdData, Nothing, sql)
			log.InfoFormat("[DB] SQL Write Command : {0}", sql)
			cmdData.ExecuteNonQuery()
		End While
		' The reader is closed before its connection, then the write connection is closed.
		closeDataReader(odrData)
		closeDatabase(cnnCSMD)
		closeDatabase(cnn)
		subDispose(odrData)
		subDispose(odrList)
		subDispose(odrHst)
		subDispose(cmdData)
		log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
	End Sub

	''' <summary>
	''' Column indexes of the grid sheet, numbered from 0 in declaration order, so Urgent is 11. The
	''' order must match the sheet's columns and the header cells set in the constructor.
	''' </summary>
	Private Enum DELIVLClm
		ReqsNo = 0 'Requisition No.
		DelivDate_F 'Delivered Date From
		DelivDate_T 'Delivered Date To
		Port
		MadeOn
		Status
		Assess
		Total
		Order_List_ID
		Dummy
		DockUse
		Urgent
	End Enum
End Class
