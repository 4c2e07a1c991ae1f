' Builds one date-sorted history grid for a single parts master ID from three sources: maintenance
' (CSMD), order and delivery records. Each history table is read row by row. For each row, a
' second query on a separate connection fetches the matching list row that supplies the date and
' the extra columns. Rows from all three passes share one row counter, so they fill consecutive
' grid rows. The grid is then formatted, sorted by date with ascending set to False, and given an
' initial selection.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Excel
Imports FarPoint.Win.Spread.CellType

Imports log4net

Partial Public Class frmPartsDetail
    Inherits System.Windows.Forms.Form

#Disable Warning IDE1006 ' 命名スタイル
#Enable Warning IDE1006 ' 命名スタイル

#Region "Past History"
    ''' <summary>
    ''' Fills sprHistory for pID, sets the position label and sets the date and currency formats. On
    ''' any database error it closes what it opened and rethrows.
    ''' </summary>
    Private Sub SetPartsHistory(pID As Long)
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Two connections are opened because the outer history reader stays open while each inner
        ' list query runs.
        Dim cnHistory1 As Object = Nothing
        Dim cnHistory2 As Object = Nothing
        Dim cmdHistory As Object = Nothing
        Dim cmdHistoryDetail As Object = Nothing
        Dim rsHistory As Object = Nothing
        Dim rsHistoryDetail As Object = Nothing
        Dim strSQL As String
        Dim intCount As Integer = 0
        ' lngRowCount and intCount always rise together. intCount is the next grid row, and
        ' lngRowCount is the seconds offset added to each row's date.
        Dim lngRowCount As Integer = 0

        sprHistory.SuspendLayout()

        ' The grid is cleared first, so rows from a previous part never remain.
        sprHistory.Sheets(0).RowCount = 0

        Try
        cnHistory1 = openDatabase(glbCNN_SHPDB)
        cnHistory2 = openDatabase(glbCNN_SHPDB)
        ''----- CSMD
        setCommandObj(cmdHistory, cnHistory1)
        setCommandObj(cmdHistoryDetail, cnHistory2)

        strSQL = "SELECT * FROM CSMD_History "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND PARTS_Master_ID=" & pID & " ORDER BY CSMD_H_ID DESC;"
        ' When INIT_DEPT is 0, the department filter is inverted to every department except 'E'.
        ' The same swap is applied to each of the six queries below.
        If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

        setCommandObj(cmdHistory, Nothing, strSQL)
        rsHistory = setDataReader(cmdHistory)

        Dim dtmPrevTime As Date

        lngRowCount = 0

        Do While rsHistory.Read()

            ' The row is added before the list row is known to exist. If the pass stops here, the
            ' unfilled row is overwritten by the next pass or trimmed after the delivery pass.
            sprHistory.Sheets(0).RowCount = intCount + 1

            strSQL = "SELECT * FROM CSMD_List "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND CSMD_List_ID=" & rsHistory.Item("CSMD_List_ID") & ";"
            If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

            setCommandObj(cmdHistoryDetail, Nothing, strSQL)
            rsHistoryDetail = setDataReader(cmdHistoryDetail)

            If rsHistoryDetail.Read Then
                ' A list row whose Made_On decodes to an empty string ends the whole CSMD pass,
                ' not just this entry.
                If DECODE_Date(rsHistoryDetail.Item("Made_On"), 6) = "" Then
                    closeDataReader(rsHistoryDetail)
                    Exit Do
                End If

                ' Each date is shifted by the running row count in seconds, which keeps rows with
                ' equal stamps ordered. For example, three entries made at 10:00:00 become
                ' 10:00:00, 10:00:01 and 10:00:02. The count is not reset, so order and delivery
                ' rows keep adding to the offset.
                dtmPrevTime = DateAdd(DateInterval.Second, lngRowCount, CDate(DECODE_Date(rsHistoryDetail.Item("Made_On"), 3)))

                sprHistory.Sheets(0).SetValue(intCount, 0, dtmPrevTime)         ' 日付
                sprHistory.Sheets(0).SetValue(intCount, 1, rsHistory.Item("CSMD"))         ' CSMD
                sprHistory.Sheets(0).SetValue(intCount, 2, rsHistoryDetail.Item("Maintenance_Code"))         ' 整備区分
                sprHistory.Sheets(0).SetValue(intCount, 3, rsHistoryDetail.Item("Maintenance_Item"))         ' 整備項目

                lngRowCount = lngRowCount + 1
                intCount = intCount + 1
            Else
                closeDataReader(rsHistoryDetail)
                ' A missing list row also ends the pass.
                Exit Do
            End If
            closeDataReader(rsHistoryDetail)

        Loop
        closeDataReader(rsHistory)
        ''----- ORDER
        strSQL = "SELECT * FROM ORDER_History "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND PARTS_Master_ID=" & pID & " ORDER BY ORDER_H_ID DESC;"
        If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

        setCommandObj(cmdHistory, Nothing, strSQL)
        rsHistory = setDataReader(cmdHistory)

        Do While rsHistory.Read()

            sprHistory.Sheets(0).RowCount = intCount + 1
            strSQL = "SELECT * FROM ORDER_List "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND ORDER_List_ID=" & rsHistory.Item("ORDER_List_ID") & ";"
            If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

            setCommandObj(cmdHistoryDetail, Nothing, strSQL)
            rsHistoryDetail = setDataReader(cmdHistoryDetail)

            If rsHistoryDetail.Read Then
                If DECODE_Date(rsHistoryDetail.Item("Made_On"), 6) = "" Then
                    closeDataReader(rsHistoryDetail)
                    Exit Do
                End If
                dtmPrevTime = DateAdd(DateInterval.Second, lngRowCount, CDate(DECODE_Date(rsHistoryDetail.Item("Made_On"), 3)))

                sprHistory.Sheets(0).SetValue(intCount, 0, dtmPrevTime)         ' 日付
                sprHistory.Sheets(0).SetValue(intCount, 4, rsHistory.Item("ASSES"))         ' 申請数
                sprHistory.Sheets(0).SetValue(intCount, 5, rsHistoryDetail.Item("Requisition_No"))         ' 要求伝票番号

                Dim strCellCurrency As Double = 0
                ' Picks the lowest positive unit price among the ten quote slots whose check box
                ' is set. If no slot qualifies, the price stays 0.
                For intCnt As Integer = 1 To 10
                    If rsHistory.Item("cbox_" & intCnt.ToString("00")) And _
                    rsHistory.Item("Unit_Price_" & intCnt.ToString("00")) > 0 Then

                        If strCellCurrency = 0 Then
                            strCellCurrency = rsHistory.Item("Unit_Price_" & intCnt.ToString("00"))
                        ElseIf rsHistory.Item("Unit_Price_" & intCnt.ToString("00")) < strCellCurrency Then
                            strCellCurrency = rsHistory.Item("Unit_Price_" & intCnt.ToString("00"))
                        End If

                    End If
                Next
                ' Column 6 holds that lowest price times the requested quantity. For example,
                ' checked prices of 120 and 95 with ASSES 4 give 95 × 4 = 380.
                sprHistory.Sheets(0).SetValue(intCount, 6, strCellCurrency * rsHistory.Item("ASSES"))      ' 標準単価計

                lngRowCount = lngRowCount + 1
                intCount = intCount + 1
            Else
                closeDataReader(rsHistoryDetail)
                Exit Do
            End If
            closeDataReader(rsHistoryDetail)
        Loop

        closeDataReader(rsHistory)
        ''----- DELIV
        strSQL = "SELECT * FROM DELIV_History "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' Only checked delivery entries are read, in list ID order, since the final sort reorders
        ' by date anyway.
        strSQL = strSQL & "AND Parts_Master_ID=" & pID & " AND Cbox=TRUE ORDER BY DELIV_List_ID;"
        If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

        setCommandObj(cmdHistory, Nothing, strSQL)
        rsHistory = setDataReader(cmdHistory)
        Do While rsHistory.Read()

            sprHistory.Sheets(0).RowCount = intCount + 1
            strSQL = "SELECT * FROM DELIV_List "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND DELIV_List_ID=" & rsHistory.Item("DELIV_List_ID") & ";"
            If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

            setCommandObj(cmdHistoryDetail, Nothing, strSQL)
            rsHistoryDetail = setDataReader(cmdHistoryDetail)

            If rsHistoryDetail.Read Then
                ' Only list rows whose Status is true produce a grid row, and their date comes
                ' from Delivered_Date instead of Made_On.
                If rsHistoryDetail.Item("Status") Then
                    dtmPrevTime = DateAdd(DateInterval.Second, lngRowCount, CDate(DECODE_Date(rsHistoryDetail.Item("Delivered_Date"), 3)))

                    sprHistory.Sheets(0).SetValue(intCount, 0, dtmPrevTime)         ' 日付
                    sprHistory.Sheets(0).SetValue(intCount, 7, rsHistory.Item("DELIV"))         ' 受領数
                    sprHistory.Sheets(0).SetValue(intCount, 8, rsHistoryDetail.Item("Port"))         ' 補給品目録

                    lngRowCount = lngRowCount + 1
                    intCount = intCount + 1
                Else
                    closeDataReader(rsHistoryDetail)
                    ' The detail reader is closed before the skip, because Continue Do bypasses
                    ' the close at the end of the loop body.
                    Continue Do
                End If
            Else
                closeDataReader(rsHistoryDetail)
                Exit Do
            End If

            closeDataReader(rsHistoryDetail)
        Loop

        closeDataReader(rsHistory)
        ' Trims the grid to the rows actually filled, dropping any row added by a pass that
        ' stopped early.
        sprHistory.Sheets(0).RowCount = intCount
        Catch
            ' On failure, only readers still open are closed. Both connections are released, and
            ' layout is resumed so the grid is not left suspended before the exception propagates.
            If rsHistoryDetail IsNot Nothing AndAlso Not rsHistoryDetail.IsClosed Then closeDataReader(rsHistoryDetail)
            If rsHistory IsNot Nothing AndAlso Not rsHistory.IsClosed Then closeDataReader(rsHistory)
            If cnHistory1 IsNot Nothing Then closeDatabase(cnHistory1)
            If cnHistory2 IsNot Nothing Then closeDatabase(cnHistory2)
            sprHistory.ResumeLayout(True)
            Throw
        End Try

        ' The success path closes the connections and disposes the readers and commands only after
        ' the Try block completes.
        closeDatabase(cnHistory1)
        closeDatabase(cnHistory2)

        subDispose(rsHistory)
        subDispose(rsHistoryDetail)

        subDispose(cmdHistory)
        subDispose(cmdHistoryDetail)

        ' In SYSMODE 0, the price total column is hidden and the column 8 text column is widened
        ' to take its space.
        If glbAppInfo.SYSMODE = 0 Then
            sprHistory.Sheets(0).Columns(6).Visible = False
            sprHistory.Sheets(0).Columns(8).Width = 300
        End If

        '表示件数、+"/"+選択カレント行
        Dim strRowPosition As Integer
        ' The label shows the active row number over the row count, or 0 when the grid is empty.
        If sprHistory.Sheets(0).RowCount = 0 Then
            strRowPosition = 0
        Else
            strRowPosition = sprHistory.Sheets(0).ActiveRowIndex + 1
        End If
        lblDBSIZE.Text = " " & strRowPosition.ToString & " / " & sprHistory.Sheets(0).RowCount.ToString
        ' 2015/09/11 カレンシー表示桁数 START --------------------------------------
        With sprHistory.Sheets(0)
            ' 2019/07/25 ユーザ管理に設定された日付形式に変更 START --------------------------------------
            CType(.Columns(0).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).FormatString = glbAppOpt.strDATE_FMT
            ' 2019/07/25 ユーザ管理に設定された日付形式に変更 END ----------------------------------------
            CType(.Columns(6).CellType, FarPoint.Win.Spread.CellType.GeneralCellType).FormatString = chgCurrencyFmtStr(mdlCommon.GetCurrencyFmt)
        End With
        ' 2015/09/11 カレンシー表示桁数 END ----------------------------------------
        sprHistory.Sheets(0).SortRows(0, False, False, System.Collections.Comparer.Default)

        ' Layout resumes only after filling, formatting and sorting, so the grid is laid out once
        ' with its final contents.
        sprHistory.ResumeLayout(True)

        With sprHistory
            setOperationMode(.Sheets(0), FarPoint.Win.Spread.OperationMode.RowMode)
            ' Selects the first cell, which after the sort is the row with the latest date.
            sprHistory.Sheets(0).AddSelection(0, 0, 1, 1)
        End With
        ' The END trace is written only on success, because the Catch block rethrows first.
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

#End Region
End Class
