' Two groups of helpers sit here: supplier lookups and spreadsheet export. The three supplier
' lookups each run the same SUPPLIER_Master query for the current company and a supplier code,
' then return one column from the first matching row. The three export routines share one flow:
' ask for a target .xls path, hand the spread control to an export class, and report the Boolean
' outcome in a message box. Option Strict Off lets the untyped DataRow values be assigned straight
' to String or Integer results without explicit casts.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Runtime.InteropServices

Partial Module mdlExcelFunction

    ''' <summary>
    ''' Returns SUPPLIER_Name for the supplier whose code matches p_supName within glbCompanyID. If
    ''' nothing matches, it returns "". If several rows match, only the first row the query returns
    ''' is used.
    ''' </summary>
    Public Function getSupplierName(ByVal p_supName As String) As String
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnCMN As Object = Nothing  'DBn[hl` CMN(ΉjpDBNV
        Dim cmdCMN As Object = Nothing 'DBoΉR}h[
        Dim drCMN As Object = Nothing  'DBΉǂݍݏI|C^

        Dim dtList As DataTable = Nothing

        Dim strSQL As String     'p SQL

        Dim rtnDB As Boolean         'DB̖߂lbZ[Wp
        Dim strRet As String = ""

        ''SQLv

        strSQL = "SELECT * FROM SUPPLIER_Master"
        ' glbCompanyID is joined without quotes, so it is compared as a number. The supplier code
        ' is quoted, and single quotes in it are doubled so the value stays inside the literal.
        ' For example, O'Neil becomes 'O''Neil'.
        strSQL = strSQL + " WHERE COMPANY_ID=" & glbCompanyID
        strSQL = strSQL + " AND SUPPLIER_Code='" & Replace(p_supName, "'", "''") & "'"

        ' f[^擾
        cnCMN = openDatabase(glbCNN_CMNDB)

        setCommandObj(cmdCMN, cnCMN, strSQL)
        ' The rows are read from dtList after this call. The value it returns is kept only so it
        ' can be passed to subDispose later.
        drCMN = setDataAdapter(cmdCMN, dtList)

        ' An empty result leaves the "" default in place rather than reading a row that does not
        ' exist.
        If dtList.Rows.Count > 0 Then
            strRet = dtList.Rows(0)("SUPPLIER_Name")
        End If

        'f[^x[Xڑ
        closeDatabase(cnCMN)
        'I u Jω
        subDispose(dtList)
        'I v^@NGXϐ
        subDispose(drCMN)
        'I u Rϐ
        subDispose(cmdCMN)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return strRet

    End Function
    ''' <summary>
    ''' Runs the same query as getSupplierName but returns the PERSON column. It is private, so only
    ''' code in this module can call it.
    ''' </summary>
    Private Function getSupplierPerson(ByVal p_supName As String) As String
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnCMN As Object = Nothing  'DBn[hl` CMN(ΉjpDBNV
        Dim cmdCMN As Object = Nothing 'DBoΉR}h[
        Dim drCMN As Object = Nothing  'DBΉǂݍݏI|C^

        Dim dtList As DataTable = Nothing

        Dim strSQL As String     'p SQL

        Dim rtnDB As Boolean         'DB̖߂lbZ[Wp
        Dim strRet As String = ""

        ''SQLv

        strSQL = "SELECT * FROM SUPPLIER_Master"
        strSQL = strSQL + " WHERE COMPANY_ID=" & glbCompanyID
        strSQL = strSQL + " AND SUPPLIER_Code='" & Replace(p_supName, "'", "''") & "'"

        ' f[^擾
        cnCMN = openDatabase(glbCNN_CMNDB)

        setCommandObj(cmdCMN, cnCMN, strSQL)
        drCMN = setDataAdapter(cmdCMN, dtList)

        If dtList.Rows.Count > 0 Then
            ' The Object value is converted implicitly to String, which relies on Option Strict
            ' Off.
            strRet = dtList.Rows(0)("PERSON")
        End If

        'f[^x[Xڑ
        closeDatabase(cnCMN)
        'I u Jω
        subDispose(dtList)
        'I v^@NGXϐ
        subDispose(drCMN)
        'I u Rϐ
        subDispose(cmdCMN)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return strRet

    End Function
    ''' <summary>
    ''' Runs the same supplier query and returns MAIL_TEMPLATE_ID. If no supplier matches, it
    ''' returns 0, so callers cannot tell a missing supplier from a stored 0.
    ''' </summary>
    Private Function getSupplierMailTemplateID(ByVal p_supName As String) As Integer
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnCMN As Object = Nothing  'DBn[hl` CMN(ΉjpDBNV
        Dim cmdCMN As Object = Nothing 'DBoΉR}h[
        Dim drCMN As Object = Nothing  'DBΉǂݍݏI|C^

        Dim dtList As DataTable = Nothing

        Dim strSQL As String     'p SQL

        Dim rtnDB As Boolean         'DB̖߂lbZ[Wp
        Dim intRet As Integer = 0

        ''SQLv

        strSQL = "SELECT * FROM SUPPLIER_Master"
        strSQL = strSQL + " WHERE COMPANY_ID=" & glbCompanyID
        strSQL = strSQL + " AND SUPPLIER_Code='" & Replace(p_supName, "'", "''") & "'"

        ' f[^擾
        cnCMN = openDatabase(glbCNN_CMNDB)

        setCommandObj(cmdCMN, cnCMN, strSQL)
        drCMN = setDataAdapter(cmdCMN, dtList)

        If dtList.Rows.Count > 0 Then
            ' The column value is converted implicitly to Integer under Option Strict Off.
            intRet = dtList.Rows(0)("MAIL_TEMPLATE_ID")
        End If

        'f[^x[Xڑ
        closeDatabase(cnCMN)
        'I u Jω
        subDispose(dtList)
        'I v^@NGXϐ
        subDispose(drCMN)
        'I u Rϐ
        subDispose(cmdCMN)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
        Return intRet

    End Function

    ''' <summary>
    ''' Exports the given spread through clsExportPartsList to a file the user picks. aSpread is
    ''' only passed on to the export class and is never reassigned here.
    ''' </summary>
    Public Sub ExportParts(ByRef aSpread As FpSpread, ByVal aTitleName As String)
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        'Excel oͷ}~Ή 

        Dim SaveFile As SaveFileDialog = New SaveFileDialog()
        With SaveFile
            ' The filter offers only *.xls, and AddExtension adds .xls when the user types a name
            ' without an extension.
            .Filter = "Excel Files|*.xls"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .AddExtension = True
            '---s15.11.10
            If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
                ' The suggested name is built as title_shipcode_Deck_yyyy-MM-dd.xls. For example,
                ' title Parts and ship ABC give Parts_ABC_Deck_ followed by today's date and .xls.
                ' Any department other than Dept_D gets _Engine_ instead.
                .FileName = aTitleName + "_" + glbAppInfo.SHIP_CODE + "_Deck_" + Format(Now, "yyyy-MM-dd") + ".xls"
            Else
                .FileName = aTitleName + "_" + glbAppInfo.SHIP_CODE + "_Engine_" + Format(Now, "yyyy-MM-dd") + ".xls"
            End If
            '---e15.11.10
            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                ' A Cancel result returns before the wait cursor is set, so no export class is
                ' created and no file is written.
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return
            End If
        End With

        '-----
        'Excel ϊ
        '-----
        Cursor.Current = Cursors.WaitCursor

        ' The export class receives the spread and the title. The chosen path is supplied
        ' separately to ExportExcel.
        Dim dsx As New clsExportPartsList(aSpread, aTitleName)
        Dim IsOK As Boolean

        ' The wait cursor stays on until ExportExcel returns. The result below depends only on the
        ' Boolean it returns.
        IsOK = dsx.ExportExcel(SaveFile.FileName)

        Cursor.Current = Cursors.Default
        ' Failure shows the Hand icon and success shows no icon. Both outcomes are logged at warn
        ' level and stored in the shared glbMSG before display.
        If IsOK = False Then
            '' uG[܂vb
            glbMSG = setIfLangText("Export failed.", "エクスポートに失敗しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Hand, CType(-1, MessageBoxDefaultButton))
        Else
            '' uI܂B
            glbMSG = setIfLangText("Data export has been completed.", "エクスポートは正常に終了しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Follows the same dialog, naming, cursor and message steps as ExportParts. The only
    ''' difference is that clsExportHistoryList performs the export.
    ''' </summary>
    Public Sub ExportHistory(ByRef aSpread As FpSpread, ByVal aTitleName As String)
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        'Excel oͷ}~Ή 

        Dim SaveFile As SaveFileDialog = New SaveFileDialog()
        With SaveFile
            .Filter = "Excel Files|*.xls"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .AddExtension = True
            '---s15.11.10
            If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
                .FileName = aTitleName + "_" + glbAppInfo.SHIP_CODE + "_Deck_" + Format(Now, "yyyy-MM-dd") + ".xls"
            Else
                .FileName = aTitleName + "_" + glbAppInfo.SHIP_CODE + "_Engine_" + Format(Now, "yyyy-MM-dd") + ".xls"
            End If
            '---e15.11.10
            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return
            End If
        End With

        '-----
        'Excel ϊ
        '-----
        Cursor.Current = Cursors.WaitCursor

        ' This export class is the only step that differs from the other two export routines. A
        ' change to the shared flow must be repeated in all three.
        Dim dsx As New clsExportHistoryList(aSpread, aTitleName)
        Dim IsOK As Boolean

        IsOK = dsx.ExportExcel(SaveFile.FileName)

        Cursor.Current = Cursors.Default
        ' The failure and success messages are identical to those in ExportParts.
        If IsOK = False Then
            '' uG[܂vb
            glbMSG = setIfLangText("Export failed.", "エクスポートに失敗しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Hand, CType(-1, MessageBoxDefaultButton))
        Else
            '' uI܂B
            glbMSG = setIfLangText("Data export has been completed.", "エクスポートは正常に終了しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Follows the same flow as ExportParts, with clsExportIHMPartsList building the workbook from
    ''' the spread.
    ''' </summary>
    Public Sub ExportIHMParts(ByRef aSpread As FpSpread, ByVal aTitleName As String)
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        'Excel oͷ}~Ή 

        Dim SaveFile As SaveFileDialog = New SaveFileDialog()
        With SaveFile
            .Filter = "Excel Files|*.xls"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .AddExtension = True
            '---s15.11.10
            If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
                .FileName = aTitleName + "_" + glbAppInfo.SHIP_CODE + "_Deck_" + Format(Now, "yyyy-MM-dd") + ".xls"
            Else
                .FileName = aTitleName + "_" + glbAppInfo.SHIP_CODE + "_Engine_" + Format(Now, "yyyy-MM-dd") + ".xls"
            End If
            '---e15.11.10
            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod().Name)
                Return
            End If
        End With

        '-----
        'Excel ϊ
        '-----
        Cursor.Current = Cursors.WaitCursor

        ' The spread and title are passed to clsExportIHMPartsList. The file path is given
        ' afterwards to ExportExcel.
        Dim dsx As New clsExportIHMPartsList(aSpread, aTitleName)
        Dim IsOK As Boolean

        IsOK = dsx.ExportExcel(SaveFile.FileName)

        Cursor.Current = Cursors.Default
        ' A False result from ExportExcel is the only path that reports failure. Both branches
        ' overwrite glbMSG.
        If IsOK = False Then
            '' uG[܂vb
            glbMSG = setIfLangText("Export failed.", "エクスポートに失敗しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Hand, CType(-1, MessageBoxDefaultButton))
        Else
            '' uI܂B
            glbMSG = setIfLangText("Data export has been completed.", "エクスポートは正常に終了しました。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
        End If

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub


End Module
