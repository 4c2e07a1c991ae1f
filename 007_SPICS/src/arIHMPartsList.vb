' Builds a landscape A4 parts-list report from the rows of the IHM grid on whichever main form the
' system mode selects. ReportStart sets the page, header and titles, then calls MakeUnBoundData to
' copy every grid row into the arField buffer. DataInitialize declares the field names that
' FetchData fills, one buffered row per call, using cDataCnt as a cursor until it reaches arFCnt.
' PageStart numbers the pages. For each detail row, Format greys out an equipment value repeated
' from the previous row, and BeforePrint stretches the controls into a two-band layout.
Imports DataDynamics.ActiveReports.Document

Public Class arIHMPartsList

    ''' <summary>
    ''' Index of the next arField entry that FetchData will publish; starts at 0 and rises by one
    ''' per row delivered.
    ''' </summary>
    Dim cDataCnt As Integer = 0
    ''' <summary>
    ''' Page counter shared with PageStart, which raises it before writing it into lblPAGE, so the
    ''' first page shows 1.
    ''' </summary>
    Dim cPage As Integer = 0
    ''' <summary>
    ''' Equipment text of the previous detail row, compared in Detail_Format; starting empty means a
    ''' first row with non-empty equipment prints in black.
    ''' </summary>
    Dim cEquip As String = ""
    ''' <summary>
    ''' Number of filled entries in arField; FetchData reports end of data once cDataCnt reaches it,
    ''' so zero rows gives an empty report.
    ''' </summary>
    Dim arFCnt As Long
    Dim arField() As S_AFLD
    ''' <summary>
    ''' Heights worked out by makeHeight: wH1 for the upper band of a detail row, wH2 for the lower
    ''' band, wH for the whole row.
    ''' </summary>
    Dim wH1 As Single
    Dim wH2 As Single
    Dim wH As Single

    ''' <summary>
    ''' One buffered grid row; its members carry the values FetchData copies into the report fields
    ''' of the same or similar names.
    ''' </summary>
    Private Structure S_AFLD
        Dim Equipment As String
        Dim Parts As String
        Dim Equipment_Name As String
        Dim Parts_Name As String
        Dim Parts_Code As String
        Dim Drawing_No As String
        Dim TMSA As String
        Dim Unit As String
        Dim Work As Long
        Dim Standard As Long
        Dim ONHND As Long
        Dim Materials As String
        Dim PartsWhereUsed As String
        Dim FinishedPlan As String
        Dim IHM_Part As String
        Dim IHM_Table As String
        Dim SMD As Boolean
        Dim MD As Boolean
        Dim SDoc As Boolean
        Dim Store_Code As String
        Dim Store As String
        Dim Remarks As String
    End Structure

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' With LANG 1 the column headings are replaced by Japanese text; any other value keeps the
        ' headings set in the designer.
        If glbAppInfo.LANG = 1 Then
            setJText(lblCode, "コード", True, 0)
            setJText(lblEquipment, "機器名称", True, 0)
            setJText(lblParts, "部品名称", True, 0)
            setJText(lblPartCode, "メーカーコード", True, 0)
            setJText(lblDrawingNo, "図面番号", True, 0)
            setJText(lblUnit, "単位", True, 0)
            setJText(lblWork, "稼働数", True, 0)
            setJText(lblStandard, "標準" & vbCrLf & "在庫数", True, 0.5)
            setJText(lblONHND, "実" & vbCrLf & "在庫数", True, 0)
            setJText(lblMaterials, "物質", True, 0)
            setJText(lblPWhereUsed, "使用場所", True, 0)
            setJText(lblFinishedPlan, "完成図書", True, 0)
            setJText(lblIHMPart, "IHM" & vbCrLf & "ﾊﾟｰﾄ", True, 0)
            setJText(lblIHMTable, "IHM" & vbCrLf & "ﾃｰﾌﾞﾙ", True, 0)
            setJText(lblStore, "保管場所", True, 0)
            setJText(lblRemarks, "備考", True, 0)
        End If
    End Sub

    ''' <summary>
    ''' These names are the keys FetchData writes to, so a rename here must be matched there; note
    ''' the key Parts_Where_Used is filled from the member PartsWhereUsed.
    ''' </summary>
    Private Sub arIHMPartsList_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        Fields.Add("Equipment")
        Fields.Add("Parts")
        Fields.Add("Equipment_Name")
        Fields.Add("Parts_Name")
        Fields.Add("Parts_Code")
        Fields.Add("Drawing_No")
        Fields.Add("TMSA")
        Fields.Add("Unit")
        Fields.Add("Work")
        Fields.Add("Standard")
        Fields.Add("ONHND")
        Fields.Add("Materials")
        Fields.Add("Parts_Where_Used")
        Fields.Add("FinishedPlan")
        Fields.Add("IHM_Part")
        Fields.Add("IHM_Table")
        Fields.Add("SMD")
        Fields.Add("MD")
        Fields.Add("SDoc")
        Fields.Add("Store_Code")
        Fields.Add("Store")
        Fields.Add("Remarks")
    End Sub

    ''' <summary>
    ''' Called by the report engine once per detail row; each call publishes arField(cDataCnt) and
    ''' moves the cursor on, and the first call with the cursor at arFCnt ends the data.
    ''' </summary>
    Private Sub arIHMPartsList_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
            Exit Sub
        End If

        Fields("Equipment").Value = arField(cDataCnt).Equipment
        Fields("Parts").Value = arField(cDataCnt).Parts
        Fields("Equipment_Name").Value = arField(cDataCnt).Equipment_Name
        Fields("Parts_Name").Value = arField(cDataCnt).Parts_Name
        Fields("Parts_Code").Value = arField(cDataCnt).Parts_Code
        Fields("Drawing_No").Value = arField(cDataCnt).Drawing_No
        Fields("TMSA").Value = DECODE_Str(arField(cDataCnt).TMSA)
        Fields("Unit").Value = arField(cDataCnt).Unit
        Fields("Work").Value = arField(cDataCnt).Work
        Fields("Standard").Value = arField(cDataCnt).Standard
        Fields("ONHND").Value = arField(cDataCnt).ONHND
        Fields("Materials").Value = arField(cDataCnt).Materials
        Fields("Parts_Where_Used").Value = arField(cDataCnt).PartsWhereUsed
        Fields("FinishedPlan").Value = arField(cDataCnt).FinishedPlan
        Fields("IHM_Part").Value = arField(cDataCnt).IHM_Part
        Fields("IHM_Table").Value = arField(cDataCnt).IHM_Table
        Fields("SMD").Value = arField(cDataCnt).SMD
        Fields("MD").Value = arField(cDataCnt).MD
        Fields("SDoc").Value = arField(cDataCnt).SDoc
        Fields("Store_Code").Value = arField(cDataCnt).Store_Code
        Fields("Store").Value = arField(cDataCnt).Store
        Fields("Remarks").Value = arField(cDataCnt).Remarks

        ' The cursor is advanced before EOF is cleared so the next call reads the following row;
        ' without it the same row would repeat forever.
        cDataCnt += 1
        eArgs.EOF = False
    End Sub

    Private Sub arIHMPartsList_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart
        cPage += 1
        lblPAGE.Text = cPage.ToString
    End Sub

    ''' <summary>
    ''' Runs before any FetchData call, which is why the buffer is filled here at the end.
    ''' </summary>
    Private Sub arIHMPartsList_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Dim buf As String
        Dim xFlg As Boolean = True

        ' Margins are given in centimetres and converted, since the page settings take inches.
        With Me.PageSettings
            .PaperKind = System.Drawing.Printing.PaperKind.A4
            .Orientation = PageOrientation.Landscape
            .Margins.Top = CmToInch(1.5)     '印刷可能域最小余白上
            .Margins.Left = CmToInch(0.7)    '印刷可能域最小余白左
            .Margins.Right = CmToInch(0.5)   '印刷可能域最小余白右 
            .Margins.Bottom = CmToInch(0.5)  '印刷可能域最小余白下
        End With

        'TMSA
        lblTMSA.Text = getControlValue("CONTROL_VAL1")

        If glbAppInfo.LANG = 1 Then
            lblPrintDate.Text = "日付 : " & DECODE_Date(Now, 6)
            buf = "IHM部品リスト( "
        Else
            lblPrintDate.Text = "Date : " & DECODE_Date(Now, 6)
            buf = "IHM Parts List ( "
        End If

        ' Each checked option appends its own text and a closing " )" to the title, and xFlg
        ' records that at least one matched; for example "IHM Parts List ( " plus an option text
        ' gives "IHM Parts List ( <text> )". If none is checked the title ends in " ALL )".
        If glbAppInfo.SysMode = 0 Then
            If frmMain_DALTETEC.optIHMPartⅠ_1.Checked = True Then
                buf = buf & frmMain_DALTETEC.optIHMPartⅠ_1.Text & " )"
                xFlg = False
            End If
            If frmMain_DALTETEC.optIHMPartⅠ_2.Checked = True Then
                buf = buf & frmMain_DALTETEC.optIHMPartⅠ_2.Text & " )"
                xFlg = False
            End If
            If frmMain_DALTETEC.optIHMPartⅠ_3.Checked = True Then
                buf = buf & frmMain_DALTETEC.optIHMPartⅠ_3.Text & " )"
                xFlg = False
            End If

            If frmMain_DALTETEC.optIHMPartⅡ_1.Checked = True Then
                buf = buf & frmMain_DALTETEC.optIHMPartⅡ_1.Text & " )"
                xFlg = False
            End If

            If frmMain_DALTETEC.optIHMPartⅢ_1.Checked = True Then
                buf = buf & frmMain_DALTETEC.optIHMPartⅢ_1.Text & " )"
                xFlg = False
            End If
            If frmMain_DALTETEC.optIHMPartⅢ_2.Checked = True Then
                buf = buf & frmMain_DALTETEC.optIHMPartⅢ_2.Text & " )"
                xFlg = False
            End If
            If frmMain_DALTETEC.optIHMPartⅢ_3.Checked = True Then
                buf = buf & frmMain_DALTETEC.optIHMPartⅢ_3.Text & " )"
                xFlg = False
            End If
            If frmMain_DALTETEC.optIHMPartⅢ_4.Checked = True Then
                buf = buf & frmMain_DALTETEC.optIHMPartⅢ_4.Text & " )"
                xFlg = False
            End If

            If xFlg = True Then buf = buf & " ALL )"
        Else
            If frmMain_HQS.optIHMPartⅠ_1.Checked = True Then
                buf = buf & frmMain_HQS.optIHMPartⅠ_1.Text & " )"
                xFlg = False
            End If
            If frmMain_HQS.optIHMPartⅠ_2.Checked = True Then
                buf = buf & frmMain_HQS.optIHMPartⅠ_2.Text & " )"
                xFlg = False
            End If
            If frmMain_HQS.optIHMPartⅠ_3.Checked = True Then
                buf = buf & frmMain_HQS.optIHMPartⅠ_3.Text & " )"
                xFlg = False
            End If

            If frmMain_HQS.optIHMPartⅡ_1.Checked = True Then
                buf = buf & frmMain_HQS.optIHMPartⅡ_1.Text & " )"
                xFlg = False
            End If

            If frmMain_HQS.optIHMPartⅢ_1.Checked = True Then
                buf = buf & frmMain_HQS.optIHMPartⅢ_1.Text & " )"
                xFlg = False
            End If
            If frmMain_HQS.optIHMPartⅢ_2.Checked = True Then
                buf = buf & frmMain_HQS.optIHMPartⅢ_2.Text & " )"
                xFlg = False
            End If
            If frmMain_HQS.optIHMPartⅢ_3.Checked = True Then
                buf = buf & frmMain_HQS.optIHMPartⅢ_3.Text & " )"
                xFlg = False
            End If
            If frmMain_HQS.optIHMPartⅢ_4.Checked = True Then
                buf = buf & frmMain_HQS.optIHMPartⅢ_4.Text & " )"
                xFlg = False
            End If

            If xFlg = True Then buf = buf & " ALL )"
        End If
        lblHeader.Text = buf

        'Ship Name
        lblShipName.Text = makeShipTitle(1)
        '会社名
        lblCompany.Text = getCompanyNames()
        ' Uses lblHeader.Text, so the header must be built before this line.
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & lblHeader.Text
        lblLorrora.Text = glbAppInfo.TITLE_L2

        ' MakeUnBoundData as shown returns True on every path that completes, so Cancel is reached
        ' only if that function gains a failure return.
        If Not MakeUnBoundData() Then
            Call Me.Cancel()
        End If
    End Sub


    ''' <summary>
    ''' BeforePrint runs after Format for the same row, once the text boxes have grown to fit their
    ''' contents, which is what makeHeight measures.
    ''' </summary>
    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint
        txtDummy3.Visible = False
        Call makeHeight()
    End Sub

    ''' <summary>
    ''' Repeated equipment is dimmed rather than hidden, so rows with equipment A, A, B print black,
    ''' gray, black; cEquip changes only when the value differs.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        If cEquip = txtEquipment.Text Then
            txtEquipment.ForeColor = System.Drawing.Color.Gray
            txtEquipment_Name.ForeColor = System.Drawing.Color.Gray
        Else
            cEquip = txtEquipment.Text
            txtEquipment.ForeColor = System.Drawing.Color.Black
            txtEquipment_Name.ForeColor = System.Drawing.Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Copies every row of the first sheet into arField and counts them in arFCnt. Grid columns are
    ''' not in report order: column 0 is not read, and for example Materials comes from column 8
    ''' while FinishedPlan comes from column 6.
    ''' </summary>
    Private Function MakeUnBoundData() As Boolean
        Dim sprObj As FarPoint.Win.Spread.SheetView = Nothing
        Dim i As Long

        ' SysMode 0 reads from the frmMain_DALTETEC form; any other value reads from frmMain_HQS. The
        ' same split is used in ReportStart.
        If glbAppInfo.SysMode = 0 Then
            sprObj = frmMain_DALTETEC.sprIHM.Sheets(0)
        Else
            sprObj = frmMain_HQS.sprIHM.Sheets(0)
        End If

        arFCnt = 0
        With sprObj
            ' ReDim takes an upper bound, so RowCount slots plus one are made; with 3 rows the
            ' indices run 0 to 3, arFCnt ends at 3, and the spare last slot is never fetched.
            ReDim arField(.RowCount)
            For i = 0 To .RowCount() - 1
                ' Equipment and the numeric and check columns are assigned without DECODE_Str; an
                ' empty cell value converts to 0 for the Long members and to False for the Boolean
                ' ones.
                arField(arFCnt).Equipment = .GetValue(i, 1)
                arField(arFCnt).Parts = DECODE_Str(.GetValue(i, 2))
                arField(arFCnt).Equipment_Name = DECODE_Str(.GetValue(i, 3))
                arField(arFCnt).Parts_Name = DECODE_Str(.GetValue(i, 4))
                arField(arFCnt).Parts_Code = DECODE_Str(.GetValue(i, 5))
                arField(arFCnt).Drawing_No = DECODE_Str(.GetValue(i, 7))
                arField(arFCnt).TMSA = DECODE_Str(.GetValue(i, 9))
                arField(arFCnt).Unit = DECODE_Str(.GetValue(i, 10))
                arField(arFCnt).Work = .GetValue(i, 11)
                arField(arFCnt).Standard = .GetValue(i, 12)
                arField(arFCnt).ONHND = .GetValue(i, 13)
                arField(arFCnt).Materials = DECODE_Str(.GetValue(i, 8))
                arField(arFCnt).PartsWhereUsed = DECODE_Str(.GetValue(i, 16))
                arField(arFCnt).FinishedPlan = DECODE_Str(.GetValue(i, 6))
                arField(arFCnt).IHM_Part = DECODE_Str(.GetValue(i, 17))
                arField(arFCnt).IHM_Table = DECODE_Str(.GetValue(i, 18))
                arField(arFCnt).SMD = .GetValue(i, 19)
                arField(arFCnt).MD = .GetValue(i, 20)
                arField(arFCnt).SDoc = .GetValue(i, 21)
                arField(arFCnt).Store_Code = DECODE_Str(.GetValue(i, 15))
                arField(arFCnt).Store = DECODE_Str(.GetValue(i, 14))
                arField(arFCnt).Remarks = DECODE_Str(.GetValue(i, 22))
                arFCnt += 1
            Next i
        End With
        Return True
    End Function

    ''' <summary>
    ''' Each detail row is two stacked bands beside a full-height Remarks box. wH1 is the tallest
    ''' grown control of the upper band, wH2 the tallest of the lower band, and wH is the larger of
    ''' the section height and Remarks.
    ''' </summary>
    Private Sub makeHeight()
        Me.wH1 = txtEquipment_Name.Height
        If Me.wH1 < txtParts_Code.Height Then Me.wH1 = txtParts_Code.Height
        If Me.wH1 < txtPartsWhereUsed.Height Then Me.wH1 = txtPartsWhereUsed.Height

        Me.wH2 = txtParts_Name.Height
        If Me.wH2 < txtDrawing_No.Height Then Me.wH2 = txtDrawing_No.Height
        If Me.wH2 < txtUnit.Height Then Me.wH2 = txtUnit.Height
        If Me.wH2 < txtMaterials.Height Then Me.wH2 = txtMaterials.Height
        If Me.wH2 < txtFinishedPlan.Height Then Me.wH2 = txtFinishedPlan.Height
        If Me.wH2 < txtStore.Height Then Me.wH2 = txtStore.Height

        Me.wH = Detail.Height
        If Me.wH < txtRemarks.Height Then Me.wH = txtRemarks.Height

        ' When the bands fall short of wH, the gap is filled: equal bands split wH evenly,
        ' otherwise the taller band keeps its height and the shorter takes the rest. Example: wH1
        ' 0.3, wH2 0.2, wH 0.6 gives wH2 = 0.3; equal 0.25 and 0.25 with wH 0.6 gives 0.3 each.
        If (Me.wH1 + Me.wH2) < Me.wH Then
            If Me.wH1 = Me.wH2 Then
                Me.wH1 = CSng(Me.wH / 2.0)
                Me.wH2 = CSng(Me.wH / 2.0)
            Else
                If Me.wH1 > Me.wH2 Then
                    Me.wH2 = Me.wH - Me.wH1
                Else
                    Me.wH1 = Me.wH - Me.wH2
                End If
            End If
        End If
        ' When wH1 plus wH2 already exceeds wH, neither is changed, so Remarks stays at wH and the
        ' two bands extend below it.
        txtRemarks.Height = Me.wH
        txtEquipment.Height = Me.wH1
        txtEquipment_Name.Height = Me.wH1
        txtParts_Code.Height = Me.wH1

        txtTMSA.Height = Me.wH1
        txtWork.Height = Me.wH1
        txtStandard.Height = Me.wH1
        txtONHND.Height = Me.wH1
        txtPartsWhereUsed.Height = Me.wH1
        txtIHMPart.Height = Me.wH1
        chkSMD.Height = Me.wH1
        chkMD.Height = Me.wH1
        chkSDoc.Height = Me.wH1
        ' Lower-band controls are moved down to start exactly where the upper band ends, so the
        ' bands never overlap whatever wH1 became.
        txtParts.Top = Me.wH1
        txtParts_Name.Top = Me.wH1
        txtDrawing_No.Top = Me.wH1
        txtUnit.Top = Me.wH1
        txtMaterials.Top = Me.wH1
        txtFinishedPlan.Top = Me.wH1
        txtIHMTable.Top = Me.wH1
        txtStore_Code.Top = Me.wH1
        txtStore.Top = Me.wH1
        txtParts.Height = Me.wH2
        txtParts_Name.Height = Me.wH2
        txtDrawing_No.Height = Me.wH2
        txtUnit.Height = Me.wH2
        txtMaterials.Height = Me.wH2
        txtFinishedPlan.Height = Me.wH2
        txtIHMTable.Height = Me.wH2
        txtStore_Code.Height = Me.wH2
        txtStore.Height = Me.wH2
    End Sub


End Class
