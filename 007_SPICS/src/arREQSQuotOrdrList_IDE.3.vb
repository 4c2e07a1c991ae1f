' Prints the requisition grid from the main form's order tab as an A4 landscape report, titled as
' a quotation or an order depending on the selected tab. ReportStart copies the header fields from
' the form, applies the currency format to the twenty amount boxes and calls MakeUnBoundData.
' MakeUnBoundData copies every grid row except the last into arField and fills the ten supplier
' headings and totals. For each detail row, Detail_Format greys repeated equipment codes and hides
' the comment, genuine type and supplier controls. Detail_BeforePrint then shows them again, and
' makeHeight stretches them into two bands that fill the section. The equipment comparison relies
' on cEquip keeping the previous row's code between calls.
Partial Public Class arREQSQuotOrdrList_IDE
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Set to the application's second title line in ReportStart.
    ''' </summary>
    Private WithEvents lblLorrora As DataDynamics.ActiveReports.Label

    '2017.06.28 コメントサイズ変更に伴う処置 begin

    Private Structure S_AFLD
        Dim Comment As String
        Dim Equipment As String
        Dim Parts As String
        Dim Equipment_Name As String
        Dim Parts_Name As String
        Dim Assess As Long
        Dim Unit As String
        Dim GenuineType As String  '2017/11/08
        ''' <summary>
        ''' chk is the supplier's check cell, tordr the amount cell as read, and ordr that amount
        ''' divided by Assess, left at 0 when Assess is not positive.
        ''' </summary>
        Dim chk() As Boolean
        Dim ordr() As Long
        Dim tordr() As Long
    End Structure

    '2017.06.28 コメントサイズ変更に伴う処置 end

    Private Sub arREQSQuotOrdrList_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Me.PageSettings.PaperKind = Drawing.Printing.PaperKind.A4 ' A4 210.01 297.01
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        ' Margins are given in centimetres and converted, since the page settings are in inches.
        Me.PageSettings.Margins.Top = CmToInch(1.5)
        Me.PageSettings.Margins.Left = CmToInch(0.7)
        Me.PageSettings.Margins.Right = CmToInch(0.5)
        Me.PageSettings.Margins.Bottom = CmToInch(0.5)

        lblPrintDate.Text = "Date : " & DECODE_Date(Now(), 6)    '2017/12/27

        Dim w_cTitle As String

        w_cTitle = ""
        ' LANG 1 picks the Japanese titles; tab index 1 gives the quotation title, 2 the order
        ' title, and any other index leaves the header empty.
        If (glbAppInfo.LANG = 1) Then
            '1 - Japanese
            Select Case frmMain_HQS.tabORDER.SelectedIndex
                Case 1
                    w_cTitle = "部品発注 (見積)"
                Case 2
                    w_cTitle = "部品発注 (受領)"
            End Select
        Else
            Select Case frmMain_HQS.tabORDER.SelectedIndex
                Case 1
                    w_cTitle = "Parts Requisition (Quotation)"
                Case 2
                    w_cTitle = "Parts Requisition (Order)"
            End Select
        End If
        lblHeader.Text = w_cTitle

        lblShipName.Text = makeShipTitle(1)
        lblCompany.Text = getCompanyNames()

        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & lblHeader.Text

        '2017.09.07 QUOTATION
        lblLorrora.Text = glbAppInfo.TITLE_L2

        '2017.07.18 FORM PRINTING LENGUAGE PROBLEM begin
        '2017.10.17 RESPECT OF LANGUAGE SETTING ON LOGIN SCREEN begin
        Dim uRoutinePosMemo As String = optlUrgent.Text
        ' Both label texts are captured crosswise before either is changed: uRoutinePosMemo holds
        ' the Urgent label's text and uUrgentPosMemo the Routine label's. With Routine checked on
        ' the form the two texts are exchanged; otherwise each label is rewritten with its own
        ' text.
        Dim uUrgentPosMemo As String = optlRoutine.Text

        '2017.10.17 RESPECT OF LANGUAGE SETTING ON LOGIN SCREEN end
        txtCodeNo.Text = frmMain_HQS.cmbREQSCodeNo.Text
        txtREQSNo.Text = frmMain_HQS.txtREQSNo.Text
        txtOrderNo.Text = frmMain_HQS.txtOrderNo.Text
        txtRemark.Text = frmMain_HQS.txtREQSRemark.Text
        If (frmMain_HQS.optREQSRoutine.Checked = True) Then
            optlRoutine.Text = uRoutinePosMemo
            optlUrgent.Text = uUrgentPosMemo
        Else
            optlRoutine.Text = uUrgentPosMemo
            optlUrgent.Text = uRoutinePosMemo
        End If
        chkDockUse.Checked = frmMain_HQS.chkREQSDockUse.Checked
        txtDELIVFrom.Text = frmMain_HQS.dtptREQSDelvDateFrom.Text
        txtDELIVTo.Text = frmMain_HQS.dtptREQSDelvDateTo.Text
        txtDelivPort.Text = frmMain_HQS.txtREQSDelivPort.Text
        '2017.10.17 RESPECT OF LANGUAGE SETTING ON LOGIN SCREEN end

        txtMadeBy.Text = frmMain_HQS.txtlREQSMadeBy.Text
        txtMadeOn.Text = frmMain_HQS.txtlREQSMadeOn.Text
        txtAssessedBy.Text = frmMain_HQS.txtlREQSAssessBy.Text
        txtAssessedOn.Text = frmMain_HQS.txtlREQSAssessOn.Text

        ' All twenty amount boxes copy txtOrdr1's format, so a currency change only needs this
        ' line.
        txtOrdr1.OutputFormat = chgCurrencyFmtStr(GetCurrencyFmt())
        txtOrdr2.OutputFormat = txtOrdr1.OutputFormat
        txtOrdr3.OutputFormat = txtOrdr1.OutputFormat
        txtOrdr4.OutputFormat = txtOrdr1.OutputFormat
        txtOrdr5.OutputFormat = txtOrdr1.OutputFormat
        txtOrdr6.OutputFormat = txtOrdr1.OutputFormat
        txtOrdr7.OutputFormat = txtOrdr1.OutputFormat
        txtOrdr8.OutputFormat = txtOrdr1.OutputFormat
        txtOrdr9.OutputFormat = txtOrdr1.OutputFormat
        txtOrdr10.OutputFormat = txtOrdr1.OutputFormat

        txtTORDR1.OutputFormat = txtOrdr1.OutputFormat
        txtTORDR2.OutputFormat = txtOrdr1.OutputFormat
        txtTORDR3.OutputFormat = txtOrdr1.OutputFormat
        txtTORDR4.OutputFormat = txtOrdr1.OutputFormat
        txtTORDR5.OutputFormat = txtOrdr1.OutputFormat
        txtTORDR6.OutputFormat = txtOrdr1.OutputFormat
        txtTORDR7.OutputFormat = txtOrdr1.OutputFormat
        txtTORDR8.OutputFormat = txtOrdr1.OutputFormat
        txtTORDR9.OutputFormat = txtOrdr1.OutputFormat
        txtTORDR10.OutputFormat = txtOrdr1.OutputFormat

        ' A False result cancels the report before any page is built.
        If Not MakeUnBoundData() Then
            Me.Cancel()
        End If
    End Sub
    ''' <summary>
    ''' In ActiveReports BeforePrint follows Format for the same section once its height is settled,
    ''' so controls hidden in Detail_Format are shown here and makeHeight can size them against the
    ''' final Detail.Height.
    ''' </summary>
    Private Sub Detail_BeforePrint(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint
        Dim i As Integer


        '2017.09.07
        Me.txtComment.Visible = True
        Me.txtGenuineType.Visible = True
        ' Controls are looked up by name, chk1 to chk10, txtOrdr1 to txtOrdr10 and txtTORDR1 to
        ' txtTORDR10; renaming any of them in the layout breaks this lookup at print time.
        For i = 1 To 10
            Me.Detail.Controls.Item("chk" & i).Visible = True
            Me.Detail.Controls.Item("txtOrdr" & i).Visible = True
            Me.Detail.Controls.Item("txtTORDR" & i).Visible = True
        Next

        makeHeight()
    End Sub
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        '2017.06.28 コメントサイズ変更に伴う処置 begin
        Dim i As Integer

        ' cEquip keeps the equipment code of the previously formatted row; a repeat is drawn grey,
        ' and a change is drawn black and becomes the new reference. Codes A, A, B print black,
        ' grey, black.
        If (cEquip = txtEquipment.Text) Then
            txtEquipment.ForeColor = System.Drawing.Color.Gray
            txtEquipment_Name.ForeColor = System.Drawing.Color.Gray
        Else
            cEquip = txtEquipment.Text

            txtEquipment.ForeColor = System.Drawing.Color.Black
            txtEquipment_Name.ForeColor = System.Drawing.Color.Black
        End If

        '2017.09.07
        Me.txtComment.Visible = False
        Me.txtGenuineType.Visible = False
        For i = 1 To 10
            Me.Detail.Controls.Item("chk" & i).Visible = False
            Me.Detail.Controls.Item("txtOrdr" & i).Visible = False
            Me.Detail.Controls.Item("txtTORDR" & i).Visible = False
        Next

    End Sub
    '----------------------------------------------------------------
    ' [機能] アンバウンドデータ作成
    ' [戻値] True - 正常
    '        False - エラー
    '----------------------------------------------------------------
    Private Function MakeUnBoundData() As Boolean
        Dim w_i As Long
        Dim w_j As Integer

        Dim Spr As FarPoint.Win.Spread.FpSpread
        Spr = Nothing
        ' Tab 1 reads the quotation grid and tab 2 the order grid, matching the title chosen in
        ' ReportStart.
        Select Case frmMain_HQS.tabORDER.SelectedIndex
            Case 1
                Spr = frmMain_HQS.sprORDERQuotation
            Case 2
                Spr = frmMain_HQS.sprORDEROrder
        End Select

        arFCnt = 0

        With Spr
            ' arField gets RowCount elements but the loop stops at RowCount-2, because the last
            ' grid row carries the totals read below. For RowCount 5, rows 0 to 3 are copied,
            ' arFCnt ends at 4 and one element stays unused.
            ReDim arField(.Sheets(0).RowCount - 1)
            For w_i = 0 To .Sheets(0).RowCount - 2
                arField(arFCnt).Comment = DECODE_Str(.Sheets(0).GetValue(w_i, 0))
                arField(arFCnt).Equipment = DECODE_Str(.Sheets(0).GetValue(w_i, 1))
                arField(arFCnt).Parts = DECODE_Str(.Sheets(0).GetValue(w_i, 2))
                arField(arFCnt).Equipment_Name = DECODE_Str(.Sheets(0).GetValue(w_i, 3))
                arField(arFCnt).Parts_Name = DECODE_Str(.Sheets(0).GetValue(w_i, 4))
                arField(arFCnt).Assess = .Sheets(0).GetValue(w_i, 5)
                ' Unit comes from column 31, after the supplier columns 10 to 29, while genuine
                ' type is column 6.
                arField(arFCnt).Unit = DECODE_Str(.Sheets(0).GetValue(w_i, 31))
                arField(arFCnt).GenuineType = DECODE_Str(.Sheets(0).GetValue(w_i, 6))
                ' An upper bound of 10 makes 11 slots; only 0 to 9 are filled, one per supplier.
                ReDim arField(arFCnt).chk(10)
                ReDim arField(arFCnt).ordr(10)
                ReDim arField(arFCnt).tordr(10)
                For w_j = 1 To 10
                    ' Supplier j occupies a column pair, with the check at 10+2(j-1) and the
                    ' amount at 11+2(j-1); supplier 3 uses columns 14 and 15.
                    arField(arFCnt).chk(w_j - 1) = .Sheets(0).GetValue(w_i, 10 + (w_j - 1) * 2)
                    ' Unit price is the amount over the assessed quantity: amount 1000 and Assess
                    ' 4 give 250. Since ordr is Long, a fraction is rounded, so 1000/3 stores 333.
                    ' With Assess zero or empty the slot keeps its default 0 and no division
                    ' happens.
                    If (0 < NULLToZERO(.Sheets(0).GetValue(w_i, 5))) Then
                        arField(arFCnt).ordr(w_j - 1) = (.Sheets(0).GetValue(w_i, 11 + (w_j - 1) * 2) / .Sheets(0).GetValue(w_i, 5))
                    End If
                    arField(arFCnt).tordr(w_j - 1) = .Sheets(0).GetValue(w_i, 11 + (w_j - 1) * 2)
                Next

                arFCnt += 1
            Next

            ' Header rows per supplier pair: row 0 at the odd column holds the supplier name, row
            ' 1 holds the currency at the even column and the rate at the odd column, and row 2
            ' holds the fee at the odd column.
            lblSupp1.Text = .Sheets(0).ColumnHeader.Cells.Get(0, 11).Text
            lblSupp2.Text = .Sheets(0).ColumnHeader.Cells.Get(0, 13).Text
            lblSupp3.Text = .Sheets(0).ColumnHeader.Cells.Get(0, 15).Text
            lblSupp4.Text = .Sheets(0).ColumnHeader.Cells.Get(0, 17).Text
            lblSupp5.Text = .Sheets(0).ColumnHeader.Cells.Get(0, 19).Text
            lblSupp6.Text = .Sheets(0).ColumnHeader.Cells.Get(0, 21).Text
            lblSupp7.Text = .Sheets(0).ColumnHeader.Cells.Get(0, 23).Text
            lblSupp8.Text = .Sheets(0).ColumnHeader.Cells.Get(0, 25).Text
            lblSupp9.Text = .Sheets(0).ColumnHeader.Cells.Get(0, 27).Text
            lblSupp10.Text = .Sheets(0).ColumnHeader.Cells.Get(0, 29).Text

            lblCurr1.Text = CStr(.Sheets(0).ColumnHeader.Cells.Get(1, 10).Value)
            lblCurr2.Text = CStr(.Sheets(0).ColumnHeader.Cells.Get(1, 12).Value)
            lblCurr3.Text = CStr(.Sheets(0).ColumnHeader.Cells.Get(1, 14).Value)
            lblCurr4.Text = CStr(.Sheets(0).ColumnHeader.Cells.Get(1, 16).Value)
            lblCurr5.Text = CStr(.Sheets(0).ColumnHeader.Cells.Get(1, 18).Value)
            lblCurr6.Text = CStr(.Sheets(0).ColumnHeader.Cells.Get(1, 20).Value)
            lblCurr7.Text = CStr(.Sheets(0).ColumnHeader.Cells.Get(1, 22).Value)
            lblCurr8.Text = CStr(.Sheets(0).ColumnHeader.Cells.Get(1, 24).Value)
            lblCurr9.Text = CStr(.Sheets(0).ColumnHeader.Cells.Get(1, 26).Value)
            lblCurr10.Text = CStr(.Sheets(0).ColumnHeader.Cells.Get(1, 28).Value)

            lblRate1.Text = .Sheets(0).ColumnHeader.Cells.Get(1, 11).Text
            lblRate2.Text = .Sheets(0).ColumnHeader.Cells.Get(1, 13).Text
            lblRate3.Text = .Sheets(0).ColumnHeader.Cells.Get(1, 15).Text
            lblRate4.Text = .Sheets(0).ColumnHeader.Cells.Get(1, 17).Text
            lblRate5.Text = .Sheets(0).ColumnHeader.Cells.Get(1, 19).Text
            lblRate6.Text = .Sheets(0).ColumnHeader.Cells.Get(1, 21).Text
            lblRate7.Text = .Sheets(0).ColumnHeader.Cells.Get(1, 23).Text
            lblRate8.Text = .Sheets(0).ColumnHeader.Cells.Get(1, 25).Text
            lblRate9.Text = .Sheets(0).ColumnHeader.Cells.Get(1, 27).Text
            lblRate10.Text = .Sheets(0).ColumnHeader.Cells.Get(1, 29).Text

            lblFee1.Text = .Sheets(0).ColumnHeader.Cells.Get(2, 11).Text
            lblFee2.Text = .Sheets(0).ColumnHeader.Cells.Get(2, 13).Text
            lblFee3.Text = .Sheets(0).ColumnHeader.Cells.Get(2, 15).Text
            lblFee4.Text = .Sheets(0).ColumnHeader.Cells.Get(2, 17).Text
            lblFee5.Text = .Sheets(0).ColumnHeader.Cells.Get(2, 19).Text
            lblFee6.Text = .Sheets(0).ColumnHeader.Cells.Get(2, 21).Text
            lblFee7.Text = .Sheets(0).ColumnHeader.Cells.Get(2, 23).Text
            lblFee8.Text = .Sheets(0).ColumnHeader.Cells.Get(2, 25).Text
            lblFee9.Text = .Sheets(0).ColumnHeader.Cells.Get(2, 27).Text
            lblFee10.Text = .Sheets(0).ColumnHeader.Cells.Get(2, 29).Text

            Dim fmtCur As String
            fmtCur = chgCurrencyFmtStr(GetCurrencyFmt())

            lblTotalT.Text = "Total Price (" & GetCurrencyCode() & ") :"

            ' Totals come from the last grid row, at the even columns that hold check values in
            ' data rows. They are formatted with the same currency string as the amount boxes.
            lblTPrice1.Text = Format$(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 10), fmtCur)
            lblTPrice2.Text = Format$(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 12), fmtCur)
            lblTPrice3.Text = Format$(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 14), fmtCur)
            lblTPrice4.Text = Format$(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 16), fmtCur)
            lblTPrice5.Text = Format$(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 18), fmtCur)
            lblTPrice6.Text = Format$(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 20), fmtCur)
            lblTPrice7.Text = Format$(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 22), fmtCur)
            lblTPrice8.Text = Format$(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 24), fmtCur)
            lblTPrice9.Text = Format$(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 26), fmtCur)
            lblTPrice10.Text = Format$(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 28), fmtCur)
        End With

        Return True
    End Function
    Private Sub makeHeight()
        Dim j As Integer
        Dim wH3 As Single

        ' wH1 is the upper band, sized from the equipment name, and wH2 the lower band, the taller
        ' of parts name and unit.
        wH1 = txtEquipment_Name.Height
        wH2 = txtParts_Name.Height
        If (txtUnit.Height > wH2) Then wH2 = txtUnit.Height


        wH = Detail.Height

        ' Spare detail height goes to the shorter band, and equal bands split the detail evenly.
        ' Detail 1.0 with bands 0.3 and 0.5 gives 0.5 and 0.5; bands 0.6 and 0.2 give 0.6 and 0.4.
        ' If the detail is not taller than both bands together, they keep their heights.
        If (wH > (wH1 + wH2)) Then
            If (wH1 = wH2) Then
                wH1 = wH / 2
                wH2 = wH / 2
            Else
                If (wH1 > (wH2)) Then
                    wH2 = wH - wH1
                Else
                    wH1 = wH - wH2
                End If
            End If
        End If

        ' wH3 is the top of the lower band, directly below the upper band.
        wH3 = wH1

        '2017.09.07
        Me.txtComment.Height = wH
        Me.txtGenuineType.Height = wH

        ' For each supplier, the check box and unit price sit in the upper band and the total
        ' amount in the lower band.
        For j = 1 To 10
            Me.Detail.Controls.Item("chk" & j).Height = wH1
            Me.Detail.Controls.Item("txtOrdr" & j).Height = wH1

            Me.Detail.Controls.Item("txtTORDR" & j).Top = wH3
            Me.Detail.Controls.Item("txtTORDR" & j).Height = wH2
        Next

        Me.txtEquipment.Height = wH1
        Me.txtEquipment_Name.Height = wH1

        Me.txtAssess.Height = wH1

        ' Parts, parts name and unit move to the lower band, below equipment, equipment name and
        ' assessed quantity.
        Me.txtParts.Top = wH3
        Me.txtParts_Name.Top = wH3
        Me.txtUnit.Top = wH3

        Me.txtParts.Height = wH2
        Me.txtParts_Name.Height = wH2
        Me.txtUnit.Height = wH2

    End Sub

    '2017.06.28 コメントサイズ変更に伴う処置 end
End Class
