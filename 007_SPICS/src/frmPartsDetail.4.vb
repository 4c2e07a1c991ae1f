' Handles input events on the parts detail form. Closing a combo drop-down fills the labels that
' depend on it and moves focus along a fixed field order. Key presses limit the numeric boxes to
' digits and turn Enter into Tab. The required quantity is recalculated from the standard, on-hand
' and on-order counts unless m_SkipEvent is set. Behaviour depends on the shared cmnPartsEditMode,
' glbPartsCodeType and system mode. The image box and the history grid add image editing or
' viewing and a row-position label.
#Region "Imports statements"
Imports ActiveReports6
Imports log4net
Imports ExchangeDataAccessLib
Imports System.ComponentModel

Imports EmailLib.MailMain
Imports ShipsRequisLib
Imports System.Net.Mail
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread

#End Region

Partial Public Class frmPartsDetail
    Inherits System.Windows.Forms.Form

#Region "部品構成表　英訳対応"
    ''' <summary>
    ''' During part registration (edit mode 2) with unique part codes, a new code is proposed from
    ''' the chosen equipment row. With per-equipment numbering the code box is cleared for manual
    ''' entry. The equipment label and maker box are filled from the row in every mode.
    ''' </summary>
    Private Sub cmbEquipCode_DropDownClosed(sender As Object, e As EventArgs) Handles cmbEquipCode.DropDownClosed
        If cmbEquipCode.SelectedIndex < 0 Then
            Exit Sub
        End If
        Dim drv As DataRowView = cmbEquipCode.Items(cmbEquipCode.SelectedIndex)
        '部品登録時
        If cmnPartsEditMode = 2 Then
            '部品コードユニークの場合
            If glbPartsCodeType = 0 Then
                '単一機器に対するパーツコード採番機能（F19オプション）
                If getOptionValue("OPTION_FLAG19") = "0" Then
                    '通常パーツコード採番（全機器に対する通番採番）
                    txtPartsCode.Text = getNewPartsCode(drv)
                Else
                    '単一機器に対する部品コード通番採番
                    Dim PartsNumBer As Integer = getNewPartsCode(drv)
                    ' With option flag 19 set, the returned value is used as a per-equipment
                    ' sequence number and zero-padded to four digits, so 7 becomes "0007".
                    txtPartsCode.Text = Format(PartsNumBer, "0000")
                End If
            Else
                '機器別の通番の場合
                txtPartsCode.Text = ""
            End If
        End If


        lbltEquipment.Text = drv.Item("Equip_Name")
        txtMaker.Text = DECODE_Str(drv.Item("Maker_Name"))
        txtPartsCode.Focus()

    End Sub

    ''' <summary>
    ''' Closing each TMSA combo moves focus to the next one. After the third, SP mode goes to the
    ''' work box, and other modes go to the standard-quantity box only when it is editable.
    ''' </summary>
    Private Sub cmbTMSA_DropDownClosed(sender As Object, e As EventArgs) Handles cmbTMSA1.DropDownClosed, cmbTMSA2.DropDownClosed, cmbTMSA3.DropDownClosed

        If sender.Equals(cmbTMSA1) Then
            cmbTMSA2.Focus()
        ElseIf sender.Equals(cmbTMSA2) Then
            cmbTMSA3.Focus()
        Else
            If glbAppInfo.SYSMODE = SystemMode.SP Then
                txtWork.Focus()
            Else
                If txtSTD.ReadOnly = False Then
                    txtSTD.Focus()
                End If
            End If
        End If

    End Sub
    Private Sub cmbStore_DropDownClosed(sender As Object, e As EventArgs) Handles cmbStore.DropDownClosed
        If cmbStore.SelectedIndex < 0 Then
            Exit Sub
        End If
        Dim drv As DataRowView = cmbStore.Items(cmbStore.SelectedIndex)

        lbltStore.Text = drv.Item("Stores_Name")
        txtStoreCode2.Focus()
    End Sub

    ''' <summary>
    ''' When part codes are per-equipment (type 1), the code box accepts any character and only
    ''' Enter is remapped. Every other listed box accepts only digits, Backspace and Escape. Any
    ''' other key is replaced with Chr(0), so nothing is typed.
    ''' </summary>
    Private Sub txtNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPartsCode.KeyPress, txtWork.KeyPress, txtSTD.KeyPress, txtONHND.KeyPress, txtONODR.KeyPress, txtREQD.KeyPress, txtUnitPrice.KeyPress
        If glbPartsCodeType = 1 And sender.Equals(txtPartsCode) Then
            Select Case Asc(e.KeyChar)
                Case 13
                    '押されたキーがリターンキーの場合
                    e.Handled = True
                    SendKeys.Send("{TAB}")
            End Select
        Else
            Select Case Asc(e.KeyChar)
                Case Asc("0") To Asc("9")
                    '押されたキーが 0～9 の範囲なら入力を受け付ける

                Case Keys.Escape
                    'Esc キーの場合は入力を受け付ける

                Case Asc(vbBack)
                    'Backspace キーの場合は入力を受け付ける

                Case 13
                    '押されたキーがリターンキーの場合
                    e.Handled = True
                    ' Enter in the standard-quantity box: outside SP mode, focus jumps to the
                    ' first TMSA combo if it is enabled, and otherwise stays where it is.
                    If sender.Equals(txtSTD) Then
                        If glbAppInfo.SYSMODE = SystemMode.SP Then
                            SendKeys.Send("{TAB}")
                        Else
                            If cmbTMSA1.Enabled Then
                                '自動計算OFFは、TMSAコンボへフォーカス
                                cmbTMSA1.Focus()
                            End If
                        End If
                    Else
                        SendKeys.Send("{TAB}")
                    End If

                Case Else
                    '押されたキーが、0～9 でなかった場合、入力を受け付けない
                    e.KeyChar = Chr(0)
            End Select
        End If

    End Sub

    Private Sub txtOther_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtStoreCode2.KeyPress, txtMaker.KeyPress, txtItemCode.KeyPress, txtDrawingNo2.KeyPress, txtDrawingNo1.KeyPress, txtMFGCode.KeyPress, txtPartsName.KeyPress, txtCost.KeyPress, txtPWU.KeyPress, txtMaterials.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                '押されたキーがリターンキーの場合
                e.Handled = True
                SendKeys.Send("{TAB}")
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Clicking a read-only box hides the caret, and in edit mode 1 focus also moves on with Tab.
    ''' In editable quantity and price boxes, commas are removed so the text holds only the digits
    ''' the key filter allows.
    ''' </summary>
    Private Sub txt_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles txtPartsCode.MouseDown, txtWork.MouseDown, txtSTD.MouseDown, txtUnitPrice.MouseDown, txtStoreCode2.MouseDown, txtREQD.MouseDown, txtONODR.MouseDown, txtONHND.MouseDown, txtItemCode.MouseDown, txtDrawingNo2.MouseDown, txtDrawingNo1.MouseDown, txtMFGCode.MouseDown, txtPartsName.MouseDown, txtMaker.MouseDown, txtCost.MouseDown, txtPWU.MouseDown, txtMaterials.MouseDown, txtRemarks.MouseDown
        Dim txt As TextBox = sender
        If txt.ReadOnly Then
            '読み取り専用であればキャレットPowerOff
            HideCaret(txt.Handle)
            If (cmnPartsEditMode = 1) Then
                Call SendKeys.Send("{TAB}")
            End If
        Else
            If sender.Equals(txtWork) Or sender.Equals(txtSTD) Or sender.Equals(txtREQD) Or sender.Equals(txtONODR) Or sender.Equals(txtONHND) Or sender.Equals(txtUnitPrice) Then
                txt.Text = txt.Text.Replace(",", "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' 必要個数欄 再計算
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtCnt_TextChanged(sender As Object, e As EventArgs) Handles txtSTD.TextChanged, txtONODR.TextChanged, txtONHND.TextChanged
        '数量欄操作中は以下はスキップ
        If m_SkipEvent Then
            Exit Sub
        End If

        txtSTD.Text = Trim(txtSTD.Text)
        txtONHND.Text = Trim(txtONHND.Text)
        txtONODR.Text = Trim(txtONODR.Text)

        'すべて入力がある場合（空白でない場合）
        If Not (txtSTD.TextLength = 0 Or txtONHND.TextLength = 0 Or txtONODR.TextLength = 0) Then

            ' These conversions run only when all three trimmed boxes are non-empty.
            Dim intSTD As Integer = CType(txtSTD.Text, Integer)
            Dim intONHND As Integer = CType(txtONHND.Text, Integer)
            Dim intONODR As Integer = CType(txtONODR.Text, Integer)

            ' Required is standard minus (on hand plus on order), with a floor of zero. For
            ' example, STD 10, ONHND 3 and ONODR 4 gives 3, while STD 5, ONHND 4 and ONODR 2 gives
            ' -1, which is shown as 0.
            Dim intREQD = intSTD - (intONHND + intONODR)

            'ここで実行する 
            txtREQD.Text = IIf(intREQD >= 0, intREQD, 0).ToString

        End If

    End Sub

    ''' <summary>
    ''' In add or edit mode a click edits the image. Otherwise the viewer opens only when an image
    ''' file path has been set.
    ''' </summary>
    Private Sub pictPartsImage_MouseClick(sender As Object, e As MouseEventArgs) Handles pictPartsImage.MouseClick
        ' 修正・追加中は画像の追加/変更/削除、参照中は画像の表示
        If cmnPartsEditMode = EditMode.MODE_EDIT Or cmnPartsEditMode = EditMode.MODE_ADD Then
            Call editPartsImage()
        ElseIf m_ImageFile <> "" Then
            Dim dlg As New dlgImageViewer
            dlg.p_File = m_ImageFile
            dlg.ShowDialog(Me)
        End If
    End Sub

#Region "出荷履歴"
    Private Sub sprHistory_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles sprHistory.LeaveCell
        '行が変わった時に発生
        If e.NewRow >= 0 And e.NewRow < sprHistory.Sheets(0).RowCount Then
            ' Shows the 1-based position of the row being entered against the total, so moving to
            ' row index 4 of 12 shows " 5 / 12". The range check skips moves that land on no valid
            ' row.
            lblDBSIZE.Text = " " & (e.NewRow + 1).ToString & " / " & sprHistory.Sheets(0).RowCount.ToString
            lblDBSIZE.Refresh()
        End If
    End Sub

#End Region
#End Region

End Class
