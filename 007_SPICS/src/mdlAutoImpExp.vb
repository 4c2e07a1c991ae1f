' Connects the application to a mail exchange store, whose folder path is read from the INI key
' SENDRECV in section DB, through ExchangeDataAccessor. The module checks for incoming import
' data, writes export metadata, sends exports, records import results and reports the status of
' supplier order exchanges. Every method that touches the store creates its own accessor and calls
' Initialize with the mail folder path before any other call on it. Most of the mail-linked
' methods act only while glbAutoImpFlg or glbAutoExpFlg is set, and otherwise return a neutral
' success value. On the export side, ExportNotice sends a zip and, only on success,
' AssociateImpExpHistory writes the exchange ID into the newest non-imported ImpExp_History row;
' GetDataStatus later reads the send status for a row.
Imports System.IO
Imports SPICS.RequisLib.Const
Imports ExchangeDataAccessLib.Formats
Imports ShipsRequisLib.Common.Const.POPUP_MSG

Module mdlAutoImpExp

    ''' <summary>
    ''' A single logger is shared by every method here, and it writes BEGIN/END trace lines plus
    ''' error details; early returns log a numbered "Return" trace instead of END.
    ''' </summary>
    Private ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Read once when the module is first used, with an empty string when the key is absent. It is
    ''' also the prefix that turns a record's relative FILE_PATH into a full path in getNewestInfo
    ''' and GetOrderImportData.
    ''' </summary>
    Private m_MailDB As String = GetINIValue("DB", "SENDRECV", "")
#Region "メール連携処理"

    ''' <summary>
    ''' 受信設定完了確認処理
    ''' </summary>
    ''' <param name="aFlg"></param>
    ''' <param name="aImpExp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function chkServerInfo(ByVal aFlg As Boolean, _
                         ByVal aImpExp As Short) As Boolean
        ' Returns True without touching the store when aFlg is False, so the server check runs
        ' only when the caller asks for it.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        If aFlg = True Then
            Dim dao As New ExchangeDataAccessLib.ExchangeDataAccessor

            Dim server As ExchangeDataAccessLib.MailServerInfo
            dao.Initialize(m_MailDB)
            ' Server settings are looked up under key 1; a Nothing result means they are not
            ' configured, and the user gets a warning box before False is returned.
            server = dao.LoadMailServerInfo(1)
            If server Is Nothing Then
                log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", "Mail server settings are not set.")
                glbMSG = setIfLangText("Mail server settings are not set.", "Mailサーバの設定がされていません。")
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return False
            End If
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function

    ''' <summary>
    ''' Returns True when auto import is off, or when pending data exists and the user answers Yes.
    ''' It returns False when the user answers No, when nothing is pending (after an informational
    ''' box) or on any exception (after a system error box).
    ''' </summary>
    Public Function checkImportData() As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        If glbAutoImpFlg Then
            Dim dao As New ExchangeDataAccessLib.ExchangeDataAccessor
            Dim lst As List(Of ExchangeDataAccessLib.ExchangeData)
            Dim from As String = ""
            Dim fromJp As String = ""
            ' The sender label shown to the user comes from the system mode; any other mode leaves
            ' both labels empty.
            If glbAppInfo.SYSMODE = SystemMode.HQ Then
                from = "[Headquarters System]"
                fromJp = "[本社システム]"
            ElseIf glbAppInfo.SYSMODE = SystemMode.SP Then
                from = "[Shipboard System]"
                fromJp = "[本船システム]"
            End If
            Try
                'データの受信確認
                dao.Initialize(m_MailDB)
                ' Pending data is looked up for this installation's own ship code, with department
                ' "D" when INIT_DEPT is Dept_D and "E" for every other department.
                lst = dao.GetSpicsImportData(glbCompanyCODE, glbAppInfo.SHIP_CODE, IIf(glbAppInfo.INIT_DEPT = DepartCode.Dept_D, "D", "E"))
                glbMSG = ""
                ' A Nothing list would make Count throw, which the Catch below turns into a system
                ' error box and False.
                If lst.Count > 0 Then
                    'データあり
                    glbMSG = setIfLangText("Data has arrived from " & from & "." & vbCrLf & " Do you want to import it?", _
                                           fromJp & "よりデータが届いています。" & vbCrLf & "インポートを実施しますか?")
                    log.WarnFormat("[MESSAGE] {0}", glbMSG)
                    If gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton)) = System.Windows.Forms.DialogResult.Yes Then
                        log.WarnFormat("[UI] Click Yes")
                    Else
                        log.WarnFormat("[UI] Click No")
                        Return False
                    End If
                Else
                    'データなし
                    glbMSG = setIfLangText("No data has been received from " & from & ".", fromJp & "よりデータが届いていません。")
                    log.WarnFormat("[MESSAGE] {0}", glbMSG)
                    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton))

                    Return False
                End If
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                glbMSG = setIfLangText("System Error." & vbCrLf & ex.Message, "システムエラー" & vbCrLf & ex.Message)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton))

                Return False
            End Try
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function

    ''' <summary>
    ''' Silent variant of checkImportData for an explicit ship code: True when auto import is off or
    ''' at least one record is pending, False when none is pending. An exception still shows a
    ''' system error box and returns False.
    ''' </summary>
    Public Function checkImportDataNoMsg(ByVal aShipCode As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        If glbAutoImpFlg Then
            Dim dao As New ExchangeDataAccessLib.ExchangeDataAccessor
            Dim lst As List(Of ExchangeDataAccessLib.ExchangeData)
            Try
                'データの受信確認
                dao.Initialize(m_MailDB)
                lst = dao.GetSpicsImportData(glbCompanyCODE, aShipCode, IIf(glbAppInfo.INIT_DEPT = DepartCode.Dept_D, "D", "E"))
                If lst.Count <= 0 Then
                    log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                    Return False
                End If
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                glbMSG = setIfLangText("System Error." & vbCrLf & ex.Message, "システムエラー" & vbCrLf & ex.Message)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton))

                log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return False
            End Try
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function

    ''' <summary>
    ''' Returns the full path of the first pending file and sets aTargeID to that record's ID. It
    ''' returns an empty string, leaving aTargeID unchanged, when auto import is off, nothing is
    ''' pending or an exception occurs.
    ''' </summary>
    Public Function getNewestInfo(ByVal aShipCode As String, _
                                  ByVal aDeptCode As String, _
                                  ByRef aTargeID As String) As String

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim datfile As String = ""

        If glbAutoImpFlg Then
            Dim dao As New ExchangeDataAccessLib.ExchangeDataAccessor
            Dim lst As List(Of ExchangeDataAccessLib.ExchangeData) = Nothing
            Try
                dao.Initialize(m_MailDB)
                ' Unlike the other lookups, the department comes from aDeptCode and not from
                ' INIT_DEPT.
                lst = dao.GetSpicsImportData(glbCompanyCODE, aShipCode, IIf(aDeptCode = DepartCode.Dept_D, "D", "E"))
                If lst.Count <= 0 Then
                    log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                    Return datfile
                End If
                ' The first element, in the order GetSpicsImportData returns, is taken. For
                ' example, a mail folder "C:\Mail" with FILE_PATH "in\a.zip" gives
                ' "C:\Mail\in\a.zip".
                datfile = m_MailDB & "\" & lst(0).FILE_PATH
                aTargeID = lst(0).ID
                ' Clearing the list after the fields are read does not affect datfile or aTargeID,
                ' because both already hold their own string values.
                lst.Clear()
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                glbMSG = setIfLangText("System Error." & vbCrLf & ex.Message, "システムエラー" & vbCrLf & ex.Message)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton))

            End Try
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return datfile
    End Function

    ''' <summary>
    ''' True when auto import is off or a file named export.info sits directly in aTempPath. False
    ''' when the file is absent, or when the folder cannot be read, in which case the resulting
    ''' exception also shows a system error box.
    ''' </summary>
    Public Function chkExportInfo(ByVal aTempPath As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        If glbAutoImpFlg Then
            Try
                If (My.Computer.FileSystem.GetDirectoryInfo(aTempPath)).GetFiles("export.info").Length = 0 Then
                    log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                    Return False
                End If
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                glbMSG = setIfLangText("System Error." & vbCrLf & ex.Message, "システムエラー" & vbCrLf & ex.Message)
                gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Question, CType(-1, MessageBoxDefaultButton))

                log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return False
            End Try
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True
    End Function
