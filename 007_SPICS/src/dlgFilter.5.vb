' Builds a SQL WHERE fragment from the filter dialog's checked criteria and stores it in the
' shared glbFilter object, along with a genuine/generic choice and an IHM status. setFilterStr
' resets glbFilter.StrWhere and appends one " AND …" clause per checked box. Column names carry a
' "%." placeholder, which ReplacePlaceholder later swaps for a table prefix or removes. It skips
' any "%." that sits inside a quoted literal, and it leaves "?." untouched. EscapeSql quotes the
' user's text. The checkbox and combo handlers keep related controls in step so that setFilterStr
' sees a consistent state.
Imports log4net

Partial Public Class dlgFilter
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Only StrWhere is cleared here. GenuineType and IHMStatus are written only when their
    ''' checkboxes apply, so otherwise they keep whatever value they held before.
    ''' </summary>
    Private Sub setFilterStr()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)
        '検索項目文の作成
        glbFilter.StrWhere = ""
        Dim strEquipCode As String = ""
        Dim tabName As String
        '検索項目は整数かつ、初期値設定があるので"0"ということはない
        Dim tmpLong As Long
        Dim selectedTab As String
        Dim selectedReqReadio As Boolean
        Dim selectedDelivReadio As Boolean
        '各チェックボックスが選択（チェックが入っている状態）の場合に検索対象になる。
        '条件に入っている場合には、入力されている条件を加える。
        If chkEquipCode.Checked = True Then
            '一覧で机器コードの切り替えができるようになった
            '一覧のOverview（ひとつ上の階層を表示している）場合は表示されている情報をもとに
            '検索文をつくる。コードを変換する前にもどしてから検索をかける。
            '現在のタブを調べます。
            tabName = frmMain_DALTETEC.tabMain.SelectedTab.Name
            'HQの机器コード番号はたんに番号で、旧机番の番号分かれではないのでコードの前方一致で探さない。
            If glbAppInfo.SYSMODE = 1 Then tabName = frmMain_HQS.tabMain.SelectedTab.Name
            ' On the IHM tab both codes are matched anywhere in the column (%text%) under the "%."
            ' placeholder. Other tabs use a prefix match or an exact match under "?.".
            If tabName = S_Tab.IHM Then
                If Me.cmbEquipCode.Text <> "" Then
                    glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Equip_Code Like '%" & EscapeSql(Me.cmbEquipCode.Text) & "%'"
                End If
                If Me.txtEquipCode.Text <> "" Then
                    glbFilter.StrWhere = glbFilter.StrWhere & " AND %.IHM_PARTS_CODE Like '%" & EscapeSql(Me.txtEquipCode.Text) & "%'"
                End If
            Else
                If Me.cmbEquipCode.Text <> "" Then
                    '機器コードをコードへ変換
                    GetOrgEquipCode(Me.cmbEquipCode.Text, strEquipCode)
                    ' A prefix match on the converted code: text X becomes ?.EQUIP_CODE Like 'X%'.
                    ' Because the placeholder here is "?.", ReplacePlaceholder does not rewrite
                    ' it.
                    glbFilter.StrWhere = glbFilter.StrWhere & " AND ?.EQUIP_CODE Like '" & EscapeSql(strEquipCode) & "%'"
                End If
                If Me.txtEquipCode.Text <> "" Then
                    ' Access SQL needs IIf while the other database type uses If. Both forms
                    ' prefer the CODE_CONV custom parts code and fall back to the part's own code
                    ' when the custom value is NULL.
                    If glbAppInfo.DB_TYPE = DB_TYPEs.ACCESS Then
                        ' When glbPartsCodeType is 0 the code is numeric and compared with "=" to
                        ' the value from getPartsCodeValue. Otherwise the text column is
                        ' prefix-matched.
                        If glbPartsCodeType = 0 Then
                            '数値の時
                            glbFilter.StrWhere = glbFilter.StrWhere & " AND IIf(CODE_CONV.CUSTOM_Parts_Code IS NULL, ?.Parts_Code, CODE_CONV.CUSTOM_Parts_Code)= " & mdlCommon.getPartsCodeValue(Me.txtEquipCode.Text, True)
                        Else
                            glbFilter.StrWhere = glbFilter.StrWhere & " AND IIf(CODE_CONV.CUSTOM_Parts_Code_Txt IS NULL, ?.Parts_Code_Txt, CODE_CONV.CUSTOM_Parts_Code_Txt) Like '" & EscapeSql(Me.txtEquipCode.Text) & "%'"
                        End If
                    Else
                        If glbPartsCodeType = 0 Then
                            '数値の時
                            glbFilter.StrWhere = glbFilter.StrWhere & " AND If(CODE_CONV.CUSTOM_Parts_Code IS NULL, ?.Parts_Code, CODE_CONV.CUSTOM_Parts_Code)= " & mdlCommon.getPartsCodeValue(Me.txtEquipCode.Text, True)
                        Else
                            glbFilter.StrWhere = glbFilter.StrWhere & " AND If(CODE_CONV.CUSTOM_Parts_Code_Txt IS NULL, ?.Parts_Code_Txt, CODE_CONV.CUSTOM_Parts_Code_Txt) Like '" & EscapeSql(Me.txtEquipCode.Text) & "%'"
                        End If
                    End If
                End If
            End If
        End If
        ' An unchecked box adds nothing. A checked box with an empty text box still adds Like
        ' '%%', which matches any non-NULL value.
        If chkEquipment.Checked = True Then
            'LIKE '%説明%'で他の文字の中に含まれているものが検索可能
            glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Equip_Name Like '%" & EscapeSql(Me.txtEquipment.Text) & "%'"
        End If
        If chkMaker.Checked = True Then
            glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Maker_Name Like '%" & EscapeSql(Me.txtMaker.Text) & "%'"
        End If
        If chkCost.Checked = True Then
            glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Budget_Code Like '%" & EscapeSql(Me.txtCostCode.Text) & "%'"
        End If
        If chkParts.Checked Then
            glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Parts_Name Like '%" & EscapeSql(Me.txtParts.Text) & "%'"
        End If
        If chkPartsCode.Checked Then
            glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Mfg_Code Like '%" & EscapeSql(Me.txtPartsCode.Text) & "%'"
        End If
        If chkFinishedPlan.Checked = True Then
            If Me.txtFinishedPlan.Text <> "" Then
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.FinishedPlan Like '%" & EscapeSql(Me.txtFinishedPlan.Text) & "%'"
            End If
        End If
        If chkDrawingNo.Checked Then
            If Me.txtDrawingNo1.Text <> "" Then
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Dwg_No1 Like '%" & EscapeSql(Me.txtDrawingNo1.Text) & "%'"
            End If
            If Me.txtDrawingNo2.Text <> "" Then
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Dwg_No2 Like '%" & EscapeSql(Me.txtDrawingNo2.Text) & "%'"
            End If
        End If
        If chkTMSA.Checked Then
            If Me.cmbCRITICAL.Text <> "" Then
                'クリティカル、スタンバイ、すべて（選択なし）
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Category_ID=" & Me.cmbCRITICAL.SelectedValue
            End If
            If Me.cmbTMSA.Text <> "" Then
                '３レベルのINDEX検索
                glbFilter.StrWhere = glbFilter.StrWhere & " AND (%.Category_ID2=" & Me.cmbTMSA.SelectedValue
                glbFilter.StrWhere = glbFilter.StrWhere & " OR %.Category_ID3=" & Me.cmbTMSA.SelectedValue & ")"
            End If
        End If
        If chkItemCode.Checked = True Then
            glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Item_Code Like '%" & EscapeSql(Me.txtItemCode.Text) & "%'"
        End If
        If chkUnit.Checked Then
            glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Unit Like '%" & EscapeSql(Me.txtUnit.Text) & "%'"
        End If
        If chkSpare.Checked Then
            'BETWEENはand条件の間指定の部分に含まれているものを探す
            If Me.txtSpareF.Text = Me.txtSpareT.Text Then
                ' The From and To boxes are compared as text. Equal text gives "=", anything else
                ' gives BETWEEN. Long.Parse with NumberStyles.Number accepts thousands separators,
                ' so "1,000" vs "1000" differ as text and produce "BETWEEN 1000 AND 1000". Both
                ' boxes must hold parseable integers, otherwise Long.Parse throws.
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.STD=" & Long.Parse(Me.txtSpareT.Text, System.Globalization.NumberStyles.Number).ToString
            Else
                glbFilter.StrWhere = glbFilter.StrWhere & " AND (%.STD BETWEEN " & Long.Parse(Me.txtSpareF.Text, System.Globalization.NumberStyles.Number).ToString
                glbFilter.StrWhere = glbFilter.StrWhere & " AND " & Long.Parse(Me.txtSpareT.Text, System.Globalization.NumberStyles.Number).ToString & ")"
            End If
        End If
        If chkWork.Checked Then
            If Me.txtWorkF.Text = Me.txtWorkT.Text Then
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Working=" & Long.Parse(Me.txtWorkT.Text, System.Globalization.NumberStyles.Number).ToString
            Else
                glbFilter.StrWhere = glbFilter.StrWhere & " AND (%.Working BETWEEN " & Long.Parse(Me.txtWorkF.Text, System.Globalization.NumberStyles.Number).ToString
                glbFilter.StrWhere = glbFilter.StrWhere & " AND " + Long.Parse(Me.txtWorkT.Text, System.Globalization.NumberStyles.Number).ToString & ")"
            End If
        End If
        '正規品のチェックマークがついている場合にコンボボックスのNoneでないものが選択されていれば、その物だけを表示。
        '一つでも、以降の条件に変換・一覧の表示部分で正規品かどうかを判定している
        If chkGeneric.Checked Then
            ' Index 0 selects genuine (1) and index 1 selects generic (2). Any other index leaves
            ' GenuineType unchanged.
            Select Case cmbGeneric.SelectedIndex
                Case 0
                    glbFilter.GenuineType = 1   '正規品
                Case 1
                    glbFilter.GenuineType = 2   '後発品
            End Select
        End If
        '******************************************************
        '在庫数関連
        '******************************************************
        If chkONHND.Checked Then
            ' Same range pattern as the spare count. Note that the column used for on-order is
            ' spelled ONODR.
            If Me.txtONHNDF.Text = Me.txtONHNDT.Text Then
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.ONHND=" & Long.Parse(Me.txtONHNDT.Text, System.Globalization.NumberStyles.Number).ToString
            Else
                glbFilter.StrWhere = glbFilter.StrWhere & " AND (%.ONHND BETWEEN " & Long.Parse(Me.txtONHNDF.Text, System.Globalization.NumberStyles.Number).ToString
                glbFilter.StrWhere = glbFilter.StrWhere & " AND " & Long.Parse(Me.txtONHNDT.Text, System.Globalization.NumberStyles.Number).ToString & ")"
            End If
        End If
        If chkONORD.Checked Then
            If Me.txtONORDF.Text = Me.txtONORDT.Text Then
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.ONODR=" & Long.Parse(Me.txtONORDT.Text, System.Globalization.NumberStyles.Number).ToString
            Else
                glbFilter.StrWhere = glbFilter.StrWhere & " AND (%.ONODR BETWEEN " & Long.Parse(Me.txtONORDF.Text, System.Globalization.NumberStyles.Number).ToString
                glbFilter.StrWhere = glbFilter.StrWhere & " AND " & Long.Parse(Me.txtONORDT.Text, System.Globalization.NumberStyles.Number).ToString & ")"
            End If
        End If
        If chkREQD.Checked Then
            If Me.txtREQDF.Text = Me.txtREQDT.Text Then
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.REQD=" & Long.Parse(Me.txtREQDT.Text, System.Globalization.NumberStyles.Number).ToString
            Else
                glbFilter.StrWhere = glbFilter.StrWhere & " AND (%.REQD BETWEEN " & Long.Parse(Me.txtREQDF.Text, System.Globalization.NumberStyles.Number).ToString
                glbFilter.StrWhere = glbFilter.StrWhere & " AND " & Long.Parse(Me.txtREQDT.Text, System.Globalization.NumberStyles.Number).ToString & ")"
            End If
        End If
        '******************************************************
        If chkStore.Checked Then
            If Me.cmbStore.Text <> "" Then
                ' The store is filtered by the master ID taken from SelectedValue, not by the
                ' displayed text.
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Stores_Master_ID=" & Me.cmbStore.SelectedValue
            End If
        End If
        If chkPrice.Checked Then
            If Me.txtPriceF.Text = Me.txtPriceT.Text Then
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Unit_Price=" & Long.Parse(Me.txtPriceT.Text, System.Globalization.NumberStyles.Number).ToString
            Else
                glbFilter.StrWhere = glbFilter.StrWhere & " AND (%.Unit_Price BETWEEN " & Long.Parse(Me.txtPriceF.Text, System.Globalization.NumberStyles.Number).ToString
                glbFilter.StrWhere = glbFilter.StrWhere & " AND " & Long.Parse(Me.txtPriceT.Text, System.Globalization.NumberStyles.Number).ToString & ")"
            End If
        End If
        If chkRemarks.Checked Then
            glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Remarks Like '%" & EscapeSql(Me.txtRemarks.Text) & "%'"
        End If
        ' On the IHM tab the chosen part status goes into glbFilter.IHMStatus rather than into the
        ' SQL. On other tabs it becomes an IHM_PART_ID clause.
        If chkIHMPart.Checked Then
            If Me.cmbIHMPart.Text <> "" Then
                If glbAppInfo.SYSMODE = SystemMode.SP Then
                    ' SYSMODE SP reads the selected tab from frmMain_DALTETEC. Every other mode
                    ' reads it from frmMain_HQS.
                    selectedTab = frmMain_DALTETEC.tabMain.SelectedTab.Name
                    'もしIHMタブ時だったら専用の変数に
                    If selectedTab = S_Tab.IHM Then
                        glbFilter.IHMStatus = CInt(Me.cmbIHMPart.SelectedValue)
                    Else
                        glbFilter.StrWhere = glbFilter.StrWhere & " AND %.IHM_PART_ID=" & Me.cmbIHMPart.SelectedValue
                    End If
                Else
                    selectedTab = frmMain_HQS.tabMain.SelectedTab.Name
                    'もしIHMタブ時だったら専用の変数に
                    If selectedTab = S_Tab.IHM Then
                        glbFilter.IHMStatus = CInt(Me.cmbIHMPart.SelectedValue)
                    Else
                        glbFilter.StrWhere = glbFilter.StrWhere & " AND %.IHM_PART_ID=" & Me.cmbIHMPart.SelectedValue
                    End If
                End If
            Else
                ' With the box checked but no part chosen, the IHM tab is reset to
                ' IHM_PART_STATUS.None. Other tabs add nothing.
                If glbAppInfo.SYSMODE = SystemMode.SP Then
                    selectedTab = frmMain_DALTETEC.tabMain.SelectedTab.Name
                    '全件の変数に
                    If selectedTab = S_Tab.IHM Then
                        glbFilter.IHMStatus = IHM_PART_STATUS.None
                    End If
                Else
                    selectedTab = frmMain_HQS.tabMain.SelectedTab.Name
                    '全件の変数に
                    If selectedTab = S_Tab.IHM Then
                        glbFilter.IHMStatus = IHM_PART_STATUS.None
                    End If
                End If
            End If
        End If
        If chkIHMTable.Checked Then
            If Me.cmbIHMTable.Text <> "" Then
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.IHM_TABLE_ID=" & Me.cmbIHMTable.SelectedValue
            End If
        End If
        If chkSMD.Checked Then
            ' SMD is kept exclusive of MD and SDoc by chkSMD_CheckedChanged, so at most the SMD
            ' clause or the MD/SDoc clauses appear.
            glbFilter.StrWhere = glbFilter.StrWhere & " AND %.SMD=TRUE"
        End If
        If chkMD.Checked Then
            glbFilter.StrWhere = glbFilter.StrWhere & " AND %.MD=TRUE"
        End If
        If chkSDoc.Checked Then
            glbFilter.StrWhere = glbFilter.StrWhere & " AND %.SDoc=TRUE"
        End If
        If chkMaterials.Checked Then
            If Me.txtMaterials.Text <> "" Then
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Materials Like '%" & EscapeSql(Me.txtMaterials.Text) & "%'"
            End If
        End If
        If chkPWU.Checked Then  'Parts_Where_Used
            If Me.txtPWU.Text <> "" Then
                glbFilter.StrWhere = glbFilter.StrWhere & " AND %.Parts_Where_Used Like '%" & EscapeSql(Me.txtPWU.Text) & "%'"
            End If
        End If
        ' The period, maintenance code and item filters apply only in SYSMODE 0 and read the tab
        ' from frmMain_DALTETEC.
        If glbAppInfo.SYSMODE = 0 Then
            ' Each tab filters its own date column: consumed date, made-on date or delivered date.
            ' Tabs without a date column ignore the period entirely.
            If chkPeriod.Checked Then
                selectedTab = frmMain_DALTETEC.tabMain.SelectedTab.Name
                If selectedTab = S_Tab.CSMD Then
                    ' The end date goes through convDate before DECODE_Date, while the start date
                    ' is decoded directly. The two bounds use different DECODE_Date arguments (8
                    ' and 10).
                    glbFilter.StrWhere = glbFilter.StrWhere & " AND (Consumed_Date BETWEEN " & DECODE_Date(Me.dtpPeriodF.Value, 8)
                    glbFilter.StrWhere = glbFilter.StrWhere & " AND " & DECODE_Date(convDate(Me.dtpPeriodT.Value, 3), 10) & ")"
                ElseIf selectedTab = S_Tab.REQS Then
                    glbFilter.StrWhere = glbFilter.StrWhere & " AND (Made_On BETWEEN " & DECODE_Date(Me.dtpPeriodF.Value, 8)
                    glbFilter.StrWhere = glbFilter.StrWhere & " AND " & DECODE_Date(convDate(Me.dtpPeriodT.Value, 3), 10) & ")"
                ElseIf selectedTab = S_Tab.DELIV Then
                    glbFilter.StrWhere = glbFilter.StrWhere & " AND (Delivered_Date BETWEEN " & DECODE_Date(Me.dtpPeriodF.Value, 8)
                    glbFilter.StrWhere = glbFilter.StrWhere & " AND " & DECODE_Date(convDate(Me.dtpPeriodT.Value, 3), 10) & ")"
                Else
                    '期間の指定をしないタブ（発注照合など）では何もしない
                End If
            End If
            If chkMaintenanceCode.Checked Then
                selectedTab = frmMain_DALTETEC.tabMain.SelectedTab.Name
                If selectedTab = S_Tab.CSMD Then
                    ' These three columns have no "%." placeholder, so they pass through
                    ' ReplacePlaceholder unchanged whatever prefix is used.
                    glbFilter.StrWhere = glbFilter.StrWhere + " AND Maintenance_Code Like '%" & EscapeSql(Me.txtMaintenanceCode.Text) & "%'"
                ElseIf selectedTab = S_Tab.REQS Then
                    glbFilter.StrWhere = glbFilter.StrWhere + " AND %.Requisition_No Like '%" & EscapeSql(Me.txtMaintenanceCode.Text) & "%'"
                ElseIf selectedTab = S_Tab.DELIV Then
                    glbFilter.StrWhere = glbFilter.StrWhere + " AND Port Like '%" & EscapeSql(Me.txtMaintenanceCode.Text) & "%'"
                Else
                    '工事番号の指定をしないタブ（発注照合など）では何もしない
                End If
            End If
            If chkItem.Checked Then
                selectedTab = frmMain_DALTETEC.tabMain.SelectedTab.Name
                If selectedTab = S_Tab.CSMD Then
                    glbFilter.StrWhere = glbFilter.StrWhere & " AND Maintenance_Item Like '%" & EscapeSql(Me.txtItem.Text) & "%'"
                End If
            End If
        End If
        If chkDockUse.Checked = True Then
            If glbAppInfo.SYSMODE = 0 Then
                ' The dock-use clause applies only when the Reqs or Deliv history option is
                ' selected on the main form of the current mode.
                selectedReqReadio = frmMain_DALTETEC.optHISTORYReqs.Checked
                selectedDelivReadio = frmMain_DALTETEC.optHISTORYDeliv.Checked
            Else
                selectedReqReadio = frmMain_HQS.optHISTORYReqs.Checked
                selectedDelivReadio = frmMain_HQS.optHISTORYDeliv.Checked
            End If
            If selectedReqReadio Or selectedDelivReadio Then
                '入渠使用有り
                glbFilter.StrWhere = glbFilter.StrWhere & " And %.dock_use=True"
            Else
                '入渠使用なし
            End If
        End If
        If chkModified.Checked Then
            ' Matches rows whose APPLICATION_FLAG is not the empty string.
            glbFilter.StrWhere = glbFilter.StrWhere & " And %.APPLICATION_FLAG<>''"
        End If


        'WHEREの前方" AND"を除く
        If glbFilter.StrWhere <> "" Then glbFilter.StrWhere = glbFilter.StrWhere.Substring(5)

        '期間内消費数量を求めるときはクエリにparts_master.をつけたSQL文を作りFILTER文に渡す
        If (glbAppInfo.SYSMODE = SystemMode.SP AndAlso frmMain_DALTETEC.tabMain.SelectedTab.Name = S_Tab.REQS AndAlso frmMain_DALTETEC.optREQSCSMD.Checked = True) Then
            ' When SP mode, the REQS tab and the consumption option are all active, placeholders
            ' become "Parts_Master." and the method returns early. In that case StrWhere2 is not
            ' updated.
            glbFilter.StrWhere = ReplacePlaceholder(glbFilter.StrWhere, "Parts_Master.")
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, System.Reflection.MethodBase.GetCurrentMethod.Name)
            Exit Sub
        End If

        ' StrWhere2 keeps the placeholder form so it can be prefixed later. StrWhere then has the
        ' placeholders removed: "%.Unit Like '%kg%'" becomes "Unit Like '%kg%'".
        glbFilter.StrWhere2 = glbFilter.StrWhere    'IN Usage 用に追加
        glbFilter.StrWhere = ReplacePlaceholder(glbFilter.StrWhere, "")
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod.Name)
    End Sub

    '文字列リテラル内の引用符をエスケープする
    Private Function EscapeSql(ByVal value As String) As String
        ' Nothing becomes an empty string. Each single quote is doubled, so O'Neil becomes O''Neil
        ' and stays inside its SQL literal. The characters % and _ are passed through unchanged.
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    '文字列リテラルの外にある %. だけを置き換える
    Friend Shared Function ReplacePlaceholder(ByVal sql As String, ByVal prefix As String) As String
        ' The loop scans character by character and flips inQuote on every single quote. A doubled
        ' '' flips it twice, which leaves the state unchanged. Only "%." found outside a literal
        ' is replaced, so the "%" wildcards inside Like '%…%' are preserved.
        Dim sb As New System.Text.StringBuilder()
        Dim inQuote As Boolean = False
        Dim i As Integer = 0
        While i < sql.Length
            Dim c As Char = sql(i)
            If c = "'"c Then inQuote = Not inQuote
            ' Checking i + 1 < sql.Length stops a trailing "%" from reading past the end of the
            ' string. When a match is found, both characters are consumed and replaced with the
            ' prefix, which may be empty.
            If Not inQuote AndAlso c = "%"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "."c Then
                sb.Append(prefix)
                i += 2
            Else
                sb.Append(c)
                i += 1
            End If
        End While
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Makes SMD exclusive of MD and SDoc, while MD and SDoc may both stay checked. The handler
    ''' only acts on a box that becomes checked, so the unchecking it triggers re-enters the handler
    ''' without cascading.
    ''' </summary>
    Private Sub chkSMD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSDoc.CheckedChanged, chkMD.CheckedChanged, chkSMD.CheckedChanged
        Dim chk As CheckBox = CType(sender, CheckBox)
        If chk.Checked Then
            Select Case chk.Name
                Case "chkSMD"
                    chkMD.Checked = False
                    chkSDoc.Checked = False
                Case "chkMD", "chkSDoc"
                    chkSMD.Checked = False
            End Select
        End If
    End Sub

    Private Sub cmbGeneric_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbGeneric.SelectedIndexChanged
        ' glbSkipEvnt lets programmatic changes to the combo pass without touching the checkbox or
        ' GenuineType.
        If Not glbSkipEvnt Then
            ' Choosing any item checks chkGeneric. Clearing the selection unchecks it and resets
            ' GenuineType to 0.
            If cmbGeneric.SelectedIndex <> -1 Then
                chkGeneric.Checked = True
            Else
                chkGeneric.Checked = False
                glbFilter.GenuineType = 0
            End If
        End If
    End Sub

    Private Sub chkGeneric_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGeneric.CheckedChanged
        ' Checking the box with no item selected picks index 0 (genuine) so that setFilterStr
        ' always has a valid choice. The resulting SelectedIndexChanged only sets
        ' chkGeneric.Checked to True, which it already is.
        If chkGeneric.Checked And cmbGeneric.SelectedIndex = -1 Then
            cmbGeneric.SelectedIndex = 0
            glbFilter.GenuineType = 1
        End If
    End Sub
End Class
