Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports log4net
Public Class clsShipsRequisCtrl
    ''' <summary>
    ''' Shared logger for the whole class. Every method writes a BEGIN/END trace at debug level, and
    ''' each INSERT, UPDATE or DELETE text is logged at info level just before it executes, so the
    ''' info log replays every database write in order.
    ''' </summary>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Does no set-up. All working state comes from the p_ properties and from setEquipToSheetData,
    ''' which Export depends on for its equipment-to-sheet table.
    ''' </summary>
    Public Sub New()
    End Sub

    '++++++++++++++++++++++++++++++++++++++最終納品者
    Public Property p_Ship() As String
        Get
            ' Export writes this ship name into cell B4 of each equipment sheet. Import proceeds
            ' only when cell I3 of the second worksheet equals this value.
            Return m_Ship
        End Get
        Set(value As String)
            m_Ship = value
        End Set
    End Property

    '++++++++++++++++++++++++++++++++++++++
    Public Property p_MadeBy() As String
        Get
            ' Import writes this name as Assessed_By on ORDER_List and as Made_By on DELIV_List,
            ' escaped through chkEscapeString.
            Return m_MadeBy
        End Get
        Set(value As String)
            m_MadeBy = value
        End Set
    End Property

    '++++++++++++++++++++++++++++++++++++++
    Public Property p_MadeOn() As DateTime
        Get
            Return m_MadeOn
        End Get
        Set(value As DateTime)
            m_MadeOn = value
        End Set
    End Property

    '++++++++++++++++++++++++++++++++++++++CAPかCGの氏名
    Public Property p_CAPNAME() As String
        Get
            ' Export writes this value into cell I5 of every equipment sheet.
            Return m_CAPName
        End Get
        Set(value As String)
            m_CAPName = value
        End Set
    End Property

    '++++++++++++++++++++++++++++++++++++++CE入力者氏名
    Public Property p_CENAME() As String
        Get
            ' Export writes this value into cell I6 of every equipment sheet.
            Return m_CEName
        End Get
        Set(value As String)
            m_CEName = value
        End Set
    End Property

    '++++++++++++++++++++++++++++++++++++++ LOGIN入力者氏名
    Public Property p_LOGINNAME() As String
        Get
            ' Export writes this value into cell I7 of every equipment sheet.
            Return m_LOGINName
        End Get
        Set(value As String)
            m_LOGINName = value
        End Set
    End Property

    '++++++++++++++++++++++++++++++++++++++ＲＥＱＳＮｏ.
    Public Property p_ReqsN() As String
        Get
            ' Export writes this value into cell I4 of every equipment sheet.
            Return m_ReqsN
        End Get
        Set(value As String)
            m_ReqsN = value
        End Set
    End Property

    ' GIVEN BY CALLER --BEGIN
    Public Property p_DBTYPE() As Short
        Get
            ' Selects the SQL dialect used throughout. Value 0 gives #yyyy/MM/dd# date literals,
            ' doubled single quotes in chkEscapeString and bracketed [Unit]/[MIN] column names.
            ' Any other value gives quoted dates, backslash escaping and bare column names.
            Return m_DBType
        End Get
        Set(value As Short)
            m_DBType = value
        End Set
    End Property

    ''' <summary>
    ''' Number of leading characters of a column D code that form the equipment code in Import. The
    ''' rest of the first "/" segment is read as the numeric parts code.
    ''' </summary>
    Public Property p_ECODELEN() As Short
        Get
            Return m_ECODELEN
        End Get
        Set(value As Short)
            m_ECODELEN = value
        End Set
    End Property

    Public Property p_REMARKSFLD() As String
        Get
            Return m_REMARKSFLD
        End Get
        Set(value As String)
            m_REMARKSFLD = value
        End Set
    End Property

    ''' <summary>
    ''' Maximum number of characters of the remark that Export writes. Longer text is cut to this
    ''' length.
    ''' </summary>
    Public Property p_REMARKSLEN() As Short
        Get
            Return m_REMARKSLEN
        End Get
        Set(value As Short)
            m_REMARKSLEN = value
        End Set
    End Property

    ' GIVEN BY CALLER --END

    Public Function Preview(ByRef p_ownF As System.Windows.Forms.Form, ByVal p_Book As FarPoint.Win.Spread.FpSpread, ByVal p_TmpLFname As String, _
                                ByVal p_strConn As String, ByVal p_CompanyID As Integer, ByVal p_ShipID As Integer, ByVal p_Dept As Short) As Boolean
        ' Stores the sheet control and template name in the instance, then shows frmSREQS modally
        ' over p_ownF, passing the connection, company, ship and department through.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        m_Book = p_Book
        ' Export reassigns m_TmpLFname from its own argument, so the value kept here matters only
        ' to code that reads it before the next Export.
        m_TmpLFname = p_TmpLFname

        With New frmSREQS
            .p_strCONN = p_strConn
            .p_CompanyID = p_CompanyID
            .p_ShipID = p_ShipID
            .p_Dept = p_Dept
            ' ShowDialog blocks until the form closes. Explicit Dispose is needed because a form
            ' shown modally is hidden on close rather than disposed.
            .ShowDialog(p_ownF)
            .Dispose()
        End With

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Returns True whatever happens in the dialog, so callers can't use the result to learn
        ' how the form was closed.
        Return True
    End Function


    ''' <summary>
    ''' Loads the equipment-code-to-worksheet table from the OPTION_STR3 column of M_OPTION
    ''' (SYSTEM_NO 2) for the company. It fills m_EquipC, m_SheetN, m_SitemC and m_Ecnt, which
    ''' Export uses to route each history row to a worksheet. Returns True only when the option
    ''' value parses into two lists of equal length.
    ''' </summary>
    Public Function setEquipToSheetData(ByVal p_strConn As String, ByVal p_CompanyID As Integer) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim w_CONN As Object = Nothing
        Dim w_CMD As Object = Nothing
        Dim w_DR As Object = Nothing
        Dim strSQL As String
        Dim strARY() As String
        Dim strARY1() As String

        Dim rtn As Boolean = False

        strSQL = "SELECT OPTION_STR3 FROM M_OPTION "
        strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SYSTEM_NO=2;"
        w_CONN = openDatabase(p_strConn)
        setCommandObj(w_CMD, w_CONN, strSQL)
        w_DR = setDataReader(w_CMD)

        ' Only the first matching M_OPTION row is read. A missing row or an empty value (after
        ' DECODE_Str) leaves rtn False and the old table in place.
        If w_DR.Read AndAlso DECODE_Str(w_DR.Item("OPTION_STR3")) <> "" Then
            ' The value holds two comma lists separated by "/". For example "A,B,C/1,2,3" gives
            ' codes A, B, C mapped to sheet numbers 1, 2, 3. Segments after the second are
            ' ignored.
            strARY = Split(w_DR.Item("OPTION_STR3"), "/")
            If strARY.Length >= 2 Then
                m_EquipC = Split(strARY(0), ",")
                strARY1 = Split(strARY(1), ",")
                ' Codes and sheet numbers pair by position, so their counts must match. On a
                ' mismatch m_EquipC has already been replaced, but m_Ecnt, m_SheetN and m_SitemC
                ' are left unchanged and the method returns False.
                If m_EquipC.Length = strARY1.Length Then
                    m_Ecnt = m_EquipC.Length

                    ' Arrays are sized to exactly m_Ecnt entries, so index j in m_EquipC, m_SheetN
                    ' and m_SitemC always refers to the same equipment code.
                    ReDim m_SheetN(m_Ecnt - 1)
                    ReDim m_SitemC(m_Ecnt - 1)
                    For i As Short = 0 To m_Ecnt - 1
                        m_SheetN(i) = strARY1(i)
                        ' m_SitemC counts rows already written per sheet during an export. It
                        ' starts at zero here, and Export resets it again before each run.
                        m_SitemC(i) = 0
                    Next
                    rtn = True
                End If
            End If
        End If

        ' The reader is closed before the connection, and the command is disposed last, on both
        ' the success and the failure path.
        Call closeDataReader(w_DR)
        Call closeDatabase(w_CONN)
        Call subDispose(w_CMD)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return rtn
    End Function

    ''' <summary>
    ''' Copies the template workbook to p_outFname and opens the copy in a hidden Excel instance. It
    ''' fills the header cells of every configured equipment sheet from the ORDER_List row, then
    ''' writes one line per ORDER_History row on the sheet whose equipment code matches. Requires a
    ''' prior successful setEquipToSheetData. Returns False when no ORDER_List row matches the order
    ''' list id.
    ''' </summary>
    Public Function Export(ByVal p_strConn As String, ByVal p_CompanyID As Integer, ByVal p_ShipID As Integer, ByVal p_Dept As Short, ByVal p_OrderLID As Integer, ByVal p_outFname As String, ByVal p_TmpLFname As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim w_CONN As Object = Nothing
        Dim w_CMD As Object = Nothing
        Dim w_DR As Object = Nothing
        Dim strSQL As String

        Dim rtn As Boolean = False


        m_outFname = p_outFname
        m_TmpLFname = p_TmpLFname

        ' Resets the per-sheet row counters, so repeated exports on one instance start writing at
        ' row 12 again.
        For i As Short = 0 To m_Ecnt - 1
            m_SitemC(i) = 0
        Next

        ' The template is copied first and only the copy is opened, so the template file itself is
        ' never modified by Excel.
        FileCopy(m_TmpLFname, p_outFname)

        Dim app As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim xlsBooks As Microsoft.Office.Interop.Excel.Workbooks = Nothing
        Dim xlsBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim xlsSheets As Microsoft.Office.Interop.Excel.Sheets = Nothing
        Dim xlsSheet2 As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim xlsRange As Microsoft.Office.Interop.Excel.Range = Nothing


        ' Excel runs invisibly with alerts suppressed, so Save and Close below complete without
        ' prompting the user.
        app = New Microsoft.Office.Interop.Excel.Application
        app.Visible = False
        app.DisplayAlerts = False
        xlsBooks = app.Workbooks
        xlsBook = xlsBooks.Open(p_outFname)
        xlsSheets = xlsBook.Worksheets


        w_CONN = openDatabase(p_strConn)
        ' The command is bound to the connection once here. Later setCommandObj calls pass Nothing
        ' for the connection and only change the SQL text.
        setCommandObj(w_CMD, w_CONN, "")
        '++++++++++++++++++++++++++++++++++++++
        strSQL = "SELECT * FROM ORDER_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND ORDER_List_ID=" & p_OrderLID & ";"
        ' Department filter rule used by every query in this class: any p_Dept other than 0 keeps
        ' DEPT_CODE='E', while 0 rewrites the literal ='E' to <>'E'. For example "...AND
        ' DEPT_CODE='E' AND ORDER_List_ID=7;" becomes "...AND DEPT_CODE<>'E' AND
        ' ORDER_List_ID=7;". Replace changes every occurrence, so SQL must not contain ='E'
        ' anywhere else.
        If p_Dept = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        setCommandObj(w_CMD, Nothing, strSQL)
        '++++++++++++++++++++++++++++++++++++++
        w_DR = setDataReader(w_CMD)
        ' Only the first ORDER_List row is used for the header. The same header values are written
        ' to every configured sheet.
        If w_DR.Read Then
            For i As Short = 0 To m_Ecnt - 1
                ' The Worksheets collection is 1-based and the configured sheet number is offset
                ' by one. A configured 1 therefore selects the second worksheet.
                xlsSheet2 = xlsSheets(m_SheetN(i) + 1)

                '--------------------------------船名
                xlsRange = xlsSheet2.Range("B4")
                xlsRange.Value = m_Ship
                Call MRComObject(xlsRange)
                '-----------------------------------
                '--------------------------------
                xlsRange = xlsSheet2.Range("I3")
                ' Made_On is written as yyyy/MM/dd text, or as an empty string when the column is
                ' NULL.
                xlsRange.Value = IIf(IsDBNull(w_DR.Item("Made_On")), "", CDate(w_DR.Item("Made_On")).ToString("yyyy/MM/dd"))
                Call MRComObject(xlsRange)
                '-----------------------------------
                '--------------------------------発信番号
                xlsRange = xlsSheet2.Range("I4")
                xlsRange.Value = m_ReqsN
                Call MRComObject(xlsRange)
                '-----------------------------------
                '--------------------------------CAPの氏名
                xlsRange = xlsSheet2.Range("I5")
                xlsRange.Value = m_CAPName
                Call MRComObject(xlsRange)
                '-----------------------------------
                '--------------------------------CE入力者氏名
                xlsRange = xlsSheet2.Range("I6")
                xlsRange.Value = m_CEName
                Call MRComObject(xlsRange)
                '-----------------------------------
                '--------------------------------LOGIN入力者氏名
                xlsRange = xlsSheet2.Range("I7")
                xlsRange.Value = m_LOGINName
                Call MRComObject(xlsRange)
                '-----------------------------------

                Call MRComObject(xlsSheet2)
            Next
        Else
            ' No matching order list. The workbook copy is still saved and closed and Excel quits
            ' before returning False, leaving an output file that has only the template content.
            Call closeDataReader(w_DR)
            Call MRComObject(xlsSheet2)
            Call MRComObject(xlsSheets)
            Call MRComObject(xlsBooks)
            If Not xlsBook Is Nothing Then
                xlsBook.Save()
                xlsBook.Close()
                Call MRComObject(xlsBook)
            End If

            If Not app Is Nothing Then
                app.Quit()
            End If
            Call MRComObject(app)

            ' The literal 1 in this trace marks the early-return path. rtn is still False here.
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return rtn
        End If

        Call closeDataReader(w_DR)
        '++++++++++++++++++++++++++++++++++++++
        strSQL = "SELECT * FROM ORDER_History "
        strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND ORDER_List_ID=" & p_OrderLID & ";"
        If p_Dept = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        setCommandObj(w_CMD, Nothing, strSQL)
        '++++++++++++++++++++++++++++++++++++++
        w_DR = setDataReader(w_CMD)
        ' Each ORDER_History row for the order list becomes one detail line on exactly one sheet,
        ' or on none if its equipment code matches no configured code.
        Do While w_DR.Read
            Dim csE As String
            Dim csSh = w_DR.Item("Equip_Code").ToString
            ' Only the first character of Equip_Code is compared with the configured codes. An
            ' empty Equip_Code would make Substring(0, 1) throw, so codes must be at least one
            ' character long.
            csE = csSh.Substring(0, 1)
            For j As Short = 0 To m_Ecnt - 1
                ' The first configured code that matches wins. Exit For below stops the search, so
                ' duplicate codes in the option string only ever use the earlier sheet.
                If csE = m_EquipC(j) Then
                    xlsSheet2 = xlsSheets(m_SheetN(j) + 1)
                    '-----------------------------------
                    xlsRange = xlsSheet2.Range("B" & (m_SitemC(j) + 12))
                    ' Column B combines equipment name with maker, budget code and item code, for
                    ' example "Pump(MakerX/B01/IT9)".
                    xlsRange.Value = w_DR.Item("Equip_Name") & "(" _
                            & DECODE_Str(w_DR.Item("Maker_Name")) & "/" _
                            & DECODE_Str(w_DR.Item("Budget_Code")) & "/" _
                            & DECODE_Str(w_DR.Item("Item_Code")) & ")"
                    Call MRComObject(xlsRange)
                    '-----------------------------------
                    xlsRange = xlsSheet2.Range("C" & (m_SitemC(j) + 12))
                    xlsRange.Value = DECODE_Str(w_DR.Item("Parts_Name"))
                    Call MRComObject(xlsRange)
                    '-----------------------------------
                    xlsRange = xlsSheet2.Range("D" & (m_SitemC(j) + 12))
                    xlsRange.Value = w_DR.Item("Mfg_Code") & "/" _
                            & DECODE_Str(w_DR.Item("DWG_No1"))
                    Call MRComObject(xlsRange)
                    '-----------------------------------
                    xlsRange = xlsSheet2.Range("E" & (m_SitemC(j) + 12))
                    ' Columns E, F and G take the on-hand quantity, the order quantity and the
                    ' unit, each passed through NULLToZERO.
                    xlsRange.Value = NULLToZERO(w_DR.Item("ONHND"))
                    Call MRComObject(xlsRange)
                    '-----------------------------------
                    xlsRange = xlsSheet2.Range("F" & (m_SitemC(j) + 12))
                    xlsRange.Value = NULLToZERO(w_DR.Item("ORDR"))
                    Call MRComObject(xlsRange)
                    '-----------------------------------
                    xlsRange = xlsSheet2.Range("G" & (m_SitemC(j) + 12))
                    xlsRange.Value = NULLToZERO(w_DR.Item("Unit"))
                    Call MRComObject(xlsRange)
                    '-----------------------------------
                    xlsRange = xlsSheet2.Range("I" & (m_SitemC(j) + 12))
                    ' The remark column is chosen at run time by p_REMARKSFLD. For example, a
                    ' 40-character remark with p_REMARKSLEN 30 is written as its first 30
                    ' characters.
                    Dim csRMK As String = DECODE_Str(w_DR.Item(m_REMARKSFLD))
                    If csRMK.Length > m_REMARKSLEN Then
                        xlsRange.Value = csRMK.Substring(0, m_REMARKSLEN)
                    Else
                        xlsRange.Value = csRMK
                    End If
                    Call MRComObject(xlsRange)

                    ' Advances by two rows, so consecutive items on the same sheet sit on every
                    ' other row (12, 14, 16 ...).
                    m_SitemC(j) = m_SitemC(j) + 2

                    Call MRComObject(xlsSheet2)
                    Exit For
                End If
            Next
        Loop

        ' The database objects are closed before Excel is shut down. Calling MRComObject on
        ' variables already set to Nothing does nothing.
        Call closeDataReader(w_DR)
        Call closeDatabase(w_CONN)
        Call subDispose(w_CMD)

        Call MRComObject(xlsRange)
        Call MRComObject(xlsSheet2)
        Call MRComObject(xlsSheets)
        If Not xlsBook Is Nothing Then
            ' Unlike Import, Export saves the workbook before closing, so the filled copy persists
            ' at p_outFname.
            xlsBook.Save()
            xlsBook.Close()
            Call MRComObject(xlsBook)
        End If
        Call MRComObject(xlsBooks)
        If Not app Is Nothing Then
            app.Quit()
        End If
        Call MRComObject(app)

        ' True is returned once the whole history has been walked, even if no row matched any
        ' configured code.
        rtn = True
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return rtn
    End Function

    ''' <summary>
    ''' Reads an edited requisition workbook and writes its quantities back. It updates
    ''' ORDER_History assessed quantities and PARTS_Master on-order totals, marks the ORDER_List
    ''' header as assessed, then creates or replaces the DELIV_List header and its DELIV_History
    ''' lines, adjusting PARTS_Master stock and REQD. Returns False when the ship check fails or the
    ''' requisition number is unknown, in which case the database is left untouched.
    ''' </summary>
    Public Function Import(ByVal p_strConn As String, ByVal p_CompanyID As Integer, ByVal p_ShipID As Integer _
                           , ByVal p_Dept As Short, ByVal p_inFname As String) As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim rtn As Boolean = False


        Dim app As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim xlsBooks As Microsoft.Office.Interop.Excel.Workbooks = Nothing
        Dim xlsBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim xlsSheets As Microsoft.Office.Interop.Excel.Sheets = Nothing
        Dim xlsSheet2 As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim xlsRange As Microsoft.Office.Interop.Excel.Range = Nothing

        app = New Microsoft.Office.Interop.Excel.Application
        app.Visible = False
        app.DisplayAlerts = False
        xlsBooks = app.Workbooks
        xlsBook = xlsBooks.Open(p_inFname)
        xlsSheets = xlsBook.Worksheets
        ' Only the second worksheet of the workbook is read. All cell addresses below refer to it.
        xlsSheet2 = xlsSheets(2)

        xlsRange = xlsSheet2.Range("I3")
        ' Guard that compares cell I3 with the ship name. When they differ, nothing is read from
        ' the database and the method falls through to closing Excel with rtn False.
        If xlsRange.Value = m_Ship Then
            Call MRComObject(xlsRange)
            '-----------------------------------

            Dim w_CONN As Object = Nothing
            Dim w_CMD As Object = Nothing
            Dim w_CMDD As Object = Nothing
            Dim w_CMDW As Object = Nothing

            Dim w_DR As Object = Nothing
            Dim w_DR1 As Object = Nothing
            Dim w_DR2 As Object = Nothing
            Dim w_DR3 As Object = Nothing
            Dim strSQL As String

            ' == 2008/01/29 == current structure of DB(D_List) == ADD -- BEGIN
            Dim csREQSNO As String
            Dim csDLVYNO As String
            Dim ciDL_LIST_ID As Integer
            Dim ciPOMID As Integer
            Dim cbDockUse As Boolean
            Dim cbURGENT As Boolean

            ' One connection serves the whole header and ORDER_History phase. It is closed and
            ' reopened at fixed points later so later queries run on a fresh connection.
            w_CONN = openDatabase(p_strConn)
            setCommandObj(w_CMD, w_CONN, "")

#Region "資材発注依頼書ヘッダー⇒ORDER_List WRITE"
            '+++++++++++++++++++++++++++++++++++++++++++
            '---------------------------------REQSNO
            xlsRange = xlsSheet2.Range("C4")
            ' C4 holds the requisition number and C6 the delivery number. Both are escaped once
            ' here and then embedded directly in later SQL.
            csREQSNO = chkEscapeString(xlsRange.Value)
            Call MRComObject(xlsRange)
            xlsRange = xlsSheet2.Range("C6")
            csDLVYNO = chkEscapeString(xlsRange.Value)
            Call MRComObject(xlsRange)

            ' Zero is the "not found" marker. ORDER_List_ID and PO_master_id are taken as real
            ' only when the lookup succeeds.
            ciDL_LIST_ID = 0
            ciPOMID = 0
            Dim ciOuted As Short
            Dim ciORID As Integer = 0
            Dim ciADLB As Integer = 0
            Dim ciADLH As Short = 0
            Dim ciORDR As Short = 0
            '-------------------------
            strSQL = "SELECT * FROM ORDER_List "
            strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
            ' The requisition number selects the ORDER_List row. Only the first matching row is
            ' used.
            strSQL = strSQL & "AND Requisition_No='" & csREQSNO & "';"

            If p_Dept = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            setCommandObj(w_CMD, Nothing, strSQL)
            w_DR1 = setDataReader(w_CMD)
            If w_DR1.Read Then
                ciDL_LIST_ID = w_DR1.Item("ORDER_List_ID")
                ciPOMID = NULLToZERO(w_DR1.Item("PO_master_id"))
                ' dock_use and urgent are carried over unchanged into the DELIV_List header,
                ' whether it is inserted or updated.
                cbDockUse = w_DR1.Item("dock_use")
                cbURGENT = w_DR1.Item("urgent")
            End If
            Call closeDataReader(w_DR1)
            '+++++++++++++++++++++++++++++++++++++++++++
#End Region
            ' Unknown requisition number: the connection is closed and the method returns False
            ' without any database writes.
            If ciDL_LIST_ID = 0 Then
                Call closeDatabase(w_CONN)
                Call subDispose(w_CMD)
            Else

#Region "資材発注依頼書=>ORDER_History REBUILD"
                ' Detail rows run from row 13 through 1012, a fixed window of 1000 rows. Rows
                ' beyond 1012 are never read.
                Const rowSTART As Short = 13
                For i As Short = rowSTART To 1012
                    xlsRange = xlsSheet2.Range("D" & i)
                    ' Column D holds the item code, optionally followed by "/" and more text. Only
                    ' the first segment identifies the part.
                    Dim strARY() As String = Split(xlsRange.Value, "/")
                    Call MRComObject(xlsRange)

                    ' The first segment must be at least m_ECODELEN + 4 characters. With
                    ' m_ECODELEN 3, "ABC0012" (7 characters) qualifies, while "ABC012" (6
                    ' characters) is skipped in this pass.
                    If strARY(0).Length >= m_ECODELEN + 4 Then

                        ciORID = 0
                        ciADLB = 0
                        ciADLH = 0
                        ciORDR = 0
                        '-------------------------
                        strSQL = "SELECT * FROM ORDER_History "
                        strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                        strSQL = strSQL & "AND ORDER_List_ID=" & ciDL_LIST_ID & " "
                        strSQL = strSQL & "AND EQUIP_CODE='" & chkEscapeString(strARY(0).Substring(0, m_ECODELEN)) & "' "
                        ' The characters after the equipment code must be numeric, because CLng
                        ' converts them. "ABC0012" gives EQUIP_CODE 'ABC' and PARTS_CODE 12; a
                        ' non-numeric suffix makes CLng throw.
                        strSQL = strSQL & "AND PARTS_CODE=" & CLng(strARY(0).Substring(m_ECODELEN)) & ";"

                        If p_Dept = 0 Then
                            strSQL = Replace(strSQL, "='E'", "<>'E'")
                        End If

                        setCommandObj(w_CMD, Nothing, strSQL)
                        w_DR = setDataReader(w_CMD)

                        ' Only rows that already exist in ORDER_History are processed. The
                        ' previous ORDR value is kept so the on-order change can be computed as a
                        ' difference.
                        If w_DR.Read Then
                            ciORID = w_DR.Item("ORDER_History_ID")
                            ciADLB = w_DR.Item("PARTS_Master_ID")
                            ciADLH = NULLToZERO(w_DR.Item("ORDR"))

                            xlsRange = xlsSheet2.Range("H" & i)
                            ' Column H is the assessed quantity entered in the sheet.
                            ciORDR = xlsRange.Value
                            Call MRComObject(xlsRange)
                        End If
                        Call closeDataReader(w_DR)

                        ' Rows with no ORDER_History match leave ciORID 0 and cause no writes.
                        If ciORID > 0 Then
                            ' ASSES takes the sheet value directly, so re-importing the same
                            ' workbook writes the same value again.
                            strSQL = "UPDATE ORDER_History SET ASSES=" & ciORDR & " "
                            strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                            strSQL = strSQL & "AND ORDER_History_ID=" & ciORID & ";"

                            If p_Dept = 0 Then
                                strSQL = Replace(strSQL, "='E'", "<>'E'")
                            End If

                            setCommandObj(w_CMD, Nothing, strSQL)
                            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                            w_CMD.ExecuteNonQuery()

                            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++PARTS_Master
                            strSQL = "UPDATE PARTS_Master SET "
                            ' PARTS_Master.ONODR shifts by the difference between the assessed and
                            ' ordered quantities. For example, ORDR 5 and H 8 give ONODR=ONODR+3;
                            ' H 2 gives ONODR=ONODR+-3.
                            strSQL = strSQL & "ONODR=ONODR+" & (ciORDR - ciADLH) & " "
                            strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                            strSQL = strSQL & "AND PARTS_Master_ID=" & ciADLB & ";"

                            If p_Dept = 0 Then
                                strSQL = Replace(strSQL, "='E'", "<>'E'")
                            End If

                            setCommandObj(w_CMD, Nothing, strSQL)
                            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                            w_CMD.ExecuteNonQuery()

                        End If
                    End If
                Next
#End Region
#Region "資材発注依頼書ヘッダー⇒ORDER_List REBUILD"
                '+++++++++++++++++++++++++++++++++++++++++++
                strSQL = "UPDATE ORDER_List SET "
                ' The header is marked assessed. Assessed_On is the workbook file's last write
                ' time, not the current time.
                strSQL = strSQL & "Asses=True, "
                If m_DBType = 0 Then
                    ' The same value is written either as an Access-style #date# literal or as a
                    ' quoted string, depending on p_DBTYPE.
                    strSQL = strSQL & "Assessed_On=#" & File.GetLastWriteTime(p_inFname).ToString("yyyy/MM/dd") & "#, "
                Else
                    strSQL = strSQL & "Assessed_On='" & File.GetLastWriteTime(p_inFname).ToString("yyyy/MM/dd") & "', "
                End If
                strSQL = strSQL & "Assessed_By='" & chkEscapeString(m_MadeBy) & "', "
                '-----------------------------------
                xlsRange = xlsSheet2.Range("I9")
                ' Port comes from I9, and the delivery window from H8 (from) and H9 (to). CDate
                ' throws if H8 or H9 can't be read as a date.
                strSQL = strSQL & "Port='" & chkEscapeString(xlsRange.Value) & "', "
                Call MRComObject(xlsRange)
                '-----------------------------------
                xlsRange = xlsSheet2.Range("H8")
                If m_DBType = 0 Then
                    strSQL = strSQL & "Delivered_Date_From=#" & CDate(xlsRange.Value).ToString("yyyy/MM/dd") & "#, "
                Else
                    strSQL = strSQL & "Delivered_Date_From='" & CDate(xlsRange.Value).ToString("yyyy/MM/dd") & "', "
                End If
                Call MRComObject(xlsRange)
                '-----------------------------------
                xlsRange = xlsSheet2.Range("H9")
                If m_DBType = 0 Then
                    strSQL = strSQL & "Delivered_Date_To=#" & CDate(xlsRange.Value).ToString("yyyy/MM/dd") & "# "
                Else
                    strSQL = strSQL & "Delivered_Date_To='" & CDate(xlsRange.Value).ToString("yyyy/MM/dd") & "' "
                End If
                Call MRComObject(xlsRange)
                '-----------------------------------

                strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND ORDER_List_ID=" & ciDL_LIST_ID & ";"

                If p_Dept = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If

                setCommandObj(w_CMD, Nothing, strSQL)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                w_CMD.ExecuteNonQuery()

                '+++++++++++++++++++++++++++++++++++++++++++
#End Region

                ' A delivery header is identified by the requisition and delivery number pair.
                ' Zero means none exists yet.
                Dim DELIV_List_id As Integer = 0
                strSQL = "SELECT DELIV_List_ID FROM DELIV_List "
                strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND Requisition_No='" & csREQSNO & "' "
                strSQL = strSQL & "AND Delivery_No='" & csDLVYNO & "';"

                If p_Dept = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                setCommandObj(w_CMD, Nothing, strSQL)
                w_DR2 = setDataReader(w_CMD)
                If w_DR2.Read Then
                    DELIV_List_id = w_DR2.Item("DELIV_List_ID")
                End If
                Call closeDataReader(w_DR2)

                ' No existing header: a new DELIV_List row is inserted. Its Delivered_Date is
                ' taken from H9, the same cell used as Delivered_Date_To above.
                If DELIV_List_id = 0 Then
                    strSQL = "INSERT INTO DELIV_List (COMPANY_ID, Ship_ID, DEPT_CODE, Delivered_Date, Port, Made_on, Made_By, Status, Requisition_No, PO_master_id, Dock_Use, urgent, Delivery_No) "
                    strSQL = strSQL & " VALUES ("
                    strSQL = strSQL & p_CompanyID & ", "
                    strSQL = strSQL & p_ShipID & ", "
                    ' The stored department is 'D' for p_Dept 0 and 'E' otherwise, matching the
                    ' =/<> rewrite of the query filters.
                    strSQL = strSQL & "'" & IIf(p_Dept = 0, "D", "E") & "', "
                    '-----------------------------------
                    xlsRange = xlsSheet2.Range("H9")
                    If m_DBType = 0 Then
                        strSQL = strSQL & "#" & CDate(xlsRange.Value).ToString("yyyy/MM/dd") & "#, "
                    Else
                        strSQL = strSQL & "'" & CDate(xlsRange.Value).ToString("yyyy/MM/dd") & "', "
                    End If
                    Call MRComObject(xlsRange)
                    '-----------------------------------
                    '-----------------------------------
                    xlsRange = xlsSheet2.Range("I9")
                    strSQL = strSQL & "'" & chkEscapeString(xlsRange.Value) & "', "
                    Call MRComObject(xlsRange)
                    '-----------------------------------

                    If m_DBType = 0 Then
                        strSQL = strSQL & "#" & File.GetLastWriteTime(p_inFname).ToString("yyyy/MM/dd") & "#, "
                    Else
                        strSQL = strSQL & "'" & File.GetLastWriteTime(p_inFname).ToString("yyyy/MM/dd") & "', "
                    End If
                    strSQL = strSQL & "'" & chkEscapeString(m_MadeBy) & "', "
                    ' Status is always inserted as True. The existing-header branch below sets the
                    ' same value.
                    strSQL = strSQL & "True, "
                    strSQL = strSQL & "'" & csREQSNO & "', "
                    strSQL = strSQL & ciPOMID & ", "
                    strSQL = strSQL & IIf(cbDockUse, "True", "False") & ", "
                    strSQL = strSQL & IIf(cbURGENT, "True", "False") & ", "
                    strSQL = strSQL & "'" & csDLVYNO & "' "
                    strSQL = strSQL & ");"

                    setCommandObj(w_CMD, Nothing, strSQL)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    w_CMD.ExecuteNonQuery()

#Region "資材発注依頼書ヘッダー(current structure)⇒DELIV_List"
                    '+++++++++++++++++++++++++++++++++++++++++++
                    Call closeDatabase(w_CONN)
                    Call subDispose(w_CMD)
                    Call OLEDBRefreshCache(p_strConn)
                    w_CONN = openDatabase(p_strConn)
                    setCommandObj(w_CMD, w_CONN, "")

                    '+++++++++++++++++++++++++++++++++++++++++++
                    strSQL = "SELECT DELIV_L_ID FROM DELIV_List "
                    strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                    strSQL = strSQL & "AND Requisition_No='" & csREQSNO & "' "
                    strSQL = strSQL & "AND Delivery_No='" & csDLVYNO & "';"

                    If p_Dept = 0 Then
                        strSQL = Replace(strSQL, "='E'", "<>'E'")
                    End If
                    setCommandObj(w_CMD, Nothing, strSQL)
                    w_DR2 = setDataReader(w_CMD)
                    If w_DR2.Read Then
                        DELIV_List_id = w_DR2.Item("DELIV_L_ID")
                    End If
                    Call closeDataReader(w_DR2)
                    '+++++++++++++++++++++++++++++++++++++++++++
                    strSQL = "UPDATE DELIV_List SET DELIV_List_ID=" & DELIV_List_id & " "
                    strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                    strSQL = strSQL & "AND DELIV_L_ID=" & DELIV_List_id & ";"

                    If p_Dept = 0 Then
                        strSQL = Replace(strSQL, "='E'", "<>'E'")
                    End If
                    setCommandObj(w_CMD, Nothing, strSQL)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    w_CMD.ExecuteNonQuery()
                    '+++++++++++++++++++++++++++++++++++++++++++
#End Region

                Else

                    ' Existing header: its header fields are overwritten, then its current detail
                    ' lines are undone and deleted before being rebuilt from the sheet.
                    strSQL = "UPDATE DELIV_List SET "
                    '-----------------------------------
                    xlsRange = xlsSheet2.Range("H9")
                    If m_DBType = 0 Then
                        strSQL = strSQL & "Delivered_Date=#" & CDate(xlsRange.Value).ToString("yyyy/MM/dd") & "#, "
                    Else
                        strSQL = strSQL & "Delivered_Date='" & CDate(xlsRange.Value).ToString("yyyy/MM/dd") & "', "
                    End If
                    Call MRComObject(xlsRange)
                    '-----------------------------------
                    '-----------------------------------
                    xlsRange = xlsSheet2.Range("I9")
                    strSQL = strSQL & "Port='" & chkEscapeString(xlsRange.Value) & "', "
                    Call MRComObject(xlsRange)
                    '-----------------------------------

                    If m_DBType = 0 Then
                        strSQL = strSQL & "Made_On=#" & File.GetLastWriteTime(p_inFname).ToString("yyyy/MM/dd") & "#, "
                    Else
                        strSQL = strSQL & "Made_On='" & File.GetLastWriteTime(p_inFname).ToString("yyyy/MM/dd") & "', "
                    End If
                    strSQL = strSQL & "Made_By='" & chkEscapeString(m_MadeBy) & "', "
                    strSQL = strSQL & "Status=True, "
                    strSQL = strSQL & "PO_master_id=" & ciPOMID & ", "
                    strSQL = strSQL & "Dock_Use=" & IIf(cbDockUse, "True", "False") & ", "
                    strSQL = strSQL & "urgent=" & IIf(cbURGENT, "True", "False") & " "

                    strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                    strSQL = strSQL & "AND DELIV_List_ID=" & DELIV_List_id & ";"

                    If p_Dept = 0 Then
                        strSQL = Replace(strSQL, "='E'", "<>'E'")
                    End If

                    setCommandObj(w_CMD, Nothing, strSQL)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    w_CMD.ExecuteNonQuery()
                    '+++++++++++++++++++++++++++++++++++++++++++
                    strSQL = "SELECT * FROM DELIV_History "
                    strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                    strSQL = strSQL & "AND DELIV_List_ID=" & DELIV_List_id & ";"

                    If p_Dept = 0 Then
                        strSQL = Replace(strSQL, "='E'", "<>'E'")
                    End If
                    setCommandObj(w_CMD, Nothing, strSQL)
                    w_DR3 = setDataReader(w_CMD)
                    While w_DR3.Read
                        ' Only lines with cbox set had their delivery applied, so only those are
                        ' reversed.
                        If w_DR3.Item("cbox") Then

                            ciADLB = w_DR3.Item("PARTS_Master_ID")
                            ciOuted = NULLToZERO(w_DR3.Item("DELIV"))

                            ciORDR = getORDEASSES(p_strConn, csREQSNO, ciADLB, p_CompanyID, p_ShipID, p_Dept)
                            ciADLH = getORDERODR(p_strConn, csREQSNO, ciADLB, p_CompanyID, p_ShipID, p_Dept)


                            ' ONHND is reduced by the old delivered quantity.
                            ' updatePARTSMasterONHND floors the result at zero.
                            updatePARTSMasterONHND(p_strConn, ciADLB, -ciOuted, p_CompanyID, p_ShipID, p_Dept)

                            ' After negation, passing -ciOuted adds the old quantity back to
                            ' ONODR. For example, DELIV 4 with ONHND 10 and ONODR 2 gives ONHND 6
                            ' and ONODR 6, then REQD is recomputed.
                            ciOuted = -ciOuted
                            updatePARTSMasterONORD(p_strConn, ciADLB, -ciOuted, p_CompanyID, p_ShipID, p_Dept)
                            updateREQD(p_strConn, ciADLB, p_CompanyID, p_ShipID, p_Dept)
                        End If
                    End While
                    Call closeDataReader(w_DR3)
                    ' Deletes all detail lines of this header by DELIV_List_ID alone, so the next
                    ' loop rebuilds them completely.
                    strSQL = "DELETE FROM DELIV_History " _
                            & "WHERE DELIV_List_ID=" & DELIV_List_id & ";"
                    setCommandObj(w_CMD, Nothing, strSQL)
                    log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                    w_CMD.ExecuteNonQuery()

                End If
                '+++++++++++++++++++++++++++++++++++++++++++
                setCommandObj(w_CMDD, w_CONN, "")

#Region "資材発注依頼書明細⇒DELIV_History REBUILD"
                ' Second pass over the same 1000 rows: each row whose part exists in ORDER_History
                ' becomes one DELIV_History line under DELIV_List_id. Reads use w_CMDD while
                ' inserts use w_CMD.
                For i As Short = rowSTART To 1012
                    xlsRange = xlsSheet2.Range("D" & i)
                    Dim strARY() As String = Split(xlsRange.Value, "/")

                    ' This pass requires only m_ECODELEN + 3 characters. With m_ECODELEN 3,
                    ' "ABC012" is inserted here even though the first pass skipped it.
                    If strARY(0).Length >= m_ECODELEN + 3 Then
                        '-------------------------
                        strSQL = "SELECT * FROM ORDER_History "
                        strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                        strSQL = strSQL & "AND ORDER_List_ID=" & ciDL_LIST_ID & " "
                        strSQL = strSQL & "AND EQUIP_CODE='" & chkEscapeString(strARY(0).Substring(0, m_ECODELEN)) & "' "
                        strSQL = strSQL & "AND PARTS_CODE=" & CLng(strARY(0).Substring(m_ECODELEN)) & ";"

                        If p_Dept = 0 Then
                            strSQL = Replace(strSQL, "='E'", "<>'E'")
                        End If
                        setCommandObj(w_CMDD, Nothing, strSQL)
                        ' The reader stays open on w_CMDD while the INSERT runs on w_CMD. Reusing
                        ' w_CMDD for the INSERT would replace the command under the open reader.
                        w_DR = setDataReader(w_CMDD)

                        If w_DR.Read Then
                            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                            strSQL = "INSERT INTO DELIV_History "
                            strSQL = strSQL & "(COMPANY_ID, Ship_ID, DEPT_CODE, DELIV_List_ID, Budget_Code, Equip_Code, Equip_Name, Maker_Name, Parts_Master_ID, Parts_Code, Parts_Name, "
                            If m_DBType = 0 Then
                                ' For p_DBTYPE 0, Unit and MIN are bracketed in the column list.
                                ' Other dialects take them bare.
                                strSQL = strSQL & "Mfg_Code, Dwg_No1, Dwg_No2, Category_Id, Category_Id2, Category_Id3, Item_Code, [Unit], STD, [MIN], ONHND, ONODR, ASSES, DELIV, Working, "
                            Else
                                strSQL = strSQL & "Mfg_Code, Dwg_No1, Dwg_No2, Category_Id, Category_Id2, Category_Id3, Item_Code, Unit, STD, MIN, ONHND, ONODR, ASSES, DELIV, Working, "
                            End If
                            strSQL = strSQL & "Remarks, Unit_Price, cbox, deliv_comment ) VALUES ("
                            strSQL = strSQL & p_CompanyID & ", "
                            strSQL = strSQL & p_ShipID & ", "
                            strSQL = strSQL & "'" & IIf(p_Dept = 0, "D", "E") & "', "
                            strSQL = strSQL & DELIV_List_id & ", "
                            strSQL = strSQL & "'" & chkEscapeString(DECODE_Str(w_DR.Item("Budget_Code"))) & "', "
                            strSQL = strSQL & "'" & chkEscapeString(DECODE_Str(w_DR.Item("Equip_Code"))) & "', "
                            strSQL = strSQL & "'" & chkEscapeString(DECODE_Str(w_DR.Item("Equip_Name"))) & "', "
                            strSQL = strSQL & "'" & chkEscapeString(DECODE_Str(w_DR.Item("Maker_Name"))) & "', "
                            strSQL = strSQL & "" & w_DR.Item("Parts_Master_ID") & ", "
                            strSQL = strSQL & "" & DECODE_Str(w_DR.Item("Parts_Code")) & ", "
                            strSQL = strSQL & "'" & chkEscapeString(DECODE_Str(w_DR.Item("Parts_Name"))) & "', "
                            strSQL = strSQL & "'" & chkEscapeString(DECODE_Str(w_DR.Item("Mfg_Code"))) & "', "
                            strSQL = strSQL & "'" & chkEscapeString(DECODE_Str(w_DR.Item("Dwg_No1"))) & "', "
                            strSQL = strSQL & "'" & chkEscapeString(DECODE_Str(w_DR.Item("Dwg_No2"))) & "', "
                            strSQL = strSQL & "" & NULLToZERO(w_DR.Item("Category_Id")) & ", "
                            strSQL = strSQL & "" & NULLToZERO(w_DR.Item("Category_Id2")) & ", "
                            strSQL = strSQL & "" & NULLToZERO(w_DR.Item("Category_Id3")) & ", "
                            strSQL = strSQL & "'" & chkEscapeString(DECODE_Str(w_DR.Item("Item_Code"))) & "', "
                            strSQL = strSQL & "'" & chkEscapeString(DECODE_Str(w_DR.Item("Unit"))) & "', "
                            strSQL = strSQL & "" & NULLToZERO(w_DR.Item("STD")) & ", "
                            strSQL = strSQL & "" & NULLToZERO(w_DR.Item("MIN")) & ", "
                            strSQL = strSQL & "" & NULLToZERO(w_DR.Item("ONHND")) & ", "
                            strSQL = strSQL & "" & NULLToZERO(w_DR.Item("ONODR")) & ", "
                            xlsRange = xlsSheet2.Range("H" & i)
                            ' Column H is written twice, as both ASSES and DELIV, so the new line
                            ' records the assessed quantity as fully delivered.
                            strSQL = strSQL & "" & CLng(xlsRange.Value) & ", "
                            strSQL = strSQL & "" & CLng(xlsRange.Value) & ", "
                            Call MRComObject(xlsRange)

                            strSQL = strSQL & "" & NULLToZERO(w_DR.Item("Working")) & ", "

                            strSQL = strSQL & "'" & chkEscapeString(DECODE_Str(w_DR.Item("Remarks"))) & "', "
                            strSQL = strSQL & "" & NULLToZERO(w_DR.Item("Unit_Price")) & ", "

                            ' cbox is always inserted as True, which makes every rebuilt line
                            ' eligible for the stock update below.
                            strSQL = strSQL & "True, "
                            xlsRange = xlsSheet2.Range("J" & i)
                            ' Column J becomes deliv_comment.
                            strSQL = strSQL & "'" & chkEscapeString(xlsRange.Value) & "') "
                            Call MRComObject(xlsRange)

                            '+++++++++++++++++++++++++++++++++++++++++++++++
                            setCommandObj(w_CMD, Nothing, strSQL)
                            ' Each row's INSERT is executed before its reader is closed, which is
                            ' why two command objects share the connection.
                            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                            w_CMD.ExecuteNonQuery()
                        End If
                        Call closeDataReader(w_DR)
                    End If
                Next
#End Region

                ' After all inserts, the connection is closed, the cache refreshed and a new
                ' connection opened, so the following statements run on a fresh connection.
                Call subDispose(w_CMDD)
                Call closeDatabase(w_CONN)
                Call subDispose(w_CMD)

                Call OLEDBRefreshCache(p_strConn)
                w_CONN = openDatabase(p_strConn)
                setCommandObj(w_CMD, w_CONN, "")

                '+++++++++++++++++++++++++++++++++++++++++++++++++
                strSQL = "UPDATE DELIV_History SET DELIV_History_ID=DELIV_H_ID "
                ' Copies DELIV_H_ID into DELIV_History_ID for every line of this header, mirroring
                ' the DELIV_L_ID step for the header.
                strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND DELIV_List_ID=" & DELIV_List_id & ";"

                If p_Dept = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                setCommandObj(w_CMD, Nothing, strSQL)
                log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                w_CMD.ExecuteNonQuery()
                '+++++++++++++++++++++++++++++++++++++++++++++++++

                strSQL = "SELECT Requisition_No FROM DELIV_List "
                strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND DELIV_List_ID=" & DELIV_List_id & ";"

                If p_Dept = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If

                setCommandObj(w_CMD, Nothing, strSQL)
                ' The requisition number is read back from the stored header and re-escaped. It is
                ' the key for the ORDER_History and DELIV_List lookups that follow.
                csREQSNO = chkEscapeString(w_CMD.ExecuteScalar())

                '+++++++++++++++++++++++++++++++++++++++++++++++++
                strSQL = "SELECT * FROM DELIV_History "
                strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                strSQL = strSQL & "AND DELIV_List_ID=" & DELIV_List_id & ";"

                If p_Dept = 0 Then
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If
                setCommandObj(w_CMD, Nothing, strSQL)
                ' This reader walks the freshly rebuilt lines and stays open for the whole loop.
                w_DR3 = setDataReader(w_CMD)

                '+++++++++++++++++++++++++++++++++++++++++++++++++
                setCommandObj(w_CMDD, w_CONN, "")
                ' Three commands share one connection: w_CMD holds the outer reader, w_CMDD the
                ' inner DELIV_List reader and w_CMDW the updates. This lets both readers stay open
                ' while writes run.
                setCommandObj(w_CMDW, w_CONN, "")

                ' Applies each rebuilt line's delivered quantity to every matching DELIV_History
                ' line and to PARTS_Master stock.
                Do While w_DR3.Read
                    If w_DR3.Item("cbox") Then

                        ciADLB = w_DR3.Item("PARTS_Master_ID")
                        ciOuted = NULLToZERO(w_DR3.Item("DELIV"))

                        ciORDR = getORDEASSES(p_strConn, csREQSNO, ciADLB, p_CompanyID, p_ShipID, p_Dept)
                        ciADLH = getORDERODR(p_strConn, csREQSNO, ciADLB, p_CompanyID, p_ShipID, p_Dept)
                        '+++++++++++++++++++++++++++
                        strSQL = "SELECT * FROM DELIV_List "
                        strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                        strSQL = strSQL & "AND Requisition_No='" & csREQSNO & "';"

                        If p_Dept = 0 Then
                            strSQL = Replace(strSQL, "='E'", "<>'E'")
                        End If
                        setCommandObj(w_CMDD, Nothing, strSQL)
                        w_DR1 = setDataReader(w_CMDD)
                        ' Every DELIV_List header with the same requisition number, not only the
                        ' one just built, gets its line for this part updated.
                        Do While w_DR1.Read
                            strSQL = "UPDATE DELIV_History SET "
                            ' For example, DELIV 4 sets DELIV=4, ONHND=ONHND+4 and ONODR=ONODR-4
                            ' on each matching history line.
                            strSQL = strSQL & "DELIV=" & ciOuted & ","
                            strSQL = strSQL & "ONHND=ONHND+" & ciOuted & ","
                            strSQL = strSQL & "ONODR=ONODR-" & ciOuted & " "


                            strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
                            strSQL = strSQL & "AND DELIV_List_ID=" & w_DR1.Item("DELIV_List_ID") & " AND Parts_Master_ID=" & ciADLB & ";"

                            If p_Dept = 0 Then
                                strSQL = Replace(strSQL, "='E'", "<>'E'")
                            End If
                            setCommandObj(w_CMDW, Nothing, strSQL)
                            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
                            w_CMDW.ExecuteNonQuery()

                        Loop
                        Call closeDataReader(w_DR1)

                        ' PARTS_Master ONHND rises by the quantity and ONODR falls by it, each
                        ' floored at zero. For example, ONHND 6 and ONODR 6 with quantity 4 give
                        ' 10 and 2, followed by a REQD recompute.
                        updatePARTSMasterONHND(p_strConn, ciADLB, ciOuted, p_CompanyID, p_ShipID, p_Dept)
                        ciOuted = -ciOuted
                        updatePARTSMasterONORD(p_strConn, ciADLB, ciOuted, p_CompanyID, p_ShipID, p_Dept)
                        updateREQD(p_strConn, ciADLB, p_CompanyID, p_ShipID, p_Dept)
                    End If
                Loop
                Call closeDataReader(w_DR3)

                ' Readers are closed before the connection, and all three commands are disposed
                ' afterwards.
                Call closeDatabase(w_CONN)
                Call subDispose(w_CMDW)
                Call subDispose(w_CMDD)
                Call subDispose(w_CMD)
                ' rtn becomes True only on this full path through the header and detail rebuild.
                rtn = True
                ' == 2008/01/29 == current structure of DB(D_List) == ADD -- END
            End If
        End If

        ' Excel cleanup runs on every path. The workbook was only read, so it is closed without
        ' Save.
        Call MRComObject(xlsRange)
        Call MRComObject(xlsSheet2)
        Call MRComObject(xlsSheets)
        If Not xlsBook Is Nothing Then
            xlsBook.Close()
            Call MRComObject(xlsBook)
        End If
        Call MRComObject(xlsBooks)
        If Not app Is Nothing Then
            app.Quit()
        End If
        Call MRComObject(app)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return rtn
    End Function
    ''' <summary>
    ''' Returns ORDER_History.ORDR for one part under the ORDER_List row with the given requisition
    ''' number. It opens and closes its own connection. Returns 0 when the list is not found, the
    ''' value is NULL, or the stored value is negative.
    ''' </summary>
    Private Function getORDERODR(ByVal p_strConn As String, ByVal p_REQSNO As String, ByVal p_PID As Long, ByVal p_CompanyID As Integer, ByVal p_ShipID As Integer, ByVal p_Dept As Short) As Long
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim w_CONN As Object = Nothing
        Dim w_CMD As Object = Nothing
        Dim strSQL As String
        Dim rc As Long = 0
        Dim ciORDR As Long = 0

        strSQL = "SELECT ORDER_List_ID FROM ORDER_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND Requisition_No='" & p_REQSNO & "';"

        If p_Dept = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        w_CONN = openDatabase(p_strConn)
        setCommandObj(w_CMD, w_CONN, strSQL)
        ' ExecuteScalar returns the first column of the first row, so with duplicate requisition
        ' numbers only the first list is used.
        rc = w_CMD.ExecuteScalar()

        ' When no list matches, rc stays at zero and the history query is skipped.
        If NULLToZERO(rc) > 0 Then
            strSQL = "SELECT ORDR FROM ORDER_History "
            strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND ORDER_List_ID=" & rc & " And  PARTS_Master_ID=" & p_PID & ";"

            If p_Dept = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            setCommandObj(w_CMD, Nothing, strSQL)
            ciORDR = NULLToZERO(w_CMD.ExecuteScalar())
            ' Negative quantities are clamped to 0, so callers never get a negative ordered
            ' amount.
            If NULLToZERO(ciORDR) < 0 Then
                ciORDR = 0
            End If
        End If
        Call closeDatabase(w_CONN)
        Call subDispose(w_CMD)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return ciORDR
    End Function

    ''' <summary>
    ''' Same lookup path as getORDERODR, but returns ORDER_History.ASSES, with the same NULL
    ''' handling and the same 0 floor.
    ''' </summary>
    Private Function getORDEASSES(ByVal p_strConn As String, ByVal p_REQSNO As String, ByVal p_PID As Long, ByVal p_CompanyID As Integer, ByVal p_ShipID As Integer, ByVal p_Dept As Short) As Long
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim w_CONN As Object = Nothing
        Dim w_CMD As Object = Nothing
        Dim strSQL As String
        Dim rc As Long = 0
        Dim ciORDR As Long = 0

        strSQL = "SELECT ORDER_List_ID FROM ORDER_List "
        strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND Requisition_No='" & p_REQSNO & "';"

        If p_Dept = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        w_CONN = openDatabase(p_strConn)
        setCommandObj(w_CMD, w_CONN, strSQL)
        rc = w_CMD.ExecuteScalar()
        If NULLToZERO(rc) > 0 Then
            strSQL = "SELECT ASSES FROM ORDER_History "
            strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND ORDER_List_ID=" & rc & " AND PARTS_Master_ID=" & p_PID & ";"

            If p_Dept = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            setCommandObj(w_CMD, Nothing, strSQL)
            ciORDR = NULLToZERO(w_CMD.ExecuteScalar())
            If NULLToZERO(ciORDR) < 0 Then
                ciORDR = 0
            End If
        End If
        Call closeDatabase(w_CONN)
        Call subDispose(w_CMD)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return ciORDR
    End Function

    ''' <summary>
    ''' Adds p_ordr to PARTS_Master.ONODR for one part and writes the result as an absolute value,
    ''' floored at 0. It uses its own connection. Returns the new value, or 0 when the part row is
    ''' not found.
    ''' </summary>
    Private Function updatePARTSMasterONORD(ByVal p_strConn As String, ByVal p_PID As Integer, ByVal p_ordr As Integer, ByVal p_CompanyID As Integer, ByVal p_ShipID As Integer, ByVal p_Dept As Short) As Long
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim w_CONN As Object = Nothing
        Dim w_CMD1 As Object = Nothing
        Dim w_CMD2 As Object = Nothing
        Dim w_DR1 As Object = Nothing
        Dim strSQL As String

        Dim rc As Long = 0

        strSQL = "SELECT * FROM PARTS_Master "
        strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND PARTS_Master_ID=" & p_PID & ";"

        If p_Dept = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If
        w_CONN = openDatabase(p_strConn)
        setCommandObj(w_CMD1, w_CONN, strSQL)
        ' The reader stays open while w_CMD2 executes the UPDATE on the same connection.
        w_DR1 = w_CMD1.ExecuteReader()

        If w_DR1.Read Then
            ' Read-modify-write. For example, ONODR 3 with p_ordr -5 gives -2, which is stored as
            ' 0. The lost 2 is not carried anywhere.
            rc = w_DR1.Item("ONODR") + p_ordr
            If rc < 0 Then
                rc = 0
            End If
            strSQL = "UPDATE PARTS_Master SET "
            strSQL = strSQL & "ONODR=" & rc & " "

            strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND PARTS_Master_ID=" & p_PID & ";"

            If p_Dept = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If
            ' A second command object is created so the UPDATE doesn't replace the command that
            ' holds the open reader.
            setCommandObj(w_CMD2, w_CONN, strSQL)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            w_CMD2.ExecuteNonQuery()
        End If
        Call closeDataReader(w_DR1)
        Call closeDatabase(w_CONN)
        Call subDispose(w_DR1)
        Call subDispose(w_CMD1)
        Call subDispose(w_CMD2)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return rc
    End Function

    ''' <summary>
    ''' Same read, add, floor at 0 and write pattern as updatePARTSMasterONORD, applied to ONHND.
    ''' </summary>
    Public Function updatePARTSMasterONHND(ByVal p_strConn As String, ByVal p_PID As Integer, ByVal p_ordr As Integer, ByVal p_CompanyID As Integer, ByVal p_ShipID As Integer, ByVal p_Dept As Short) As Long
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim w_CONN As Object = Nothing
        Dim w_CMD As Object = Nothing
        Dim w_CMD1 As Object = Nothing
        Dim w_DR1 As Object = Nothing
        Dim strSQL As String
        Dim rc As Long = 0

        w_CONN = openDatabase(p_strConn)
        setCommandObj(w_CMD1, w_CONN, "")

        strSQL = "SELECT * FROM PARTS_Master "
        strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND PARTS_Master_ID=" & p_PID & ";"

        If p_Dept = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        setCommandObj(w_CMD, w_CONN, strSQL)
        w_DR1 = setDataReader(w_CMD)

        If w_DR1.Read Then
            ' For example, ONHND 10 with p_ordr -4 gives 6, and with p_ordr -12 it gives 0.
            rc = w_DR1.Item("ONHND") + p_ordr
            If rc < 0 Then
                rc = 0
            End If
            strSQL = "UPDATE PARTS_Master SET "
            strSQL = strSQL & "ONHND=" & rc & " "

            strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND PARTS_Master_ID=" & p_PID & ";"

            If p_Dept = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            setCommandObj(w_CMD1, Nothing, strSQL)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            w_CMD1.ExecuteNonQuery()
        End If
        Call closeDataReader(w_DR1)
        Call closeDatabase(w_CONN)
        Call subDispose(w_DR1)
        Call subDispose(w_CMD)
        Call subDispose(w_CMD1)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return rc
    End Function

    ''' <summary>
    ''' Recomputes PARTS_Master.REQD for one part as the shortfall of on-hand plus on-order stock
    ''' against STD. It uses its own connection and returns the value written, or 0 when the part
    ''' row is not found.
    ''' </summary>
    Public Function updateREQD(ByVal p_strConn As String, ByVal p_PID As Long, ByVal p_CompanyID As Integer, ByVal p_ShipID As Integer, ByVal p_Dept As Short) As Integer
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim w_CONN As Object = Nothing
        Dim w_CMD As Object = Nothing
        Dim w_CMD1 As Object = Nothing
        Dim w_DR1 As Object = Nothing
        Dim strSQL As String
        Dim rc As Long = 0

        w_CONN = openDatabase(p_strConn)

        strSQL = "SELECT * FROM PARTS_Master "
        strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND PARTS_Master_ID=" & p_PID & ";"

        If p_Dept = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        setCommandObj(w_CMD1, w_CONN, strSQL)
        w_DR1 = setDataReader(w_CMD1)

        If w_DR1.Read Then
            ' REQD = STD - (ONHND + ONODR) when positive. For example, STD 10, ONHND 4 and ONODR 3
            ' give 3; ONHND 8 and ONODR 5 give 0, because rc stays at its initial 0. NULL columns
            ' count as zero.
            If (NULLToZERO(w_DR1.Item("ONHND")) + NULLToZERO(w_DR1.Item("ONODR"))) < NULLToZERO(w_DR1.Item("STD")) Then
                rc = NULLToZERO(w_DR1.Item("STD")) - (NULLToZERO(w_DR1.Item("ONHND")) + NULLToZERO(w_DR1.Item("ONODR")))
                If rc < 0 Then
                    rc = 0
                End If
            End If
            ' REQD is written even when no shortfall exists, so a stale positive REQD is reset to
            ' 0.
            strSQL = "UPDATE PARTS_Master SET "
            strSQL = strSQL & "REQD=" & rc & " "

            strSQL = strSQL & "WHERE COMPANY_ID=" & p_CompanyID & " AND SHIP_ID=" & p_ShipID & " AND DEPT_CODE='E' "
            strSQL = strSQL & "AND PARTS_Master_ID=" & p_PID & ";"

            If p_Dept = 0 Then
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            setCommandObj(w_CMD, w_CONN, strSQL)
            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
            w_CMD.ExecuteNonQuery()
        End If
        Call closeDataReader(w_DR1)
        Call closeDatabase(w_CONN)
        Call subDispose(w_DR1)
        Call subDispose(w_CMD1)
        Call subDispose(w_CMD)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return rc
    End Function

    ''' <summary>
    ''' Releases one COM wrapper and clears the caller's variable through ByRef. Repeated calls on
    ''' the same variable become no-ops, which is why the shared cleanup blocks can release
    ''' variables already released inside loops.
    ''' </summary>
    Private Sub MRComObject(Of T As Class)(ByRef p_objCom As T _
                                           , Optional ByVal p_force As Boolean = False)
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim rc As Integer

        ' Nothing is returned from at once, so already-cleared variables cost only the trace
        ' lines.
        If p_objCom Is Nothing Then
            Return
        End If
        Try
            ' Non-COM objects are not released, but they are still cleared by the Finally block.
            ' p_force selects FinalReleaseComObject, which drops all references instead of one.
            If IsComObject(p_objCom) Then
                If p_force Then
                    rc = FinalReleaseComObject(p_objCom)
                Else
                    rc = ReleaseComObject(p_objCom)
                End If
            End If
        Finally
            ' Runs even if the release throws, so the caller's variable is cleared on every path.
            p_objCom = Nothing
        End Try
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
    ''' <summary>
    ''' Escapes quote characters in a value before it is embedded in a SQL string literal, using the
    ''' rule for the dialect chosen by m_DBType.
    ''' </summary>
    Private Function chkEscapeString(ByVal p_str As String) As String
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim rtn As String = p_str
        If m_DBType = 0 Then
            ' Dialect 0 doubles single quotes, so O'Brien becomes O''Brien.
            rtn = Replace(rtn, "'", "''", 1, -1, CompareMethod.Text)
        Else
            ' Backslashes are doubled first, so the backslashes added for quotes are not doubled
            ' again. For example, a\'b becomes a\\\'b, and a double quote becomes \".
            rtn = Replace(rtn, "\", "\\", 1, -1, CompareMethod.Text)
            rtn = Replace(rtn, "'", "\'", 1, -1, CompareMethod.Text)
            rtn = Replace(rtn, """", "\""", 1, -1, CompareMethod.Text)
        End If
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return rtn
    End Function

End Class
