' Drives the delivery tab. One routine sets which controls on the delivery form are enabled,
' editable, colored and focused for a given mode, and another inserts a new DELIV_List row for the
' logged-in company and ship and then gives it a list id. The form routine works on frmMain_HQS
' when glbAppInfo.SYSMODE is 1 and on frmMain_DALTETEC otherwise. Alongside the form, it writes
' the shared globals glbBrinkMode and glbTimerCnt and switches Timer1. The insert routine must run
' its statements in order on one command object: insert, find a row still at list id 0, test that
' candidate id for a collision, then update the rows at 0.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports RequisLib
Imports EmailLib
Imports ActiveReports
Imports log4net

Partial Module mdlDELIVTab


    '-------------------------------------------------------------------------------
    '　機能：デリバリタブの入力欄の状態を切り替える関数
    '　引数：pMode ...  0:Normal, 1:Processing, 2:Input & Report layout
    '　説明：状態遷移のたびに呼ばれる
    '-------------------------------------------------------------------------------
    Public Sub setDELIVInputFrowMode(ByVal pMode As Integer)
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' SYSMODE 1 drives frmMain_HQS and ignores pMode. Every other value drives frmMain_DALTETEC.
        If glbAppInfo.SYSMODE = 1 Then
            '"* shows there is comments of Shipboard and/or Headquarters."
            frmMain_HQS.sprDELIV_Sheet1.ColumnHeader.Cells(0, 0).Note = ""

            ' With no requisition numbers loaded, both selectors are disabled; they are always
            ' switched together as a pair.
            If frmMain_HQS.cmbDELIVREQSNo.Items.Count = 0 Then
                frmMain_HQS.cmbDELIVREQSNo.Enabled = False
                frmMain_HQS.cmbDELIVOrderNo.Enabled = False
            Else
                frmMain_HQS.cmbDELIVREQSNo.Enabled = True
                frmMain_HQS.cmbDELIVOrderNo.Enabled = True
            End If
            ' On this form the date and port fields are never editable, whatever pMode is.
            frmMain_HQS.dtpDELIVDate.Enabled = False
            frmMain_HQS.dtptDELIVDate.ReadOnly = True
            frmMain_HQS.txtDELIVPort.ReadOnly = True
            ' Detail, print and preview need at least one row to act on, so an empty sheet
            ' disables all three.
            If (frmMain_HQS.sprDELIV.Sheets(0).Rows.Count = 0) Then
                frmMain_HQS.btnDELIVDetail.Enabled = False
                frmMain_HQS.btnDELIVPrint.Enabled = False
                frmMain_HQS.btnDELIVPreview.Enabled = False
            Else
                frmMain_HQS.btnDELIVDetail.Enabled = True
                frmMain_HQS.btnDELIVPrint.Enabled = True
                frmMain_HQS.btnDELIVPreview.Enabled = True
            End If
            setOperationMode(frmMain_HQS.sprDELIV.Sheets(0), FarPoint.Win.Spread.OperationMode.RowMode)
            frmMain_HQS.sprDELIV.Sheets(0).Columns(0).CanFocus = True
            CType(frmMain_HQS.sprDELIV.Sheets(0).Columns(15).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = True

            ' The view is scrolled while column 10 is the active cell, and then the active cell
            ' moves back to column 0 without a second ShowActiveCell, so the scroll position is
            ' set by column 10 rather than by the final cursor cell.
            frmMain_HQS.sprDELIV.Sheets(0).SetActiveCell(0, 10)
            frmMain_HQS.sprDELIV.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

            frmMain_HQS.sprDELIV.Sheets(0).SetActiveCell(0, 0)
            ' A one-by-one selection at (0,0) marks the first row before the grid takes focus.
            frmMain_HQS.sprDELIV.Sheets(0).AddSelection(0, 0, 1, 1)
            frmMain_HQS.sprDELIV.Focus()
        Else

            ' Every pMode reaches this block. Values 0 to 3 have a Case below, and any other value
            ' skips the Select and gets only the shared steps before and after it.
            With frmMain_DALTETEC
                '"* shows there is comments of Shipboard and/or Headquarters."
                .btnDELIVSelParts.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                .btnDELIVInputQty.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                .btnDELIVSelParts.UseVisualStyleBackColor = True
                .btnDELIVInputQty.UseVisualStyleBackColor = True

                ' Header cell (0,14) is reset to a text cell type on every call, regardless of
                ' mode.
                .sprDELIV.Sheets(0).ColumnHeader.Cells(0, 14).CellType = New FarPoint.Win.Spread.CellType.TextCellType
                Select Case pMode
                    ' Modes 0 and 3 share every setting except the scroll reference and the final
                    ' active cell. Mode 0 scrolls by column 5 and ends on column 0; mode 3 scrolls
                    ' by column 10 and ends on column 15.
                    Case 0, 3   'Normal
                        .btnDELIVSelParts.ForeColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                        .btnDELIVInputQty.ForeColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                        .btnDELIVSelParts.Enabled = False
                        .btnDELIVInputQty.Enabled = False
                        .btnDELIVComplete.Enabled = False
                        '"* shows there is comments of Shipboard and/or Headquarters."
                        .sprDELIV_Sheet1.ColumnHeader.Cells(0, 0).Note = setIfLangText("* shows there is comments of Shipboard and/or Headquarters.", "*が付いている場合、本船または本社からのコメントがあります。")
                        .btnDELIVREQSNo.Enabled = True
                        .txtDELIVREQSNo.ReadOnly = True
                        .dtpDELIVDate.Enabled = False
                        .dtptDELIVDate.ReadOnly = True
                        .txtDELIVPort.ReadOnly = True
                        'Change Operation Mode
                        setOperationMode(.sprDELIV.Sheets(0), FarPoint.Win.Spread.OperationMode.RowMode)
                        .sprDELIV.Sheets(0).Columns(0).CanFocus = False
                        ' The guard matters because with zero rows the range would end at row -1.
                        ' Otherwise each cell in column 15 takes back the column's own background
                        ' color, clearing any per-cell color.
                        If (.sprDELIV.Sheets(0).RowCount > 0) Then
                            .sprDELIV.Sheets(0).Cells(0, 15, .sprDELIV.Sheets(0).RowCount - 1, 15).BackColor = .sprDELIV.Sheets(0).Columns(15).BackColor
                        End If
                        ' Column 15 is read-only here; within this method only mode 2 makes it
                        ' editable.
                        CType(frmMain_DALTETEC.sprDELIV.Sheets(0).Columns(15).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = True
                        If (pMode = 0) Then
                            .sprDELIV.Sheets(0).SetActiveCell(0, 5)
                        Else
                            .sprDELIV.Sheets(0).SetActiveCell(0, 10)
                        End If
                        .sprDELIV.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                        If (pMode = 0) Then
                            .sprDELIV.Sheets(0).SetActiveCell(0, 0)
                        Else
                            .sprDELIV.Sheets(0).SetActiveCell(0, 15)
                        End If
                        .sprDELIV.EditModePermanent = False
                        .sprDELIV.EditModeReplace = False
                        ' Clearing glbBrinkMode and glbTimerCnt and stopping Timer1 ends any timer
                        ' cycle that mode 1 or mode 2 started.
                        glbBrinkMode = 0
                        glbTimerCnt = 0
                        .Timer1.Enabled = False

                    Case 1  'Processing
                        ' Red text goes on Select Parts in this mode and on Input Qty in mode 2;
                        ' modes 0 and 3 leave both buttons in the normal text color.
                        .btnDELIVSelParts.ForeColor = System.Drawing.Color.Red
                        .btnDELIVInputQty.ForeColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                        .btnDELIVSelParts.Enabled = True
                        .btnDELIVInputQty.Enabled = True
                        .btnDELIVComplete.Enabled = False
                        ' "* shows there is comments of Shipboard and/or Headquarters."
                        .sprDELIV_Sheet1.ColumnHeader.Cells(0, 0).Note = ""
                        .btnDELIVREQSNo.Enabled = True
                        .txtDELIVREQSNo.ReadOnly = True
                        .dtpDELIVDate.Enabled = True
                        .dtptDELIVDate.ReadOnly = False
                        .txtDELIVPort.ReadOnly = False
                        'Change Operation Mode
                        setOperationMode(.sprDELIV.Sheets(0), FarPoint.Win.Spread.OperationMode.RowMode)
                        .sprDELIV.Sheets(0).Columns(0).CanFocus = True
                        If (.sprDELIV.Sheets(0).RowCount > 0) Then
                            .sprDELIV.Sheets(0).Cells(0, 15, .sprDELIV.Sheets(0).RowCount - 1, 15).BackColor = .sprDELIV.Sheets(0).Columns(15).BackColor
                        End If
                        CType(frmMain_DALTETEC.sprDELIV.Sheets(0).Columns(15).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = True
                        .sprDELIV.Sheets(0).SetActiveCell(0, 5)
                        .sprDELIV.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                        .sprDELIV.Sheets(0).SetActiveCell(0, 0)
                        .sprDELIV.EditModePermanent = False
                        .sprDELIV.EditModeReplace = False
                        ' Mode 1 always starts Timer1 with glbBrinkMode 2 and glbTimerCnt 20.
                        glbBrinkMode = 2
                        glbTimerCnt = 20
                        .Timer1.Enabled = True
                    Case 2  'Input and Report layout
                        .btnDELIVSelParts.ForeColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlText)
                        .btnDELIVInputQty.ForeColor = System.Drawing.Color.Red
                        .btnDELIVSelParts.Enabled = True
                        .btnDELIVInputQty.Enabled = True
                        Dim bFlg As Boolean = False
                        ' AUTHOR values 4 and 5 never get an enabled Complete button here. For
                        ' other values, Complete depends on the count from getDelivHistoryckNum
                        ' for the current list id: a count of 0 leaves it disabled, while a count
                        ' of 3 enables it and starts Timer1 with glbBrinkMode 3.
                        If (glbAppInfo.AUTHOR = 4 Or glbAppInfo.AUTHOR = 5) Then
                            bFlg = True
                        End If
                        If bFlg = True Then
                            .btnDELIVComplete.Enabled = False
                        Else
                            Dim lngDelivCnt As Long = getDelivHistoryckNum(glbDELIVListId)
                            ' When Complete stays disabled, the timer globals and Timer1 keep
                            ' whatever state they had before this call.
                            If (lngDelivCnt <= 0) Then
                                .btnDELIVComplete.Enabled = False
                            Else
                                .btnDELIVComplete.Enabled = True
                                glbBrinkMode = 3
                                glbTimerCnt = 20
                                .Timer1.Enabled = True
                            End If
                        End If
                        '"* shows there is comments of Shipboard and/or Headquarters."
                        .sprDELIV_Sheet1.ColumnHeader.Cells(0, 0).Note = setIfLangText("* shows there is comments of Shipboard and/or Headquarters.", "*が付いている場合、本船または本社からのコメントがあります。")
                        .btnDELIVREQSNo.Enabled = True
                        .txtDELIVREQSNo.ReadOnly = True
                        .dtpDELIVDate.Enabled = True
                        .dtptDELIVDate.ReadOnly = False
                        .txtDELIVPort.ReadOnly = False
                        'Change Operation Mode
                        setOperationMode(.sprDELIV.Sheets(0), FarPoint.Win.Spread.OperationMode.Normal)
                        .sprDELIV.Sheets(0).Columns(0).CanFocus = False
                        CType(frmMain_DALTETEC.sprDELIV.Sheets(0).Columns(15).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).ReadOnly = False
                        .sprDELIV.Sheets(0).SetActiveCell(0, 10)
                        .sprDELIV.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                        .sprDELIV.Sheets(0).SetActiveCell(0, 15)

                        Dim inputMap As FarPoint.Win.Spread.InputMap
                        inputMap = New FarPoint.Win.Spread.InputMap()
                        ' With EditModePermanent and EditModeReplace on, the grid stays in edit
                        ' mode and typing replaces a cell's contents. Enter is mapped to no action
                        ' while the grid or a child has focus, so Spread's own key handling does
                        ' nothing with it.
                        .sprDELIV.EditModePermanent = True
                        .sprDELIV.EditModeReplace = True
                        .sprDELIV.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused).Put( _
                            New FarPoint.Win.Spread.Keystroke(Keys.Enter, Keys.None), FarPoint.Win.Spread.SpreadActions.None)

                End Select

                ' Print and preview follow the row count for every pMode, after the mode-specific
                ' settings.
                If .sprDELIV.Sheets(0).Rows.Count = 0 Then
                    .btnDELIVPrint.Enabled = False
                    .btnDELIVPreview.Enabled = False
                Else
                    .btnDELIVPrint.Enabled = True
                    .btnDELIVPreview.Enabled = True
                End If

                Dim bDisable As Boolean = False
                If (glbAppInfo.AUTHOR = 5) Then
                    bDisable = True
                End If

                ' The AUTHOR 5 check runs last so it overrides whatever the selected mode enabled.
                ' It does not reset EditModeReplace, the column 15 cell type or the Enter mapping.
                If (bDisable = True) Then
                    ' 機関士の場合、全てGrayOutさせる
                    .btnDELIVSelParts.Enabled = False
                    .btnDELIVInputQty.Enabled = False
                    .btnDELIVComplete.Enabled = False
                    .dtpDELIVDate.Enabled = False
                    .dtptDELIVDate.ReadOnly = True
                    .txtDELIVPort.ReadOnly = True
                    setOperationMode(.sprDELIV.Sheets(0), FarPoint.Win.Spread.OperationMode.RowMode)
                    .sprDELIV.EditModePermanent = False
                End If

            End With

            ' Selection and focus are applied on the DALTETEC form for every mode, after the With
            ' block.
            Call frmMain_DALTETEC.sprDELIV.Sheets(0).AddSelection(0, 0, 1, 1)
            Call frmMain_DALTETEC.sprDELIV.Focus()
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '-------------------------------------------------------------------------------
    '　機能：配送リスト（DELIV_List）テーブルに指定されているキー項目を追加する
    '　引数：なし
    '　戻値：なし
    '　備考：ログインした会社・船のDELIV_Listデータを行を追加する
    '-------------------------------------------------------------------------------
    Public Sub appendDELIVList()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cnn As Object = Nothing
        Dim comm As Object = Nothing

        ' The new row gets the logged-in company and ship, and department 'D' when INIT_DEPT is 0
        ' or 'E' otherwise. It also gets the current time formatted by DECODE_Date with code 8, an
        ' empty port and maker, a null Made_On and Status False; DELIV_List_ID is not supplied.
        Dim strSQL As String = "INSERT INTO DELIV_List "
        strSQL = strSQL & "(COMPANY_ID, SHIP_ID, DEPT_CODE, Delivered_Date, Port, Made_On, Made_By, Status) "
        strSQL = strSQL & "VALUES ("
        strSQL = strSQL & glbCompanyID.ToString() & ","
        strSQL = strSQL & glbAppInfo.SHIP_ID.ToString() & ","
        strSQL &= IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
        strSQL &= DECODE_Date(Now(), 8) & ","
        strSQL = strSQL & "'',"
        strSQL = strSQL & "Null,"
        strSQL = strSQL & "'',"
        strSQL = strSQL & "False);"

        ' setCommandObj binds comm to this connection; the later calls pass Nothing and keep using
        ' the same comm object.
        cnn = openDatabase(glbCNN_SHPDB)
        setCommandObj(comm, cnn, strSQL)

        ' A failed insert is only logged, and the id steps below still run. Those steps sit
        ' outside any Try, so their exceptions reach the caller.
        Try
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            comm.ExecuteNonQuery()
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            Console.WriteLine("mdlDELIVTab AppendDELIVList() : " & ex.Message)
        End Try
        ' DELIV_ListのDELIV_LIST_IDの重複チェック
        ' パラメータで渡された船で使用されていない（DELIV_List_ID=0)場合、
        'MAXのID+1を求め、それに更新する。
        strSQL = "SELECT DELIV_L_ID FROM DELIV_List "
        ' The queries below are written for 'E'. When INIT_DEPT is 0, Replace turns ='E' into
        ' <>'E', so each query matches the same department group the insert used, with 'D' falling
        ' under <>'E'.
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND DELIV_List_ID=0;"
        If (glbAppInfo.INIT_DEPT = 0) Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        setCommandObj(comm, Nothing, strSQL)

        Dim irec As Long
        Dim paramId As Long
        ' ExecuteScalar returns the DELIV_L_ID of the first row still at list id 0, or 0 through
        ' NULLToZERO when there is none; that value is the candidate list id.
        paramId = NULLToZERO(comm.ExecuteScalar())
        irec = paramId
        strSQL = "SELECT Count(*) FROM DELIV_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND DELIV_List_ID=" & paramId & ";"
        If (glbAppInfo.INIT_DEPT = 0) Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        setCommandObj(comm, Nothing, strSQL)

        ' If any row in the group already uses the candidate as its list id, the id becomes the
        ' group's MAX(DELIV_List_ID)+1 instead. For example, an unused candidate 57 gives 57, but
        ' if 57 is taken and the maximum is 60, the id is 61.
        If (NULLToZERO(comm.ExecuteScalar()) > 0) Then
            strSQL = "SELECT MAX(DELIV_List_ID) FROM DELIV_List "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            If (glbAppInfo.INIT_DEPT = 0) Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            setCommandObj(comm, Nothing, strSQL)

            irec = NULLToZERO(comm.ExecuteScalar()) + 1
        End If

        ' Every row in the group still at list id 0 gets the chosen id, not only the row inserted
        ' above.
        strSQL = "UPDATE DELIV_List SET DELIV_LIST_ID=" & irec & " "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND DELIV_LIST_ID=0;"
        If (glbAppInfo.INIT_DEPT = 0) Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        setCommandObj(comm, Nothing, strSQL)

        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
        comm.ExecuteNonQuery()
        ' DBのClose
        closeDatabase(cnn)
        ' The connection is closed before checkDELIVListStatusOff runs. That call receives
        ' glbDELIVListId, which this routine does not change, not the id just assigned.
        subDispose(comm)

        '**add 20150831 キャンセル対策
        checkDELIVListStatusOff(glbDELIVListId)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

End Module
