Imports log4net
Imports System.Reflection

''' <summary>
''' マスタ詳細（マスタタブの[詳細][修正][追加]、一覧のダブルクリック）
''' Shows, changes or adds one master record of the master tab's current list: equipment
''' (M_EQUIPMENT), stores (STORES_Master) or, on the office side, suppliers (SUPPLIER_Master).
''' glbMasterEditMode 0: detail (read only), 1: modify the active row, 2: append. The record is
''' found by the code in column 0 of the list. After saving, the list is reloaded.
''' </summary>
Public Class frmMasterDetail

    Private Shared ReadOnly log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>マスタの種類（マスタタブのページ順）</summary>
    Friend Enum MasterKind As Integer
        ''' <summary>
        ''' The numeric values match the page order of the master tab, because getMasterList
        ''' converts the tab's SelectedIndex straight into this enum.
        ''' </summary>
        Equipment = 0
        Stores = 1
        Supplier = 2
    End Enum

    ''' <summary>各マスタの項目：列名、英語名、日本語名、最大長</summary>
    Private Shared ReadOnly m_Fields As New Dictionary(Of MasterKind, String(,)) From {
        {MasterKind.Equipment, New String(,) {
            {"EQUIP_CODE", "Equipment Code", "機器コード", "8"},
            {"EQUIP_NAME", "Equipment Name", "機器名", "255"},
            {"EQUIP_TYPE", "Type", "型式", "100"},
            {"EQUIP_MODEL", "Model", "モデル", "100"},
            {"MAKER_NAME", "Maker", "メーカー", "100"}}},
        {MasterKind.Stores, New String(,) {
            {"STORES_Code", "Stores Code", "倉庫品コード", "50"},
            {"STORES_Name", "Stores Name", "倉庫品名", "100"}}},
        {MasterKind.Supplier, New String(,) {
            {"SUPPLIER_CODE", "Supplier Code", "業者コード", "15"},
            {"SUPPLIER_NAME", "Supplier Name", "業者名", "50"},
            {"PERSON", "Person in Charge", "担当者", "50"},
            {"EMAIL", "E-mail", "メールアドレス", "50"},
            {"TEL", "TEL", "電話番号", "50"},
            {"FAX", "FAX", "FAX番号", "50"},
            {"ADDRESS", "Address", "住所", "255"},
            {"CURRENCY", "Currency", "通貨", "50"}}}}

    ''' <summary>
    ''' Set in Load through getMasterList's ByRef argument before anything else reads it. It selects
    ''' the field table, the SQL table and the connection.
    ''' </summary>
    Private m_Kind As MasterKind
    ''' <summary>
    ''' The code of the record shown, taken from column 0 of the list's active row. It stays "" when
    ''' appending or when no valid row is active.
    ''' </summary>
    Private m_Code As String = ""
    ''' <summary>業者の発注メールテンプレート（SUPPLIER_Master.MAIL_TEMPLATE_ID、-1:未設定）</summary>
    Private m_MailTemplateID As Integer = -1
    ''' <summary>
    ''' Eight boxes and labels are available, which is exactly the size of the largest field table
    ''' (supplier). Index i here matches row i of m_Fields for the current kind.
    ''' </summary>
    Private m_Text() As TextBox
    Private m_Label() As Label

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' The order of these arrays must match the row order of m_Fields. Index 0 is always the
        ' code box, which modify mode locks and the input check tests.
        m_Text = New TextBox() {txtItem1, txtItem2, txtItem3, txtItem4, txtItem5, txtItem6, txtItem7, txtItem8}
        m_Label = New Label() {lblItem1, lblItem2, lblItem3, lblItem4, lblItem5, lblItem6, lblItem7, lblItem8}
        If glbAppInfo.LANG = 1 Then
            setJText(btnSave, "保存", True, 0.0F)
            setJText(btnMailTemplate, "メールテンプレート", True, 0.0F)
            setJText(btnClose, "閉じる", True, 0.0F)
        End If

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)
    End Sub

    Private Sub frmMasterDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod.Name)

        ' getMasterList must run before m_Fields(m_Kind) is read, since it is what assigns m_Kind
        ' from the selected tab.
        Dim sprList As FarPoint.Win.Spread.FpSpread = getMasterList(m_Kind)
        Dim f As String(,) = m_Fields(m_Kind)

        For i As Integer = 0 To m_Text.Length - 1
            ' Rows beyond the kind's field count are hidden and cleared. For stores (two fields)
            ' only boxes 0 and 1 stay visible.
            Dim used As Boolean = i <= f.GetUpperBound(0)
            m_Label(i).Visible = used
            m_Text(i).Visible = used
            m_Text(i).Text = ""
            If used Then
                m_Label(i).Text = setIfLangText(f(i, 1), f(i, 2))
                m_Text(i).MaxLength = CInt(f(i, 3))
            End If
        Next
        ' The height grows by 30 per field plus fixed margins. For example, equipment gets 14 +
        ' 5*30 + 50 = 214 and supplier gets 14 + 8*30 + 50 = 304. The buttons are then placed 40
        ' above the bottom.
        Me.ClientSize = New Size(Me.ClientSize.Width, 14 + (f.GetUpperBound(0) + 1) * 30 + 50)
        btnSave.Top = Me.ClientSize.Height - 40
        btnClose.Top = btnSave.Top
        btnMailTemplate.Top = btnSave.Top
        ' 業者は発注メールのテンプレートを選ぶ
        btnMailTemplate.Visible = (m_Kind = MasterKind.Supplier)
        ' Reset on every load so a template chosen earlier cannot carry over. For suppliers,
        ' readMaster may overwrite it with the stored value.
        m_MailTemplateID = -1

        Select Case m_Kind
            Case MasterKind.Equipment : Me.Text = setIfLangText("Equipment Master", "機器マスタ")
            Case MasterKind.Stores : Me.Text = setIfLangText("Stores Master", "倉庫品マスタ")
            Case Else : Me.Text = setIfLangText("Supplier Master", "業者マスタ")
        End Select

        ' 詳細・修正：一覧の選択行のコードでレコードを読む
        m_Code = ""
        ' Only detail (0) and modify (1) read a record. Append (2) starts from the cleared boxes.
        If glbMasterEditMode <> 2 AndAlso sprList IsNot Nothing Then
            Dim iRow As Integer = sprList.Sheets(0).ActiveRowIndex
            ' Guards against no active row (index -1) or an index past the end. In that case the
            ' boxes stay empty and m_Code stays "".
            If iRow >= 0 And iRow < sprList.Sheets(0).RowCount Then
                m_Code = DECODE_Str(sprList.Sheets(0).GetValue(iRow, 0))
                readMaster()
            End If
        End If

        ' 詳細は参照のみ、修正はコード以外を変更可
        For i As Integer = 0 To m_Text.Length - 1
            ' Mode 0 locks every box, mode 1 locks only the code box (index 0) so the WHERE key
            ' cannot change, and mode 2 leaves all boxes editable.
            m_Text(i).ReadOnly = (glbMasterEditMode = 0) Or (glbMasterEditMode = 1 And i = 0)
        Next
        btnSave.Visible = (glbMasterEditMode <> 0)

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod.Name)
    End Sub

    Private Sub frmMasterDetail_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' 閉じるたびに破棄する（次回は新しいインスタンス）
        Me.Dispose()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The array is sized to the current kind's field count, so only the visible boxes are
        ' read, and each value is trimmed.
        Dim vals(m_Fields(m_Kind).GetUpperBound(0)) As String
        For i As Integer = 0 To vals.Length - 1
            vals(i) = Trim(m_Text(i).Text)
        Next

        Dim errMsg As String = chkMasterInput(m_Kind, glbMasterEditMode, vals)
        If errMsg <> "" Then
            glbMSG = errMsg
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            ' Saving stops here and the form stays open. Focus goes back to the code box whichever
            ' check failed.
            gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
            m_Text(0).Focus()
            Exit Sub
        End If

        ' In append mode the duplicate check has already run inside chkMasterInput. Modify relies
        ' on the locked code box to target the same record.
        saveMaster(m_Kind, glbMasterEditMode, vals, m_MailTemplateID)
        Call reloadMasterList(m_Kind)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' 発注メールテンプレートの編集・選択（業者）。修正・追加中は選んだテンプレートを業者に設定する
    ''' </summary>
    Private Sub btnMailTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMailTemplate.Click
        Dim dlg As New dlgEditMailTemplate
        dlg.CompanyCode = glbCompanyCODE
        dlg.SelectedTemplateID = m_MailTemplateID
        ' 選ぶのは修正・追加中だけ：その時は OK を見せる（設計では隠れていて、編集だけの画面）
        dlg.OK_Button.Visible = (glbMasterEditMode <> 0)
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK AndAlso glbMasterEditMode <> 0 Then
            Dim tpl As ExchangeDataAccessLib.OrderMailTemplate = TryCast(dlg.cmbTemplateList.SelectedItem, ExchangeDataAccessLib.OrderMailTemplate)
            ' The ID changes only when OK was pressed outside detail mode and the selected item is
            ' an OrderMailTemplate. Otherwise the previous value, possibly -1, is kept.
            If tpl IsNot Nothing Then m_MailTemplateID = tpl.ID
        End If
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' マスタタブで選ばれている一覧（種類も決める）
    ''' </summary>
    Private Function getMasterList(ByRef pKind As MasterKind) As FarPoint.Win.Spread.FpSpread
        ' With SYSMODE 0 only equipment and stores lists exist. Any other tab index, including
        ' Supplier, falls back to Equipment.
        If glbAppInfo.SYSMODE = 0 Then
            pKind = CType(frmMain_DALTETEC.tabMasterList.SelectedIndex, MasterKind)
            If pKind = MasterKind.Stores Then Return frmMain_DALTETEC.sprMasterStore
            pKind = MasterKind.Equipment
            Return frmMain_DALTETEC.sprMasterEquip
        End If
        ' On the other system mode all three kinds are possible. An index that is none of them,
        ' such as -1, is treated as Equipment.
        pKind = CType(frmMain_HQS.tabMasterList.SelectedIndex, MasterKind)
        Select Case pKind
            Case MasterKind.Stores : Return frmMain_HQS.sprMasterStore
            Case MasterKind.Supplier : Return frmMain_HQS.sprMasterSupplier
        End Select
        pKind = MasterKind.Equipment
        Return frmMain_HQS.sprMasterEquip
    End Function

    ''' <summary>
    ''' 保存後の一覧の再表示
    ''' </summary>
    Private Sub reloadMasterList(ByVal pKind As MasterKind)
        Select Case pKind
            Case MasterKind.Equipment : Call setEquipList()
            Case MasterKind.Stores : Call setStoresList()
            Case MasterKind.Supplier : Call setSupplierList()
        End Select
    End Sub

    ''' <summary>
    ''' SQL の値をパラメタにする：値を args に足し、その記号 {n} を返す（記号は SQL の出現順に作る）
    ''' </summary>
    Private Shared Function P(ByVal args As List(Of Object), ByVal pValue As Object) As String
        ' Placeholders are numbered by position in args. Two calls on an empty list return "{0}"
        ' and then "{1}", so the SQL text and args stay in step only if P is called in the order
        ' the placeholders appear.
        args.Add(pValue)
        Return "{" & (args.Count - 1) & "}"
    End Function

    ''' <summary>
    ''' テーブル名、接続先と、会社・船・部門の条件（値は args に足す）
    ''' </summary>
    Private Shared Function getMasterWhere(ByVal pKind As MasterKind, ByRef pTable As String, ByRef pCnn As String, ByVal args As List(Of Object)) As String
        Dim where As String
        Select Case pKind
            Case MasterKind.Equipment
                pTable = "M_EQUIPMENT" : pCnn = glbCNN_CMNDB
                ' Equipment and stores are filtered by company, ship and department. Suppliers are
                ' filtered by company only.
                where = "COMPANY_ID=" & P(args, glbCompanyID) & " AND SHIP_ID=" & P(args, glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E'"
            Case MasterKind.Stores
                pTable = "STORES_Master" : pCnn = glbCNN_SHPDB
                where = "COMPANY_ID=" & P(args, glbCompanyID) & " AND SHIP_ID=" & P(args, glbAppInfo.SHIP_ID) & " AND DEPT_CODE='E'"
            Case Else
                pTable = "SUPPLIER_Master" : pCnn = glbCNN_CMNDB
                where = "COMPANY_ID=" & P(args, glbCompanyID)
        End Select
        ' With INIT_DEPT 0 the department test is inverted to DEPT_CODE<>'E'. This matches
        ' saveMaster inserting "D" in that case, so the new rows fall inside the same filter.
        ' Suppliers have no department term, so nothing is replaced for them.
        If glbAppInfo.INIT_DEPT = 0 Then where = Replace(where, "='E'", "<>'E'")
        Return where
    End Function

    ''' <summary>
    ''' コードでレコードを読み、項目に表示する
    ''' </summary>
    Private Sub readMaster()
        Dim f As String(,) = m_Fields(m_Kind)
        Dim tbl As String = "", cnnStr As String = ""
        Dim args As New List(Of Object)
        Dim cnn As Object = Nothing, cmd As Object = Nothing, rd As Object = Nothing

        Dim where As String = getMasterWhere(m_Kind, tbl, cnnStr, args)
        ' The WHERE values take {0} onward, and the code gets the next placeholder. For equipment
        ' that is {0} company, {1} ship and {2} EQUIP_CODE.
        Dim sql As String = "SELECT * FROM " & tbl & " WHERE " & where & " AND " & f(0, 0) & "=" & P(args, m_Code) & ";"
        cnn = openDatabase(cnnStr)
        Call setParamCommand(cmd, cnn, sql, args.ToArray())
        rd = setDataReader(cmd)
        ' If no row matches, the boxes keep the empty text set in Load and m_MailTemplateID stays
        ' -1.
        If rd.Read() Then
            For i As Integer = 0 To f.GetUpperBound(0)
                m_Text(i).Text = DECODE_Str(rd(f(i, 0)))
            Next
            ' MAIL_TEMPLATE_ID is read only for suppliers. It is converted through NULLToZERO
            ' before CInt.
            If m_Kind = MasterKind.Supplier Then m_MailTemplateID = CInt(NULLToZERO(rd("MAIL_TEMPLATE_ID")))
        End If
        Call closeDataReader(rd)
        Call closeDatabase(cnn)
        Call subDispose(cmd)
    End Sub

    ''' <summary>
    ''' 入力チェック：コード必須（機器コードは英数字）、名称必須、追加時はコードの重複不可
    ''' </summary>
    ''' <returns>エラーメッセージ（正常時は ""）</returns>
    Friend Shared Function chkMasterInput(ByVal pKind As MasterKind, ByVal pMode As Integer, ByVal pValues() As String) As String
        ' The checks run in a fixed order and the first failure returns its message. The duplicate
        ' check queries the database, so it runs last and only in append mode.
        If pValues(0) = "" Then
            Return setIfLangText("Please input the code.", "コードを入力してください。")
        End If
        If pKind = MasterKind.Equipment AndAlso Not chkAlphanumeric(pValues(0)) Then
            Return setIfLangText("Please input the code in alphanumeric characters.", "コードは英数字で入力してください。")
        End If
        If pValues(1) = "" Then
            Return setIfLangText("Please input the name.", "名称を入力してください。")
        End If
        If pMode = 2 AndAlso existsMasterCode(pKind, pValues(0)) Then
            Return setIfLangText("This code is already registered.", "このコードは既に登録されています。")
        End If
        Return ""
    End Function

    ''' <summary>
    ''' コードが登録済みか
    ''' </summary>
    Friend Shared Function existsMasterCode(ByVal pKind As MasterKind, ByVal pCode As String) As Boolean
        Dim tbl As String = "", cnnStr As String = ""
        Dim args As New List(Of Object)
        Dim cnn As Object = Nothing, cmd As Object = Nothing

        Dim where As String = getMasterWhere(pKind, tbl, cnnStr, args)
        ' Counts rows with the same code inside the same company, ship and department scope, so
        ' the same code under another scope is not a duplicate.
        Dim sql As String = "SELECT Count(*) FROM " & tbl & " WHERE " & where & " AND " & m_Fields(pKind)(0, 0) & "=" & P(args, pCode) & ";"
        cnn = openDatabase(cnnStr)
        Call setParamCommand(cmd, cnn, sql, args.ToArray())
        Dim ct As Long = CLng(NULLToZERO(cmd.ExecuteScalar()))
        Call closeDatabase(cnn)
        Call subDispose(cmd)
        Return ct > 0
    End Function

    ''' <summary>
    ''' 保存：修正は UPDATE、追加は INSERT（倉庫品・業者のマスタIDは最大値+1、機器は EQUIP_ID）
    ''' 業者は発注メールテンプレート（pMailTemplateID、-1 は変更なし/0）も保存する
    ''' </summary>
    Friend Shared Sub saveMaster(ByVal pKind As MasterKind, ByVal pMode As Integer, ByVal pValues() As String, Optional ByVal pMailTemplateID As Integer = -1)
        Dim f As String(,) = m_Fields(pKind)
        Dim tbl As String = "", cnnStr As String = ""
        Dim cnn As Object = Nothing, cmd As Object = Nothing
        Dim sql As String
        Dim args As New List(Of Object)

        ' This call only fills tbl and cnnStr. It gets a throwaway list so that args stays empty
        ' and the SET or VALUES placeholders start at {0}.
        getMasterWhere(pKind, tbl, cnnStr, New List(Of Object))
        cnn = openDatabase(cnnStr)
        Try
            If pMode = 1 Then
                sql = "UPDATE " & tbl & " SET "
                ' The code column (row 0) is skipped in SET and used only in the WHERE clause. For
                ' equipment, the four SET values are {0} to {3}, company {4}, ship {5} and code
                ' {6}.
                For i As Integer = 1 To f.GetUpperBound(0)
                    sql &= If(i > 1, ", ", "") & f(i, 0) & "=" & P(args, pValues(i))
                Next
                ' -1 means no template was chosen or loaded, so the column is left unchanged. Any
                ' value of 0 or more is written.
                If pKind = MasterKind.Supplier AndAlso pMailTemplateID >= 0 Then sql &= ", MAIL_TEMPLATE_ID=" & P(args, pMailTemplateID)
                ' The second getMasterWhere call appends to the same args after the SET values,
                ' which keeps the placeholder numbers continuous.
                sql &= " WHERE " & getMasterWhere(pKind, tbl, cnnStr, args) & " AND " & f(0, 0) & "=" & P(args, pValues(0)) & ";"
            Else
                ' The inserted department is "D" when INIT_DEPT is 0 and "E" otherwise.
                Dim dept As String = IIf(glbAppInfo.INIT_DEPT = 0, "D", "E")
                Dim cols As String = "", vals As String = ""
                Select Case pKind
                    Case MasterKind.Equipment
                        cols = "COMPANY_ID, SHIP_ID, DEPT_CODE, SPICS_USE"
                        vals = P(args, glbCompanyID) & ", " & P(args, glbAppInfo.SHIP_ID) & ", " & P(args, dept) & ", " & P(args, True)
                    Case MasterKind.Stores
                        ' A new stores ID is the highest existing ID for this company and ship
                        ' plus one. For example, with 41 as the maximum the record gets 42. The
                        ' query and the following INSERT are separate commands on the same
                        ' connection.
                        Call setParamCommand(cmd, cnn, "SELECT Max(STORES_Master_ID) FROM STORES_Master WHERE COMPANY_ID={0} AND SHIP_ID={1};", glbCompanyID, glbAppInfo.SHIP_ID)
                        Dim newID As Long = CLng(NULLToZERO(cmd.ExecuteScalar())) + 1
                        cols = "COMPANY_ID, SHIP_ID, DEPT_CODE, STORES_Master_ID"
                        vals = P(args, glbCompanyID) & ", " & P(args, glbAppInfo.SHIP_ID) & ", " & P(args, dept) & ", " & P(args, newID)
                    Case Else
                        Call setParamCommand(cmd, cnn, "SELECT Max(SUPPLIER_ID) FROM SUPPLIER_Master WHERE COMPANY_ID={0};", glbCompanyID)
                        Dim newID As Long = CLng(NULLToZERO(cmd.ExecuteScalar())) + 1
                        cols = "COMPANY_ID, SUPPLIER_ID, MAIL_TEMPLATE_ID"
                        ' The template ID -1 is stored as 0 on insert because of Math.Max(-1, 0).
                        vals = P(args, glbCompanyID) & ", " & P(args, newID) & ", " & P(args, Math.Max(pMailTemplateID, 0))
                End Select
                ' All fields, including the code in row 0, follow the fixed key columns in both
                ' the column list and the value list, so the two lists stay aligned.
                For i As Integer = 0 To f.GetUpperBound(0)
                    cols &= ", " & f(i, 0)
                    vals &= ", " & P(args, pValues(i))
                Next
                sql = "INSERT INTO " & tbl & " (" & cols & ") VALUES (" & vals & ");"
            End If
            Call setParamCommand(cmd, cnn, sql, args.ToArray())
            log.InfoFormat("[DB] SQL Write Command : {0}", sql)
            cmd.ExecuteNonQuery()

            ' 機器マスタIDは追加したレコードの EQUIP_ID
            If pMode = 2 AndAlso pKind = MasterKind.Equipment Then
                ' The args are cleared so this statement's placeholders restart at {0}. The new
                ' equipment row is found again by its scope and EQUIP_CODE, and its
                ' EQUIPMENTS_MASTER_ID is copied from EQUIP_ID.
                args.Clear()
                sql = "UPDATE M_EQUIPMENT SET EQUIPMENTS_MASTER_ID=EQUIP_ID WHERE " & getMasterWhere(pKind, tbl, cnnStr, args) & " AND EQUIP_CODE=" & P(args, pValues(0)) & ";"
                Call setParamCommand(cmd, cnn, sql, args.ToArray())
                cmd.ExecuteNonQuery()
            End If
        Finally
            ' The connection is closed and the command disposed even if a statement throws. The
            ' exception still propagates to btnSave_Click, so the list reload and the close are
            ' then skipped.
            Call closeDatabase(cnn)
            Call subDispose(cmd)
        End Try
    End Sub

End Class
