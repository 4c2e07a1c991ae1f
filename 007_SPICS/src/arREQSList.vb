' Builds a printable A4 portrait order list from the rows shown in the first sheet of the order
' list form's spread grid. When the report starts it sets up the page and header, then copies
' every grid row into arField, and it cancels the report if no row was copied. The report engine
' then registers field names in DataInitialize and pulls one record per FetchData call, walking
' arField with cDataCnt until it reaches arFCnt. PageStart numbers the pages, and
' Detail_BeforePrint gives every detail control the same height.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Public Class arREQSList
    ' レポート用項目設定
    Private Structure S_AFLD
        Dim REQSNo As String
        Dim DELIVFrom As String
        Dim DELIVTo As String
        Dim DELIVPort As String
        Dim MadeOn As String
        Dim Status As Boolean
        Dim ByHQS As Boolean
        Dim TotalData As Long
    End Structure

    ''' <summary>
    ''' Index of the next arField entry that FetchData hands to the report.
    ''' </summary>
    Private cDataCnt As Integer = 0     ' 現在データカウント
    Private cPage As Integer = 0        ' 現在ページ数

    Private cEquip As String = ""     ' 現在装置名称(アセンブリ情報を保持)

    ''' <summary>
    ''' Number of filled arField entries, set by MakeUnBoundData; FetchData stops once cDataCnt
    ''' reaches it.
    ''' </summary>
    Private arFCnt As Long  ' Fixed Report の数

    Private arField() As S_AFLD

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Only when LANG is 1 are the captions replaced with Japanese text; any other value keeps
        ' the captions set in InitializeComponent.
        If glbAppInfo.LANG = 1 Then '日本語
            setJText(lblCSMDDate, "発注番号", True, 0)

            setJText(lblDELIVDate, "受領期間 : ", True, 0)
            setJText(lblDELIVFRom, "開始日", True, 0)
            setJText(lblDELIVTo, "終了日", True, 0)
            setJText(lblPort, "受領港", True, 0)
            setJText(lblMadeOn, "作成日", True, 0)
            setJText(lblMadeOnDate, "日付", True, 0)
            setJText(Label3, "ｽﾃｰﾀｽ", True, 0)

            setJText(lblByHQS, "本社" & vbCrLf & "査定", True, 0)

            setJText(lblTotalData, "合計発注数", True, 0)
        End If
    End Sub

    ''' <summary>
    ''' These names must match the keys that FetchData writes to, or its field lookups will fail.
    ''' </summary>
    Private Sub arREQSList_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        ' フィールドの初期化
        Me.Fields.Add("REQS_No")
        Me.Fields.Add("DELIV_From")
        Me.Fields.Add("DELIV_To")
        Me.Fields.Add("DELIV_Port")
        Me.Fields.Add("MadeOn")
        Me.Fields.Add("Status")
        Me.Fields.Add("ByHQS")
        Me.Fields.Add("TotalData")
    End Sub

    Private Sub arREQSList_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        ' レポート明細出力終了確認
        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
            Exit Sub
        End If

        ' フィールドに値をセット
        Me.Fields("REQS_No").Value = arField(cDataCnt).REQSNo

        Me.Fields("DELIV_From").Value = arField(cDataCnt).DELIVFrom

        Me.Fields("DELIV_To").Value = arField(cDataCnt).DELIVTo
        Me.Fields("DELIV_Port").Value = arField(cDataCnt).DELIVPort

        Me.Fields("MadeOn").Value = arField(cDataCnt).MadeOn
        Me.Fields("Status").Value = arField(cDataCnt).Status
        Me.Fields("ByHQS").Value = arField(cDataCnt).ByHQS
        Me.Fields("TotalData").Value = arField(cDataCnt).TotalData
        ' 次明細要求データ制御
        cDataCnt += 1
        eArgs.EOF = False
    End Sub

    Private Sub arREQSList_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart
        ' ページ数カウント
        cPage += 1
        ' Each page start adds one, so the label shows a running page number.
        Me.lblPAGE.Text = cPage.ToString()
    End Sub

    ' レポート開始時初期処理
    Private Sub arREQSList_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ReportStart
        ' 用紙設定(A4縦)
        Me.PageSettings.PaperKind = Drawing.Printing.PaperKind.A4
        Me.PageSettings.Orientation = PageOrientation.Portrait
        Me.PageSettings.Margins.Top = ActiveReport.CmToInch(0.5)
        Me.PageSettings.Margins.Left = ActiveReport.CmToInch(1.0)
        Me.PageSettings.Margins.Right = ActiveReport.CmToInch(0.1)
        Me.PageSettings.Margins.Bottom = ActiveReport.CmToInch(0.5)

        ' ヘッダー
        If glbAppInfo.LANG = 1 Then
            ' 印刷年月日
            Me.lblPrintDate.Text = "日付 : " & DECODE_Date(Now, 6)

            ' 見出し設定
            setJText(Me.lblHeader, "発注リスト", True, 0)
        Else
            ' 印刷年月日
            Me.lblPrintDate.Text = "Date : " & DECODE_Date(Now, 6)

            ' 見出し設定
            Me.lblHeader.Text = "Order List"

        End If

        ' 船名行
        Me.lblShipName.Text = makeShipTitle(1)

        '会社名行
        Me.lblCompany.Text = getCompanyNames()

        ' ドキュメント名(ファイル出力時)
        Me.Document.Name = glbAppInfo.TITLE_L2 + " " + Me.lblHeader.Text

        ' ADmax名表記
        Me.lblLorrora.Text = glbAppInfo.TITLE_L2

        ' 発注データ取得
        If MakeUnBoundData() = False Then
            ' データなし
            Me.Cancel()
        End If
    End Sub

    ' 項目印刷時→項目高さ設定処理
    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint
        ' The height ends up as the larger of txtREQNo's height and the Detail section's height;
        ' for example, 0.2 in against a 0.25 in section gives 0.25 in for every control below.
        Dim cHeight As Single = Me.txtREQNo.Height

        ' 各項目の内最大のものに高さをセット
        If cHeight < Me.txtREQNo.Height Then
            cHeight = Me.txtREQNo.Height
        End If

        ' デフォルトの高さとの比較
        If cHeight < Me.Detail.Height Then
            cHeight = Me.Detail.Height
        End If

        ' 全セクションの高さを統一
        Me.txtREQNo.Height = cHeight
        Me.txtDELIVFrom.Height = cHeight
        Me.txtDElIVTo.Height = cHeight

        Me.txtDELIVPort.Height = cHeight
        Me.txtMadeOn.Height = cHeight
        Me.chkStatus.Height = cHeight
        Me.chkByHQS.Height = cHeight
        Me.txtTotalData.Height = cHeight
    End Sub

    Private Function MakeUnBoundData() As Boolean
        ' レポート用データの取得
        Dim sheet As FarPoint.Win.Spread.SheetView = frmREQSList.sprREQSList.Sheets(0)

        arFCnt = 0  ' レポートデータ数初期化

        With sheet
            ' ReDim takes an upper bound, so this allocates RowCount + 1 entries, and only the
            ' first arFCnt of them are filled and read.
            ReDim arField(.RowCount)

            For row As Long = 0 To .RowCount - 1
                ' 項目取得
                arField(arFCnt).REQSNo = DECODE_Str(.GetValue(row, 0))

                arField(arFCnt).DELIVFrom = DECODE_Str(.GetValue(row, 1))
                arField(arFCnt).DELIVTo = DECODE_Str(.GetValue(row, 2))

                arField(arFCnt).DELIVPort = DECODE_Str(.GetValue(row, 3))

                arField(arFCnt).MadeOn = DECODE_Str(.GetValue(row, 4))
                ' The status and head-office cells are stored as Boolean through implicit
                ' conversion of the cell value.
                arField(arFCnt).Status = .GetValue(row, 5)
                arField(arFCnt).ByHQS = .GetValue(row, 6)
                ' Columns 7 to 9 are not read, and the total comes from column 10 with NULLToZERO
                ' applied.
                arField(arFCnt).TotalData = NULLToZERO(.GetValue(row, 10))

                arFCnt += 1  ' 取得レポートカウント
            Next
        End With

        ' False makes ReportStart cancel the report, which happens when the grid has no rows.
        Return arFCnt > 0
    End Function
End Class
