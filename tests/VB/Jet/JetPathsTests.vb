Imports System.IO
Imports Xunit

Namespace Jet

    ''' <summary>
    ''' SPICS's Jet code paths (007 mdlDBCtl, mdlPatch, mdlExpImpFunc) on .mdb files made from the
    ''' schema by 007_SPICS/db/make-templates.sh, in the shipboard mode ([DB] TYPE=0) where they run
    ''' on the Jet stand-in (stubs/Jet). Connections stay Object, as the project passes them.
    ''' </summary>
    Public Class JetPathsTests
        Implements IDisposable

        ''' <summary>
        ''' Each test object gets its own temp folder, named by a GUID in "N" form, so no two tests
        ''' share .mdb files and each Fact starts from freshly built templates.
        ''' </summary>
        Private ReadOnly _root As String = Path.Combine(Path.GetTempPath(), "spics-jet-" & Guid.NewGuid().ToString("N"))
        Private ReadOnly _mdb As String
        Private ReadOnly _conn As String

        Public Sub New()
            Directory.CreateDirectory(_root)
            ' The template script runs through sh with both paths quoted; a non-zero exit fails
            ' the test here, before any Jet call is made.
            Using p As Process = Process.Start(New ProcessStartInfo("sh", """" & HQS.HqsSite.RepoRoot() & "/007_SPICS/db/make-templates.sh"" """ & _root & """") With {.UseShellExecute = False})
                p.WaitForExit()
                Assert.Equal(0, p.ExitCode)
            End Using
            _mdb = Path.Combine(_root, "SPICSC_DB_xxx.mdb")
            _conn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _mdb & ";Jet OLEDB:Database Password=<DB_PASSWORD>;"
            ' These globals are shared state that the SPICS helpers read: DB_TYPE 0 makes
            ' openDatabase, setCommandObj and the others take their OLEDB forms, and the common
            ' database points at ADMAXC_DB.mdb in the same temp folder.
            Global.SPICS.glbAppInfo.DB_TYPE = 0
            Global.SPICS.glbOledbVer = 4
            Global.SPICS.glbCompanyID = 1
            Global.SPICS.glbCNN_CMNDB = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(_root, "ADMAXC_DB.mdb") & ";"
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The recursive delete also removes the Export folder and any compaction copy that a
            ' test leaves behind.
            Directory.Delete(_root, True)
        End Sub

        ' Runs SQL through the project's helpers on a connection of their own.
        Private Function Scalar(ByVal conn As String, ByVal sql As String) As Object
            ' Scalar uses a connection of its own, so it sees only committed work, and the Finally
            ' block disposes the command and closes the connection even when ExecuteScalar throws.
            ' The tests also call it to run INSERTs and ignore what it returns.
            Dim cn As Object = Global.SPICS.openDatabaseOLEDB(conn)
            Dim cm As Object = Nothing
            ' cm starts as Nothing and is set by this call, since ExecuteScalar is then called on
            ' it.
            Global.SPICS.setCommandObjOLEDB(cm, cn, sql)
            Try
                Return cm.ExecuteScalar()
            Finally
                Global.SPICS.subDispose(cm)
                Global.SPICS.closeDatabaseOLEDB(cn)
            End Try
        End Function

        ' openDatabase / setCommandObj / setDataReader / setDataAdapter (TYPE=0: their OLEDB forms) with the Jet SQL the code writes
        <Fact>
        Public Sub RowWrittenInJetSqlIsReadBackByReaderAndAdapter()
            Dim cn As Object = Global.SPICS.openDatabase(_conn)
            Assert.NotNull(cn)
            Dim cm As Object = Nothing
            ' The statement is Jet SQL: True as a Boolean literal and #2026/12/10# as a date
            ' literal.
            Global.SPICS.setCommandObj(cm, cn, "INSERT INTO ImpExp_History (COMPANY_ID, SHIP_ID, DEPT_CODE, Import, ImpExp_Date) VALUES (1, 1, 'E', True, #2026/12/10#);")
            Assert.Equal(1, CInt(cm.ExecuteNonQuery()))
            ' With the connection left out, the command keeps the one it already has; [DEPT_CODE]
            ' & '-' & SHIP_ID joins 'E' and 1 into "E-1".
            Global.SPICS.setCommandObj(cm, , "SELECT TOP 1 [DEPT_CODE] & '-' & SHIP_ID AS K, Import, ImpExp_Date FROM ImpExp_History WHERE Import = True ORDER BY ImpExp_ID;")

            Dim rs As Object = Global.SPICS.setDataReader(cm)
            Assert.True(rs.Read())
            Assert.Equal("E-1", CStr(rs("K")))
            Assert.True(CBool(rs("Import")))
            Assert.Equal(#12/10/2026#, CDate(rs("ImpExp_Date")))
            ' Only one row was inserted, so a second Read returns False.
            Assert.False(rs.Read())
            Global.SPICS.closeDataReader(rs)

            Dim dt As DataTable = Nothing
            ' The reader is closed first, and the same command then fills dt through the adapter.
            ' The adapter that is returned is disposed at once.
            Global.SPICS.subDispose(Global.SPICS.setDataAdapter(cm, dt))
            Assert.Equal(1, dt.Rows.Count)
            Assert.Equal("E-1", CStr(dt.Rows(0)("K")))
            Global.SPICS.subDispose(cm)
            Global.SPICS.closeDatabase(cn)
        End Sub

        ' setTransaction (TYPE=0: setTransactionOLEDB): a rollback leaves nothing, a commit is seen on another connection after OLEDBRefreshCache
        <Fact>
        Public Sub RolledBackWorkIsGoneAndCommittedWorkIsSeenElsewhere()
            Dim cn As Object = Global.SPICS.openDatabase(_conn)
            Dim cm As Object = Nothing
            Global.SPICS.setCommandObj(cm, cn)
            ' The transaction is bound to cm before the SQL is set, so both INSERTs below run
            ' inside a transaction.
            Dim tr As Object = Global.SPICS.setTransaction(cn, cm)
            Global.SPICS.setCommandObj(cm, , "INSERT INTO STORES_Master (DEPT_CODE, STORES_Master_ID, STORES_Code) VALUES ('E', 1, 'ES01');")
            cm.ExecuteNonQuery()
            tr.Rollback()

            tr = Global.SPICS.setTransaction(cn, cm)
            Global.SPICS.setCommandObj(cm, , "INSERT INTO STORES_Master (DEPT_CODE, STORES_Master_ID, STORES_Code) VALUES ('E', 2, 'ES02');")
            cm.ExecuteNonQuery()
            tr.Commit()
            ' The cache is refreshed before Scalar reads on another connection. Finding only ES02
            ' with a count of 1 shows that the rolled-back ES01 left no row.
            Global.SPICS.OLEDBRefreshCache(_conn)

            Assert.Equal("ES02", CStr(Scalar(_conn, "SELECT STORES_Code FROM STORES_Master;")))
            Assert.Equal(1, CInt(Scalar(_conn, "SELECT Count(*) FROM STORES_Master;")))
            Global.SPICS.subDispose(cm)
            Global.SPICS.closeDatabase(cn)
        End Sub

        ' MDBTableExists (any case of the name) and DropTableMDB
        <Fact>
        Public Sub TableExistsUntilDropTableMdbDropsIt()
            ' The lower-case name still finds STORES_Master.
            Assert.True(Global.SPICS.MDBTableExists(_mdb, "stores_master"))
            ' M_SHIP2 is not in the ship template; it appears only in the export file built
            ' further down.
            Assert.False(Global.SPICS.MDBTableExists(_mdb, "M_SHIP2"))

            Global.SPICS.DropTableMDB(_mdb, "STORES_Master")

            Assert.False(Global.SPICS.MDBTableExists(_mdb, "STORES_Master"))
            ' Dropping one table leaves the others in place.
            Assert.True(Global.SPICS.MDBTableExists(_mdb, "PARTS_Master"))
        End Sub

        ' MDBOptimize: the ship's .mdb is compacted in place (the _tmp copy replaces it) and keeps its rows
        <Fact>
        Public Sub OptimizeCompactsTheMdbInPlaceAndKeepsItsRows()
            Dim cn As Object = Global.SPICS.openDatabaseOLEDB(_conn)
            Dim cm As Object = Nothing
            ' An empty SQL string only creates the command on cn. The calls in the loop pass
            ' Nothing for the connection and keep that same one.
            Global.SPICS.setCommandObjOLEDB(cm, cn, "")
            For i As Integer = 1 To 300
                ' 300 rows with 90-character names make the file grow. Deleting all but ID 1 then
                ' leaves free space that only compaction gives back.
                Global.SPICS.setCommandObjOLEDB(cm, Nothing, "INSERT INTO STORES_Master (DEPT_CODE, STORES_Master_ID, STORES_Code, STORES_Name) VALUES ('E', " & i & ", 'S" & i & "', '" & New String("x"c, 90) & "');")
                cm.ExecuteNonQuery()
            Next
            Global.SPICS.setCommandObjOLEDB(cm, Nothing, "DELETE FROM STORES_Master WHERE STORES_Master_ID > 1;")
            cm.ExecuteNonQuery()
            Global.SPICS.subDispose(cm)
            ' The connection is closed before compaction, because the file is replaced.
            Global.SPICS.closeDatabaseOLEDB(cn)
            Dim before As Long = New FileInfo(_mdb).Length

            Assert.True(Global.SPICS.MDBOptimize(_mdb, True))

            ' The file is smaller, no _tmp copy is left, and row S1 survives.
            Assert.True(New FileInfo(_mdb).Length < before)
            Assert.False(File.Exists(Path.Combine(_root, "SPICSC_DB_xxx_tmp.mdb")))
            Assert.Equal("S1", CStr(Scalar(_conn, "SELECT STORES_Code FROM STORES_Master;")))
        End Sub

        ' makeExportMDB: the template copied for an export and patched by Alter_Table_ImportExportDB (mdlPatch)
        <Fact>
        Public Sub ExportMdbIsTheTemplatePatchedWithTheExchangeTables()
            Dim expDir As String = Path.Combine(_root, "Export") & "/"

            ' The returned path is used both as a file for MDBTableExists and as the Data Source
            ' of the connection below.
            Dim exp As String = Global.SPICS.makeExportMDB(expDir)

            Dim conn As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & exp & ";"
            Assert.True(Global.SPICS.MDBTableExists(exp, "M_SHIP2"))
            Assert.True(Global.SPICS.MDBTableExists(exp, "M_EQUIP_CONV"))
            Dim cn As Object = Global.SPICS.openDatabaseOLEDB(conn)
            Assert.True(Global.SPICS.HasField(cn, "M_SHIP2", "SHIP_NO"))
            Global.SPICS.closeDatabaseOLEDB(cn)
            ' M_CATEGORY: COUNTER key, and the defaults of its ALTER ... SET DEFAULT statements
            Scalar(conn, "INSERT INTO M_CATEGORY (CATEGORY_CODE, CATEGORY_NAME_E, CATEGORY_NAME_J) VALUES ('A', 'Critical', 'Critical');")
            ' With no values given, CATEGORY_ID takes the first counter value 1, and COMPANY_ID
            ' and CATEGORY_NO take their set defaults of 1, giving "1|1|1".
            Assert.Equal("1|1|1", CStr(Scalar(conn, "SELECT CStr(CATEGORY_ID) & '|' & CStr(COMPANY_ID) & '|' & CStr(CATEGORY_NO) FROM M_CATEGORY;")))
            ' M_SHIP2 text columns default to "" (SET DEFAULT """")
            Scalar(conn, "INSERT INTO M_SHIP2 (COMPANY_ID, SHIP_NO) VALUES (1, 'S-1');")
            ' SHIP_CODE is not given in the INSERT, so it reads back as its default, an empty
            ' string.
            Assert.Equal("", CStr(Scalar(conn, "SELECT SHIP_CODE FROM M_SHIP2;")))
        End Sub

    End Class

End Namespace
