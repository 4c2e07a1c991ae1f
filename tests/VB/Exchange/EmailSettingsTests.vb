Imports System.IO
Imports Mono.Data.Sqlite
Imports Xunit

Namespace ExchangeTests

    ''' <summary>
    ''' EmailLib.clsSetEmailInfo as dlgOption calls it: the mail settings of one user number (EMAIL_INF1
    ''' in ADMAXC_EmailInf.mdb under the ini's [DB] PATH), edited in its dialog. Needs Xvfb (the dialog is a form).
    ''' </summary>
    Public Class EmailSettingsTests

        ''' <summary>
        ''' Opens a new connection for each call and returns the first column of the first row. The
        ''' same helper runs the multi-statement schema script, whose result is ignored.
        ''' </summary>
        Private Shared Function Query(ByVal db As String, ByVal sql As String) As Object
            Using cn As New SqliteConnection("Data Source=" & db)
                cn.Open()
                Using cmd As New SqliteCommand(sql, cn)
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        End Function

        ''' <summary>Fills the dialog's boxes when it is shown and presses OK.</summary>
        Private Shared Sub AnswerDialog(ByVal values As Dictionary(Of String, String))
            ' Polls every 100 ms on the UI thread, so it runs while setParm3 is blocked in the
            ' modal frmEmailInfo. The timer is stopped before the fields are filled, so they are
            ' filled only once.
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Name = "frmEmailInfo" Then
                                           t.Stop()
                                           For Each kv In values
                                               Dim c As Control = f.Controls.Find(kv.Key, True)(0)
                                               ' A NumericUpDown is set through Value, converted
                                               ' with CDec; every other control gets its Text. The
                                               ' dictionary keys are control names.
                                               If TypeOf c Is NumericUpDown Then
                                                   CType(c, NumericUpDown).Value = CDec(kv.Value)
                                               Else
                                                   c.Text = kv.Value
                                               End If
                                           Next
                                           CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
            t.Start()
        End Sub

        <Fact>
        Public Sub MailServerSettingsAreSavedForTheUserNumber()
            ' A GUID in N format makes a fresh folder name for each run, so runs never share a
            ' database or an ini.
            Dim dir As String = Path.Combine(Path.GetTempPath(), "spics-email-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(dir)
            Dim db As String = Path.Combine(dir, "ADMAXC_EmailInf.mdb")
            ' The schema script is read from the test assembly's folder. Row ID 3 is added so the
            ' dialog edits an existing user number.
            Query(db, File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(EmailSettingsTests).Assembly.Location), "ADMAXC_EmailInf.sql")) & "INSERT INTO EMAIL_INF1 (ID) VALUES (3);")
            Dim ini As String = Path.Combine(dir, "SPICSC.ini")
            ' The ini holds only a [DB] PATH, pointing at the folder where ADMAXC_EmailInf.mdb was
            ' just created.
            File.WriteAllText(ini, "[DB]" & vbLf & "PATH=" & dir & "/" & vbLf)

            Dim info As New EmailLib.clsSetEmailInfo
            info.pAppPath = dir
            info.pAppSymbol = "SPICSC"
            info.pApptitle = "SPICS"
            info.pINIFilePath = ini
            AnswerDialog(New Dictionary(Of String, String) From {
                {"txtFrom", "ship@example.com"}, {"txtServer", "127.0.0.1"}, {"numPort", "2525"}, {"txtUser", "ship"}, {"txtPwd", "secret"}})
            ' 3 is the user number of the inserted row. The assertion expects True once the
            ' answered dialog has been saved.
            Assert.True(info.setParm3(Nothing, 3, 0))

            Assert.Equal("127.0.0.1", Query(db, "SELECT SMTP_SERVER FROM EMAIL_INF1 WHERE ID=3"))
            ' The port is read back as a whole number: 2525 was entered through the NumericUpDown
            ' as a decimal.
            Assert.Equal(2525L, CLng(Query(db, "SELECT SMTP_PORT FROM EMAIL_INF1 WHERE ID=3")))
            Assert.Equal("ship@example.com", Query(db, "SELECT MAIL_FROM FROM EMAIL_INF1 WHERE ID=3"))
            ' Kept as SPICSC.ini keeps passwords (Password_Func "SET": each character -15).
            Assert.Equal("dVTcVe", Query(db, "SELECT SMTP_PWD FROM EMAIL_INF1 WHERE ID=3"))
        End Sub

    End Class

End Namespace
