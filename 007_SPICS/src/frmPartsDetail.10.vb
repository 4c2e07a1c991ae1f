' Builds the next part number for a piece of equipment, orders the two category combo boxes, and
' manages a list of up to five attachment files on the parts detail form. The two getNewPartsCode
' overloads differ only in where the equipment code comes from: the active row of the main form's
' current grid, or a data row. Both take the highest part code stored for that equipment in the
' ship database, compare it with GetMaxPartsCode, and step past the larger value. The attachment
' handlers share the m_DoubleClick flag and cmnPartsEditMode to decide whether a check change
' stands. ListViewItemComparer orders list items by the text of one subitem.
Option Explicit On

Imports System.IO
Imports log4net
Imports Microsoft.VisualBasic.FileIO
Partial Public Class frmPartsDetail

    Inherits System.Windows.Forms.Form

    ' 戻り値(pEcode,pPcode)のみ有効
    Private Sub getNewPartsCode(ByRef pEcode As String, ByRef pEquipN As String, ByRef pPcode As Long)


        ' Reads the equipment code and name from the active grid row, then derives the next part
        ' number for that equipment. The number is returned through pPcode, and the grid's own
        ' code is returned through pEcode.
        log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod().Name)

        Dim tempSpr As FarPoint.Win.Spread.FpSpread = Nothing
        ' These defaults suit the Parts, CSMD and REQS grids. The annual report grid has every
        ' column shifted one place left, so it uses 0 and 2.
        Dim colE As Long = 1            ' グリッドで使用するインデックス
        Dim colP As Long = 3

        ' The grid is chosen by the main form's selected tab only in SP mode.
        If glbAppInfo.SYSMODE = SystemMode.SP Then
            '****************************************
            ' グリッドによってカラムが異なる場合、以下に追加する
            '****************************************
            Select Case frmMain_DALTETEC.tabMain.SelectedTab.Name
                Case S_Tab.Parts
                    tempSpr = frmMain_DALTETEC.sprParts
                    colE = 1            ' グリッドで使用するインデックス
                    colP = 3
                Case S_Tab.CSMD
                    tempSpr = frmMain_DALTETEC.sprCSMD
                    colE = 1            ' グリッドで使用するインデックス
                    colP = 3
                Case S_Tab.REQS
                    tempSpr = frmMain_DALTETEC.sprREQS
                    colE = 1            ' グリッドで使用するインデックス
                    colP = 3
                Case S_Tab.ARPT
                    tempSpr = frmMain_DALTETEC.sprAnnualRep
                    colE = 0            ' グリッドで使用するインデックス
                    colP = 2
            End Select
        End If

        Dim cmdPCD As Object = Nothing
        Dim rsPCD As Object = Nothing
        Dim strSQL As String

        Dim objDB As Object

        ' tempSpr is only set in DALTETEC mode on one of the four tabs above. An empty grid yields a
        ' blank code and part number 0.
        If tempSpr.Sheets(0).RowCount <= 0 Then
            pEcode = ""
            pPcode = 0
            log.DebugFormat("[TRACE] Return {0} : {1}", 1, Reflection.MethodBase.GetCurrentMethod().Name)
            Exit Sub
        End If

        ' When glbPartsCodeType is 1, the raw cell values are returned without any database
        ' lookup. pPcode is left exactly as the caller passed it.
        If glbPartsCodeType = 1 Then
            pEcode = CType(tempSpr.Sheets(0).GetValue(tempSpr.Sheets(0).ActiveRowIndex, colE), String)          '本船
            pEquipN = CType(tempSpr.Sheets(0).GetValue(tempSpr.Sheets(0).ActiveRowIndex, colP), String)         '本船
            log.DebugFormat("[TRACE] Return {0} : {1}", 2, Reflection.MethodBase.GetCurrentMethod().Name)
            Exit Sub
        Else
            ' Otherwise GetOrgEquipCode turns the grid code into the code that is stored in
            ' PARTS_Master, and that code drives the query below.
            mdlCustomCode.GetOrgEquipCode(CType(tempSpr.Sheets(0).GetValue(tempSpr.Sheets(0).ActiveRowIndex, colE), String), pEcode)
            pEquipN = CType(tempSpr.Sheets(0).GetValue(tempSpr.Sheets(0).ActiveRowIndex, colP), String)
        End If


        ' PCODE 最大値をSELECT
        strSQL = "SELECT Parts_Code FROM PARTS_Master "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        ' Single quotes in the code are doubled so it stays inside the string literal. The
        ' descending order puts the highest part code in the first row, which is the only row
        ' read.
        strSQL = strSQL & "AND Equip_Code='" & Replace(pEcode, "'", "''") & "' ORDER BY Parts_Code DESC;"

        '自船以外で設備表示があったとき
        If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
            ' For department D the same query is turned to match every department other than E.
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        objDB = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmdPCD, objDB, strSQL)
        rsPCD = setDataReader(cmdPCD)

        If rsPCD.Read Then
            ' GetMaxPartsCode is given the raw grid code, not the converted pEcode. Example: a
            ' stored maximum of 120 and max_code of 130 gives 140 when OPTION_FLAG19 is "0", and
            ' 131 for any other flag value.
            Dim max_code As Integer = GetMaxPartsCode(CType(tempSpr.Sheets(0).GetValue(tempSpr.Sheets(0).ActiveRowIndex, colE), String))
            If getOptionValue("OPTION_FLAG19") = "0" Then
                If max_code < rsPCD.Item("Parts_Code") Then
                    pPcode = rsPCD.Item("Parts_Code") + 10
                Else
                    pPcode = max_code + 10
                End If
            Else
                If max_code < rsPCD.Item("Parts_Code") Then
                    pPcode = rsPCD.Item("Parts_Code") + 1
                Else
                    pPcode = max_code + 1
                End If
            End If

        Else
            ' With no matching rows, numbering starts at 0 for flag "0" and at 1 otherwise.
            If getOptionValue("OPTION_FLAG19") = "0" Then
                pPcode = 0          '2013/02/01 add
            Else
                pPcode = 1          '2013/02/01 add
            End If
        End If

        ' pEcode is set back to the unconverted grid value, so the caller never receives the
        ' converted code.
        pEcode = CType(tempSpr.Sheets(0).GetValue(tempSpr.Sheets(0).ActiveRowIndex, colE), String)          '本船

        ' The reader is closed before its database connection, and only then are the objects
        ' disposed.
        closeDataReader(rsPCD)
        closeDatabase(objDB)
        subDispose(rsPCD)
        subDispose(cmdPCD)

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    ''' <summary>
    ''' Same calculation as the overload above, driven by the equipment code in the row's first
    ''' column. pEcode is reused to hold the resulting number, which is returned as text. Example:
    ''' 130 + 10 returns "140"; no stored rows returns "0" or "1".
    ''' </summary>
    Private Function getNewPartsCode(ByVal pRow As DataRowView) As String

        log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod().Name)

        Dim pEcode As String = ""      '設備コード
        Dim objDB As Object
        Dim cmdPCD As Object = Nothing
        Dim rsPCD As Object = Nothing
        Dim strSQL As String

        Call mdlCustomCode.GetOrgEquipCode(pRow(0), pEcode)

        ' PCODE 最大値をSELECT
        strSQL = "SELECT Parts_Code FROM PARTS_Master "
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL = strSQL & "AND Equip_Code='" & Replace(pEcode, "'", "''") & "' ORDER BY Parts_Code DESC;"

        ' 自船以外で設備表示があったとき
        If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        objDB = openDatabase(glbCNN_SHPDB)
        setCommandObj(cmdPCD, objDB, strSQL)
        rsPCD = setDataReader(cmdPCD)

        If rsPCD.Read Then
            ' As in the other overload, GetMaxPartsCode receives the unconverted code from the
            ' row.
            Dim max_code As Integer = mdlCustomCode.GetMaxPartsCode(pRow(0))
            If getOptionValue("OPTION_FLAG19") = "0" Then
                If max_code < rsPCD.Item("Parts_Code") Then
                    pEcode = rsPCD.Item("Parts_Code") + 10
                Else
                    pEcode = max_code + 10
                End If
            Else
                If max_code < rsPCD.Item("Parts_Code") Then
                    pEcode = rsPCD.Item("Parts_Code") + 1
                Else
                    pEcode = max_code + 1
                End If
            End If

        Else
            If getOptionValue("OPTION_FLAG19") = "0" Then
                pEcode = 0
            Else
                pEcode = 1
            End If
        End If

        closeDataReader(rsPCD)
        closeDatabase(objDB)
        subDispose(rsPCD)
        subDispose(cmdPCD)

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod().Name)

        Return pEcode

    End Function

    'TMSA2/TMSA3を大小で並び替える
    Public Sub SortCategory()

        log.DebugFormat("[TRACE] BEGIN : {0}", Reflection.MethodBase.GetCurrentMethod().Name)

        ' The larger category value always ends up in TMSA2. Example: TMSA2=3 and TMSA3=7 become
        ' TMSA2=7 and TMSA3=3. Equal values clear TMSA3 by setting it to -1.
        Dim tmsa2 As Long = CType(cmbTMSA2.SelectedValue, Long)
        Dim tmsa3 As Long = CType(cmbTMSA3.SelectedValue, Long)

        If tmsa2 = tmsa3 Then
            cmbTMSA3.SelectedValue = -1
        ElseIf tmsa2 > tmsa3 Then
            ' Already in order, so the same values are assigned back.
            cmbTMSA2.SelectedValue = tmsa2
            cmbTMSA3.SelectedValue = tmsa3
        Else
            cmbTMSA3.SelectedValue = tmsa2
            cmbTMSA2.SelectedValue = tmsa3
        End If

        log.DebugFormat("[TRACE] END : {0}", Reflection.MethodBase.GetCurrentMethod().Name)

    End Sub

    ''' <summary>
    ''' Lets the user pick a file and appends it to the attachment list. On success the list is
    ''' re-sorted and glbImageExt is set to the text after the last dot. Example: "C:\a\b.pdf" gives
    ''' "pdf"; a path with no dot gives the whole path.
    ''' </summary>
    Private Sub btnAttachAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAttachAdd.Click
        Dim tmpFilePath As String         'ファイル名一時保管用

        'ファイルダイアログをカスタマイズする
        With OpenFileDialog
            .Filter = "All File(*.*)|*.*"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .FileName = ""

            'ファイルダイアログを表示する
            If .ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            'ファイル名を取得する
            tmpFilePath = .FileName
        End With

        '[,]['][""] 含む場合 アップロード不可  2016/10/25 add
        If tmpFilePath.Contains(",") = True Or tmpFilePath.Contains(Chr(39)) = True _
            Or tmpFilePath.Contains(Chr(34)) Then
            ' Chr(39) and Chr(34) are the single and double quote. A path containing either one,
            ' or a comma, is refused before anything is added.
            glbMSG = setIfLangText("Files containing [,] ['] [""] cannot be registered.", "[,] ['] [""]を含むファイルは登録できません。")
            log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
            Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, Windows.Forms.MessageBoxDefaultButton))
            Exit Sub
        End If

        Try
            '2013/02/26
            '添付ファイルが格納された場合、アラートを上げる
            For Each lvItem As ListViewItem In clbAttachFile.Items
                ' Only file names are compared, so a file with the same name in another folder
                ' also counts as a duplicate.
                If Path.GetFileName(tmpFilePath) = Path.GetFileName(lvItem.Tag) Then
                    glbMSG = setIfLangText("The selected file cannot be registered.", "選択したファイルは既に登録されています。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, Windows.Forms.MessageBoxDefaultButton))
                    Exit Sub
                End If
            Next

            '1～5まで(初期分含むので5件に達していなければ格納)
            If clbAttachFile.Items.Count <= 4 Then
                ' An item is added only while the list holds four or fewer, which caps it at five.
                ' When the list is full, nothing is added, but the sort and the extension update
                ' still run. The item's text is "Auto", its subitem shows the file name and its
                ' Tag keeps the full path.
                With clbAttachFile.Items.Add("Auto")
                    .SubItems.Add(Path.GetFileName(tmpFilePath))
                    .Tag = tmpFilePath
                End With
            End If

        Catch er As Exception
            ' Any failure leaves silently, skipping both the sort and the extension update.
            Exit Sub
        End Try

        'Sortを実行する 2013/03/07 add
        Call clbAttachFile.Sort()

        ' コピー時の添付ファイルコピーに使用 2016/10/25 add
        glbImageExt = tmpFilePath.Substring(tmpFilePath.LastIndexOf(".") + 1)

    End Sub

    ''' <summary>
    ''' Removes every selected attachment and then re-sorts what remains.
    ''' </summary>
    Private Sub btnAttachDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAttachDel.Click

        For Each item As ListViewItem In clbAttachFile.SelectedItems
            clbAttachFile.Items.Remove(item)
        Next

        '2013/02/27
        'Sortを実行する
        Call clbAttachFile.Sort()

    End Sub

    Private Sub clbAttachFile_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles clbAttachFile.MouseDoubleClick
        If clbAttachFile.SelectedItems.Count > 0 Then
            Try
                Dim kyochiku As String = ""
                If glbAppInfo.INIT_DEPT = DepartCode.Dept_D Then
                    kyochiku = "Deck"
                Else
                    kyochiku = "Engine"
                End If
                ' Folder for stored attachments: the image root, followed by the original
                ' equipment and part codes and a Deck or Engine suffix chosen by department.
                Dim tpath As String = glbImagePATH & "\" & orgEquipCode & orgPartsCode & kyochiku

                ' A Tag with no folder part is a stored file name and is opened from that folder.
                ' A full path, as added through the dialog, is opened as it is. Either one opens
                ' with its associated program.
                If System.IO.Path.GetDirectoryName(clbAttachFile.SelectedItems(0).Tag.ToString()) = "" Then
                    Process.Start(tpath & "\" & clbAttachFile.SelectedItems(0).Tag.ToString())
                Else
                    Process.Start(clbAttachFile.SelectedItems(0).Tag.ToString())
                End If
            Catch ex As Exception
                glbMSG = setIfLangText("Cannot open file.", "ファイルのオープンに失敗しました｡")
                Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Hand, CType(-1, Windows.Forms.MessageBoxDefaultButton))
            End Try
        End If
    End Sub

    Private Sub clbAttachFile_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles clbAttachFile.MouseDown
        ' The flag lets ItemCheck ignore the check toggle that a double click would otherwise
        ' cause.
        If e.Clicks = 2 Then
            m_DoubleClick = True
        Else
            m_DoubleClick = False
        End If
    End Sub

    Private Sub clbAttachFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbAttachFile.SelectedIndexChanged
        ' In mode 0 the delete button is left alone. Otherwise it is enabled only while something
        ' is selected.
        If cmnPartsEditMode = 0 Then
            '処理なし
        Else
            If clbAttachFile.SelectedIndices.Count = 0 Then
                btnAttachDel.Enabled = False
            Else
                btnAttachDel.Enabled = True
            End If
        End If

    End Sub

    Private Sub clbAttachFile_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbAttachFile.ItemCheck
        ' Reverts the check change during a double click, or at any time in mode 0. The flag is
        ' then reset so that the next single click toggles normally.
        If m_DoubleClick = True Or cmnPartsEditMode = 0 Then
            e.NewValue = e.CurrentValue
            m_DoubleClick = False
        End If
    End Sub

    Private Sub chkSMD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSMD.CheckedChanged, chkMD.CheckedChanged, chkSDoc.CheckedChanged

        ' SMD excludes both MD and SDoc, while MD and SDoc each exclude only SMD, so those two can
        ' be checked together. Unchecking a box raises this event again but does nothing.
        Dim chkTarget As CheckBox = CType(sender, CheckBox)

        If chkTarget.Checked Then
            Select Case chkTarget.Name
                Case "chkSMD"
                    chkMD.Checked = False
                    chkSDoc.Checked = False
                Case "chkMD"
                    chkSMD.Checked = False
                Case "chkSDoc"
                    chkSMD.Checked = False
            End Select
        End If
    End Sub

    Private Sub change_ProductCode(sender As Object, e As EventArgs) Handles cmbEquipCode.SelectedValueChanged, txtPartsCode.TextChanged
        ' With OPTION_FLAG19 "1", txtCost is rebuilt from the first three characters of the
        ' equipment code plus the part code text. Example: "ABC01" and "0010" give "ABC0010".
        If getOptionValue("OPTION_FLAG19") = "1" Then
            If cmbEquipCode Is Nothing = False AndAlso cmbEquipCode.SelectedItem Is Nothing = False Then
                txtCost.Text = cmbEquipCode.SelectedValue.Substring(0, 3) + txtPartsCode.Text
            End If
        End If
    End Sub

    Private Sub chkONHND(sender As Object, e As EventArgs) Handles txtONHND.Leave
        ' With OPTION_FLAG19 "1" and an equipment code that starts with "999", a stock quantity
        ' that parses to a nonzero number triggers a warning. The text is not changed, and text
        ' that is not a number raises no warning.
        If getOptionValue("OPTION_FLAG19") = "1" Then

            If cmbEquipCode.SelectedValue IsNot Nothing AndAlso cmbEquipCode.SelectedValue.Substring(0, 3) = "999" Then
                Dim onhnd As Double
                If Double.TryParse(txtONHND.Text, onhnd) AndAlso onhnd <> 0 Then

                    glbMSG = setIfLangText("Stock quantity cannot be registered as anything other than 0.", "在庫数は0以外登録できません。")
                    log.WarnFormat("[MESSAGE] MessageBoxShow : {0}", glbMSG)
                    Call gclsMessageBox.Show(glbMSG, glbAppInfo.TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, CType(-1, Windows.Forms.MessageBoxDefaultButton))

                End If
            End If
        End If
    End Sub
End Class

''' <summary>
''' Orders list items by the text of the subitem at the column index given to the constructor, for
''' example the file name column of the attachment list.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer
    Private _column As Integer
    Public Sub New(ByVal col As Integer)
        _column = col
    End Sub 'New
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim resultVal As Integer
        Dim itemX As ListViewItem = DirectCast(x, ListViewItem)
        Dim itemY As ListViewItem = DirectCast(y, ListViewItem)

        ' Both items need more than one subitem. If either does not, -1 is returned whatever the
        ' order, so x always sorts first.
        If itemX.SubItems.Count > 1 And itemY.SubItems.Count > 1 Then
            resultVal = String.Compare(itemX.SubItems(_column).Text, _
                itemY.SubItems(_column).Text)
        Else
            resultVal = -1
        End If
        Return resultVal
    End Function
End Class
