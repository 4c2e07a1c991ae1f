' Dialog where the user sets list filter conditions. Each criterion has a checkbox that the change
' handlers tick automatically whenever its input holds a value. OK calls setFilterStr to build
' glbFilter.StrWhere and enables the filter only when that string is non-empty; Cancel clears and
' disables it. The shared flag glbSkipEvnt is held True while the constructor and Load fill
' controls, so handlers fired by those updates exit early instead of ticking boxes. Load picks a
' layout by glbAppInfo.SYSMODE, then fills combos and resets values; FormClosed disposes the six
' cmbDT combos.
Imports System.Reflection

Partial Public Class dlgFilter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SizeF arrays; a VB array bound is the upper index, so haba1 holds two entries and each of
    ''' the others holds three.
    ''' </summary>
    Private haba1(1) As System.Drawing.SizeF
    Private haba2(2) As System.Drawing.SizeF
    Private haba3(2) As System.Drawing.SizeF
    Private haba4(2) As System.Drawing.SizeF
    Private haba5(2) As System.Drawing.SizeF
    Private haba6(2) As System.Drawing.SizeF

#Region "Windows フォーム"

    ''' <summary>
    ''' Sets captions, date limits and language-specific labels. glbSkipEvnt stays True throughout,
    ''' so TextChanged handlers raised by these assignments do not tick any checkbox.
    ''' </summary>
    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        glbSkipEvnt = True

        ' Caption comes from a configured control value rather than a fixed string, so the English
        ' label can vary by installation.
        chkTMSA.Text = getControlValue("CONTROL_VAL1")

        ' Both period pickers share the same lower limit and the application's date format, so
        ' From and To accept the same range.
        dtpPeriodF.MinDate = GetMinDate()
        dtpPeriodF.CustomFormat = glbAppOpt.strDATE_FMT
        dtpPeriodT.MinDate = GetMinDate()
        dtpPeriodT.CustomFormat = glbAppOpt.strDATE_FMT

        ' IF品目設定
        txtEquipCode.MaxLength = cnstItemLen

        '20200102 ADD START
        chkSpare.Text = getControlValue("CONTROL_VAL2")
        ' Only the value "1" switches these two English captions; any other value keeps the
        ' designer text.
        If getOptionValue("OPTION_FLAG19") = "1" Then
            chkCost.Text = "Product Code"
            chkItemCode.Text = "Product No."
        End If
        '20200102 ADD END

        If glbAppInfo.LANG = 1 Then
            ' 20170619 INSERT BEGIN
            ' タイトル
            setJText(Me, "フィルタ", True, 0)
            ' ガイド文言
            setJText(lblGide, "フィルタ条件を設定し、[OK]ボタンをクリックします。", True, 0)

            ' Japanese captions replace the English ones only when glbAppInfo.LANG is 1.
            setJText(chkEquipCode, "コード", True, 0)
            setJText(chkEquipment, "機器名称", True, 0)
            setJText(chkMaker, "メーカー", True, 0)
            '20200102 ADD START
            If getOptionValue("OPTION_FLAG19") = "0" Then
                ' Only "0" keeps the budget-category caption. Any other value, including an empty
                ' one, takes the Else branch, so the Japanese and English paths can disagree when
                ' the flag is neither "0" nor "1".
                setJText(chkCost, "予算区分", True, 0)
            Else
                setJText(chkCost, "品名コード", True, 0)
            End If
            '20200102 ADD END
            setJText(chkParts, "部品名称", True, 0)
            setJText(chkPartsCode, "メーカーコード", True, 0)
            setJText(chkDrawingNo, "図面番号", True, 0)
            '20200102 ADD START
            If getOptionValue("OPTION_FLAG19") = "0" Then
                setJText(chkItemCode, "図面情報" & vbCrLf & "(頁、品名番号)", True, 0)
            Else
                setJText(chkItemCode, "品名番号", True, 0)
            End If
            setJText(chkUnit, "単位", True, 0)
            '20210510 CHANGE BEGIN
            If chkSpare.Text = "Rule" Then
                setJText(chkSpare, "法定在庫数", True, 0)
            Else
                setJText(chkSpare, "標準在庫数", True, 0)
            End If
            '20210510 CHANGE END
            setJText(chkGeneric, "純正品/汎用品", True, 0) ' 20210115 ADD BEGIN

            ' 20210115 ADD BEGIN
            Me.cmbGeneric.Items.Clear()
            Me.cmbGeneric.Items.Add("純正品")
            Me.cmbGeneric.Items.Add("汎用品")
            ' 20210115 ADD END

            setJText(chkWork, "稼働数", True, 0)
            setJText(chkONHND, "実在庫数", True, 0)
            setJText(chkONORD, "未受領数", True, 0)
            setJText(chkREQD, "不足部品数", True, 0)
            setJText(chkStore, "仕入業者", True, 0)
            setJText(chkPrice, "価格", True, 0)
            setJText(chkRemarks, "備考", True, 0)
            setJText(chkPeriod, "期間", True, 0)
            ' 20170619 INSERT END
            setJText(chkMaintenanceCode, "作業コード", True, 0)    ' 20190128 Add
            setJText(chkItem, "項目", True, 0)
            setJText(chkModified, "更新", True, 0)

            setJText(btnReset, "リセット", True, 0)
            setJText(btnCancel, "キャンセル", True, 0)     ' 20170619 INSERT END

            ' 20200529 ADD BEGIN
            setJText(chkFinishedPlan, "完成図書", True, 0)
            ' 20200529 ADD END

            ' 20200708 ADD BEGIN
            setJText(chkDockUse, "ドック使用", True, 0)
            ' 20200708 ADD END

            ' 20210115 ADD BEGIN
            setJText(chkIHMPart, "IHMパート", True, 0)
            setJText(chkIHMTable, "IHMテーブル", True, 0)
            setJText(chkMaterials, "物質", True, 0)
            setJText(chkPWU, "使用場所", True, 0)
            ' 20210115 ADD END
        End If

        ' Handlers respond to user edits from here on.
        glbSkipEvnt = False

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    ''' <summary>
    ''' Builds the dialog contents. The order matters: choose the layout, fill combos, then reset
    ''' values, all under glbSkipEvnt so the resets leave checkboxes untouched by handlers.
    ''' </summary>
    Private Sub frmFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Me.Cursor = Cursors.WaitCursor

        glbSkipEvnt = True

        ' ウィンドウの再描画を止める
        Me.SuspendLayout()

        ' Frame用フォームをクリア
        dlgCF = Nothing

        ' The code-picker button starts hidden; the equipment code combo and text box are the
        ' visible inputs.
        btnCode.Visible = False
        cmbEquipCode.Visible = True     ' 20170816 INSERT
        txtEquipCode.Visible = True     ' 20170816 INSERT

        ' 20180403 INSERT START
        If glbAppInfo.SYSMODE = 0 Then
            ' SYSMODE 0 selects one layout; every other value uses the ship layout.
            Call setFilterDispIni_DALTETEC()
        Else
            ' SPICS船舶
            Call setFilterDispIni_HQS()
        End If
        ' 20180403 INSERT END

        'フィルターコンボデータ設定
        setComboData()

        'フィルタリセット
        reSetFilterData()

        ' Set again before ResumeLayout so any handler raised while layout resumes still exits
        ' early.
        glbSkipEvnt = True

        'ウィンドウの再描画を再開する
        Me.ResumeLayout()

        glbSkipEvnt = False

        Me.Cursor = Cursors.Default

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' Releases the six cmbDT combos, then the form itself. It also clears glbSkipEvnt so the
    ''' global flag is not left set after the dialog closes.
    ''' </summary>
    Private Sub dlgFilter_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        subDispose(cmbDT1)
        subDispose(cmbDT2)
        subDispose(cmbDT3)
        subDispose(cmbDT4)
        subDispose(cmbDT5)
        subDispose(cmbDT6)

        MyBase.Dispose()
        glbSkipEvnt = False

    End Sub

