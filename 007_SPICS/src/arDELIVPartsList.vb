''' <summary>
''' Prints a landscape A4 list of delivered parts from the delivery grid on one of two main forms,
''' chosen by glbAppInfo.SYSMODE, as an unbound ActiveReports report. ReportStart sets the page and
''' header texts, then MakeUnBoundData copies every grid row into the arField array and sets arFCnt.
''' FetchData then hands over one array entry per call, advancing cDataCnt until it reaches arFCnt.
''' For each detail row, Detail_Format greys repeated equipment, and Detail_BeforePrint calls
''' makeHeight to stack the two-line columns. The counters cDataCnt, cPage and cEquip are set only
''' at construction, so each report run depends on their starting values.
''' </summary>
Public Class arDELIVPartsList

    ''' <summary>
    ''' One grid row's values, already converted to strings or Long quantities, held until FetchData
    ''' copies them into the report fields.
    ''' </summary>
    Private Structure S_AFLD
        Public Comment As String
        Public Equipment As String
        Public Parts As String
        Public Equipment_Name As String
        Public Parts_Name As String
        Public Parts_Code As String
        Public Drawing_No As String
        Public TMSA As String
        Public Unit As String
        Public Work As Long
        Public Spare As Long
        Public ONHND As Long
        Public ONODR As Long
        Public ASSESS As Long
        Public DELIV As Long
        Public Item_Code As String
        Public Cost_Code As String
        Public Remarks As String
    End Structure

    ''' <summary>
    ''' Index of the next arField entry that FetchData will emit.
    ''' </summary>
    Dim cDataCnt As Integer = 0
    ''' <summary>
    ''' Page number shown in lblPAGE; raised once on each PageStart.
    ''' </summary>
    Dim cPage As Integer = 0
    ''' <summary>
    ''' Equipment text of the previous detail row, used by Detail_Format to grey repeats.
    ''' </summary>
    Dim cEquip As String = ""
    ''' <summary>
    ''' Number of filled arField entries; this count, not the array length, limits what FetchData
    ''' reads.
    ''' </summary>
    Dim arFCnt As Long
    Dim arField() As S_AFLD
    ''' <summary>
    ''' Result of checkDELIVListStatus, read in mode 0 to decide whether made-by and made-on are
    ''' shown.
    ''' </summary>
    Dim wStatus As Boolean

    ''' <summary>
    ''' Set by makeHeight: wH1 is the top band height, wH2 is the bottom band height, and wH is the
    ''' full detail row height.
    ''' </summary>
    Dim wH1 As Single
    Dim wH2 As Single
    Dim wH As Single

    Public Sub New()

        MyBase.New()

        '
        ' Required for Windows Form Designer support
        '
        InitializeComponent()

        ' This is set before the Japanese captions because the Spare caption below is chosen by
        ' comparing this text with "Rule".
        lblSpare.Text = getControlValue("CONTROL_VAL2")
        'item code
        If getOptionValue("OPTION_FLAG19") = "1" Then
            lblItemCode.Text = "Product No."
            lblCostCode.Text = "Product Code"
        End If
        ' LANG 1 replaces the column and header captions with Japanese text through setJText.
        If glbAppInfo.LANG = 1 Then
            setJText(lblOrderNo, "発注番号. : ", True, 0)
            setJText(lblREQSNo, "要求番号. : ", True, 0)
            setJText(lblDELIVDate, "受領日 : ", True, 0)
            setJText(lblDelivPort, "受領港 : ", True, 0)
            setJText(lblMadeOn, "作成日 :", True, 0)
            setJText(lblMadeBy, "作成者 : ", True, 0)
            setJText(lblNote, "が付いている場合、本船または本社からのコメントがあります。", True, 0)
            setJText(lblCode, "コード", True, 0)
            setJText(lblEquipment, "機器名称", True, 0)
            setJText(lblParts, "部品名称", True, 0)
            setJText(lblPartsCode, "メーカーコード", True, 0)
            setJText(lblDrawingNo, "図面番号", True, 0)
            setJText(lblUnit, "単位", True, 0)
            setJText(lblWork, "稼働数", True, 0)
            ' The Spare heading's wording depends on whether the control value read above is
            ' "Rule".
            If lblSpare.Text = "Rule" Then
                setJText(lblSpare, "法定" & Chr(13) & Chr(10) & "在庫数", True, 1)
            Else
                setJText(lblSpare, "標準" & Chr(13) & Chr(10) & "在庫数", True, 1)
            End If
            setJText(lblONHND, "実" & Chr(13) & Chr(10) & "在庫数", True, 0)
            setJText(lblONODR, "未" & Chr(13) & Chr(10) & "受領数", True, 0)
            setJText(lblASSESS, "査定数", True, 0)
            setJText(lblDELIV, "受領数", True, 1)
            If getOptionValue("OPTION_FLAG19") = "0" Then
                setJText(lblItemCode, "図面情報" & Chr(13) & Chr(10) & "(頁、品名番号)", True, 0)
                setJText(lblCostCode, "予算" & Chr(13) & Chr(10) & "区分", True, 0)
            Else
                setJText(lblItemCode, "品名番号", True, 0)
                setJText(lblCostCode, "品名" & Chr(13) & Chr(10) & "コード", True, 0)
            End If
            setJText(lblRemarks, "備考", True, 0)
        End If
    End Sub

    ''' <summary>
    ''' The field names registered here must match the names that FetchData assigns; values go only
    ''' into fields listed here.
    ''' </summary>
    Private Sub arDELVPartsList_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        Me.Fields.Add("Comment")
        Me.Fields.Add("Equipment")
        Me.Fields.Add("Parts")
        Me.Fields.Add("Equipment_Name")
        Me.Fields.Add("Parts_Name")
        Me.Fields.Add("Parts_Code")
        Me.Fields.Add("Drawing_No")
        Me.Fields.Add("TMSA")
        Me.Fields.Add("Unit")
        Me.Fields.Add("Work")
        Me.Fields.Add("Spare")
        Me.Fields.Add("ONHND")
        Me.Fields.Add("ONODR")
        Me.Fields.Add("ASSESS")
        Me.Fields.Add("DELIV")
        Me.Fields.Add("Item_Code")
        Me.Fields.Add("Cost_Code")
        Me.Fields.Add("Remarks")
    End Sub

    ''' <summary>
    ''' ActiveReports calls this once per detail record. Setting EOF when cDataCnt reaches arFCnt
    ''' ends the data, so an empty grid ends the report on the first call.
    ''' </summary>
    Private Sub arDELVPartsList_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
            Exit Sub
        End If

        Me.Fields("Comment").Value = arField(cDataCnt).Comment
        Me.Fields("Equipment").Value = arField(cDataCnt).Equipment
        Me.Fields("Parts").Value = arField(cDataCnt).Parts
        Me.Fields("Equipment_Name").Value = arField(cDataCnt).Equipment_Name
        Me.Fields("Parts_Name").Value = arField(cDataCnt).Parts_Name
        Me.Fields("Parts_Code").Value = arField(cDataCnt).Parts_Code
        Me.Fields("Drawing_No").Value = arField(cDataCnt).Drawing_No
        ' DECODE_Str is applied a second time here to TMSA, which MakeUnBoundData already passed
        ' through DECODE_Str.
        Me.Fields("TMSA").Value = DECODE_Str(arField(cDataCnt).TMSA)
        Me.Fields("Unit").Value = arField(cDataCnt).Unit
        Me.Fields("Work").Value = arField(cDataCnt).Work
        Me.Fields("Spare").Value = arField(cDataCnt).Spare
        Me.Fields("ONHND").Value = arField(cDataCnt).ONHND
        Me.Fields("ONODR").Value = arField(cDataCnt).ONODR
        Me.Fields("ASSESS").Value = arField(cDataCnt).ASSESS
        Me.Fields("DELIV").Value = arField(cDataCnt).DELIV
        Me.Fields("Item_Code").Value = arField(cDataCnt).Item_Code
        Me.Fields("Cost_Code").Value = arField(cDataCnt).Cost_Code
        Me.Fields("Remarks").Value = arField(cDataCnt).Remarks

        ' The index advances before EOF is cleared, so the next call reads the following entry.
        cDataCnt += 1

        eArgs.EOF = False

    End Sub

    Private Sub arDELVPartsList_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart
        cPage += 1
        lblPAGE.Text = cPage.ToString
    End Sub

    ''' <summary>
    ''' Runs once before data is fetched. Page setup and header texts come first, and the row array
    ''' is built last; a False result cancels the report.
    ''' </summary>
    Private Sub arDELVPartsList_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        '
        Me.PageSettings.PaperKind = Printing.PaperKind.A4
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        ' Margins are given in centimetres and converted by CmToInch.
        Me.PageSettings.Margins.Top = CmToInch(1.5)
        Me.PageSettings.Margins.Left = CmToInch(0.7)
        Me.PageSettings.Margins.Right = CmToInch(0.5)
        Me.PageSettings.Margins.Bottom = CmToInch(0.5)

        ' This must run before the mode 0 branch below reads wStatus.
        wStatus = checkDELIVListStatus(glbDELIVListId)

        lblTMSA.Text = getControlValue("CONTROL_VAL1")

        If glbAppInfo.LANG = 1 Then
            lblPrintDate.Text = "日付 : " & DECODE_Date(Now(), 6)
            setJText(lblHeader, "受領部品リスト", True, 0)
        Else
            lblPrintDate.Text = "Date : " & DECODE_Date(Now(), 6)
            lblHeader.Text = "Delivered Parts List"
        End If
        lblShipName.Text = makeShipTitle(1)
        lblCompany.Text = getCompanyNames()

        'Change Document's Name  2013.08.13
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & lblHeader.Text
        lblAdmax.Text = glbAppInfo.TITLE_L2 '非表示項目にも設定しないとCustomPreview2でUserNameに置き換えてしまう為

        ' Mode 0 takes its header values from frmMain_DALTETEC and hides the order number. Other modes
        ' read frmMain_HQS and always show made-by and made-on.
        If glbAppInfo.SYSMODE = 0 Then

            'Change Visible Decision About Shortage-Mark-Area
            If frmMain_DALTETEC.sprDELIV_Sheet1.ColumnHeader.Cells(0, 0).Note = "" Then
                ' With an empty header note on the grid, the shortage-mark label and its
                ' explanatory note are hidden.
                lblShortageMark.Visible = False
                lblNote.Visible = False
            End If

            'Remove OrderTitle & Data   2013.08.13
            lblOrderNo.Visible = False
            txtOrderNo.Visible = False
            txtREQSNo.Text = frmMain_DALTETEC.txtDELIVREQSNo.Text
            txtDELIVDate.Text = frmMain_DALTETEC.dtptDELIVDate.Text
            txtDelivPort.Text = frmMain_DALTETEC.txtDELIVPort.Text
            ' Made-by and made-on values are copied only when the status check succeeded;
            ' otherwise their labels and boxes are hidden.
            If wStatus = True Then
                txtMadeBy.Text = frmMain_DALTETEC.txtlDELIVMadeBy.Text
                txtMadeOn.Text = frmMain_DALTETEC.txtlDELIVMadeOn.Text
            Else
                lblMadeBy.Visible = False
                lblMadeOn.Visible = False
                txtMadeBy.Visible = False
                txtMadeOn.Visible = False
            End If
        Else
            ' In these modes the order number is filled and shown, and made-by and made-on are
            ' always copied.
            txtOrderNo.Text = frmMain_HQS.cmbDELIVOrderNo.Text  'Append OrderNo
            txtREQSNo.Text = frmMain_HQS.cmbDELIVREQSNo.Text
            txtDELIVDate.Text = frmMain_HQS.dtptDELIVDate.Text
            txtDelivPort.Text = frmMain_HQS.txtDELIVPort.Text
            txtMadeBy.Text = frmMain_HQS.txtlDELIVMadeBy.Text
            txtMadeOn.Text = frmMain_HQS.txtlDELIVMadeOn.Text
        End If

        '---------------------
        'Make fields data
        '---------------------
        If MakeUnBoundData() = False Then
            ' Cancel stops the report before any FetchData call when the row array could not be
            ' built.
            Me.Cancel()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' ActiveReports raises Format before BeforePrint. The comment box hidden in Detail_Format is
    ''' therefore shown again here, and the stacked layout is recomputed from the heights the
    ''' controls now have.
    ''' </summary>
    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint
        txtComment.Visible = True
        txtDummy1.Visible = False
        txtDummy2.Visible = False
        txtDummy3.Visible = False
        '★add 2013.11.06
        'ダミーコントロールをヘッダサイズによって表示非表示を行う
        makeHeight()
    End Sub

    ''' <summary>
    ''' A row whose equipment text equals the previous row's prints its equipment in gray; a change
    ''' prints black and becomes the new reference. Rows A, A, B print black, gray, black. Because
    ''' cEquip starts empty, a first row with empty equipment prints gray.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        'Print Highlight
        If cEquip = txtEquipment.Text Then
            txtEquipment.ForeColor = System.Drawing.Color.Gray
            txtEquipment_Name.ForeColor = System.Drawing.Color.Gray
        Else
            cEquip = txtEquipment.Text
            txtEquipment.ForeColor = System.Drawing.Color.Black
            txtEquipment_Name.ForeColor = System.Drawing.Color.Black
        End If

        txtComment.Visible = False
    End Sub

    ''' <summary>
    ''' Reads the delivery sheet of the form matching SYSMODE and maps grid columns to fields by
    ''' fixed index, leaving columns 5 and 16 unread. TMSA comes from column 6, ahead of Parts_Code
    ''' in column 7.
    ''' </summary>
    Private Function MakeUnBoundData() As Boolean

        Dim delivSht As FarPoint.Win.Spread.SheetView = Nothing

        If glbAppInfo.SYSMODE = 0 Then
            delivSht = frmMain_DALTETEC.sprDELIV.Sheets(0)
        Else
            delivSht = frmMain_HQS.sprDELIV.Sheets(0)
        End If

        ' The count is reset here so that a rebuild refills the array from the start.
        arFCnt = 0

        Dim vRow As Long

        With delivSht
            ' ReDim takes an upper bound, so this gives RowCount + 1 entries, one more than are
            ' filled.
            ReDim arField(.RowCount)

            For vRow = 0 To .RowCount - 1
                ' In mode 0 the comment column is copied only when the header note on the sheet
                ' being read is non-empty, matching the shortage-mark visibility check in
                ' ReportStart. Other modes always show that mark area and copy the column.
                If glbAppInfo.SYSMODE = 0 AndAlso .ColumnHeader.Cells(0, 0).Note = "" Then
                    arField(arFCnt).Comment = ""
                Else
                    arField(arFCnt).Comment = .GetValue(vRow, 0)
                End If
                arField(arFCnt).Equipment = DECODE_Str(.GetValue(vRow, 1))
                arField(arFCnt).Parts = DECODE_Str(.GetValue(vRow, 2))
                arField(arFCnt).Equipment_Name = DECODE_Str(.GetValue(vRow, 3))
                arField(arFCnt).Parts_Name = DECODE_Str(.GetValue(vRow, 4))
                arField(arFCnt).Parts_Code = DECODE_Str(.GetValue(vRow, 7))
                arField(arFCnt).Drawing_No = DECODE_Str(.GetValue(vRow, 8))
                arField(arFCnt).TMSA = DECODE_Str(.GetValue(vRow, 6))
                arField(arFCnt).Unit = DECODE_Str(.GetValue(vRow, 9))
                ' The quantity cells are converted implicitly from Object to Long. An empty cell
                ' becomes 0, and text that cannot be converted throws an exception.
                arField(arFCnt).Work = .GetValue(vRow, 10)
                arField(arFCnt).Spare = .GetValue(vRow, 11)
                arField(arFCnt).ONHND = .GetValue(vRow, 12)
                arField(arFCnt).ONODR = .GetValue(vRow, 13)
                arField(arFCnt).ASSESS = .GetValue(vRow, 14)
                arField(arFCnt).DELIV = .GetValue(vRow, 15)
                arField(arFCnt).Item_Code = DECODE_Str(.GetValue(vRow, 17))
                arField(arFCnt).Cost_Code = DECODE_Str(.GetValue(vRow, 18))
                arField(arFCnt).Remarks = DECODE_Str(.GetValue(vRow, 19))
                arFCnt += 1
            Next
        End With

        Return True

    End Function
    '★add 2013.11.06
    'ダミーコントロールをヘッダサイズによって表示非表示を行う
    Private Sub makeHeight()
        wH1 = txtEquipment_Name.Height()
        If wH1 < txtParts_Code.Height() Then
            wH1 = txtParts_Code.Height()
        End If
        wH2 = txtParts_Name.Height()
        If wH2 < txtDrawing_No.Height() Then
            wH2 = txtDrawing_No.Height()
        End If
        If wH2 < txtUnit.Height() Then
            wH2 = txtUnit.Height()
        End If
        ' The section's own height is the minimum for wH, which then grows to the tallest
        ' full-height text box.
        wH = Detail.Height
        If wH < txtItem_Code.Height() Then
            wH = txtItem_Code.Height()
        End If
        If wH < txtCost_Code.Height() Then
            wH = txtCost_Code.Height()
        End If
        If wH < txtRemarks.Height() Then
            wH = txtRemarks.Height()
        End If
        ' When the two bands together are shorter than wH, they are stretched to fill it: equal
        ' bands split wH in half, and otherwise the taller band keeps its height while the other
        ' takes the rest. With wH1 0.2, wH2 0.3 and wH 0.8, wH1 becomes 0.5. When the bands are
        ' taller than wH, nothing changes.
        If (wH1 + wH2) < wH Then
            If wH1 = wH2 Then
                wH1 = wH / 2
                wH2 = wH / 2
            ElseIf wH1 > wH2 Then
                wH2 = wH - wH1
            Else
                wH1 = wH - wH2
            End If
        End If
        txtComment.Height = wH
        txtItem_Code.Height = wH
        txtCost_Code.Height = wH
        txtRemarks.Height = wH
        txtEquipment.Height = wH1
        txtEquipment_Name.Height = wH1
        txtParts_Code.Height = wH1
        txtTMSA.Height = wH1
        txtWork.Height = wH1
        txtONHND.Height = wH1
        txtASSESS.Height = wH1
        ' The bottom band starts directly below the top band, so its Top equals the final wH1.
        Dim vTop As Single = wH1
        txtParts.Top = vTop
        txtParts_Name.Top = vTop
        txtDrawing_No.Top = vTop
        txtUnit.Top = vTop
        txtSpare.Top = vTop
        txtONODR.Top = vTop
        txtDELIV.Top = vTop
        txtParts.Height = wH2
        txtParts_Name.Height = wH2
        txtDrawing_No.Height = wH2
        txtUnit.Height = wH2
        txtSpare.Height = wH2
        txtONODR.Height = wH2
        txtDELIV.Height = wH2
    End Sub
End Class
