Imports System.IO
Imports Mono.Data.Sqlite

Namespace DALTETEC

    ''' <summary>
    ''' The shipboard window (frmMain_DALTETEC) of SPICS as the DALTETEC tests drive it: the sample company
    ''' in the Jet stand-in (stubs/SampleCompany/load-sqlite.sh: ADMAXC_DB.mdb, SPICSC_DB_SMP1.mdb) in a
    ''' folder of its own, SPICSC.ini beside it, SYSMODE 0 (ship), engine department, the globals that
    ''' frmSplash and frmGuide set after log-in, and the start's database patches.
    ''' </summary>
    Friend NotInheritable Class DaltetecSite
        Implements IDisposable

        Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "spics-ship-" & Guid.NewGuid().ToString("N"))
        Public ReadOnly Db As String

        Public Sub New()
            Db = Path.Combine(Root, "Db") & "/"
            Directory.CreateDirectory(Root)
            Using p As Process = Process.Start(New ProcessStartInfo("sh", """" & RepoRoot() & "/stubs/SampleCompany/load-sqlite.sh"" """ & Db & """") With {
                .UseShellExecute = False, .RedirectStandardOutput = True})
                p.StandardOutput.ReadToEnd()
                p.WaitForExit()
            End Using
            File.WriteAllText(Path.Combine(Root, "SPICSC.ini"),
                "[SYSTEM]" & vbLf & "MODE=0" & vbLf & "INIT_DEPT=1" & vbLf & "SHIPNO=1" & vbLf &
                "[CONTROL]" & vbLf & "DATEFORMAT=YYYY/MM/DD" & vbLf & "SORTTYPE=0" & vbLf &
                "[TEMPORARY]" & vbLf & "EQUIPCODE=TEMPITEM" & vbLf & "PARTSCODE=9999" & vbLf & "[IMP]" & vbLf & "AUTO=0" & vbLf)
            Global.SPICS.glbINIPATH = Root
            Global.SPICS.glbCompanyID = 1
            Global.SPICS.glbCompanyCODE = "SMPL"
            Global.SPICS.glbCNN_CMNDB = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Db & "ADMAXC_DB.mdb;"
            Global.SPICS.glbCNN_SHPDB = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Db & "SPICSC_DB_SMP1.mdb;"
            Global.SPICS.gclsMessageBox = New Global.SPICS.ButtonTextCustomizableMessageBox()
            Global.SPICS.glbAppInfo.DB_TYPE = 0
            Global.SPICS.glbAppInfo.DB_PATH = Db
            Global.SPICS.glbAppInfo.SYSMODE = 0
            Global.SPICS.glbAppInfo.LANG = 0
            Global.SPICS.glbAppInfo.AUTHOR = 2
            Global.SPICS.glbAppInfo.USER = "Admin User"
            Global.SPICS.glbAppInfo.TITLE = "SPICS"
            Global.SPICS.glbAppInfo.SHIP_ID = 1
            Global.SPICS.glbAppInfo.SHIP_CODE = "SMP1"
            Global.SPICS.glbAppInfo.SHIP_DB = Db & "SPICSC_DB_SMP1.mdb"
            Global.SPICS.glbAppInfo.INIT_DEPT = 1
            Global.SPICS.glbPmsToSpics.Mode = "0"
            Global.SPICS.glbAutoImpFlg = False
            Global.SPICS.glbTempEquipCode = "TEMPITEM"
            Global.SPICS.glbTempPartsCode = "9999"
            ' as the start does (frmSplash, frmGuide): the database patches (CODE_CONV, IHM_Master ...) and the options
            Global.SPICS.mdlPatch.Alter_Table_CMNDB()
            Global.SPICS.mdlPatch.Alter_Table()
            Global.SPICS.mdlCommon.getControlOption()
        End Sub

        ''' <summary>The default instance of the ship window (the one the modules fill), shown.</summary>
        Public Function Window() As Global.SPICS.frmMain_DALTETEC
            Dim frm As Global.SPICS.frmMain_DALTETEC = Global.SPICS.My.MyProject.Forms.frmMain_DALTETEC
            frm.Show()
            Application.DoEvents()
            Return frm
        End Function

        ''' <summary>Calls a handler or other private method of the window.</summary>
        Public Shared Function Invoke(ByVal frm As Form, ByVal name As String, ParamArray args As Object()) As Object
            Return frm.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(frm, args)
        End Function

        ''' <summary>Runs SQL on a database of the site (ADMAXC_DB.mdb or SPICSC_DB_SMP1.mdb); returns the first value.</summary>
        Public Function Sql(ByVal dbFile As String, ByVal text As String) As Object
            Using cn As New SqliteConnection("Data Source=" & Db & dbFile)
                cn.Open()
                Using cmd As New SqliteCommand(text, cn)
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Global.SPICS.My.MyProject.Forms.frmMain_DALTETEC.Dispose()
            Global.SPICS.glbORDERListId = 0
            Global.SPICS.glbPMS_ORDERListId = 0
            Global.SPICS.glbDELIVListId = 0
            Global.SPICS.glbCallFromWorkFlow = 0
            Global.SPICS.glbFilter.Enable = False
            Global.SPICS.glbFilter.Critical = False
            Global.SPICS.glbFilter.StrWhere = ""
            Directory.Delete(Root, True)
        End Sub

        Public Shared Function RepoRoot() As String
            Dim dir As New DirectoryInfo(Path.GetDirectoryName(GetType(DaltetecSite).Assembly.Location))
            Do Until dir Is Nothing OrElse Directory.Exists(Path.Combine(dir.FullName, "stubs", "SampleCompany"))
                dir = dir.Parent
            Loop
            Return dir.FullName
        End Function

    End Class

End Namespace
