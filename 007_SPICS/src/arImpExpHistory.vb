''' <summary>
''' Builds an ActiveReports report listing import and export history rows, taken from the history
''' sheet on the main form. At ReportStart the page is set up, the header labels are filled, and
''' MakeUnBoundData copies each sheet row into the arField array, with dates formatted by
''' DECODE_Date; if that returns False, the report is cancelled. DataInitialize declares seven
''' fields. FetchData then supplies one array entry per call, advancing cDataCnt until it reaches
''' arFCnt and signalling EOF. cPage counts pages for the page header label.
''' </summary>
Public Class arImpExpHistory
#Region ""
    ''' <summary>
    ''' Read cursor into arField for FetchData. It starts at zero and is not reset anywhere in this
    ''' class.
    ''' </summary>
    Private cDataCnt As Integer = 0
    Private cPage As Integer = 0
    Private cEquip As String = ""
    ''' <summary>
    ''' Number of filled entries in arField, set by MakeUnBoundData; FetchData stops when cDataCnt
    ''' reaches it.
    ''' </summary>
    Private arFCnt As Long
    ''' <summary>
    ''' ReDim to RowCount creates RowCount+1 elements, so the last slot stays empty; arFCnt, not the
    ''' array length, limits what FetchData reads.
    ''' </summary>
    Private arField() As S_AFLD

    Private Structure S_AFLD
        Public ImpDate As String
        Public ExpDate As String
        Public REQSFrom As String
        Public REQSTo As String
        Public DELIVFrom As String
        Public DELIVTo As String
        Public Master As Boolean
    End Structure
#End Region
#Region "ActiveReportsイベント制御"
    Public Sub New()
        InitializeComponent()
        '↓↓↓ 2014/07/04 日本語化対応
        If glbAppInfo.LANG = 1 Then
            setJText(lblDate, "データ入出力日", True, 0)
            setJText(lblImp, "インポート", True, 0)
            setJText(lblExp, "エクスポート", True, 0)
            setJText(lblREQSData, "要求データ期間", True, 0)
            setJText(lblREQSFrom, "開始日", True, 0)
            setJText(lblREQSTo, "終了日", True, 0)
            setJText(lblDelivery, "受領データ期間", True, 0)
            setJText(lblDELIVFrom, "開始日", True, 0)
            setJText(lblDELIVTo, "終了日", True, 0)
            setJText(lblMaster, "マスター" & vbNewLine & "データ", True, 0)

        End If
        '↑↑↑ 2014/07/04
    End Sub

    ''' <summary>
    ''' データ初期化時のイベントルーチン
    ''' </summary>
    Private Sub arImpExpHistory_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        ' These names must match the ones FetchData writes to, or the field lookups there find
        ' nothing.
        With Me
            .Fields.Add("IMPORT_DATE")
            .Fields.Add("EXPORT_DATE")
            .Fields.Add("REQS_FROM")
            .Fields.Add("REQS_TO")
            .Fields.Add("DELIV_FROM")
            .Fields.Add("DELIV_TO")
            .Fields.Add("MASTER_DATA")
        End With
    End Sub

    ''' <summary>
    ''' データ取得時のイベントルーチン
    ''' </summary>
    Private Sub arImpExpHistory_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        ' With 3 sheet rows, arFCnt is 3: calls with cDataCnt 0, 1 and 2 emit rows, and the fourth
        ' call sets EOF. With no rows, the first call ends the detail section.
        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
            Return
        End If

        Me.Fields("IMPORT_DATE").Value = arField(cDataCnt).ImpDate
        Me.Fields("EXPORT_DATE").Value = arField(cDataCnt).ExpDate
        Me.Fields("REQS_FROM").Value = arField(cDataCnt).REQSFrom
        Me.Fields("REQS_TO").Value = arField(cDataCnt).REQSTo
        Me.Fields("DELIV_FROM").Value = arField(cDataCnt).DELIVFrom
        Me.Fields("DELIV_TO").Value = arField(cDataCnt).DELIVTo
        Me.Fields("MASTER_DATA").Value = arField(cDataCnt).Master
        cDataCnt += 1
        eArgs.EOF = False
    End Sub

    ''' <summary>
    ''' PAGEヘッダー実行時のイベントルーチン
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub arImpExpHistory_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart
        ' The counter is incremented before it is shown, so the first page displays 1.
        cPage += 1
        lblPAGE.Text = cPage.ToString
    End Sub

    ''' <summary>
    ''' レポート開始時のイベントルーチン
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub arImpExpHistory_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        With Me.PageSettings

            'ページサイズ、余白セット('In'を'cm'に変換して設定)
            .PaperKind = System.Drawing.Printing.PaperKind.A4
            .Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
            .Margins.Top = CmToInch(0.5)
            .Margins.Left = CmToInch(1.0)
            .Margins.Right = CmToInch(0.1)
            .Margins.Bottom = CmToInch(0.5)
        End With


        '↓↓↓ 2014/07/04 日本語化対応
        If glbAppInfo.LANG = 1 Then
            lblPrintDate.Text = "日付 : " & DECODE_Date(Now, 6)
            setJText(lblHeader, "インポートとエクスポートの履歴", True, 0)
        Else
            lblPrintDate.Text = "Date : " & DECODE_Date(Now(), 6)
            lblHeader.Text = "Import & Export History"
        End If
        '↑↑↑ 2014/07/04

        lblShipName.Text = makeShipTitle(1)
        lblCompany.Text = getCompanyNames()
        ' This reads lblHeader after the language branch has set it, so the document name follows
        ' the chosen language.
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & lblHeader.Text
        lblLorrora.Text = glbAppInfo.TITLE_L2

        'ノーマルデータの作成
        If MakeUnBoundData() = False Then
            Me.Cancel()
        End If

    End Sub
