Imports System.IO
Imports System.Reflection
Imports Xunit

Namespace DBConvTests

    ''' <summary>
    ''' The three modes of DBConvSPICS through frmInstDB's own Start button, as the launcher starts it:
    ''' g_TargetDir is the installed program's folder, g_InstDir the launcher's (media) folder with
    ''' SPICSC.ini, Template\ and Database\. clsDBConv reads Template\ and DBConvINST.ini beside its
    ''' program (Application.StartupPath, the test runner's folder): the Convert test puts them there.
    ''' Needs sqlite3 and Xvfb.
    ''' </summary>
    <Collection("DBConvSPICS globals")>
    Public Class DBConvTests

        ''' <summary>
        ''' NEW on an output folder that does not exist yet. The output gets the company and ship
        ''' databases, the install folder gets the ship template, and the installed SPICSC.ini gets
        ''' the path.
        ''' </summary>
        <Fact>
        Public Sub NewDbCopiesTheDatabasesAndSetsThePath()
            Using site As New DBConvSite()
                site.Start("NEW")

                ' Start records the confirmation and the completion box in the order shown, so any
                ' extra box changes this list.
                Assert.Equal({"Is it correct in this setting?", "Database setup has been successfully completed."}, site.Messages)
                Assert.True(File.Exists(site.Out & "/ADMAXC_DB.mdb"))
                Assert.True(File.Exists(site.Out & "/SPICSC_DB_SMP1.mdb"))
                Assert.True(File.Exists(site.Inst & "/Template/SPICSC_DB_xxx.mdb"))
                ' The stored path ends in a backslash even on this Unix folder.
                Assert.Equal(site.Out & "\", site.Ini("DB", "PATH"))
            End Using
        End Sub

        <Fact>
        Public Sub NewDbMergesTheShipIntoAnExistingCommonDatabase()
            Using site As New DBConvSite()
                Directory.CreateDirectory(site.Out)
                ' An existing common database made from the media's template holds the company
                ' under ID 7, so NEW must merge the ship into it.
                File.Copy(site.Media & "/Template/ADMAXC_DB.mdb", site.Out & "/ADMAXC_DB.mdb")
                site.Sqlite(site.Out & "/ADMAXC_DB.mdb", "INSERT INTO M_COMPANY (COMPANY_ID, COMPANY_CODE, COMPANY_NAME) VALUES (7, 'SMPL', 'Sample Shipping Co., Ltd.');")
                site.Start("NEW")

                Assert.Equal({"Is it correct in this setting?", "Database setup has been successfully completed."}, site.Messages)
                ' The merged ship takes the existing company's ID 7 and has SYSTEM_FLAG2 set. In
                ' SQLite, (x<>0) yields 1 or 0.
                Assert.Equal("7|SMP1|1", site.Sqlite(site.Out & "/ADMAXC_DB.mdb", "SELECT COMPANY_ID || '|' || SHIP_CODE || '|' || (SYSTEM_FLAG2<>0) FROM M_SHIP;"))
                ' No second company row is added.
                Assert.Equal("7", site.Sqlite(site.Out & "/ADMAXC_DB.mdb", "SELECT GROUP_CONCAT(COMPANY_ID) FROM M_COMPANY;"))
            End Using
        End Sub

        ''' <summary>A second merge finds the ship's equipment already there and keeps it in use, as in the media's database.</summary>
        <Fact>
        Public Sub NewDbMergedAgainKeepsTheEquipmentInUse()
            Using site As New DBConvSite()
                Directory.CreateDirectory(site.Out)
                File.Copy(site.Media & "/Template/ADMAXC_DB.mdb", site.Out & "/ADMAXC_DB.mdb")
                site.Sqlite(site.Out & "/ADMAXC_DB.mdb", "INSERT INTO M_COMPANY (COMPANY_ID, COMPANY_CODE, COMPANY_NAME) VALUES (7, 'SMPL', 'Sample Shipping Co., Ltd.');")
                site.Start("NEW")
                ' The second NEW on the same folder finds the equipment the first one merged.
                site.Start("NEW")

                ' Each of the three equipment rows of company 7 must still have SPICS_USE set.
                Assert.Equal("ME000001|1,GE000001|1,MW000001|1", site.Sqlite(site.Out & "/ADMAXC_DB.mdb", "SELECT GROUP_CONCAT(EQUIP_CODE || '|' || (SPICS_USE<>0)) FROM M_EQUIPMENT WHERE COMPANY_ID=7;"))
            End Using
        End Sub

        <Fact>
        Public Sub ConvertMakesTheCompanyAndShipDatabasesFromTheOldOnes()
            Using site As New DBConvSite()
                site.PrepareProgramFolder()
                ' The old program's INI gives language 1 and a category title, which must reach
                ' the new SPICSC.ini as [SYSTEM] LANG and [CONTROL] CATEGORY.
                File.WriteAllText(site.Root & "/oldpg/SPICS7.ini", "[System_Lang]" & vbLf & "Lang=1" & vbLf & "[control]" & vbLf & "category_title=CAT" & vbLf)
                site.Start("CONVERT", site.Root & "/old")

                Assert.Equal({"Is it correct in this setting?", "Database setup has been successfully completed."}, site.Messages)
                Dim admax As String = site.Out & "/ADMAXC_DB.mdb"
                ' The company keeps its old expiry date, whose first ten characters the query cuts
                ' out.
                Assert.Equal("SMPL|Sample Shipping Co., Ltd.|2020/03/31", site.Sqlite(admax, "SELECT COMPANY_CODE || '|' || COMPANY_NAME || '|' || substr(EXPIRE_DATE, 1, 10) FROM M_COMPANY;"))
                Assert.Equal("SMP1|1" & vbLf & "SMP2|1", site.Sqlite(admax, "SELECT SHIP_CODE || '|' || (SYSTEM_FLAG2<>0) FROM M_SHIP ORDER BY SHIP_CODE;"))
                ' The supplier list starts with a '---' row ahead of the two sample suppliers.
                Assert.Equal("---" & vbLf & "SUP001" & vbLf & "SUP002", site.Sqlite(admax, "SELECT SUPPLIER_CODE FROM SUPPLIER_Master ORDER BY SUPPLIER_ID;"))
                ' These tables must arrive with the same row counts they have in the old database.
                For Each table As String In {"M_OPTION", "M_PERSON", "MM_EQUIPMENT"}
                    Assert.Equal(site.Sqlite(site.Root & "/old/ADMAXC_DB.mdb", "SELECT COUNT(*) FROM " & table & ";"), site.Sqlite(admax, "SELECT COUNT(*) FROM " & table & ";"))
                Next
                ' The ship's part names are compared row for row in master-ID order.
                Assert.Equal(site.Sqlite(site.Root & "/old/SPICSC_DB_SMP1.mdb", "SELECT Parts_Name FROM PARTS_Master ORDER BY Parts_Master_ID;"),
                             site.Sqlite(site.Out & "/SPICSC_DB_SMP1.mdb", "SELECT Parts_Name FROM PARTS_Master ORDER BY Parts_Master_ID;"))
                Assert.Equal(site.Out & "\", site.Ini("DB", "PATH"))
                Assert.Equal("1", site.Ini("SYSTEM", "LANG"))
                Assert.Equal("CAT", site.Ini("CONTROL", "CATEGORY"))
            End Using
        End Sub

        <Fact>
        Public Sub PathOnlySetsThePathAndCopiesNothing()
            Using site As New DBConvSite()
                Directory.CreateDirectory(site.Out)
                ' PATH mode writes only the INI path, so the existing output folder stays empty.
                site.Start("PATH")

                Assert.Equal({"Is it correct in this setting?", "Database Path is set successfully."}, site.Messages)
                Assert.Empty(Directory.GetFiles(site.Out))
                Assert.Equal(site.Out & "\", site.Ini("DB", "PATH"))
            End Using
        End Sub

        <Fact>
        Public Sub ConvertRefusesAMissingSource()
            Using site As New DBConvSite()
                ' A source folder that does not exist stops CONVERT after a single box, before any
                ' folder is made or the INI is changed.
                site.Start("CONVERT", site.Root & "/missing")

                Assert.Equal({"Existing Database folder is not found."}, site.Messages)
                Assert.False(Directory.Exists(site.Out))
                ' The INI keeps the path it had when copied from the media's SPICSC.ini.
                Assert.Equal("/var/lib/spics/DALTETEC\", site.Ini("DB", "PATH"))
            End Using
        End Sub

    End Class

    ''' <summary>
    ''' A media folder (SPICSC.ini of 007_SPICS/db/DALTETEC, Template\ of make-templates.sh, Database\
    ''' with the sample company of load-sqlite.sh), an empty install folder, an old installation (old\:
    ''' the sample company's databases; oldpg\: the old program folder) and the new database folder db\.
    ''' </summary>
    Friend Class DBConvSite
        Implements IDisposable

        ''' <summary>
        ''' A GUID-named root under the temp folder, so runs share no files.
        ''' </summary>
        Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "spics-dbconv-" & Guid.NewGuid().ToString("N"))
        ''' <summary>
        ''' Texts of the boxes raised during Start, in the order they appear.
        ''' </summary>
        Public ReadOnly Messages As New List(Of String)

        Public Sub New()
            Dim repo As String = BackupLibTests.BackupSite.RepoRoot()
            Directory.CreateDirectory(Inst)
            Directory.CreateDirectory(Root & "/oldpg")
            Directory.CreateDirectory(Media)
            File.Copy(repo & "/007_SPICS/db/DALTETEC/SPICSC.ini", Media & "/SPICSC.ini")
            ' The template script makes Template\. The sample company is loaded twice: once as the
            ' media's Database\ and once as the old installation.
            Shell(repo & "/007_SPICS/db/make-templates.sh", Media & "/Template")
            Shell(repo & "/stubs/SampleCompany/load-sqlite.sh", Media & "/Database")
            Shell(repo & "/stubs/SampleCompany/load-sqlite.sh", Root & "/old")
            ' The old installation's files: the company's trial ended, and the ship's key column is
            ' spelt Ship_ID, as clsDBConv's column lists name it.
            Sqlite(Root & "/old/ADMAXC_DB.mdb", "UPDATE M_COMPANY SET EXPIRE_DATE='2020-03-31 00:00:00'; ALTER TABLE M_EQUIPMENT RENAME COLUMN SHIP_ID TO Ship_ID;")
            For Each db As String In Directory.GetFiles(Root & "/old", "SPICSC_DB_*.mdb")
                ' sqlite3 prints one table name per line, so splitting on line feeds gives the
                ' tables to rename.
                For Each table As String In Sqlite(db, "SELECT name FROM sqlite_master WHERE type='table' AND sql LIKE '%SHIP_ID%';").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    Sqlite(db, "ALTER TABLE " & table & " RENAME COLUMN SHIP_ID TO Ship_ID;")
                Next
            Next
        End Sub

        ''' <summary>Convert (clsDBConv) takes Template\ and DBConvINST.ini from beside its program.</summary>
        Public Sub PrepareProgramFolder()
            Dim prog As String = Application.StartupPath
            ' Made afresh each time: other tests leave a lone SPICSC_DB_xxx.mdb there, and a template of an older schema may stay.
            Shell(BackupLibTests.BackupSite.RepoRoot() & "/007_SPICS/db/make-templates.sh", prog & "/Template")
            ' The code SMPL matches the sample company's code in the old database, which the
            ' Convert test expects to find in the result.
            File.WriteAllText(prog & "/DBConvINST.ini", "[COMPANY]" & vbLf & "CODE=SMPL" & vbLf)
        End Sub

        Public ReadOnly Property Media As String
            Get
                Return Root & "/media"
            End Get
        End Property

        Public ReadOnly Property Inst As String
            Get
                Return Root & "/inst"
            End Get
        End Property

        Public ReadOnly Property Out As String
            Get
                Return Root & "/db"
            End Get
        End Property

        ''' <summary>Starts frmInstDB as the launcher does, picks a mode and presses Start (boxes answered Yes/OK).</summary>
        Public Sub Start(ByVal mode As String, Optional ByVal oldDb As String = "")
            ' These globals are set before the form is built and its Load runs.
            DBConvSPICS.mdlCommon.g_TargetDir = Inst
            DBConvSPICS.mdlCommon.g_InstDir = Media
            DBConvSPICS.mdlCommon.g_Lang = ""
            Using frm As New DBConvSPICS.frmInstDB
                ' The form is not shown here, so its Load handler is called directly.
                Invoke(frm, "frmInstDB_Load")
                ' Set after Load, so this old program folder is the value in force when Start
                ' runs.
                DBConvSPICS.mdlCommon.g_oldPGPath = Root & "/oldpg"
                Select Case mode
                    Case "NEW" : frm.rbtnNEWDB.Checked = True
                    Case "CONVERT" : frm.rbtnREPLDB.Checked = True
                    Case "PATH" : frm.rbtnPATHDB.Checked = True
                End Select
                ' Holds the old database folder for CONVERT, and stays empty otherwise.
                frm.txtInDBPath.Text = oldDb
                ' Out has no trailing separator; the stored INI path gets a backslash added.
                frm.txtOutDBPath.Text = Out
                ' Start runs inside Answering, so each box raised is recorded in Messages.
                Dialogs.Answering(Messages, Function() Invoke(frm, "btnStart_Click"))
            End Using
        End Sub

        Private Shared Function Invoke(ByVal frm As Form, ByVal handler As String) As Object
            ' Each handler is called with the form as sender and empty event args. Only non-public
            ' instance methods are looked up.
            Return frm.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {frm, EventArgs.Empty})
        End Function

        Public Function Ini(ByVal section As String, ByVal key As String) As String
            ' Reads the SPICSC.ini of the install folder, where the stored database path is
            ' checked.
            Return DBConvSPICS.mdlCommon.GetINIValue(section, key, Inst & "/SPICSC.ini")
        End Function

        Public Function Sqlite(ByVal db As String, ByVal sql As String) As String
            Return Run("sqlite3", {db, sql})
        End Function

        Private Shared Sub Shell(ByVal script As String, ByVal dir As String)
            Run("sh", {script, dir})
        End Sub

        Private Shared Function Run(ByVal exe As String, ByVal args() As String) As String
            ' Each argument is wrapped in double quotes, with backslashes and quotes escaped, so a
            ' path reaches the process as one argument.
            Dim psi As New ProcessStartInfo(exe, String.Join(" ", args.Select(Function(a) """" & a.Replace("\", "\\").Replace("""", "\""") & """"))) With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            Using p As Process = Process.Start(psi)
                ' Standard output is read to its end and returned trimmed. A non-zero exit becomes
                ' an exception carrying standard error.
                Dim out As String = p.StandardOutput.ReadToEnd()
                Dim err As String = p.StandardError.ReadToEnd()
                p.WaitForExit()
                If p.ExitCode <> 0 Then Throw New InvalidOperationException(exe & ": " & err)
                Return out.Trim()
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Setting SPICS_KEEP to any value leaves the root folder on disk for inspection.
            If Environment.GetEnvironmentVariable("SPICS_KEEP") Is Nothing Then Directory.Delete(Root, True)
        End Sub

    End Class

End Namespace