#End Region

#Region "インポートデータ・エクスポートデータ登録"
    ''' <summary>
    ''' Builds one export record and appends it as indented JSON to Export\export.info under
    ''' glbINIPATH, then returns the record's new ID. It runs whatever the auto flags say.
    ''' </summary>
    Public Function SetExportInfo(ByVal aExecureDate As Date, _
                                  ByVal aExpFrom As DateTime, _
                                  ByVal aExpTo As DateTime) As String
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim receiver As String = ""

        Dim data As New ExchangeDataAccessLib.ExchangeData
        ' Direction and receiver follow the system mode; any other mode leaves the receiver empty
        ' and DIRECTION at its default.
        If glbAppInfo.SYSMODE = SystemMode.HQ Then
            receiver = "DALTETEC"
            data.DIRECTION = ExchangeDataAccessLib.DataDirection.HQS_To_DALTETEC
        ElseIf glbAppInfo.SYSMODE = SystemMode.SP Then
            receiver = "HQS"
            data.DIRECTION = ExchangeDataAccessLib.DataDirection.DALTETEC_To_HQS
        End If
        ' Example ID: "<guid>_<company>_<ship>_DALTETEC". The last part is the receiving side, DALTETEC in
        ' HQ mode, matching HQS_To_DALTETEC.
        data.ID = Guid.NewGuid().ToString() & "_" & glbCompanyCODE & "_" & glbAppInfo.SHIP_CODE & "_" & receiver
        data.COMPANY_CODE = glbCompanyCODE
        data.SHIP_CODE = glbAppInfo.SHIP_CODE
        data.DEPT_CODE = IIf(glbAppInfo.INIT_DEPT = DepartCode.Dept_D, "D", "E")
        ' Comparing with Nothing compares with the default DateTime, so a date left at its default
        ' leaves FROM_DATE or TO_DATE unset.
        If aExpFrom <> Nothing Then data.FROM_DATE = Format(aExpFrom, "yyyy/MM/dd")
        If aExpTo <> Nothing Then data.TO_DATE = Format(aExpTo, "yyyy/MM/dd")
        data.SYSTEM_NO = 2  'SPICS
        ' The execute date keeps seconds, while the range dates above keep only the day.
        data.EXECUTE_DATE = Format(aExecureDate, "yyyy/MM/dd HH:mm:ss")
        ' The writer opens in append mode, so repeated calls add one JSON object after another to
        ' the same file; nothing here clears it.
        Using sw As New System.IO.StreamWriter(glbINIPATH & "\Export\export.info", True)
            sw.WriteLine(Newtonsoft.Json.JsonConvert.SerializeObject(data, Newtonsoft.Json.Formatting.Indented))
        End Using

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return data.ID
    End Function

    ''' <summary>
    ''' Any status other than Imported is recorded as a failed import. Returns the accessor's
    ''' result, False on an exception (logged only, with no message box), and True without recording
    ''' anything when auto import is off.
    ''' </summary>
    Public Function RegistImportResult(ByVal aID As String, _
                                       ByVal aStatus As ExchangeDataAccessLib.DataStatus) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        If glbAutoImpFlg Then
            Dim dao As New ExchangeDataAccessLib.ExchangeDataAccessor
            Dim ret As Boolean = False
            Try
                dao.Initialize(m_MailDB)
                If aStatus = ExchangeDataAccessLib.DataStatus.Imported Then
                    ret = dao.RegistImportResult(aID, True)
                Else
                    ret = dao.RegistImportResult(aID, False)
                End If
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return ret
            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
                log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return False
            End Try

        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return True

    End Function

    ''' <summary>
    ''' Maps an exchange ID to a display status: "Export", "Sent", "Retry", "Error" or "". When the
    ''' store reports Sent, the history row aSerial also gets SendID set to the literal 'Sent'.
    ''' </summary>
    Public Function GetDataStatus(ByVal aID As String, ByVal aSerial As Long) As String
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cmnDB As Object = Nothing
        Dim cmnCmd As Object = Nothing
        Dim cmnRd As Object = Nothing

        Dim strSQL As String
        Dim ret As String = ""

        ' In Visual Basic, a Nothing string equals "", so a missing ID also yields an empty
        ' status.
        If IsDBNull(aID) OrElse aID = "" Then
            ret = ""
            Return ret

        ElseIf aID = "Sent" Then
            'HQのIDはNothingで登録する
            ret = "Sent"
            Return ret
        End If
        ' This lookup is gated by the export flag, not the import flag; when it is off, the result
        ' stays "".
        If glbAutoExpFlg Then
            Dim dao As New ExchangeDataAccessLib.ExchangeDataAccessor
            Try
                dao.Initialize(m_MailDB)
                Dim data As ExchangeDataAccessLib.ExchangeData
                data = dao.GetData(aID)
                If Not data Is Nothing Then
                    ' Statuses not listed here, and a missing record, leave the result as "".
                    Select Case data.STATUS
                        Case ExchangeDataAccessLib.DataStatus.Init
                            ret = "Export"
                        Case ExchangeDataAccessLib.DataStatus.Sent
                            ret = "Sent"
                        Case ExchangeDataAccessLib.DataStatus.Retry
                            ret = "Retry"
                        Case ExchangeDataAccessLib.DataStatus.Err0
                            ret = "Error"
                    End Select
                End If

                ' The history database is opened only when the record has been sent; the other
                ' statuses do not touch ImpExp_History.
                If ret = "Sent" Then
                    cmnDB = openDatabase(glbCNN_SHPDB)
                    setCommandObj(cmnCmd, cmnDB, "")
                    '履歴テーブルは生成済み
                    '登録済み明細分の履歴テーブルを更新
                    strSQL = "UPDATE ImpExp_History SET SendID='Sent' "
                    ' aSerial is numeric, so it is concatenated without quotes.
                    strSQL &= "WHERE ImpExp_ID=" & aSerial & ";"
                    If glbAppInfo.INIT_DEPT = CommonConst.DepartCode.Dept_D Then
                        strSQL = Replace(strSQL, "='E'", "<>'E'")
                    End If
                    setCommandObj(cmnCmd, Nothing, strSQL)
                    log.InfoFormat("[DB] {0}", strSQL)
                    cmnCmd.ExecuteNonQuery()
                End If

            Catch ex As Exception
                log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
                log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)

            Finally
                subDispose(cmnRd)
                closeDatabase(cmnDB)
                subDispose(cmnCmd)
            End Try
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return ret
    End Function

    ''' <summary>
    ''' Writes aID into SendID of the newest history row for this company and ship that is not an
    ''' import. The department filter is DEPT_CODE='E', which becomes DEPT_CODE&lt;&gt;'E' when
    ''' INIT_DEPT is Dept_D.
    ''' </summary>
    Public Sub AssociateImpExpHistory(ByVal aID As String)
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cmnDB As Object = Nothing
        Dim cmnCmd As Object = Nothing
        Dim cmnRd As Object = Nothing

        Dim strSQL As String
        Dim ret As String = ""
        ' Opening the database sits outside the Try, so a connection failure goes up to the caller
        ' instead of being logged here.
        cmnDB = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmnCmd, cmnDB, "")
        Try
            '履歴テーブルは生成済み
            '登録済み明細分の履歴テーブルを更新

            strSQL = "SELECT Max(ImpExp_ID) As MS FROM ImpExp_History "
            strSQL &= "WHERE DEPT_CODE='E' AND COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND Import=False;"
            If glbAppInfo.INIT_DEPT = CommonConst.DepartCode.Dept_D Then
                ' The Replace turns "DEPT_CODE='E'" into "DEPT_CODE<>'E'", so the D department
                ' covers every code other than E.
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            setCommandObj(cmnCmd, Nothing, strSQL)

            cmnRd = setDataReader(cmnCmd)
            If cmnRd.Read Then
                ret = DECODE_Str(cmnRd.Item("MS"))
            End If
            ' The reader is closed before the same command object is reused for the UPDATE.
            closeDataReader(cmnRd)
            '履歴テーブルは生成済み
            '登録済み明細分の履歴テーブルを更新
            strSQL = "UPDATE ImpExp_History SET SendID='" & Replace(aID, "'", "''") & "' "
            strSQL &= "WHERE ImpExp_ID=" & ret & ";"
            If glbAppInfo.INIT_DEPT = CommonConst.DepartCode.Dept_D Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            setCommandObj(cmnCmd, Nothing, strSQL)
            log.InfoFormat("[DB] {0}", strSQL)
            cmnCmd.ExecuteNonQuery()

        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] An exception occurred but passed.")
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
        Finally
            subDispose(cmnRd)
            closeDatabase(cmnDB)
            subDispose(cmnCmd)
        End Try
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub


