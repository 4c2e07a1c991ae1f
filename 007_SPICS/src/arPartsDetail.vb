' Builds a parts listing report with ActiveReports in unbound mode, copying rows out of a grid on
' the main form instead of querying a data source. The constructor sets the column captions, in
' Japanese when glbAppInfo.LANG is 1. ReportStart sets the page layout and header labels, then
' calls MakeUnBoundData, which picks a grid and a column map from the system mode and the selected
' tab and fills arField. DataInitialize declares the report fields. FetchData then hands out
' arField one row per call until arFCnt rows have gone, and PageStart numbers the pages along the
' way. MakeUnBoundData must finish before the first FetchData, because FetchData reads only the
' buffer and its count.
Option Strict Off
Option Explicit On

Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Public Class arPartsDetail

    ''' <summary>
    ''' Index of the next arField entry that FetchData will hand out. It only counts up and nothing
    ''' here resets it, so one instance feeds its buffer once.
    ''' </summary>
    Dim cDataCnt As Integer = 0
    ''' <summary>
    ''' Running page number shown in lblPAGE. It starts at 0 and is incremented at the start of each
    ''' page, so the first page shows 1.
    ''' </summary>
    Dim cPage As Integer = 0
    Dim cEquip As String = ""

    ''' <summary>
    ''' One report row as copied from the grid. MakeUnBoundData fills every member except
    ''' FinishedPlan, which only column map 1 sets.
    ''' </summary>
    Private Structure S_AFLD
        Dim Equipment As String
        Dim Maker As String
        Dim Parts As String
        Dim Part_Code As String
        Dim Drawing_No1 As String
        Dim Drawing_No2 As String
        Dim TMSA As String
        Dim Spare As Long
        Dim Unit As String
        Dim Store_Code As String
        Dim Store_Name As String
        Dim Unit_Price As Double
        Dim Remarks As String
        Dim Item_Code As String
        Dim Code As String
        Dim FinishedPlan As String
    End Structure

    ''' <summary>
    ''' Number of filled entries in arField. FetchData stops when cDataCnt reaches this count, so
    ''' the count, not the array's upper bound, marks the end of the data.
    ''' </summary>
    Dim arFCnt As Long
    ''' <summary>
    ''' Row buffer that MakeUnBoundData sizes to one slot more than the grid's row count; the extra
    ''' last slot is never filled.
    ''' </summary>
    Dim arField() As S_AFLD

    Dim wH1 As Single
    Dim wH2 As Single
    Dim wH As Single

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' The spare column caption comes from a control value. The Japanese branch below tests
        ' this same text for exactly "Rule" to choose between two Japanese captions, so this
        ' assignment must stay ahead of that test.
        lblSpare.Text = getControlValue("CONTROL_VAL2")


        'if OPTION_FLAG19 = 1 the change Itemcode to Productcode
        If getOptionValue("OPTION_FLAG19") = "1" Then
            Me.lblItemCode.Text = "Product No."
        End If

        ' The Japanese captions overwrite the designer texts, including the English "Product No."
        ' override set just above.
        If glbAppInfo.LANG = 1 Then
            setJText(Me.lblEquip, "機器名称", True)
            setJText(Me.lblMaker, "メーカー", True)
            setJText(Me.lblParts, "部品名称", True)
            setJText(Me.lblPartCode, "メーカーコード", True)
            setJText(Me.lblDWGNo, "図面番号", True)
            setJText(Me.lblStore, "保管場所", True)
            If Me.lblSpare.Text = "Rule" Then
                setJText(Me.lblSpare, "法定在庫数", True, 0.5)
            Else
                setJText(Me.lblSpare, "標準在庫数", True, 0.5)
            End If

            setJText(Me.lblUnit, "単位", True)
            ' ReportStart later replaces this text with the code from GetCurrencyCode, because the
            ' constructor always runs first.
            setJText(Me.lblCurrency, "(US$)", True)
            setJText(Me.lblUnitPrice, "単価", True)

            ' This test is the reverse of the English one: only "0" keeps the longer caption, so
            ' any other flag value, not just "1", gets the short one.
            If (getOptionValue("OPTION_FLAG19")) = "0" Then
                setJText(Me.lblItemCode, "図面情報(頁、品名番号)", True)
            Else
                setJText(Me.lblItemCode, "品名番号", True)
            End If

            setJText(Me.lblRemarks, "備考", True)
            setJText(Me.lblFinishedPlan, "完成図書", True)
        End If
    End Sub

    ''' <summary>
    ''' Declares the unbound fields by name. FetchData assigns them by the same string names, so a
    ''' rename must be made in both places.
    ''' </summary>
    Private Sub arPartsDetail_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        Me.Fields.Add("EQUIPMENT")
        Me.Fields.Add("MAKER")
        Me.Fields.Add("PARTS")
        Me.Fields.Add("PARTCODE")
        Me.Fields.Add("DWGNO1")
        Me.Fields.Add("DWGNO2")
        Me.Fields.Add("TMSA")
        Me.Fields.Add("SPARE")
        Me.Fields.Add("UNIT")
        Me.Fields.Add("STORECODE")
        Me.Fields.Add("STORENAME")
        Me.Fields.Add("UNITPRICE")
        Me.Fields.Add("CODE")
        Me.Fields.Add("REMARKS")
        Me.Fields.Add("REQD")
        Me.Fields.Add("ITEMCODE")
        Me.Fields.Add("FINISHEDPLAN")
    End Sub

    ''' <summary>
    ''' Unbound-mode feed: ActiveReports calls this once per record until EOF is set, and each call
    ''' copies arField(cDataCnt) into the fields and then advances the index. With three grid rows,
    ''' the calls see cDataCnt 0, 1 and 2 and set EOF to False. The fourth call finds 3 &gt;= 3 and
    ''' ends the data. With an empty grid, the first call ends it.
    ''' </summary>
    Private Sub arPartsDetail_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        If cDataCnt >= arFCnt Then
            eArgs.EOF = True : Exit Sub
        End If

        Me.Fields("EQUIPMENT").Value = arField(cDataCnt).Equipment
        Me.Fields("MAKER").Value = arField(cDataCnt).Maker
        Me.Fields("PARTS").Value = arField(cDataCnt).Parts
        Me.Fields("PARTCODE").Value = arField(cDataCnt).Part_Code
        Me.Fields("DWGNO1").Value = arField(cDataCnt).Drawing_No1
        Me.Fields("DWGNO2").Value = arField(cDataCnt).Drawing_No2
        ' TMSA goes through DECODE_Str a second time here, although MakeUnBoundData already stored
        ' it decoded. The other text fields are copied as stored.
        Me.Fields("TMSA").Value = DECODE_Str(arField(cDataCnt).TMSA)
        Me.Fields("SPARE").Value = arField(cDataCnt).Spare
        Me.Fields("UNIT").Value = arField(cDataCnt).Unit
        Me.Fields("STORECODE").Value = arField(cDataCnt).Store_Code
        Me.Fields("STORENAME").Value = arField(cDataCnt).Store_Name
        Me.Fields("UNITPRICE").Value = arField(cDataCnt).Unit_Price
        Me.Fields("CODE").Value = arField(cDataCnt).Code
        Me.Fields("REMARKS").Value = arField(cDataCnt).Remarks
        Me.Fields("ITEMCODE").Value = arField(cDataCnt).Item_Code
        Me.Fields("FINISHEDPLAN").Value = arField(cDataCnt).FinishedPlan

        cDataCnt += 1


        ' Setting EOF to False tells ActiveReports that the fields now hold a record to print.
        eArgs.EOF = False
    End Sub

    Private Sub arPartsDetail_PageStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PageStart

        ' The counter is incremented before it is shown, which is why starting at 0 gives page 1.
        cPage += 1
        Me.lblPAGE.Text = cPage.ToString

    End Sub

    ''' <summary>
    ''' Runs before any data is fetched, so the buffer is built here, after the page layout and
    ''' header labels are set.
    ''' </summary>
    Private Sub arPartsDetail_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart

        Me.PageSettings.PaperKind = Printing.PaperKind.A4
        Me.PageSettings.Orientation = PageOrientation.Portrait
        ' Margins are given in centimetres and passed through CmToInch. The right margin is much
        ' narrower than the left.
        Me.PageSettings.Margins.Top = CmToInch(0.5)
        Me.PageSettings.Margins.Left = CmToInch(1.0)
        Me.PageSettings.Margins.Right = CmToInch(0.1)
        Me.PageSettings.Margins.Bottom = CmToInch(0.5)

        Me.lblTMSA.Text = getControlValue("CONTROL_VAL1")

        ' The header text is set for the current language before Document.Name is built from it
        ' below, so the document name follows the language too.
        If glbAppInfo.LANG = 1 Then
            Me.lblPrintDate.Text = "日付 : " & DECODE_Date(Now, 6)
            setJText(Me.lblHeader, "部品データ", True)
        Else
            Me.lblPrintDate.Text = "Date : " & DECODE_Date(Now, 6)
            Me.lblHeader.Text = "Parts Data"
        End If

        Me.lblShipName.Text = makeShipTitle(1)
        Me.lblCompany.Text = getCompanyNames()
        Me.Document.Name = glbAppInfo.TITLE_L2 & " " & Me.lblHeader.Text
        Me.lblLorrora.Text = glbAppInfo.TITLE_L2
        ' Replaces the constructor's currency caption with the current code wrapped in
        ' parentheses.
        Me.lblCurrency.Text = "(" & GetCurrencyCode() & ")"
        ' When no grid matches the selected tab, MakeUnBoundData returns False and Cancel stops
        ' the report before any data is fetched.
        If Not MakeUnBoundData() Then
            Me.Cancel()
        End If

    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format


    End Sub

    ''' <summary>
    ''' Copies the grid on the currently selected main tab into arField. SYSMODE 0 reads
    ''' frmMain_DALTETEC, any other mode reads frmMain_HQS, and nSprName picks which column map to use.
    ''' </summary>
    Private Function MakeUnBoundData() As Boolean
        ' sprWork stays Nothing unless a tab case matches. nSprName then picks one of eight column
        ' layouts in the copy loop below.
        Dim sprWork As FarPoint.Win.Spread.SheetView = Nothing
        Dim nSprName As Integer = 0
        Dim nFNo As Long
        Dim strTabName As String

        ' Reset before any early return, so a failed call leaves FetchData with a count of zero.
        arFCnt = 0

        If glbAppInfo.SYSMODE = 0 Then
            '---------------------------------------------------------------------
            strTabName = frmMain_DALTETEC.tabMain.SelectedTab.Name
            ' The DALTETEC form offers four tabs here. Any other tab returns 0, which converts to
            ' False under Option Strict Off.
            Select Case strTabName
                Case S_Tab.Parts
                    sprWork = frmMain_DALTETEC.sprParts.Sheets(0)
                    nSprName = 1
                Case S_Tab.CSMD
                    sprWork = frmMain_DALTETEC.sprCSMD.Sheets(0)
                    nSprName = 2
                Case S_Tab.REQS
                    sprWork = frmMain_DALTETEC.sprREQS.Sheets(0)
                    nSprName = 3
                Case S_Tab.DELIV
                    sprWork = frmMain_DALTETEC.sprDELIV.Sheets(0)
                    ' DELIV uses map 6 in both system modes.
                    nSprName = 6
                Case Else
                    Return (0)
            End Select


        Else
            '---------------------------------------------------------------------
            strTabName = frmMain_HQS.tabMain.SelectedTab.Name
            Select Case strTabName
                Case S_Tab.ORDR
                    ' On the ORDR tab, the sub-tab decides the grid: index 0 uses map 4, while
                    ' indices 1 and 2 share map 5. Any other index leaves sprWork as Nothing, and
                    ' the check below then returns False.
                    Select Case frmMain_HQS.tabORDER.SelectedIndex
                        Case 0
                            sprWork = frmMain_HQS.sprORDERAssess.Sheets(0)
                            nSprName = 4
                        Case 1
                            sprWork = frmMain_HQS.sprORDERQuotation.Sheets(0)
                            nSprName = 5
                        Case 2
                            sprWork = frmMain_HQS.sprORDEROrder.Sheets(0)
                            nSprName = 5
                    End Select
                Case S_Tab.DELIV
                    sprWork = frmMain_HQS.sprDELIV.Sheets(0)
                    nSprName = 6
                Case S_Tab.Parts
                    sprWork = frmMain_HQS.sprParts.Sheets(0)
                    nSprName = 1
                Case S_Tab.History
                    sprWork = frmMain_HQS.sprHISTORY.Sheets(0)
                    nSprName = 7
                Case S_Tab.ARPT
                    sprWork = frmMain_HQS.sprAnnualRep.Sheets(0)
                    nSprName = 8
                Case Else
            End Select
            ' This Nothing check covers both the Case Else tab and an ORDR sub-tab index that
            ' matched no case.
            If sprWork Is Nothing Then Return (0)

        End If

        ' An upper bound of RowCount gives RowCount + 1 slots; for example, 5 rows make indices 0
        ' to 5, with 0 to 4 filled. ReDim without Preserve also resets every member to its
        ' default, so any field a map does not set stays Nothing or 0.
        ReDim arField(0 To sprWork.RowCount)
        ' Every row is copied with no filtering, so arFCnt ends equal to RowCount. An empty grid
        ' gives arFCnt 0 and the function still returns True.
        For nFNo = 0 To sprWork.RowCount - 1

            ' Each map is a fixed list of grid column indices, and maps 3 and 4 read identical
            ' columns. Adding or moving a grid column means changing the matching case here.
            Select Case nSprName
                Case 1
                    ' Equipment is converted with CType rather than DECODE_Str, so an empty cell
                    ' gives Nothing rather than whatever DECODE_Str returns.
                    Me.arField(arFCnt).Equipment = CType(sprWork.GetValue(nFNo, 3), String)
                    Me.arField(arFCnt).Maker = DECODE_Str(sprWork.GetValue(nFNo, 25))
                    Me.arField(arFCnt).Parts = DECODE_Str(sprWork.GetValue(nFNo, 4))
                    Me.arField(arFCnt).Part_Code = DECODE_Str(sprWork.GetValue(nFNo, 7))
                    Me.arField(arFCnt).Drawing_No1 = DECODE_Str(sprWork.GetValue(nFNo, 23))
                    Me.arField(arFCnt).Drawing_No2 = DECODE_Str(sprWork.GetValue(nFNo, 24))
                    Me.arField(arFCnt).TMSA = DECODE_Str(sprWork.GetValue(nFNo, 6))                                'TMSA
                    ' Spare is converted with CType to Long. A Nothing value becomes 0, while text
                    ' that is not a number raises InvalidCastException.
                    Me.arField(arFCnt).Spare = CType(sprWork.GetValue(nFNo, 11), Long)
                    Me.arField(arFCnt).Unit = DECODE_Str(sprWork.GetValue(nFNo, 10))
                    Me.arField(arFCnt).Store_Code = DECODE_Str(sprWork.GetValue(nFNo, 19))
                    Me.arField(arFCnt).Store_Name = DECODE_Str(sprWork.GetValue(nFNo, 20))
                    Me.arField(arFCnt).Unit_Price = NULLToZERO(sprWork.GetValue(nFNo, 18))
                    ' Code joins columns 1 and 2 with no separator, so cell values "A" and "12"
                    ' give "A12".
                    Me.arField(arFCnt).Code = DECODE_Str(sprWork.GetValue(nFNo, 1)) & DECODE_Str(sprWork.GetValue(nFNo, 2))
                    Me.arField(arFCnt).Remarks = DECODE_Str(sprWork.GetValue(nFNo, 21))
                    Me.arField(arFCnt).Item_Code = DECODE_Str(sprWork.GetValue(nFNo, 16))                           '16=PRODUCCTNO
                    ' Only this map fills FinishedPlan; under every other map it stays Nothing
                    ' from the ReDim.
                    Me.arField(arFCnt).FinishedPlan = DECODE_Str(sprWork.GetValue(nFNo, 8))
                Case 2
                    Me.arField(arFCnt).Equipment = CType(sprWork.GetValue(nFNo, 3), String)
                    Me.arField(arFCnt).Maker = DECODE_Str(sprWork.GetValue(nFNo, 24))
                    Me.arField(arFCnt).Parts = DECODE_Str(sprWork.GetValue(nFNo, 4))
                    Me.arField(arFCnt).Part_Code = DECODE_Str(sprWork.GetValue(nFNo, 7))
                    Me.arField(arFCnt).Drawing_No1 = DECODE_Str(sprWork.GetValue(nFNo, 25))
                    Me.arField(arFCnt).Drawing_No2 = DECODE_Str(sprWork.GetValue(nFNo, 26))
                    Me.arField(arFCnt).TMSA = DECODE_Str(sprWork.GetValue(nFNo, 6))                                'TMSA
                    Me.arField(arFCnt).Spare = CType(sprWork.GetValue(nFNo, 11), Long)
                    Me.arField(arFCnt).Unit = DECODE_Str(sprWork.GetValue(nFNo, 9))
                    Me.arField(arFCnt).Store_Code = DECODE_Str(sprWork.GetValue(nFNo, 18))
                    Me.arField(arFCnt).Store_Name = DECODE_Str(sprWork.GetValue(nFNo, 19))
                    Me.arField(arFCnt).Unit_Price = NULLToZERO(sprWork.GetValue(nFNo, 17))
                    Me.arField(arFCnt).Code = DECODE_Str(sprWork.GetValue(nFNo, 1)) & DECODE_Str(sprWork.GetValue(nFNo, 2))
                    Me.arField(arFCnt).Remarks = DECODE_Str(sprWork.GetValue(nFNo, 20))
                    Me.arField(arFCnt).Item_Code = DECODE_Str(sprWork.GetValue(nFNo, 15))                           '15=PRODUCCTNO
                Case 3
                    Me.arField(arFCnt).Equipment = CType(sprWork.GetValue(nFNo, 3), String)
                    Me.arField(arFCnt).Maker = DECODE_Str(sprWork.GetValue(nFNo, 25))
                    Me.arField(arFCnt).Parts = DECODE_Str(sprWork.GetValue(nFNo, 4))
                    Me.arField(arFCnt).Part_Code = DECODE_Str(sprWork.GetValue(nFNo, 7))
                    Me.arField(arFCnt).Drawing_No1 = DECODE_Str(sprWork.GetValue(nFNo, 23))
                    Me.arField(arFCnt).Drawing_No2 = DECODE_Str(sprWork.GetValue(nFNo, 24))
                    Me.arField(arFCnt).TMSA = DECODE_Str(sprWork.GetValue(nFNo, 6))                                'TMSA
                    Me.arField(arFCnt).Spare = CType(sprWork.GetValue(nFNo, 11), Long)
                    Me.arField(arFCnt).Unit = DECODE_Str(sprWork.GetValue(nFNo, 9))
                    Me.arField(arFCnt).Store_Code = DECODE_Str(sprWork.GetValue(nFNo, 26))
                    Me.arField(arFCnt).Store_Name = DECODE_Str(sprWork.GetValue(nFNo, 27))
                    Me.arField(arFCnt).Unit_Price = NULLToZERO(sprWork.GetValue(nFNo, 28))
                    Me.arField(arFCnt).Code = DECODE_Str(sprWork.GetValue(nFNo, 1)) & DECODE_Str(sprWork.GetValue(nFNo, 2))
                    Me.arField(arFCnt).Remarks = DECODE_Str(sprWork.GetValue(nFNo, 19))
                    Me.arField(arFCnt).Item_Code = DECODE_Str(sprWork.GetValue(nFNo, 17))                           '17=PRODUCCTNO
                Case 4
                    Me.arField(arFCnt).Equipment = CType(sprWork.GetValue(nFNo, 3), String)
                    Me.arField(arFCnt).Maker = DECODE_Str(sprWork.GetValue(nFNo, 25))
                    Me.arField(arFCnt).Parts = DECODE_Str(sprWork.GetValue(nFNo, 4))
                    Me.arField(arFCnt).Part_Code = DECODE_Str(sprWork.GetValue(nFNo, 7))
                    Me.arField(arFCnt).Drawing_No1 = DECODE_Str(sprWork.GetValue(nFNo, 23))
                    Me.arField(arFCnt).Drawing_No2 = DECODE_Str(sprWork.GetValue(nFNo, 24))
                    Me.arField(arFCnt).TMSA = DECODE_Str(sprWork.GetValue(nFNo, 6))                                'TMSA
                    Me.arField(arFCnt).Spare = CType(sprWork.GetValue(nFNo, 11), Long)
                    Me.arField(arFCnt).Unit = DECODE_Str(sprWork.GetValue(nFNo, 9))
                    Me.arField(arFCnt).Store_Code = DECODE_Str(sprWork.GetValue(nFNo, 26))
                    Me.arField(arFCnt).Store_Name = DECODE_Str(sprWork.GetValue(nFNo, 27))
                    Me.arField(arFCnt).Unit_Price = NULLToZERO(sprWork.GetValue(nFNo, 28))
                    Me.arField(arFCnt).Code = DECODE_Str(sprWork.GetValue(nFNo, 1)) & DECODE_Str(sprWork.GetValue(nFNo, 2))
                    Me.arField(arFCnt).Remarks = DECODE_Str(sprWork.GetValue(nFNo, 19))
                    Me.arField(arFCnt).Item_Code = DECODE_Str(sprWork.GetValue(nFNo, 17))                           '17=PRODUCCTNO
                Case 5
                    ' Map 5 serves both the quotation and order sub-tabs, and its columns sit much
                    ' further right, from 26 to 39.
                    Me.arField(arFCnt).Equipment = CType(sprWork.GetValue(nFNo, 3), String)
                    Me.arField(arFCnt).Maker = DECODE_Str(sprWork.GetValue(nFNo, 37))
                    Me.arField(arFCnt).Parts = DECODE_Str(sprWork.GetValue(nFNo, 4))
                    Me.arField(arFCnt).Part_Code = DECODE_Str(sprWork.GetValue(nFNo, 31))
                    Me.arField(arFCnt).Drawing_No1 = DECODE_Str(sprWork.GetValue(nFNo, 35))
                    Me.arField(arFCnt).Drawing_No2 = DECODE_Str(sprWork.GetValue(nFNo, 36))
                    Me.arField(arFCnt).TMSA = DECODE_Str(sprWork.GetValue(nFNo, 30))                               'TMSA
                    Me.arField(arFCnt).Spare = CType(sprWork.GetValue(nFNo, 26), Long)
                    Me.arField(arFCnt).Unit = DECODE_Str(sprWork.GetValue(nFNo, 27))
                    Me.arField(arFCnt).Store_Code = DECODE_Str(sprWork.GetValue(nFNo, 32))
                    Me.arField(arFCnt).Store_Name = DECODE_Str(sprWork.GetValue(nFNo, 33))
                    Me.arField(arFCnt).Unit_Price = NULLToZERO(sprWork.GetValue(nFNo, 39))
                    Me.arField(arFCnt).Code = DECODE_Str(sprWork.GetValue(nFNo, 1)) & DECODE_Str(sprWork.GetValue(nFNo, 2))
                    Me.arField(arFCnt).Remarks = DECODE_Str(sprWork.GetValue(nFNo, 34))
                    Me.arField(arFCnt).Item_Code = DECODE_Str(sprWork.GetValue(nFNo, 38))
                Case 6
                    Me.arField(arFCnt).Equipment = CType(sprWork.GetValue(nFNo, 3), String)
                    Me.arField(arFCnt).Maker = DECODE_Str(sprWork.GetValue(nFNo, 28))
                    Me.arField(arFCnt).Parts = DECODE_Str(sprWork.GetValue(nFNo, 4))
                    Me.arField(arFCnt).Part_Code = DECODE_Str(sprWork.GetValue(nFNo, 7))
                    Me.arField(arFCnt).Drawing_No1 = DECODE_Str(sprWork.GetValue(nFNo, 26))
                    Me.arField(arFCnt).Drawing_No2 = DECODE_Str(sprWork.GetValue(nFNo, 27))
                    Me.arField(arFCnt).TMSA = DECODE_Str(sprWork.GetValue(nFNo, 6))                                'TMSA
                    Me.arField(arFCnt).Spare = CType(sprWork.GetValue(nFNo, 11), Long)
                    Me.arField(arFCnt).Unit = DECODE_Str(sprWork.GetValue(nFNo, 9))
                    Me.arField(arFCnt).Store_Code = DECODE_Str(sprWork.GetValue(nFNo, 24))
                    Me.arField(arFCnt).Store_Name = DECODE_Str(sprWork.GetValue(nFNo, 25))
                    Me.arField(arFCnt).Unit_Price = NULLToZERO(sprWork.GetValue(nFNo, 23))
                    Me.arField(arFCnt).Code = DECODE_Str(sprWork.GetValue(nFNo, 1)) & DECODE_Str(sprWork.GetValue(nFNo, 2))
                    Me.arField(arFCnt).Remarks = DECODE_Str(sprWork.GetValue(nFNo, 19))
                    Me.arField(arFCnt).Item_Code = DECODE_Str(sprWork.GetValue(nFNo, 17))
                Case 7
                    ' Maps 7 and 8 start one column further left than the others: Equipment comes
                    ' from column 2 and Code from columns 0 and 1.
                    Me.arField(arFCnt).Equipment = CType(sprWork.GetValue(nFNo, 2), String)
                    Me.arField(arFCnt).Maker = DECODE_Str(sprWork.GetValue(nFNo, 28))
                    Me.arField(arFCnt).Parts = DECODE_Str(sprWork.GetValue(nFNo, 3))
                    Me.arField(arFCnt).Part_Code = DECODE_Str(sprWork.GetValue(nFNo, 5))
                    Me.arField(arFCnt).Drawing_No1 = DECODE_Str(sprWork.GetValue(nFNo, 26))
                    Me.arField(arFCnt).Drawing_No2 = DECODE_Str(sprWork.GetValue(nFNo, 27))
                    Me.arField(arFCnt).TMSA = DECODE_Str(sprWork.GetValue(nFNo, 4))                                'TMSA
                    Me.arField(arFCnt).Spare = CType(sprWork.GetValue(nFNo, 9), Long)
                    Me.arField(arFCnt).Unit = DECODE_Str(sprWork.GetValue(nFNo, 7))
                    Me.arField(arFCnt).Store_Code = DECODE_Str(sprWork.GetValue(nFNo, 23))
                    Me.arField(arFCnt).Store_Name = DECODE_Str(sprWork.GetValue(nFNo, 24))
                    Me.arField(arFCnt).Unit_Price = NULLToZERO(sprWork.GetValue(nFNo, 22))
                    Me.arField(arFCnt).Code = DECODE_Str(sprWork.GetValue(nFNo, 0)) & DECODE_Str(sprWork.GetValue(nFNo, 1))
                    Me.arField(arFCnt).Remarks = DECODE_Str(sprWork.GetValue(nFNo, 25))
                    Me.arField(arFCnt).Item_Code = DECODE_Str(sprWork.GetValue(nFNo, 20))
                Case 8
                    Me.arField(arFCnt).Equipment = CType(sprWork.GetValue(nFNo, 2), String)
                    Me.arField(arFCnt).Maker = DECODE_Str(sprWork.GetValue(nFNo, 29))
                    Me.arField(arFCnt).Parts = DECODE_Str(sprWork.GetValue(nFNo, 3))
                    Me.arField(arFCnt).Part_Code = DECODE_Str(sprWork.GetValue(nFNo, 19))
                    Me.arField(arFCnt).Drawing_No1 = DECODE_Str(sprWork.GetValue(nFNo, 27))
                    Me.arField(arFCnt).Drawing_No2 = DECODE_Str(sprWork.GetValue(nFNo, 28))
                    Me.arField(arFCnt).TMSA = DECODE_Str(sprWork.GetValue(nFNo, 4))                                'TMSA
                    Me.arField(arFCnt).Spare = CType(sprWork.GetValue(nFNo, 9), Long)
                    Me.arField(arFCnt).Unit = DECODE_Str(sprWork.GetValue(nFNo, 7))
                    Me.arField(arFCnt).Store_Code = DECODE_Str(sprWork.GetValue(nFNo, 21))
                    Me.arField(arFCnt).Store_Name = DECODE_Str(sprWork.GetValue(nFNo, 22))
                    Me.arField(arFCnt).Unit_Price = NULLToZERO(sprWork.GetValue(nFNo, 20))
                    Me.arField(arFCnt).Code = DECODE_Str(sprWork.GetValue(nFNo, 0)) & DECODE_Str(sprWork.GetValue(nFNo, 1))
                    Me.arField(arFCnt).Remarks = DECODE_Str(sprWork.GetValue(nFNo, 23))
                    Me.arField(arFCnt).Item_Code = DECODE_Str(sprWork.GetValue(nFNo, 18))
            End Select

            ' Incremented for every row, since nSprName always holds one of the eight mapped
            ' values here, so arFCnt always equals the loop index plus one.
            arFCnt += 1

        Next nFNo


        ' True means the buffer holds arFCnt rows, which may be none.
        Return (True)
    End Function
End Class
