Option Strict Off
Option Explicit On

Imports log4net

' ******************************************************************
' * メニュータブ（本船）と起動時の補助処理                         *
' ******************************************************************
Module mdlMainMenuTab
    ''' <summary>
    ''' A logger for this module's type; the methods write BEGIN and END traces and each SQL write
    ''' command through it.
    ''' </summary>
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    '---------------------------------------------------------------------
    '   【Menu】メニュータブを作成する（船の一覧、受信通知、入出力履歴、権限）
    '---------------------------------------------------------------------
    Public Sub setMainMenuTab()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim EnaOpe As Boolean

        '船の一覧（不足している重要機器の部品の印）
        Call setShipList_ShortagePartsAlive()
        'インポートデータ受信通知
        Call SetImportDataMark()
        'インポートとエクスポートの履歴
        Call setImpExpHistory()

        With frmMain_DALTETEC
            ' The status bar text is cleared when the menu is rebuilt.
            .stsDBSIZE.Text = ""

            '権限 = 情報照会の時は、入力・出力の処理を無効にする
            EnaOpe = (glbAppInfo.AUTHOR <> MODE_USER.READ_ONLY)
            ' Only READ_ONLY (5) disables these input and output buttons; every other authority
            ' value enables them.
            .btnInputCSMDPartsQTY.Enabled = EnaOpe
            .btnMakeRequisition.Enabled = EnaOpe
            .btnExportRQS.Enabled = EnaOpe
            .btnImportRQS.Enabled = EnaOpe
            .btnInputDLV.Enabled = EnaOpe
            .btnExportDLV.Enabled = EnaOpe
            .btnMakeARPR.Enabled = EnaOpe
            .btnExportARPT.Enabled = EnaOpe
            .btnUpdateParts.Enabled = EnaOpe
            .btnUpdateMaster.Enabled = EnaOpe
            .btnBackupRestore.Enabled = EnaOpe

            ' Print and Preview depend on the rows of the import/export history sheet, so this
            ' must run after setImpExpHistory has filled it.
            .btnMenuPRT.Enabled = (.sprIMPEXPH.Sheets(0).RowCount > 0)
            .btnMenuPrv.Enabled = (.sprIMPEXPH.Sheets(0).RowCount > 0)
        End With

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    '   受信データがある船にインポートデータ受信通知の印（sprSHIP 5列）を付ける
    '   自動取込（glbAutoImpFlg）が有効な時のみ受信データを確認する
    '---------------------------------------------------------------------
    Public Sub SetImportDataMark()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The mark placed in column IMPORT_DATA is the current text of the lblCMark label.
        Dim strMark As String = getMainCtl("lblCMark").Text
        Dim blnData As Boolean

        With CType(getMainCtl("sprSHIP"), FarPoint.Win.Spread.FpSpread).Sheets(0)
            For row As Integer = 0 To .RowCount - 1
                ' Because of AndAlso, checkImportDataNoMsg is not called when automatic import is
                ' off, and every ship's mark is then cleared.
                blnData = glbAutoImpFlg AndAlso checkImportDataNoMsg(DECODE_Str(.GetValue(row, SHIP_COL.SHIP_CODE)))
                .SetValue(row, SHIP_COL.IMPORT_DATA, IIf(blnData, strMark, ""))
            Next
        End With

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    '   一時登録用の機器（INI [TEMPORARY] EQUIPCODE）が機器マスターに無ければ追加する
    '   （一時部品は frmTempPartsDetail がこの機器の下に登録する）
    '---------------------------------------------------------------------
    Public Sub AddTemporaryEquipAndParts()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String
        ' INIT_DEPT 0 gives department "D"; any other value gives "E".
        Dim strDept As String = IIf(glbAppInfo.INIT_DEPT = 0, "D", "E")

        ' With no temporary equipment code set, the method returns before opening the database and
        ' writes no END trace.
        If glbTempEquipCode = "" Then Return

        ' Equipment is read and written in the common database, not the ship database.
        cnn = openDatabase(glbCNN_CMNDB)

        strSQL = "SELECT Count(*) FROM M_EQUIPMENT "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE=? AND EQUIP_CODE=?;"
        Call setCommandObj(cmd, cnn, strSQL)
        Call addParam(cmd, strDept)
        Call addParam(cmd, glbTempEquipCode)

        ' The equipment is added only when no row with this department and code exists; if one
        ' exists, nothing is changed.
        If NULLToZERO(cmd.ExecuteScalar) = 0 Then
            strSQL = "INSERT INTO M_EQUIPMENT (COMPANY_ID, SHIP_ID, DEPT_CODE, EQUIP_CODE, EQUIP_NAME, SPICS_USE) "
            strSQL = strSQL & "VALUES (" & glbCompanyID & "," & glbAppInfo.SHIP_ID & ",?,?,?,?);"
            ' Passing Nothing keeps the command's existing connection; the parameters are cleared
            ' because the same command object is reused.
            Call setCommandObj(cmd, Nothing, strSQL)
            cmd.Parameters.Clear()
            Call addParam(cmd, strDept)
            Call addParam(cmd, glbTempEquipCode)
            Call addParam(cmd, "TEMPORARY ITEM")
            Call addParam(cmd, True)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            cmd.ExecuteNonQuery()

            ' EQUIPMENTS_MASTER_ID は追加後の EQUIP_ID
            strSQL = "UPDATE M_EQUIPMENT SET EQUIPMENTS_MASTER_ID=EQUIP_ID "
            ' The new row is found again by department and code, so its EQUIPMENTS_MASTER_ID is
            ' set to the EQUIP_ID generated by the insert.
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE=? AND EQUIP_CODE=?;"
            Call setCommandObj(cmd, Nothing, strSQL)
            cmd.Parameters.Clear()
            Call addParam(cmd, strDept)
            Call addParam(cmd, glbTempEquipCode)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            cmd.ExecuteNonQuery()
        End If

        Call closeDatabase(cnn)
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    '---------------------------------------------------------------------
    '   品名コード（OPTION_FLAG19=1：Budget_Code 欄を Product Code として使う）の無い部品に
    '   機器コード-部品コードで品名コードを付ける
    '---------------------------------------------------------------------
    Public Sub CreateProductCode()

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim strSQL As String
        Dim dt As New DataTable

        ' glbPartsCodeFieldName selects which column holds the parts code; the same name is used
        ' to read it back when the code is built.
        strSQL = "SELECT PARTS_Master_ID, Equip_Code, " & glbPartsCodeFieldName & " FROM PARTS_Master "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' Only parts with a null or empty Budget_Code are picked up, so running this again skips
        ' parts that already have a code.
        strSQL = strSQL & "AND (Budget_Code IS NULL OR Budget_Code='');"
        If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

        cnn = openDatabase(glbCNN_SHPDB)
        Call setCommandObj(cmd, cnn, strSQL)
        ' All candidate rows are loaded into the DataTable first, and then each is updated on the
        ' same connection.
        Call subDispose(setDataAdapter(cmd, dt))

        For Each dr As DataRow In dt.Rows
            strSQL = "UPDATE PARTS_Master SET Budget_Code=? "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND PARTS_Master_ID=" & NULLToZERO(dr("PARTS_Master_ID")) & ";"
            If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")
            Call setCommandObj(cmd, Nothing, strSQL)
            cmd.Parameters.Clear()
            ' The code is the equipment code, a hyphen and the formatted parts code; for example
            ' "ME1" and a formatted "001" give "ME1-001".
            Call addParam(cmd, DECODE_Str(dr("Equip_Code")) & "-" & getFormatPartsCode(dr(glbPartsCodeFieldName)))
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            cmd.ExecuteNonQuery()
        Next

        Call closeDatabase(cnn)
        Call subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ' 位置指定（?）のパラメータを追加する（OleDb・MySQL 共通）
    Private Sub addParam(ByVal p_cmd As Object, ByVal p_Value As Object)
        ' The parameters are unnamed, so they bind in the order they are added, which must match
        ' the order of the ? marks in the SQL.
        Dim prm As Object = p_cmd.CreateParameter()
        prm.Value = p_Value
        p_cmd.Parameters.Add(prm)
    End Sub

    '---------------------------------------------------------------------
    '   現在のメイン画面（本船：frmMain_DALTETEC／本社：frmMain_HQS）
    '   両画面のコントロールは Friend のため、名前で取得して共通に扱う
    '---------------------------------------------------------------------
    Friend Function getMainForm() As Form
        ' Ship mode (SP) returns the ship form; any other mode returns the head office form.
        If glbAppInfo.SYSMODE = SystemMode.SP Then
            Return frmMain_DALTETEC
        Else
            Return frmMain_HQS
        End If
    End Function

    Friend Function getMainCtl(ByVal p_Name As String) As Object
        ' Controls.Find searches child containers too, and the first match is returned; a name
        ' that matches no control makes the (0) index throw.
        Return getMainForm().Controls.Find(p_Name, True)(0)
    End Function

    ' ステータスバーの件数表示（stsDBSIZE）
    Friend Sub setMainStatus(ByVal p_Text As String)
        ' The status text goes to the stsDBSIZE bar of the form for the current system mode.
        If glbAppInfo.SYSMODE = SystemMode.SP Then
            frmMain_DALTETEC.stsDBSIZE.Text = p_Text
        Else
            frmMain_HQS.stsDBSIZE.Text = p_Text
        End If
    End Sub

End Module
