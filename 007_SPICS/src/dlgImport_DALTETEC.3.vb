' Copies the ASSES and ONODR values of one order list from ORDER_History onto the matching
' DELIV_History rows. Rows are first read over the source OLEDB connection, then written part by
' part through the caller's command object for every delivery list found for the requisition
' number. The department filter is 'E' by default and becomes 'D' when glbAppInfo.INIT_DEPT is 0,
' in both the read and the update.
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.Win

Partial Public Class dlgImport_DALTETEC
    Inherits System.Windows.Forms.Form

    '==================================================================================================
    '   履歴テーブル(DELIV_History)のアップデート
    '       aSrcConn        : IN     コネクション
    '       aDestCmd        : INOUT  コマンドオブジェクト
    '       aRequisitionNo  : IN     依頼書番号
    '       aOrderListID    : IN     ORDER_List_ID
    '
    Private Sub UpdateDeliveAsses(ByVal aSrcConn As Object, ByVal aDestCmd As Object, ByVal aRequisitionNo As String, ByVal aOrderListID As Integer)
        ' Left Nothing here; since srcTable.Rows is read later, the mdlDBCtl helpers must set
        ' these.
        Dim srcCmd = Nothing
        Dim srcTable = Nothing
        '----------------------------------------------------------------------------------------------
        '   履歴テーブルよりASSES, ONDORおよび部品IDの取得
        '----------------------------------------------------------------------------------------------
        '   対象出庫データを取得
        Dim delivnos = getDelivListIdByOrderNo(aRequisitionNo)

        '   更新対象オーダーの一覧データの検索   final delivery department 'E'
        Dim commandText As String
        commandText = "SELECT ASSES, ONODR, PARTS_Master_ID FROM ORDER_History "
        commandText &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        commandText &= "AND ORDER_List_ID=" & aOrderListID & ";"

        ' Replace swaps every "='E'" in the text; in this query only the DEPT_CODE filter contains
        ' it.
        If glbAppInfo.INIT_DEPT = 0 Then
            commandText = Replace(commandText, "='E'", "='D'") 'final delivery department 'D'
        End If

        mdlDBCtl.setCommandObjOLEDB(srcCmd, aSrcConn, commandText)
        mdlDBCtl.setDataAdapterOLEDB(srcCmd, srcTable)

        '   対象出庫データの存在チェック
        For Each delivno In delivnos
            ' Each delivery list gets one UPDATE per history row, so 2 delivery lists and 3
            ' history rows give 6 executions; if either is empty, nothing runs.
            For i = 0 To srcTable.Rows.Count - 1 Step 1
                '----------------------------------------------------------------------------------------------
                '   履歴テーブル(DELIV_History)のアップデート
                '----------------------------------------------------------------------------------------------
                commandText = "UPDATE DELIV_History SET ASSES=@ASSES, ONODR=@ONODR"
                ' Matches on the part within the delivery list, so every row of that part in the
                ' list takes the same values.
                commandText &= " WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                commandText &= " AND DELIV_List_ID=" & delivno & " AND PARTS_Master_ID=@PARTS_Master_ID;"

                If glbAppInfo.INIT_DEPT = 0 Then
                    commandText = Replace(commandText, "='E'", "='D'") 'final delivery department 'D'
                End If
                mdlDBCtl.setCommandObj(aDestCmd, , commandText)
                ' Clearing first stops parameters left by a previous pass or by the caller from
                ' being sent twice.
                aDestCmd.Parameters.Clear()
                aDestCmd.Parameters.AddWithValue("@ASSES", srcTable.Rows(i).Item("ASSES"))
                aDestCmd.Parameters.AddWithValue("@ONODR", srcTable.Rows(i).Item("ONODR"))
                aDestCmd.Parameters.AddWithValue("@PARTS_Master_ID", srcTable.Rows(i).Item("PARTS_Master_ID"))
                aDestCmd.ExecuteNonQuery()
                ' Leaves the shared command with no parameters when it goes back to the caller.
                aDestCmd.Parameters.Clear()
            Next
        Next

    End Sub

End Class
