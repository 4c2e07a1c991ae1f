' Sets up the parts detail form when it is created. It declares the layout sizes, edit mode,
' record serial and code fields that the rest of the form shares. The constructor creates the
' controls first. It then fills labels from control and option values and the currency code. When
' the application language is 1, it replaces the visible texts with Japanese, including the
' two-row history grid header. Last, it attaches a comparer so the attachment list sorts its
' items.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports log4net

Partial Public Class frmPartsDetail

    ''' <summary>
    ''' Visual Basic array bounds are upper indexes, so haba1(1) holds two SizeF values and haba4(4)
    ''' holds five.
    ''' </summary>
    Private haba1(1) As SizeF '履歴タイトル用
    Private haba2(2) As SizeF '履歴内容消費用
    Private haba3(2) As SizeF '履歴内容発注用
    Private haba4(4) As SizeF '履歴内容受領用
    Private haba5(2) As SizeF '履歴内容船舶用

    Private haba6(2) As SizeF '履歴内容品詳細用
    Public cmnPartsEditMode As Integer = 0  'モード (0:通常,1:修正,2:追加,-1:修正キャンセル,-2:追加キャンセル)
    Public cmnSerial As Long = -1 'シリアルNo
    Private m_SkipEvent As Boolean = False
    Private m_DoubleClick As Boolean = False

    '### 2020.06.15 Add Start ###
    '現在のパーツを識別するための変数 (機器コード、パーツコード)
    Private orgEquipCode As String = ""
    Private orgPartsCode As String = ""

    '補正後のコード変数
    Private ctmEquipCode As String = ""
    Private ctmPartsCode As String = ""
    '### 2020.06.15 Add End ###

    Public Sub New()
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        InitializeComponent()

        lblTMSA.Text = mdlCommon.getControlValue("CONTROL_VAL1")
        lblCurrency.Text = "(" & mdlCommon.GetCurrencyCode() & ")"
        ' lblSTD is filled here, before the language branch, because the Japanese branch picks its
        ' wording by comparing this text with "Rule".
        lblSTD.Text = mdlCommon.getControlValue("CONTROL_VAL2")

        ' Only the exact value "1" switches the English labels to product wording. The Japanese
        ' branch below treats every value except "0" that way, so a flag of "2" keeps the English
        ' budget labels but gives Japanese product labels.
        If mdlCommon.getOptionValue("OPTION_FLAG19") = "1" Then
            lblCost.Text = "Product Code"
            lblItemCode.Text = "Product No."
        End If

        ' Language 1 overwrites the English texts; any other value leaves them as set above.
        If mdlCommonTable.glbAppInfo.LANG = 1 Then
            mdlCommon.setJText(Me, "部品データ詳細", True, 0.0F)
            mdlCommon.setJText(lblCode, "コード", True, 0.0F)
            mdlCommon.setJText(lblEquipment, "機器名称", True, 0.0F)
            mdlCommon.setJText(lblMaker, "メーカー", True, 0.0F)
            If mdlCommon.getOptionValue("OPTION_FLAG19") = "0" Then
                mdlCommon.setJText(lblCost, "予算区分", True, 0.0F)
                mdlCommon.setJText(lblItemCode, "図面情報(頁、品名番号)", True, 0.0F)
            Else
                mdlCommon.setJText(lblCost, "品名コード", True, 0.0F)
                mdlCommon.setJText(lblItemCode, "品名番号", True, 0.0F)
            End If
            mdlCommon.setJText(lblPartsName, "部品名称", True, 0.0F)
            mdlCommon.setJText(lblPartCode, "メーカーコード", True, 0.0F)
            mdlCommon.setJText(lblDrawingNo, "図面番号", True, 0.0F)
            mdlCommon.setJText(lblUnit, "単位", True, 0.0F)
            mdlCommon.setJText(lblWork, "稼働数", True, 0.0F)
            If lblSTD.Text = "Rule" Then
                mdlCommon.setJText(lblSTD, "法定在庫数", True, 0.0F)
            Else
                mdlCommon.setJText(lblSTD, "標準在庫数", True, 0.0F)
            End If
            mdlCommon.setJText(lblONHND, "実在庫数", True, 0.0F)
            mdlCommon.setJText(lblONODR, "受領数", True, 0.0F)
            mdlCommon.setJText(lblREQD, "不足数", True, 0.0F)
            mdlCommon.setJText(lblStore, "保管場所", True, 0.0F)
            mdlCommon.setJText(lblUnitPrice, "総額", True, 0.0F)
            mdlCommon.setJText(lblHist, "履歴", True, 0.0F)
            mdlCommon.setJText(lblRemarks, "備考", True, 0.0F)
            mdlCommon.setJText(btnAttachAdd, "添付追加", True, 0.0F)
            mdlCommon.setJText(btnAttachDel, "添付削除", True, 0.0F)
            mdlCommon.setJText(lblAttachment, "添付ファイル", True, 0.0F)
            mdlCommon.setJText(lblFinishedPlan, "完成図書", True, 0.0F)
            mdlCommon.setJText(lblMaterials, "物質", True, 0.0F)
            mdlCommon.setJText(lblPWU, "使用場所", True, 0.0F)
            mdlCommon.setJText(lblIHMPart, "IHMパート", True, 0.0F)
            mdlCommon.setJText(lblIHMTable, "IHMテーブル", True, 0.0F)
            mdlCommon.setJText(btnPrevious, "<<前へ", True, 0.0F)
            mdlCommon.setJText(btnNext, "次へ>>", True, 0.0F)
            mdlCommon.setJText(btnModify, "修正", True, 0.0F)
            mdlCommon.setJText(btnAppend, "追加", True, 0.0F)
            mdlCommon.setJText(btnSave, "保存", True, 0.0F)
            mdlCommon.setJText(btnCancel, "キャンセル", True, 0.0F)
            mdlCommon.setJText(btnDelete, "削除", True, 0.0F)
            mdlCommon.setJText(btnPrint, "印刷", True, 0.0F)
            mdlCommon.setJText(btnPreview, "プレビュー", True, 0.0F)
            mdlCommon.setJText(btnClose, "閉じる", True, 0.0F)
            ' Row 0 holds the group titles at columns 0, 1, 4 and 7, and row 1 names the columns
            ' under them: consumption uses 1 to 3, ordering 4 to 6 and receipt 7 to 8.
            With sprHistory.Sheets(0).ColumnHeader
                .Cells(0, 0).Text = "日付"
                .Cells(0, 1).Text = "消費情報"
                .Cells(1, 1).Text = "数量"
                .Cells(1, 2).Text = "保守コード"
                .Cells(1, 3).Text = "保守作業"
                .Cells(0, 4).Text = "発注情報"
                .Cells(1, 4).Text = "数量"
                .Cells(1, 5).Text = "要求番号"
                .Cells(1, 6).Text = "合計金額"
                .Cells(0, 7).Text = "受領情報"
                .Cells(1, 7).Text = "数量"
                .Cells(1, 8).Text = "受領港"
            End With
            ColumnHeader1.Text = "添付"
            ColumnHeader2.Text = "ファイル名"
        End If

        ' The sorter is attached only after InitializeComponent has created the list view, and it
        ' is built with the argument 1.
        clbAttachFile.ListViewItemSorter = New ListViewItemComparer(1)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    End Sub
End Class
