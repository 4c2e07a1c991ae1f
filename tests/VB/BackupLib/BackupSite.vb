Imports System.IO
Imports System.Reflection

Namespace BackupLibTests

    ''' <summary>
    ''' One SPICS installation in a temp folder for the BackupLib tests: App\Template (the templates of
    ''' 007_SPICS/db/make-templates.sh), Ini\SPICSC.ini ([SYSTEM] MODE and [DB] TYPE of the mode),
    ''' Db\ (Jet mode: the sample company of stubs/SampleCompany/load-sqlite.sh), Backup\.
    ''' MySQL mode is the office: its own company (BKT, COMPANY_ID 90) in MariaDB's admax_db/spics_db,
    ''' made anew, in SPICS's globals as the office log-in sets them; the dialog opens through the office
    ''' window's own handler (frmMain_HQS.btnBackupRestore_Click), which sets BackupLib up.
    ''' </summary>
    Friend Class BackupSite
        Implements IDisposable

        Public Const TestCompanyID As Integer = 90
        Public ReadOnly Root As String
        ''' <summary>Jet mode: BackupLib's caller as the ship window sets it.</summary>
        Public ReadOnly Caller As BackupLib.clsBackupLib
        ''' <summary>The texts of the message boxes shown (and answered) in Backup, Restore, Open and Quietly.</summary>
        Public ReadOnly Messages As New List(Of String)

        Private ReadOnly mySql As Boolean
        ' SPICS's globals that the office case sets (and the window's New), put back by Dispose
        Private ReadOnly kept() As Object = {Global.SPICS.glbAppInfo, Global.SPICS.glbINIPATH, Global.SPICS.glbCompanyID, Global.SPICS.glbCompanyCODE, Global.SPICS.glbSkipEvnt}

        Public Sub New(ByVal dbType As Integer)
            mySql = (dbType = 1)
            Root = Path.Combine(Path.GetTempPath(), "spics-bk-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Root & "/Ini")
            Directory.CreateDirectory(Root & "/Backup")
            Directory.CreateDirectory(Root & "/Db")
            Run("sh", Quote(RepoRoot() & "/007_SPICS/db/make-templates.sh") & " " & Quote(Root & "/App/Template"))
            File.WriteAllText(Root & "/Ini/SPICSC.ini", String.Join(vbLf, {
                "[SYSTEM]", "MODE=" & dbType, "[DB]", "TYPE=" & dbType, "PATH=" & DbPath,
                "DATASOURCE=127.0.0.1", "USERID=spics", "PWD=daZTdUS", ""}))

            If dbType = 0 Then
                Run("sh", Quote(RepoRoot() & "/stubs/SampleCompany/load-sqlite.sh") & " " & Quote(Root & "/Db"))
                ' The tables SPICS adds at its start (BackupLib's own patches), in the ship it opens (SMP1)
                BackupLib.AlterTableADMAXCDB(DbPath & "ADMAXC_DB.mdb")
                BackupLib.AlterTableSPICSCDB(DbPath & "SPICSC_DB_SMP1.mdb")
                Caller = New BackupLib.clsBackupLib With {
                    .pSysType = 2, .pLANG = 0, .pApptitle = "SPICS", .pAppPath = Root & "/App",
                    .pINIPath = IniPath, .pDBPath = Root & "/Db\", .pCompanyID = 1, .pCompanyCODE = "SMPL", .pShipCode = "SMP1"}
            Else
                DatabaseTests.MariaDbStart.Patch()
                MariaDb(TestCompanySql())
                Global.SPICS.glbAppInfo.LANG = 0 : Global.SPICS.glbAppInfo.TITLE = "SPICS" : Global.SPICS.glbAppInfo.SHIP_CODE = ""
                Global.SPICS.glbAppInfo.DB_PATH = Root & "/Db\" : Global.SPICS.glbINIPATH = IniPath
                Global.SPICS.glbCompanyID = TestCompanyID : Global.SPICS.glbCompanyCODE = "BKT"
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If mySql Then MariaDb("DELETE FROM admax_db.M_COMPANY WHERE COMPANY_ID=" & TestCompanyID & "; DELETE FROM admax_db.M_SHIP WHERE COMPANY_ID=" & TestCompanyID & "; DELETE FROM admax_db.SUPPLIER_Master WHERE COMPANY_ID=" & TestCompanyID & ";")
            Global.SPICS.glbAppInfo = CType(kept(0), Global.SPICS.S_APP) : Global.SPICS.glbINIPATH = CStr(kept(1))
            Global.SPICS.glbCompanyID = CInt(kept(2)) : Global.SPICS.glbCompanyCODE = CStr(kept(3)) : Global.SPICS.glbSkipEvnt = CBool(kept(4))
            If Environment.GetEnvironmentVariable("SPICS_KEEP") Is Nothing Then Directory.Delete(Root, True)
        End Sub

        Public ReadOnly Property IniPath As String
            Get
                Return Root & "/Ini"
            End Get
        End Property

        Public ReadOnly Property DbPath As String
            Get
                Return Root & "/Db/"
            End Get
        End Property

        ''' <summary>Backs up through the dialog's Start button into folder; returns the zip, or Nothing.</summary>
        Public Function Backup(Optional ByVal folder As String = Nothing) As String
            If folder Is Nothing Then folder = Root & "/Backup"
            Open(Sub(dlg)
                     dlg.txtBackupPath.Text = folder
                     Click(dlg, "btnStartB_Click")
                 End Sub)
            If Not Directory.Exists(folder) Then Return Nothing
            Dim zips() As String = Directory.GetFiles(folder, "*.zip")
            Return If(zips.Length = 1, zips(0), Nothing)
        End Function

        ''' <summary>Restores zip through the dialog's Start button (only for paths that end before the restart).</summary>
        Public Sub Restore(ByVal zip As String)
            Open(Sub(dlg)
                     dlg.txtRestorePath.Text = Path.GetDirectoryName(zip)
                     dlg.txtRestoreFile.Text = Path.GetFileName(zip)
                     Click(dlg, "btnStartR_Click")
                 End Sub)
        End Sub

        ''' <summary>
        ''' Opens the dialog as SPICS does and runs job on it, its message boxes read into Messages and answered:
        ''' the office through frmMain_HQS's own handler (job runs in the shown dialog, then it is closed), the
        ''' ship through Caller (the dialog stays glbDlg for the restore functions).
        ''' </summary>
        Public Sub Open(ByVal job As Action(Of BackupLib.dlgBackupRestore))
            If Not mySql Then
                Caller.setGlobals()
                BackupLib.glbDlg = New BackupLib.dlgBackupRestore
                Quietly(Function()
                            job(BackupLib.glbDlg)
                            Return True
                        End Function)
                Return
            End If
            Dim timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       Dim dlg As BackupLib.dlgBackupRestore = BackupLib.glbDlg
                                       If dlg Is Nothing OrElse Not dlg.Visible Then Return
                                       timer.Stop()
                                       dlg.BeginInvoke(New MethodInvoker(Sub()
                                                                             Try
                                                                                 job(dlg)
                                                                             Finally
                                                                                 If dlg.Visible Then dlg.Close()
                                                                             End Try
                                                                         End Sub))
                                   End Sub
            Using frm As New Global.SPICS.frmMain_HQS()
                timer.Start()
                Try
                    Quietly(Function() HQS.HqsSite.Invoke(frm, "btnBackupRestore_Click", frm, EventArgs.Empty))
                Finally
                    timer.Dispose()
                End Try
            End Using
        End Sub

        ' Runs a button handler of the dialog.
        Private Sub Click(ByVal dlg As Form, ByVal handler As String)
            dlg.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dlg, {dlg, EventArgs.Empty})
        End Sub

        ''' <summary>Runs f; the message boxes it shows are read into Messages and answered.</summary>
        Public Function Quietly(Of T)(ByVal f As Func(Of T)) As T
            Return Dialogs.Answering(Messages, f)
        End Function

        Public Shared Function ZipEntries(ByVal zip As String) As List(Of String)
            Using z As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(zip)
                Return z.EntryFileNames.ToList()
            End Using
        End Function

        Public Function Sqlite(ByVal db As String, ByVal sql As String) As String
            Return Run("sqlite3", Quote(db) & " " & Quote(sql))
        End Function

        Public Function MariaDb(ByVal sql As String) As String
            Return Run("mariadb", "-N -h 127.0.0.1 -u spics -pspicsdb -e " & Quote(sql))
        End Function

        ' The test company BKT: one ship BKT1 with one part, two suppliers, anew in MariaDB.
        Private Shared Function TestCompanySql() As String
            Dim id As String = TestCompanyID.ToString()
            Return "DELETE FROM admax_db.M_COMPANY WHERE COMPANY_ID=" & id & ";" &
                   "DELETE FROM admax_db.M_SHIP WHERE COMPANY_ID=" & id & ";" &
                   "DELETE FROM spics_db.PARTS_Master WHERE COMPANY_ID=" & id & ";" &
                   "DELETE FROM admax_db.SUPPLIER_Master WHERE COMPANY_ID=" & id & ";" &
                   "INSERT INTO admax_db.SUPPLIER_Master (COMPANY_ID, SUPPLIER_ID, SUPPLIER_CODE, SUPPLIER_NAME, MAIL_TEMPLATE_ID) VALUES (" & id & ", 1, 'BKS1', 'Harbour Supply', 3), (" & id & ", 2, 'BKS2', 'Ocean Trading', 0);" &
                   "INSERT INTO admax_db.M_COMPANY (COMPANY_ID, COMPANY_CODE, COMPANY_NAME) VALUES (" & id & ", 'BKT', 'Backup Test Co.');" &
                   "INSERT INTO admax_db.M_SHIP (SHIP_ID, COMPANY_ID, SHIP_CODE, SHIP_NAME, SYSTEM_FLAG2) VALUES (" & id & ", " & id & ", 'BKT1', 'BACKUP MARU', TRUE);" &
                   "INSERT INTO spics_db.PARTS_Master (COMPANY_ID, SHIP_ID, DEPT_CODE, Parts_Master_ID, Equip_Code, Parts_Name) VALUES (" & id & ", " & id & ", 'E', 1, 'ME000001', 'Fuel Injection Valve');"
        End Function

        Private Shared Function Quote(ByVal s As String) As String
            Return """" & s.Replace("\", "\\").Replace("""", "\""") & """"
        End Function

        Private Shared Function Run(ByVal exe As String, ByVal args As String) As String
            Dim psi As New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            Using p As Process = Process.Start(psi)
                Dim out As String = p.StandardOutput.ReadToEnd()
                Dim err As String = p.StandardError.ReadToEnd()
                p.WaitForExit()
                If p.ExitCode <> 0 Then Throw New InvalidOperationException(exe & " " & args & ": " & err)
                Return out.Trim()
            End Using
        End Function

        Friend Shared Function RepoRoot() As String
            Dim dir As New DirectoryInfo(Path.GetDirectoryName(GetType(BackupSite).Assembly.Location))
            Do Until dir Is Nothing OrElse Directory.Exists(Path.Combine(dir.FullName, "stubs", "SampleCompany"))
                dir = dir.Parent
            Loop
            Return dir.FullName
        End Function

    End Class

End Namespace
