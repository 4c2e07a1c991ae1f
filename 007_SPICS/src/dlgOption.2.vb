Option Strict Off
Option Explicit On

Partial Class dlgOption

    ''' <summary>
    ''' メール設定DB (ADMAXC_EmailInf.mdb) の確認：EmailLib(clsSetEmailInfo) が読み書きする EMAIL_INF1 が
    ''' 無ければ作る (列は EmailLib\src\ADMAXC_EmailInf.sql と同じ)。mdb の存在は呼び出し側が確認済み。
    ''' </summary>
    Private Sub chkEMAILINF2()
        Dim dbFile As String = glbAppInfo.DB_PATH & "ADMAXC_EmailInf.mdb"
        ' The table is created only when it is missing, so settings already stored are kept and a
        ' repeat call does nothing.
        If MDBTableExists(dbFile, "EMAIL_INF1") = False Then
            Dim cnn As Object = openDatabaseOLEDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbFile & ";")
            Dim cmd As Object = Nothing
            Dim sql As String = "CREATE TABLE EMAIL_INF1 (ID INT NOT NULL PRIMARY KEY, MAIL_FROM VARCHAR(100), OUTLOOK_PROFILE VARCHAR(100), " &
                                "SMTP_SERVER VARCHAR(100), SMTP_PORT INT, SMTP_SSL BIT, SMTP_USER VARCHAR(100), SMTP_PWD VARCHAR(100));"
            ' The new table has no rows. ID is the primary key, so each ID can hold only one
            ' settings row.
            Call setCommandObjOLEDB(cmd, cnn, sql)
            cmd.ExecuteNonQuery()
            ' The connection is closed after the CREATE has run, and the command is disposed last.
            Call closeDatabaseOLEDB(cnn)
            Call subDispose(cmd)
        End If
    End Sub

End Class
