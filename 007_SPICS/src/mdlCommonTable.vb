' Holds program-wide state that every form shares: fixed database file names, tab and screen
' identifiers, result and order-status codes, and structures for application info, list filters,
' options and the arguments passed in from PMS. Everything is Public in a Module, so there is one
' copy for the whole process and nothing here enforces who writes it or when. Fields without an
' initialiser, such as the path strings, glbAppInfo and glbAppOpt, hold Nothing, zero or empty
' structures until some code assigns them.
Imports SPICS_Backup
Imports SPICS.Modules

Module mdlCommonTable

    Public Const glbDEF_DB As String = "SPICSC_DB_xxx.mdb"
    Public Const glbCMN_DB As String = "ADMAXC_DB.mdb"
    Public Const glbEMAIL_DB As String = "ADMAXC_EmailInf.mdb"
    Public Const glbDB_PWD As String = "<DB_PASSWORD>"
    Public glbAdminMode As Boolean
    Public glbINIPATH As String
    Public glbCNN_CMNDB As String
    Public glbCNN_SHPDB As String
    Public glbLCL As String
    Public glbMSG As String
    '---------------------------------------------
    'x.x Tab番号を定義
    '---------------------------------------------
    Public Structure S_Tab
        ''' <summary>
        ''' These Shared fields are reached through the type, as S_Tab.Parts, with no instance
        ''' needed. They are tab control names, not numbers, and because they are not Const any code
        ''' can reassign them for everyone.
        ''' </summary>
        Shared Menu As String = "tabMenu"
        Shared Parts As String = "tabParts"
        Shared ORDR As String = "tabORDR"
        Shared CSMD As String = "tabCSMD"
        Shared REQS As String = "tabREQS"
        Shared DELIV As String = "tabDELIV"
        Shared History As String = "tabHistory"
        Shared IHM As String = "tabIHM"
        Shared ARPT As String = "tabARPT"
        Shared Master As String = "tabMaster"
    End Structure
    '---------------------------------------------
    'x.x 画面番号を定義
    '---------------------------------------------
    Public Enum DispNo
        ''' <summary>
        ''' Numbering starts at 1, so a DispNo variable left at its default of 0 matches none of the
        ''' named screens.
        ''' </summary>
        CSMD = 1
        REQS = 2
        PARTS = 3
        DELIV = 4
        ORDR = 5
        HISTORY = 6
        ANNUAL = 7
        MASTER = 8
        IHM = 9
    End Enum
    '---------------------------------------------
    'x.x インポートおよびエクスポートの戻り値定数。(2014/09/21)
    '---------------------------------------------
    Public Enum ImpExpRC
        ''' <summary>
        ''' OK is 0, so an ImpExpRC variable that was never assigned reads as success.
        ''' </summary>
        OK = 0
        CANCEL = 1
        ERR = 2
    End Enum
    '---------------------------------------------
    'x.x 発注ステータスを定義
    '---------------------------------------------
    Public Enum OrderStatus
        ''' <summary>
        ''' The tens digit groups the stage: 10s for creation and request, 20s for assessment, 30s
        ''' for quotation, 40s for order, and 50 for invoice. The Spics-internal values fit into the
        ''' same groups, so SpicsAsses is 22 and sorts just after ASSESSED_MODIFY at 21. Because the
        ''' values are explicit, the order in which the members are declared has no effect on them.
        ''' </summary>
        NONE = 0
        MADE = 10
        REQUESTED = 11
        ASSESSED = 20
        ASSESSED_MODIFY = 21
        QUOTATION_EXPORTED = 30
        QUOTATION_IMPORTED = 31
        ORDER_EXPORTED = 40
        ' SPICS 内で進める発注（仕入先との自動連携なし）の段階
        SpicsAsses = 22
        SpicsQotation = 32
        SpicsOrder = 41
        SpicsInvoice = 50
    End Enum
    '画像ファイルの拡張子を定義

    Public glbImageExt As String
    '画像ファイルの拡張子を定義(旧日付仕様)

    Public glbImageExt_Old As String


    ''' <summary>
    ''' S_APP is a value type. Copying glbAppInfo into a local copies every field, so changes made
    ''' to the copy never reach the global.
    ''' </summary>
    Public Structure S_APP
        '-----------------------------------
        '--アプリケーション情報
        '-----------------------------------
        Public TITLE As String                          'アプリケーションタイトル
        Public TITLE_L As String                        'アプリケーションタイトル（ロング）
        Public TITLE_L2 As String                       'アプリケーションタイトル（ロング2）
        Public VER As String                            'アプリケーションバージョン

        ''' <summary>
        ''' Mode, type and language codes are stored as Byte, so they can only hold 0 to 255.
        ''' </summary>
        Public SYSMODE As Byte                          'システムモード
        Public SBSMODE As Byte                          'システムサブモード
        Public SYSTYPE As Byte                          'システムタイプ
        Public LANG As Byte                            '言語指定

        Public DB_TYPE As Byte                         'DBタイプ
        Public DB_PATH As String                       'DBパス
        Public CMN_DB As String                         'DB接頭辞
        Public SHIP_DB As String

        ' '' 2014.12.08 MOD START Add MYSQLDirectAccess
        Public MYSQL_DS As String
        Public MYSQL_UID As String
        Public MYSQL_PWD As String
        ' '' 2014.12.08 MOD END
        Public SHIP_ID As Long
        Public SHIP_CODE As String

        Public AUTHOR As Integer
        Public USER As String
        Public PASS As String

        Public INIT_DEPT As Integer
    End Structure

#Region "フィルタ構造体"
    ''' <summary>
    ''' StrWhere and StrWhere2 hold WHERE-clause text for list queries. Enable is a Boolean, even
    ''' though its comment describes 0 and 1.
    ''' </summary>
    Public Structure S_FLT
        '-----------------------------------
        '--リストフィルタ情報
        '-----------------------------------
        Public Enable As Boolean                        '0:無効 1:有効
        Public Critical As Boolean
        Public StrWhere As String                       'フィルタ文字列（WHERE)
        Public StrWhere2 As String                      'フィルタ文字列（WHERE 2)
        ''' <summary>
        ''' The inline comment gives three codes: 0 for none, 1 for use and 2 for inclusion.
        ''' </summary>
        Public IHMStatus As Integer '0:NONE 1:Use 2:Inclusion
        Public GenuineType As Integer
    End Structure