#End Region

#Region "OKボタン押下処理"

    ''' <summary>
    ''' The where string decides the enable flag. For example, if no criterion produces text,
    ''' StrWhere is "" and the filter is disabled even though OK was pressed.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        'フィルタ文字列作成処理呼び出し
        setFilterStr()

        If glbFilter.StrWhere = "" Then
            glbFilter.Enable = False
        Else
            glbFilter.Enable = True
        End If


        '親フォームを閉じる
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

#End Region

#Region "キャンセルボタン押下処理"

    ''' <summary>
    ''' Clears both values so the caller sees no active filter after a cancel, whatever was set
    ''' before.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        glbFilter.Enable = False
        glbFilter.StrWhere = ""

        '閉じる
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

#End Region

#Region "リセットボタン押下処理"

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click

        'フィルタリセット
        reSetFilterData()
    End Sub

#End Region

#Region "機器コードコンボクリック"
    Private Sub cmbEquipCode_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbEquipCode.DropDownClosed

        If glbSkipEvnt Then Exit Sub

        ' SelectedIndex <= 0 treats both no selection (-1) and the first entry (0) as no choice.
        ' For example, index 0 with empty text unticks the box, while index 2 with empty text
        ' ticks it.
        If cmbEquipCode.SelectedIndex <= 0 And txtEquipCode.Text = "" Then
            chkEquipCode.Checked = False
        Else
            chkEquipCode.Checked = True
        End If

    End Sub
