' Fills the parts detail form either from an existing PARTS_Master record or with defaults for a
' new entry. setPartsDetail picks a grid and key column from the main window's active tab, takes
' the serial from that grid's active row, queries the record and loads it into the controls. It
' then makes sure the Deck and Engine attachment folders exist and moves loose image files into
' them, and finally shows history and the parts image. When no row is active in append mode it
' hands off to setPartsDetail_Append, which resets the fields to defaults. Form state such as
' cmnSerial, orgEquipCode and orgPartsCode is set here for the form's other methods.
Imports log4net
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Forms
Imports System.IO

Imports Microsoft.VisualBasic
Imports System.Drawing.Image
Imports System.Drawing
Imports System.Math

Imports Newtonsoft.Json

Partial Public Class frmPartsDetail
    Inherits System.Windows.Forms.Form

#Region "  PRIVATE FUNCTION  "

#Region "[setPartsDetail] 部品情報のセット"
    ''' <summary>
    ''' 部品情報のセット
    ''' </summary>
    Private Function setPartsDetail() As Boolean
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim sprParts As FpSpread = Nothing

        ' Column index in the chosen grid whose cell value is read as the PARTS_Master_ID serial;
        ' each grid keeps it in a different column.
        Dim Idx As Integer

        ' The system mode decides which main window's tabs and grids are consulted.
        If glbAppInfo.SYSMODE = SystemMode.SP Then
            Select Case frmMain_DALTETEC.tabMain.SelectedTab.Name
                Case S_Tab.Parts
                    sprParts = frmMain_DALTETEC.sprParts
                    Idx = 29
                Case S_Tab.CSMD
                    sprParts = frmMain_DALTETEC.sprCSMD
                    Idx = 21
                Case S_Tab.REQS
                    sprParts = frmMain_DALTETEC.sprREQS
                    Idx = 22
                Case S_Tab.ARPT
                    sprParts = frmMain_DALTETEC.sprAnnualRep
                    Idx = 27
            End Select
        Else
            Select Case frmMain_HQS.tabMain.SelectedTab.Name
                Case S_Tab.ORDR
                    ' Inside the order tab, the sub-tab index picks the grid; the quotation and
                    ' order grids both keep the serial in column 32.
                    Select Case frmMain_HQS.tabORDER.SelectedIndex
                        Case 0
                            sprParts = frmMain_HQS.sprORDERAssess
                            Idx = 21
                        Case 1
                            sprParts = frmMain_HQS.sprORDERQuotation
                            Idx = 32
                        Case 2
                            sprParts = frmMain_HQS.sprORDEROrder
                            Idx = 32
                    End Select
                Case S_Tab.DELIV
                    sprParts = frmMain_HQS.sprDELIV
                    Idx = 21
                Case S_Tab.Parts
                    sprParts = frmMain_HQS.sprParts
                    Idx = 29
                Case S_Tab.History
                    sprParts = frmMain_HQS.sprHISTORY
                    Idx = 31
                Case S_Tab.ARPT
                    sprParts = frmMain_HQS.sprAnnualRep
                    Idx = 27
            End Select
        End If

        ' A negative ActiveRowIndex means no row is selected. Append mode still returns True so
        ' the caller goes on with a blank form; any other mode returns False.
        If sprParts.Sheets(0).ActiveRowIndex < 0 Then
            If glbPartsOpenMode = EIHMOpenmode.APPEND Then
                setPartsDetail_Append()
                log.DebugFormat("[TRACE] Return {0} : {1}", 1, MethodBase.GetCurrentMethod().Name)
                Return True     '新規登録はTRUEで返す
            Else
                log.DebugFormat("[TRACE] Return {0} : {1}", 2, MethodBase.GetCurrentMethod().Name)
                Return False
            End If
        End If

        ' cmnSerial is kept in form state and is later passed to SetPartsHistory, even if the
        ' query finds no row.
        cmnSerial = CType(sprParts.Sheets(0).GetValue(sprParts.Sheets(0).ActiveRowIndex, Idx), Long)

        Console.WriteLine("setPartsDetail() serial={0}", cmnSerial)

        Dim strSQL As String = ""
        strSQL = "SELECT * FROM PARTS_Master "
        ' The query matches by company, ship and serial, and by default only department 'E' rows.
        strSQL &= "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "
        strSQL &= "AND PARTS_Master_ID=" & cmnSerial & ";"

        ' When INIT_DEPT is 0 the department test is inverted, so "DEPT_CODE='E'" becomes
        ' "DEPT_CODE<>'E'".
        If glbAppInfo.INIT_DEPT = 0 Then
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        Dim cnCSMDB As Object
        Dim cmCSMD As Object = Nothing
        Dim drPARTS As Object = Nothing

        cnCSMDB = openDatabase(glbCNN_SHPDB)
        ' The outer Finally closes the reader and connection and disposes both objects even if
        ' loading throws.
        Try
        Call setCommandObj(cmCSMD, cnCSMDB, strSQL)
        drPARTS = setDataReader(cmCSMD)

        ' Only the first returned row is used. If nothing matches, the controls keep their
        ' previous contents.
        If drPARTS.Read Then
            ' The store name lookup is opened here, queried with "GET" for the label below, and
            ' closed with "CLOSE" in the inner Finally. This order has to be kept.
            getStoresShortName("OPEN", 0L)
            Try
            ' GetCustomCode turns the stored codes into display codes. If the combo has no item
            ' for the custom equip code, the raw EQUIP_CODE is selected instead.
            Call GetCustomCode(drPARTS.Item("Equip_Code"), getFormatPartsCode(drPARTS.Item(glbPartsCodeFieldName)), ctmEquipCode, ctmPartsCode)
            Me.cmbEquipCode.SelectedValue = ctmEquipCode
            If IsNothing(Me.cmbEquipCode.SelectedValue) Then
                Me.cmbEquipCode.SelectedValue = drPARTS.Item("EQUIP_CODE")
            End If
            Me.txtPartsCode.Text = ctmPartsCode

            ' The raw keys, not the display codes, are kept because the attachment folder names
            ' below are built from them.
            orgEquipCode = drPARTS.Item("Equip_Code")       'SerialNoを作成するため、元々のキーを覚えておいてあげましょう
            orgPartsCode = getFormatPartsCode(drPARTS.Item(glbPartsCodeFieldName))

            '表示項目のセット
            Me.lbltEquipment.Text = DECODE_Str(drPARTS.Item("Equip_Name"))
            '見積番号
            Me.txtCost.Text = DECODE_Str(drPARTS.Item("Budget_Code"))
            Me.txtMaker.Text = DECODE_Str(drPARTS.Item("Maker_Name"))
            Me.txtPartsName.Text = DECODE_Str(drPARTS.Item("Parts_Name"))
            Me.txtMFGCode.Text = DECODE_Str(drPARTS.Item("Mfg_Code"))
            Me.txtFinishedPlan.Text = DECODE_Str(drPARTS.Item("FinishedPlan"))
            Me.txtDrawingNo1.Text = DECODE_Str(drPARTS.Item("Dwg_No1"))
            Me.txtDrawingNo2.Text = DECODE_Str(drPARTS.Item("Dwg_No2"))
            Me.cmbUNIT.SelectedItem = DECODE_Str(drPARTS.Item("Unit"))
            Me.cmbTMSA1.SelectedValue = NULLToZERO(drPARTS.Item("Category_ID"))
            Me.cmbTMSA2.SelectedValue = NULLToZERO(drPARTS.Item("Category_ID2"))
            Me.cmbTMSA3.SelectedValue = NULLToZERO(drPARTS.Item("Category_ID3"))
            Me.txtItemCode.Text = DECODE_Str(drPARTS.Item("Item_Code"))

            ' Quantities show NULL as 0 with thousand separators, e.g. 1234 becomes "1,234". The
            ' unit price further down uses two decimals.
            Me.txtWork.Text = Format(NULLToZERO(drPARTS.Item("WORKING")), "#,##0")
            Me.txtSTD.Text = Format(NULLToZERO(drPARTS.Item("STD")), "#,##0")
            Me.txtONHND.Text = Format(NULLToZERO(drPARTS.Item("ONHND")), "#,##0")
            Me.txtONODR.Text = Format(NULLToZERO(drPARTS.Item("ONODR")), "#,##0")
            Me.txtREQD.Text = Format(NULLToZERO(drPARTS.Item("REQD")), "#,##0")

            Me.cmbStore.SelectedValue = NULLToZERO(drPARTS.Item("Stores_master_id"))

            '所在地(2)
            Me.txtStoreCode2.Text = DECODE_Str(drPARTS.Item("Stores_Code2"))
            Me.lbltStore.Text = getStoresShortName("GET", drPARTS.Item("Stores_master_id"))

            Me.txtUnitPrice.Text = Format(NULLToZERO(drPARTS.Item("Unit_Price")), "#,##0.00")
            Me.txtMaterials.Text = DECODE_Str(drPARTS.Item("MATERIALS"))
            Me.txtPWU.Text = DECODE_Str(drPARTS.Item("PARTS_WHERE_USED"))
            Me.cmbIHMPart.SelectedValue = NULLToZERO(drPARTS.Item("IHM_PART_ID"))
            Me.cmbIHMTable.SelectedValue = NULLToZERO(drPARTS.Item("IHM_TABLE_ID"))

            ' Check boxes take the column values directly, with no NULL conversion.
            Me.chkSMD.Checked = drPARTS.Item("SMD")
            Me.chkMD.Checked = drPARTS.Item("MD")
            Me.chkSDoc.Checked = drPARTS.Item("SDoc")

            Me.txtRemarks.Text = DECODE_Str(drPARTS.Item("Remarks"))
            Me.txtAppFlag.Text = DECODE_Str(drPARTS.Item("Application_Flag"))

            Me.clbAttachFile.Items.Clear()
            ' Both department folders are created if missing. Each is named image path + equip
            ' code + parts code + "Deck" or "Engine".
            Dim strPath As String = glbImagePATH & "\" & orgEquipCode & orgPartsCode & "Deck"
            If Not Directory.Exists(strPath) Then
                Call Directory.CreateDirectory(strPath)
            End If
            strPath = glbImagePATH & "\" & orgEquipCode & orgPartsCode & "Engine"
            If Not Directory.Exists(strPath) Then
                Call Directory.CreateDirectory(strPath)
            End If
            ' INIT_DEPT 0 selects the Deck folder and any other value the Engine folder. Only that
            ' folder's attachment list is shown.
            Dim bDeck As String = ""
            If glbAppInfo.INIT_DEPT = 0 Then
                bDeck = "Deck"
            Else
                bDeck = "Engine"
            End If
            strPath = glbImagePATH & "\" & orgEquipCode & orgPartsCode & bDeck
            ' The attachment list file holds a Hashtable of file name to checked state.
            Dim getItem As Hashtable = ReadHashTable(strPath & "\" & glbAttachFileList)
            ' The edit mode is saved and set to Other_Mode while list items are added, then
            ' restored.
            Dim ret As Integer = cmnPartsEditMode

            cmnPartsEditMode = EditMode.Other_Mode

            For Each newItem As String In getItem.Keys
                Dim P_Item As ListViewItem = Me.clbAttachFile.Items.Add("Auto")
                P_Item.SubItems.Add(Path.GetFileName(newItem))
                P_Item.Tag = newItem
                P_Item.Checked = getItem(newItem)
            Next
            cmnPartsEditMode = ret
            'ディレクトリ外にいる画像を移動
            Dim files As String() = Directory.GetFiles(glbImagePATH, orgEquipCode & orgPartsCode & ".*")

            ' Files in the image root named equip code + parts code with any extension are copied
            ' into this department's folder and moved into the other one. They are entered
            ' unchecked in both lists, and both lists are written back. For a Deck user, a file
            ' ends up in the Deck folder as a copy and in the Engine folder by move.
            If files.Length > 0 Then
                Dim dirName As String = ""
                Dim getItem2 As Object
                If bDeck = "Deck" Then
                    dirName = glbImagePATH & "\" & orgEquipCode & orgPartsCode & "Engine"
                    getItem2 = ReadHashTable(glbImagePATH & "\" & orgEquipCode & orgPartsCode & "Engine\" & glbAttachFileList)
                Else
                    dirName = glbImagePATH & "\" & orgEquipCode & orgPartsCode & "Deck"
                    getItem2 = ReadHashTable(glbImagePATH & "\" & orgEquipCode & orgPartsCode & "Deck\" & glbAttachFileList)
                End If
                For Each srcFile As String In files
                    '同じディレクトリにあるので、通常の利用者はいない
                    File.Copy(srcFile, strPath & "\" & Path.GetFileName(srcFile))
                    Dim P_Item As ListViewItem = Me.clbAttachFile.Items.Add("Auto")
                    P_Item.SubItems.Add(Path.GetFileName(srcFile))
                    ' These items keep only the file name in Tag, whereas items read from the list
                    ' use the stored key as it is.
                    P_Item.Tag = Path.GetFileName(srcFile)
                    getItem(P_Item.Tag) = False
                    File.Move(srcFile, dirName & "\" & Path.GetFileName(srcFile))
                    getItem2(Path.GetFileName(srcFile)) = False
                Next
                WriteHashTable(strPath & "\" & glbAttachFileList, getItem)
                WriteHashTable(dirName & "\" & glbAttachFileList, getItem2)
            End If
            Finally
            getStoresShortName("CLOSE", 0L)
            End Try
        End If
        Finally
        If Not IsNothing(drPARTS) Then Call closeDataReader(drPARTS)
        Call closeDatabase(cnCSMDB)
        Call subDispose(drPARTS)
        Call subDispose(cmCSMD)
        End Try

        ' Sorting, history and image display run after the Finally, so they also run when no
        ' record was found.
        Me.clbAttachFile.Sort()

        '履歴情報表示
        Call SetPartsHistory(cmnSerial)

        '部品画像表示
        Call showPartsImage()

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)

        ' Returns True whenever a row was selected, whether or not the record was found.
        Return True

    End Function
#End Region

#Region "[setPartsDetail_Append] スプレッドアイテムを初期(Append用)にする"
    ''' <summary>
    ''' Prepares the form for a new part: a proposed code from getNewPartsCode, the first equipment
    ''' and store entries as fallbacks, and cleared or default values elsewhere.
    ''' </summary>
    Private Sub setPartsDetail_Append()
        log.DebugFormat("[TRACE] BEGIN : {0}", MethodBase.GetCurrentMethod().Name)

        Dim dataView As DataRowView
        '一旦初期化
        Dim strEquipCode As String = ""
        Dim strEquipName As String = ""
        Dim lngPartsCode As Long = 0
        ' Clearing the original keys keeps a previously loaded record's folders from being used
        ' for the new part.
        orgEquipCode = ""
        orgPartsCode = ""

        Call getNewPartsCode(strEquipCode, strEquipName, lngPartsCode)

        ' If getNewPartsCode returns no equipment code, the first item of the equipment combo is
        ' used.
        If strEquipCode = "" Then
            dataView = CType(Me.cmbEquipCode.Items.Item(0), DataRowView)
            strEquipCode = dataView.Item("Equip_Code")
            strEquipName = dataView.Item("Equip_Name")
        End If
        Me.cmbEquipCode.SelectedValue = strEquipCode
        If IsNothing(Me.cmbEquipCode.SelectedValue) Then
            ' This local variable shadows the form-level orgEquipCode, so that field stays empty.
            ' GetOrgEquipCode maps the code and the selection is tried again.
            Dim orgEquipCode As String = ""
            Call GetOrgEquipCode(strEquipCode, orgEquipCode)
            Me.cmbEquipCode.SelectedValue = orgEquipCode
        End If
        ' Parts code type 0 proposes a zero-padded four-digit number, e.g. 7 becomes "0007". Any
        ' other type leaves the code for the user to enter.
        If glbPartsCodeType = 0 Then
            Me.txtPartsCode.Text = Format(lngPartsCode, "0000")
        Else
            Me.txtPartsCode.Text = ""
        End If

        '表示項目のセット
        Me.lbltEquipment.Text = strEquipName

        '見積番号
        If getOptionValue("OPTION_FLAG19") = "0" Then
            Me.txtCost.Text = ""
        Else
            ' The cost code is the first three characters of the selected equipment code plus the
            ' parts code, e.g. "ABC12" and "0007" give "ABC0007". This needs an equipment code of
            ' at least three characters.
            Me.txtCost.Text = Me.cmbEquipCode.SelectedValue.Substring(0, 3) + Me.txtPartsCode.Text
        End If

        Me.txtMaker.Text = ""
        Me.txtPartsName.Text = ""
        Me.txtMFGCode.Text = ""
        Me.txtDrawingNo1.Text = ""
        Me.txtDrawingNo2.Text = ""
        Me.cmbUNIT.SelectedItem = "PC"
        dataView = CType(cmbTMSA1.Items.Item(0), DataRowView)
        Me.cmbTMSA1.SelectedValue = 2     'これで何でHITするかは謎、、
        Me.cmbTMSA2.SelectedValue = 0
        Me.cmbTMSA3.SelectedValue = 0
        Me.txtItemCode.Text = ""
        Me.txtWork.Text = 0
        Me.txtSTD.Text = 0
        Me.txtONHND.Text = 0
        Me.txtONODR.Text = 0
        Me.txtREQD.Text = 0
        ' The store defaults to the first store combo entry, and its name fills the store label.
        dataView = CType(cmbStore.Items.Item(0), DataRowView)
        Me.cmbStore.SelectedValue = NULLToZERO(dataView.Item("STORES_Master_ID"))
        Me.txtStoreCode2.Text = ""
        Me.lbltStore.Text = DECODE_Str(dataView.Item("Stores_Name"))
        Me.txtUnitPrice.Text = 0
        Me.txtRemarks.Text = ""
        Me.txtFinishedPlan.Text = ""

        Me.clbAttachFile.Items.Clear()
        Me.txtMaterials.Text = ""
        Me.txtPWU.Text = ""
        Me.cmbIHMPart.SelectedValue = 0
        Me.cmbIHMTable.SelectedValue = 0

        Me.chkSMD.Checked = False
        Me.chkMD.Checked = False
        Me.chkSDoc.Checked = False

        ' Both the current and previous image extensions are set to the same empty value.
        glbImageExt = ""
        glbImageExt_Old = glbImageExt

        'History
        Me.sprHistory.Sheets(0).RowCount = 0
        'フッタラベルDBSIZE クリア
        lblDBSIZE.Text = " 0 / 0"

        log.DebugFormat("[TRACE] END : {0}", MethodBase.GetCurrentMethod().Name)

    End Sub
#End Region

#End Region

End Class
