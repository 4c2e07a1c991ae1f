' Imports supplier quotation prices from an Excel workbook back into the order database, then
' refreshes the order screen. ImportExcelFunction_1 first calls getSuppNoandName to find which
' supplier is flagged in the active tab's grid header, and checkPartsCheckOn to confirm that at
' least one row is ticked for that supplier. It then takes the file either from a queued import
' record or from a file dialog, loads a template into a scratch FpSpread, and lets clsRequisCtrl
' fill that spread from the file. From the filled sheet it runs UPDATE statements on supplier
' currency, the order list and each order-history row, with numbers formatted by toSqlNumber.
' chkRecordEmpty, getPOCode and getPersonName are separate lookups against the same databases.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.IO
Imports FarPoint.Win
Imports FarPoint.Excel
Imports ExchangeDataAccessLib
Imports RequisLib

Partial Module mdlExcelFunction

#Region "ÉGÉNÉZÉã ÉCÉìÉ|Å[Ég"

    ''' <summary>
    ''' ÉãÅ[ÉÜ3.6.1.2(xlsm)Ç≈èoóÕÇµÇΩä≤íçèÉEê≠íçèÉÇÃÉGÉNÉZÉãÉfÅ[É^ÇÉCÉìÉ|Å[Ég.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ImportExcelFunction_1(ByVal aAutoMode As Boolean) As Byte

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim excelTemplateFullPath As String = ""

        Dim impFileFullPath As String = ""

        Dim supNo As Integer = 0
        Dim supName As String = ""

        Dim data As ExchangeDataAccessLib.OrderExchangeData = Nothing

        ' getSuppNoandName fills supName and supNo by reference; when no supplier column is
        ' flagged it returns False without a message, so this exits quietly with 0.
        If getSuppNoandName(supName, supNo) = False Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return 0
        End If

        ' É`ÉFÉbÉNÉ{ÉbÉNÉXÇ™ÉIÉìÇ…Ç»Ç¡ÇƒÇ¢ÇÈÇ©É`ÉFÉbÉN.
        If checkPartsCheckOn(supNo) = False Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return 0
        End If

        ' Auto mode looks up a queued import by the requisition number on the main form; tab index
        ' 1 maps to kind_sales and any other tab to kind_order.
        If (aAutoMode = True) Then
            data = GetOrderImportData(
                    frmMain_HQS.txtREQSNo.Text,
                    CType(IIf(frmMain_HQS.tabORDER.SelectedIndex = 1, OrderType.kind_sales, OrderType.kind_order), OrderType)
            )
            ' No queued record means nothing to import; returns 0 like the other quiet exits.
            If (IsNothing(data) = True) Then
                log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return 0
            End If
            impFileFullPath = data.FILE_PATH
        Else
            Dim initDir As String
            ' Starts the dialog in the folder last used for imports, or in My Documents when the
            ' INI value is empty.
            initDir = GetINIValue("PATH", "IMP", "")
            If initDir = "" Then
                initDir = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            End If
            With frmMain_HQS.OpenFileDialog
                .Filter = "Excel Files|*.xls"
                .InitialDirectory = initDir
                ' impFileFullPath is still "" here, so the dialog opens without a preselected file
                ' name.
                .FileName = impFileFullPath

                ' Cancel returns 1, the only path with that value; errors return 2.
                If .ShowDialog(frmMain_HQS) = Windows.Forms.DialogResult.Cancel Then
                    log.DebugFormat("[TRACE] Return {0} : {1}", 3, System.Reflection.MethodBase.GetCurrentMethod().Name)
                    Return 1
                End If

                impFileFullPath = .FileName

                ' INIÉtÉ@ÉCÉãÇ…ïœçXÇì«Ç›çûÇ›
                Call SetINIValue("PATH", "IMP", Path.GetDirectoryName(impFileFullPath), "")
            End With
        End If

        ' A queued record can carry an empty FILE_PATH, which is treated as an error.
        If impFileFullPath = "" Then
            log.DebugFormat("[TRACE] Return {0} : {1}", 4, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return 2
        End If

        ' The template name comes from OPTION_STR1; the same option is passed to setType below and
        ' compared with "ExportTemplate8.xls" when the fee column is chosen.
        excelTemplateFullPath = Application.StartupPath & "\Template\" & getOptionValue("OPTION_STR1")

        If File.Exists(excelTemplateFullPath) = False Then
            glbMSG = setIfLangText("Not exists export template Excel." & vbCrLf & " File : " & excelTemplateFullPath, "エクセルテンプレートが見つかりません。" & vbCrLf & " ファイル : " & excelTemplateFullPath)
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE _
                      , System.Windows.Forms.MessageBoxButtons.OK _
                      , System.Windows.Forms.MessageBoxIcon.Exclamation _
                      , CType(-1, System.Windows.Forms.MessageBoxDefaultButton))

            log.DebugFormat("[TRACE] Return {0} : {1}", 5, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return 0
        End If

        glbWaitMsgNo = 4
        Dim clsProgress As New clsProgress
        clsProgress.dlgProgress_Start()

        ' The form stays disabled with a wait cursor until one of the exits below restores it and
        ' ends the progress dialog.
        frmMain_HQS.Enabled = False
        frmMain_HQS.Cursor = Cursors.WaitCursor

        Dim tmpctrl As RequisLib.clsRequisCtrl
        Dim tmpspr As FarPoint.Win.Spread.FpSpread
        Dim fs As IO.FileStream = Nothing
        Dim impsheet As FarPoint.Win.Spread.SheetView

        Dim strSQL As String
        Dim rowIndex As Long
        Dim orderListId As Long

        ' Declared as Object and used late-bound, which Option Strict Off allows, so any
        ' provider's connection and command types work here.
        Dim cnn As Object
        Dim cmd As Object
        Dim partsSeq As Long
        Dim unitPrc As String
        Dim disRate As String
        Dim genuineType As Long
        Dim totalPartsAmount As Long

        tmpctrl = New RequisLib.clsRequisCtrl

        tmpspr = New FarPoint.Win.Spread.FpSpread
        tmpctrl.setType(getOptionValue("OPTION_STR1"))
        ' The stream is only needed while the template loads; it is closed right after OpenExcel
        ' on both outcomes.
        fs = New FileStream(excelTemplateFullPath, FileMode.Open, FileAccess.Read)
        ' A template that fails to load returns 2 without a message after restoring the form.
        If tmpspr.OpenExcel(fs, FarPoint.Excel.ExcelOpenFlags.NoFlagsSet) = False Then
            fs.Close()
            fs.Dispose()

            clsProgress.dlgProgress_End()
            frmMain_HQS.Cursor = Cursors.Default
            frmMain_HQS.Enabled = True
            log.DebugFormat("[TRACE] Return {0} : {1}", 6, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return 2
        End If
        fs.Close()
        fs.Dispose()

        ' Import fills the template-shaped spread from the chosen file, using the application's
        ' date format; on False a message is shown and control falls to the common exit, which
        ' returns 2.
        If tmpctrl.Import(tmpspr, impFileFullPath, glbAppOpt.strDATE_FMT) = False Then
            glbMSG = setIfLangText("An error occurred while retrieving data from Excel file.", "エクセルファイルの読み込み中にエラーが発生しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE _
                    , System.Windows.Forms.MessageBoxButtons.OK _
                    , System.Windows.Forms.MessageBoxIcon.Exclamation _
                    , CType(-1, System.Windows.Forms.MessageBoxDefaultButton))

            If (aAutoMode = True) Then
                ' data is set only in auto mode, so the failure is recorded only for a queued
                ' import.
                RegistOrderImportResult(data.ID, False)
            End If
        Else
            ' Cell indexes are zero-based; row 4, column 2 holds the order list id, which must
            ' match the order currently open (glbORDERListId).
            impsheet = tmpspr.Sheets(0)
            orderListId = impsheet.GetValue(4, 2)

            ' A mismatch writes nothing to the database and, like an Import failure, leaves
            ' through the common exit with 2.
            If glbORDERListId <> orderListId Then
                ' Ç™è∞ÇÍà·Ç§
                glbMSG = setIfLangText("Order data does not accord.", "発注データが一致しません。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE _
                                , System.Windows.Forms.MessageBoxButtons.OK _
                                , System.Windows.Forms.MessageBoxIcon.Exclamation _
                                , CType(-1, System.Windows.Forms.MessageBoxDefaultButton))
                If (aAutoMode = True) Then
                    RegistOrderImportResult(data.ID, False)
                End If
            Else
                'ïKóvÇ»í§âòåvè„èÓïÒÇÃéÊìæ
                supName = impsheet.GetValue(1, 17)

                ' supName is now cell (1,17) and becomes the SUPPLIER_CODE match below; supNo is
                ' re-read from the last two characters of cell (1,15), e.g. a code ending in "03"
                ' gives 3. A value shorter than two characters makes Substring throw before the
                ' Try.
                Dim selectCodeStr As String = impsheet.GetValue(1, 15)
                supNo = CInt(selectCodeStr.Substring(selectCodeStr.Length - 2, 2))

                ' Row 4 gives each supplier three columns: rate at 19+(n-1)*3 and currency at
                ' 20+(n-1)*3; for supplier 3 that is columns 25 and 26.
                Dim tmpCurrency As String = impsheet.GetValue(4, 20 + ((supNo - 1) * 3))
                Dim tmpCurrencyRate As String = impsheet.GetValue(4, 19 + ((supNo - 1) * 3))
                Dim arcnn As Object = Nothing
                Dim arcmd As Object = Nothing

                ' Reset so the Catch can tell whether the ship connection was opened.
                cnn = Nothing
                cmd = Nothing
                Try
                ' The supplier master is updated only when the sheet gives a supplier code, on its
                ' own short-lived connection to the common database.
                If supName <> "" Then
                    strSQL = "UPDATE SUPPLIER_Master SET "
                    ' DB_TYPE 0 quotes CURRENCY with brackets and any other type with backticks,
                    ' matching the two SQL dialects the code supports.
                    If (glbAppInfo.DB_TYPE = 0) Then
                        strSQL = strSQL & "[CURRENCY]='" & DECODE_Str2(tmpCurrency) & "',"
                    Else
                        strSQL = strSQL & "`CURRENCY`='" & DECODE_Str2(tmpCurrency) & "',"
                    End If
                    ' toSqlNumber always writes '.' as the decimal separator whatever the machine
                    ' locale, so the number is valid inside the SQL text.
                    strSQL = strSQL & "CURRENCY_RATE=" & toSqlNumber(tmpCurrencyRate) & " "
                    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SUPPLIER_CODE='" & Replace(supName, "'", "''") & "';"
                    arcnn = openDatabase(glbCNN_CMNDB)
                    setCommandObj(arcmd, arcnn, strSQL)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    arcmd.ExecuteNonQuery()
                    closeDatabase(arcnn)
                    subDispose(arcmd)
                End If

                ' One ship-database connection serves the ORDER_List update and every
                ' ORDER_History update; later setCommandObj calls pass Nothing for the connection
                ' with cmd already bound to cnn.
                cnn = openDatabase(glbCNN_SHPDB)
                setCommandObj(cmd, cnn, "")

                strSQL = "UPDATE ORDER_List SET "
                ' Marks the order as quotation-imported; the supplier's columns are named with a
                ' two-digit number, e.g. supNo 3 gives Supplier_03_Currency and Supplier_03_Rate.
                strSQL = strSQL & "ORDER_STATUS=" & OrderStatus.QUOTATION_IMPORTED & ","
                strSQL = strSQL & "Supplier_" & supNo.ToString("00") & "_Currency='" & DECODE_Str2(tmpCurrency) & "',"
                strSQL = strSQL & "Supplier_" & supNo.ToString("00") & "_Rate=" & toSqlNumber(tmpCurrencyRate) & " "

                ' The fee is written only when OPTION_FLAG8 is "1" or template 8 is used; fees sit
                ' in row 4, one column per supplier at 49+(n-1), e.g. column 51 for supplier 3.
                If (getOptionValue("OPTION_FLAG8") = "1") Or (getOptionValue("OPTION_STR1") = "ExportTemplate8.xls") Then
                    strSQL = strSQL & ",Supplier_" & supNo.ToString("00") & "_Fee=" & toSqlNumber(impsheet.GetValue(4, 49 + (supNo - 1))) & " "
                End If

                ' Filters on department 'E'; when INIT_DEPT is 0, the Replace below turns every
                ' "='E'" into "<>'E'" so all other departments match instead.
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "

                strSQL = strSQL & "AND ORDER_List_ID=" & orderListId & ";"

                If glbAppInfo.INIT_DEPT = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If

                setCommandObj(cmd, Nothing, strSQL)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                cmd.ExecuteNonQuery()

                ' Part rows start at sheet row 7, and the loop stops at the first row whose column
                ' 2 (the ORDER_History_ID) is empty, so rows after a blank one are ignored.
                rowIndex = 0
                totalPartsAmount = 0
                Do While DECODE_Str(impsheet.GetValue(7 + rowIndex, 2)) <> ""
                    partsSeq = impsheet.GetValue(7 + rowIndex, 2)
                    ' Each supplier has two columns per part row: unit price at 35+(n-1)*2 and
                    ' discount at 36+(n-1)*2, with genuine type at 56+(n-1)*2; for supplier 2
                    ' these are 37, 38 and 58.
                    unitPrc = toSqlNumber(impsheet.GetValue(7 + rowIndex, 35 + ((supNo - 1) * 2)))
                    disRate = toSqlNumber(impsheet.GetValue(7 + rowIndex, 36 + ((supNo - 1) * 2)))
                    genuineType = NULLToZERO(impsheet.GetValue(7 + rowIndex, 56 + ((supNo - 1) * 2)))

                    strSQL = "UPDATE ORDER_History SET "
                    strSQL = strSQL & "Unit_Price_" & supNo.ToString("00") & "=" & unitPrc & ","
                    strSQL = strSQL & "Discount_Rate_" & supNo.ToString("00") & "=" & disRate & ","
                    strSQL = strSQL & "GENUINE_TYPE=" & genuineType & " "
                    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "

                    strSQL = strSQL & "AND ORDER_History_ID=" & partsSeq & ";"

                    If (glbAppInfo.INIT_DEPT = 0) Then
                        strSQL = Replace(strSQL, "='E'", "<>'E'")
                    End If

                    setCommandObj(cmd, Nothing, strSQL)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    cmd.ExecuteNonQuery()

                    rowIndex = rowIndex + 1
                Loop

                ' Each UPDATE runs by itself, so an exception partway through leaves the earlier
                ' rows already updated.
                closeDatabase(cnn)
                subDispose(cmd)
                Catch ex As Exception
                    log.WarnFormat("[DB] Import failed : {0}", ex.Message)
                    If cnn IsNot Nothing Then closeDatabase(cnn)
                    If cmd IsNot Nothing Then subDispose(cmd)
                    closeDatabase(arcnn)
                    subDispose(arcmd)
                    glbMSG = setIfLangText("An error occurred while importing data.", "インポート中にエラーが発生しました。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE _
                            , System.Windows.Forms.MessageBoxButtons.OK _
                            , System.Windows.Forms.MessageBoxIcon.Exclamation _
                            , CType(-1, System.Windows.Forms.MessageBoxDefaultButton))
                    If (aAutoMode = True) Then
                        RegistOrderImportResult(data.ID, False)
                    End If
                    clsProgress.dlgProgress_End()
                    frmMain_HQS.Cursor = Cursors.Default
                    frmMain_HQS.Enabled = True
                    frmMain_HQS.Activate()
                    subDispose(tmpspr)
                    subDispose(tmpctrl)
                    log.DebugFormat("[TRACE] Return {0} : {1}", 7, System.Reflection.MethodBase.GetCurrentMethod().Name)
                    Return 2
                End Try

                ' The scratch spread and control are released before the grid is rebuilt from the
                ' updated data.
                subDispose(tmpspr)
                subDispose(tmpctrl)

                ' Rebuilds the grid on the active tab: tab 1 uses display mode 1 and list mode 2,
                ' tab 2 uses modes 2 and 3.
                Select Case frmMain_HQS.tabORDER.SelectedIndex
                    Case 1
                        Call setOrderQuotationPartsList()
                        Call setORDERDispMode(1)
                        Call setORDERPatsListMode(2)
                        Dim im As New FarPoint.Win.Spread.InputMap
                        ' Maps Enter to no action while focus is inside the quotation grid.
                        frmMain_HQS.sprORDERQuotation.GetInputMap(FarPoint.Win.Spread.InputMapMode.WhenAncestorOfFocused).Put(New FarPoint.Win.Spread.Keystroke(Keys.Return, Keys.None), FarPoint.Win.Spread.SpreadActions.None)
                    Case 2
                        Call setOrderQuotationPartsList()
                        Call setORDERDispMode(2)
                        Call setORDERPatsListMode(3)
                End Select

                ' Success is recorded only after the database writes and the screen refresh have
                ' finished.
                If (aAutoMode = True) Then
                    RegistOrderImportResult(data.ID, True)
                End If

                clsProgress.dlgProgress_End()
                frmMain_HQS.Cursor = Cursors.Default
                frmMain_HQS.Enabled = True
                frmMain_HQS.Activate()

                glbMSG = setIfLangText("Data import has been completed.", "インポートは正常に終了しました。")
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE _
                        , System.Windows.Forms.MessageBoxButtons.OK _
                        , System.Windows.Forms.MessageBoxIcon.None _
                        , CType(-1, System.Windows.Forms.MessageBoxDefaultButton))

                log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
                ' Success returns 0, the same value as the quiet early exits, so callers cannot
                ' tell them apart by the result.
                Return 0
            End If
        End If

        ' Common exit for an Import failure or an order id mismatch; both return 2 after the form
        ' is restored.
        clsProgress.dlgProgress_End()
        frmMain_HQS.Cursor = Cursors.Default
        frmMain_HQS.Enabled = True
        frmMain_HQS.Activate()

        subDispose(tmpspr)
        subDispose(tmpctrl)

        log.DebugFormat("[TRACE] Return {0} : {1}", 7, System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return 2
    End Function

    '''
    ''' <summary>
    ''' ïïïiÇ™ë∂ç›ÇµÇ»Ç¢ílÇÃÉ`ÉFÉbÉNÉçÉWÉbÉNÇ™ï°êîâÔèäÇ≈égÇ¡ÇƒÇÈÇÃÇ≈meth()Ç…ånÇ≈É`ÉFÉbÉNÇ∑ÇÈ.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function chkRecordEmpty() As Boolean
        ' Returns True when no ORDER_List row exists for the open order under the same department
        ' filter, False when the count is above zero.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSQL As String
        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim rtn As Boolean = True

        strSQL = "SELECT Count(*) FROM ORDER_list "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND ORDER_List_ID=" & glbORDERListId
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        cnn = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmd, cnn, strSQL)
        If cmd.ExecuteScalar() > 0 Then
            rtn = False
        End If
        closeDatabase(cnn)
        subDispose(cmd)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return rtn
    End Function

    ''' <summary>
    ''' When p_dt is Nothing, PO_Master for the company is loaded into it, so a caller that keeps
    ''' passing the same table queries only once. The rows are scanned for the matching
    ''' po_master_id, and po_code is converted to Long through the return type; 0 means no match.
    ''' </summary>
    Public Function getPOCode(ByVal p_ID As Long, ByRef p_dt As DataTable) As Long
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cnn As Object
        Dim cmd As Object
        Dim da As Object
        Dim rcnt As Integer
        Dim i As Integer
        Dim strSQL As String
        If p_dt Is Nothing Then
            cnn = Nothing
            cmd = Nothing
            da = Nothing
            strSQL = ""

            cnn = openDatabase(glbCNN_CMNDB)
            strSQL = "SELECT * FROM PO_Master WHERE COMPANY_ID=" & glbCompanyID
            setCommandObj(cmd, cnn, strSQL)
            da = setDataAdapter(cmd, p_dt)
            closeDatabase(cnn)
            subDispose(da)
            subDispose(cmd)
        End If
        rcnt = p_dt.Rows.Count - 1
        For i = 0 To rcnt
            If p_dt.Rows(i)("po_master_id") = p_ID Then
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return DECODE_Str(p_dt.Rows(i)("po_code"))
            End If
        Next

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return 0
    End Function

    ''' <summary>
    ''' Returns USER_NAME from the first matching M_PERSON row, or "" when there is none.
    ''' </summary>
    Public Function getPersonName(ByVal p_ID As Long) As String
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cnn As Object
        Dim cmd As Object
        Dim da As Object
        Dim dt As New DataTable()
        Dim strSQL As String
        Dim PersonName As String
        strSQL = ""
        PersonName = ""
        strSQL = "SELECT USER_NAME FROM M_PERSON WHERE COMPANY_ID= " & glbCompanyID & " AND  person_id=" & p_ID
        cnn = openDatabase(glbCNN_CMNDB)
        setCommandObj(cmd, cnn, strSQL)
        da = setDataAdapter(cmd, dt)
        If dt.Rows.Count > 0 Then
            PersonName = CStr(dt.Rows(0).Item("USER_NAME"))
        End If
        closeDatabase(cnn)
        subDispose(dt)
        subDispose(da)
        subDispose(cmd)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return PersonName
    End Function

    ''' <summary>
    ''' Parses and formats with the invariant culture, so "1234.5" stays "1234.5", while "12,5"
    ''' parses as 125 because the comma counts as a group separator.
    ''' </summary>
    Private Function toSqlNumber(ByVal p_value As Object) As String
        Dim num As Decimal = Convert.ToDecimal(NULLToZERO(p_value), System.Globalization.CultureInfo.InvariantCulture)
        Return num.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function


#End Region

#Region "EXCELÉCÉìÉ|Å[Égä÷êî"

    ''''''''''''''''''''''''''''''''''''''''''''''
    ''ã@îOå˚ OrderêÊë⁄âÔäÓñ{èÓïÒÇÃïKê{íÜÇÃïKê{Ç∆ÇÕÇ›ÇÁÇ≥ÇÍÇ»Ç¢í∑âÔÇ‹ÇΩÇÕê≈ëÄçÏ
    ''''''''''''''''
    Private Function getSuppNoandName(ByRef p_supName As String, ByRef p_supNo As Integer) As Boolean
        ' Scans up to ten header pairs in the active tab's grid: the flag sits at column 10+2i and
        ' the supplier at 11+2i, and the first flag equal to 1 wins, e.g. i=2 gives columns 14 and
        ' 15 and supplier number 3. Only tabs 1 and 2 assign a grid.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim spr As FarPoint.Win.Spread.FpSpread = Nothing
        Select Case frmMain_HQS.tabORDER.SelectedIndex
            Case 1
                spr = frmMain_HQS.sprORDERQuotation
            Case 2
                spr = frmMain_HQS.sprORDEROrder
        End Select

        p_supNo = 0
        For i As Integer = 0 To 9
            ' With Option Strict Off the header text is compared with 1 as a number.
            If spr.Sheets(0).ColumnHeader.Cells(0, 10 + (i * 2)).Text = 1 Then
                p_supNo = i + 1
                p_supName = DECODE_Str(spr.Sheets(0).ColumnHeader.Cells(0, 11 + (i * 2)).Text)

                ' The header cell's Value holds the SUPPLIER_ID used to look up the code; the
                ' displayed text is only a fallback.
                Dim tmpSupNo As String = spr.Sheets(0).ColumnHeader.Cells(0, 11 + (i * 2)).Value.ToString()


                Dim strSQL As String = "SELECT SUPPLIER_Code FROM SUPPLIER_Master WHERE COMPANY_ID=" & glbCompanyID & " AND SUPPLIER_ID=" & tmpSupNo & ";"
                Dim cmd As Object = Nothing
                Dim cnn As Object = openDatabase(glbCNN_CMNDB)
                setCommandObj(cmd, cnn, strSQL)
                ' ExecuteScalar returns Nothing when no supplier row matches, and the header text
                ' is then kept as the name.
                Dim val As Object = cmd.ExecuteScalar()
                If (val IsNot Nothing) Then
                    p_supName = CStr(val)
                End If
                subDispose(cmd)
                closeDatabase(cnn)

                Exit For
            End If
        Next

        If p_supNo = 0 Then
            getSuppNoandName = False
            Exit Function
        End If

        ' An empty name or one starting with "--" counts as no supplier chosen; only this case
        ' shows a message.
        If Left(p_supName, 2) = "--" Or p_supName = "" Then
            glbMSG = setIfLangText("No supplier is selected.", "業者が選択されていません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE _
                                    , System.Windows.Forms.MessageBoxButtons.OK _
                                    , System.Windows.Forms.MessageBoxIcon.Exclamation _
                                    , CType(-1, System.Windows.Forms.MessageBoxDefaultButton))
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function

    ''' <summary>
    ''' Returns True as soon as any row has the supplier's check column (10+(n-1)*2, e.g. column 10
    ''' for supplier 1) set. The loop stops at RowCount - 2, so the last row is never checked.
    ''' </summary>
    Private Function checkPartsCheckOn(ByVal p_supNo As Integer) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim spr As FarPoint.Win.Spread.FpSpread = Nothing
        Dim i As Integer
        Select Case frmMain_HQS.tabORDER.SelectedIndex
            Case 1
                spr = frmMain_HQS.sprORDERQuotation
            Case 2
                spr = frmMain_HQS.sprORDEROrder
        End Select
        For i = 0 To spr.Sheets(0).RowCount - 2
            If CType(spr.Sheets(0).Cells(i, 10 + ((p_supNo - 1) * 2)).Value, Boolean) = True Then
                log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return True
            End If
        Next

        ' When nothing is ticked, shows a "no data to export" message and returns False, which
        ' makes the import exit with 0.
        glbMSG = setIfLangText("There is no data to be exported.", "エクスポートするデータがありません。")
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE _
                , System.Windows.Forms.MessageBoxButtons.OK _
                , System.Windows.Forms.MessageBoxIcon.Exclamation _
                , CType(-1, System.Windows.Forms.MessageBoxDefaultButton))
        log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return False

    End Function

#End Region
End Module