#End Region
#Region "レポート作成処理"
    'Execute UNBOUND TYPE
    Private Function MakeUnBoundData() As Boolean
        Dim objSht As FarPoint.Win.Spread.SheetView = Nothing
        ' SYSMODE selects which main form's sprIMPEXPH supplies the data; in both cases sheet 0 is
        ' read.
        If glbAppInfo.SYSMODE = SystemMode.SP Then
            'SBSの場合
            objSht = frmMain_DALTETEC.sprIMPEXPH.Sheets(0)
        Else
            objSht = frmMain_HQS.sprIMPEXPH.Sheets(0)
        End If

        arFCnt = 0

        With objSht
            ReDim arField(.RowCount)
            Dim rCnt As Long
            For rCnt = 0 To .RowCount - 1
                arField(arFCnt).ImpDate = DECODE_Date(.GetValue(rCnt, IMEXPH_COL.IMP_DATE), 6)
                arField(arFCnt).ExpDate = DECODE_Date(.GetValue(rCnt, IMEXPH_COL.EXP_DATE), 6)
                arField(arFCnt).REQSFrom = DECODE_Date(.GetValue(rCnt, IMEXPH_COL.REQS_FROM), 6)
                arField(arFCnt).REQSTo = DECODE_Date(.GetValue(rCnt, IMEXPH_COL.REQS_TO), 6)
                arField(arFCnt).DELIVFrom = DECODE_Date(.GetValue(rCnt, IMEXPH_COL.DELIV_FROM), 6)
                arField(arFCnt).DELIVTo = DECODE_Date(.GetValue(rCnt, IMEXPH_COL.DELIV_TO), 6)
                ' An empty cell (Nothing) converts to False, while text that is not a Boolean
                ' value makes CBool throw.
                arField(arFCnt).Master = CBool(.GetValue(rCnt, IMEXPH_COL.MASTER_DATA))
                arFCnt += 1
            Next
        End With
        Return True
    End Function
#End Region


End Class
