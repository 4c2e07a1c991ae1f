' Validates the parts edit form before saving. It checks required fields first, then the parts
' code's length and character rules, then looks for a duplicate in PARTS_Master for the selected
' equipment. Every failure ends in one error block, which shows glbMSG in a message box and
' focuses the failing field, or the equipment combo box when none was recorded. The shared glbMSG
' doubles as the error flag: it holds a message before each test and is cleared before the
' duplicate check. The function returns True only when every check passes.
Imports log4net

Partial Public Class frmPartsDetail
    Inherits System.Windows.Forms.Form

    ' *********************************************************************************
    '  Function        : Parts情報編集画面で入力された内容のチェック
    '
    ' RETURN   : True-エラーなし
    '            False-入力されていない項目あり、または入力されたコードが既に存在する
    ' *********************************************************************************
    Private Function checkPartsEdit() As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Remembers which text box was blank. It stays Nothing for a blank equipment, a bad code
        ' format or a duplicate, so the error block focuses cmbEquipCode instead.
        Dim objFocus As TextBox = Nothing

        Dim sqlStr As String
        Dim cnn, cmd, rs As Object

        '入力チェック
        '必須２ 2008/11/06 コメント
        glbMSG = setIfLangText("Some of the input items are remaining as blank.", "いくつかのデータが入力されてません。")
        ' The blank-field branches below only set objFocus and do not jump. Control leaves the If
        ' and falls into ChkError with the blank-field message still in glbMSG, because only the
        ' Else branch can return True.
        If cmbEquipCode.SelectedValue = "" Then
            '必須１ 2008/11/06 コメント
            GoTo ChkError
        ElseIf DECODE_Str(txtPartsCode.Text) = "" Then
            '必須２ 2008/11/06 コメント
            objFocus = txtPartsCode
        ElseIf DECODE_Str(txtWork.Text) = "" Then
            '必須２ 2008/11/06 コメント
            objFocus = txtWork
        ElseIf DECODE_Str(txtSTD.Text) = "" Then
            '必須２ 2008/11/06 コメント
            objFocus = txtSTD
        ElseIf DECODE_Str(txtONHND.Text) = "" Then
            '必須２ 2008/11/06 コメント
            objFocus = txtONHND
        ElseIf DECODE_Str(txtONODR.Text) = "" Then
            '必須２ 2008/11/06 コメント
            objFocus = txtONODR
        ElseIf DECODE_Str(txtUnitPrice.Text) = "" Then
            '必須２ 2008/11/06 コメント
            objFocus = txtUnitPrice
        Else
            ' Both code-type branches require the decoded code length to equal cnstItemLen. Type 1
            ' also requires chkAlphanumeric to accept the code.
            If glbPartsCodeType = 1 Then
                '2009.07.09 パーツ番号可変対応 -------------------------- START
                ''''''------ 2008/08/25 アルファベットの追加 --- START
                ''''''2013/02/18 パーツマスターのコード数を4桁から6桁へ変更
                If DECODE_Str(txtPartsCode.Text).Length <> cnstItemLen Then
                    '2013/03/07 文言修正
                    glbMSG = setIfLangText("Please enter 6 digits for the Parts Number.", "パーツナンバーは6桁入力してください。")
                    ''''''------ 2008/08/25 アルファベットの追加 --- END
                    GoTo ChkError
                End If

                '2013/02/18 パーツマスターの番号追加および英から小文字を削除
                If Not chkAlphanumeric(DECODE_Str(txtPartsCode.Text)) Then
                    '2013/03/07 文言修正
                    glbMSG = setIfLangText("Enter only alphanumerical Parts Number.", "パーツナンバーは大文字英数字のみを入力してください。")
                    GoTo ChkError
                End If
                '2009.07.09 パーツ番号可変対応 -------------------------- END
            Else
                If DECODE_Str(txtPartsCode.Text).Length <> cnstItemLen Then
                    glbMSG = setIfLangText("Please enter 4 digits for the Parts Number.", "パーツナンバーは4桁入力してください。")
                    GoTo ChkError
                End If
            End If