#End Region
#Region "システムオプション構造体"
    Public Structure S_OPT

        Public valGUID_VIEW As Byte                     '表示GUID 0:表示名 1:コード
        Public valExcelImpExp As Integer                'Excel.任意様式の選択
        Public valSortType As Integer                   'リストのソート方向
        '日付書式
        Public valDATE_FMT As Byte                      '日付書式
        Public strDATE_FMT As String
        Public strDATE_MSK As String
        '年月書式
        Public strYM_FMT As String
        Public valCATEGORY_NAME As String               'オプション名"区分"

        Public valAutoSupplierIE As Integer

        Public valUnorderNotification As Integer

    End Structure
#End Region
#Region "共通パラメータ定数（数値／列挙）"
    '-------------------------------------
    '            共通パラメータ項目
    '-------------------------------------

    Public glbOledbVer As Integer = 4                   'OLEDB.???? のバージョン（4.0以降）
    ''' <summary>
    ''' The equipment code is 8 digits long. This is separate from the 4-digit INDEX suffix lengths
    ''' below.
    ''' </summary>
    Public glbEquipLen As Short = 8                     '装置コード（分類コード）の桁数

    Public Const cnstPartsCodeTextW As Short = 55       '品番登録時、[コード] のテキスト表示幅（半角での長さ） ※ 半角数値指定であること
    ''' <summary>
    ''' cnstItemLen and cnstIHMItemLen have a cnst prefix but are not Const, so they can be changed
    ''' at run time.
    ''' </summary>
    Public cnstItemLen As Short = 4                     'INDEXコード（下4桁）の桁数
    Public cnstIHMItemLen As Short = 4                  'INDEXコード（下4桁）IHMの桁数
    ''' <summary>
    ''' Used as a .NET numeric format string, "0000" turns 7 into "0007" but leaves 12345 as
    ''' "12345". The four zeros match cnstItemLen by value only, so changing one does not change the
    ''' other.
    ''' </summary>
    Public glbPartsCodeFormat As String = "0000"        '品番コードの書式
    Public glbPartsCodeFieldName As String = "Parts_Code"        '品番コードの項目名
    ''' <summary>
    ''' 0 means codes are numbered automatically and 1 means they are entered by hand.
    ''' </summary>
    Public glbPartsCodeType As Short = 0                '品番コードのタイプ　0:自動、1:手動付番

#End Region
#Region "各種処理の結果"
    '--------------------------------------------
    '×各種処理の結果
    '--------------------------------------------
    Public glbAutoImpFlg As Boolean = False             'Excel発注済リストの自動インポートをしたかどうか
    Public glbAutoExpFlg As Boolean = False             'Excel見積・発注のＡＰとのＩＦのための自動エクスポートをしたかどうか
    Public glbTempEquipCode As String = ""              '一時的な装置コード（新規装置登録後に使用）
    Public glbTempPartsCode As String = ""              '一時的な品番コード（新規品番登録後に使用）
#End Region
#Region "記号定数"
    '==============================================
    '×記号定数
    '==============================================
    'Monthsテーブル 規定値定数
    Public Const cnstMINDate As Date = #1/1/1900#

