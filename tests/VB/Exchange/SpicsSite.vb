Imports System.IO
Imports Xunit
Imports System.Reflection
Imports Mono.Data.Sqlite

Namespace ExchangeTests

    ''' <summary>
    ''' SPICS (007) as the exchange tests drive it: its modules are Friend, so their globals and functions
    ''' are reached by name. One ini folder (Ini\SPICSC.ini with [DB] SENDRECV = Store\ and the [FTP] keys of
    ''' the local server), one ship database (Db\SPICSC_DB_SMP1.mdb from the template SPICSC_DB_xxx.mdb,
    ''' an SQLite file for the Jet stand-in) for all tests of a run: mdlAutoImpExp reads SENDRECV once.
    ''' </summary>
    Friend NotInheritable Class SpicsSite

        Public Shared ReadOnly Asm As Assembly = Assembly.Load("SPICS")
        Public Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "spics-exchange-" & Guid.NewGuid().ToString("N"))
        Public Shared ReadOnly IniDir As String = Path.Combine(Root, "Ini")
        Public Shared ReadOnly DbDir As String = Path.Combine(Root, "Db") & "/"
        Public Shared ReadOnly Store As String = Path.Combine(Root, "Store")
        Public Shared ReadOnly ShipDb As String = DbDir & "SPICSC_DB_SMP1.mdb"
        Public Shared ReadOnly CmnDb As String = DbDir & "ADMAXC_DB.mdb"

        Shared Sub New()
            Directory.CreateDirectory(IniDir)
            Directory.CreateDirectory(Path.Combine(IniDir, "Export"))
            Directory.CreateDirectory(DbDir)
            Directory.CreateDirectory(Store)
            ' The blank ship database of 007_SPICS/db/make-templates.sh (what SPICS copies for a ship).
            Using p As Process = Process.Start("sh", """" & Path.Combine(RepoRoot(), "007_SPICS", "db", "make-templates.sh") & """ """ & Path.Combine(Root, "Template") & """")
                p.WaitForExit()
            End Using
            File.Copy(Path.Combine(Root, "Template", "SPICSC_DB_xxx.mdb"), ShipDb)
            File.Copy(Path.Combine(Root, "Template", "ADMAXC_DB.mdb"), CmnDb)
            ' the column that the office's start patch (CreateSupplierMaster) adds to the template's table
            Sqlite(CmnDb, "ALTER TABLE SUPPLIER_Master ADD COLUMN MAIL_TEMPLATE_ID INT NULL DEFAULT 0;")
            File.WriteAllText(Path.Combine(IniDir, "SPICSC.ini"),
                "[DB]" & vbLf & "SENDRECV=" & Store & vbLf &
                "[FTP]" & vbLf & "FTP_IP=127.0.0.1" & vbLf & "FTP_PORT=2121" & vbLf &
                "FTP_User=daZTdWea" & vbLf & "FTP_Pwd=daZTdWea" & vbLf & "FTP_Path=/" & vbLf)
            SetGlobal("glbINIPATH", IniDir)
            SetGlobal("glbCompanyCODE", "SMPL")
            SetGlobal("glbCompanyID", 1)
            SetGlobal("glbCNN_SHPDB", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ShipDb & ";")
            SetGlobal("glbCNN_CMNDB", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CmnDb & ";")
            FindField("gclsMessageBox").SetValue(Nothing, Activator.CreateInstance(Asm.GetType("SPICS.ButtonTextCustomizableMessageBox", True), True))
            SetAppInfo("SHIP_DB", ShipDb)
            SetAppInfo("CMN_DB", CmnDb)
            SetAppInfo("DB_TYPE", CByte(0))
            SetAppInfo("DB_PATH", DbDir)
            SetAppInfo("SHIP_CODE", "SMP1")
            SetAppInfo("SHIP_ID", 1L)
            SetAppInfo("INIT_DEPT", 0)
            SetAppInfo("TITLE", "SPICS")
        End Sub

        Private Shared Function FindField(ByVal name As String) As FieldInfo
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

        Public Shared Sub SetAppInfo(ByVal name As String, ByVal value As Object)
            Dim f As FieldInfo = FindField("glbAppInfo")
            ' ValueType, not Object: Visual Basic copies a boxed structure held as Object on each use.
            Dim info As ValueType = CType(f.GetValue(Nothing), ValueType)
            Dim m As FieldInfo = info.GetType().GetField(name)
            m.SetValue(info, Convert.ChangeType(value, m.FieldType))
            f.SetValue(Nothing, info)
        End Sub

        ''' <summary>Calls a function of a SPICS module (e.g. "mdlAutoImpExp", "RegistImportResult").</summary>
        Public Shared Function [Call](ByVal moduleName As String, ByVal name As String, ParamArray args As Object()) As Object
            Dim t As Type = Asm.GetType("SPICS." & moduleName, True)
            Dim m As MethodInfo = t.GetMethod(name, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            Return m.Invoke(Nothing, args)
        End Function

        ''' <summary>A control of a SPICS form (WithEvents fields are properties).</summary>
        Public Shared Function Member(ByVal target As Object, ByVal name As String) As Object
            Return target.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(target)
        End Function

        ''' <summary>Calls a private method of a SPICS form.</summary>
        Public Shared Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
            Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args)
        End Function

        Public Shared Function Sqlite(ByVal db As String, ByVal sql As String) As Object
            Using cn As New SqliteConnection("Data Source=" & db)
                cn.Open()
                Using cmd As New SqliteCommand(sql, cn)
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        End Function

        ''' <summary>Runs SQL on the MariaDB of 007_SPICS/db/setup-mariadb.sh; returns its output.</summary>
        Public Shared Function MariaDb(ByVal sql As String) As String
            Dim psi As New ProcessStartInfo("mariadb", "-N -h 127.0.0.1 -u spics -pspicsdb") With {
                .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
            Using p As Process = Process.Start(psi)
                p.StandardInput.Write(sql)
                p.StandardInput.Close()
                Dim out As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                Return out.Trim()
            End Using
        End Function

        ''' <summary>The repository root (tests/VB/bin/Release/ is four levels below it).</summary>
        Public Shared Function RepoRoot() As String
            Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(SpicsSite).Assembly.Location), "..", "..", "..", ".."))
        End Function

    End Class

End Namespace

Namespace ExchangeTests

    ''' <summary>
    ''' A test of SPICS's own code: skipped (with the reason) while the test project does not bring SPICS.exe
    ''' beside it, i.e. until tests/VB references 007_SPICS/src/SPICS.vbproj.
    ''' </summary>
    Public NotInheritable Class SpicsFactAttribute
        Inherits FactAttribute

        Public Sub New()
            If Not IO.File.Exists(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(SpicsFactAttribute).Assembly.Location), "SPICS.exe")) Then
                Skip = "SPICS.exe is not referenced by the test project (007_SPICS/src/SPICS.vbproj)"
            End If
        End Sub

    End Class

End Namespace
