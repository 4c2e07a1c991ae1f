' Prints a landscape A4 list of suppliers, with one row per row of the first sheet of the supplier
' spreadsheet on the main form. ReportStart sets up the page and the header, then calls
' MakeUnBoundData to copy the sheet rows into the arField array; if that fails, the report is
' cancelled. DataInitialize registers unbound fields. FetchData then fills those fields from
' arField one row per call and advances cDataCnt until arFCnt rows have been served. PageStart
' numbers the pages, and Detail_BeforePrint gives every cell in a row the same height.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports DataDynamics.ActiveReports.Toc
Imports DataDynamics.ActiveReports.Extensibility.Data
Imports FarPoint.Win.Spread
Public Class arMasterSupplier
    ''' <summary>
    ''' cDataCnt is the index of the next arField row that FetchData hands out, and cPage counts the
    ''' pages started so far.
    ''' </summary>
    Private cDataCnt As Integer = 0
    Private cPage As Integer = 0
    Private cEquip As String = ""
    ''' <summary>
    ''' One printed row, filled by MakeUnBoundData from sheet columns 0 to 6 in this order.
    ''' </summary>
    Private Structure S_AFLD
        Dim Code As String      '業者コード
        Dim Name As String      '業者名称
        Dim PIC As String       '担当者
        Dim Email As String     'メール
        Dim TEL As String       '電話番号
        Dim FAX As String       'ファックス
        Dim ADDR As String      '住所
    End Structure
    ''' <summary>
    ''' Number of filled arField entries; FetchData stops here rather than at the array length.
    ''' </summary>
    Private arFCnt As Long
    Private arField() As S_AFLD
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        '日本語対応
        If (glbAppInfo.LANG = 1) Then
            setJText(lblICode, "業者コード")
            setJText(lblName, "業者名称")
            setJText(lblPIC, "担当者")
            setJText(lblEmail, "メール")
            setJText(lblTEL, "電話番号")
            setJText(lblFAX, "ファックス")
            setJText(lblADDR, "住所")
        End If

    End Sub

    Private Sub arMasterSupplier_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize
        'データバインドと関係なくデータを練り込む場合はフィールドを追加
        Me.Fields.Add("Code")
        Me.Fields.Add("Name")
        Me.Fields.Add("PIC")
        Me.Fields.Add("EMAIL")
        Me.Fields.Add("TEL")
        Me.Fields.Add("FAX")
        Me.Fields.Add("ADDR")

    End Sub


    Private Sub arMasterSupplier_FetchData(sender As Object, eArgs As ActiveReport.FetchEventArgs) Handles Me.FetchData
        ' With arFCnt = 3, the calls at cDataCnt 0, 1 and 2 each print a row; the fourth call sets
        ' EOF and ends the detail section.
        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
            Exit Sub
        End If
        Me.Fields("Code").Value = arField(cDataCnt).Code
        Me.Fields("Name").Value = arField(cDataCnt).Name
        Me.Fields("PIC").Value = arField(cDataCnt).PIC
        Me.Fields("EMAIL").Value = arField(cDataCnt).Email
        Me.Fields("TEL").Value = arField(cDataCnt).TEL
        Me.Fields("FAX").Value = arField(cDataCnt).FAX
        Me.Fields("ADDR").Value = arField(cDataCnt).ADDR
        cDataCnt += 1
        eArgs.EOF = False
    End Sub


    Private Sub arMasterSupplier_PageStart(sender As Object, e As EventArgs) Handles Me.PageStart
        ' Incremented before the label is set, so the first page shows 1.
        cPage += 1
        Me.lblPAGE.Text = cPage.ToString

    End Sub

    Private Sub arMasterSupplier_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        'ページ設定
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.PageSettings.Orientation = PageOrientation.Landscape
        ' Margins are given in centimetres and converted to inches for PageSettings.
        Me.PageSettings.Margins.Top = ActiveReport.CmToInch(1.5)
        Me.PageSettings.Margins.Left = ActiveReport.CmToInch(0.7)
        Me.PageSettings.Margins.Right = ActiveReport.CmToInch(0.5)
        Me.PageSettings.Margins.Bottom = ActiveReport.CmToInch(0.5)
        'ヘッダー部データセット
        If (glbAppInfo.LANG = 1) Then
            Me.lblPrintDate.Text = "日付 : " & DECODE_Date(Now(), 6)
            setJText(Me.lblHeader, "仕入先業者リスト")
        Else
            Me.lblPrintDate.Text = "Date : " & DECODE_Date(Now(), 6)
            Me.lblHeader.Text = "Suppliers List"
        End If
        Me.lblShipName.Text = makeShipTitle(1)
        Me.lblCompany.Text = getCompanyNames()

        'document名
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & lblHeader.Text
        lblLorrora.Text = glbAppInfo.TITLE_L2

        '***********************
        '  未連結データの作成
        '***********************
        If MakeUnBoundData() = False Then
            Me.Cancel()
        End If

    End Sub

    Private Sub Detail_BeforePrint(sender As Object, e As EventArgs) Handles Detail.BeforePrint
        ' Takes the tallest of the seven boxes and the section height, then applies it to all of
        ' them, so a wrapped address of 0.6 beside 0.2-high cells prints the whole row at 0.6 and
        ' the cell borders line up.
        Dim h As Single

        h = txtCode.Height
        If (h < txtName.Height) Then
            h = txtName.Height
        End If
        If (h < txtPIC.Height) Then
            h = txtPIC.Height
        End If
        If (h < txtEmail.Height) Then
            h = txtEmail.Height
        End If
        If (h < txtTEL.Height) Then
            h = txtTEL.Height
        End If
        If (h < txtFAX.Height) Then
            h = txtFAX.Height
        End If
        If (h < txtADDR.Height) Then
            h = txtADDR.Height
        End If
        If (h < Detail.Height) Then
            h = Detail.Height
        End If
        txtCode.Height = h
        txtName.Height = h
        txtPIC.Height = h
        txtEmail.Height = h
        txtTEL.Height = h
        txtFAX.Height = h
        txtADDR.Height = h
    End Sub

    Private Function MakeUnBoundData() As Boolean
        Dim sNo As Long
        Dim sheet As SheetView = Nothing

        ' The count is reset first, so SYSMODE 0 returns False with zero rows, which cancels the
        ' report.
        arFCnt = 0
        If (glbAppInfo.SYSMODE = 0) Then
            Return False
        End If
        '**********************************************
        ' データの設定
        '**********************************************
        sheet = frmMain_HQS.sprMasterSupplier.Sheets(0)
        ' The array holds RowCount + 1 entries, but only the first arFCnt are used; with an empty
        ' sheet the loop never runs and the first FetchData call sets EOF.
        ReDim arField(sheet.RowCount)
        For sNo = 0 To sheet.RowCount - 1
            ' The code is copied as it stands, while the other columns pass through DECODE_Str.
            arField(arFCnt).Code = sheet.GetValue(sNo, 0)
            arField(arFCnt).Name = DECODE_Str(sheet.GetValue(sNo, 1))
            arField(arFCnt).PIC = DECODE_Str(sheet.GetValue(sNo, 2))
            arField(arFCnt).Email = DECODE_Str(sheet.GetValue(sNo, 3))
            arField(arFCnt).TEL = DECODE_Str(sheet.GetValue(sNo, 4))
            arField(arFCnt).FAX = DECODE_Str(sheet.GetValue(sNo, 5))
            arField(arFCnt).ADDR = DECODE_Str(sheet.GetValue(sNo, 6))
            arFCnt += 1
        Next
        sheet = Nothing

        Return True
    End Function

End Class