#End Region


#Region "実行処理"

    ''' <summary>
    ''' Sends aTargetZip with the export call for the given mode, empties aAutoExpFolder, and then
    ''' either throws or links the history row with aTargetID.
    ''' </summary>
    Public Sub ExportNotice(ByVal aTargetZip As String, ByVal aTargetID As String, ByVal aAutoExpFolder As String, ByVal aSystemMode As Byte)
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dao As New ExchangeDataAccessLib.ExchangeDataAccessor
        Dim ret As Boolean = False
        ' The mail folder path is read again from the INI here, not taken from m_MailDB.
        Dim mailDB As String = GetINIValue("DB", "SENDRECV", "")
        dao.Initialize(mailDB)
        ' A mode other than HQ or SP calls no export, leaves ret False, and so ends in the
        ' exception below.
        Select Case aSystemMode
            Case CommonConst.SystemMode.HQ
                'Aデータ送信処理
                ret = dao.ExportToHQS(aTargetZip)
            Case CommonConst.SystemMode.SP
                'Bデータ送信処理
                ret = dao.ExportToDALTETEC(aTargetZip)
        End Select
        ' The folder is emptied before the result is checked, so its files are removed even when
        ' sending failed.
        subDeleteFile(aAutoExpFolder, "*.*")
        If ret = False Then
            '送信処理失敗
            Throw New Exception("ExportToXXX is false.")
        Else
            AssociateImpExpHistory(aTargetID)
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

