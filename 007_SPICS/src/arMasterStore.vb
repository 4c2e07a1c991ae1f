' Builds a printable list of store locations from a spreadsheet sheet. At report start it sets up
' the page and the header texts, then copies the code and name columns of the sheet into an array.
' FetchData then hands out one array entry per call until the count is reached. PageStart numbers
' the pages, and Detail's BeforePrint gives both text boxes of a row the same height.
Imports FarPoint.Win.Spread
Public Class arMasterStore

    Private cDataCnt As Integer = 0
    Private cPage As Integer = 0
    Private cEquip As String = ""

    ''' <summary>
    ''' Number of filled entries in arField; FetchData stops once cDataCnt reaches it.
    ''' </summary>
    Private arFCnt As Long              ' Row Count 
    Private arField() As S_AFLD

    Private Structure S_AFLD
        Dim Code As String
        Dim Name As String
    End Structure

    Public Sub New()

        MyBase.New()
        '
        ' This call is required by the Designer.
        '
        InitializeComponent()
        '
        ' Add any initialization after the InitializeComponent() call.
        '
        If glbAppInfo.LANG = 1 Then
            setJText(lblICode, "保管場所コード", True, 0)
            setJText(lblName, "保管場所名称", True, 0)
        End If

    End Sub

    Private Sub arMasterStore_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

        Me.Fields.Add("Code")
        Me.Fields.Add("Name")

    End Sub

    Private Sub arMasterStore_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        ' Set EOF to True if no more data
        If cDataCnt >= arFCnt Then
            eArgs.EOF = True
            Return
        End If

        Me.Fields("Code").Value = arField(cDataCnt).Code
        Me.Fields("Name").Value = arField(cDataCnt).Name

        cDataCnt += 1
        eArgs.EOF = False

    End Sub

    Private Sub arMasterStore_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart

        ' The count starts at zero, so the first page prints as 1.
        cPage += 1
        lblPAGE.Text = cPage.ToString

    End Sub

    Private Sub arMasterStore_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart

        ' Use the PageSettings object to set custom paper sizes
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4     ' 210 x 297 mm
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Portrait
        Me.PageSettings.Margins.Top = CmToInch(0.5)
        Me.PageSettings.Margins.Left = CmToInch(1.0)
        Me.PageSettings.Margins.Right = CmToInch(0.1)
        Me.PageSettings.Margins.Bottom = CmToInch(0.5)

        If glbAppInfo.LANG = 1 Then
            lblPrintDate.Text = "日付 : " & DECODE_Date(Now(), 6)
            setJText(lblHeader, "保管場所リスト", True, 0)
        Else
            lblPrintDate.Text = "Date : " & DECODE_Date(Now(), 6)
            lblHeader.Text = "Stores List"
        End If

        lblShipName.Text = makeShipTitle(1)
        lblCompany.Text = getCompanyNames()

        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & lblHeader.Text
        lblLorrora.Text = glbAppInfo.TITLE_L2


        ' The report is cancelled before any fetch if the array could not be built.
        If Not MakeUnBoundData() Then
            Me.Cancel()
            Return
        End If

    End Sub

    Private Sub Detail_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.BeforePrint

        Dim wHeight As Single

        ' Takes the tallest of the two boxes and the section; for example, heights 0.2 and 0.3
        ' with a 0.25 section give both boxes 0.3, so the row prints evenly.
        wHeight = txtCode.Height
        If wHeight < txtNAME.Height Then wHeight = txtNAME.Height
        If wHeight < Detail.Height Then wHeight = Detail.Height

        txtCode.Height = wHeight
        txtNAME.Height = wHeight

    End Sub

    Private Function MakeUnBoundData() As Boolean
        Dim ASheet As SheetView = Nothing

        If glbAppInfo.SYSMODE = 0 Then
            ASheet = frmMain_DALTETEC.sprMasterStore.Sheets(0)
        Else
            ASheet = frmMain_HQS.sprMasterStore.Sheets(0)
        End If

        arFCnt = 0


        ' Array に書く

        With ASheet
            ' ReDim sets the upper bound to RowCount, leaving one spare element; only the first
            ' arFCnt entries are read.
            ReDim arField(.RowCount)
            For ii As Long = 0 To .RowCount - 1
                arField(arFCnt).Code = .GetValue(ii, 0)
                ' The name goes through DECODE_Str, while the code is stored as the sheet returns
                ' it.
                arField(arFCnt).Name = DECODE_Str(.GetValue(ii, 1))
                arFCnt += 1
            Next
        End With

        ASheet = Nothing
        Return True
    End Function

End Class