ChkNext:
            '重複チェック
            glbMSG = ""
            '2015/10/28 カテゴリーソート対応
            Call SortCategory()
            ' Both objects start as Nothing so that the disposals after the check act on a defined
            ' value even when no query is issued.
            cmd = Nothing
            rs = Nothing
            cnn = openDatabase(glbCNN_SHPDB)
            Call setCommandObj(cmd, cnn, "")
            ' The duplicate search runs in mode 2, or in mode 1 only when the code differs from
            ' OldPartsCode. In mode 1 an unchanged code skips the search, glbMSG stays empty and
            ' the check passes.
            If (cmnPartsEditMode = 1 And OldPartsCode <> txtPartsCode.Text) Or cmnPartsEditMode = 2 Then
                Dim blnChk As Boolean = False
                Dim orgPartsCode As String = ""
                Dim customCode As String = ""
                mdlCustomCode.GetOrgEquipCode(CStr(cmbEquipCode.SelectedValue), orgEquipCode)
                ' For equipment with custom codes, the entered text may match a custom code rather
                ' than the stored one. So every parts code of the equipment is read and compared
                ' in memory instead of filtered in SQL.
                If mdlCustomCode.ContainsKey(orgEquipCode) Then
                    glbMSG = ""
                    sqlStr = "SELECT " & glbPartsCodeFieldName & " FROM PARTS_Master "
                    '2011/02/09 Initial機能追加 --- START
                    sqlStr = sqlStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    sqlStr = sqlStr & "AND Equip_Code='" & Replace(orgEquipCode, "'", "''") & "';"
                    '2011/02/09 Initial機能追加 --- END
                    '2013/12/26 Initial用機種でもMRまたはDIのカテゴライズは行わない
                    '2011/02/09 Initial機能追加
                    If glbAppInfo.INIT_DEPT = 0 Then
                        ' When INIT_DEPT is 0, the department filter flips from DEPT_CODE 'E' to
                        ' every department except 'E'.
                        sqlStr = Replace(sqlStr, "='E'", "<>'E'")
                    End If

                    '2015/06/24 高速化対応 Start
                    Call setCommandObj(cmd, cnn, sqlStr)

                    rs = setDataReader(cmd)
                    '2015/06/24 高速化対応 End

                    Do While rs.Read()
                        '2019/09/17 CHANGE START FOR SHIP.NEXT 前後削除しない
                        Dim formatPartsCode = getFormatPartsCode(rs.Item(glbPartsCodeFieldName))
                        '2019/09/17 CHANGE END   FOR SHIP.NEXT
                        If cmnPartsEditMode = 2 And txtPartsCode.Text = formatPartsCode Then
                            ' In mode 2, a match on the formatted stored code counts as a
                            ' duplicate even when that part also has a custom code.
                            blnChk = True
                        End If

                        ' Parts that have a custom code are compared by that code. If stored code
                        ' P maps to custom code C, entering C is a duplicate in either mode, while
                        ' entering P is a duplicate only in mode 2.
                        If mdlCustomCode.ContainsKey(orgEquipCode, formatPartsCode) Then
                            mdlCustomCode.GetCustomCode(orgEquipCode, formatPartsCode, orgPartsCode, customCode)

                            If txtPartsCode.Text = customCode Then
                                blnChk = True
                            End If
                        ElseIf txtPartsCode.Text = formatPartsCode Then
                            blnChk = True
                        End If
                    Loop
                    Call closeDataReader(rs)
                    '重複データあり
                    If blnChk = True Then
                        glbMSG = setIfLangText("The entered code is already existing in master data." & vbCrLf & "Please confirm and input again", "コードはすでにマスターデータに存在します。" & vbCrLf & "確認のうえ再度入力してください。")
                    End If
                Else
                    glbMSG = ""
                    sqlStr = "SELECT * FROM PARTS_Master "
                    '2011/02/09 Initial機能追加 --- START
                    sqlStr = sqlStr & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
                    ' Without custom codes, the code is filtered in SQL using the value from
                    ' getPartsCodeValue. Only the first returned row is inspected.
                    sqlStr = sqlStr & "AND Equip_Code='" & Replace(CStr(cmbEquipCode.SelectedValue), "'", "''") & "' AND "
                    'add 2013/08/07 1.3.1 システム基盤対応
                    sqlStr = sqlStr & glbPartsCodeFieldName & "=" & getPartsCodeValue(txtPartsCode.Text, True) & ";"
                    '2011/02/09 Initial機能追加 --- END
                    '2013/12/26 Initial用機種でもMRまたはDIのカテゴライズは行わない
                    '2011/02/09 Initial機能追加
                    If glbAppInfo.INIT_DEPT = 0 Then
                        sqlStr = Replace(sqlStr, "='E'", "<>'E'")
                    End If

                    '2015/06/24 高速化対応 Start
                    Call setCommandObj(cmd, Nothing, sqlStr)
                    rs = setDataReader(cmd)
                    '2015/06/24 高速化対応 End

                    If rs.Read() Then
                        '重複データあり
                        If cmnPartsEditMode = 1 Then
                            ' In mode 1, a row whose PARTS_Master_ID equals cmnSerial is the
                            ' record being edited, so it does not count as a duplicate.
                            If cmnSerial <> rs.Item("PARTS_Master_ID") Then
                                glbMSG = setIfLangText("The entered code is already existing in master data." & vbCrLf & "Please confirm and input again", "コードはすでにマスターデータに存在します。" & vbCrLf & "確認のうえ再度入力してください。")
                            End If
                        Else
                            glbMSG = setIfLangText("The entered code is already existing in master data." & vbCrLf & "Please confirm and input again", "コードはすでにマスターデータに存在します。" & vbCrLf & "確認のうえ再度入力してください。")
                        End If

                    End If
                    Call closeDataReader(rs)
                End If
            End If
            ' The connection is closed and rs and cmd are released before glbMSG is tested, so a
            ' duplicate result does not leave them open.
            Call closeDatabase(cnn)
            '2015/06/24 高速化対応 Start
            subDispose(rs)
            subDispose(cmd)
            '2015/06/24 高速化対応 End

            If glbMSG <> "" Then
                GoTo ChkError
            End If

            '正常終了
            log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return True
        End If

ChkError:
        log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
        gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, MessageBoxDefaultButton))

        ' Nothing here means the equipment was blank or the code failed a format or duplicate
        ' check. The debug log records 2 for this case and 1 for a blank text box, and both paths
        ' return False.
        If objFocus Is Nothing Then
            cmbEquipCode.Select()
            cmbEquipCode.Focus()
            log.DebugFormat("[TRACE] Return {0} : {1}", 2,
                            System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        Else
            objFocus.SelectAll()
            objFocus.Focus()
            log.DebugFormat("[TRACE] Return {0} : {1}", 1,
                            System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False
        End If
    End Function

End Class
