Option Explicit On

' ******************************************************************
' * システムID（M_SHIP.SYSTEM_FLAGn / M_OPTION.SYSTEM_NO の n）     *
' ******************************************************************
Public Enum SystemID As Short
    PatentManagementSystem = 1                          'PMS
    SpecificationManagementSystem = 2                   'SPICS
    PaymentFeeManagement = 3                            'PFM
    ApplicationBookLog = 4                              'ABLOG
    MaterialVerificationRegistrationBookManagement = 5  'MVRBM
    StrandedContractSystem = 6                          'SCS
    ApplicationBookLogMailDB = 7                        'ABLOG（メールDB）
End Enum

' ******************************************************************
' * バックアップ／復旧ライブラリの呼び出し口                       *
' *   呼出元のシステム情報を共通変数に設定し、                     *
' *   バックアップ／復旧ダイアログを表示する                       *
' ******************************************************************
Public Class clsBackupLib

    Public pSysType As Short        'システムID（SystemID）
    Public pLANG As Short           '言語 0:英語 1:日本語
    Public pAppPath As String       'アプリケーションのフォルダ（Template の親）
    Public pApptitle As String      'メッセージのタイトル
    Public pINIPath As String       'INIファイルのフォルダ
    Public pDBPath As String        'DBのフォルダ（\ で終わる）
    Public pCompanyID As Integer
    Public pCompanyCODE As String
    Public pShipCode As String

    '   機能      : 共通変数を設定する（INI の [SYSTEM] MODE, [DB] TYPE も読む）
    '   パラメタ  : なし
    '   戻り値    : なし
    Friend Sub setGlobals()
        glbSysType = pSysType
        glbLANG = pLANG
        glbAPPPATH = pAppPath
        glbAPPTITLE = pApptitle
        glbINIPATH = pINIPath
        ' 区切り文字はこの OS のものにする（DotNetZip の AddSelectedFiles は区切りが混在すると書庫内のパスを作れない）
        glbDBPATH = pDBPath.Replace("\"c, IO.Path.DirectorySeparatorChar)
        glbCompanyID = pCompanyID
        glbCompanyCODE = pCompanyCODE
        glbSHIPCODE = pShipCode

        'システム記号（INI は <記号>C.ini、DB は <記号>C_DB_xxx.mdb）
        Select Case glbSysType
            Case SystemID.PatentManagementSystem : glbAPPSYMBOL = "PMS"
            Case SystemID.SpecificationManagementSystem : glbAPPSYMBOL = "SPICS"
            Case SystemID.PaymentFeeManagement : glbAPPSYMBOL = "PFM"
            Case SystemID.ApplicationBookLog, SystemID.ApplicationBookLogMailDB : glbAPPSYMBOL = "ABLOG"
            Case SystemID.MaterialVerificationRegistrationBookManagement : glbAPPSYMBOL = "MVRBM"
            Case SystemID.StrandedContractSystem : glbAPPSYMBOL = "SCS"
        End Select

        '0:船舶(DALTETEC) 1:本社(HQS)
        glbHQS = CShort(Val(GetINIValue("SYSTEM", "MODE", "0")))
        '0:Access 1:MySQL
        glbDBTYPE = CShort(Val(GetINIValue("DB", "TYPE", "0")))

        gclsMessageBox = New ButtonTextCustomizableMessageBox
    End Sub

    '   機能      : バックアップ／復旧ダイアログを表示する
    '   パラメタ  : owner (I/-) 呼出元のフォーム
    '   戻り値    : なし
    Public Sub RunBackup(ByVal owner As IWin32Window)
        setGlobals()

        glbDlg = New dlgBackupRestore
        Try
            glbDlg.ShowDialog(owner)
        Finally
            glbDlg = Nothing
        End Try
        '復旧の終わりに Application.Restart は新しいプロセスを起こし、呼出元の画面も閉じる。Mono ではその終了が
        'ダイアログのループにしか届かずこのプロセスが残る（新しいプロセスは多重起動として止まる）ため、ここで終える
        If TypeOf owner Is Form AndAlso CType(owner, Form).IsDisposed Then Environment.Exit(0)
    End Sub

End Class
