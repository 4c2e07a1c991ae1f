Imports MySql.Data.MySqlClient

Namespace DialogTests

    ''' <summary>
    ''' SPICS as it runs on MariaDB (127.0.0.1, user spics) after log-in: the globals frmSplash sets,
    ''' for a test company of its own (COMPANY_ID 91, ship 1, engine department) whose rows are
    ''' removed before and after.
    ''' </summary>
    Friend Class DialogSite
        Implements IDisposable

        ''' <summary>
        ''' The tests in DialogTests write 91 literally into their SQL, so this value must stay
        ''' equal to those literals or Clean would miss their rows.
        ''' </summary>
        Public Const CompanyID As Integer = 91
        ''' <summary>
        ''' Holds the host and credentials shared by every connection; each caller puts a
        ''' "Database=" part in front, so the two pieces form one key/value connection string.
        ''' </summary>
        Private Const Server As String = "Data Source=127.0.0.1;User Id=spics;Password=spicsdb"

        ''' <summary>
        ''' Clean runs last, so every test starts with no rows for company 91, even ones left behind
        ''' by an earlier run that stopped halfway.
        ''' </summary>
        Public Sub New()
            Global.SPICS.glbAppInfo.DB_TYPE = 1
            Global.SPICS.glbAppInfo.SYSMODE = 0
            Global.SPICS.glbAppInfo.LANG = 0
            Global.SPICS.glbAppInfo.SHIP_ID = 1
            Global.SPICS.glbAppInfo.INIT_DEPT = 1
            Global.SPICS.glbAppInfo.AUTHOR = 2
            Global.SPICS.glbAppOpt.strDATE_FMT = "yyyy/MM/dd"
            Global.SPICS.glbCompanyID = CompanyID
            Global.SPICS.glbCNN_SHPDB = "Database=spics_db;" & Server
            Global.SPICS.glbCNN_CMNDB = "Database=admax_db;" & Server
            Clean()
        End Sub

        ''' <summary>Runs SQL on spics_db.</summary>
        Public Sub Ship(ByVal sql As String)
            ' The tests pass several semicolon-separated INSERTs in one string, which the
            ' connector runs as one batch command.
            Run("spics_db", sql)
        End Sub

        ''' <summary>Reads one value from admax_db or spics_db.</summary>
        Public Function Value(ByVal db As String, ByVal sql As String) As Object
            ' Each call opens and disposes its own connection, so no state carries over between
            ' calls; ExecuteScalar yields the first column of the first row, or Nothing when no
            ' row matches.
            Using cn As New MySqlConnection("Database=" & db & ";" & Server)
                cn.Open()
                Using cmd As New MySqlCommand(sql, cn)
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        End Function

        Private Sub Run(ByVal db As String, ByVal sql As String)
            Using cn As New MySqlConnection("Database=" & db & ";" & Server)
                cn.Open()
                Using cmd As New MySqlCommand(sql, cn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Only rows with COMPANY_ID 91 are deleted: six tables on spics_db and two on admax_db,
        ''' each in its own connection.
        ''' </summary>
        Private Sub Clean()
            For Each t As String In {"CSMD_List", "CSMD_History", "Annual_List", "ORDER_List", "ORDER_History", "STORES_Master"}
                Run("spics_db", "DELETE FROM " & t & " WHERE COMPANY_ID=" & CompanyID)
            Next
            For Each t As String In {"M_EQUIPMENT", "SUPPLIER_Master"}
                Run("admax_db", "DELETE FROM " & t & " WHERE COMPANY_ID=" & CompanyID)
            Next
        End Sub

        ''' <summary>
        ''' Because the tests wrap the site in Using, this delete also runs when an assertion
        ''' throws.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Clean()
        End Sub

    End Class

End Namespace
