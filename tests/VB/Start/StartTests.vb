Imports System.IO
Imports System.Reflection
Imports Xunit

Namespace Start

    ''' <summary>
    ''' The start of SPICS through its own modules: SPICSC.ini in glbINIPATH (the Windows API
    ''' stand-in), the options of the company in M_OPTION and the log-in check of frmSplash against
    ''' M_PERSON, on the sample company in the Jet stand-in (stubs/SampleCompany/load-sqlite.sh).
    ''' </summary>
    Public Class StartTests
        Implements IDisposable

        ''' <summary>
        ''' Each test gets its own temp folder, since xUnit builds a new instance of the class for
        ''' every test; the GUID in "N" form keeps parallel runs apart.
        ''' </summary>
        Private ReadOnly _root As String = Path.Combine(Path.GetTempPath(), "spics-start-" & Guid.NewGuid().ToString("N"))

        Public Sub New()
            Directory.CreateDirectory(_root)
            ' The ini is written with LF line ends and holds only SYSTEM/MODE=0 and
            ' CONTROL/DATEFORMAT, so any other key a test reads starts out missing.
            File.WriteAllText(Path.Combine(_root, "SPICSC.ini"), "[SYSTEM]" & vbLf & "MODE=0" & vbLf & "[CONTROL]" & vbLf & "DATEFORMAT=DD/MM/YYYY" & vbLf)
            ' These SPICS globals are shared by every test, so each constructor resets them; tests
            ' that change glbCompanyID or LANG rely on this reset before the next test.
            SPICS.glbINIPATH = _root
            SPICS.glbAppInfo.DB_TYPE = 0
            SPICS.glbAppInfo.LANG = 0
            SPICS.glbCompanyID = 1
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Deleting recursively also removes the Db folder and AddINI.ini that the tests create
            ' inside _root.
            Directory.Delete(_root, True)
        End Sub

        ' The sample company's common database (ADMAXC_DB.mdb) becomes glbCNN_CMNDB.
        Private Sub UseSampleCompany()
            ' The script gets two arguments, both quoted so that paths with spaces survive: its
            ' own path under the repository and the target folder _root/Db.
            Dim p As New Process With {.StartInfo = New ProcessStartInfo("sh", """" & RepoRoot() & "/stubs/SampleCompany/load-sqlite.sh"" """ & _root & "/Db""") With {
                .UseShellExecute = False, .RedirectStandardOutput = True}}
            p.Start()
            ' Standard output is drained before WaitForExit, because a full pipe buffer would
            ' otherwise block the script and the wait would never end.
            p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            ' A non-zero exit fails the test here, before any database call runs against a missing
            ' file.
            Assert.Equal(0, p.ExitCode)
            ' The connection string points at the common database that the script has just written
            ' into this test's folder.
            SPICS.glbCNN_CMNDB = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _root & "/Db/ADMAXC_DB.mdb;Jet OLEDB:Database Password=<DB_PASSWORD>;"
        End Sub

        Private Shared Function RepoRoot() As String
            Dim dir As New DirectoryInfo(Path.GetDirectoryName(GetType(StartTests).Assembly.Location))
            ' The search climbs from the test assembly's folder until it finds
            ' stubs/SampleCompany; if no ancestor has it, dir ends as Nothing and the test fails
            ' when dir.FullName is read.
            Do Until dir Is Nothing OrElse Directory.Exists(Path.Combine(dir.FullName, "stubs", "SampleCompany"))
                dir = dir.Parent
            Loop
            Return dir.FullName
        End Function

        <Fact>
        Public Sub IniValuesAreReadAndWrittenInSpicscIni()
            ' An empty path argument selects SPICSC.ini in glbINIPATH.
            SPICS.SetINIValue("TEMPORARY", "EQUIPCODE", "TEMPITEM", "")

            Assert.Equal("TEMPITEM", SPICS.GetINIValue("TEMPORARY", "EQUIPCODE", ""))
            Assert.Equal("0", SPICS.GetINIValue("SYSTEM", "MODE", ""))
            ' A missing key reads as "", which the callers take as "not set" (AddDefaultIni, frmSplash).
            Assert.Equal("", SPICS.GetINIValue("TEMPORARY", "PARTSCODE", ""))
            ' The written key is checked in the file itself, not only through GetINIValue.
            Assert.Contains("EQUIPCODE=TEMPITEM", File.ReadAllText(Path.Combine(_root, "SPICSC.ini")))
            ' With a path the given file is used instead (AddDefaultIni, pms2spics.ini).
            Dim other As String = Path.Combine(_root, "AddINI.ini")
            SPICS.SetINIValue("IMP", "AUTO", "1", other)
            Assert.Equal("1", SPICS.GetINIValue("IMP", "AUTO", other))
            ' The key written to AddINI.ini does not appear in SPICSC.ini.
            Assert.Equal("", SPICS.GetINIValue("IMP", "AUTO", ""))
        End Sub

        <Fact>
        Public Sub OptionsAreReadFromTheCompanysSpicsRowOfMOption()
            UseSampleCompany()

            ' Company 1 has its own options row, so OPTION_FLAG12 comes from it rather than from a
            ' default.
            Assert.Equal("0", SPICS.getOptionValue("OPTION_FLAG12"))
            SPICS.setControlValue("CONTROL_VAL1", "TMSA")
            Assert.Equal("TMSA", SPICS.getControlValue("CONTROL_VAL1"))

            ' getControlOption loads the stored values into glbAppOpt, so the CONTROL_VAL1 written
            ' above shows up as valCATEGORY_NAME.
            SPICS.getControlOption()
            Assert.Equal("dd/MM/yyyy", SPICS.glbAppOpt.strDATE_FMT)
            Assert.Equal("TMSA", SPICS.glbAppOpt.valCATEGORY_NAME)
        End Sub

        <Fact>
        Public Sub ACompanyWithoutOptionsGetsTheDefaultRowInItsLanguage()
            UseSampleCompany()
            SPICS.glbCompanyID = 7
            SPICS.glbAppInfo.LANG = 1

            ' Company 7 has no options row yet, so the flag reads as empty before optionChange
            ' runs.
            Assert.Equal("", SPICS.getOptionValue("OPTION_FLAG12"))
            SPICS.optionChange()
            ' After the second optionChange call, the values are those of the language-1 default
            ' row.
            SPICS.optionChange()

            Assert.Equal("1", SPICS.getOptionValue("OPTION_FLAG12"))
            Assert.Equal("0", SPICS.getOptionValue("OPTION_FLAG5"))
        End Sub

        ' frmSplash without its window: only the password box that the log-in code reads.
        Private Shared Function Splash(ByVal password As String) As SPICS.frmSplash
            ' The form is created without running its constructor, so it has no window and no
            ' initialised components; only txtPassword is set.
            Dim frm As SPICS.frmSplash = DirectCast(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(SPICS.frmSplash)), SPICS.frmSplash)
            frm.txtPassword = New TextBox With {.Text = password}
            Return frm
        End Function

        <Fact>
        Public Sub RightPasswordGivesTheUserAndHisRights()
            UseSampleCompany()
            Dim frm As SPICS.frmSplash = Splash("input")

            ' getUser is private, so reflection calls it; it reads the password from txtPassword.
            GetType(SPICS.frmSplash).GetMethod("getUser", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)

            Assert.Equal("Input User", SPICS.glbAppInfo.USER)
            Assert.Equal(4, SPICS.glbAppInfo.AUTHOR)
        End Sub

        <Fact>
        Public Sub WrongPasswordIsRefusedWithAMessage()
            UseSampleCompany()
            SPICS.gclsMessageBox = New SPICS.ButtonTextCustomizableMessageBox
            ' The password contains quotes and must still match no user.
            Dim frm As SPICS.frmSplash = Splash("admin' OR ''='")
            Dim shown As New List(Of String)
            ' The message box is modal and would block the KeyDown call; this timer ticks inside
            ' that dialog's message loop, records the text of the controls nested one level down,
            ' and closes the dialog.
            Dim closer As New Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If f.Modal Then
                                                shown.Add(String.Join("|", f.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control)).Select(Function(c) c.Text)))
                                                f.Close()
                                            End If
                                        Next
                                    End Sub
            closer.Start()
            Try
                GetType(SPICS.frmSplash).GetMethod("txtPassword_KeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {frm.txtPassword, New KeyEventArgs(Keys.Enter)})
            Finally
                ' Disposing in Finally stops the timer even if the invoked handler throws.
                closer.Dispose()
            End Try

            Assert.Equal("", SPICS.glbAppInfo.USER)
            ' A refused log-in leaves USER empty and clears the password box.
            Assert.Equal("", frm.txtPassword.Text)
            ' Exactly one modal dialog is expected, the one with the refusal text.
            Assert.Single(shown)
            Assert.Contains("The password is different.", shown(0))
        End Sub

        ' A first start has no INIT_GUIDE in the ini: the guide opens with its box unticked.
        <Fact>
        Public Sub GuideOpensWithoutTheGuideSettingInTheIni()
            Using frm As New SPICS.frmGuide()
                ' frmGuide_Load is called directly; the constructor's ini has no INIT_GUIDE key.
                GetType(SPICS.frmGuide).GetMethod("frmGuide_Load", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {frm, EventArgs.Empty})
                Assert.Equal(CByte(0), SPICS.glbAppOpt.valGUID_VIEW)
            End Using
        End Sub

    End Class

End Namespace
