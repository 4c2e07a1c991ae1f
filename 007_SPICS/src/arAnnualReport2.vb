' Builds an A4 landscape annual report from the annual-report spreadsheet. At report start every
' sheet row is copied into the arField array. FetchData then hands the array to the report engine
' one record per call until the arFCnt count is reached. The constructor and ReportStart set
' captions, in Japanese when LANG is 1. For each detail record, Format greys repeated equipment
' codes and BeforePrint resizes the two-row layout. The cursor, count, previous equipment code and
' page number are fields shared across these events.
Option Strict Off
Option Explicit On
Public Class arAnnualReport2
    ''' <summary>
    ''' One spreadsheet row, already converted to the types the report fields receive;
    ''' MakeUnBoundData fills every member except Comment.
    ''' </summary>
    Private Structure S_AFLD
        Dim Comment As String
        Dim Equipment As String
        Dim Parts As String
        Dim Equipment_Name As String
        Dim Parts_Name As String
        Dim Parts_Code As String
        Dim Drawing_No As String
        Dim TMSA As String
        Dim Unit As String
        Dim Work As Long
        Dim Spare As Long
        Dim ONHND As Long
        Dim ONORDR As Long
        Dim REQD As Long
        Dim Item_Code As String
        Dim Cost_Code As String
        Dim Price As Double
        Dim StoreCode As String
        Dim StoreName As String
        Dim Remarks As String
    End Structure
    '
    Dim cDataCnt As Integer = 0
    Dim cPage As Integer = 0
    ''' <summary>
    ''' Equipment code of the previous detail record, compared in Detail_Format to grey out repeats.
    ''' </summary>
    Dim cEquip As String = ""
    ''' <summary>
    ''' Number of filled entries in arField; FetchData stops when the cursor reaches it.
    ''' </summary>
    Dim arFCnt As Long
    Dim arField() As S_AFLD
    '
    Dim wStatus As Boolean
    ''' <summary>
    ''' Working heights for makeHeight: wH1 is the upper row, wH2 the lower row, wH the full detail
    ''' height.
    ''' </summary>
    Dim wH1 As Single
    Dim wH2 As Single
    Dim wH As Single
    '
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Active Reports Designer で必要です。
        '
        InitializeComponent()
        '
        lblSpare.Text = getControlValue("CONTROL_VAL2")
        ' Flag 19 set to "1" switches the item and cost code captions to product terms; the
        ' Japanese block below tests the same flag for "0" to choose its captions.
        If getOptionValue("OPTION_FLAG19") = "1" Then
            lblItemCode.Text = "Product No."
            lblCostCode.Text = "Product" & vbCrLf & "Code"
        End If
        If glbAppInfo.LANG = 1 Then
            setJText(lblCode, "コード", True, 0)
            setJText(lblEquipment, "機器名称", True, 0)
            setJText(lblParts, "部品名称", True, 0)
            setJText(lblPartsCode, "メーカーコード", True, 0)
            setJText(lblDrawingNo, "図面番号", True, 0)
            setJText(lblUnit, "単位", True, 0)
            setJText(lblWork, "稼働数", True, 0)
            ' lblSpare was just filled from CONTROL_VAL2, so its value "Rule" selects the legal
            ' stock caption; any other value gets the standard stock caption.
            If lblSpare.Text = "Rule" Then
                setJText(lblSpare, "法定" & vbCrLf & "在庫数", True, 0)
            Else
                setJText(lblSpare, "標準" & vbCrLf & "在庫数", True, 0)
            End If
            setJText(lblONHND, "実" & vbCrLf & "在庫数", True, 0)
            setJText(lblONODR, "受領数", True, 0)
            setJText(lblTotal, "不足" & vbCrLf & "部品数", True, 0)
            If getOptionValue("OPTION_FLAG19") = "0" Then
                setJText(lblItemCode, "図面情報" & vbCrLf & "(頁、品名番号)", True, 0)
                setJText(lblCostCode, "予算" & vbCrLf & "区分", True, 0)
            Else
                setJText(lblItemCode, "品名番号", True, 0)
                setJText(lblCostCode, "品名" & vbCrLf & "コード", True, 0)
            End If
            setJText(lblPrice, "単価", True, 0)
            setJText(lblStore, "保管場所", True, 0)
            setJText(lblRemarks, "備考", True, 0)
            '
        End If
    End Sub
    '
    Private Sub arAnnualReport_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        '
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
        Me.Fields.Add("ONORDR")
        Me.Fields.Add("REQD")
        Me.Fields.Add("Item_Code")
        Me.Fields.Add("Cost_Code")
        Me.Fields.Add("Price")
        Me.Fields.Add("StoreCode")
        Me.Fields.Add("StoreName")
        Me.Fields.Add("Remarks")
    End Sub
    '
    Private Sub arAnnualReport_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        ' Once the cursor equals arFCnt, EOF ends the detail data; with zero sheet rows the first
        ' call already sets EOF, so no detail records print.
        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
        Else
            '
            Me.Fields("Comment").Value = arField(cDataCnt).Comment
            Me.Fields("Equipment").Value = arField(cDataCnt).Equipment
            Me.Fields("Parts").Value = arField(cDataCnt).Parts
            Me.Fields("Equipment_Name").Value = arField(cDataCnt).Equipment_Name
            Me.Fields("Parts_Name").Value = arField(cDataCnt).Parts_Name
            Me.Fields("Parts_Code").Value = arField(cDataCnt).Parts_Code
            Me.Fields("Drawing_No").Value = arField(cDataCnt).Drawing_No
            ' TMSA was already passed through DECODE_Str when loaded and is passed through it
            ' again here.
            Me.Fields("TMSA").Value = DECODE_Str(arField(cDataCnt).TMSA)
            Me.Fields("Unit").Value = arField(cDataCnt).Unit
            Me.Fields("Work").Value = arField(cDataCnt).Work
            Me.Fields("Spare").Value = arField(cDataCnt).Spare
            Me.Fields("ONHND").Value = arField(cDataCnt).ONHND
            Me.Fields("ONORDR").Value = arField(cDataCnt).ONORDR
            Me.Fields("REQD").Value = arField(cDataCnt).REQD
            Me.Fields("Item_Code").Value = arField(cDataCnt).Item_Code
            Me.Fields("Cost_Code").Value = arField(cDataCnt).Cost_Code
            Me.Fields("Price").Value = arField(cDataCnt).Price
            Me.Fields("StoreCode").Value = arField(cDataCnt).StoreCode
            Me.Fields("StoreName").Value = arField(cDataCnt).StoreName
            Me.Fields("Remarks").Value = arField(cDataCnt).Remarks
            '
            cDataCnt += 1
            eArgs.EOF = False
        End If
        '
    End Sub
    '
    Private Sub arAnnualReport_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PageStart
        ' Counter starts at 0, so the first page prints as 1.
        cPage += 1
        lblPAGE.Text = cPage.ToString
    End Sub
    '
    Private Sub arAnnualReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

        ' Margins are given in centimetres and converted, since the page settings take inches.
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        Me.PageSettings.Margins.Top = CmToInch(1.5!)
        Me.PageSettings.Margins.Left = CmToInch(0.7!)
        Me.PageSettings.Margins.Right = CmToInch(0.5!)
        Me.PageSettings.Margins.Bottom = CmToInch(0.5!)

        wStatus = checkDELIVListStatus(glbDELIVListId)

        lblTMSA.Text = getControlValue("CONTROL_VAL1")
        lblCurrency.Text = "(" & GetCurrencyCode() & ")"
        '
        If glbAppInfo.LANG = 1 Then
            lblPrintDate.Text = "日付 : " & DECODE_Date(Now(), 6)
            setJText(lblHeader, "年次報告書", True, 0)
        Else
            lblPrintDate.Text = "Date : " & DECODE_Date(Now(), 6)
            lblHeader.Text = "Annual Report"
        End If

        lblShipName.Text = makeShipTitle(1)
        lblCompany.Text = getCompanyNames()
        '
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & lblHeader.Text
        lblLorrora.Text = glbAppInfo.TITLE_L2
        '
        If MakeUnBoundData() Then
        Else
            ' Loading is checked before printing begins; a False result cancels the whole report.
            Cancel()
        End If
    End Sub

    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint

        ' Runs after Detail_Format for each record; it shows txtREQD again and hides the dummy
        ' boxes before the heights are aligned.
        txtREQD.Visible = True
        txtDummy1.Visible = False
        txtDummy2.Visible = False
        txtDummy3.Visible = False

        makeHeight()

    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        '
        If cEquip = txtEquipment.Text Then
            txtEquipment.ForeColor = System.Drawing.Color.Gray
            txtEquipment_Name.ForeColor = System.Drawing.Color.Gray
        Else
            cEquip = txtEquipment.Text
            txtEquipment.ForeColor = System.Drawing.Color.Black
            txtEquipment_Name.ForeColor = System.Drawing.Color.Black
        End If
        '
        txtREQD.Visible = False

    End Sub

    Private Function MakeUnBoundData() As Boolean
        '
        Dim i As Long
        ' Sheet column order differs from the field order: TMSA comes from column 4, StoreName
        ' from 22 and StoreCode from 23. Columns 7 and 14 to 18 are not read.
        Dim sh As FarPoint.Win.Spread.SheetView = Nothing
        '
        If glbAppInfo.SYSMODE = 0 Then
            ' SYSMODE 0 reads the sheet on frmMain_DALTETEC; any other value reads frmMain_HQS.
            sh = frmMain_DALTETEC.sprAnnualRep.Sheets(0)
        Else
            sh = frmMain_HQS.sprAnnualRep.Sheets(0)
        End If
        '
        arFCnt = 0
        '
        With sh
            ' ReDim takes an upper bound, so a sheet of 3 rows gives indices 0 to 3; arFCnt ends
            ' at 3 and the extra slot is never fetched.
            ReDim arField(.RowCount)
            For i = 0 To .RowCount - 1
                arField(arFCnt).Equipment = CStr(.GetValue(i, 0))
                arField(arFCnt).Parts = DECODE_Str(.GetValue(i, 1))
                arField(arFCnt).Equipment_Name = DECODE_Str(.GetValue(i, 2))
                arField(arFCnt).Parts_Name = DECODE_Str(.GetValue(i, 3))
                arField(arFCnt).Parts_Code = DECODE_Str(.GetValue(i, 5))
                arField(arFCnt).Drawing_No = DECODE_Str(.GetValue(i, 6))
                arField(arFCnt).TMSA = DECODE_Str(.GetValue(i, 4))
                arField(arFCnt).Unit = DECODE_Str(.GetValue(i, 8))
                ' The count columns go straight through CLng, while Price alone is first passed
                ' through NULLToZERO.
                arField(arFCnt).Work = CLng(.GetValue(i, 9))
                arField(arFCnt).Spare = CLng(.GetValue(i, 10))
                arField(arFCnt).ONHND = CLng(.GetValue(i, 11))
                arField(arFCnt).ONORDR = CLng(.GetValue(i, 12))
                arField(arFCnt).REQD = CLng(.GetValue(i, 13))
                arField(arFCnt).Item_Code = DECODE_Str(.GetValue(i, 19))
                arField(arFCnt).Cost_Code = DECODE_Str(.GetValue(i, 20))
                ' An empty price cell is turned into zero before CDbl converts it.
                arField(arFCnt).Price = CDbl(NULLToZERO(.GetValue(i, 21)))
                arField(arFCnt).StoreCode = DECODE_Str(.GetValue(i, 23))
                arField(arFCnt).StoreName = DECODE_Str(.GetValue(i, 22))
                arField(arFCnt).Remarks = DECODE_Str(.GetValue(i, 24))
                arFCnt += 1
            Next
        End With
        '
        Return True
        '
    End Function

    ''' <summary>
    ''' The detail band has a full-height column (REQD, item code, cost code, remarks) beside two
    ''' stacked rows. The upper row holds equipment, name, parts code, TMSA, work, on-hand and
    ''' price. The lower row holds parts, parts name, drawing number, unit, spare and on-order. Each
    ''' height starts from the tallest control in its group.
    ''' </summary>
    Private Sub makeHeight()

        wH1 = txtEquipment_Name.Height
        If wH1 < txtParts_Code.Height Then
            wH1 = txtParts_Code.Height
        End If

        wH2 = txtParts_Name.Height
        If wH2 < txtDrawing_No.Height Then
            wH2 = txtDrawing_No.Height
        End If
        If wH2 < txtUnit.Height Then
            wH2 = txtUnit.Height
        End If

        ' The full height starts from the band height and grows to fit the tallest full-height
        ' text box.
        wH = Detail.Height
        If wH < txtItem_Code.Height Then
            wH = txtItem_Code.Height
        End If
        If wH < txtCost_Code.Height Then
            wH = txtCost_Code.Height
        End If
        If wH < txtRemarks.Height Then
            wH = txtRemarks.Height
        End If

        ' When the two rows are shorter than the full height, the shortfall is filled. Equal rows
        ' split it, so 0.2 and 0.2 with wH 0.8 become 0.4 each. Otherwise the shorter row absorbs
        ' the gap, so 0.3 and 0.2 with wH 0.8 make wH2 0.5. If the rows already exceed wH, they
        ' are left unchanged.
        If wH1 + wH2 < wH Then
            If wH1 = wH2 Then
                wH1 = wH / 2
                wH2 = wH / 2
            ElseIf wH1 > wH2 Then
                wH2 = wH - wH1
            Else
                wH1 = wH - wH2
            End If
        End If

        txtREQD.Height = wH
        txtItem_Code.Height = wH
        txtCost_Code.Height = wH
        txtRemarks.Height = wH

        txtEquipment.Height = wH1
        txtEquipment_Name.Height = wH1
        txtParts_Code.Height = wH1
        txtTMSA.Height = wH1
        txtWork.Height = wH1
        txtONHND.Height = wH1
        txtPrice.Height = wH1

        ' The lower row starts exactly where the upper row ends, so the two rows never overlap.
        Dim wTop As Single = wH1
        txtParts.Top = wTop
        txtParts_Name.Top = wTop
        txtDrawing_No.Top = wTop
        txtUnit.Top = wTop
        txtSpare.Top = wTop
        txtONODR.Top = wTop

        txtParts.Height = wH2
        txtParts_Name.Height = wH2
        txtDrawing_No.Height = wH2
        txtUnit.Height = wH2
        txtSpare.Height = wH2
        txtONODR.Height = wH2

    End Sub

End Class
