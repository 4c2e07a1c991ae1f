Imports System.ComponentModel

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Imports SPICS.Constants
Imports SPICS.Utility

''' <summary>
''' Dialog for adding a temporary part under a temporary equipment code. The constructor copies the
''' global codes. Load reads PARTS_Master, switches to add mode, unlocks the inputs and clears them.
''' Save validates the input, inserts one ORDER_History row, calls setORDERParts, and then moves the
''' active row of the main form's order grid to the saved part.
''' </summary>
Public Class frmTempPartsDetail

  ''' <summary>
  ''' Logger named after the declaring type; every method writes BEGIN/END trace lines through it.
  ''' </summary>
  Private Shared ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().DeclaringType)

  ''' <summary>
  ''' Holds an EditMode value. Load sets MODE_ADD. SaveParts returns False for any mode other than
  ''' MODE_EDIT or MODE_ADD, and only MODE_ADD builds an insert and can return True. txt_MouseDown
  ''' tabs away from read-only boxes only in MODE_EDIT.
  ''' </summary>
  Private cmnPartsEditMode As Integer = 0
  ''' <summary>
  ''' Stays -1 until SaveParts commits and stores the ORDER_History_ID it assigned to the new row.
  ''' </summary>
  Private cmnSerial As Long = -1
  ''' <summary>
  ''' Copied from glbTempEquipCode when the form is constructed. If it is empty,
  ''' setPartsDetail_Append leaves every field untouched.
  ''' </summary>
  Private m_tempEquipCode As String = ""
  ''' <summary>
  ''' Filled by setTempPartsInfo from the first matching PARTS_Master row; stays "" if no row
  ''' matches.
  ''' </summary>
  Private m_tempEquipName As String = ""
  Private m_tempPartsCode As String = ""
  ''' <summary>
  ''' PARTS_Master_ID of that same first row, written quoted into the insert; "" when no row was
  ''' found.
  ''' </summary>
  Private m_partsMasterID As String = ""
  ''' <summary>
  ''' String form of the ID given to setOrderListID, written quoted into ORDER_List_ID. It stays ""
  ''' unless setOrderListID runs before Save.
  ''' </summary>
  Private m_OrderListID As String = ""
  ''' <summary>
  ''' The temporary codes are read from the globals only here, so the caller must set them before
  ''' constructing the form; later changes to the globals do not reach this instance.
  ''' </summary>
  Public Sub New()

    log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    m_tempEquipCode = glbTempEquipCode
    m_tempPartsCode = glbTempPartsCode
    ' When LANG is 1, the designer captions are replaced with Japanese text; otherwise the
    ' designer captions stay as they are.
    If (glbAppInfo.LANG = 1) Then
      '一時パーツ詳細
      setJText(Me, "一時部品データ詳細", True, 0)
      'コード
      setJText(lblCode, "コード", True, 0)
      '機器名称
      setJText(lblEquipment, "機器名称", True, 0)
      'メーカー
      setJText(lblMaker, "メーカー", True, 0)
      '予算区分
      setJText(lblCost, "予算区分", True, 0)
      '図面情報(頁、品名番号)
      setJText(lblItemCode, "図面情報(頁、品名番号)", True, 0)
      '部品名称
      setJText(lblPartsName, "部品名称", True, 0)
      'メーカーコード
      setJText(lblPartCode, "メーカーコード", True, 0)
      '図面番号
      setJText(lblDrawingNo, "図面番号", True, 0)
      '単位
      setJText(lblUnit, "単位", True, 0)
      '備考
      setJText(lblRemarks, "備考", True, 0)
      '完成図書
      setJText(lblFinishedPlan, "完成図書", True, 0)
      '保存
      setJText(btnSave, "保存", True, 0)
      'キャンセル
      setJText(btnCancel, "キャンセル", True, 0)
      '閉じる
      setJText(btnClose, "閉じる", True, 0)

    End If
    log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

  End Sub

  ''' <summary>
  ''' The order of calls matters. setComboData fills the unit list before setPartsDetail_Append
  ''' selects index 0. setTempPartsInfo fills m_tempEquipName before setPartsDetail_Append copies it
  ''' into the label.
  ''' </summary>
  Private Sub frmTempPartsDetail_Load(sender As Object, e As EventArgs) Handles Me.Load

    log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

    ' With parts code type 1, the parts code label is narrowed to 55 pixels.
    If glbPartsCodeType = 1 Then
      lblPartsCode.Width = 55
    End If

    setComboData()

    setTempPartsInfo()

    cmnPartsEditMode = EditMode.MODE_ADD
    setEditOn()
    setPartsDetail_Append()

    log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

  End Sub

  ''' <summary>
  ''' Both Save and Cancel close the form, so the dialog is disposed as soon as it closes.
  ''' </summary>
  Private Sub frmTempPartsDetail_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

    Me.Dispose()

  End Sub

  ''' <summary>
  ''' Runs validation, the database insert and setORDERParts in that order, then selects the new
  ''' part in the main form's grid. Each step must succeed for the next to run, and any failure
  ''' leaves the dialog open.
  ''' </summary>
  Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

    Dim lRow As Integer
    Dim lCol As Integer

    Dim i As Integer
    Dim j As Integer
    Dim k As Integer
    Dim l As Integer

    Dim sprMain As FarPoint.Win.Spread.FpSpread
    Dim sMain As FarPoint.Win.Spread.SheetView

    If Not checkPartsEdit() Then Exit Sub

    If Not SaveParts() Then Exit Sub

    setORDERParts()

    sprMain = Nothing

    ' A grid is chosen only when the order tab is selected and its sub-tab is Assess, Quotation or
    ' Order. Columns 1 (j) and 2 (k) are searched for the equipment code and the parts code.
    If frmMain_HQS.tabMain.SelectedTab.Name = S_Tab.ORDR Then
      Select Case frmMain_HQS.tabORDER.SelectedIndex
        Case O_Tab.ASSESS 'アセス
          sprMain = frmMain_HQS.sprORDERAssess
          j = 1
          k = 2
        Case O_Tab.QUOT     '見積
          sprMain = frmMain_HQS.sprORDERQuotation
          j = 1
          k = 2
        Case O_Tab.ORDER     '注文
          sprMain = frmMain_HQS.sprORDEROrder
          j = 1
          k = 2
      End Select
    End If


    sMain = sprMain.Sheets(0)
    lRow = sMain.ActiveRowIndex

    With sprMain.Sheets(0)
      l = .RowCount

      ' Two-step lookup. The first search finds the equipment code in column j and writes that row
      ' into i. The second starts at row i and finds the parts code in column k, overwriting i.
      ' For example, equipment at row 5 and part at row 7 leaves i = 7.
      sprMain.Search(0, lblEquipCode.Text, True, True, False, False, False, False, 0, j, l - 1, j, i, lCol)
      sprMain.Search(0, lblPartsCode.Text, True, True, False, False, False, False, i, k, l - 1, k, i, lCol)
      sprMain.Sheets(0).ActiveRowIndex = i

      sprMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Left)
      ' The status bar shows the 1-based active row over the row count; active index 7 in 20 rows
      ' gives "8 / 20".
      frmMain_HQS.stsDBSIZE.Text = (sprMain.Sheets(0).ActiveRowIndex + 1).ToString & " / " & sprMain.Sheets(0).RowCount.ToString
      frmMain_HQS.StatusStrip1.Refresh()
    End With


    ' OK tells the ShowDialog caller that a row was saved; Cancel returns DialogResult.Cancel
    ' instead.
    Me.DialogResult = DialogResult.OK
    Me.Close()

  End Sub

  Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

  ''' <summary>
  ''' Digits 48 to 57, codes 27, 32, 37, 39 and Backspace pass through unchanged. Enter is consumed
  ''' and turned into a Tab. Any other key is replaced with Chr(0), which discards it.
  ''' </summary>
  Private Sub txtNumber_KeyPress(sender As Object, e As KeyPressEventArgs)
    Select Case Asc(e.KeyChar)
      Case 48 To 57
      Case 27, 32, 37, 39
      Case System.Windows.Forms.Keys.Back
      Case System.Windows.Forms.Keys.Enter
        e.Handled = True
        SendKeys.Send("{TAB}")
      Case Else
        e.KeyChar = Chr(0)
    End Select
  End Sub

  ''' <summary>
  ''' Enter moves focus to the next control instead of reaching the box. txtRemarks is not in this
  ''' list, so Enter there is not converted.
  ''' </summary>
  Private Sub txtOther_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPartsName.KeyPress, txtMFGCode.KeyPress, _
                                                                                  txtItemCode.KeyPress, txtDrawingNo2.KeyPress, txtDrawingNo1.KeyPress, _
                                                                                  txtCost.KeyPress, txtMaker.KeyPress
    Select Case Asc(e.KeyChar)
      Case System.Windows.Forms.Keys.Enter
        e.Handled = True
        SendKeys.Send("{TAB}")
    End Select
  End Sub

  ''' <summary>
  ''' On a read-only box the caret is hidden, and in edit mode focus is pushed on with Tab, so the
  ''' box cannot be typed into.
  ''' </summary>
  Private Sub txt_MouseDown(sender As Object, e As MouseEventArgs) Handles txtMaker.MouseDown, txtDrawingNo1.MouseDown, txtDrawingNo2.MouseDown, _
                                                                           txtItemCode.MouseDown, _
                                                                           txtPartsName.MouseDown, txtMFGCode.MouseDown, txtCost.MouseDown, txtRemarks.MouseDown

    Dim txtBox As TextBox = DirectCast(sender, TextBox)
    If txtBox.ReadOnly Then
      HideCaret(txtBox.Handle)
      If cmnPartsEditMode = EditMode.MODE_EDIT Then SendKeys.Send("{TAB}")
    End If

  End Sub

  ''' <summary>
  ''' With an empty equipment code this returns before touching any control. Otherwise it shows the
  ''' codes and equipment name, blanks every input, and selects the blank first unit entry.
  ''' </summary>
  Private Sub setPartsDetail_Append()

    log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

    If m_tempEquipCode = "" Then

      log.DebugFormat("[TRACE] Return : {0}", Reflection.MethodBase.GetCurrentMethod.Name)
      Exit Sub

    End If

    lblEquipCode.Text = m_tempEquipCode
    lblPartsCode.Text = m_tempPartsCode


    lbltEquipment.Text = m_tempEquipName


    txtCost.Text = ""
    txtMaker.Text = ""
    txtPartsName.Text = ""
    txtMFGCode.Text = ""
    txtDrawingNo1.Text = ""
    txtDrawingNo2.Text = ""
    cmbUNIT.SelectedIndex = 0
    txtItemCode.Text = ""
    txtRemarks.Text = ""
    txtFinishedPlan.Text = ""

    ' Both image extension globals are set to the same empty value, so the old and current
    ' extensions match after the reset.
    glbImageExt = ""
    glbImageExt_Old = glbImageExt

    log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

  End Sub

  Private Sub setComboData()

    Dim i As Short
    Dim strArr() As String

    log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

    ' The leading comma makes element 0 an empty string. For example, "PCS,SET" yields "", "PCS",
    ' "SET", so index 0 is a blank choice. An empty option value yields two blank entries.
    strArr = Split("," & getOptionValue("OPTION_STR5"), ",")
    For i = 0 To strArr.Length - 1
      cmbUNIT.Items.Add(strArr(i))
    Next i

    log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

  End Sub

  ''' <summary>
  ''' Unlocks every input, shows Save and Cancel, and colours the panel green. glbSkipEvnt is True
  ''' only while these properties change and is cleared at the end.
  ''' </summary>
  Private Sub setEditOn()

    log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

    glbSkipEvnt = True
    pnlDetail.BackColor = Color.PaleGreen

    btnSave.Visible = True
    btnCancel.Visible = True

    txtMaker.ReadOnly = False
    txtCost.ReadOnly = False
    txtItemCode.ReadOnly = False
    txtPartsName.ReadOnly = False
    txtMFGCode.ReadOnly = False
    txtFinishedPlan.ReadOnly = False

    txtDrawingNo1.ReadOnly = False
    txtDrawingNo2.ReadOnly = False
    cmbUNIT.Enabled = True

    txtRemarks.ReadOnly = False

    txtMaker.TabStop = True
    txtCost.TabStop = True
    txtItemCode.TabStop = True
    txtPartsName.TabStop = True
    txtMFGCode.TabStop = True
    txtFinishedPlan.TabStop = True

    txtDrawingNo1.TabStop = True
    txtDrawingNo2.TabStop = True
    cmbUNIT.TabStop = True

    txtRemarks.TabStop = True

    If CDbl(getOptionValue("OPTION_FLAG13")) = 1 Then
      txtCost.ReadOnly = False
      txtCost.TabStop = True
    End If

    glbSkipEvnt = False

    log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

  End Sub

  ''' <summary>
  ''' Only the parts name is required. When it is non-blank, a confirmation with a single OK button
  ''' is shown and True is returned. When it is blank, the preloaded blank-name message is shown,
  ''' the name box is selected and focused, and False is returned.
  ''' </summary>
  Private Function checkPartsEdit() As Boolean

    Dim cntl As TextBox = Nothing

    log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

    glbMSG = setIfLangText("Parts is remaining as blank.",
                           "パーツ名称が入力されてません。")

    If (DECODE_Str(txtPartsName.Text) = "") Then
      cntl = txtPartsName
    Else
      glbMSG = setIfLangText("Are you sure you want to save this temporary parts?" & vbCrLf & "If you do not order, please set ""0"" in assessment column.",
                             "登録します。不要となった場合にはAssessを0としてください。")
      log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
      gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

      log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod.Name)
      Return True
    End If

    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
    gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

    cntl.SelectAll()
    cntl.Focus()

    log.DebugFormat("[TRACE] Return {0} : {1}", 1, Reflection.MethodBase.GetCurrentMethod.Name)
    Return False

  End Function

  ''' <summary>
  ''' MODE_ADD inserts a row with ORDER_History_ID 0 as a placeholder, then replaces that
  ''' placeholder with a real serial inside the same transaction. DEPT_CODE is 'D' when INIT_DEPT is
  ''' 0, otherwise 'E'. Category_Id, UNIT_PRICE and PMS_CALL are 0 and Attachment is ''.
  ''' </summary>
  Private Function SaveParts() As Boolean

    Dim strSQL As String = ""
    Dim ret As Boolean = False

    Dim dbCNN_SHPDB As Object
    Dim dbCMD_WRITE As Object
    Dim dbTRN_SHPDB As Object

    log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

    Select Case cmnPartsEditMode

      Case EditMode.MODE_EDIT

      Case EditMode.MODE_ADD
        strSQL = "INSERT INTO ORDER_History "
        'BASIC
        strSQL = strSQL & "(COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, ORDER_History_ID,Budget_Code, Equip_Code, equip_name, Maker_Name, "
        'PARTS KEY
        strSQL = strSQL & "PARTS_Master_ID, " & glbPartsCodeFieldName & ", parts_name, mfg_code, FinishedPlan, Dwg_No1, Dwg_No2,Category_Id, "
        strSQL = strSQL & "Item_Code, UNIT, REMARKS, "

        'AND FIELDS
        strSQL = strSQL & "UNIT_PRICE, PMS_CALL,Attachment) "
        strSQL = strSQL & "VALUES ("

        'COMMON
        strSQL = strSQL & glbCompanyID.ToString & ","
        strSQL = strSQL & glbAppInfo.SHIP_ID.ToString & ","
        strSQL = strSQL & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","
        strSQL = strSQL & "'" & m_OrderListID & "',"
        strSQL = strSQL & "0,"

        'BASIC
        strSQL = strSQL & "'" & DECODE_Str2(txtCost.Text) & "',"                              '予算区分
        strSQL = strSQL & "'" & m_tempEquipCode & "',"
        strSQL = strSQL & "'" & DECODE_Str2(lbltEquipment.Text) & "',"   '機器名称 
        strSQL = strSQL & "'" & DECODE_Str2(txtMaker.Text) & "',"                             'メーカー

        'PARTS KEY
        strSQL = strSQL & "'" & m_partsMasterID & "',"
        ' getPartsCodeValue supplies its own SQL literal, so no quotes are added around it here.
        strSQL = strSQL & getPartsCodeValue(lblPartsCode.Text, True) & ","
        strSQL = strSQL & "'" & DECODE_Str2(txtPartsName.Text) & "',"   'パーツ名
        strSQL = strSQL & "'" & DECODE_Str2(txtMFGCode.Text) & "',"     'メーカコード
        strSQL = strSQL & "'" & DECODE_Str2(txtFinishedPlan.Text) & "',"       '完成図書
        strSQL = strSQL & "'" & DECODE_Str2(txtDrawingNo1.Text) & "',"         '図面情報1
        strSQL = strSQL & "'" & DECODE_Str2(txtDrawingNo2.Text) & "',"         '図面情報2
        strSQL = strSQL & "0" & ","

        strSQL = strSQL & "'" & DECODE_Str2(txtItemCode.Text) & "',"                   '品名番号
        strSQL = strSQL & "'" & DECODE_Str2(cmbUNIT.SelectedItem) & "',"                               '単位
        strSQL = strSQL & "'" & DECODE_Str2(txtRemarks.Text) & "',"                                    '備考

        'AND FIELDS
        strSQL = strSQL & "0" & ","
        strSQL = strSQL & "0" & ","
        strSQL = strSQL & "''"
        strSQL = strSQL & ");"

      Case Else
        log.DebugFormat("[TRACE] Return {0} : {1}", 1, Reflection.MethodBase.GetCurrentMethod.Name)
        Return False

    End Select

    ' For MySQL every square bracket in the whole statement, including any typed into the text
    ' fields, becomes a backtick.
    If glbAppInfo.DB_TYPE = DB_TYPEs.MYSQL Then
      strSQL = Replace(strSQL, "[", "`")
      strSQL = Replace(strSQL, "]", "`")
    End If

    dbCNN_SHPDB = Nothing
    dbCMD_WRITE = Nothing
    dbTRN_SHPDB = Nothing

    Try

      dbCNN_SHPDB = openDatabase(glbCNN_SHPDB)         'データソース指定
      setCommandObj(dbCMD_WRITE, dbCNN_SHPDB, strSQL)               'ｺﾏﾝﾄﾞ作成

      log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)

      ' The command is bound to a transaction here, so the insert, both selects and the update
      ' commit or roll back together.
      dbTRN_SHPDB = setTransaction(dbCNN_SHPDB, dbCMD_WRITE)        'ﾄﾗﾝｻﾞｸｼｮﾝ開始

      dbCMD_WRITE.ExecuteNonQuery()                                 'DBﾄﾗﾝｻﾞｸｼｮﾝ実行（Write=DB更新）

      Select Case cmnPartsEditMode
        Case EditMode.MODE_EDIT                        'モード=編集

        Case EditMode.MODE_ADD                        'モード=追加
          ' The ORDER_H_ID of the placeholder row is the candidate serial. The dept filter becomes
          ' <>'E' when INIT_DEPT is 0, which matches the 'D' written by the insert.
          strSQL = "SELECT ORDER_H_ID FROM ORDER_History "
          strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
          strSQL = strSQL & "AND ORDER_History_ID=0;"
          If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

          setCommandObj(dbCMD_WRITE, Nothing, strSQL)                      'ｺﾏﾝﾄﾞ変更
          Dim lngZoku As Long
          lngZoku = CType(NULLToZERO(dbCMD_WRITE.ExecuteScalar()), Long)    'DBｺﾏﾝﾄﾞ実行（DBﾄﾗﾝｻﾞｸｼｮﾝ内）
          Dim lngSerial As Long = lngZoku

          strSQL = "SELECT Count(*) FROM ORDER_History "
          strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
          strSQL = strSQL & "AND ORDER_History_ID=" & lngZoku & ";"
          If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

          setCommandObj(dbCMD_WRITE, Nothing, strSQL)
          ' If the candidate is already used as an ORDER_History_ID, the maximum ID plus one is
          ' used instead. For example, candidate 120 is taken and the maximum is 130, giving 131;
          ' if 120 is unused, 120 is kept.
          If (NULLToZERO(dbCMD_WRITE.ExecuteScalar()) > 0) Then
            lngSerial = NULLToZERO(getMaxOrderHistoryID(dbCMD_WRITE)) + 1
          End If

          strSQL = "UPDATE ORDER_History SET ORDER_History_ID=" & lngSerial & " "
          strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
          strSQL = strSQL & "AND ORDER_History_ID=0;"
          If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

          setCommandObj(dbCMD_WRITE, Nothing, strSQL)
          log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)
          dbCMD_WRITE.ExecuteNonQuery()                                 'DBﾄﾗﾝｻﾞｸｼｮﾝ実行（Write=DB更新）

          cmnSerial = lngSerial
          Console.WriteLine("SaveParts() ORDER_History_ID={0}", cmnSerial)
          ' The commit happens only after the update, and ret becomes True only after the commit.
          dbTRN_SHPDB.Commit()

          ret = True
      End Select

    Catch exp As Exception
      ' Any failure rolls back when a transaction was started, shows the method name with the
      ' error, and leaves ret False. The Finally block always closes the connection and disposes
      ' the command.
      If dbTRN_SHPDB IsNot Nothing Then dbTRN_SHPDB.Rollback()
      log.ErrorFormat("[MESSAGE] Exception occurred. Message :{0}", exp.Message)
      log.ErrorFormat("[TRACE] Exception occurred. StackTrace :{0}", exp.StackTrace)
      glbMSG = Reflection.MethodBase.GetCurrentMethod.Name & ":" & exp.Message
      log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
      gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))
    Finally
      Call closeDatabase(dbCNN_SHPDB)                                 'データソースクローズ
      Call subDispose(dbCMD_WRITE)
    End Try


    log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

    Return ret

  End Function

  ''' <summary>
  ''' Reads PARTS_Master rows for the temporary equipment code, ordered by Parts_Code descending.
  ''' Only the first row supplies the master ID and equipment name.
  ''' </summary>
  Private Sub setTempPartsInfo()

    Dim dbCNN_SHPDB As Object
    Dim dbCMD_READ As Object = Nothing
    Dim dbRD_SHPDB As Object = Nothing
    Dim strSQL As String

    log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

    strSQL = "SELECT * FROM PARTS_Master "
    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
    strSQL = strSQL & "AND Equip_Code='" & m_tempEquipCode & "' ORDER BY Parts_Code DESC;"
    If glbAppInfo.INIT_DEPT = 0 Then strSQL = Replace(strSQL, "='E'", "<>'E'")

    dbCNN_SHPDB = openDatabase(glbCNN_SHPDB)
    setCommandObj(dbCMD_READ, dbCNN_SHPDB, strSQL)

    dbRD_SHPDB = setDataReader(dbCMD_READ)

    If dbRD_SHPDB.Read Then
      m_partsMasterID = DECODE_Str(dbRD_SHPDB.Item("PARTS_Master_ID"))
      m_tempEquipName = DECODE_Str(dbRD_SHPDB.Item("Equip_Name"))
    End If

    Call closeDataReader(dbRD_SHPDB)
    Call closeDatabase(dbCNN_SHPDB)
    Call subDispose(dbRD_SHPDB)
    Call subDispose(dbCMD_READ)

    log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod.Name)

  End Sub
  ''' <summary>
  ''' Stores the list ID as text for the ORDER_List_ID column; call it before the user saves.
  ''' </summary>
  Public Sub setOrderListID(ByVal p_OrderListID As Long)
    m_OrderListID = CStr(p_OrderListID)
  End Sub

End Class
