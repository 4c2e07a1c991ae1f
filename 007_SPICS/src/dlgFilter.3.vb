' Event handlers for a filter dialog in which each search criterion pairs an input control with a
' tick box. Editing a field or closing a drop-down ticks or clears the matching box, unless the
' shared flag glbSkipEvnt is set. Numeric From/To pairs are reordered and given thousands
' separators when focus leaves them. Key handlers limit what can be typed and turn Enter into a
' Tab, which moves focus on and so fires those Leave handlers. Two setup routines read the
' selected tab of a main form and show or hide the filter rows to match it.
Imports log4net

Partial Public Class dlgFilter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Logger for the declaring type. The two setup routines at the end use it to write BEGIN, END
    ''' and Return trace lines at debug level.
    ''' </summary>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Keeps chkWork in step with the work range. Either box can fire it, and so can the Leave
    ''' handler when it rewrites the text.
    ''' </summary>
    Private Sub txtWork_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWorkF.TextChanged, txtWorkT.TextChanged
        ' While glbSkipEvnt is set, for example while other code loads values into the boxes, the
        ' tick box keeps its current state.
        If Not glbSkipEvnt Then
            ' Trim makes whitespace count as blank. For example, F="3" with T="  " clears the
            ' tick, so a half-filled range never counts as an active filter.
            If Microsoft.VisualBasic.Trim(txtWorkF.Text) <> "" And Microsoft.VisualBasic.Trim(txtWorkT.Text) <> "" Then
                chkWork.Checked = True
            Else
                chkWork.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when focus leaves either work box. It puts the bounds in order and formats both as
    ''' grouped whole numbers.
    ''' </summary>
    Private Sub txtWork_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWorkF.Leave, txtWorkT.Leave
        ' Leaves the text untouched until both bounds hold something, so a half-typed range is
        ' neither compared nor formatted.
        If Microsoft.VisualBasic.Trim(txtWorkF.Text) = "" Or Microsoft.VisualBasic.Trim(txtWorkT.Text) = "" Then Exit Sub
        ' CLng compares the values as numbers, not as text. For example, F="500" and T="20" gives
        ' 500 > 20, so T becomes "500" and the range can't stay inverted after focus leaves.
        If CLng(txtWorkF.Text) > CLng(txtWorkT.Text) Then
            txtWorkT.Text = txtWorkF.Text
        End If
        ' The "#,##0" format turns "12000" into "12,000". Setting Text fires txtWork_TextChanged
        ' again, and because both boxes are still non-blank, chkWork stays ticked.
        txtWorkF.Text = Format(CLng(txtWorkF.Text), "#,##0")
        txtWorkT.Text = Format(CLng(txtWorkT.Text), "#,##0")
    End Sub

    ''' <summary>
    ''' Same rule as the work range, applied to chkONHND: ticked only while both on-hand bounds hold
    ''' non-blank text.
    ''' </summary>
    Private Sub txtONHND_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtONHNDF.TextChanged, txtONHNDT.TextChanged
        ' While glbSkipEvnt is set, the tick box keeps its state.
        If Not glbSkipEvnt Then
            If Microsoft.VisualBasic.Trim(txtONHNDF.Text) <> "" And Microsoft.VisualBasic.Trim(txtONHNDT.Text) <> "" Then
                chkONHND.Checked = True
            Else
                chkONHND.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normalizes the on-hand pair on Leave in the same way as the work range.
    ''' </summary>
    Private Sub txtONHND_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtONHNDF.Leave, txtONHNDT.Leave
        If Microsoft.VisualBasic.Trim(txtONHNDF.Text) = "" Or Microsoft.VisualBasic.Trim(txtONHNDT.Text) = "" Then Exit Sub
        ' Equal bounds are kept as they are. For example, F="7" and T="7" is not greater, so
        ' nothing is copied and both are only formatted.
        If CLng(txtONHNDF.Text) > CLng(txtONHNDT.Text) Then
            txtONHNDT.Text = txtONHNDF.Text
        End If
        ' Reformatting fires txtONHND_TextChanged. Both boxes are filled at this point, so the
        ' tick stays set.
        txtONHNDF.Text = Format(CLng(txtONHNDF.Text), "#,##0")
        txtONHNDT.Text = Format(CLng(txtONHNDT.Text), "#,##0")
    End Sub

    ''' <summary>
    ''' Ticks chkONORD only when both on-order bounds are non-blank. Clearing either bound clears
    ''' the tick.
    ''' </summary>
    Private Sub txtONORD_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtONORDF.TextChanged, txtONORDT.TextChanged
        If Not glbSkipEvnt Then
            If Microsoft.VisualBasic.Trim(txtONORDF.Text) <> "" And Microsoft.VisualBasic.Trim(txtONORDT.Text) <> "" Then
                chkONORD.Checked = True
            Else
                chkONORD.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normalizes the on-order pair on Leave: a From larger than To is copied into To, then both
    ''' get thousands separators.
    ''' </summary>
    Private Sub txtONORD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtONORDF.Leave, txtONORDT.Leave
        If Microsoft.VisualBasic.Trim(txtONORDF.Text) = "" Or Microsoft.VisualBasic.Trim(txtONORDT.Text) = "" Then Exit Sub
        ' For example, F="2500" and T="300" gives 2500 > 300, so T becomes "2500" and both then
        ' show "2,500".
        If CLng(txtONORDF.Text) > CLng(txtONORDT.Text) Then
            txtONORDT.Text = txtONORDF.Text
        End If
        txtONORDF.Text = Format(CLng(txtONORDF.Text), "#,##0")
        txtONORDT.Text = Format(CLng(txtONORDT.Text), "#,##0")
    End Sub


    ''' <summary>
    ''' A change to either bound runs this. It ticks the filter only when both bounds hold
    ''' non-blank text.
    ''' </summary>
    Private Sub txtREQD_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtREQDF.TextChanged, txtREQDT.TextChanged
        ' While glbSkipEvnt is set, chkREQD keeps its state.
        If Not glbSkipEvnt Then
            If Microsoft.VisualBasic.Trim(txtREQDF.Text) <> "" And Microsoft.VisualBasic.Trim(txtREQDT.Text) <> "" Then
                chkREQD.Checked = True
            Else
                chkREQD.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normalizes the required-quantity pair on Leave, the same way as the other numeric ranges.
    ''' </summary>
    Private Sub txtREQD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtREQDF.Leave, txtREQDT.Leave
        If Microsoft.VisualBasic.Trim(txtREQDF.Text) = "" Or Microsoft.VisualBasic.Trim(txtREQDT.Text) = "" Then Exit Sub
        ' For example, F="40" and T="9" gives 40 > 9, so T takes "40". Comparing as text would
        ' have kept this order, because "40" sorts before "9".
        If CLng(txtREQDF.Text) > CLng(txtREQDT.Text) Then
            txtREQDT.Text = txtREQDF.Text
        End If
        txtREQDF.Text = Format(CLng(txtREQDF.Text), "#,##0")
        txtREQDT.Text = Format(CLng(txtREQDT.Text), "#,##0")
    End Sub

    ''' <summary>
    ''' Mirrors the store selection into chkStore when the list closes. Index 0 (the first entry)
    ''' and -1 (no selection) both leave the filter off.
    ''' </summary>
    Private Sub cmbStore_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStore.DropDownClosed
        Dim drv As DataRowView
        If Not glbSkipEvnt Then
            If cmbStore.SelectedIndex <= 0 Then
                chkStore.Checked = False
            Else
                chkStore.Checked = True
            End If
            ' When an entry is selected, the store name column is copied into txtStore whatever the
            ' tick state, including for the first entry.
            If cmbStore.SelectedIndex >= 0 Then
                ' The item is assigned to a DataRowView, so this needs the combo filled from a
                ' data view whose rows have a Stores_Name column.
                drv = cmbStore.Items(cmbStore.SelectedIndex)
                ' CStr needs a convertible value. A DBNull in Stores_Name raises an exception
                ' here.
                txtStore.Text = CStr(drv.Item("Stores_Name"))
            End If
        End If
    End Sub

    ''' <summary>
    ''' While glbSkipEvnt is set, chkPrice keeps its state.
    ''' </summary>
    Private Sub txtPrice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPriceF.TextChanged, txtPriceT.TextChanged
        If Not glbSkipEvnt Then
            ' Like the other ranges, this ticks the price filter only when both bounds hold text.
            ' A change to either bound runs it.
            If Microsoft.VisualBasic.Trim(txtPriceF.Text) <> "" And Microsoft.VisualBasic.Trim(txtPriceT.Text) <> "" Then
                chkPrice.Checked = True
            Else
                chkPrice.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normalizes the price pair on Leave, like the other ranges. The bounds are whole numbers,
    ''' since CLng is applied to both.
    ''' </summary>
    Private Sub txtPrice_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPriceF.Leave, txtPriceT.Leave
        If Microsoft.VisualBasic.Trim(txtPriceF.Text) = "" Or Microsoft.VisualBasic.Trim(txtPriceT.Text) = "" Then Exit Sub
        ' For example, F="1000" and T="999" gives 1000 > 999 as numbers, so T becomes "1000" and
        ' both then show "1,000".
        If CLng(txtPriceF.Text) > CLng(txtPriceT.Text) Then
            txtPriceT.Text = txtPriceF.Text
        End If
        txtPriceF.Text = Format(CLng(txtPriceF.Text), "#,##0")
        txtPriceT.Text = Format(CLng(txtPriceT.Text), "#,##0")
    End Sub

    ''' <summary>
    ''' Single-box criterion: any non-blank remark ticks chkRemarks, and blank or whitespace-only
    ''' text clears it.
    ''' </summary>
    Private Sub txtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRemarks.TextChanged
        If Not glbSkipEvnt Then
            If Microsoft.VisualBasic.Trim(txtRemarks.Text) <> "" Then
                chkRemarks.Checked = True
            Else
                chkRemarks.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Either date picker changing ticks the period filter. Nothing here clears it, so the user has
    ''' to clear chkPeriod by hand.
    ''' </summary>
    Private Sub dtpPeriod_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpPeriodF.ValueChanged, dtpPeriodT.ValueChanged
        If Not glbSkipEvnt Then
            ' Assigns only while the box is still clear. Later date changes leave an existing tick
            ' as it is.
            If chkPeriod.Checked = False Then chkPeriod.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Ticks chkMaintenanceCode whenever the code box has non-blank text, and clears it otherwise.
    ''' It does not run while glbSkipEvnt is set.
    ''' </summary>
    Private Sub txtMaintenanceCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaintenanceCode.TextChanged
        If Not glbSkipEvnt Then
            If Microsoft.VisualBasic.Trim(txtMaintenanceCode.Text) <> "" Then
                chkMaintenanceCode.Checked = True
            Else
                chkMaintenanceCode.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same single-box rule for the item text: non-blank ticks chkItem and blank clears it.
    ''' </summary>
    Private Sub txtItem_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtItem.TextChanged
        If Not glbSkipEvnt Then
            If Microsoft.VisualBasic.Trim(txtItem.Text) <> "" Then
                chkItem.Checked = True
            Else
                chkItem.Checked = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same single-box rule for chkFinishedPlan, driven by txtFinishedPlan.
    ''' </summary>
    Private Sub txtFinishedPlan_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFinishedPlan.TextChanged
        If Not glbSkipEvnt Then
            If Microsoft.VisualBasic.Trim(txtFinishedPlan.Text) <> "" Then
                chkFinishedPlan.Checked = True
            Else
                chkFinishedPlan.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The first entry (index 0) counts as no filter, as does -1 with nothing selected. Any later
    ''' entry ticks chkIHMPart. Unlike cmbStore, no text is copied out of the selected row.
    ''' </summary>
    Private Sub cmbIHMPart_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIHMPart.DropDownClosed
        If Not glbSkipEvnt Then
            If cmbIHMPart.SelectedIndex <= 0 Then
                chkIHMPart.Checked = False
            Else
                chkIHMPart.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same index rule as cmbIHMPart, applied to chkIHMTable.
    ''' </summary>
    Private Sub cmbIHMTable_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIHMTable.DropDownClosed
        If Not glbSkipEvnt Then
            If cmbIHMTable.SelectedIndex <= 0 Then
                chkIHMTable.Checked = False
            Else
                chkIHMTable.Checked = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same single-box rule for chkMaterials, driven by txtMaterials.
    ''' </summary>
    Private Sub txtMaterials_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaterials.TextChanged
        If Not glbSkipEvnt Then
            If Microsoft.VisualBasic.Trim(txtMaterials.Text) <> "" Then
                chkMaterials.Checked = True
            Else
                chkMaterials.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same single-box rule for chkPWU, driven by txtPWU.
    ''' </summary>
    Private Sub txtPWU_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPWU.TextChanged
        If Not glbSkipEvnt Then
            If Microsoft.VisualBasic.Trim(txtPWU.Text) <> "" Then
                chkPWU.Checked = True
            Else
                chkPWU.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' One owner-draw handler for six combos. It picks the arguments for cmb_DrawItemSub from which
    ''' combo raised the event.
    ''' </summary>
    Private Sub cmb_DrawItem(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbEquipCode.DrawItem, _
        cmbStore.DrawItem, _
        cmbCRITICAL.DrawItem, _
        cmbTMSA.DrawItem, cmbIHMPart.DrawItem, cmbIHMTable.DrawItem
        ' Dispatch uses the control's Name string, so a combo whose Name matches no case gets no
        ' drawing from this handler.
        Select Case CType(sender, ComboBox).Name
            Case "cmbEquipCode"
                ' Only cmbEquipCode passes 2 as the third argument. The other five pass 3, and
                ' each passes its own haba field as the last argument.
                cmb_DrawItemSub(sender, e, 2, haba1)
            Case "cmbStore"
                cmb_DrawItemSub(sender, e, 3, haba3)
            Case "cmbCRITICAL"
                cmb_DrawItemSub(sender, e, 3, haba2)
            Case "cmbTMSA"
                cmb_DrawItemSub(sender, e, 3, haba4)
            Case "cmbIHMPart"
                cmb_DrawItemSub(sender, e, 3, haba5)
            Case "cmbIHMTable"
                cmb_DrawItemSub(sender, e, 3, haba6)
        End Select
    End Sub

    ''' <summary>
    ''' Selecting all text on entry means the first keystroke replaces the whole value instead of
    ''' adding to it. txtStore is not in this list.
    ''' </summary>
    Private Sub txt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                                                Handles _
                                                                                txtPartsCode.Enter, _
                                                                                txtCostCode.Enter, _
                                                                                txtParts.Enter, _
                                                                                txtEquipCode.Enter, _
                                                                                txtEquipment.Enter, _
                                                                                txtDrawingNo1.Enter, _
                                                                                txtDrawingNo2.Enter, _
                                                                                txtMaker.Enter, _
                                                                                txtItemCode.Enter, _
                                                                                txtUnit.Enter, _
                                                                                txtSpareF.Enter, _
                                                                                txtSpareT.Enter, _
                                                                                txtWorkT.Enter, _
                                                                                txtWorkF.Enter, _
                                                                                txtONHNDT.Enter, _
                                                                                txtONHNDF.Enter, _
                                                                                txtONORDT.Enter, _
                                                                                txtONORDF.Enter, _
                                                                                txtREQDT.Enter, _
                                                                                txtREQDF.Enter, _
                                                                                txtRemarks.Enter, _
                                                                                txtPriceT.Enter, _
                                                                                txtPriceF.Enter, _
                                                                                txtMaintenanceCode.Enter, _
                                                                                txtItem.Enter, _
                                                                                txtFinishedPlan.Enter, _
                                                                                txtMaterials.Enter, _
                                                                                txtPWU.Enter

        ' The cast needs every sender to be a TextBox, which holds for each control in the Handles
        ' list.
        CType(sender, TextBox).SelectAll()
    End Sub

    ''' <summary>
    ''' Key filter for the numeric boxes, with one exception. txtEquipCode takes free input when
    ''' glbPartsCodeType is 1 and is digit-only otherwise.
    ''' </summary>
    Private Sub txtNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                                                                                               Handles _
                                                                                                               txtEquipCode.KeyPress, _
                                                                                                               txtWorkF.KeyPress, _
                                                                                                               txtWorkT.KeyPress, _
                                                                                                               txtPriceF.KeyPress, _
                                                                                                               txtPriceT.KeyPress, _
                                                                                                               txtREQDF.KeyPress, _
                                                                                                               txtREQDT.KeyPress, _
                                                                                                               txtONHNDF.KeyPress, _
                                                                                                               txtONHNDT.KeyPress, _
                                                                                                               txtONORDF.KeyPress, _
                                                                                                               txtONORDT.KeyPress, _
                                                                                                               txtSpareF.KeyPress, _
                                                                                                               txtSpareT.KeyPress

        '数字以外入力不可
        If glbPartsCodeType = 1 And sender.Equals(txtEquipCode) Then
            ' In the free-input case only Enter is intercepted. Every other key reaches
            ' txtEquipCode unchanged.
            Select Case Asc(e.KeyChar)
                Case 13 'Enter
                    e.Handled = True
                    ' Sending Tab moves focus to the next control in tab order. This fires Leave
                    ' on a range box, so pressing Enter also reorders and formats the range.
                    SendKeys.Send("{TAB}")
            End Select
        Else
            ' For every other box, and for txtEquipCode when glbPartsCodeType is not 1, only
            ' digits, Backspace, Enter and ESC get through.
            Select Case Asc(e.KeyChar)
                Case 27
                    '何もしない(回避コードをタイプから外す +ESC) 
                    Exit Sub
                ' An empty case leaves the digit as it is, so it is accepted.
                Case 48 To 57 '0-9
                Case 8  '戻り（カーソルを一文字戻してその位置にある文字を削除）
                Case 13 'Enter
                    ' Marking the key handled stops Enter from reaching the box before focus moves
                    ' on.
                    e.Handled = True
                    SendKeys.Send("{TAB}")
                Case Else
                    ' Clearing KeyChar drops the key. For example, '-', '.' or ',' are rejected,
                    ' so typed values are non-negative whole numbers that CLng can read in the
                    ' Leave handlers.
                    e.KeyChar = ""
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Enter handling for the free-text boxes. No character is rejected, so it filters nothing. It
    ''' only turns Enter into a Tab.
    ''' </summary>
    Private Sub txtAll_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                                                                                           Handles _
                                                                                                           txtPartsCode.KeyPress, _
                                                                                                           txtParts.KeyPress, _
                                                                                                           txtCostCode.KeyPress, _
                                                                                                           txtEquipment.KeyPress, _
                                                                                                           txtDrawingNo1.KeyPress, _
                                                                                                           txtDrawingNo2.KeyPress, _
                                                                                                           txtMaker.KeyPress, _
                                                                                                           txtItemCode.KeyPress, _
                                                                                                           txtUnit.KeyPress, _
                                                                                                           txtRemarks.KeyPress, _
                                                                                                           txtStore.KeyPress, _
                                                                                                           txtMaintenanceCode.KeyPress, _
                                                                                                           txtItem.KeyPress, _
                                                                                                           txtFinishedPlan.KeyPress, _
                                                                                                           txtMaterials.KeyPress, _
                                                                                                           txtPWU.KeyPress

        ' There is no Case Else, so every character not listed passes through unchanged. ESC,
        ' space and the four listed codes leave at once with the key as it is.
        Select Case Asc(e.KeyChar)
            ' This range covers four codes, which the number handler does not pass through.
            Case 27, 32, &H25 To &H28
                Exit Sub
            Case 8  '戻り（カーソルを一文字戻してその位置にある文字を削除）
            Case 13
                ' Enter is marked handled, then a Tab is sent, so focus moves on as it does in the
                ' numeric boxes.
                e.Handled = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub


    ''' <summary>
    ''' Fits the filter rows to the active tab of frmMain_DALTETEC.
    ''' </summary>
    Private Sub setFilterDispIni_DALTETEC()
        ' The BEGIN line pairs with the END line at the bottom, which is written even when the
        ' dialog closes itself.
        log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod().Name)

        '各タブを押下した時に表示する項目を切り替える。
        Dim tabListName As String = frmMain_DALTETEC.tabMain.SelectedTab.Name
        ' Compares the Name of frmMain_DALTETEC's selected tab page with the S_Tab values. Each
        ' branch sets only the controls it lists, so every other control keeps the Visible value
        ' it had from the designer or from an earlier call.
        Select Case tabListName
            ' Parts tab: hides period, maintenance code, item, dock-use and generic. Shows
            ' finished-plan, the IHM combos, the SMD/MD/SDoc boxes, materials and PWU.
            Case S_Tab.Parts
                chkPeriod.Visible = False
                dtpPeriodF.Visible = False
                lblPeriod.Visible = False
                dtpPeriodT.Visible = False

                chkMaintenanceCode.Visible = False
                txtMaintenanceCode.Visible = False

                chkItem.Visible = False
                txtItem.Visible = False
                chkDockUse.Visible = False

                chkFinishedPlan.Visible = True
                txtFinishedPlan.Visible = True

                chkGeneric.Visible = False
                cmbGeneric.Visible = False

                chkIHMPart.Visible = True
                cmbIHMPart.Visible = True
                chkIHMTable.Visible = True
                cmbIHMTable.Visible = True

                chkSMD.Visible = True
                chkMD.Visible = True
                chkSDoc.Visible = True

                chkMaterials.Visible = True
                txtMaterials.Visible = True

                chkPWU.Visible = True
                txtPWU.Visible = True

            ' The caption comes from setIfLangText, which is given an English and a Japanese text.
            ' The same branch then hides the box.
            Case S_Tab.CSMD
                chkMaintenanceCode.Text = setIfLangText("Maintenace Code", "保守コード")

                ' CSMD tab: hides every optional row this routine handles, including modified,
                ' finished-plan and all IHM-related controls.
                chkPeriod.Visible = False
                dtpPeriodF.Visible = False
                lblPeriod.Visible = False
                dtpPeriodT.Visible = False

                chkMaintenanceCode.Visible = False
                txtMaintenanceCode.Visible = False

                chkItem.Visible = False
                txtItem.Visible = False

                chkModified.Visible = False
                chkDockUse.Visible = False

                chkFinishedPlan.Visible = False
                txtFinishedPlan.Visible = False

                chkGeneric.Visible = False
                cmbGeneric.Visible = False

                chkIHMPart.Visible = False
                cmbIHMPart.Visible = False
                chkIHMTable.Visible = False
                cmbIHMTable.Visible = False

                chkSMD.Visible = False
                chkMD.Visible = False
                chkSDoc.Visible = False

                chkMaterials.Visible = False
                txtMaterials.Visible = False

                chkPWU.Visible = False
                txtPWU.Visible = False

            ' REQS tab: sets a requisition caption on the maintenance-code box and hides it.
            ' Finished-plan is the only optional row shown.
            Case S_Tab.REQS
                chkMaintenanceCode.Text = setIfLangText("Requisition No.", "要求番号")
                chkPeriod.Visible = False
                dtpPeriodF.Visible = False
                lblPeriod.Visible = False
                dtpPeriodT.Visible = False

                chkItem.Visible = False
                txtItem.Visible = False


                chkMaintenanceCode.Visible = False
                txtMaintenanceCode.Visible = False

                chkModified.Visible = False
                chkDockUse.Visible = False

                chkFinishedPlan.Visible = True
                txtFinishedPlan.Visible = True

                chkGeneric.Visible = False
                cmbGeneric.Visible = False

                chkIHMPart.Visible = False
                cmbIHMPart.Visible = False
                chkIHMTable.Visible = False
                cmbIHMTable.Visible = False

                chkSMD.Visible = False
                chkMD.Visible = False
                chkSDoc.Visible = False

                chkMaterials.Visible = False
                txtMaterials.Visible = False

                chkPWU.Visible = False
                txtPWU.Visible = False

            ' DELIV matches but assigns nothing, so every control keeps its current visibility.
            ' Because it matches, the dialog does not reach Case Else and stays open.
            Case S_Tab.DELIV
            ' History tab: hides the on-hand, on-order, required, store and price rows. What it
            ' shows next depends on the history option buttons on frmMain_DALTETEC.
            Case S_Tab.History
                chkONHND.Visible = False
                txtONHNDF.Visible = False
                lblONHND.Visible = False
                txtONHNDT.Visible = False

                chkONORD.Visible = False
                txtONORDF.Visible = False
                lblONORD.Visible = False
                txtONORDT.Visible = False

                chkREQD.Visible = False
                txtREQDF.Visible = False
                lblREQD.Visible = False
                txtREQDT.Visible = False

                chkStore.Visible = False
                cmbStore.Visible = False
                txtStore.Visible = False

                chkPrice.Visible = False
                txtPriceF.Visible = False
                lblPrice.Visible = False
                txtPriceT.Visible = False

                chkModified.Visible = False
                ' Dock-use is shown when either the requisition or the delivery history option is
                ' selected, and hidden otherwise.
                If (frmMain_DALTETEC.optHISTORYReqs.Checked Or frmMain_DALTETEC.optHISTORYDeliv.Checked) Then
                    chkDockUse.Visible = True
                Else
                    chkDockUse.Visible = False
                End If

                chkFinishedPlan.Visible = True
                txtFinishedPlan.Visible = True

                ' The generic filter is hidden for CSMD history and shown for every other history
                ' option.
                If (frmMain_DALTETEC.optHISTORYCsmd.Checked) Then
                    chkGeneric.Visible = False
                    cmbGeneric.Visible = False
                Else
                    chkGeneric.Visible = True
                    cmbGeneric.Visible = True
                End If

                chkIHMPart.Visible = False
                cmbIHMPart.Visible = False
                chkIHMTable.Visible = False
                cmbIHMTable.Visible = False

                chkSMD.Visible = False
                chkMD.Visible = False
                chkSDoc.Visible = False

                chkMaterials.Visible = False
                txtMaterials.Visible = False

                chkPWU.Visible = False
                txtPWU.Visible = False

            ' IHM tab: like Parts, but it also hides the on-order and required ranges.
            Case S_Tab.IHM
                chkPeriod.Visible = False
                dtpPeriodF.Visible = False
                lblPeriod.Visible = False
                dtpPeriodT.Visible = False

                chkMaintenanceCode.Visible = False
                txtMaintenanceCode.Visible = False

                chkItem.Visible = False
                txtItem.Visible = False
                chkDockUse.Visible = False

                chkFinishedPlan.Visible = True
                txtFinishedPlan.Visible = True

                chkONORD.Visible = False
                txtONORDF.Visible = False
                lblONORD.Visible = False
                txtONORDT.Visible = False

                chkREQD.Visible = False
                txtREQDF.Visible = False
                lblREQD.Visible = False
                txtREQDT.Visible = False

                chkGeneric.Visible = False
                cmbGeneric.Visible = False

                chkIHMPart.Visible = True
                cmbIHMPart.Visible = True
                chkIHMTable.Visible = True
                cmbIHMTable.Visible = True

                chkSMD.Visible = True
                chkMD.Visible = True
                chkSDoc.Visible = True

                chkMaterials.Visible = True
                txtMaterials.Visible = True

                chkPWU.Visible = True
                txtPWU.Visible = True

            ' ARPT tab: hides every optional row listed, including generic, which the HQS routine
            ' shows for the same tab.
            Case S_Tab.ARPT
                chkPeriod.Visible = False
                dtpPeriodF.Visible = False
                lblPeriod.Visible = False
                dtpPeriodT.Visible = False

                chkMaintenanceCode.Visible = False
                txtMaintenanceCode.Visible = False

                chkItem.Visible = False
                txtItem.Visible = False

                chkModified.Visible = False
                chkDockUse.Visible = False

                chkFinishedPlan.Visible = False
                txtFinishedPlan.Visible = False

                chkGeneric.Visible = False
                cmbGeneric.Visible = False

                chkIHMPart.Visible = False
                cmbIHMPart.Visible = False
                chkIHMTable.Visible = False
                cmbIHMTable.Visible = False

                chkSMD.Visible = False
                chkMD.Visible = False
                chkSDoc.Visible = False

                chkMaterials.Visible = False
                txtMaterials.Visible = False

                chkPWU.Visible = False
                txtPWU.Visible = False
            ' Any tab name not listed closes the dialog. Execution then continues past End Select,
            ' so the END trace line is still written after Close.
            Case Else
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, Reflection.MethodBase.GetCurrentMethod().Name)
                Me.Close()
        End Select

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

    ''' <summary>
    ''' HQS counterpart of setFilterDispIni_DALTETEC, driven by frmMain_HQS.tabMain. It matches only
    ''' Parts, History, IHM and ARPT. Any other tab, DELIV, CSMD and REQS included, falls to Case
    ''' Else and closes the dialog.
    ''' </summary>
    Private Sub setFilterDispIni_HQS()
        log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod().Name)

        '各タブを押下した時に表示する項目を切り替える。
        Dim tabListName As String = frmMain_HQS.tabMain.SelectedTab.Name
        Select Case tabListName
            ' Parts tab: the same visibility settings as the Parts branch of the DALTETEC routine.
            Case S_Tab.Parts
                chkPeriod.Visible = False
                dtpPeriodF.Visible = False
                lblPeriod.Visible = False
                dtpPeriodT.Visible = False

                chkMaintenanceCode.Visible = False
                txtMaintenanceCode.Visible = False

                chkItem.Visible = False
                txtItem.Visible = False
                chkDockUse.Visible = False

                chkFinishedPlan.Visible = True
                txtFinishedPlan.Visible = True

                chkGeneric.Visible = False
                cmbGeneric.Visible = False

                chkIHMPart.Visible = True
                cmbIHMPart.Visible = True
                chkIHMTable.Visible = True
                cmbIHMTable.Visible = True

                chkSMD.Visible = True
                chkMD.Visible = True
                chkSDoc.Visible = True

                chkMaterials.Visible = True
                txtMaterials.Visible = True

                chkPWU.Visible = True
                txtPWU.Visible = True


            ' History tab: hides the quantity, store and price rows. It reads the history option
            ' buttons from frmMain_HQS instead of frmMain_DALTETEC.
            Case S_Tab.History
                chkONHND.Visible = False
                txtONHNDF.Visible = False
                lblONHND.Visible = False
                txtONHNDT.Visible = False

                chkONORD.Visible = False
                txtONORDF.Visible = False
                lblONORD.Visible = False
                txtONORDT.Visible = False

                chkREQD.Visible = False
                txtREQDF.Visible = False
                lblREQD.Visible = False
                txtREQDT.Visible = False

                chkStore.Visible = False
                cmbStore.Visible = False
                txtStore.Visible = False

                chkPrice.Visible = False
                txtPriceF.Visible = False
                lblPrice.Visible = False
                txtPriceT.Visible = False

                chkModified.Visible = False
                ' Dock-use is shown for requisition or delivery history, as in the DALTETEC
                ' routine.
                If (frmMain_HQS.optHISTORYReqs.Checked Or frmMain_HQS.optHISTORYDeliv.Checked) Then
                    chkDockUse.Visible = True
                Else
                    chkDockUse.Visible = False
                End If

                chkFinishedPlan.Visible = True
                txtFinishedPlan.Visible = True

                ' The generic filter is hidden only when the CSMD history option is selected.
                If (frmMain_HQS.optHISTORYCsmd.Checked) Then
                    chkGeneric.Visible = False
                    cmbGeneric.Visible = False
                Else
                    chkGeneric.Visible = True
                    cmbGeneric.Visible = True
                End If

                chkIHMPart.Visible = False
                cmbIHMPart.Visible = False
                chkIHMTable.Visible = False
                cmbIHMTable.Visible = False

                chkSMD.Visible = False
                chkMD.Visible = False
                chkSDoc.Visible = False

                chkMaterials.Visible = False
                txtMaterials.Visible = False

                chkPWU.Visible = False
                txtPWU.Visible = False

            ' IHM tab: hides the on-order and required ranges along with the rows Parts hides.
            Case S_Tab.IHM
                chkPeriod.Visible = False
                dtpPeriodF.Visible = False
                lblPeriod.Visible = False
                dtpPeriodT.Visible = False

                chkMaintenanceCode.Visible = False
                txtMaintenanceCode.Visible = False

                chkItem.Visible = False
                txtItem.Visible = False
                chkDockUse.Visible = False

                chkFinishedPlan.Visible = True
                txtFinishedPlan.Visible = True

                chkONORD.Visible = False
                txtONORDF.Visible = False
                lblONORD.Visible = False
                txtONORDT.Visible = False

                chkREQD.Visible = False
                txtREQDF.Visible = False
                lblREQD.Visible = False
                txtREQDT.Visible = False

                chkGeneric.Visible = False
                cmbGeneric.Visible = False

                chkIHMPart.Visible = True
                cmbIHMPart.Visible = True
                chkIHMTable.Visible = True
                cmbIHMTable.Visible = True

                chkSMD.Visible = True
                chkMD.Visible = True
                chkSDoc.Visible = True

                chkMaterials.Visible = True
                txtMaterials.Visible = True

                chkPWU.Visible = True
                txtPWU.Visible = True

            ' ARPT tab: hides the period, maintenance code, item, modified, dock-use,
            ' finished-plan, IHM, materials and PWU rows.
            Case S_Tab.ARPT
                chkPeriod.Visible = False
                dtpPeriodF.Visible = False
                lblPeriod.Visible = False
                dtpPeriodT.Visible = False

                chkMaintenanceCode.Visible = False
                txtMaintenanceCode.Visible = False

                chkItem.Visible = False
                txtItem.Visible = False

                chkModified.Visible = False
                chkDockUse.Visible = False

                chkFinishedPlan.Visible = False
                txtFinishedPlan.Visible = False

                ' Here ARPT shows the generic filter, where setFilterDispIni_DALTETEC hides it.
                chkGeneric.Visible = True
                cmbGeneric.Visible = True

                chkIHMPart.Visible = False
                cmbIHMPart.Visible = False
                chkIHMTable.Visible = False
                cmbIHMTable.Visible = False

                chkSMD.Visible = False
                chkMD.Visible = False
                chkSDoc.Visible = False

                chkMaterials.Visible = False
                txtMaterials.Visible = False

                chkPWU.Visible = False
                txtPWU.Visible = False
            ' An unmatched tab logs the Return trace, closes the dialog, and still falls through
            ' to the END trace below.
            Case Else
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, Reflection.MethodBase.GetCurrentMethod().Name)
                Me.Close()
        End Select

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub

End Class
