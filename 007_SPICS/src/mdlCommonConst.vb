Option Explicit On

' ******************************************************************
' * SPICS 共通の列挙・定数                                         *
' *   値は呼出元の使い方（INI・DB の値、画面の番号）に合わせる     *
' ******************************************************************

' 共通の区分（CommonConst.SystemMode.HQ のように修飾しても、しなくても使う）
Module CommonConst

    ' システムモード（glbAppInfo.SYSMODE、INI [SYSTEM] MODE）
    Public Enum SystemMode As Integer
        SP = 0          '本船システム（DALTETEC）
        HQ = 1          '本社システム（HQS）
    End Enum

    ' 部門（glbAppInfo.INIT_DEPT、INI [SYSTEM] INIT_DEPT） 0:甲板部(DEPT_CODE<>'E') それ以外:機関部('E')
    Public Enum DepartCode As Integer
        Dept_D = 0
    End Enum

End Module

' 画面の連携（ワークフロー）
Module UiCntrl

    ' 画面遷移元（glbCallFromWorkFlow） 0:メニューから
    '   21:検索項目指定画面から 22:消耗品ボタン 23:バッチ実行ボタン 24:在庫確認ボタン（setCSMDDisp）
    Public Enum RelUICall As Integer
        NONE = 0
        CSMD_INPUT = 21
        START = 22
        COMMIT = 23
        COMPLETE = 24
        REQS_ODER = 31
        REORDER = 32
        CHECK_ACCSESS = 41
        DELIV_INPUT = 51
        ARPT_INPUT = 61
    End Enum

    ' ボタンの点滅モード（glbBrinkMode） 2:1行目に移動 4:修正へ移動
    Public Enum BlinkMode As Integer
        BK_DELAY = 2
        PARST_MASTER = 4
    End Enum

End Module

Module mdlCommonConst

    Public Const LMT_128 As Integer = 128               '備考の最大文字数

    ' トレースログの戻り位置
    Public Const RETURN_FALSE_1 As Integer = 1
    Public Const RETURN_FALSE_4 As Integer = 4

    ' 言語（glbAppInfo.LANG）
    Public Enum eLANG As Integer
        ENG = 0
        JP = 1
    End Enum

    ' DB タイプ（glbAppInfo.DB_TYPE、INI [DB] TYPE）
    Public Enum DB_TYPEs As Integer
        ACCESS = 0
        MYSQL = 1
    End Enum

    ' DECODE_Date の書式
    Public Enum DTFORMAT As Integer
        YYYY_MM_DD3 = 7
    End Enum

    ' 関数の戻り（トレースログ用）
    Public Enum eFRET As Integer
        NG = 1
        ERR = 2
    End Enum

    ' 権限（glbAppInfo.AUTHOR） 2:システム管理者 3:承認者 4:入力者 5:参照者
    Public Enum MODE_USER As Integer
        READ_ONLY = 5
    End Enum

    ' IHM 部品の状態（glbFilter.IHMStatus） 0:NONE 1:Use 2:Inclusion
    Public Enum IHM_PART_STATUS As Integer
        None = 0
    End Enum

    ' 品番コードのタイプ（glbPartsCodeType） 0:自動(数値) 1:手動付番
    Public Enum PARTS_CODE_TYPE As Integer
        NUMERIC = 0
    End Enum

    ' 詳細画面の開き方（glbPartsOpenMode, glbIHMOpenMode） 0:詳細 1:修正 2:追加
    Public Enum EIHMOpenmode As Integer
        VIEW = 0
        MODIFY = 1
        APPEND = 2
    End Enum

    ' 編集モード（cmnPartsEditMode 0:通常 1:修正 2:追加、glbDELIVReqsMode 1:新規 2:変更）
    Public Enum EditMode As Integer
        Other_Mode = 0
        MODE_EDIT = 1
        MODE_ADD = 2
        DELIV_New = 1
        DELIV_Change = 2
    End Enum

    ' 発注履歴の並び（glbREQSHistorySortType） 1:番号の降順
    Public Enum SORT_TYPE As Integer
        NOS_DESC = 1
    End Enum

    ' リストの並び（glbAppOpt.valSortType） 1:機器コード >> 部品コード
    Public Enum PartsCodeFieldName As Integer
        Format1 = 1
    End Enum

    ' 発注管理タブ（tabORDER）のページ
    Public Enum O_Tab As Integer
        ASSESS = 0
        QUOT = 1
        ORDER = 2
    End Enum

    ' 受領リストの表示 0,1:未受領 2:受領済
    Public Enum DispMODE As Integer
        UNDELIV = 1
        DELIVED = 2
    End Enum

    ' setColumnWidth のタブ番号（発注管理タブ：DispNo.ORDR）
    Public Enum REQSTabREQSDetailSpread As Integer
        REQSDetail = 5
    End Enum

    ' 帳票の船名 1:見出し付き
    Public Enum ShipTitleFlag As Integer
        JA = 1
    End Enum

    ' 年次報告書リストの表示モード（0:通常 それ以外:ワークフローからの起動）
    Public Enum ARPTDispMode As Integer
        Normal = 0
    End Enum

    ' convDate の変換（期間の終わり：その日の 23:59:59）
    Public Enum DateFromTo As Integer
        [To] = 3
    End Enum

    ' 発注の Excel 連携モジュール（M_OPTION.OPTION_FLAG5）
    Public Enum ModuleID As Integer
        TS = 0
        RS = 1
    End Enum

    ' 発注の Excel 連携の方向 0:取込 1:書出
    Public Enum CNS_MODE As Integer
        READFILE = 0
        FTP = 1
    End Enum

End Module
