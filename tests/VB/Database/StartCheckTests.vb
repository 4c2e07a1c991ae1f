Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Mono.Data.Sqlite
Imports Xunit

Namespace DatabaseTests

    ''' <summary>
    ''' The database of SPICS as its start uses it, on a test company of its own (COMPANY_ID 97,
    ''' code T97, ship T971, HQS account spicstest97), made and removed by each test; the sample company
    ''' SMPL is not touched. The start checks of frmSplash end the program (End), so the head office start
    ''' runs as its own process: SPICS.exe of 007_SPICS/src/bin/Release in a folder of links with its own
    ''' SPICSC.ini; the message it shows is read from its log (frmSplash logs each box before showing it).
    ''' Needs MariaDB (007_SPICS/db/setup-mariadb.sh), sqlite3 and Xvfb.
    ''' </summary>
    Public Class StartCheckTests
        Implements IDisposable

        Private Const Account As String = "spicstest97"
        Private ReadOnly _root As String = Path.Combine(Path.GetTempPath(), "spics-db-" & Guid.NewGuid().ToString("N"))

        Public Sub New()
            Directory.CreateDirectory(_root)
            RemoveCompany()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            RemoveCompany()
            Directory.Delete(_root, True)
        End Sub

        ''' <summary>The head office start on MariaDB: each check refuses its case; a company that passes them reaches the log-in.</summary>
        <Theory>
        <InlineData("expired", "The trial employment period of the program has passed.")>
        <InlineData("no account", "A user's registration is required.")>
        <InlineData("no contracted ship", "This system is uncontracted, so it can't be used.")>
        <InlineData("", "")>
        Public Sub HqsStartRefusesWhatItsChecksForbid(ByVal fault As String, ByVal message As String)
            MariaDb("INSERT INTO admax_db.M_COMPANY (COMPANY_ID, COMPANY_CODE, COMPANY_NAME, EXPIRE_DATE) VALUES (97, 'T97', 'Test Company 97', " & If(fault = "expired", "'2020-03-31'", "NULL") & ");" &
                    "INSERT INTO admax_db.M_SHIP (COMPANY_ID, SHIP_CODE, SHIP_NAME, SYSTEM_FLAG2) VALUES (97, 'T971', 'TEST MARU', " & If(fault = "no contracted ship", "FALSE", "TRUE") & ");" &
                    If(fault = "no account", "", "INSERT INTO admax_db.M_ACCOUNT (ACCOUNT_NAME, COMPANY_CODE) VALUES ('" & Account & "', 'T97');"))

            Assert.Equal(message, StartHqs())
        End Sub

        ''' <summary>
        ''' The start-up's ship list (mdlShipList, after the common database's patches) and its first
        ''' ship-database query (CreateProductCode, frmMain's start with OPTION_FLAG19) on each database
        ''' made from the schema: admax_db/spics_db of MariaDB (head office) and the Jet templates (ship).
        ''' </summary>
        <Theory>
        <InlineData(1)>
        <InlineData(0)>
        Public Sub StartQueriesRunOnTheDatabasesOfTheSchema(ByVal dbType As Byte)
            Dim saved As SPICS.S_APP = SPICS.glbAppInfo, savedCompany As Integer = SPICS.glbCompanyID
            Dim savedCnn() As String = {SPICS.glbCNN_CMNDB, SPICS.glbCNN_SHPDB}
            Dim shipId As Long
            Dim budget As Func(Of Object)
            If dbType = 1 Then
                MariaDb("INSERT INTO admax_db.M_COMPANY (COMPANY_ID, COMPANY_CODE, COMPANY_NAME) VALUES (97, 'T97', 'Test Company 97');" &
                        "INSERT INTO admax_db.M_SHIP (COMPANY_ID, SHIP_CODE, SHIP_NAME, SHIP_DELIV, SYSTEM_FLAG2) VALUES (97, 'T971', 'TEST MARU', '2020-04-01', TRUE);")
                shipId = CLng(MariaDb("SELECT SHIP_ID FROM admax_db.M_SHIP WHERE COMPANY_ID=97;"))
                MariaDb("INSERT INTO spics_db.PARTS_Master (COMPANY_ID, SHIP_ID, DEPT_CODE, Parts_Master_ID, Equip_Code, Parts_Code, Budget_Code) VALUES (97, " & shipId & ", 'E', 1, 'EQ000001', 7, '');")
                SPICS.glbCNN_CMNDB = "Database=admax_db;Data Source=127.0.0.1;User Id=spics;Password=spicsdb"
                SPICS.glbCNN_SHPDB = "Database=spics_db;Data Source=127.0.0.1;User Id=spics;Password=spicsdb"
                budget = Function() MariaDb("SELECT Budget_Code FROM spics_db.PARTS_Master WHERE COMPANY_ID=97;")
            Else
                Shell(Path.Combine(RepoRoot(), "007_SPICS", "db", "make-templates.sh"), _root)
                Dim cmn As String = Path.Combine(_root, "ADMAXC_DB.mdb"), shp As String = Path.Combine(_root, "SPICSC_DB_T971.mdb")
                File.Copy(Path.Combine(_root, "SPICSC_DB_xxx.mdb"), shp)
                shipId = 1
                Sqlite(cmn, "INSERT INTO M_COMPANY (COMPANY_ID, COMPANY_CODE, COMPANY_NAME) VALUES (97, 'T97', 'Test Company 97');" &
                            "INSERT INTO M_SHIP (SHIP_ID, COMPANY_ID, SHIP_CODE, SHIP_NAME, SHIP_DELIV, SYSTEM_FLAG2) VALUES (1, 97, 'T971', 'TEST MARU', '2020-04-01 00:00:00', -1);")
                Sqlite(shp, "INSERT INTO PARTS_Master (COMPANY_ID, SHIP_ID, DEPT_CODE, Parts_Master_ID, Equip_Code, Parts_Code, Budget_Code) VALUES (97, 1, 'E', 1, 'EQ000001', 7, '');")
                SPICS.glbCNN_CMNDB = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & cmn & ";Jet OLEDB:Database Password=<DB_PASSWORD>;"
                SPICS.glbCNN_SHPDB = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & shp & ";Jet OLEDB:Database Password=<DB_PASSWORD>;"
                budget = Function() Sqlite(shp, "SELECT Budget_Code FROM PARTS_Master WHERE COMPANY_ID=97;")
            End If
            ' as frmSplash leaves them: head office on MariaDB, the ship on Jet
            SPICS.glbAppInfo.DB_TYPE = dbType
            SPICS.glbAppInfo.SYSMODE = dbType
            SPICS.glbAppInfo.SHIP_ID = shipId
            SPICS.glbAppInfo.INIT_DEPT = 1
            SPICS.glbAppInfo.DB_PATH = _root & "/"
            SPICS.glbCompanyID = 97
            Try
                SPICS.Alter_Table_CMNDB()
                Dim ships As New FarPoint.Win.Spread.SheetView With {.ColumnCount = 10}
                GetType(SPICS.mdlShipList).GetMethod("fillShipRows", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, {ships})
                SPICS.CreateProductCode()

                Assert.Equal(1, ships.RowCount)
                Assert.Equal({"TEST MARU", "T971", shipId.ToString()}, {CStr(ships.GetValue(0, 1)), CStr(ships.GetValue(0, 2)), CStr(ships.GetValue(0, 8))})
                Assert.Equal("EQ000001-0007", CStr(budget()))
            Finally
                SPICS.glbAppInfo = saved
                SPICS.glbCompanyID = savedCompany
                SPICS.glbCNN_CMNDB = savedCnn(0)
                SPICS.glbCNN_SHPDB = savedCnn(1)
            End Try
        End Sub

        ''' <summary>
        ''' Starts SPICS as the head office (SPICSC.ini of 007_SPICS/db/HQS, its DB PATH in this test's
        ''' folder) for the account spicstest97, whose settings folder (%APPDATA%) is this test's too.
        ''' Returns the first line of the message the start shows, or "" when it reaches the log-in
        ''' (the end of frmSplash_Load writes [TEMPORARY] into the settings); the process is then ended.
        ''' </summary>
        Private Function StartHqs() As String
            Dim prog As String = Path.Combine(_root, "prog")
            Directory.CreateDirectory(prog)
            Shell("-c", "cp -rs ""$0""/. ""$1""/ && rm -rf ""$1/SPICSC.ini"" ""$1/Log""", Path.Combine(RepoRoot(), "007_SPICS", "src", "bin", "Release"), prog)
            File.WriteAllLines(Path.Combine(prog, "SPICSC.ini"), File.ReadAllLines(Path.Combine(RepoRoot(), "007_SPICS", "db", "HQS", "SPICSC.ini")).
                Where(Function(l) Not l.StartsWith("EQUIPCODE=") AndAlso Not l.StartsWith("PARTSCODE=")).
                Select(Function(l) If(l.StartsWith("PATH="), "PATH=" & _root & "/db\", l)))
            Dim psi As New ProcessStartInfo("mono", "SPICS.exe") With {.WorkingDirectory = prog, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            psi.EnvironmentVariables("USER") = Account
            psi.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(_root, "cfg")
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Dim log As String = Path.Combine(prog, "Log", "SPICS.log"), settings As String = Path.Combine(_root, "cfg", "SPICS", "HQS", "SPICSC.ini")
            Using p As Process = Process.Start(psi)
                p.BeginOutputReadLine()
                p.BeginErrorReadLine()
                Try
                    For i As Integer = 1 To 300
                        Const Shown As String = "[MESSAGE] MessageBoxShow : "
                        Dim text As String = ReadShared(log)
                        If text.Contains(Shown) Then Return text.Substring(text.IndexOf(Shown) + Shown.Length).Split({vbCr, vbLf}, StringSplitOptions.None)(0).Trim()
                        If ReadShared(settings).Contains("EQUIPCODE=") Then Return ""
                        Assert.False(p.HasExited, "SPICS ended without a message")
                        Thread.Sleep(200)
                    Next
                    Throw New TimeoutException("SPICS neither showed a message nor reached the log-in")
                Finally
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit()
                End Try
            End Using
        End Function

        Private Shared Function ReadShared(ByVal file As String) As String
            If Not IO.File.Exists(file) Then Return ""
            Using r As New StreamReader(New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete))
                Return r.ReadToEnd()
            End Using
        End Function

        ''' <summary>Removes every row of company 97 (and its account) from both MariaDB databases.</summary>
        Private Shared Sub RemoveCompany()
            MariaDb(MariaDb("SELECT CONCAT('DELETE FROM ', TABLE_SCHEMA, '.', TABLE_NAME, ' WHERE COMPANY_ID=97;') FROM information_schema.COLUMNS " &
                            "WHERE TABLE_SCHEMA IN ('admax_db', 'spics_db') AND COLUMN_NAME='COMPANY_ID';") &
                    " DELETE FROM admax_db.M_ACCOUNT WHERE ACCOUNT_NAME='" & Account & "';")
        End Sub

        Private Shared Function MariaDb(ByVal sql As String) As String
            Return Shell("-c", "mariadb -N -h 127.0.0.1 -u spics -pspicsdb -e ""$0""", sql)
        End Function

        Private Shared Function Sqlite(ByVal db As String, ByVal sql As String) As Object
            Using cn As New SqliteConnection("Data Source=" & db)
                cn.Open()
                Using cmd As New SqliteCommand(sql, cn)
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        End Function

        ''' <summary>Runs sh with the arguments (quoted as given); returns its output, or fails with its errors.</summary>
        Private Shared Function Shell(ByVal ParamArray args As String()) As String
            Dim psi As New ProcessStartInfo("sh") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            psi.Arguments = String.Join(" ", args.Select(Function(a) """" & a.Replace("""", "\""") & """"))
            Using p As Process = Process.Start(psi)
                Dim out As String = p.StandardOutput.ReadToEnd()
                Dim err As String = p.StandardError.ReadToEnd()
                p.WaitForExit()
                If p.ExitCode <> 0 Then Throw New InvalidOperationException("sh: " & err)
                Return out.Trim()
            End Using
        End Function

        Private Shared Function RepoRoot() As String
            Dim dir As New DirectoryInfo(Path.GetDirectoryName(GetType(StartCheckTests).Assembly.Location))
            Do Until dir Is Nothing OrElse Directory.Exists(Path.Combine(dir.FullName, "stubs", "SampleCompany"))
                dir = dir.Parent
            Loop
            Return dir.FullName
        End Function

    End Class

End Namespace
