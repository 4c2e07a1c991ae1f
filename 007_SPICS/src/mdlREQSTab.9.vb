' Reads the current display order of the ORDER_History record whose ID is in the row's column 23,
' then either writes the order typed into column 16 back to that record or, if the typed value is
' negative, warns the user and puts the stored order back into the cell.
Option Strict Off
Option Explicit On

Imports ShipsRequisLib.ShipsRequisLib
Imports RequisLib.CsvFile
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System
Imports log4net
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports System.Data.OleDb


Partial Module mdlREQSTab

#Region "入力時チェック"
    '********************************************************************************
    'UC具機関部備品スプレッド　入力検査(ORDR)   'added '15/1/14
    '　機　能：入力された並び順をDBに反映する
    '　戻り値：なし 
    '　備　考：なし
    '********************************************************************************
    Public Sub inputORDR(ByVal p_Row As Long)

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnnDB As Object = Nothing
        Dim cmdDB As Object = Nothing
        Dim cmdWrite As Object = Nothing
        Dim rcdDB As Object = Nothing

        ' Column 16 holds the order the user typed, and column 23 holds the ORDER_History ID that
        ' both queries filter on.
        Dim lngNewORDR As Long = frmMain_DALTETEC.sprREQS.Sheets(0).GetValue(p_Row, 16)
        Dim lngOLDORDR As Long
        Dim lngHisID As Long = frmMain_DALTETEC.sprREQS.Sheets(0).GetValue(p_Row, 23)
        Dim strSQL As String

        'データベースオープン
        cnnDB = openDatabase(glbCNN_SHPDB)
        Try

        'ORDER_Historyテーブルから現在の並び順を取得する
        strSQL = "SELECT * FROM ORDER_History "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND "
        strSQL = strSQL & "SHIP_ID=" & glbAppInfo.SHIP_ID & " AND "
        strSQL = strSQL & "DEPT_CODE='E' "
        strSQL = strSQL & "AND ORDER_History_ID=" & lngHisID & ";"
        ' When INIT_DEPT is 0, the department filter is inverted, so "DEPT_CODE='E' " becomes
        ' "DEPT_CODE<>'E' " and matches every other department.
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        setCommandObj(cmdDB, cnnDB, strSQL)
        rcdDB = cmdDB.ExecuteReader()

        'レコードが存在する場合
        If rcdDB.Read Then
            ' If no record matches, lngOLDORDR stays 0, so a rejected input resets the cell to 0.
            lngOLDORDR = rcdDB.Item("ordr")
        End If

        'データリーダークローズ
        closeDataReader(rcdDB)


        '入力された値が0以上かチェックする
        If lngNewORDR < 0 Then
            glbMSG = setIfLangText("Input integer or 0. (larger than or equal To 0)", "0以上の数値を入力してください。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, CType(-1, MessageBoxDefaultButton))

            frmMain_DALTETEC.sprREQS.Sheets(0).SetValue(p_Row, 16, lngOLDORDR)
        Else
            'DBのordrを変更した値に書き換える
            strSQL = "UPDATE ORDER_History SET "
            strSQL = strSQL & "ORDR=" & lngNewORDR & " "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND "
            strSQL = strSQL & "SHIP_ID=" & glbAppInfo.SHIP_ID & " AND "
            strSQL = strSQL & "DEPT_CODE='E' "
            strSQL = strSQL & "AND ORDER_History_ID=" & lngHisID & ";"
            ' This is the same inversion as in the SELECT, so the UPDATE targets the row that
            ' supplied the old order.
            If glbAppInfo.INIT_DEPT = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            setCommandObj(cmdWrite, cnnDB, strSQL)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            cmdWrite.ExecuteNonQuery()
        End If

        Finally
        'データベースクローズ
        closeDatabase(cnnDB)

        ' These lines run even when a query throws, so all three command and reader objects are
        ' disposed, and the exception still reaches the caller.
        Call subDispose(rcdDB)
        Call subDispose(cmdDB)
        Call subDispose(cmdWrite)
        End Try

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
#End Region


End Module
