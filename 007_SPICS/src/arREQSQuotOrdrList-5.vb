' Builds a landscape A4 parts requisition report from the quotation or order grid on frmMain_HQS,
' chosen by the selected tab. ReportStart fills the page header from the main form's fields and
' then calls MakeUnBoundData. MakeUnBoundData copies each grid row into the arField array and sets
' the supplier, currency, rate and total labels for ten supplier column pairs. For each detail
' row, Format greys out an equipment code that repeats the previous row's and hides the input
' controls. BeforePrint shows them again, and makeHeight then sizes the row into an upper and a
' lower band.
Partial Public Class arREQSQuotOrdrList
    Inherits DataDynamics.ActiveReports.ActiveReport

    Private Sub arREQSQuotOrdrList_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart

        Me.PageSettings.PaperKind = Printing.PaperKind.A4
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        ' Margins are given in centimetres and converted with CmToInch, because PageSettings works
        ' in inches.
        Me.PageSettings.Margins.Top = DataDynamics.ActiveReports.ActiveReport.CmToInch(1.5)
        Me.PageSettings.Margins.Left = DataDynamics.ActiveReports.ActiveReport.CmToInch(0.7)

        Me.PageSettings.Margins.Right = DataDynamics.ActiveReports.ActiveReport.CmToInch(0.5)
        Me.PageSettings.Margins.Bottom = DataDynamics.ActiveReports.ActiveReport.CmToInch(0.5)

        lblPrintDate.Text = "Date : " & DECODE_Date(Now, 6)

        Dim wHeader As String = ""

        ' LANG 1 selects Japanese titles. A tab index other than 1 or 2 leaves the header empty.
        If glbAppInfo.LANG = 1 Then
            Select Case frmMain_HQS.tabORDER.SelectedIndex
                Case 1 : wHeader = "部品発注 (見積)"
                Case 2 : wHeader = "部品発注 (受領)"
            End Select
        Else
            Select Case frmMain_HQS.tabORDER.SelectedIndex
                Case 1 : wHeader = "Parts Requisition (Quotation)"
                Case 2 : wHeader = "Parts Requisition (Order)"
            End Select
        End If
        lblHeader.Text = wHeader
        lblShipName.Text = makeShipTitle(1) '船名

        '会社
        lblCompany.Text = getCompanyNames()

        ' The document name is the application title plus the report header just set, so the two
        ' titles differ by tab and language.
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & lblHeader.Text
        lblLorrora.Text = glbAppInfo.TITLE_L2

        '定型文の取得

        Dim wUrgent As String
        Dim wRoutine As String

        ' Both label texts are captured before any reassignment, so the two labels can trade texts
        ' without one being overwritten first.
        wUrgent = optlUrgent.Text
        wRoutine = optlRoutine.Text


        txtCodeNo.Text = frmMain_HQS.cmbREQSCodeNo.Text
        txtREQSNo.Text = frmMain_HQS.txtREQSNo.Text

        txtOrderNo.Text = frmMain_HQS.txtOrderNo.Text


        txtRemark.Text = frmMain_HQS.txtREQSRemark.Text

        ' When the main form's routine option is checked, the two labels exchange their texts.
        ' Otherwise each label keeps its own text.
        If frmMain_HQS.optREQSRoutine.Checked = True Then
            optlRoutine.Text = wUrgent
            optlUrgent.Text = wRoutine
        Else
            optlRoutine.Text = wRoutine
            optlUrgent.Text = wUrgent
        End If

        chkDockUse.Checked = frmMain_HQS.chkREQSDockUse.Checked

        txtDELIVFrom.Text = frmMain_HQS.dtptREQSDelvDateFrom.Text
        txtDELIVTo.Text = frmMain_HQS.dtptREQSDelvDateTo.Text

        txtDelivPort.Text = frmMain_HQS.txtREQSDelivPort.Text

        txtMadeBy.Text = frmMain_HQS.txtlREQSMadeBy.Text
        txtMadeOn.Text = frmMain_HQS.txtlREQSMadeOn.Text
        txtAssessedBy.Text = frmMain_HQS.txtlREQSAssessBy.Text
        txtAssessedOn.Text = frmMain_HQS.txtlREQSAssessOn.Text

        'ﾚｰﾄ・単価の書式設定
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

        ' A False result cancels the report before any detail section is rendered.
        If MakeUnBoundData() = False Then
            Me.Cancel()
        End If

    End Sub

    ''' <summary>
    ''' Holds one grid row for the report. chk, ordr and tordr are sized in MakeUnBoundData and hold
    ''' the per-supplier check flag, unit price and amount in slots 0 to 9.
    ''' </summary>
    Private Structure S_AFLD
        Dim Comment As String
        Dim Equipment As String
        Dim Parts As String
        Dim Equipment_Name As String
        Dim Parts_Name As String
        Dim Parts_Code As String
        Dim Drawing_No As String
        Dim GenuineType As String
        Dim Assess As Long
        Dim Unit As String
        Dim chk() As Boolean
        Dim ordr() As Long
        Dim tordr() As Long
    End Structure

    ''' <summary>
    ''' Format has already hidden these controls for this row. Showing them again here means they
    ''' appear only once the section is actually printed, and then the bands are resized.
    ''' </summary>
    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint

        Me.txtComment.Visible = True
        Me.txtGenuineType.Visible = True
        For i As Integer = 1 To 10
            Me.Detail.Controls.Item("chk" & i.ToString).Visible = True
            Me.Detail.Controls.Item("txtOrdr" & i.ToString).Visible = True
            Me.Detail.Controls.Item("txtTORDR" & i.ToString).Visible = True
        Next i
        makeHeight()
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

        ' cEquip carries the previous row's equipment code across Format calls. A repeated code is
        ' drawn in gray, and a new code is stored and drawn in black.
        If cEquip = Me.txtEquipment.Text Then
            Me.txtEquipment.ForeColor = Color.Gray
            Me.txtEquipment_Name.ForeColor = Color.Gray
        Else
            cEquip = Me.txtEquipment.Text
            Me.txtEquipment.ForeColor = Color.Black
            Me.txtEquipment_Name.ForeColor = Color.Black
        End If

        '明細の最終行で見出しが表示されている場合に入力欄が無くなってしまう為非表示とする
        Me.txtComment.Visible = False
        Me.txtGenuineType.Visible = False
        For i As Integer = 1 To 10
            Me.Detail.Controls.Item("chk" & i.ToString).Visible = False
            Me.Detail.Controls.Item("txtOrdr" & i.ToString).Visible = False
            Me.Detail.Controls.Item("txtTORDR" & i.ToString).Visible = False
        Next i


    End Sub

    ''' <summary>
    ''' Reads the grid on the selected tab. Every row except the last is copied into arField, and
    ''' the last row is read separately as the totals row.
    ''' </summary>
    Private Function MakeUnBoundData() As Boolean

        Dim Grid As FarPoint.Win.Spread.FpSpread = Nothing
        Select Case frmMain_HQS.tabORDER.SelectedIndex
            Case 1 : Grid = frmMain_HQS.sprORDERQuotation
            Case 2 : Grid = frmMain_HQS.sprORDEROrder
        End Select

        Dim i As Long
        Dim I1 As Integer

        '初期化
        arFCnt = 0


        ' arField gets RowCount elements although only RowCount - 1 are filled, because the last
        ' grid row is not copied. arFCnt ends at RowCount - 1.
        ReDim arField(Grid.Sheets(0).RowCount - 1)

        With Grid
            For i = 0 To .Sheets(0).RowCount - 2
                arField(arFCnt).Comment = DECODE_Str(.Sheets(0).GetValue(i, 0))
                arField(arFCnt).Equipment = DECODE_Str(.Sheets(0).GetValue(i, 1))
                arField(arFCnt).Parts = DECODE_Str(.Sheets(0).GetValue(i, 2))
                arField(arFCnt).Equipment_Name = DECODE_Str(.Sheets(0).GetValue(i, 3))
                arField(arFCnt).Parts_Name = DECODE_Str(.Sheets(0).GetValue(i, 4))
                arField(arFCnt).Assess = .Sheets(0).GetValue(i, 5)
                ' Unit comes from column 31, past the supplier columns, while the other text
                ' fields come from columns 0 to 8.
                arField(arFCnt).Unit = DECODE_Str(.Sheets(0).GetValue(i, 31))
                arField(arFCnt).Parts_Code = DECODE_Str(.Sheets(0).GetValue(i, 7))
                arField(arFCnt).Drawing_No = DECODE_Str(.Sheets(0).GetValue(i, 8))
                arField(arFCnt).GenuineType = DECODE_Str(.Sheets(0).GetValue(i, 6))

                'ﾋﾞｭｰ情報の設定
                ReDim arField(arFCnt).chk(10)
                ReDim arField(arFCnt).ordr(10)
                ReDim arField(arFCnt).tordr(10)
                ' Supplier k uses check column 10 + 2(k-1) and amount column 11 + 2(k-1). For
                ' example, supplier 3 reads its check from column 14 and its amount from column
                ' 15.
                For I1 = 1 To 10
                    arField(arFCnt).chk(I1 - 1) = .Sheets(0).GetValue(i, (I1 - 1) * 2 + 10)
                    ' The unit price is the amount divided by the quantity in column 5, computed
                    ' only when the quantity is positive, so a zero or empty quantity leaves ordr
                    ' at 0. For example, an amount of 1200 with quantity 4 gives 300, and the
                    ' result is rounded to a Long.
                    If NULLToZERO(.Sheets(0).GetValue(i, 5)) > 0 Then
                        arField(arFCnt).ordr(I1 - 1) = .Sheets(0).GetValue(i, (I1 - 1) * 2 + 11) / .Sheets(0).GetValue(i, 5)
                    End If
                    arField(arFCnt).tordr(I1 - 1) = .Sheets(0).GetValue(i, (I1 - 1) * 2 + 11)

                Next I1

                'カウントアップ
                arFCnt += 1
            Next i

        End With

        '供給者名の設定
        With Grid
            ' Header row 0 of each amount column holds the supplier name. In header row 1, the
            ' check column holds the currency and the amount column holds the rate.
            Me.lblSupp1.Text = .Sheets(0).ColumnHeader.Cells(0, 11).Text
            Me.lblSupp2.Text = .Sheets(0).ColumnHeader.Cells(0, 13).Text
            Me.lblSupp3.Text = .Sheets(0).ColumnHeader.Cells(0, 15).Text
            Me.lblSupp4.Text = .Sheets(0).ColumnHeader.Cells(0, 17).Text
            Me.lblSupp5.Text = .Sheets(0).ColumnHeader.Cells(0, 19).Text
            Me.lblSupp6.Text = .Sheets(0).ColumnHeader.Cells(0, 21).Text
            Me.lblSupp7.Text = .Sheets(0).ColumnHeader.Cells(0, 23).Text
            Me.lblSupp8.Text = .Sheets(0).ColumnHeader.Cells(0, 25).Text
            Me.lblSupp9.Text = .Sheets(0).ColumnHeader.Cells(0, 27).Text
            Me.lblSupp10.Text = .Sheets(0).ColumnHeader.Cells(0, 29).Text
            Me.lblCurr1.Text = .Sheets(0).ColumnHeader.Cells(1, 10).Value
            Me.lblCurr2.Text = .Sheets(0).ColumnHeader.Cells(1, 12).Value
            Me.lblCurr3.Text = .Sheets(0).ColumnHeader.Cells(1, 14).Value
            Me.lblCurr4.Text = .Sheets(0).ColumnHeader.Cells(1, 16).Value
            Me.lblCurr5.Text = .Sheets(0).ColumnHeader.Cells(1, 18).Value
            Me.lblCurr6.Text = .Sheets(0).ColumnHeader.Cells(1, 20).Value
            Me.lblCurr7.Text = .Sheets(0).ColumnHeader.Cells(1, 22).Value
            Me.lblCurr8.Text = .Sheets(0).ColumnHeader.Cells(1, 24).Value
            Me.lblCurr9.Text = .Sheets(0).ColumnHeader.Cells(1, 26).Value
            Me.lblCurr10.Text = .Sheets(0).ColumnHeader.Cells(1, 28).Value

            Me.lblRate1.Text = .Sheets(0).ColumnHeader.Cells(1, 11).Text
            Me.lblRate2.Text = .Sheets(0).ColumnHeader.Cells(1, 13).Text
            Me.lblRate3.Text = .Sheets(0).ColumnHeader.Cells(1, 15).Text
            Me.lblRate4.Text = .Sheets(0).ColumnHeader.Cells(1, 17).Text
            Me.lblRate5.Text = .Sheets(0).ColumnHeader.Cells(1, 19).Text
            Me.lblRate6.Text = .Sheets(0).ColumnHeader.Cells(1, 21).Text
            Me.lblRate7.Text = .Sheets(0).ColumnHeader.Cells(1, 23).Text
            Me.lblRate8.Text = .Sheets(0).ColumnHeader.Cells(1, 25).Text
            Me.lblRate9.Text = .Sheets(0).ColumnHeader.Cells(1, 27).Text
            Me.lblRate10.Text = .Sheets(0).ColumnHeader.Cells(1, 29).Text
        End With

        '合計金額の計算(MUCHと合わせる)
        Dim OutputFormat As String = chgCurrencyFmtStr(GetCurrencyFmt)
        Me.lblTotalT.Text = "Total Price (" & GetCurrencyCode() & ") :"

        With Grid
            ' Totals come from the grid's last row, in the even columns 10 to 28, one per
            ' supplier.
            Me.lblTPrice1.Text = Format(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 10), OutputFormat)
            Me.lblTPrice2.Text = Format(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 12), OutputFormat)
            Me.lblTPrice3.Text = Format(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 14), OutputFormat)
            Me.lblTPrice4.Text = Format(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 16), OutputFormat)
            Me.lblTPrice5.Text = Format(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 18), OutputFormat)
            Me.lblTPrice6.Text = Format(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 20), OutputFormat)
            Me.lblTPrice7.Text = Format(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 22), OutputFormat)
            Me.lblTPrice8.Text = Format(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 24), OutputFormat)
            Me.lblTPrice9.Text = Format(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 26), OutputFormat)
            Me.lblTPrice10.Text = Format(.Sheets(0).GetValue(.Sheets(0).RowCount - 1, 28), OutputFormat)
        End With

        Grid = Nothing
        Return True

    End Function

    ''' <summary>
    ''' Splits the detail height between an upper band (equipment, assessment, check, unit price)
    ''' and a lower band (parts, unit, drawing, amount). Comment and genuine type span the full
    ''' height.
    ''' </summary>
    Private Sub makeHeight()
        ' wH1 becomes the taller of the two upper-band reference boxes, and wH2 the tallest of the
        ' three lower-band boxes.
        wH1 = txtEquipment_Name.Height
        If wH1 < txtParts_Code.Height Then wH1 = txtParts_Code.Height
        wH2 = txtParts_Name.Height
        If wH2 < txtUnit.Height Then wH2 = txtUnit.Height
        If wH2 < txtDrawing_No.Height Then wH2 = txtDrawing_No.Height
        wH = Detail.Height
        ' Bands are stretched only when together they are shorter than the section. With wH = 0.6
        ' and equal bands of 0.2, each becomes 0.3. With wH1 = 0.2 and wH2 = 0.25, the larger band
        ' stays and wH1 becomes 0.35. When the bands already fill wH or more, both keep their
        ' heights.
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
        ' wH4 keeps the final upper-band height as the Top of every lower-band control, so the
        ' lower band starts directly under the upper one.
        Dim wH4 As Single = wH1
        Me.txtComment.Height = wH
        Me.txtGenuineType.Height = wH
        For i As Integer = 1 To 10
            Me.Detail.Controls.Item("chk" & i.ToString).Height = wH1
            Me.Detail.Controls.Item("txtOrdr" & i.ToString).Height = wH1
            Me.Detail.Controls.Item("txtTORDR" & i.ToString).Top = wH4
            Me.Detail.Controls.Item("txtTORDR" & i.ToString).Height = wH2
        Next i


        Me.txtEquipment.Height = wH1
        Me.txtEquipment_Name.Height = wH1
        Me.txtAssess.Height = wH1
        Me.txtParts_Code.Height = wH1
        ' Lower-band parts fields are moved down to wH4 before being resized, matching the amount
        ' boxes positioned in the loop above.
        Me.txtParts.Top = wH4
        Me.txtParts_Name.Top = wH4
        Me.txtUnit.Top = wH4
        Me.txtDrawing_No.Top = wH4
        Me.txtParts.Height = wH2
        Me.txtParts_Name.Height = wH2
        Me.txtUnit.Height = wH2
        Me.txtDrawing_No.Height = wH2

    End Sub

End Class
