' Prints the equipment master list as an ActiveReports report in unbound mode, taking its rows
' from the first sheet of a Spread control on the main form. ReportStart sets the page and titles,
' then copies every sheet row into the arField array. FetchData hands out one array entry per call
' until the filled count is reached. Detail_Format greys any cell that repeats the value printed
' above it in the same column. Detail_BeforePrint gives the row's five text boxes one common
' height.
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine
Public Class arMasterEquipment

    ''' <summary>
    ''' Read cursor into arField. It starts at 0 and only ever increases, advanced by FetchData.
    ''' </summary>
    Dim cDataCnt As Integer = 0
    Dim cPage As Integer = 0

    ''' <summary>
    ''' Text last printed in each column. Detail_Format compares the current row against these
    ''' values.
    ''' </summary>
    Dim cEquip As String = ""
    Dim cEname As String = ""
    Dim cEType As String = ""
    Dim cEModel As String = ""
    Dim cMaker As String = ""

    ''' <summary>
    ''' Number of arField entries actually filled. FetchData stops when the cursor reaches it.
    ''' </summary>
    Dim arFCnt As Long
    Dim arField() As S_AFLD

    Private Structure S_AFLD
        Dim Code As String
        Dim Name As String
        Dim Type As String
        Dim Model As String
        Dim Maker As String
    End Structure

    Public Sub New()
        MyBase.New()

        '初期化
        InitializeComponent()

        ' When LANG is 1, the designer captions are replaced with Japanese text through setJText.
        ' Otherwise they are left as designed.
        If glbAppInfo.LANG = 1 Then
            Call setJText(lblICode, "機器コード", True, 0.0F)
            Call setJText(lblName, "機器名称", True, 0.0F)
            Call setJText(lblType, "タイプ", True, 0.0F)
            Call setJText(lblModel, "モデル", True, 0.0F)
            Call setJText(lblMaker, "メーカー", True, 0.0F)

        End If

    End Sub

