Namespace DatabaseTests

    ''' <summary>
    ''' MariaDB (admax_db, spics_db) as the office program's start leaves it: the patches that frmSplash
    ''' (Alter_Table_CMNDB, CreateIHMMaster, Alter_Table_M_CATEGORY) and frmGuide (Alter_Table) run after
    ''' the log-in of the sample company in the head office configuration. The schema files leave out what
    ''' these patches make (DBVER_SPICS, and CODE_CONV in a database set up before spics_db.sql had it ...);
    ''' run once before a test that reads it.
    ''' </summary>
    Friend Module MariaDbStart

        Private _patched As Boolean

        Public Sub Patch()
            If _patched Then Return
            Dim saved As Global.SPICS.S_APP = Global.SPICS.glbAppInfo, savedCompany As Integer = Global.SPICS.glbCompanyID
            Dim savedCnn() As String = {Global.SPICS.glbCNN_CMNDB, Global.SPICS.glbCNN_SHPDB}
            Global.SPICS.glbAppInfo.DB_TYPE = 1
            Global.SPICS.glbAppInfo.SYSMODE = 1
            Global.SPICS.glbCompanyID = 1
            Global.SPICS.glbCNN_CMNDB = "Database=admax_db;Data Source=127.0.0.1;User Id=spics;Password=spicsdb"
            Global.SPICS.glbCNN_SHPDB = "Database=spics_db;Data Source=127.0.0.1;User Id=spics;Password=spicsdb"
            Try
                Global.SPICS.Alter_Table_CMNDB()
                Global.SPICS.CreateIHMMaster()
                Global.SPICS.Alter_Table_M_CATEGORY()
                Global.SPICS.Alter_Table()
                _patched = True
            Finally
                Global.SPICS.glbAppInfo = saved
                Global.SPICS.glbCompanyID = savedCompany
                Global.SPICS.glbCNN_CMNDB = savedCnn(0)
                Global.SPICS.glbCNN_SHPDB = savedCnn(1)
            End Try
        End Sub

    End Module

End Namespace