#End Region

#Region "機器コードテキスト変更処理"

    Private Sub txtEquipCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEquipCode.TextChanged

        If glbSkipEvnt Then Exit Sub

        ' The box is unticked only when the text box is empty and the combo has no selection
        ' beyond index 0.
        If cmbEquipCode.SelectedIndex <= 0 And txtEquipCode.Text = "" Then
            chkEquipCode.Checked = False
        Else
            chkEquipCode.Checked = True
        End If


    End Sub

#End Region

#Region "機器コード選択処理"

    ''' <summary>
    ''' Opens the code filter modally. The instance stays in dlgCF, which Load resets to Nothing.
    ''' </summary>
    Private Sub btnCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCode.Click

        dlgCF = New dlgCodeFilter
        dlgCF.ShowDialog(Me)


    End Sub

#End Region


#Region "機器名称テキスト変更処理"

    Private Sub txtEquipent_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEquipment.TextChanged

        If glbSkipEvnt Then Exit Sub

        ' Trim makes whitespace-only text count as empty, so typing only spaces leaves the box
        ' unticked.
        If Trim(txtEquipment.Text) <> "" Then
            chkEquipment.Checked = True
        Else
            chkEquipment.Checked = False
        End If


    End Sub


#End Region

#Region "メーカーテキスト変更処理"

    Private Sub txtMaker_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaker.TextChanged

        If glbSkipEvnt Then Exit Sub

        If Trim(txtMaker.Text) <> "" Then
            chkMaker.Checked = True
        Else
            chkMaker.Checked = False
        End If


    End Sub

#End Region

#Region "予算区分テキスト変更処理"

    Private Sub txtCostCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCostCode.TextChanged

        If glbSkipEvnt Then Exit Sub

        If Trim(txtCostCode.Text) <> "" Then
            chkCost.Checked = True
        Else
            chkCost.Checked = False

        End If


    End Sub

#End Region

#Region "部品名称テキスト変更処理"

    Private Sub txtParts_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtParts.TextChanged

        If glbSkipEvnt Then Exit Sub

        If Trim(txtParts.Text) <> "" Then
            chkParts.Checked = True
        Else
            chkParts.Checked = False
        End If


    End Sub

#End Region

#Region "メーカーコードテキスト変更処理"

    Private Sub txtPartsCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPartsCode.TextChanged

        If glbSkipEvnt Then Exit Sub

        If Trim(txtPartsCode.Text) <> "" Then
            chkPartsCode.Checked = True
        Else
            chkPartsCode.Checked = False

        End If


    End Sub

#End Region

#Region "図面No.テキスト変更処理"

    Private Sub txtDrawingNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDrawingNo1.TextChanged, txtDrawingNo2.TextChanged

        If glbSkipEvnt Then Exit Sub

        ' Either drawing-number box is enough to tick the criterion.
        If Trim(txtDrawingNo1.Text) <> "" Or Trim(txtDrawingNo2.Text) <> "" Then
            chkDrawingNo.Checked = True
        Else
            chkDrawingNo.Checked = False

        End If


    End Sub

#End Region

#Region "Critical区分選択処理"

    Private Sub cmbCRITICAL_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCRITICAL.DropDownClosed

        '校正の一画面表示用
        Dim drwCombo As DataRowView

        If glbSkipEvnt Then Exit Sub

        ' chkTMSA covers both combos: it is unticked only when neither has a selection past index
        ' 0. cmbTMSA_DropDownClosed applies the same rule.
        If (cmbCRITICAL.SelectedIndex <= 0 And cmbTMSA.SelectedIndex <= 0) Then
            chkTMSA.Checked = False
        Else
            chkTMSA.Checked = True
        End If

        '校正の一画面表示用
        If cmbCRITICAL.SelectedIndex >= 0 Then
            ' Items are read as DataRowView, so this relies on the combo being bound to a data
            ' table.
            drwCombo = cmbCRITICAL.Items(cmbCRITICAL.SelectedIndex)

            ' Index 0 passes the >= 0 test too, so the first entry's English name is still shown
            ' even though it does not tick chkTMSA.
            txtCRITICAL.Text = DECODE_Str(drwCombo.Item("CRITICAL_NAME_E"))

        Else
            txtCRITICAL.Text = ""
        End If

    End Sub

#End Region

#Region "TMSA区分選択処理"

    Private Sub cmbTMSA_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTMSA.DropDownClosed

        If glbSkipEvnt Then Exit Sub

        If (cmbCRITICAL.SelectedIndex <= 0 And cmbTMSA.SelectedIndex <= 0) Then
            chkTMSA.Checked = False
        Else
            chkTMSA.Checked = True
        End If

        '校正の一画面表示用
        Dim drwCombo As DataRowView

        If cmbTMSA.SelectedIndex >= 0 Then
            drwCombo = cmbTMSA.Items(cmbTMSA.SelectedIndex)

            ' Shows the English category name of the chosen row; with no selection the text box is
            ' cleared.
            txtTMSA.Text = DECODE_Str(drwCombo.Item("CATEGORY_NAME_E"))

        Else
            txtTMSA.Text = ""
        End If


    End Sub

#End Region

#Region "出荷先テキスト変更処理"

    Private Sub txtItemCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtItemCode.TextChanged

        If glbSkipEvnt Then Exit Sub

        If Trim(txtItemCode.Text) <> "" Then
            chkItemCode.Checked = True
        Else
            chkItemCode.Checked = False
        End If

    End Sub

#End Region

#Region "単位テキスト変更処理"

    Private Sub txtUnit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUnit.TextChanged

        If glbSkipEvnt Then Exit Sub

        If Trim(txtUnit.Text) <> "" Then
            chkUnit.Checked = True
        Else
            chkUnit.Checked = False
        End If


    End Sub

#End Region

#Region "標準在庫数テキスト変更処理"

    Private Sub txtSpare_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpareF.TextChanged, txtSpareT.TextChanged

        If glbSkipEvnt Then Exit Sub


        ' Unlike the drawing number, both From and To must be filled. A range with only one end
        ' leaves chkSpare unticked.
        If Trim(txtSpareF.Text) <> "" And Trim(txtSpareT.Text) <> "" Then
            chkSpare.Checked = True
        Else
            chkSpare.Checked = False
        End If


    End Sub

#End Region

#Region "標準在庫数Leave処理"

    Private Sub txtSpare_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpareF.Leave, txtSpareT.Leave

        ' Non-numeric or empty input in either box skips both the order check and the formatting.
        If Not IsNumeric(txtSpareF.Text) Or Not IsNumeric(txtSpareT.Text) Then Exit Sub

        ' Keeps the range ordered by raising To to From. For example, From 10 and To 5 makes To
        ' 10.
        If CLng(txtSpareF.Text) > CLng(txtSpareT.Text) Then
            txtSpareT.Text = txtSpareF.Text

        End If

        ' Adds thousands separators, e.g. 1234 becomes "1,234". These assignments raise
        ' TextChanged, which re-evaluates chkSpare with both boxes filled.
        txtSpareF.Text = Format(CLng(txtSpareF.Text), "#,##0")
        txtSpareT.Text = Format(CLng(txtSpareT.Text), "#,##0")

    End Sub

#End Region

End Class