#End Region
#Region "Global Variable"
    Public glbSkipEvnt As Boolean = False  '不要なChangeイベントの抑止   TRUE:抑止
    '==============================================
    '          Global Variable                         
    '==============================================
    Public glbBrinkMode As Integer = 0    '点滅モード  TRUE:点滅
    Public glbTimerCnt As Integer = 0   'タイマーカウント
    ''' <summary>
    ''' These open-mode flags are Integer even though their comments say TRUE and FALSE. In VB,
    ''' assigning True to an Integer stores -1, so testing against 0 is the only test that covers
    ''' both forms.
    ''' </summary>
    Public glbShipOpenMode As Integer = 0 '船情報ＤＢOPENモード  TRUE:OPEN/FALSE:CLOSE
    Public glbPartsOpenMode As Integer = 0 '品目情報ＤＢOPENモード  TRUE:OPEN/FALSE:CLOSE
    Public glbIHMOpenMode As Integer = 0 'IHM情報ＤＢOPENモード  TRUE:OPEN/FALSE:CLOSE

    Public glbPrINTOptOpenMode As Integer = 0 '印刷オプションOPENモード  TRUE:OPEN/FALSE:CLOSE
    Public glbPrintMode As Integer = 0  '印刷中（１）/(0)
    ''' <summary>
    ''' With the start and end number both set to 1, the default print range covers a single entry.
    ''' </summary>
    Public glbStartNo As Integer = 1    '印刷部品登録票マスター開始NO.
    Public glbEndNo As Integer = 1    '印刷部品登録票マスター終了NO.
    Public glbRecNew As Boolean = False
    Public glbCSMDHistoryId As Long = 0
    Public glbCSMDListId As Long = 0
    Public glbPMS_CSMDListId As Long = 0
    Public glbREQSHistorySortType As Integer = 0
    Public glbORDERListId As Long = 0
    Public glbPMS_ORDERListId As Long = 0
    Public glbORDERListIdByManual As Long = 0
    Public glbDELIVHistorySortType As Integer = 0
    Public glbDELIVListId As Long = 0
#End Region
    Public glbAppExit As Boolean = False  'Appをおわる？
    Public glbAttachFileList As String = "_filelist.json"

#Region "グローバル構造体"
    '画像ファイルへのPATH
    Public glbImagePATH As String
    Public glbAttachPATH As String
    Public glbCompanyCODE As String
    Public glbCompanyID As Integer

    ''' <summary>
    ''' glbAppInfo, glbAppOpt and glbFilter are structures, so each starts with every field at its
    ''' default until it is filled in.
    ''' </summary>
    Public glbAppInfo As S_APP   'アプリケーション情報

    Public glbAppOpt As S_OPT    'アプリケーション・オプション

    Public glbFilter As S_FLT
    ''' <summary>
    ''' The two dates bound an IssuedDate range, with F as the start and T as the end. Neither has
    ''' an initialiser, so both start at Date's default value rather than at cnstMINDate.
    ''' </summary>
    Public glbExpPeriodF As Date    '有効期限（IssuedDate)
    Public glbExpPeriodT As Date    '有効期限（IssuedDate)
    Public glbEquipCode As String  '装置コード
    Public glbItemCode As String   'Index番号
    Public glbMasterEditMode As Integer '品目マスター編集中？
    Public glbExportMode As Integer '新様式エクスポート中
    Public glbImportMode As Integer 'エクスポート機能実施中
    Public glbCommentMode As Integer 'コメントモード
    Public glbCommentID As Long         'コメントレコードID
    Public glbDELIVReqsMode As Integer '納品依頼中

    Public glbPoint As Point  '画面位置
    Public glbselId As Long

    Public glbWaitMsgNo As Integer    '要求された待機メッセージ
    Public glbPMSCheck As Boolean = False 'PMS機能使用中かチェック
    Public glbCallFromWorkFlow As Integer = 0
    Public glbAutoImportFromShipList As Boolean = False
#End Region
    ''' <summary>
    ''' This is declared without New, so it stays Nothing until it is assigned.
    ''' </summary>
    Public gclsMessageBox As ButtonTextCustomizableMessageBox
#Region "PMS Argument"
    ''' <summary>
    ''' Every PMS argument is a String. Dates arrive as text in wkdate, with their pattern carried
    ''' separately in dateFormat.
    ''' </summary>
    Public glbPmsToSpics As S_PmsToSpics

    Public Structure S_PmsToSpics
        Public Mode As String
        Public password As String
        Public department As String
        Public wkdate As String
        Public dateFormat As String
        Public maintenanceCode As String
        Public item As String
        Public initial As String
        Public csmd_new As String
        Public csmd_list_id As String
    End Structure
#End Region

End Module
