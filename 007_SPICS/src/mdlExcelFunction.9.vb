Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Excel
Imports FarPoint.Win
Imports log4net

Partial Module mdlExcelFunction

#Region "在庫数CSV出力"
    ''' <summary>
    ''' 在庫数CSV出力
    ''' </summary>
    ''' <returns>0=Success,1=Cancel,2=Error</returns>
    ''' <remarks></remarks>
    Public Function CSVDataTransfer_AnnualRep() As Integer

        ' Reads the on-hand quantity of each active part for the current company and ship, asks
        ' the user where to save, and writes one CSV row per part. Each early exit closes the
        ' reader and connection and disposes the reader and command itself before returning.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim objCmd As Object = Nothing
        Dim objReader As Object = Nothing

        Dim SQLtxt As String
        Dim objCNN As Object = Nothing

        Dim strLine As String
        Dim intFFN As Long

        '船名・造船所名
        Dim strSHIP_NAME As String
        Dim strSHIP_CODE As String
        '年度・検収日
        Dim strFYear As String
        Dim strKensyu As Date

        'ファイルに必要な項目
        Dim strSO_NO_ANK As String
        Dim strEquipcode As String

        'ＤＢオープン
        objCNN = openDatabase(glbCNN_SHPDB)

        SQLtxt = "SELECT Equip_Code, Budget_Code, ONHND "
        SQLtxt = SQLtxt & "FROM PARTS_Master "
        SQLtxt = SQLtxt & "WHERE COMPANY_ID=" & glbCompanyID & " And SHIP_ID=" & glbAppInfo.SHIP_ID & " And DEPT_CODE='E' "
        ' Rows flagged 'D' are skipped, but rows with a NULL flag are kept explicitly, because a
        ' SQL comparison against NULL is never true.
        SQLtxt = SQLtxt & "AND (Parts_Master.APPLICATION_FLAG<>'D' Or Parts_Master.APPLICATION_FLAG Is NULL);"

        If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
            ' The department filter is inverted by text replacement, so other departments get
            ' every part not in department E. This relies on "='E'" appearing only once in the
            ' query.
            SQLtxt = Replace(SQLtxt, "='E'", "<>'E'")
        End If

        Call setCommandObj(objCmd, objCNN, SQLtxt)
        objReader = setDataReader(objCmd)

        ' With no matching parts, the method stops before any dialog is shown or file is created.
        If Not objReader.HasRows Then
            Call closeDataReader(objReader)
            Call closeDatabase(objCNN)

            Call subDispose(objReader)
            Call subDispose(objCmd)

            glbMSG = setIfLangText("There is no parts data.", "パーツデータがありません。")

            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return 2

        Else
            'ファイルストリームの取得
            intFFN = FreeFile()

            '船名・造船所コード
            strSHIP_NAME = frmMain_DALTETEC.sprSHIP.Sheets(0).Cells(frmMain_DALTETEC.sprSHIP.Sheets(0).ActiveRowIndex, 1).Value
            ' Name and code both come from the row currently selected in the ship grid, columns 1
            ' and 2.
            strSHIP_CODE = frmMain_DALTETEC.sprSHIP.Sheets(0).Cells(frmMain_DALTETEC.sprSHIP.Sheets(0).ActiveRowIndex, 2).Value
            strFYear = getFiscalYear(Date.Now)
            strKensyu = Date.Now

            Dim frm As New SaveFileDialog
            frm.Filter = "CSV Files|*.csv"
            frm.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            frm.AddExtension = True
            ' The suggested name ends with a 14-digit timestamp to the second, so repeated exports
            ' do not suggest the same file.
            frm.FileName = "SPICS ROB " & filterFileName(strSHIP_NAME) & "_" & strKensyu.ToString("yyyyMMddHHmmss")
            'ダイアログを表示する
            If frm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                'キャンセルされたとき
                Call closeDataReader(objReader)
                Call closeDatabase(objCNN)

                Call subDispose(objReader)
                Call subDispose(objCmd)
                Return 1
            End If

            ' Output mode creates the file or overwrites an existing one. If it cannot be opened,
            ' the user is warned, everything is released, and the method returns 2.
            Try
                'ファイルをオープンする
                FileOpen(intFFN, frm.FileName, OpenMode.Output)

            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

                glbMSG = setIfLangText("The file is opened or exists in the state that cannot be used.", "ファイルは既に開かれているか使用不可となっています。")

                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Call closeDataReader(objReader)
                Call closeDatabase(objCNN)

                Call subDispose(objReader)
                Call subDispose(objCmd)

                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return 2

            End Try

            ' The converted ship code fills the first column (warehouse code) of every data row,
            ' cut to 10 characters when the row is built.
            strSO_NO_ANK = filterToANK(strSHIP_CODE)
            strEquipcode = ""

            ' The header names three columns: warehouse code, product code and actual quantity.
            ' Each data row below writes values in the same order.
            strLine = "倉庫コード"
            strLine = strLine & ","
            strLine = strLine & "商品コード"
            strLine = strLine & ","
            strLine = strLine & "実数"

            PrintLine(intFFN, strLine)

            Do While objReader.Read
                GetEquipCode(DECODE_Str(objReader("Equip_Code")), strEquipcode)

                ' Parts whose equipment code starts with 999 are left out of the file.
                If strEquipcode.Substring(0, 3) <> "999" Then

                    strLine = truncateStr(strSO_NO_ANK, 10) & ","
                    ' Commas inside the budget code are handled by replaceComma so they cannot
                    ' shift the columns.
                    strLine = strLine & replaceComma(DECODE_Str(objReader("Budget_Code"))) & ","
                    ' A NULL on-hand value goes through NULLToZERO.
                    strLine = strLine & NULLToZERO(objReader("ONHND"))

                    PrintLine(intFFN, strLine)

                End If

            Loop

            Call closeDataReader(objReader)

            ' The file is closed only after every row is written, since PrintLine writes through
            ' the same file number.
            FileClose(intFFN)

        End If

        ' The connection is closed only after the reader on the success path.
        Call closeDatabase(objCNN)

        Call subDispose(objReader)
        Call subDispose(objCmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return 0

    End Function
#End Region

End Module
