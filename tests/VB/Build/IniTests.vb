Imports System.IO
Imports Xunit

Namespace Build

    Public Class IniTests

        <Fact>
        Public Sub ValueWrittenToTheIniFileIsReadBack()
            ' A folder named by a new GUID keeps this run's INI file apart from other tests and
            ' runs.
            Dim dir As String = Path.Combine(Path.GetTempPath(), "spics-ini-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(dir)
            ' The file starts with a [SYSTEM] section only, so the MODE read below checks that
            ' adding a [PATH] section keeps what was already there.
            File.WriteAllText(Path.Combine(dir, "SPICSC.ini"), "[SYSTEM]" & vbLf & "MODE=1" & vbLf)
            BackupLib.glbINIPATH = dir
            BackupLib.glbAPPSYMBOL = "SPICS"

            BackupLib.SetINIValue("PATH", "BACKUP", "/tmp/backup")

            Assert.Equal("/tmp/backup", BackupLib.GetINIValue("PATH", "BACKUP"))
            Assert.Equal("1", BackupLib.GetINIValue("SYSTEM", "MODE"))
            ' A key absent from the file returns the third argument as its default.
            Assert.Equal("none", BackupLib.GetINIValue("SYSTEM", "MISSING", "none"))
            Assert.Contains("BACKUP=/tmp/backup", File.ReadAllText(Path.Combine(dir, "SPICSC.ini")))
        End Sub

    End Class

End Namespace
