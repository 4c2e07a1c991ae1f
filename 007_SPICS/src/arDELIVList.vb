''' <summary>
''' Prints the delivered list by copying each row of the first sheet of the grid on frmDELIVList
''' into a private array and handing the rows to ActiveReports one at a time. ReportStart sets up an
''' A4 portrait page and header texts, then calls MakeUnBoundData to fill arField and arFCnt before
''' any row is fetched. FetchData then moves cDataCnt from zero up to arFCnt and sets EOF when the
''' rows run out. PageStart numbers the pages, and Detail_BeforePrint gives every cell in a row the
''' same height.
''' </summary>
Public Class arDELIVList
    ''' <summary>
    ''' Index of the next arField row that FetchData hands out, so rows print in grid order.
    ''' </summary>
    Dim cDataCnt As Int32 = 0
    Dim cPage As Int32 = 0
    Dim cEquip As String = ""

    ' 明細行フィールド情報
    Private Structure S_AFLD
        Dim DELIVDate As String     '受領日
        Dim DELIVPort As String     '受領港
        Dim REQSNo As String        '要求番号
        Dim MadeOn As String        '作成日
        Dim Status As Boolean       'ステータス
        Dim TotalData As String     '受領数
    End Structure

    Dim arFCnt As Int64
    Dim arField() As S_AFLD

    Public Sub New()
        InitializeComponent()
        ' Only when LANG is 1 are the column captions replaced with Japanese text; otherwise the
        ' designer captions stay.
        If glbAppInfo.LANG = 1 Then
            setJText(lblDELIVDate, "受領日", True, 0.0F)
            setJText(lblPort, "受領港", True, 0.0F)
            setJText(Label4, "要求番号", True, 0.0F)
            setJText(lblMadeOn, "作成日", True, 0.0F)
            setJText(lblMadeOnDate, "日付", True, 0.0F)
            setJText(Label3, "ステータス", True, 0.0F)
            setJText(lblTotalData, "合計" & vbCrLf & "受領数", True, 0.0F)

        End If
    End Sub
    ''' <summary>
    ''' Registers the unbound fields; FetchData assigns values by these exact names.
    ''' </summary>
    Private Sub arDELIVList_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        Me.Fields.Add("DELIV_Date") '受領日
        Me.Fields.Add("DELIV_Port") '受領港
        Me.Fields.Add("Requisition_No") '要求番号
        Me.Fields.Add("MadeOn") '作成日
        Me.Fields.Add("Status") 'ステータス
        Me.Fields.Add("TotalData") '受領数
    End Sub

    Private Sub arDELIVList_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        ' Once all arFCnt rows are out, EOF ends the detail loop; an empty grid prints no detail
        ' rows.
        If cDataCnt >= arFCnt Then
            ' 終了
            eArgs.EOF = True
            Exit Sub
        End If

        '編集

        Me.Fields("DELIV_Date").Value = arField(cDataCnt).DELIVDate
        Me.Fields("DELIV_Port").Value = arField(cDataCnt).DELIVPort
        Me.Fields("Requisition_No").Value = arField(cDataCnt).REQSNo
        Me.Fields("MadeOn").Value = arField(cDataCnt).MadeOn
        Me.Fields("Status").Value = arField(cDataCnt).Status
        Me.Fields("TotalData").Value = arField(cDataCnt).TotalData

        ' For example, with 3 rows, calls 1 to 3 supply rows 0 to 2 and call 4 sets EOF.
        cDataCnt += 1
        eArgs.EOF = False

    End Sub

    Private Sub arDELIVList_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart
        cPage += 1
        lblPAGE.Text = cPage.ToString
    End Sub

    Private Sub arDELIVList_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Me.PageSettings.PaperKind = Printing.PaperKind.A4
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
        ' Margins are written in centimetres and converted with CmToInch.
        Me.PageSettings.Margins.Top = CmToInch(0.5)
        Me.PageSettings.Margins.Left = CmToInch(1.0)
        Me.PageSettings.Margins.Right = CmToInch(0.1)
        Me.PageSettings.Margins.Bottom = CmToInch(0.5)

        '帳票タイトル日本語対応
        If glbAppInfo.LANG = 1 Then
            lblPrintDate.Text = "日付 : " & DECODE_Date(Now(), 6)
            setJText(lblHeader, "受領リスト", True, 0.0F)
        Else
            lblPrintDate.Text = "Date : " & DECODE_Date(Now(), 6)
            lblHeader.Text = "Delivered List"
        End If

        '船名
        lblShipName.Text = makeShipTitle(1)      '船名セット

        lblCompany.Text = getCompanyNames()   '会社名

        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & lblHeader.Text
        lblLorrora.Text = glbAppInfo.TITLE_L2


        txtMadeOn.OutputFormat = glbAppOpt.strDATE_FMT

        ' The grid rows are loaded here, before the first FetchData; a False result cancels the
        ' report.
        If MakeUnBoundData() = False Then
            Me.Cancel()
        End If

    End Sub

    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint
        Dim objHight As Single

        '最大値を求める
        objHight = txtDELIVPort.Height

        ' The port box height is used, raised to the section height if it is smaller, and set on
        ' all six controls so their borders line up.
        If objHight < Me.Detail.Height Then
            objHight = Me.Detail.Height
        End If

        '全Textboxに適用
        txtDELIVDdate.Height = objHight
        txtDELIVPort.Height = objHight
        txtREQSNo.Height = objHight
        txtMadeOn.Height = objHight
        chkStatus.Height = objHight
        txtTotalData.Height = objHight
    End Sub

    Private Function MakeUnBoundData() As Boolean
        Dim sprWork As FarPoint.Win.Spread.SheetView
        Dim i As Long

        sprWork = frmDELIVList.sprDELIVList.Sheets(0)

        arFCnt = 0

        With sprWork
            ' VB upper bound makes RowCount+1 slots; for 5 rows slots 0 to 5 exist but only 0 to 4
            ' are filled, and arFCnt limits FetchData.
            ReDim arField(.RowCount)    'Upper MAX

            ' Columns 0 to 5 map in order to date, port, number, made-on date, status and total;
            ' both dates use DECODE_Date style 6.
            For i = 0 To .RowCount - 1
                '****受領日
                arField(arFCnt).DELIVDate = DECODE_Date(.GetValue(i, 0), 6)

                '****受領港
                arField(arFCnt).DELIVPort = DECODE_Str(.GetValue(i, 1))

                '****要求番号
                arField(arFCnt).REQSNo = DECODE_Str(.GetValue(i, 2))

                '****作成日
                arField(arFCnt).MadeOn = DECODE_Date(.GetValue(i, 3), 6)

                '****ステータス
                arField(arFCnt).Status = .GetValue(i, 4)

                '****受領数
                arField(arFCnt).TotalData = .GetValue(i, 5)

                arFCnt += 1
            Next i

        End With

        '終了
        Return True
    End Function

End Class