#Region " イベント処理 "

    Private Sub arMasterEquipment_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        '** フィールドを追加

        Me.Fields.Add("Code")
        Me.Fields.Add("Name")
        Me.Fields.Add("Type")
        Me.Fields.Add("Model")
        Me.Fields.Add("Maker")

    End Sub

    Private Sub arMasterEquipment_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData
        ' With three rows, arFCnt is 3. Calls with cDataCnt 0, 1 and 2 fill the fields, and the
        ' fourth call sets EOF, which ends the detail section.
        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
            Exit Sub
        End If

        '** ﾃﾞｰﾀｾｯﾄからフィールドへデータ設定

        Me.Fields("Code").Value = arField(cDataCnt).Code
        Me.Fields("Name").Value = arField(cDataCnt).Name
        Me.Fields("Type").Value = arField(cDataCnt).Type
        Me.Fields("Model").Value = arField(cDataCnt).Model
        Me.Fields("Maker").Value = arField(cDataCnt).Maker

        cDataCnt += 1
        eArgs.EOF = False
    End Sub

    Private Sub arMasterEquipment_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PageStart
        '** ページNo.印字

        cPage += 1
        Me.lblPAGE.Text = cPage.ToString
    End Sub

    Private Sub arMasterEquipment_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        '** ページ設定

        Me.PageSettings.PaperKind = Drawing.Printing.PaperKind.A4

        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait

        ' Margins are written in centimetres and converted, because PageSettings expects inches.
        Me.PageSettings.Margins.Top = CmToInch(0.5F)
        Me.PageSettings.Margins.Left = CmToInch(1.0F)
        Me.PageSettings.Margins.Right = CmToInch(0.1F)
        Me.PageSettings.Margins.Bottom = CmToInch(0.5F)

        '** タイトル文字設定

        If glbAppInfo.LANG = 1 Then
            Me.lblPrintDate.Text = "日付 : " & DECODE_Date(Now(), 6)

            Call setJText(lblHeader, "機器リスト", True, 0.0F)


        Else
            Me.lblPrintDate.Text = "Date : " & DECODE_Date(Now(), 6)

            Me.lblHeader.Text = "Equipments List"

        End If

        Me.lblShipName.Text = makeShipTitle(1)
        Me.lblCompany.Text = getCompanyNames()

        '-- Reportsのタイトル(Export時に使用)
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & Me.lblHeader.Text
        Me.lblLorrora.Text = glbAppInfo.TITLE_L2

        '********************************************
        '** Unbound処理
        '********************************************

        If MakeUnBoundData() = False Then
            Me.Cancel()
        End If


    End Sub

    Private Sub Detail_BeforePrint(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint
        Dim maxHight As Single
        Dim lh As Single

        ' Takes the tallest of the five boxes and the section height, then applies it to all of
        ' them so the row's cells line up. For example, if Name has grown to 0.6 while the others
        ' are 0.25, all five become 0.6.
        maxHight = txtCode.Height
        lh = txtName.Height : If maxHight < lh Then maxHight = lh
        lh = txtType.Height : If maxHight < lh Then maxHight = lh
        lh = txtModel.Height : If maxHight < lh Then maxHight = lh
        lh = txtMaker.Height : If maxHight < lh Then maxHight = lh
        lh = Me.Detail.Height : If maxHight < lh Then maxHight = lh

        txtCode.Height = maxHight
        txtName.Height = maxHight
        txtType.Height = maxHight
        txtModel.Height = maxHight
        txtMaker.Height = maxHight

    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Each column is compared on its own. Maker values A, A, B print black, grey, black, and a
        ' new value becomes the comparison text for the next row.
        If txtCode.Text = cEquip Then
            txtCode.ForeColor = Drawing.Color.Gray
        Else
            cEquip = txtCode.Text
            txtCode.ForeColor = Drawing.Color.Black
        End If

        If txtName.Text = cEname Then
            txtName.ForeColor = Drawing.Color.Gray
        Else
            cEname = txtName.Text
            txtName.ForeColor = Drawing.Color.Black
        End If

        If txtType.Text = cEType Then
            txtType.ForeColor = Drawing.Color.Gray
        Else
            cEType = txtType.Text
            txtType.ForeColor = Drawing.Color.Black
        End If

        If txtModel.Text = cEModel Then
            txtModel.ForeColor = Drawing.Color.Gray
        Else
            cEModel = txtModel.Text
            txtModel.ForeColor = Drawing.Color.Black
        End If

        If txtMaker.Text = cMaker Then
            txtMaker.ForeColor = Drawing.Color.Gray
        Else
            cMaker = txtMaker.Text
            txtMaker.ForeColor = Drawing.Color.Black
        End If

    End Sub

#End Region

#Region "UnboundModeからActiveReports帳票印刷"

    Private Function MakeUnBoundData() As Boolean
        Dim sheet As FarPoint.Win.Spread.SheetView = Nothing
        Dim row As Long

        '** Unboundデータ作成

        If glbAppInfo.SYSMODE = 0 Then
            sheet = frmMain_DALTETEC.sprMasterEquip.Sheets(0)
        Else
            sheet = frmMain_HQS.sprMasterEquip.Sheets(0)
        End If

        arFCnt = 0

        With sheet
            ' ReDim with RowCount gives RowCount+1 slots. Only the first arFCnt are filled, and
            ' FetchData never reads past that count.
            ReDim arField(.RowCount)

            For row = 0 To .RowCount - 1
                ' The code column is stored as read. The other four columns pass through
                ' DECODE_Str first.
                arField(arFCnt).Code = .GetValue(row, 0)
                arField(arFCnt).Name = DECODE_Str(.GetValue(row, 1))
                arField(arFCnt).Type = DECODE_Str(.GetValue(row, 2))
                arField(arFCnt).Model = DECODE_Str(.GetValue(row, 3))
                arField(arFCnt).Maker = DECODE_Str(.GetValue(row, 4))

                arFCnt += 1
            Next row
        End With

        sheet = Nothing

        Return True

    End Function

#End Region

End Class
