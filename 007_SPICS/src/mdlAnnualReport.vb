' Builds and drives the annual report grid for a ship's spare parts. setAnnualRepTab labels the
' grid and buttons for the active form and language. setAnnualRepList then loads Parts_Master rows
' into the spreadsheet, and setAnnualDispMode switches controls between the initial, loaded and
' workflow states. In normal mode each row shows two stock snapshots taken from numbered ONHND
' columns, plus consumption, order and delivery totals for the report period, read from tables
' cached through OPEN/GET/CLOSE calls. CreateAnnualReport copies current stock into the next
' numbered column and writes the matching Annual_List row. The module-level report ID and slot
' numbers carry state between these steps.
Option Strict Off
Option Explicit On

Imports log4net

Module mdlAnnualReport
    Private ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Each of these four tables is filled by the OPEN case of its getAnnual* helper and filtered
    ''' by PARTS_Master_ID in the GET case, once per grid row. The CLOSE case disposes it. They hold
    ''' usable data only between those calls inside one setAnnualRepList pass, and GET must never
    ''' run before OPEN in that pass.
    ''' </summary>
    Private w_dtARPTCSMD As DataTable       '///// 2011/06/06 CSM History検索用テーブル(集計作業軽減のため）
    Private w_dtARPTORDR As DataTable       '///// 2012/09/10 ORDER History検索用テーブル(集計作業軽減のため）
    Private w_dtARPTDELIV As DataTable      '///// 2011/06/06 DELIV History検索用テーブル(集計作業軽減のため）
    Private w_dtARPTGENUINE As DataTable    '///// 2012/09/10 GENUINE_TYPE History検索用テーブル(集計作業軽減のため）

    ''' <summary>
    ''' setAnnualRepTab sets this from getAnnualListId just before setAnnualRepList reads it. It is
    ''' -1 when no report has a Made_On date. setAnnualRepList treats any value of 0 or less as an
    ''' empty grid and skips all part queries.
    ''' </summary>
    Public cmnAnnualListID As Long          '///// Annual_List_IDを保持
    ''' <summary>
    ''' Slot number of the report made just before the current one, as returned by
    ''' GetAnnualBeforeMakeNo. It names the ONHND column read into ONHNDL. When only one report
    ''' exists it equals cmnONHNDNoC, so both snapshot columns show the same numbers.
    ''' </summary>
    Public cmnONHNDNoL As Short             '///// ONHND Column No. (前回)
    ''' <summary>
    ''' Annual_List_No of the current report. It selects the Parts_Master column "ONHND" &amp; value
    ''' that feeds ONHNDC and the price total; for example, 4 reads ONHND4. CreateAnnualReport only
    ''' writes slot numbers from 1 to 12.
    ''' </summary>
    Public cmnONHNDNoC As Short             '///// ONHND Column No. (今回)

    '///// 年次報告書画面表示制御用 Mode 0:初期表示(フィルタ指定必要) 1:表示(期間有り) 2:表示(期間無し[ワークフロー])
    Public gARPDispMode As Integer
    '///// 2017/03/03 ----------

  '***********************************************************************
  ' Function:setAnnualRepTab()
  ' Action  :年次報告書初期表示の編集
  ' Param   : None                       (I/ )
  ' Return  : none                       (/O)
  ' Create  : 2010/01/22
  ' Update  : 2011/02/23  項目-数量合計追加
  ' Update  : 2011/06/06  (CSMDに１年間の最初から最後までのすべての数量）
  ' Update  : 2012/09/10  結果を考察  画面・帳票の注記
  ' Update  : 2012/11/08  初期の画面表示（総額）金額にかかわらず「US $」
  ' Update  : 2013/05/28  保管場所２.検索対象項目を追加
  ' Update  : 2015/09/29  マルチ通貨対応
  ' Update  : 2016/09/28  ランゲージ/摘要/ドクトリン等管理項目のマルチ設定対応
  '***********************************************************************
  Public Sub setAnnualRepTab()
    ' Order matters here. Header texts come first, then the report ID and list load, then the
    ' display mode, which depends on the loaded row count. glbCallFromWorkFlow is cleared at the
    ' end, so a workflow launch affects only the one load that follows it.
    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    ' objCaption and objTotalCaption point at the same-named labels on whichever main form SYSMODE
    ' selects: 0 picks the DALTETEC form, and any other value picks the HQS form.
    Dim objCaption As Label = Nothing
    Dim objTotalCaption As Label = Nothing
    Dim spr As FarPoint.Win.Spread.FpSpread = Nothing
    Dim cellDWGType As FarPoint.Win.Spread.CellType.ButtonCellType

    '///// controls
    If (glbAppInfo.SYSMODE = 0) Then     'DALTETEC mode
        With frmMain_DALTETEC
            spr = .sprAnnualRep
            objCaption = .lblARPTSHIP       'SHIP名
            objTotalCaption = .lblARPTGTotal
        End With
    Else                        'HQS mode
        With frmMain_HQS
            spr = .sprAnnualRep
            objCaption = .lblARPTSHIP       'SHIP名
            objTotalCaption = .lblARPTGTotal
        End With
    End If

    '.sprAnnualRepのキャプション

    objCaption.Text = makeShipTitle(1)
    ' The grand total caption carries the currency code from GetCurrencyCode. In Japanese mode
    ' this text is replaced further down by a fixed caption that has no code in it.
    objTotalCaption.Text = setIfLangText("Grand Total", "総計") & " (" & GetCurrencyCode() & ")"      '2015/09/29 ADD

    ' Header cell (0,4) sits above the Category column and must hold a ButtonCellType, because its
    ' caption is set through the cell type's Text rather than through the cell itself. Under
    ' Option Strict Off, any other cell type there fails the conversion at run time.
    cellDWGType = spr.Sheets(0).ColumnHeader.Cells(0, 4).CellType
    cellDWGType.Text = getControlValue("CONTROL_VAL1")

    ' Header (0,10) sits above the STD column and takes its text from CONTROL_VAL2. The Japanese
    ' branch below tests this text for "Rule", so this assignment must come before that branch.
    spr.Sheets(0).ColumnHeader.Cells(0, 10).Text = getControlValue("CONTROL_VAL2")        '2016/09/28 ADD

    ' Only the flag value "1" puts product labels over columns 19 and 20 (ItemCode and
    ' BudgetCode). The Japanese branch makes the same choice again with Japanese text.
    If getOptionValue("OPTION_FLAG19") = "1" Then     '2012/02/27
        With spr.Sheets(0).ColumnHeader
            .Cells(0, 19).Text = "Product No."
            .Cells(0, 20).Text = "Product" & vbCrLf & "Code"
        End With
    End If

    ' Only LANG 1 rewrites button, label and header texts. Under any other language they keep
    ' their existing captions, except for the cells set above.
    If glbAppInfo.LANG = 1 Then           'Japanese
        '.sprAnnualRepのキャプション
        setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.lblARPTTitle, frmMain_DALTETEC.lblARPTTitle), "- 年次報告書 -", True, 0)
        setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.btnARPTDetail, frmMain_DALTETEC.btnARPTDetail), "部品データ詳細", True, 0)
        setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.btnARPTSearch, frmMain_DALTETEC.btnARPTSearch), "コード検索", True, 0)
        setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.btnARPTFilter, frmMain_DALTETEC.btnARPTFilter), "フィルタ", True, 0)
        setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.btnARPTPrint, frmMain_DALTETEC.btnARPTPrint), "印刷", True, 0)
        setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.btnARPTPreview, frmMain_DALTETEC.btnARPTPreview), "プレビュー", True, 0)
        setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.btnARPTMenu, frmMain_DALTETEC.btnARPTMenu), "メニュー", True, 0)
        setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.btnARPTPeriod, frmMain_DALTETEC.btnARPTPeriod), "期間", True, 0)
        setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.lblARPTMadeOn, frmMain_DALTETEC.lblARPTMadeOn), "作成日", True, 0)
        setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.lblARPTMadeBy, frmMain_DALTETEC.lblARPTMadeBy), "作成者", True, 0)
        ' The modify, append, delete, comment and complete controls are renamed only on the
        ' DALTETEC form. The HQS branch just reselects the grid.
        If (glbAppInfo.SYSMODE = 0) Then     'DALTETEC mode
            spr = frmMain_DALTETEC.sprAnnualRep
            With frmMain_DALTETEC
                setJText(.btnARPTModify, "修正", True, 0)
                setJText(.btnARPTAppend, "追加", True, 0)
                setJText(.btnARPTDelete, "削除", True, 0)
                setJText(.lblARPTComment, "必要に応じて詳細画面で部品データを修正", True, 0)
                setJText(.btnARPTComplete, "完了", True, 0)
            End With
        Else
            With frmMain_HQS
                spr = .sprAnnualRep
            End With
        End If

        ' Row 0 holds the main captions and row 1 the sub-captions under two-row groups. Indices
        ' match ARPTClm positions: 14 and 15 are ONHNDL and ONHNDC, 16 to 18 are the three history
        ' sums, 21 is UNIT_PRICE, 22 StoresName, 24 REMARKS, and 25 and 26 are UNIT_P and UNIT_PL.
        With spr.Sheets(0).ColumnHeader
            .Cells(0, 0).Text = "コード"
            .Cells(0, 2).Text = "機器名称"
            .Cells(0, 3).Text = "部品名称"
            .Cells(0, 5).Text = "メーカーコード"
            .Cells(0, 6).Text = "図面番号"
            .Cells(0, 7).Text = "○純正品" & vbCrLf & "●汎用品"
            .Cells(0, 8).Text = "単位"
            .Cells(0, 9).Text = "稼働数"
            ' Example: CONTROL_VAL2 returned "Rule", so the header becomes the statutory stock
            ' caption. Any other value is replaced by the standard stock caption, and the control
            ' text is discarded.
            If .Cells(0, 10).Text = "Rule" Then     '基準のとき (0, 10)=Rule -> 法定在庫数
                .Cells(0, 10).Text = "法定" & vbCrLf & "在庫数"
            Else
                .Cells(0, 10).Text = "標準" & vbCrLf & "在庫数"
            End If
            '2010/09/15 MOD 2段組
            .Cells(0, 14).Text = "部品在庫数"
            .Cells(1, 14).Text = "最終記録"
            ' The font is read once from cell (1,14) before it is changed. Every sub-caption built
            ' from it is 0.5 smaller than that original, so all row-1 captions end up the same
            ' reduced size rather than shrinking step by step.
            Dim currentFont As System.Drawing.Font = .Cells(1, 14).Font
            ' Create a smaller font based on the current font.
            .Cells(1, 14).Font = New System.Drawing.Font(currentFont.FontFamily, currentFont.Size - 0.5, currentFont.Style, currentFont.Unit, 128)
            .Cells(1, 15).Text = "現部品"
            .Cells(1, 15).Font = New System.Drawing.Font(currentFont.FontFamily, currentFont.Size - 0.5, currentFont.Style, currentFont.Unit, 128)
            .Cells(0, 16).Text = "部品数量内訳"
            .Cells(1, 16).Text = "消耗部品数"
            .Cells(1, 16).Font = New System.Drawing.Font(currentFont.FontFamily, currentFont.Size - 0.5, currentFont.Style, currentFont.Unit, 128)
            .Cells(1, 17).Text = "要求数"
            .Cells(1, 17).Font = New System.Drawing.Font(currentFont.FontFamily, currentFont.Size - 0.5, currentFont.Style, currentFont.Unit, 128)
            .Cells(1, 18).Text = "受領数"
            .Cells(1, 18).Font = New System.Drawing.Font(currentFont.FontFamily, currentFont.Size - 0.5, currentFont.Style, currentFont.Unit, 128)
            ' A flag of "0" gives the drawing-information and budget captions, and any other value
            ' the product captions. This overwrites the English texts chosen above when the flag
            ' is "1".
            If getOptionValue("OPTION_FLAG19") = "0" Then     '2012/02/27 ADD
                .Cells(0, 19).Text = "図面情報" & vbCrLf & "(頁、品名番号)"
                .Cells(0, 20).Text = "予算" & vbCrLf & "区分"
            Else
                .Cells(0, 19).Text = "品名番号"
                .Cells(0, 20).Text = "品名" & vbCrLf & "コード"
            End If
            '2015/09/29 MOD -->
            .Cells(0, 25).Text = "価格情報"
            .Cells(1, 25).Text = "通貨単位"
            .Cells(1, 26).Text = "価格"
            '2015/09/29 MOD <--
            .Cells(0, 11).Text = "実" & vbCrLf & "在庫数"
            .Cells(0, 12).Text = "未" & vbCrLf & "受領数"
            .Cells(0, 13).Text = "不足" & vbCrLf & "部品数"
            .Cells(0, 21).Text = "価格"                     '追加
            .Cells(0, 22).Text = "保管場所"                 '追加
            .Cells(0, 24).Text = "備考"                    '追加
        End With

        '//// 2012/11/08 金額に関わらず「US $」 2015/09/29 MOD
        setJText(IIf(glbAppInfo.SYSMODE = 1, frmMain_HQS.lblARPTGTotal, frmMain_DALTETEC.lblARPTGTotal), "総額（US $）", True, 0)
    End If

    '///// 年次報告書リストの作成
    cmnAnnualListID = getAnnualListId()         '///// Annual_List_ID
    ' cmnAnnualListID must be stored before this call, because the Annual_List query and the slot
    ' lookup read it. The call uses the default mode, so it follows glbCallFromWorkFlow, which is
    ' reset only after this block.
    setAnnualRepList()

    '///// 年次報告書の制御関連
    setColumnWidth(DispNo.ANNUAL, 1, False)
    ' Outside a workflow, an empty sheet gives mode 0, which disables the action buttons, and any
    ' rows give mode 1. A workflow launch gives mode 2 whatever the row count.
    If glbCallFromWorkFlow = False Then
        If spr.Sheets(0).RowCount = 0 Then
            setAnnualDispMode(0)
        Else
            setAnnualDispMode(1)    '///// 初期表示時に画面表示モード=1(登録済み）
        End If

        '///// 2017/03/02 ワークフローからのモード判定
        gARPDispMode = 0
        ' Both branches toggle the filter button on the DALTETEC form, whichever SYSMODE is
        ' active.
        frmMain_DALTETEC.btnARPTFilter.Visible = True
        '///// 2017/03/02 ----------

    Else                                    'ワークフロー起動モード
        setAnnualDispMode(2)    '///// 初期表示時に画面表示モード=2(ワークフローからの起動）

        '///// 2017/03/02 ワークフローからのモード判定
        gARPDispMode = 1
        frmMain_DALTETEC.btnARPTFilter.Visible = False
        '///// 2017/03/02  ----------

    End If
    ' After this reset, later calls to setAnnualRepList with the default mode load the normal
    ' report view.
    glbCallFromWorkFlow = False

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

  End Sub

  '***********************************************************************
  ' Function:Public Sub setAnnualRepList()
  ' Action  :年次報告書リストの作成
  ' Param   :p_Mode=0:通常 1:ワークフローからの起動
  ' Return  : none                       (/O)
  ' Create  :2010/01/22
  ' Update  :2011/02/08  (数量合計数・ONHND#-1, ONHND#変更対応)
  ' Update  :2011/02/23  項目-数量合計追加
  ' Update  :2011/06/06  (CSMDに１年間の最初から最後までのすべての数量）
  ' Update  :2012/02/27  option flag 19:"1"  ship identification code変更対応
  ' Update  :2012/06/28  基準在庫数(£)・価格・合計価格を追加
  ' Update  :2013/05/28  Spare Parts Location 2対応
  ' Update  :2013/07/09  並び替え再表示
  ' Update  :2016/09/27  マルチ通貨対応
  ' Update  :2016/09/28  ランゲージ/摘要/ドクトリン等管理項目のマルチ設定対応
  ' Update  :2016/11/17  数量桁数設定対応
  ' Update  :2017/03/03  機器制限検索対応
  ' Update  :2017/09/11  会社ID、船ID対応
  '***********************************************************************
  Public Sub setAnnualRepList(Optional p_Mode As Integer = ARPTDispMode.Normal)
    ' Fills the grid in one pass. It counts matching Parts_Master rows to size a two-dimensional
    ' buffer, then reads the rows while looking up cached period totals. It trims the buffer when
    ' the genuine-type filter dropped rows and hands it to the sheet's data model in one SetArray
    ' call. p_Mode Normal follows glbCallFromWorkFlow; any other value forces that mode. The
    ' report period is read back from labels this method itself fills from Annual_List.
    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    Dim ObjForm As Form = Nothing       '2011/02/23 追加
    Dim spr As FarPoint.Win.Spread.FpSpread = Nothing

    Dim objCmdSHP As Object = Nothing
    Dim objCmdSHP_R As Object = Nothing
    Dim sheet As FarPoint.Win.Spread.SheetView

    Dim objCNNSHP As Object = Nothing

    Dim CustomFormatCurrency As String      '2015/09/27 ADD

    Dim StrSQL As String = ""
    Dim StrSQL_Count As String = ""

    Dim intMode As Integer = 0
    '///// 2017/03/02 ----------

    Dim DBRowCounter As Long = 0                                '////// 2010.09.17 ADD
    Dim sEquipCode As String = ""                                  '////// 2010.09.17 ADD
    Dim sPartsCode As String = ""                                  '////// 2010.09.17 ADD

    Dim decTotalValue As Double = 0                             '////// 2012.06.28 ADD

    ' This one format string drives three things: the UNIT_PL cell format, the grand total text
    ' and the rounding of each row before it is added to the total.
    CustomFormatCurrency = GetCurrencyFmt()                     '////// 2015/09/27 ADD
    CustomFormatCurrency = chgCurrencyFmtStr(CustomFormatCurrency)            '////// 2015/09/28 ADD

    ' The period and author labels are cleared first. A workflow load or an empty report therefore
    ' shows no period left over from an earlier load.
    If glbAppInfo.SYSMODE = 0 Then     'DALTETEC mode
        ObjForm = frmMain_DALTETEC
        frmMain_DALTETEC.lblARPTPeriodFrom.Text = ""
        frmMain_DALTETEC.lblARPTPeriodTo.Text = ""
        frmMain_DALTETEC.lbltARPTMadeOn.Text = ""
        frmMain_DALTETEC.lbltARPTMadeBy.Text = ""
    Else                        'HQS mode
        ObjForm = frmMain_HQS
        frmMain_HQS.lblARPTPeriodFrom.Text = ""
        frmMain_HQS.lblARPTPeriodTo.Text = ""
        frmMain_HQS.lbltARPTMadeOn.Text = ""
        frmMain_HQS.lbltARPTMadeBy.Text = ""
    End If

    ' The wait cursor is restored at the end of the method. The empty-report jump also reaches
    ' that restore, because it lands before it.
    ObjForm.Cursor = Cursors.WaitCursor

    '++++++++++++++++++++++++ Database openning +++++++++++++++++++++++++++++++++++
    '///// Ship database open
    objCNNSHP = openDatabase(glbCNN_SHPDB)
    ' objCmdSHP is bound to this connection once. The later setCommandObj calls pass Nothing as
    ' the connection and only swap the SQL text on the same command.
    setCommandObj(objCmdSHP, objCNNSHP, "")

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    If (glbAppInfo.SYSMODE = 0) Then     'DALTETEC mode
        spr = frmMain_DALTETEC.sprAnnualRep
    Else                        'HQS mode
        spr = frmMain_HQS.sprAnnualRep
    End If

    ' Layout stays suspended while data, visibility and formats are applied, and is resumed near
    ' the end. A jump to Close_DB still passes through the resume.
    spr.SuspendLayout()             '2011/02/23の追加(設計不良）
    sheet = spr.Sheets(0)

    If p_Mode = ARPTDispMode.Normal Then
        ' Assigning the flag to an Integer turns True into -1. Both later tests, against False and
        ' against 0, therefore see any workflow launch as nonzero.
        intMode = glbCallFromWorkFlow
    Else
        intMode = p_Mode
    End If
    '//// 2017/03/02 ----------

    If (intMode = False) Then

        '#### Get Annual_List_ID ####
        StrSQL = "SELECT * FROM Annual_List "      '2010/01/22
        ' Every query in this module repeats the company, ship and "DEPT_CODE='E'" filter. That
        ' exact "='E'" text is what the department Replace further down searches for.
        StrSQL = StrSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "     '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加
        StrSQL = StrSQL & "AND Annual_List_ID=" & cmnAnnualListID & ";"         '///// 最新の年次報告書リストID

        '定数化().cmnAnnualListIDの追加
        '///// Annual_List_ID を格納しておく。
        If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
            ' When INIT_DEPT is 0, every "='E'" in the statement becomes "<>'E'". The query then
            ' selects all departments other than E instead of E itself.
            StrSQL = Replace(StrSQL, "='E'", "<>'E'")
        End If

        setCommandObj(objCmdSHP, Nothing, StrSQL)

        objCmdSHP_R = setDataReader(objCmdSHP)

        ' Only the first matching row is used. If none matches, the slot numbers keep their values
        ' from an earlier load and the labels stay empty.
        If objCmdSHP_R.Read Then

            cmnONHNDNoC = NULLToZERO(objCmdSHP_R.Item("Annual_List_No"))          '今回のONHND Column for Parts_Master Class Id.
            cmnONHNDNoL = GetAnnualBeforeMakeNo(cmnONHNDNoC)                                '前回のONHND Column for Parts_Master
            If glbAppInfo.SYSMODE = 0 Then     'DALTETEC mode
                ' These labels are parsed back with convStrDate2 further down to get the report
                ' period. Whatever format DECODE_Date produces here must therefore be one
                ' convStrDate2 can read.
                frmMain_DALTETEC.lblARPTPeriodFrom.Text = DECODE_Date(objCmdSHP_R.Item("Period_Last"), 6)
                frmMain_DALTETEC.lblARPTPeriodTo.Text = DECODE_Date(objCmdSHP_R.Item("Period_Current"), 6)
                frmMain_DALTETEC.lbltARPTMadeOn.Text = DECODE_Date(objCmdSHP_R.Item("Made_On"), 6)
                frmMain_DALTETEC.lbltARPTMadeBy.Text = DECODE_Str(objCmdSHP_R.Item("Made_By"))
            Else
                frmMain_HQS.lblARPTPeriodFrom.Text = DECODE_Date(objCmdSHP_R.Item("Period_Last"), 6)
                frmMain_HQS.lblARPTPeriodTo.Text = DECODE_Date(objCmdSHP_R.Item("Period_Current"), 6)
                frmMain_HQS.lbltARPTMadeOn.Text = DECODE_Date(objCmdSHP_R.Item("Made_On"), 6)
                frmMain_HQS.lbltARPTMadeBy.Text = DECODE_Str(objCmdSHP_R.Item("Made_By"))
            End If
        End If
        closeDataReader(objCmdSHP_R)

        ' This catches getAnnualListId returning -1, meaning no dated report. The sheet is emptied
        ' but still sized to every ARPTClm column, so the visibility and format code after
        ' Close_DB can address each column. The jump skips all part queries and history loading.
        If cmnAnnualListID <= 0 Then            '///// データが無いとき
            sheet.RowCount = 0
            sheet.ColumnCount = ARPTClm.Maker_Name + 1        '///// 2010/02/19 追加
            '///// DBからのデータ取得完了 　データ無し

            GoTo Close_DB
        End If

        '///// Workflow通過後３（画面に表示した年次報告書をそのまま登録）
    End If
    '#### Change parameter "?." to "Parts_Master." in WHERE-clause ####
    glbFilter.StrWhere = Replace(glbFilter.StrWhere, "?.", "Parts_Master.")          '///// 2010/01/25


    '#### Get the row count (The number of Parts_Master records) ####
    '#### The order by item_code, equip_code and others ####
    StrSQL_Count = "SELECT Count(*) FROM Parts_Master "
    ' The LEFT JOIN keeps every Parts_Master row and lets the filter text refer to CODE_CONV
    ' columns. A part with more than one matching CODE_CONV row is counted and read once per
    ' match.
    StrSQL_Count &= "LEFT JOIN CODE_CONV ON ( Parts_Master.COMPANY_ID = CODE_CONV.COMPANY_ID) AND (Parts_Master.SHIP_ID = CODE_CONV.SHIP_ID) "
    StrSQL_Count &= "AND (Parts_Master.DEPT_CODE = CODE_CONV.DEPT_CODE) AND (Parts_Master.Equip_Code = CODE_CONV.Equip_Code) "
    StrSQL_Count &= "AND (Parts_Master." & glbPartsCodeFieldName & " = CODE_CONV." & glbPartsCodeFieldName & ") "

    StrSQL_Count &= "WHERE Parts_Master.COMPANY_ID=" & glbCompanyID & " AND Parts_Master.SHIP_ID=" & glbAppInfo.SHIP_ID & " AND Parts_Master.DEPT_CODE='E' "     '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加
    ' Rows flagged D are left out. The explicit IS NULL test keeps rows without a flag, since a
    ' NULL never satisfies <>'D' in SQL.
    StrSQL_Count &= "AND (Parts_Master.APPLICATION_FLAG<>'D' Or Parts_Master.APPLICATION_FLAG Is NULL) "     '///// 削除扱いでない？　(D='削除')
    ' Parts filed under the temporary equipment code glbTempEquipCode never appear in the report.
    StrSQL_Count &= "AND Parts_Master.EQUIP_CODE<>'" & glbTempEquipCode & "' "

    ' The filter text is appended only when the filter is enabled. Its "?." prefixes were
    ' rewritten above, and that rewritten text is stored back into glbFilter.StrWhere, so the
    ' change outlasts this call.
    If glbFilter.Enable Then
        StrSQL_Count &= " And " & glbFilter.StrWhere
    End If

    If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
        StrSQL_Count = Replace(StrSQL_Count, "='E'", "<>'E'")
    End If

    setCommandObj(objCmdSHP, Nothing, StrSQL_Count)
    ' The scalar count sizes both the sheet and the buffer. It is taken before the genuine-type
    ' filter, so it is only an upper bound on the rows finally shown.
    sheet.RowCount = objCmdSHP.ExecuteScalar

    '########################################################################
    '### COLMN COUNT
    '########################################################################
    sheet.ColumnCount = ARPTClm.Maker_Name + 1        '///// 2010/02/19

    '##########################################################################
    '##########################################################################

    '#### Execute DB searching ####
    StrSQL = Replace(StrSQL_Count, "Count(*)", "Parts_Master.*")     '///// 2010/01/22
    ' Reusing the count statement keeps the select on exactly the same joins and filters. Sort
    ' type 1 orders by equipment and then part code. Other types put Item_Code first, which can
    ' split rows of one equipment code apart; that matters for the gray marking later.
    If (glbAppOpt.valSortType = 1) Then
        StrSQL = StrSQL & " ORDER BY Parts_Master.Equip_Code, Parts_Master." & glbPartsCodeFieldName & ";"
    Else
        StrSQL = StrSQL & " ORDER BY Item_Code, Parts_Master.Equip_Code, Parts_Master." & glbPartsCodeFieldName & ";"
    End If

    If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
        StrSQL = Replace(StrSQL, "='E'", "<>'E'")
    End If

    setCommandObj(objCmdSHP, Nothing, StrSQL)

    ' This reader stays open through the whole row loop, while the lookup helpers below use their
    ' own connections or cached tables.
    objCmdSHP_R = setDataReader(objCmdSHP)  'Parts_Master reader

    '前期（最新年次報告書）の項目「CSMD」に直近１年間のCSMDの履歴テーブルから累積数量を取得(残数を算出するため)
    '///// 2011/06/06 １年間をCSMD,ORDER,DELIVが履歴テーブル取得
    Dim strSTART As Date
    Dim strEND As Date
    '///// 2010/02/19 ----------
    If glbAppInfo.SYSMODE = 0 Then                             'DALTETEC mode
        ' The period bounds come from the labels filled from Annual_List. In workflow mode those
        ' labels were cleared, and the history sums that use the bounds are looked up only in
        ' normal mode.
        strSTART = convStrDate2(frmMain_DALTETEC.lblARPTPeriodFrom.Text)
        strEND = convStrDate2(frmMain_DALTETEC.lblARPTPeriodTo.Text)

    Else                                                    'HQS mode
        strSTART = convStrDate2(frmMain_HQS.lblARPTPeriodFrom.Text)
        strEND = convStrDate2(frmMain_HQS.lblARPTPeriodTo.Text)
    End If

    '//// 2012.06.20 ADD (基準在庫数 TOTAL)
    decTotalValue = 0

    ' The five lookups follow the same OPEN, per-row GET, CLOSE pattern. OPEN runs before the loop
    ' so each row is answered from memory rather than a new query.
    makeCategoryCode("OPEN", Nothing)
    getStoresShortName("OPEN", 0)      '///// 2013/03/02
    '///// 2012/9/10 追加
    getAnnualCSMDSum("OPEN", strSTART, strEND)
    getAnnualORDRSum("OPEN", strSTART, strEND)
    getAnnualDELIVSum("OPEN", strSTART, strEND)
    getAnnualGenuineType("OPEN", strSTART, strEND)
    '///// 2012/09/10 -----

    '#### Read the selected parts information for grid ####
    Dim StrVal(spr.Sheets(0).RowCount, spr.Sheets(0).ColumnCount) As Object
    ' StrVal was declared with upper bounds of RowCount and ColumnCount, so it has one spare row
    ' and one spare column. DBRowCounter is the next buffer row to fill and, after the loop, the
    ' number of rows kept.
    DBRowCounter = 0                                    '///// 2010/09/17 データ取得数を保持
    Do While objCmdSHP_R.Read
        '///// Category Codeに変換する。
        GetCustomCode(objCmdSHP_R.Item("Equip_Code"), getFormatPartsCode(objCmdSHP_R.Item(glbPartsCodeFieldName)), sEquipCode, sPartsCode)
        StrVal(DBRowCounter, 0) = sEquipCode                                           'CustomCodeから
        StrVal(DBRowCounter, 1) = sPartsCode                                           'CustomCodeから

        StrVal(DBRowCounter, 2) = DECODE_Str(objCmdSHP_R.Item("Equip_Name"))       'Name of ship's equipment
        StrVal(DBRowCounter, 3) = DECODE_Str(objCmdSHP_R.Item("Parts_Name"))       'Name of parts

		' makeCategoryCode gets the current reader row and returns the category text for this
		' part.
		StrVal(DBRowCounter, ARPTClm.Category) = makeCategoryCode("GET", objCmdSHP_R) 'Category Code
        StrVal(DBRowCounter, ARPTClm.Mfg_Code) = DECODE_Str(objCmdSHP_R.Item("Mfg_Code"))

        StrVal(DBRowCounter, ARPTClm.DWGNo) = strCatDWGNo(objCmdSHP_R)

        StrVal(DBRowCounter, ARPTClm.UNIT) = DECODE_Str(objCmdSHP_R.Item("UNIT"))       '///// 2011/02/18 
        'START 2022/09/05 ONHNDを逐次利用のColumn(計算用占拠サイズ　=100)となったので
        StrVal(DBRowCounter, ARPTClm.WORKING) = NULLToZERO(objCmdSHP_R.Item("WORKING"))
        StrVal(DBRowCounter, ARPTClm.STD) = NULLToZERO(objCmdSHP_R.Item("STD"))
        'END 2022/09/05 ONHNDを逐次利用のColumn(計算用占拠サイズ　=100)となったので

        If intMode = False Then             '///// 新規登録(次年度申請中)
            ' cmnONHNDNoC is above 0 only when the Annual_List read found a slot. Otherwise the
            ' annual, price and store columns of the row are left unset and no genuine-type
            ' filtering happens.
            If (cmnONHNDNoC > 0) Then    '年次報告書リストあり
                ' The live counts are zeroed because their columns are hidden in normal mode.
                StrVal(DBRowCounter, ARPTClm.ONHND) = 0                        '2012/02/27 ADD
                StrVal(DBRowCounter, ARPTClm.ONODR) = 0                  '2012/02/27 ADD
                StrVal(DBRowCounter, ARPTClm.REQD) = 0                   '2012/02/27 ADD
                ' Example: with cmnONHNDNoL 2 and cmnONHNDNoC 3, ONHNDL reads ONHND2 and ONHNDC
                ' reads ONHND3. CreateAnnualReport filled each of these columns with the stock of
                ' that moment when its report was made.
                StrVal(DBRowCounter, ARPTClm.ONHNDL) = NULLToZERO(objCmdSHP_R.Item("ONHND" & cmnONHNDNoL))       '///// 2011/02/18 
                StrVal(DBRowCounter, ARPTClm.ONHNDC) = NULLToZERO(objCmdSHP_R.Item("ONHND" & cmnONHNDNoC))       '///// 2011/02/18 
                ' All three sums come from the tables loaded by OPEN for the same period. A part
                ' with no history in the period gets 0.
                StrVal(DBRowCounter, ARPTClm.CSMDSum) = getAnnualCSMDSum("GET", strSTART, strEND, objCmdSHP_R.Item("PARTS_Master_ID"))                      '///// 2010/02/18
                StrVal(DBRowCounter, ARPTClm.ORDERSum) = getAnnualORDRSum("GET", strSTART, strEND, objCmdSHP_R.Item("PARTS_Master_ID"))                     '///// 2010/02/18
                StrVal(DBRowCounter, ARPTClm.DELIVSum) = getAnnualDELIVSum("GET", strSTART, strEND, objCmdSHP_R.Item("PARTS_Master_ID"))                   '///// 2010/02/18

                '//// 2012/09/10 ＧＥＮＵＩＮＥータイプを取得
                Dim strGENUINE_TYPE As String = getAnnualGenuineType("GET", strSTART, strEND, objCmdSHP_R.Item("PARTS_Master_ID"))

                '//// 2017/03/03 機器制限検索
                '-- FilterGenuineTypeのListIndex(0:指定なし 1:純正品 2:汎用品)
                Select Case glbFilter.GenuineType
                    ' Filter 1 keeps only parts classed ○ and filter 2 only ●. Continue Do leaves
                    ' DBRowCounter unchanged, so the next kept part overwrites the half-filled
                    ' buffer row. Mixed or missing history yields "" and is dropped by both
                    ' filters.
                    Case 1
                        If strGENUINE_TYPE <> "○" Then Continue Do
                    Case 2
                        If strGENUINE_TYPE <> "●" Then Continue Do
                End Select
                '//// 2017/03/03  ----------

                StrVal(DBRowCounter, ARPTClm.GenuineType) = strGENUINE_TYPE     '汎用品タイプを取得（純正品/汎用品)
                StrVal(DBRowCounter, ARPTClm.ItemCode) = DECODE_Str(objCmdSHP_R.Item("Item_Code"))
                StrVal(DBRowCounter, ARPTClm.BudgetCode) = DECODE_Str(objCmdSHP_R.Item("Budget_Code"))
                ' UNIT_PRICE and UNIT_P hold the same unit price. Only one of the two columns is
                ' visible in each mode.
                StrVal(DBRowCounter, ARPTClm.UNIT_PRICE) = NULLToZERO(objCmdSHP_R.Item("Unit_Price"))
                StrVal(DBRowCounter, ARPTClm.StoresName) = getStoresShortName("GET", objCmdSHP_R.Item("Stores_Master_ID"))
                '///// 2013/05/28 ADD -->
                StrVal(DBRowCounter, ARPTClm.Stores_Code2) = DECODE_Str(objCmdSHP_R.Item("Stores_Code2"))
                '///// 2013/05/28 ADD <--
                StrVal(DBRowCounter, ARPTClm.REMARKS) = DECODE_Str(objCmdSHP_R.Item("REMARKS"))
                StrVal(DBRowCounter, ARPTClm.UNIT_P) = NULLToZERO(objCmdSHP_R.Item("Unit_Price"))                '//// 2012.06.20 ADD (基準在庫数£)
                ' Example: unit price 12.5 and ONHND3 = 4 give UNIT_PL 50. Like ONHNDC, UNIT_PL
                ' uses the current report's snapshot.
                StrVal(DBRowCounter, ARPTClm.UNIT_PL) = NULLToZERO(objCmdSHP_R.Item("Unit_Price")) * NULLToZERO(objCmdSHP_R.Item("ONHND" & cmnONHNDNoC))    '//// 2012.06.26 ADD (基準在庫数£)
                '//// 2012.06.26 ADD (基準在庫数£ TOTAL)
                decTotalValue = decTotalValue + CDbl(CDbl(StrVal(DBRowCounter, ARPTClm.UNIT_PL)).ToString(CustomFormatCurrency))
            End If

        Else                                '2011/02/23 修正
            ' Workflow mode shows live stock, order and requirement counts from Parts_Master and
            ' zeroes every annual and price column, so the grand total stays 0.
            StrVal(DBRowCounter, ARPTClm.ONHND) = NULLToZERO(objCmdSHP_R.Item("ONHND"))      '2011/02/18 実在庫数
            StrVal(DBRowCounter, ARPTClm.ONODR) = NULLToZERO(objCmdSHP_R.Item("ONODR"))      '2011/02/18 未受領数
            StrVal(DBRowCounter, ARPTClm.REQD) = NULLToZERO(objCmdSHP_R.Item("REQD"))      '2011/02/18
            StrVal(DBRowCounter, ARPTClm.ONHNDL) = 0                                                    '2012/02/27 ADD
            StrVal(DBRowCounter, ARPTClm.ONHNDC) = 0                                                    '2012/02/27 ADD
            StrVal(DBRowCounter, ARPTClm.CSMDSum) = 0                                                   '2012/02/27 ADD
            StrVal(DBRowCounter, ARPTClm.ORDERSum) = 0                                                   '2012/02/27 ADD
            StrVal(DBRowCounter, ARPTClm.DELIVSum) = 0                                                  '2012/02/27 ADD
            StrVal(DBRowCounter, ARPTClm.ItemCode) = DECODE_Str(objCmdSHP_R.Item("Item_Code"))
            StrVal(DBRowCounter, ARPTClm.BudgetCode) = DECODE_Str(objCmdSHP_R.Item("Budget_Code"))
            StrVal(DBRowCounter, ARPTClm.UNIT_PRICE) = NULLToZERO(objCmdSHP_R.Item("Unit_Price"))
            StrVal(DBRowCounter, ARPTClm.StoresName) = getStoresShortName("GET", objCmdSHP_R.Item("Stores_Master_ID"))
            '///// 2013/05/28 ADD -->

            StrVal(DBRowCounter, ARPTClm.Stores_Code2) = DECODE_Str(objCmdSHP_R.Item("Stores_Code2"))
            '///// 2013/05/28 ADD <--
            StrVal(DBRowCounter, ARPTClm.REMARKS) = DECODE_Str(objCmdSHP_R.Item("REMARKS"))
            StrVal(DBRowCounter, ARPTClm.UNIT_P) = 0                                        '//// 2012.06.20 ADD (基準在庫数£)
            StrVal(DBRowCounter, ARPTClm.UNIT_PL) = 0                                                      '//// 2012.06.26 ADD (基準在庫数£)
        End If

        '2010/09/15 add
        StrVal(DBRowCounter, ARPTClm.PARTS_Master_ID) = objCmdSHP_R.Item("PARTS_Master_ID")
        StrVal(DBRowCounter, ARPTClm.Dwg_No1) = DECODE_Str(objCmdSHP_R.Item("Dwg_No1"))
        StrVal(DBRowCounter, ARPTClm.Dwg_No2) = DECODE_Str(objCmdSHP_R.Item("Dwg_No2"))
        StrVal(DBRowCounter, ARPTClm.Maker_Name) = DECODE_Str(objCmdSHP_R.Item("Maker_Name"))

        ' The counter moves only for kept rows, which is what makes filtered rows disappear.
        DBRowCounter = DBRowCounter + 1

    Loop
    '#### Close the data reader ####
    closeDataReader(objCmdSHP_R)

    ' The lookup caches are released only after the reader is closed and the loop is finished. A
    ' later GET would need a fresh OPEN.
    makeCategoryCode("CLOSE", Nothing)
    getStoresShortName("CLOSE", 0)                 '///// 2013/03/02
    '///// 2012/9/10 追加
    getAnnualCSMDSum("CLOSE")
    getAnnualORDRSum("CLOSE")
    getAnnualDELIVSum("CLOSE")
    getAnnualGenuineType("CLOSE")
    '///// 2012/09/10----------
    '2011/02/18 ---------- TO HERE

    'START 2008/07/04 

    Dim vv As FarPoint.Win.Spread.Model.DefaultSheetDataModel
    ' The data model takes the whole buffer at once, which avoids setting each cell separately.
    vv = sheet.Models.Data

    ' When the filter dropped rows, only the first DBRowCounter rows are copied into a smaller
    ' buffer, and the sheet shrinks to that count. Example: the count gave 120 and 15 rows were
    ' filtered, so the sheet ends with 105 rows and no blank rows at the bottom.
    If (spr.Sheets(0).RowCount <> DBRowCounter) Then                '///// 2010/09/17 MOD
        Dim buf(DBRowCounter, spr.Sheets(0).ColumnCount) As Object
        For iRow As Long = 0 To DBRowCounter - 1
            For iCol As Long = 0 To spr.Sheets(0).ColumnCount - 1
                buf(iRow, iCol) = StrVal(iRow, iCol)
            Next
        Next

        sheet.RowCount = DBRowCounter
        vv.SetArray(0, 0, buf)
    Else
        ' With no rows dropped, the full buffer is passed directly and the sheet keeps the count
        ' taken from the database.
        vv.SetArray(0, 0, StrVal)
    End If

    '//////////////////////////////////////////////////////////////////////////////////////////
    '// コードの背景色を設定
    '//////////////////////////////////////////////////////////////////////////////////////////
    For ILoop As Integer = 1 To spr.Sheets(0).RowCount - 1
        If sheet.Cells(ILoop - 1, 0).Value = spr.Sheets(0).Cells(ILoop, 0).Value Then
            sheet.Cells(ILoop, 0).ForeColor = Color.Gray
            sheet.Cells(ILoop, 2).ForeColor = Color.Gray
        End If
    Next

    '///////// 2011/02/23 追加
Close_DB:
    ' Both the normal path and the empty-report jump arrive here. Everything from this point on,
    ' including resorting, column visibility and the totals, runs in both cases.
    closeDatabase(objCNNSHP)

    subDispose(objCmdSHP_R)
    subDispose(objCmdSHP)
    '2013/07/08 ADD -->
    'cell typeをTEXT TYPEに変更しているため
    ReSort(spr, 0, ARPTClm.PartsCode, ARPTClm.ItemCode)
    '2013/07/08 ADD <--

    Dim i As Integer
    ' Any column that shows a sort indicator has it reset after ReSort, so no header arrow is left
    ' showing.
    For i = 0 To (sheet.ColumnCount - 1)
        If sheet.ColumnHeader.Columns(i).ShowSortIndicator = True Then
            sheet.ColumnHeader.Columns(i).SortIndicator = FarPoint.Win.Spread.Model.SortIndicator.None
        End If
    Next i

    ' Mode 0 shows the snapshot, sum and price columns and hides the live counts and store
    ' details. Any other mode shows the reverse. ItemCode and BudgetCode are visible in both.
    If intMode = 0 Then
        sheet.Columns(ARPTClm.ONHND).Visible = False
        sheet.Columns(ARPTClm.ONODR).Visible = False
        sheet.Columns(ARPTClm.REQD).Visible = False
        sheet.Columns(ARPTClm.ONHNDL).Visible = True
        sheet.Columns(ARPTClm.ONHNDC).Visible = True
        sheet.Columns(ARPTClm.CSMDSum).Visible = True
        sheet.Columns(ARPTClm.ORDERSum).Visible = True
        sheet.Columns(ARPTClm.DELIVSum).Visible = True
        sheet.Columns(ARPTClm.ItemCode).Visible = True
        sheet.Columns(ARPTClm.BudgetCode).Visible = True
        sheet.Columns(ARPTClm.UNIT_PRICE).Visible = False
        sheet.Columns(ARPTClm.StoresName).Visible = False
        sheet.Columns(ARPTClm.Stores_Code2).Visible = False
        sheet.Columns(ARPTClm.REMARKS).Visible = False
        sheet.Columns(ARPTClm.UNIT_P).Visible = True
        sheet.Columns(ARPTClm.UNIT_PL).Visible = True
    Else
        sheet.Columns(ARPTClm.ONHND).Visible = True
        sheet.Columns(ARPTClm.ONODR).Visible = True
        sheet.Columns(ARPTClm.REQD).Visible = True
        sheet.Columns(ARPTClm.ONHNDL).Visible = False
        sheet.Columns(ARPTClm.ONHNDC).Visible = False
        sheet.Columns(ARPTClm.CSMDSum).Visible = False
        sheet.Columns(ARPTClm.ORDERSum).Visible = False
        sheet.Columns(ARPTClm.DELIVSum).Visible = False
        sheet.Columns(ARPTClm.ItemCode).Visible = True
        sheet.Columns(ARPTClm.BudgetCode).Visible = True
        sheet.Columns(ARPTClm.UNIT_PRICE).Visible = True
        sheet.Columns(ARPTClm.StoresName).Visible = True
        sheet.Columns(ARPTClm.Stores_Code2).Visible = True
        sheet.Columns(ARPTClm.REMARKS).Visible = True
        sheet.Columns(ARPTClm.UNIT_P).Visible = False
        sheet.Columns(ARPTClm.UNIT_PL).Visible = False
    End If
    ' The four trailing columns from PARTS_Master_ID to Maker_Name are hidden in every mode.
    For i = ARPTClm.PARTS_Master_ID To ARPTClm.Maker_Name
        sheet.Columns(i).Visible = False
    Next

    '////////// 2011/02/23 
    sheet.Columns(ARPTClm.EquipCode).AllowAutoSort = True     'コード
    sheet.Columns(ARPTClm.EquipName).AllowAutoSort = True     '機器名称
    sheet.Columns(ARPTClm.PartsName).AllowAutoSort = True     '部品名称
    sheet.Columns(ARPTClm.Mfg_Code).AllowAutoSort = True          'MFG CODE
    sheet.Columns(ARPTClm.DWGNo).AllowAutoSort = True             '図面番号
    sheet.Columns(ARPTClm.ItemCode).AllowAutoSort = True     '予算区分

    Dim genCell As FarPoint.Win.Spread.CellType.GeneralCellType        '2013/07/23 ADD
    '//// 2015/09/28 ADD -->
    genCell = sheet.Columns(ARPTClm.UNIT_PL).CellType
    genCell.FormatString = CustomFormatCurrency
    '//// 2015/09/28 ADD <--

    spr.ResumeLayout(True)
    ' The DALTETEC form shows the grand total only in normal mode. The HQS form always shows it,
    ' which means 0 after a workflow load, since the total grows only in normal mode.
    If (glbAppInfo.SYSMODE = 0) Then     'DALTETEC mode
        If intMode = 0 Then
            frmMain_DALTETEC.lblARPTGTotal.Visible = True
            frmMain_DALTETEC.lbltARPTGTotal.Visible = True
            '//// 2012.06.20 ADD -->総額
            frmMain_DALTETEC.lbltARPTGTotal.Text = decTotalValue.ToString(CustomFormatCurrency)          '2015/09/28 MOD
            '//// 2012.06.20 ADD <--
        Else
            frmMain_DALTETEC.lblARPTGTotal.Visible = False
            frmMain_DALTETEC.lbltARPTGTotal.Visible = False
            frmMain_DALTETEC.lbltARPTGTotal.Text = ""
        End If

        ' In DALTETEC mode the genuine/generic column is never shown, even though it is filled and used
        ' by the filter.
        sheet.Columns(ARPTClm.GenuineType).Visible = False
    Else                        'HQS mode
        frmMain_HQS.lblARPTGTotal.Visible = True
        frmMain_HQS.lbltARPTGTotal.Visible = True

        '//// 2012.06.20 ADD -->
        frmMain_HQS.lbltARPTGTotal.Text = decTotalValue.ToString(CustomFormatCurrency)          '2015/09/28 MOD
        '//// 2012.06.20 ADD <--

        'HQSの印刷パターン
    End If

    'Update the DB size
    Dim objStatusBar As ToolStripStatusLabel = Nothing

    If glbAppInfo.SYSMODE = 0 Then     'DALTETEC mode
        objStatusBar = frmMain_DALTETEC.stsDBSIZE
    Else                        'HQS mode
        objStatusBar = frmMain_HQS.stsDBSIZE
    End If
    ' The status text gives position over count: "1 / N" for a filled sheet and "0 / 0" when the
    ' sheet is empty.
    If sheet.RowCount = 0 Then
        objStatusBar.Text = "0 / 0"
    Else
        objStatusBar.Text = ("1 / " & sheet.RowCount.ToString)
    End If

    '///// Active row indexを指定
    spr.Sheets(0).ActiveRowIndex = 0
    ' The active cell moves to (0,0), which is selected and scrolled into view, and the grid takes
    ' focus. This happens even when the sheet has no rows.
    spr.Sheets(0).ActiveColumnIndex = 0
    spr.Sheets(0).AddSelection(0, 0, 1, 1)
    spr.SetViewportTopRow(0, 0)
    spr.Select()

    ObjForm.Cursor = Cursors.Default

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

  End Sub

  '***********************************************************************
  ' Function:Public Sub setAnnualDispMode(p_mode as integer)
  ' Action  :年次報告書の表示コントロール関連
  ' Param   : Integer p_Mode
  ' Return  :none                      (/O)
  ' Create  :2010/01/22
  ' Update  :2013/01/22  基準在庫数(£)を追加
  '***********************************************************************
  Public Sub setAnnualDispMode(p_mode As Integer)
    ' The modes are 0 for nothing loaded, 1 for a loaded report and 2 for a workflow launch. On
    ' the DALTETEC form, mode 2 hides the period and author labels, shows the editing controls and
    ' calls setOperationMode with 1 instead of 2; values outside 0 to 2 change nothing there. The
    ' HQS form treats every nonzero value like mode 1.
    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    Dim frmARPT As frmMain_DALTETEC
    Dim frmARPT_HQS As frmMain_HQS
    Dim sheet As FarPoint.Win.Spread.SheetView

    If (glbAppInfo.SYSMODE = 0) Then     'DALTETEC mode

        '///// class variable
        frmARPT = frmMain_DALTETEC

        Select Case p_mode

            '初期状態
            Case 0
                '///// Label
                With frmARPT
                    .lblARPTPeriodFrom.Visible = True
                    .lblARPTPeriodSepa.Visible = True
                    .lblARPTPeriodTo.Visible = True
                    .lblARPTMadeOn.Visible = True
                    .lbltARPTMadeOn.Visible = True
                    .lblARPTMadeBy.Visible = True
                    .lbltARPTMadeBy.Visible = True

                    '///// button
                    .btnARPTPeriod.Visible = True
                    ' In mode 0, search, preview, print and filter are disabled, and the period
                    ' button is shown but cannot be pressed.
                    .btnARPTPeriod.Enabled = False
                    .btnARPTSearch.Enabled = False
                    .btnARPTPreview.Enabled = False
                    .btnARPTPrint.Enabled = False
                    .btnARPTFilter.Enabled = False
                    .btnARPTDetail.Visible = False

                    .btnARPTModify.Visible = False
                    .btnARPTAppend.Visible = False
                    .btnARPTDelete.Visible = False
                    .lblARPTComment.Visible = False
                    .lblARPTArrow.Visible = False
                    .btnARPTComplete.Visible = False
                    setOperationMode(frmARPT.sprAnnualRep.Sheets(0), 2)
                End With

            'データ有り状態(検索）
            Case 1
                '///// Label
                With frmARPT
                    .lblARPTPeriodFrom.Visible = True
                    .lblARPTPeriodSepa.Visible = True
                    .lblARPTPeriodTo.Visible = True
                    .lblARPTMadeOn.Visible = True
                    .lbltARPTMadeOn.Visible = True
                    .lblARPTMadeBy.Visible = True
                    .lbltARPTMadeBy.Visible = True

                    '///// button
                    .btnARPTPeriod.Visible = True
                    '///// Buttons
                    .btnARPTPeriod.Enabled = True
                    .btnARPTSearch.Enabled = True
                    .btnARPTPreview.Enabled = True
                    .btnARPTPrint.Enabled = True
                    .btnARPTFilter.Enabled = True
                    .btnARPTDetail.Visible = False

                    .btnARPTModify.Visible = False
                    .btnARPTAppend.Visible = False
                    .btnARPTDelete.Visible = False
                    .lblARPTComment.Visible = False
                    .lblARPTArrow.Visible = False
                    .btnARPTComplete.Visible = False
                    setOperationMode(frmARPT.sprAnnualRep.Sheets(0), 2)
                End With

            '不一致検索状態
            Case 2
                '///// Label
                With frmARPT
                    ' Mode 2 hides the period labels and the period button but never changes
                    ' btnARPTPeriod.Enabled, so that button keeps whatever enabled state it had.
                    .lblARPTPeriodFrom.Visible = False
                    .lblARPTPeriodSepa.Visible = False
                    .lblARPTPeriodTo.Visible = False
                    .lblARPTMadeOn.Visible = False
                    .lbltARPTMadeOn.Visible = False
                    .lblARPTMadeBy.Visible = False
                    .lbltARPTMadeBy.Visible = False
                    .btnARPTPeriod.Visible = False

                    '///// Buttons
                    .btnARPTSearch.Enabled = True
                    .btnARPTPreview.Enabled = True
                    .btnARPTPrint.Enabled = True
                    .btnARPTFilter.Enabled = True
                    .btnARPTDetail.Visible = True

                    .btnARPTModify.Visible = True
                    .btnARPTAppend.Visible = True
                    .btnARPTDelete.Visible = True
                    .lblARPTComment.Visible = True
                    .lblARPTArrow.Visible = True
                    .btnARPTComplete.Visible = True
                    ' This is the only case that passes 1 to setOperationMode. Every other case in
                    ' this method passes 2.
                    setOperationMode(frmARPT.sprAnnualRep.Sheets(0), 1)
                End With
        End Select

        ' Setting the local variables to Nothing only drops the references. The default form
        ' instances stay as they are.
        frmARPT = Nothing
    Else
        '///// class variable
        frmARPT_HQS = frmMain_HQS

        Select Case p_mode

            '初期状態
            Case 0
                '///// Label
                With frmARPT_HQS           '2011/01/26 Annually report exchange of button position.
                    .lblARPTPeriodFrom.Visible = True
                    .lblARPTPeriodSepa.Visible = True
                    .lblARPTPeriodTo.Visible = True
                    .lblARPTMadeOn.Visible = True
                    .lbltARPTMadeOn.Visible = True
                    .lblARPTMadeBy.Visible = True
                    .lbltARPTMadeBy.Visible = True

                    '///// button
                    .btnARPTPeriod.Visible = True
                    '///// Buttons
                    .btnARPTPeriod.Enabled = False
                    .btnARPTSearch.Enabled = False
                    .btnARPTPreview.Enabled = False
                    .btnARPTPrint.Enabled = False
                    .btnARPTFilter.Enabled = False
                    .btnARPTDetail.Visible = False
                    ' HQS mode 0 mirrors the DALTETEC initial state, but there are no editing
                    ' controls to hide.
                    setOperationMode(frmARPT_HQS.sprAnnualRep.Sheets(0), 2)
                End With

            'データ有り状態
            Case Else
                '///// Label
                With frmARPT_HQS           '2011/01/26 Annually report exchange of button position.
                    .lblARPTPeriodFrom.Visible = True
                    .lblARPTPeriodSepa.Visible = True
                    .lblARPTPeriodTo.Visible = True
                    .lblARPTMadeOn.Visible = True
                    .lbltARPTMadeOn.Visible = True
                    .lblARPTMadeBy.Visible = True
                    .lbltARPTMadeBy.Visible = True

                    '///// button
                    .btnARPTPeriod.Visible = True
                    '///// Buttons
                    .btnARPTPeriod.Enabled = True
                    .btnARPTSearch.Enabled = True
                    .btnARPTPreview.Enabled = True
                    .btnARPTPrint.Enabled = True
                    .btnARPTFilter.Enabled = True
                    ' With data loaded, the HQS form shows the detail button, which the DALTETEC
                    ' form shows only in mode 2.
                    .btnARPTDetail.Visible = True
                    setOperationMode(frmARPT_HQS.sprAnnualRep.Sheets(0), 2)
                End With

        End Select

        frmARPT_HQS = Nothing
    End If

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

  End Sub

    '***********************************************************************
    '* Function:Private Function getAnnualListId() as long                              *
    '* Action  :年次報告書の現在のAnnualListIDを返す（無ければ−１を返す）
    '*         :
    '* Param   :none                        (I/ )
    '* Return  :現在のAnnualListID      (/O)
    '* Create  :2010/01/22
    '* Update  :
    '* Update  :
    '***********************************************************************
    Private Function getAnnualListId() As Long
        ' Returns the Annual_List_ID of the report with the latest Made_On among rows where
        ' Made_On is set, or -1 when there is none. Only the first row of the sorted result is
        ' read.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cnn As Object = Nothing
        Dim cmd As Object = Nothing
        Dim reader As Object = Nothing
        Dim value As Long = -1
        Dim ssql As String = ""

        ssql = "SELECT Annual_List_ID FROM Annual_List "
        ssql = ssql & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "     '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加

        If glbAppInfo.DB_TYPE = 0 Then
            ssql = ssql & "AND Not Made_On Is Null "
        Else
            ssql = ssql & "AND Not Made_On Is Null "

        End If
        ssql = ssql & "ORDER BY Made_On DESC;"
        '定数化().cmnAnnualListIDの追加
        '///// Annual_List_ID を格納しておく。
        If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
            ssql = Replace(ssql, "='E'", "<>'E'")
        End If

        ' This function opens its own connection and closes it before returning. It does not share
        ' the command used by setAnnualRepList.
        cnn = openDatabase(glbCNN_SHPDB)

        setCommandObj(cmd, cnn, ssql)
        reader = setDataReader(cmd)

        If reader.Read Then
            value = reader.Item("Annual_List_ID")
        End If

        closeDataReader(reader)
        closeDatabase(cnn)

        subDispose(reader)
        subDispose(cmd)

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return (value)

    End Function

    '***********************************************************************
    ' Function:Private Function getAnnualCSMDSum() as long
    ' Action  :CSM_Historyからp_PARTS_Master_IDに該当するオーダー数量の合計を取得する
    '         :該当するものがない場合は0を返す。
    ' Param   : p_ID=PartsMasterID         (I/ )
    ' Return  : オーダー数量の合計         (/O)
    ' Create  : 2010/02/18
    ' Update  :
    ' Update  :
    '***********************************************************************
    Private Function getAnnualCSMDSum(p_Flag As String, Optional p_From As Date = Nothing, Optional p_To As Date = Nothing, Optional p_ID As Long = 0) As Long
        ' p_Flag selects one of three phases. OPEN runs one query for all consumption history
        ' whose list date falls in p_From to p_To and keeps the rows in w_dtARPTCSMD. GET sums
        ' CSMD for part p_ID from that table. CLOSE disposes the table. OPEN and CLOSE return 0,
        ' and any other flag also returns 0 without work.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim value As Long = 0

        Select Case p_Flag

            Case "OPEN"
                Dim StrSQL As String = ""
                Dim OBJCNN As Object = Nothing
                Dim objCmdList As Object = Nothing
                Dim objAdpList As Object = Nothing


                ' History rows are joined to their list through CSMD_List_ID. The company, ship
                ' and department filters apply to the list table only.
                StrSQL = "SELECT CSMD_History.CSMD, CSMD_History.PARTS_Master_ID FROM CSMD_History, CSMD_List "    '2011/06/06 CSMD_history→CSMD_list変更
                StrSQL = StrSQL & "WHERE CSMD_List.COMPANY_ID=" & glbCompanyID & " "                              '///// 2017/09/11 COMPANY_ID条件追加
                StrSQL = StrSQL & "AND CSMD_List.SHIP_ID=" & glbAppInfo.SHIP_ID & " "
                StrSQL = StrSQL & "AND CSMD_List.DEPT_CODE='E' "
                StrSQL = StrSQL & "AND CSMD_List.CSMD_List_ID=CSMD_History.CSMD_List_ID "        '2011/06/06 追加
                '2010/02/17 TO END    ----------
                StrSQL = StrSQL & "AND CSMD_List.Consumed_Date BETWEEN " & DECODE_Date(p_From, 8) & " AND " & DECODE_Date(convDate(p_To, 3), 10) & ";"     '///// 2011/06/06 指定期間
                If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
                    StrSQL = Replace(StrSQL, "='E'", "<>'E'")
                End If
                OBJCNN = openDatabase(glbCNN_SHPDB)

                setCommandObj(objCmdList, OBJCNN, StrSQL)    '2011/02/23の追加(設計不良)

                ' setDataAdapter runs the query against w_dtARPTCSMD. GET reads from that table,
                ' and the connection is closed right after loading.
                objAdpList = setDataAdapter(objCmdList, w_dtARPTCSMD)
                closeDatabase(OBJCNN)
                subDispose(objAdpList)
                subDispose(objCmdList)
            Case "GET"
                Dim intI As Integer
                ' The ID is concatenated into a DataTable filter expression. Example: part 17 with
                ' history rows of CSMD 3 and 5 returns 8, and a part with no rows returns 0.
                Dim SelectedRows() As DataRow = w_dtARPTCSMD.Select("PARTS_Master_ID=" & p_ID)
                For intI = 0 To SelectedRows.GetLength(0) - 1
                    value += NULLToZERO(SelectedRows(intI)("CSMD"))                     '2011/06/06 期間指定対応で修正
                Next
            Case "CLOSE"
                subDispose(w_dtARPTCSMD)
        End Select

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return (value)

    End Function

    '***********************************************************************
    ' Function:Private Function getAnnualORDRSum() as long
    ' Action  :ORDER_Historyからp_PARTS_Master_IDに該当するオーダー数量の合計を取得する
    '         :該当するものがない場合は0を返す。
    ' Param   : p_ID=PartsMasterID         (I/ )
    ' Return  : オーダー数量の合計         (/O)
    ' Create  : 2012/09/10
    ' Update  :
    ' Update  :
    '***********************************************************************
    Private Function getAnnualORDRSum(p_Flag As String, Optional p_From As Date = Nothing, Optional p_To As Date = Nothing, Optional p_ID As Long = 0) As Long
        ' This follows the same OPEN/GET/CLOSE pattern as getAnnualCSMDSum, but over order
        ' history. The period is tested on ORDER_List.Made_On, and GET sums the ORDR column for
        ' p_ID.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim value As Long = 0

        Select Case p_Flag

            Case "OPEN"
                Dim StrSQL As String = ""
                Dim OBJCNN As Object = Nothing
                Dim objCmdList As Object = Nothing
                Dim objAdpList As Object = Nothing


                StrSQL = "SELECT ORDER_History.ORDR, ORDER_History.PARTS_Master_ID FROM ORDER_History, ORDER_List "
                StrSQL = StrSQL & "WHERE ORDER_List.COMPANY_ID=" & glbCompanyID & " "                              '///// 2017/09/11 COMPANY_ID条件追加
                StrSQL = StrSQL & "AND ORDER_List.SHIP_ID=" & glbAppInfo.SHIP_ID & " "
                StrSQL = StrSQL & "AND ORDER_List.DEPT_CODE='E' "
                StrSQL = StrSQL & "AND ORDER_List.ORDER_List_ID=ORDER_History.ORDER_List_ID "        '2011/02/14 追加

                StrSQL = StrSQL & "AND ORDER_List.Made_On BETWEEN " & DECODE_Date(p_From, 8) & " AND " & DECODE_Date(convDate(p_To, 3), 10) & ";"     '///// 2011/06/06 指定期間

                If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
                    StrSQL = Replace(StrSQL, "='E'", "<>'E'")
                End If
                OBJCNN = openDatabase(glbCNN_SHPDB)

                setCommandObj(objCmdList, OBJCNN, StrSQL)

                ' The loaded order rows stay in w_dtARPTORDR until CLOSE. getAnnualGenuineType
                ' runs its own similar query rather than sharing this table.
                objAdpList = setDataAdapter(objCmdList, w_dtARPTORDR)
                closeDatabase(OBJCNN)
                subDispose(objAdpList)
                subDispose(objCmdList)
            Case "GET"
                Dim intI As Integer
                Dim SelectedRows() As DataRow = w_dtARPTORDR.Select("PARTS_Master_ID=" & p_ID)
                For intI = 0 To SelectedRows.GetLength(0) - 1
                    value += NULLToZERO(SelectedRows(intI)("ORDR"))                     '2011/06/06 期間指定対応で修正
                Next
            Case "CLOSE"
                subDispose(w_dtARPTORDR)
        End Select

        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return (value)

    End Function

    '***********************************************************************
    ' Function:Private Function getAnnualDELIVSum() as long
    ' Action  :DELIV_Historyからp_PARTS_Master_IDに該当するオーダー数量の合計を取得する
    '         :該当するものがない場合は0を返す。
    ' Param   : p_ID=PartsMasterID         (I/ )
    ' Return  : オーダー数量の合計         (/O)
    ' Create  : 2010/02/18
    ' Update  :
    ' Update  :
    '***********************************************************************
    Private Function getAnnualDELIVSum(p_Flag As String, Optional p_From As Date = Nothing, Optional p_To As Date = Nothing, Optional p_ID As Long = 0) As Long
        ' This follows the same OPEN/GET/CLOSE pattern over delivery history. Only rows with cbox
        ' True are loaded, the period is tested on DELIV_List.Delivered_Date, and GET sums the
        ' delivered quantity for p_ID.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim value As Long = 0

        Select Case p_Flag

            Case "OPEN"
                Dim StrSQL As String = ""
                Dim OBJCNN As Object = Nothing
                Dim objCmdList As Object = Nothing
                Dim objAdpList As Object = Nothing


                StrSQL = "SELECT DELIV_History.Deliv, DELIV_History.PARTS_Master_ID FROM DELIV_History, DELIV_List "         '2011/02/14 追加
                StrSQL = StrSQL & "WHERE DELIV_List.COMPANY_ID=" & glbCompanyID & " "                             '///// 2017/09/11 COMPANY_ID条件追加
                StrSQL = StrSQL & "AND DELIV_List.SHIP_ID=" & glbAppInfo.SHIP_ID & " "
                StrSQL = StrSQL & "AND DELIV_List.DEPT_CODE='E' "
                StrSQL = StrSQL & "AND DELIV_List.DELIV_List_ID=DELIV_History.DELIV_List_ID "        '///// 2011/02/14 追加
                StrSQL = StrSQL & "AND DELIV_History.cbox=True "            'チェックされているもののみ
                StrSQL = StrSQL & "AND DELIV_List.Delivered_Date BETWEEN " & DECODE_Date(p_From, 8) & " AND " & DECODE_Date(convDate(p_To, 3), 10) & ";"
                If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
                    StrSQL = Replace(StrSQL, "='E'", "<>'E'")
                End If
                OBJCNN = openDatabase(glbCNN_SHPDB)

                setCommandObj(objCmdList, OBJCNN, StrSQL)           '2011/02/16　DBコネクション定数化対応

                objAdpList = setDataAdapter(objCmdList, w_dtARPTDELIV)
                closeDatabase(OBJCNN)
                subDispose(objAdpList)
                subDispose(objCmdList)
            Case "GET"
                Dim intI As Integer
                Dim SelectedRows() As DataRow = w_dtARPTDELIV.Select("PARTS_Master_ID=" & p_ID)
                For intI = 0 To SelectedRows.GetLength(0) - 1
                    ' The query selects "Deliv" but the row is read as "DELIV". DataRow column
                    ' lookup by name falls back to a case-insensitive match, so the value is still
                    ' found.
                    value += NULLToZERO(SelectedRows(intI)("DELIV"))                     '2011/06/06 期間指定対応で修正
                Next
            Case "CLOSE"
                subDispose(w_dtARPTDELIV)
        End Select
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return (value)

    End Function

    '***********************************************************************
    ' Function:Private Function getAnnualGenuineType() as string
    ' Action  :ORDER_Historyからp_PARTS_Master_IDで該当タイプを取得する
    '         :該当するものがない場合は空文字を返す。
    ' Param   : p_ID=PartsMasterID         (I/ )
    ' Return  : ○:純正品 ●:汎用品         (/O)
    ' Create  : 2012/09/10
    ' Update  :
    ' Update  :
    '***********************************************************************
    Private Function getAnnualGenuineType(p_Flag As String, Optional p_From As Date = Nothing, Optional p_To As Date = Nothing, Optional p_ID As Long = 0) As String
        ' OPEN loads the GENUINE_TYPE of each order-history row in the same period and with the
        ' same filters as getAnnualORDRSum. GET classifies part p_ID from those rows. The result
        ' is a mark string rather than a sum.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim value As String = ""
        Dim ValueJun As Integer = 0
        Dim ValueHanyou As Integer = 0

        Select Case p_Flag

            Case "OPEN"
                Dim StrSQL As String = ""
                Dim OBJCNN As Object = Nothing
                Dim objCmdList As Object = Nothing
                Dim objAdpList As Object = Nothing


                StrSQL = "SELECT ORDER_History.ORDR, ORDER_History.PARTS_Master_ID, ORDER_History.GENUINE_TYPE FROM ORDER_History, ORDER_List "
                StrSQL = StrSQL & "WHERE ORDER_List.COMPANY_ID=" & glbCompanyID & " "                              '///// 2017/09/11 COMPANY_ID条件追加
                StrSQL = StrSQL & "AND ORDER_List.SHIP_ID=" & glbAppInfo.SHIP_ID & " "
                StrSQL = StrSQL & "AND ORDER_List.DEPT_CODE='E' "
                StrSQL = StrSQL & "AND ORDER_List.ORDER_List_ID=ORDER_History.ORDER_List_ID "        '2011/02/14 追加
                StrSQL = StrSQL & "AND ORDER_List.Made_On BETWEEN " & DECODE_Date(p_From, 8) & " AND " & DECODE_Date(convDate(p_To, 3), 10) & ";"     '///// 2011/06/06 指定期間

                If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
                    StrSQL = Replace(StrSQL, "='E'", "<>'E'")
                End If
                OBJCNN = openDatabase(glbCNN_SHPDB)

                setCommandObj(objCmdList, OBJCNN, StrSQL)

                objAdpList = setDataAdapter(objCmdList, w_dtARPTGENUINE)
                closeDatabase(OBJCNN)
                subDispose(objAdpList)
                subDispose(objCmdList)

            Case "GET"
                Dim intI As Integer
                Dim SelectedRows() As DataRow = w_dtARPTGENUINE.Select("PARTS_Master_ID=" & p_ID)
                Dim dtValue As Object
                For intI = 0 To SelectedRows.GetLength(0) - 1
                    dtValue = NULLToZERO(SelectedRows(intI)("GENUINE_TYPE"))
                    ' Only the values 1 and 2 are counted. Any other value, including whatever
                    ' NULLToZERO returns for a missing type, counts as neither.
                    If dtValue = 1 Then
                        ValueJun = ValueJun + 1
                    ElseIf dtValue = 2 Then
                        ValueHanyou = ValueHanyou + 1
                    End If
                Next

                ' Example: types 1,1 give ○, type 2 alone gives ●, types 1,2 give "", and no rows
                ' give "". Any mix therefore yields an empty mark.
                If ValueJun > 0 Then
                    If ValueHanyou = 0 Then value = "○"
                Else
                    If ValueHanyou > 0 Then
                        value = "●"
                    End If
                End If

            Case "CLOSE"
                subDispose(w_dtARPTGENUINE)
        End Select
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return (value)

    End Function

    '***********************************************************************
    ' Function:Public Function CreateAnnualReport()
    ' Action  :次年度の年次報告書を作成する
    ' Param   :
    ' Return  :True:作成済みの年次報告書あり  (/O)
    ' Create  :2010/01/22
    ' Update  :
    '***********************************************************************
    Public Function CreateAnnualReport() As Boolean
        ' Starts the next report. It takes the next of twelve slots, copies every part's current
        ' ONHND into that slot's column, then updates the Annual_List row already using the slot
        ' or inserts a new one and assigns it an ID. Reads go through con and writes through
        ' conWR. It returns True when a dated report's ID is found afterwards.
        log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim con As Object = Nothing                             'connection Object
        Dim conWR As Object = Nothing                           'DB connection object
        Dim cmdRead As Object = Nothing                         'command object
        Dim cmdCount As Object = Nothing                        'command object (scalar)
        Dim cmdWrite As Object = Nothing                        'Write command object
        Dim reader As Object = Nothing                          'Read data
        Dim strSQL As String = ""
        Dim iAnnualListNewNo As Long                            '///// 追加するAnnual_List_No
        Dim iAnnualListNewID As Long                            '///// 追加するAnnual_List_ID
        Dim iNo As Long = 0
        Dim dtPeriod As Date

        ' Example: a last slot of 5 gives 6, 12 wraps to 1, and no report at all (0) gives 1.
        ' Reusing a slot overwrites both its ONHND column and the Annual_List row of the report
        ' that last used it.
        iAnnualListNewNo = GetAnnualLastMakeNo()
        iAnnualListNewNo = iAnnualListNewNo + 1
        If iAnnualListNewNo > 12 Then iAnnualListNewNo = 1

        con = openDatabase(glbCNN_SHPDB)

        setCommandObj(cmdRead, con, "")
        setCommandObj(cmdCount, con, "")

        conWR = openDatabase(glbCNN_SHPDB)

        setCommandObj(cmdWrite, conWR, "")

        '////// 先ず、次年度の報告書に前年度報告書のデータを上書きする。
        '////// 上書き方法 : 上書き先のONHND#に上書き元のONHNDをセットする。上書き元には変更を加えない。
        strSQL = "UPDATE Parts_Master SET "

        ' Example: slot 6 builds "UPDATE Parts_Master SET ONHND6=ONHND", leaving ONHND itself
        ' unchanged.
        strSQL = strSQL & "ONHND" & iAnnualListNewNo & "=" & "ONHND" & " "

        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"        '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加

        If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        setCommandObj(cmdWrite, Nothing, strSQL)

        log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)

        ' The copy covers every part of the ship and department, including parts flagged as
        ' deleted. It runs before any Annual_List row is touched.
        cmdWrite.ExecuteNonQuery()

        strSQL = "SELECT * FROM Annual_List "      '2010/01/22
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "     '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加
        strSQL = strSQL & "AND Not Made_On Is Null ORDER BY Made_On DESC;"
        If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        setCommandObj(cmdRead, Nothing, strSQL)

        reader = setDataReader(cmdRead)
        ' The new period starts the day after the latest report's Period_Current, moved back to
        ' today if that lies in the future. Example: Period_Current of today gives tomorrow,
        ' DateDiff gives -1, and the start becomes today. A Period_Current ten days ago stays as
        ' nine days ago.
        If reader.Read Then
            dtPeriod = convDate(reader.Item("Period_Current"), 1)
            dtPeriod = DateAdd(DateInterval.Day, 1, dtPeriod)
            If DateDiff(DateInterval.Day, dtPeriod, convDate(Now, 1)) < 0 Then      '///// 最新年次報告書の対象期間と対象期間の間に未対象期間がある場合)
                dtPeriod = convDate(Now, 1)
            End If
        Else                                                                    '///// 既存の参照できる年次報告書が無い場合
            ' With no earlier dated report, the period starts at the ship's delivery date from
            ' getShipDelivery.
            dtPeriod = getShipDelivery()                                        '///// 船の引き渡し日
        End If
        closeDataReader(reader)

        '///// 先ず、次年度の年次報告書データを更新する。寄港地番号、IDを取得
        strSQL = "SELECT * FROM Annual_List "      '2010/01/22
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "     '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加
        strSQL = strSQL & "AND Annual_List_No=" & iAnnualListNewNo & ";"        '///// 次年度の寄港地番号
        If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        setCommandObj(cmdRead, Nothing, strSQL)

        reader = setDataReader(cmdRead)
        ' HasRows alone decides between update and insert. This reader is still open while either
        ' branch runs and is closed only afterwards.
        If reader.HasRows Then              '///// 更新モード作成

            ' The reused row gets a new period and author but keeps its Annual_List_ID, so a
            ' reused slot keeps the ID of its older report.
            strSQL = "UPDATE Annual_List SET "
            strSQL = strSQL & "Period_Last=" & DECODE_Date(dtPeriod, 8) & ","             '制限： dtPeriod
            strSQL = strSQL & "Period_Current=" & DECODE_Date(convDate(Now, 1), 8) & ","
            strSQL = strSQL & "Made_On=" & DECODE_Date(Now, 10) & ","
            ' Single quotes in the user name are doubled so the SQL string literal stays intact.
            strSQL = strSQL & "Made_By='" & Replace(glbAppInfo.USER, "'", "''") & "' "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "     '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加
            strSQL = strSQL & "AND Annual_List_No=" & iAnnualListNewNo & ";"
            If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            setCommandObj(cmdWrite, Nothing, strSQL)

            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)

            cmdWrite.ExecuteNonQuery()

        Else                                '///// 新規追加モード作成

            strSQL = "INSERT INTO Annual_List (COMPANY_ID,SHIP_ID,DEPT_CODE,Annual_List_No,Period_Last,Period_Current,Made_On, Made_By) "
            strSQL = strSQL & "VALUES ("

            strSQL = strSQL & glbCompanyID.ToString & ","                                   '///// 2017/09/11 COMPANY_ID追加
            strSQL = strSQL & glbAppInfo.SHIP_ID.ToString & ","
            ' INIT_DEPT 0 writes department 'D'. The later selects reach that row through the
            ' "<>'E'" replacement.
            strSQL = strSQL & IIf(glbAppInfo.INIT_DEPT = 0, "'D'", "'E'") & ","

            strSQL = strSQL & iAnnualListNewNo.ToString & ","
            strSQL = strSQL & DECODE_Date(dtPeriod, 8) & ","             'Annual_list_noの値
            strSQL = strSQL & DECODE_Date(convDate(Now, 1), 8) & ","
            strSQL = strSQL & DECODE_Date(Now, 10) & ","
            strSQL = strSQL & "'" & Replace(glbAppInfo.USER, "'", "''") & "');"

            setCommandObj(cmdWrite, Nothing, strSQL)

            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)

            cmdWrite.ExecuteNonQuery()

            ' The insert went through conWR. Both connections are closed and OLEDBRefreshCache is
            ' called before reopening, and only then is the new row read back through con.
            closeDatabase(con)
            closeDatabase(conWR)
            OLEDBRefreshCache(glbCNN_SHPDB)

            con = openDatabase(glbCNN_SHPDB)

            setCommandObj(cmdRead, con, "")
            setCommandObj(cmdCount, con, "")

            conWR = openDatabase(glbCNN_SHPDB)
            setCommandObj(cmdWrite, conWR, strSQL)

            ' The new row is found by Annual_List_ID = 0, so the insert depends on that column
            ' being 0 for new rows. Its Annual_L_ID value becomes the candidate ID.
            strSQL = "SELECT Annual_L_ID FROM Annual_List "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "     '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加
            strSQL = strSQL & "AND Annual_List_ID=0;"
            If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            setCommandObj(cmdCount, Nothing, strSQL)

            iAnnualListNewID = NULLToZERO(cmdCount.ExecuteScalar)

            iNo = iAnnualListNewID

            strSQL = "SELECT Count(*) FROM Annual_List "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "     '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加
            strSQL = strSQL & "AND Annual_List_ID=" & iAnnualListNewID & ";"
            If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            setCommandObj(cmdCount, Nothing, strSQL)

            ' If some row already holds the candidate ID, the code uses the highest existing ID
            ' plus one instead. Example: candidate 8 is taken and the maximum is 11, so the new
            ' row gets 12.
            If NULLToZERO(cmdCount.ExecuteScalar) > 0 Then           '上が重複する場合
                strSQL = "SELECT MAX(Annual_List_ID) FROM Annual_List "
                strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E';"     '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加
                If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
                    strSQL = Replace(strSQL, "='E'", "<>'E'")
                End If

                setCommandObj(cmdCount, Nothing, strSQL)

                iNo = NULLToZERO(cmdCount.ExecuteScalar) + 1             '1を加えたものをiNoにする。
            End If

            ' Every row of this ship and department still at Annual_List_ID 0 receives the chosen
            ' ID.
            strSQL = "UPDATE Annual_List SET Annual_List_ID=" & iNo & " "
            strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "     '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加
            strSQL = strSQL & "AND Annual_LIST_ID=0;"
            If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
                strSQL = Replace(strSQL, "='E'", "<>'E'")
            End If

            setCommandObj(cmdWrite, Nothing, strSQL)

            log.InfoFormat("[DB] SQL Write Command : {0}", strSQL)

            cmdWrite.ExecuteNonQuery()

        End If
        closeDataReader(reader)

        '//// 直近に作成した年次報告書 ID
        strSQL = "SELECT * FROM Annual_List "                                                                  '2010/01/22
        strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "     '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加
        strSQL = strSQL & "AND Not Made_On Is Null ORDER BY Made_On DESC;"
        If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
            strSQL = Replace(strSQL, "='E'", "<>'E'")
        End If

        setCommandObj(cmdRead, Nothing, strSQL)

        reader = setDataReader(cmdRead)
        If reader.Read Then
            ' The ID of the latest dated report becomes the result. If this read finds nothing,
            ' iNo keeps its earlier value: 0 after an update, or the assigned ID after an insert.
            iNo = NULLToZERO(reader.Item("Annual_list_ID"))
        End If

        closeDataReader(reader)

        closeDatabase(con)
        closeDatabase(conWR)

        subDispose(reader)
        subDispose(cmdWrite)
        subDispose(cmdCount)
        subDispose(cmdRead)
        log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

        Return (iNo <> 0)

    End Function

  '***********************************************************************
  ' Function:Private Function GetAnnualLastMakeNo() as short
  ' Action  :最後（最新）のANNUAL_LIST_MAKE_NOを返す
  ' Param   : none                       (I/ )
  ' Return  : values                     (/O)
  ' Create  : 2010/01/22
  ' Update  :
  ' Update  :
  '***********************************************************************
  Private Function GetAnnualLastMakeNo() As Short
    ' Returns the Annual_List_No of the row with the latest Made_On, or 0 when the table has none
    ' for this ship and department. Unlike getAnnualListId, rows without Made_On are not excluded,
    ' so where they sort depends on the database.
    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    Dim value As Short                 'returing value
    Dim con As Object = Nothing         'connection object
    Dim cmdList As Object = Nothing       'command object for ANNUAL_LIST
    Dim reader As Object = Nothing        'data reader
    Dim strSQL As String

    strSQL = "SELECT Annual_List_No FROM Annual_List "  '2010/01/22
    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "     '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加
    strSQL = strSQL & "ORDER BY Made_On DESC;"
    If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
      strSQL = Replace(strSQL, "='E'", "<>'E'")
    End If

    con = openDatabase(glbCNN_SHPDB)

    setCommandObj(cmdList, con, strSQL)

    reader = setDataReader(cmdList)

    If reader.Read Then   'データが見つかった場合
      value = NULLToZERO(reader.Item("Annual_List_No"))
    Else                  'データが見つからなかった場合
      value = 0
    End If

    closeDataReader(reader)

    closeDatabase(con)

    subDispose(reader)
    subDispose(cmdList)
    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    Return (value)

  End Function

  '***********************************************************************
  ' Function:Private Function GetAnnualBeforeMakeNo
  ' Action  :直前のANNUAL_LIST_MAKE_NOを返す
  ' Param   : p_NO=今回のANNUAL_LIST_NO  (I/ )
  ' Return  : values                     (/O)
  ' Create  : 2010/01/22
  ' Update  :
  ' Update  :
  '***********************************************************************
  Private Function GetAnnualBeforeMakeNo(p_NO As Short) As Short
    ' Lists all slots newest first and returns the one right after p_NO, which is the next older
    ' report. Example: the order 5, 4, 3 with p_NO 5 returns 4. If p_NO is the last entry or
    ' absent, p_NO itself comes back. With duplicate slot numbers, the first match is used.
    log.DebugFormat("[TRACE] BEGIN : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)

    Dim value As Short = p_NO           'returing value
    Dim con As Object = Nothing         'connection object
    Dim cmdList As Object = Nothing       'command object for ANNUAL_LIST
    Dim dtAnnualList As DataTable = Nothing
    Dim strSQL As String

    strSQL = "SELECT Annual_List_No FROM Annual_List "  '2010/01/22
    strSQL = strSQL & "WHERE COMPANY_ID=" & glbCompanyID & " AND SHIP_ID=" & glbAppInfo.SHIP_ID & " AND DEPT_CODE='E' "     '///// 2017/09/11 COMPANY_ID,SHIP_ID条件追加
    strSQL = strSQL & "ORDER BY Made_On DESC;"
    If glbAppInfo.INIT_DEPT = 0 Then              'D'ept
      strSQL = Replace(strSQL, "='E'", "<>'E'")
    End If

    con = openDatabase(glbCNN_SHPDB)

    setCommandObj(cmdList, con, strSQL)

    ' dtAnnualList starts as Nothing, and the loop below reads it after this call. setDataAdapter
    ' must therefore supply the filled table through its second argument.
    setDataAdapter(cmdList, dtAnnualList)

    closeDatabase(con)

    subDispose(cmdList)

    Dim iCount As Short
    For iCount = 0 To dtAnnualList.Rows.Count - 1
      If (p_NO = dtAnnualList.Rows(iCount).Item("Annual_List_No")) Then
        ' A match on the oldest row has no successor. The loop exits and the function returns p_NO
        ' unchanged.
        If (iCount >= dtAnnualList.Rows.Count - 1) Then
          Exit For
        End If
        value = dtAnnualList.Rows(iCount + 1).Item("Annual_List_No")
        Exit For
      End If
    Next

    log.DebugFormat("[TRACE] END : {0}", System.Reflection.MethodBase.GetCurrentMethod().Name)
    Return (value)

  End Function

  '***************************************************************************
  '機能　：年次報告書の列情報Enum
  '       
  '作成　：2022/09/05
  '更新　：
  '***************************************************************************
  Public Enum ARPTClm
        ''' <summary>
        ''' The members are the grid column indices 0 to 30. setAnnualRepTab writes headers by
        ''' literal index, ColumnCount is Maker_Name + 1, and the hiding loop runs from
        ''' PARTS_Master_ID to Maker_Name. Adding or moving a member means changing those header
        ''' indices too.
        ''' </summary>
        EquipCode = 0
        PartsCode
        EquipName
        PartsName
        Category
        Mfg_Code
        DWGNo
        GenuineType
        UNIT
        WORKING   '稼働数 (Column no=9)
        STD       '標準在庫数 (Column no=10)
        ONHND     '//// 2017/00/03 I・O変更 (ONHND Column no=11; Added on 28 May, 2013)
        ONODR     '//// 2017/00/03 I・O変更 (ONODR Column no=12)
        REQD      '//// 2017/00/03 I・O変更 (REQD Column no=13)
        ''' <summary>
        ''' ONHNDL and ONHNDC (columns 14 and 15) hold the previous and current report's stock
        ''' snapshots. They are filled and shown only in normal mode.
        ''' </summary>
        ONHNDL
        ONHNDC
        CSMDSum
        ORDERSum
        DELIVSum  'Deliv合計 (Column no=18)
        ItemCode
        BudgetCode
        UNIT_PRICE    '2012/02/27 ADD
        StoresName
        Stores_Code2  '2013/05/28 ADD
        REMARKS
        ''' <summary>
        ''' UNIT_P and UNIT_PL (columns 25 and 26) hold the unit price and the price times the
        ''' current snapshot. UNIT_PL is currency formatted and feeds the grand total.
        ''' </summary>
        UNIT_P
        UNIT_PL
        ''' <summary>
        ''' PARTS_Master_ID through Maker_Name (columns 27 to 30) are always hidden data columns.
        ''' </summary>
        PARTS_Master_ID
        Dwg_No1
        Dwg_No2
        Maker_Name
    End Enum

End Module
