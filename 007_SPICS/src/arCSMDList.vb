''' <summary>
''' An unbound report that prints a list of consumption records from a spreadsheet grid on an A4
''' portrait page. ReportStart sets up the page and headings, then calls MakeUnBoundData to copy the
''' grid rows of frmCSMDList into the arField buffer. FetchData then hands one buffered row per call
''' to the fields declared in DataInitialize, using cDataCnt as the cursor, until it reaches the
''' arFCnt row count. PageStart numbers the pages, and Detail_BeforePrint gives every cell in a row
''' the same height.
''' </summary>
Public Class arCSMDList

    Private cDataCnt As Integer = 0
    Private cPage As Integer = 0
    Private cEquip As String = ""
    Private arFCnt As Long
    Private arField() As S_AFLD

    Private Structure S_AFLD
        Dim CSMDDate As String
        Dim MeintCode As String
        Dim MaintItem As String
        Dim MadeOn As String
        Dim Status As Boolean
        Dim TotalData As Long
    End Structure

    Public Sub New()
        MyBase.New()
        '
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        '
        InitializeComponent()
        '
        '日本語対応
        If glbAppInfo.LANG = eLANG.JP Then
            ' Japanese captions replace the designer text only when the application language is
            ' JP; otherwise the labels keep their designer captions.
            Call setJText(lblCSMDDate, "消費日", True, 0)
            Call setJText(lblMainte, "保守情報", True, 0)
            Call setJText(lblCode, "保守コード", True, 0)
            Call setJText(lblItem, "保守作業", True, 0)
            Call setJText(lblMadeOn, "作成日", True, 0)
            Call setJText(lblMadeOnDate, "日付", True, 0)
            Call setJText(Label3, "ステータス", True, 0)
            Call setJText(lblTotalData, "合計データ", True, 0)
        End If

    End Sub

    Private Sub arCSMDList_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize
        '
        '   ReportFieldを定義する
        '
        Me.Fields.Add("CSMD_Date")
        ' These field names are the keys FetchData writes to, so renaming one here means changing
        ' it there too.
        Me.Fields.Add("Maint_Code")
        Me.Fields.Add("Maint_Item")
        Me.Fields.Add("MadeOn")
        Me.Fields.Add("Status")
        Me.Fields.Add("TotalData")
    End Sub

    Private Sub arCSMDList_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        ' If arFCnt is zero, the first fetch ends the report at once with no detail rows.
        If cDataCnt >= arFCnt Then eArgs.EOF = True : Exit Sub

        Me.Fields("CSMD_Date").Value = arField(cDataCnt).CSMDDate
        Me.Fields("Maint_Code").Value = arField(cDataCnt).MeintCode
        Me.Fields("Maint_Item").Value = arField(cDataCnt).MaintItem
        Me.Fields("MadeOn").Value = arField(cDataCnt).MadeOn
        Me.Fields("Status").Value = arField(cDataCnt).Status
        Me.Fields("TotalData").Value = arField(cDataCnt).TotalData

        ' Advances the cursor so the next FetchData call reads the next buffered row.
        cDataCnt += 1
        eArgs.EOF = False

    End Sub

    Private Sub arCSMDList_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart

        ' The counter starts at 0 and is raised before it is shown, so the first page prints 1.
        cPage += 1

        lblPAGE.Text = cPage.ToString

    End Sub

    Private Sub arCSMDList_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart

        '-- 用紙設定
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
        Me.PageSettings.Margins.Top = DataDynamics.ActiveReports.ActiveReport.CmToInch(0.5)
        Me.PageSettings.Margins.Left = DataDynamics.ActiveReports.ActiveReport.CmToInch(1.0)
        Me.PageSettings.Margins.Right = DataDynamics.ActiveReports.ActiveReport.CmToInch(0.1)
        Me.PageSettings.Margins.Bottom = DataDynamics.ActiveReports.ActiveReport.CmToInch(0.5)

        lblPrintDate.Text = "Date : " & DECODE_Date(Now, DTFORMAT.YYYY_MM_DD3)
        If glbAppInfo.LANG = eLANG.JP Then
            lblPrintDate.Text = "日付 : " & DECODE_Date(Now, DTFORMAT.YYYY_MM_DD3)
            Call setJText(lblHeader, "消費リスト", True, 0)
        Else
            lblPrintDate.Text = "Date : " & DECODE_Date(Now, DTFORMAT.YYYY_MM_DD3)
            lblHeader.Text = "Consumed List"
        End If
        lblShipName.Text = makeShipTitle(1)
        lblCompany.Text = getCompanyNames()

        ' The document name joins the application title with the header text chosen just above, so
        ' it follows the language setting.
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & lblHeader.Text
        lblAdmax.Text = glbAppInfo.TITLE_L2

        ' A False result cancels the report before any data is fetched.
        If MakeUnBoundData() = False Then Me.Cancel()

    End Sub

    Private Sub Detail_BeforePrint(sender As Object, e As EventArgs) Handles Detail.BeforePrint

        ' Takes the tallest of the code box, the item box and the section, for example 0.2, 0.5
        ' and 0.3 give 0.5. All six boxes get that height, so the cell borders of a row line up.
        Dim cHeigth As Single = txtMaintCode.Height
        If cHeigth < txtMaintItem.Height Then cHeigth = txtMaintItem.Height
        If cHeigth < Detail.Height Then cHeigth = Detail.Height
        txtCSMDdate.Height = cHeigth
        txtMaintCode.Height = cHeigth
        txtMaintItem.Height = cHeigth
        txtMadeOn.Height = cHeigth
        chkStatus.Height = cHeigth
        txtTotalData.Height = cHeigth

    End Sub

    Private Function MakeUnBoundData() As Boolean

        Dim spObj As FarPoint.Win.Spread.SheetView = Nothing
        Dim iRow As Long

        If glbAppInfo.SYSMODE = SystemMode.SP Then
            spObj = frmCSMDList.sprCSMDList.Sheets(0)
        End If
        ' The count is reset before the early exit so FetchData sees zero rows when no grid is
        ' used.
        arFCnt = 0
        ' Leaving here returns the default False, so ReportStart cancels.
        If spObj Is Nothing Then Exit Function

        With spObj
            ' ReDim to RowCount makes RowCount+1 slots, and arFCnt counts only the filled ones. An
            ' empty sheet gives one unused slot and a True result.
            ReDim arField(.RowCount)
            For iRow = 0 To .RowCount - 1
                arField(arFCnt).CSMDDate = DECODE_Str(.GetValue(iRow, 0))
                arField(arFCnt).MeintCode = DECODE_Str(.GetValue(iRow, 1))
                arField(arFCnt).MaintItem = DECODE_Str(.GetValue(iRow, 2))
                arField(arFCnt).MadeOn = DECODE_Str(.GetValue(iRow, 3))
                ' Status is taken raw, unlike the text columns, which go through DECODE_Str.
                arField(arFCnt).Status = .GetValue(iRow, 4)
                ' NULLToZERO is applied to the TotalData value taken from column 5.
                arField(arFCnt).TotalData = NULLToZERO(.GetValue(iRow, 5))
                arFCnt += 1
            Next
        End With

        MakeUnBoundData = True

    End Function

End Class