#End Region

#Region "発注・仕入メール連携"

    ''' <summary>
    ''' Declares no return type, so callers receive the message string as Object. aDataStatus is set
    ''' only when a record exists; otherwise the caller's value is kept.
    ''' </summary>
    Public Function GetOrderImportExportStatus(ByVal aRequisitionNo As String, ByVal aOrderType As ExchangeDataAccessLib.OrderType, ByVal aDataDirection As ExchangeDataAccessLib.DataDirection, ByRef aDataStatus As ExchangeDataAccessLib.DataStatus)
        '【データディレクション】
        'HQS_To_DALTETEC = 1,     //本社から本船に出力するデータ
        'DALTETEC_To_HQS = 2,     //本船から本社に出力するデータ
        'Supplier_To_HQS = 3,       //在庫処理後に、仕入先から本社に渡すデータ
        'HQS_To_Supplier = 4,       //在庫処理後に、本社から仕入先に発注するデータ
        'Supplier_To_DALTETEC = 5,       //本船入荷後に、仕入先から本船に渡すデータ
        'DALTETEC_To_Supplier = 6        //本船出庫後に、本船から仕入先に発注するデータ
        'データ直接監視する(メールDB参照)
        Dim retMsg As String = "Not exported."
        ' DALTETEC_To_Supplier is treated as the import side, so its default message differs from
        ' that of the export directions.
        If aDataDirection = ExchangeDataAccessLib.DataDirection.DALTETEC_To_Supplier Then
            retMsg = "No data to import."
        End If

        Dim dao As New ExchangeDataAccessLib.ExchangeDataAccessor
        dao.Initialize(m_MailDB)
        ' データ取得
        Dim data As ExchangeDataAccessLib.OrderExchangeData
        data = dao.GetDataFromSuppliers(glbCompanyCODE, glbAppInfo.SHIP_CODE, IIf(glbAppInfo.INIT_DEPT = DepartCode.Dept_D, "D", "E"), aRequisitionNo, aOrderType, aDataDirection)
        ' 出力データあり
        If IsNothing(data) = False Then
            Dim processDate = data.PROCESS_DATE.ToString()
            aDataStatus = data.STATUS
            ' For example, an import-side record with status Imported gives "Already imported.",
            ' while an export-side record with status Retry gives "Resending.".
            If aDataDirection = ExchangeDataAccessLib.DataDirection.DALTETEC_To_Supplier Then
                Select Case data.STATUS
                    Case ExchangeDataAccessLib.DataStatus.Ready
                        retMsg = "Ready for import." ' 取り込む準備ができています.
                    Case ExchangeDataAccessLib.DataStatus.Imported
                        retMsg = "Already imported." ' 取り込み済みです.
                    Case ExchangeDataAccessLib.DataStatus.Failure
                        retMsg = "Import failure." ' 取り込み失敗しています.
                    Case Else
                        retMsg = "error."
                End Select
            Else
                Select Case data.STATUS
                    Case ExchangeDataAccessLib.DataStatus.Init
                        retMsg = "Unsent export data." '未送信エクスポートデータ.
                    Case ExchangeDataAccessLib.DataStatus.Sent
                        retMsg = "Already sent." '送信済み
                    Case ExchangeDataAccessLib.DataStatus.Err0
                        retMsg = "Send failure." '送信失敗しています.
                    Case ExchangeDataAccessLib.DataStatus.Retry
                        retMsg = "Resending." '再送信しています.
                    Case Else
                        retMsg = "error."
                End Select
            End If
        End If

        Return retMsg

    End Function
    ''' <summary>
    ''' 発注情報エクスポート
    ''' </summary>
    ''' <param name="aFilePath"></param>
    ''' <param name="aOrderType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExportOrderData(ByVal aFilePath As String, ByVal aOrderType As ExchangeDataAccessLib.OrderType, ByVal aTemplateId As Integer) As Boolean
        ' メール送信API起動

        Dim ret As Boolean = False
        ' Like ExportNotice, this method reads the mail folder path fresh from the INI.
        Dim dao As New ExchangeDataAccessLib.ExchangeDataAccessor
        Dim mailDB As String = GetINIValue("DB", "SENDRECV", "")
        dao.Initialize(mailDB)
        Dim deptCode As String = "E"
        If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
            deptCode = "D"
        End If
        Dim toAddress As New List(Of String)
        Dim ccAddress As New List(Of String)
        Dim template As ExchangeDataAccessLib.OrderMailTemplate = Nothing
        ' The first template whose ID equals aTemplateId is used; with no match, nothing is sent
        ' and False is returned.
        Dim templates As List(Of ExchangeDataAccessLib.OrderMailTemplate) = dao.GetOrderMailTemplate(glbCompanyCODE)
        For Each templateList In templates
            If templateList.ID = aTemplateId Then
                template = templateList
                Exit For
            End If
        Next
        If IsNothing(template) = False Then
            ' The request number comes from column 1 of the active row on the first sheet of
            ' frmMain_HQS.sprSHIP, and the requisition number comes from txtREQSNo. The call
            ' therefore depends on the current state of that form.
            Dim request_No = CType(frmMain_HQS.sprSHIP.Sheets(0).GetValue(frmMain_HQS.sprSHIP.Sheets(0).ActiveRowIndex, 1), String)
            ret = dao.ExportToSupplier(glbCompanyCODE, getCompanyNames(), glbAppInfo.SHIP_CODE, request_No, deptCode, frmMain_HQS.txtREQSNo.Text, template.TO_ADDRESS, template.CC_ADDRESS, template.BODY, aOrderType, aFilePath)
        End If

        '一旦、出力フォルダのファイル削除する
        subDeleteFile(Path.GetDirectoryName(aFilePath), "*.*")

        Return ret
    End Function

    ''' <summary>
    ''' 発注情報インポートデータ取得
    ''' </summary>
    ''' <param name="aRequisitionNo"></param>
    ''' <param name="aOrderType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetOrderImportData(ByVal aRequisitionNo As String, ByVal aOrderType As ExchangeDataAccessLib.OrderType) As ExchangeDataAccessLib.OrderExchangeData
        ' Returns an import-side order record only when its status is Ready; in every other case,
        ' including no record at all, it returns Nothing.
        Dim dao As New ExchangeDataAccessLib.ExchangeDataAccessor
        dao.Initialize(m_MailDB)
        ' データ取得
        Dim data As ExchangeDataAccessLib.OrderExchangeData
        data = dao.GetDataFromSuppliers(glbCompanyCODE, glbAppInfo.SHIP_CODE, IIf(glbAppInfo.INIT_DEPT = DepartCode.Dept_D, "D", "E"), aRequisitionNo, aOrderType, ExchangeDataAccessLib.DataDirection.DALTETEC_To_Supplier)
        If IsNothing(data) = False AndAlso data.STATUS = ExchangeDataAccessLib.DataStatus.Ready Then
            ' FILE_PATH on the returned object is rewritten from a path relative to the mail
            ' folder into a full path.
            data.FILE_PATH = m_MailDB & Path.DirectorySeparatorChar & data.FILE_PATH
            Return data
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' 発注情報インポート結果登録
    ''' </summary>
    ''' <param name="aID"></param>
    ''' <param name="aSucceed"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RegistOrderImportResult(ByVal aID As Integer, ByVal aSucceed As Boolean) As Boolean
        ' Passes the ID and outcome straight to the accessor; an exception is logged and gives
        ' False, with no message box.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim dao As New ExchangeDataAccessLib.ExchangeDataAccessor
        Try
            dao.Initialize(m_MailDB)
            Dim ret = dao.RegistOrderImportResult(aID, aSucceed)
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return ret
        Catch ex As Exception
            log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", ex.Message)
            log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", ex.StackTrace)
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 発注情報インポートデータ一覧取得
    ''' </summary>
    ''' <param name="aCompanyCode"></param>
    ''' <param name="aShipCode"></param>
    ''' <param name="aDeptCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetReceiveDataList(ByVal aCompanyCode As String, ByVal aShipCode As String, ByVal aDeptCode As String) As List(Of ExchangeDataAccessLib.OrderExchangeData)
        ' Always returns a list, which is empty when the accessor returns Nothing or no record is
        ' Ready.
        Dim dao As New ExchangeDataAccessLib.ExchangeDataAccessor
        dao.Initialize(m_MailDB)
        ' データ取得
        Dim lst As List(Of ExchangeDataAccessLib.OrderExchangeData) = dao.GetDataListFromSuppliers(aCompanyCode, aShipCode, aDeptCode)
        Dim retDatas As New List(Of ExchangeDataAccessLib.OrderExchangeData)
        If IsNothing(lst) = False Then
            For Each data As ExchangeDataAccessLib.OrderExchangeData In lst
                ' Only Ready records are kept. Unlike GetOrderImportData, their FILE_PATH values
                ' are left relative to the mail folder.
                If data.STATUS = ExchangeDataAccessLib.DataStatus.Ready Then
                    retDatas.Add(data)
                End If
            Next
        End If
        Return retDatas
    End Function

#End Region

End Module
