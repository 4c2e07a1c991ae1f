Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite
Imports MySql.Data.MySqlClient

Namespace HQS

    ''' <summary>
    ''' The head office window (frmMain_HQS) of SPICS as the HQS tests drive it: the sample company in
    ''' the Jet stand-in (stubs/SampleCompany/load-sqlite.sh: ADMAXC_DB.mdb and one SPICSC_DB_&lt;code&gt;.mdb
    ''' a ship), SPICSC.ini in a folder of its own (its [DB] SENDRECV the exchange store Store), SYSMODE 1
    ''' (head office). The SPICS modules are Friend, so their globals, functions and the form's controls are
    ''' reached by name. OnMariaDb moves it to MariaDB as the office runs there.
    ''' </summary>
    Friend NotInheritable Class HqsSite

        Public Shared ReadOnly Asm As Assembly = Assembly.Load("SPICS")
        Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "spics-hqs-" & Guid.NewGuid().ToString("N"))
        Public ReadOnly Db As String
        ''' <summary>The exchange store ([DB] SENDRECV) of the office.</summary>
        Public ReadOnly Store As String

        ' The globals the site and the window change, put back by Restore for the other test classes.
        Private Shared ReadOnly Kept As String() = {"glbINIPATH", "glbCompanyID", "glbCompanyCODE", "glbCNN_CMNDB", "glbCNN_SHPDB",
            "gclsMessageBox", "glbAppInfo", "glbAppOpt", "glbORDERListId", "glbDELIVListId", "glbSkipEvnt", "glbTempEquipCode",
            "glbTempPartsCode", "glbAutoImpFlg", "glbAutoExpFlg", "glbFilter", "m_MailDB"}
        Private ReadOnly _kept As New Dictionary(Of String, Object)

        ' On MariaDB (OnMariaDb): a test company of its own, removed again by Restore.
        Public Const MariaCompany As Integer = 94
        Private Const MariaServer As String = "Data Source=127.0.0.1;User Id=spics;Password=spicsdb"
        Private _maria As Boolean

        Public Sub New()
            For Each name As String In Kept
                _kept(name) = FindField(name).GetValue(Nothing)
            Next
            Db = Path.Combine(Root, "Db") & "/"
            Directory.CreateDirectory(Root)
            Using p As Process = Process.Start(New ProcessStartInfo("sh", """" & RepoRoot() & "/stubs/SampleCompany/load-sqlite.sh"" """ & Db & """") With {
                .UseShellExecute = False, .RedirectStandardOutput = True})
                p.StandardOutput.ReadToEnd()
                p.WaitForExit()
            End Using
            File.WriteAllText(Path.Combine(Root, "SPICSC.ini"),
                "[SYSTEM]" & vbLf & "MODE=1" & vbLf & "INIT_DEPT=1" & vbLf & "SHIPNO=1" & vbLf &
                "[CONTROL]" & vbLf & "DATEFORMAT=YYYY/MM/DD" & vbLf & "SORTTYPE=0" & vbLf &
                "[TEMPORARY]" & vbLf & "EQUIPCODE=TEMPITEM" & vbLf & "PARTSCODE=9999" & vbLf)
            Store = Directory.CreateDirectory(Path.Combine(Root, "Store")).FullName
            File.AppendAllText(Path.Combine(Root, "SPICSC.ini"), "[DB]" & vbLf & "SENDRECV=" & Store & vbLf)
            SetGlobal("m_MailDB", Store)   ' what mdlAutoImpExp reads from [DB] SENDRECV once
            SetGlobal("glbINIPATH", Root)
            SetGlobal("glbCompanyID", 1)
            SetGlobal("glbCompanyCODE", "SMPL")
            SetGlobal("glbCNN_CMNDB", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Db & "ADMAXC_DB.mdb;")
            SetGlobal("glbCNN_SHPDB", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Db & "SPICSC_DB_SMP1.mdb;")
            FindField("gclsMessageBox").SetValue(Nothing, Activator.CreateInstance(Asm.GetType("SPICS.ButtonTextCustomizableMessageBox", True), True))
            SetAppInfo("DB_TYPE", 0)
            SetAppInfo("DB_PATH", Db)
            SetAppInfo("SYSMODE", 1)
            SetAppInfo("LANG", 0)
            SetAppInfo("AUTHOR", 2)
            SetAppInfo("USER", "Admin User")
            SetAppInfo("TITLE", "SPICS")
            SetAppInfo("SHIP_ID", 1)
            SetAppInfo("SHIP_CODE", "SMP1")
            SetAppInfo("SHIP_DB", Db & "SPICSC_DB_SMP1.mdb")
            SetAppInfo("INIT_DEPT", 1)
            ' as the start does (frmSplash, frmGuide): the database patches (M_SHIP2 ...) and the options
            [Call]("mdlPatch", "Alter_Table_CMNDB")
            [Call]("mdlPatch", "Alter_Table")
            [Call]("mdlCommon", "getControlOption")
        End Sub

        ''' <summary>
        ''' The office on MariaDB ([DB] TYPE=1, admax_db/spics_db, as run.sh hqs): company 94 with the sample
        ''' company's two ships (SMP1 SAMPLE MARU, the current one, and SMP2 TRIAL STAR) and its option row
        ''' (OPTION_FLAG8 0), made anew; the window's ship list is filled again.
        ''' </summary>
        Public Sub OnMariaDb()
            DatabaseTests.MariaDbStart.Patch()  ' M_SHIP2 ...
            _maria = True
            RemoveMariaCompany()
            Sql("ADMAXC_DB.mdb", "INSERT INTO M_COMPANY (COMPANY_ID, COMPANY_CODE, COMPANY_NAME) VALUES (94, 'T94', 'Test Company 94');" &
                "INSERT INTO M_SHIP (COMPANY_ID, SHIP_CODE, SHIP_NAME, SHIP_DELIV, SYSTEM_FLAG2) VALUES (94, 'SMP1', 'SAMPLE MARU', '2015-04-01', TRUE), (94, 'SMP2', 'TRIAL STAR', '2018-10-01', TRUE);" &
                "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO, OPTION_FLAG8) VALUES (94, 2, 0);")
            SetGlobal("glbCompanyID", MariaCompany)
            SetGlobal("glbCNN_CMNDB", "Database=admax_db;" & MariaServer)
            SetGlobal("glbCNN_SHPDB", "Database=spics_db;" & MariaServer)
            SetAppInfo("DB_TYPE", 1)
            SetAppInfo("SHIP_ID", Sql("ADMAXC_DB.mdb", "SELECT SHIP_ID FROM M_SHIP WHERE COMPANY_ID=94 AND SHIP_CODE='SMP1';"))
            [Call]("mdlShipList", "setShipList")
        End Sub

        ''' <summary>The company of the window: the sample company's, or MariaCompany on MariaDB.</summary>
        Public ReadOnly Property Company As Integer
            Get
                Return If(_maria, MariaCompany, 1)
            End Get
        End Property

        Private Sub RemoveMariaCompany()
            Sql("ADMAXC_DB.mdb", String.Join("", {"M_COMPANY", "M_SHIP", "M_SHIP2", "M_OPTION"}.Select(Function(t) "DELETE FROM " & t & " WHERE COMPANY_ID=94;")))
        End Sub

        Public Sub Restore()
            If _maria Then RemoveMariaCompany()
            For Each kv As KeyValuePair(Of String, Object) In _kept
                FindField(kv.Key).SetValue(Nothing, kv.Value)
            Next
            Directory.Delete(Root, True)
        End Sub

        Public Shared Function FindField(ByVal name As String) As FieldInfo
            For Each t As Type In Asm.GetTypes()
                If t.Namespace = "SPICS" AndAlso t.Name.StartsWith("mdl") Then
                    Dim f As FieldInfo = t.GetField(name, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
                    If f IsNot Nothing Then Return f
                End If
            Next
            Throw New MissingFieldException("SPICS", name)
        End Function

        Public Shared Sub SetGlobal(ByVal name As String, ByVal value As Object)
            Dim f As FieldInfo = FindField(name)
            f.SetValue(Nothing, Convert.ChangeType(value, f.FieldType))
        End Sub

        Public Shared Function GetGlobal(ByVal name As String) As Object
            Return FindField(name).GetValue(Nothing)
        End Function

        Public Shared Sub SetAppInfo(ByVal name As String, ByVal value As Object)
            Dim f As FieldInfo = FindField("glbAppInfo")
            Dim info As ValueType = CType(f.GetValue(Nothing), ValueType)
            Dim m As FieldInfo = info.GetType().GetField(name)
            m.SetValue(info, Convert.ChangeType(value, m.FieldType))
            f.SetValue(Nothing, info)
        End Sub

        Public Shared Function AppInfo(ByVal name As String) As Object
            Dim info As Object = FindField("glbAppInfo").GetValue(Nothing)
            Return info.GetType().GetField(name).GetValue(info)
        End Function

        ''' <summary>Calls a function of a SPICS module (e.g. "mdlOrderTab", "setOrderTab").</summary>
        Public Shared Function [Call](ByVal moduleName As String, ByVal name As String, ParamArray args As Object()) As Object
            Dim m As MethodInfo = Asm.GetType("SPICS." & moduleName, True).GetMethod(name, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            Return m.Invoke(Nothing, args)
        End Function

        ''' <summary>The default instance of the head office window (the one the modules fill).</summary>
        Public Shared Function Window() As Form
            Dim myForms As Object = Asm.GetType("SPICS.My.MyProject", True).GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
            Return CType(myForms.GetType().GetProperty("frmMain_HQS").GetValue(myForms), Form)
        End Function

        ''' <summary>A control of the window (WithEvents fields are properties).</summary>
        Public Shared Function Ctl(ByVal frm As Form, ByVal name As String) As Object
            Return frm.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(frm)
        End Function

        ''' <summary>Calls a handler or other non-public method of the window.</summary>
        Public Shared Function Invoke(ByVal frm As Form, ByVal name As String, ParamArray args As Object()) As Object
            Return frm.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(frm, args)
        End Function

        ''' <summary>A left click in the middle of a cell, through the grid's own mouse handling.</summary>
        Public Shared Sub ClickCell(ByVal spr As FarPoint.Win.Spread.FpSpread, ByVal row As Integer, ByVal col As Integer)
            Const flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
            Dim data As Object = GetType(FarPoint.Win.Spread.SheetView).GetField("Data", flags).GetValue(spr.Sheets(0))
            Dim rect As Drawing.Rectangle = CType(spr.GetType().GetMethod("CellRect", flags).Invoke(spr, {data, row, col}), Drawing.Rectangle)
            GetType(Control).GetMethod("OnMouseDown", flags).Invoke(spr, {New MouseEventArgs(MouseButtons.Left, 1, rect.X + rect.Width \ 2, rect.Y + rect.Height \ 2, 0)})
        End Sub

        ''' <summary>Runs SQL on a database of the site (ADMAXC_DB or SPICSC_DB_SMP1; on MariaDB admax_db or spics_db); returns the first value.</summary>
        Public Function Sql(ByVal dbFile As String, ByVal text As String) As Object
            If _maria Then
                Using cn As New MySqlConnection("Database=" & If(dbFile.StartsWith("ADMAXC"), "admax_db", "spics_db") & ";" & MariaServer)
                    cn.Open()
                    Using cmd As New MySqlCommand(text, cn)
                        Return cmd.ExecuteScalar()
                    End Using
                End Using
            End If
            Using cn As New SqliteConnection("Data Source=" & Db & dbFile)
                cn.Open()
                Using cmd As New SqliteCommand(text, cn)
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        End Function

        Public Shared Function RepoRoot() As String
            Dim dir As New DirectoryInfo(Path.GetDirectoryName(GetType(HqsSite).Assembly.Location))
            Do Until dir Is Nothing OrElse Directory.Exists(Path.Combine(dir.FullName, "stubs", "SampleCompany"))
                dir = dir.Parent
            Loop
            Return dir.FullName
        End Function

    End Class

End Namespace
