Imports System.IO
Imports System.Net.Sockets
Imports ExchangeDataAccessLib
Imports Xunit

Namespace ExchangeTests

    ''' <summary>
    ''' SPICS's own exchange code (007 mdlAutoImpExp, mdlExpImpFunc, dlgFtpSend) on the exchange store of
    ''' 004 and the Jet stand-in. Needs Xvfb (dlgFtpSend is a form) and root for the local FTP server
    ''' (stubs/FTP/start-ftp.sh, started here when 127.0.0.1:2121 is closed).
    ''' </summary>
    <Collection("SPICS globals")>
    Public Class SpicsExchangeTests

        ''' <summary>The module reads [DB] SENDRECV once (m_MailDB): point it at this site's store, whichever site came first.</summary>
        Public Sub New()
            ' xUnit builds a new instance of the class for every test, so this runs before each
            ' one. HqsSite sets the same global to its own store, so it is set again here rather
            ' than once.
            SpicsSite.SetGlobal("m_MailDB", SpicsSite.Store)
        End Sub

        ''' <summary>An export archive as the ship makes it: the database and export.info (SetExportInfo) zipped by mdlZIP.</summary>
        Private Shared Function ShipExport(ByVal name As String) As String
            ' The export folder is shared by every test of the run. CreateZip below packs the
            ' whole folder, so anything left in it would travel in the archive too.
            Dim folder As String = Path.Combine(SpicsSite.IniDir, "Export")
            ' Overwriting is allowed because an earlier export may have left a copy. The copy is
            ' taken at call time, so rows a test inserted before calling ShipExport are in the
            ' archive.
            File.Copy(SpicsSite.ShipDb, Path.Combine(folder, "SPICSC_DB_SMP1.mdb"), True)
            ' SYSMODE is a shared global that the office tests set to 1. It is put to 0 before
            ' SetExportInfo runs here.
            SpicsSite.SetAppInfo("SYSMODE", CByte(0))
            ' The returned string is the send ID. The tests later look it up in the exchange store
            ' and compare it with ImpExp_History.SendID.
            Dim id As String = CStr(SpicsSite.Call("mdlAutoImpExp", "SetExportInfo", Now, DateTime.MinValue, DateTime.MinValue))
            ' The archive is written under Root, outside the export folder, so the zip never
            ' contains itself.
            Dim zip As String = Path.Combine(SpicsSite.Root, name)
            Assert.True(CBool(SpicsSite.Call("mdlZIP", "CreateZip", folder, zip, 1)))
            ' ID and path are joined with "|" and callers split on it: for "id|/tmp/x.cmx",
            ' parts(0) is the ID and parts(1) the archive path. This works only while neither part
            ' contains "|".
            Return id & "|" & zip
        End Function

        ''' <summary>Presses a button of the form, answering its message boxes (OK) into messages.</summary>
        Private Shared Sub Click(ByVal dlg As Form, ByVal button As String, ByVal messages As List(Of String))
            ' The click runs inside Answering, so the message boxes it raises are answered and
            ' their texts land in messages. The lambda returns True only because Answering takes a
            ' function.
            Answering(messages, Function()
                                    CType(SpicsSite.Member(dlg, button), Button).PerformClick()
                                    Return True
                                End Function)
        End Sub

        ''' <summary>
        ''' Each call makes a fresh accessor on the same store folder, so every assert reads what
        ''' the SPICS code wrote most recently.
        ''' </summary>
        Private Shared Function Store() As ExchangeDataAccessor
            Dim dao As New ExchangeDataAccessor
            dao.Initialize(SpicsSite.Store)
            Return dao
        End Function

        <SpicsFact>
        Public Sub ShipExportIsQueuedForTheOfficeAndLinkedToItsHistoryRow()
            SpicsSite.Sqlite(SpicsSite.ShipDb, "INSERT INTO ImpExp_History (COMPANY_ID, SHIP_ID, DEPT_CODE, Import) VALUES (1, 1, 'D', 0);")
            ' MAX right after the insert gives this row's key. Tests of the "SPICS globals"
            ' collection do not run in parallel, so no other insert can come between.
            Dim serial As Long = CLng(SpicsSite.Sqlite(SpicsSite.ShipDb, "SELECT MAX(ImpExp_ID) FROM ImpExp_History;"))
            ' The suffix _1 here and _2 in the office import test keeps the two archives under
            ' Root from overwriting each other.
            Dim parts As String() = ShipExport("SPICSC_DALTETEC_SMP1_Deck_1.cmx").Split("|"c)
            SpicsSite.SetGlobal("glbAutoExpFlg", True)

            ' The arguments are the archive path, the send ID, the export folder and 0. The
            ' asserts below show the result: the archive is queued in the store, the export folder
            ' is emptied and the history row gets the send ID.
            SpicsSite.Call("mdlAutoImpExp", "ExportNotice", parts(1), parts(0), Path.Combine(SpicsSite.IniDir, "Export"), CByte(0))

            Dim queued As ExchangeData = Store().GetData(parts(0))
            Assert.Equal(DataDirection.DALTETEC_To_HQS, queued.DIRECTION)
            Assert.Equal(DataStatus.Init, queued.STATUS)
            Assert.Equal("D", queued.DEPT_CODE)
            ' The folder must be empty afterwards; otherwise the next ShipExport would zip the
            ' leftovers.
            Assert.Empty(Directory.GetFiles(Path.Combine(SpicsSite.IniDir, "Export")))
            Assert.Equal(parts(0), SpicsSite.Sqlite(SpicsSite.ShipDb, "SELECT SendID FROM ImpExp_History WHERE ImpExp_ID=" & serial))
            ' GetDataStatus takes the send ID and the history serial, and gives "Export" for this
            ' queued row.
            Assert.Equal("Export", SpicsSite.Call("mdlAutoImpExp", "GetDataStatus", parts(0), serial))
        End Sub

        <SpicsFact>
        Public Sub ShipExportOfRequisitionsHoldsTheDepartmentsRowsAndTheDbVersion()
            ' Department E's row is the control. The group_concat check later expects only D's
            ' requisition in the archive.
            SpicsSite.Sqlite(SpicsSite.ShipDb, "INSERT INTO ORDER_List (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, Requisition_No) VALUES (1, 1, 'D', 7, 'SMP1-D-007'), (1, 1, 'E', 8, 'SMP1-E-008');")
            ' The DELETE leaves exactly one version row in the common database, whatever earlier
            ' runs left there. The archive must carry this '1.10.0'.
            SpicsSite.Sqlite(SpicsSite.CmnDb, "CREATE TABLE IF NOT EXISTS DBVER_SPICS (ITEM_NO INT, PATCH_NO VARCHAR(20)); DELETE FROM DBVER_SPICS; INSERT INTO DBVER_SPICS VALUES (1, '1.10.0');")
            ' The exchange template where SPICS looks for it (beside the program).
            Dim tpl As String = Path.Combine(Application.StartupPath, "Template")
            ' The template is copied over on every run, so a changed template under Root is always
            ' the one the export uses.
            Directory.CreateDirectory(tpl)
            File.Copy(Path.Combine(SpicsSite.Root, "Template", "SPICSC_DB_xxx.mdb"), Path.Combine(tpl, "SPICSC_DB_xxx.mdb"), True)
            SpicsSite.SetAppInfo("SYSMODE", CByte(0))
            SpicsSite.SetGlobal("glbAutoExpFlg", True)

            Dim messages As New List(Of String)
            ' The dialog's type is loaded by name from the SPICS assembly; Using disposes the form
            ' afterwards.
            Using dlg As Form = CType(Activator.CreateInstance(SpicsSite.Asm.GetType("SPICS.dlgExport_DALTETEC", True)), Form)
                ' Exactly one box ends up checked, chkREQS, so the export holds requisitions only.
                For Each chk As String In {"chkREQS", "chkDELIV", "chkARPT", "chkCSMD", "chkMaster", "chkIHMData"}
                    CType(SpicsSite.Member(dlg, chk), CheckBox).Checked = (chk = "chkREQS")
                Next
                ' The private ExportFunction is called directly instead of through a button, so
                ' its Boolean result can be asserted.
                Assert.True(Answering(messages, Function() CBool(SpicsSite.CallPrivate(dlg, "ExportFunction"))))
            End Using

            ' Queued for the office under the history row's send ID; the archive holds the ship's database.
            Dim sendID As String = CStr(SpicsSite.Sqlite(SpicsSite.ShipDb, "SELECT SendID FROM ImpExp_History ORDER BY ImpExp_ID DESC LIMIT 1;"))
            Dim queued As ExchangeData = Store().GetData(sendID)
            Assert.Equal(DataStatus.Init, queued.STATUS)
            ' The export builds the file name itself, so only its shape is checked: prefix, ship,
            ' department and 14 digits.
            Assert.Matches("SPICSC_DALTETEC_SMP1_Deck_\d{14}\.cmx$", queued.FILE_PATH)
            ' A new GUID folder per unzip keeps archives from different tests apart.
            Dim unzip As String = Path.Combine(SpicsSite.Root, "Unzip-" & Guid.NewGuid().ToString("N"))
            ' FILE_PATH is relative to the store, hence the Path.Combine with Store.
            Assert.True(CBool(SpicsSite.Call("mdlZIP", "GetZip", Path.Combine(SpicsSite.Store, queued.FILE_PATH), unzip)))
            Dim mdb As String = Path.Combine(unzip, "SPICSC_DB_SMP1.mdb")
            Assert.True(File.Exists(Path.Combine(unzip, "export.info")))
            ' group_concat joins all rows with commas. A result of exactly "SMP1-D-007" proves D's
            ' row is there once and E's row is absent.
            Assert.Equal("SMP1-D-007", SpicsSite.Sqlite(mdb, "SELECT group_concat(Requisition_No) FROM ORDER_List;"))
            Assert.Equal("1.10.0", SpicsSite.Sqlite(mdb, "SELECT PATCH_NO FROM DBVER_SPICS WHERE ITEM_NO=1;"))
        End Sub

        <SpicsFact>
        Public Sub OfficeExportOfAssessedRequisitionsIsQueuedForTheShip()
            ' The office on MariaDB (company 95 of this test only), its ship's assessed requisition.
            DatabaseTests.MariaDbStart.Patch()
            ' Clearing company 95 first removes rows left by an interrupted earlier run. Both rows
            ' are assessed, yet only D's should be exported.
            SpicsSite.MariaDb("DELETE FROM spics_db.ORDER_List WHERE COMPANY_ID=95; DELETE FROM spics_db.ImpExp_History WHERE COMPANY_ID=95;" &
                              "INSERT INTO spics_db.ORDER_List (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, Requisition_No, Asses) VALUES (95, 1, 'D', 3, 'SMP1-D-003', 1), (95, 1, 'E', 4, 'SMP1-E-004', 1);")
            Dim tpl As String = Path.Combine(Application.StartupPath, "Template")
            Directory.CreateDirectory(tpl)
            File.Copy(Path.Combine(SpicsSite.Root, "Template", "SPICSC_DB_xxx.mdb"), Path.Combine(tpl, "SPICSC_DB_xxx.mdb"), True)
            ' SYSMODE 1 with DB_TYPE 1 and the two MariaDB connection globals switch the code to
            ' the office running on MariaDB, under company 95.
            SpicsSite.SetAppInfo("SYSMODE", CByte(1))
            SpicsSite.SetAppInfo("DB_TYPE", CByte(1))
            SpicsSite.SetGlobal("glbCompanyID", 95)
            SpicsSite.SetGlobal("glbCNN_SHPDB", "Database=spics_db;Data Source=127.0.0.1;User Id=spics;Password=spicsdb")
            SpicsSite.SetGlobal("glbCNN_CMNDB", "Database=admax_db;Data Source=127.0.0.1;User Id=spics;Password=spicsdb")
            SpicsSite.SetGlobal("glbAutoExpFlg", True)
            Dim messages As New List(Of String)
            ' Finally puts back the Jet connections, DB_TYPE 0 and company 1 even when the export
            ' throws, because the other tests share these globals.
            Try
                ' CType(Nothing, Form) makes Nothing a single element of the ParamArray. A bare
                ' Nothing would be taken as the whole argument array.
                Assert.True(Answering(messages, Function() CBool(SpicsSite.Call("mdlExpImpFunc", "ExportFunctionHQS", CType(Nothing, Form)))))
            Finally
                SpicsSite.SetAppInfo("DB_TYPE", CByte(0))
                SpicsSite.SetGlobal("glbCompanyID", 1)
                SpicsSite.SetGlobal("glbCNN_SHPDB", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SpicsSite.ShipDb & ";")
                SpicsSite.SetGlobal("glbCNN_CMNDB", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SpicsSite.CmnDb & ";")
            End Try

            ' The send ID is read before the company's rows are deleted on the next line.
            Dim sendID As String = SpicsSite.MariaDb("SELECT SendID FROM spics_db.ImpExp_History WHERE COMPANY_ID=95 ORDER BY ImpExp_ID DESC LIMIT 1;")
            SpicsSite.MariaDb("DELETE FROM spics_db.ORDER_List WHERE COMPANY_ID=95; DELETE FROM spics_db.ImpExp_History WHERE COMPANY_ID=95;")
            Dim queued As ExchangeData = Store().GetData(sendID)
            ' The opposite direction to the ship export: from the office to the ship.
            Assert.Equal(DataDirection.HQS_To_DALTETEC, queued.DIRECTION)
            Assert.Matches("SPICSC_HQS_SMP1_Deck_\d{14}\.cmx$", queued.FILE_PATH)
            Dim unzip As String = Path.Combine(SpicsSite.Root, "Unzip-" & Guid.NewGuid().ToString("N"))
            Assert.True(CBool(SpicsSite.Call("mdlZIP", "GetZip", Path.Combine(SpicsSite.Store, queued.FILE_PATH), unzip)))
            Dim mdb As String = Path.Combine(unzip, "SPICSC_DB_SMP1.mdb")
            Assert.Equal("SMP1-D-003", SpicsSite.Sqlite(mdb, "SELECT group_concat(Requisition_No) FROM ORDER_List;"))
            ' The ship's import reads these (version check, ship and category tables).
            Assert.NotNull(SpicsSite.Sqlite(mdb, "SELECT PATCH_NO FROM DBVER_SPICS WHERE ITEM_NO=1;"))
            ' COUNT(*) fails if the table is missing, so this proves M_SHIP is in the archive, and
            ' that it is empty.
            Assert.Equal(0L, CLng(SpicsSite.Sqlite(mdb, "SELECT COUNT(*) FROM M_SHIP;")))
        End Sub

        <SpicsFact>
        Public Sub OfficeTakesTheReceivedExportAndRecordsTheImport()
            ' The archive path from ShipExport is what the store registers below as received mail.
            Dim parts As String() = ShipExport("SPICSC_DALTETEC_SMP1_Deck_2.cmx").Split("|"c)
            ' What the mail service does on the office's side when the ship's mail arrives.
            Assert.True(Store().RegistExchangeData(parts(1), DataDirection.FromDALTETEC))
            ' Office side: SYSMODE 1 and the automatic import flag, before the office looks for
            ' new data.
            SpicsSite.SetAppInfo("SYSMODE", CByte(1))
            SpicsSite.SetGlobal("glbAutoImpFlg", True)

            ' The array is passed as the argument list itself. Reflection copies ByRef results
            ' back into it, which is how args(2) receives the send ID checked on the next line.
            Dim args As Object() = {"SMP1", "0", ""}
            Dim file As String = CStr(SpicsSite.Call("mdlAutoImpExp", "getNewestInfo", args))
            Assert.Equal(parts(0), args(2))
            ' The returned path uses backslashes; they are turned into "/" so the file can be
            ' found on this file system.
            Assert.True(IO.File.Exists(file.Replace("\", "/")))

            ' Reporting Success for the send ID moves the store row to Imported, as the next line
            ' checks.
            Assert.True(CBool(SpicsSite.Call("mdlAutoImpExp", "RegistImportResult", parts(0), DataStatus.Success)))
            Assert.Equal(DataStatus.Imported, Store().GetData(parts(0)).STATUS)
            ' Once the row is Imported, nothing for SMP1 is offered any more. Here the arguments
            ' are passed inline because the ByRef output is not needed.
            Assert.Equal("", SpicsSite.Call("mdlAutoImpExp", "getNewestInfo", "SMP1", "0", ""))
        End Sub

        <SpicsFact>
        Public Sub SupplierReplyToAnOrderIsOfferedOnceAndRecordedAsImported()
            Dim reply As String = Path.Combine(SpicsSite.Root, "R0042_reply.xls")
            File.WriteAllText(reply, "reply")
            ' What the mail service does when the supplier answers the order of requisition R0042.
            Assert.True(Store().RegistOrderExchangeData(New OrderExchangeData With {
                .COMPANY_CODE = "SMPL", .SHIP_CODE = "SMP1", .DEPT_CODE = "D", .REQUISITION_NO = "R0042", .ORDER_ID = "O-42",
                .ORDER_TYPE = OrderType.kind_order, .DIRECTION = DataDirection.FromSupplier, .FILE_PATH = reply}))
            SpicsSite.SetAppInfo("SYSMODE", CByte(1))

            ' Exactly one received item for company SMPL, ship SMP1 and department D.
            Assert.Single(CType(SpicsSite.Call("mdlAutoImpExp", "GetReceiveDataList", "SMPL", "SMP1", "D"), IList))
            ' The lookup matches the order type as well: the same requisition under kind_sales
            ' finds nothing.
            Assert.Null(SpicsSite.Call("mdlAutoImpExp", "GetOrderImportData", "R0042", OrderType.kind_sales))
            Dim data As OrderExchangeData = CType(SpicsSite.Call("mdlAutoImpExp", "GetOrderImportData", "R0042", OrderType.kind_order), OrderExchangeData)
            Assert.Equal("reply", File.ReadAllText(data.FILE_PATH.Replace("\", "/")))

            ' Recording the import by the row's ID removes it from the offers, so the second
            ' lookup returns Nothing.
            Assert.True(CBool(SpicsSite.Call("mdlAutoImpExp", "RegistOrderImportResult", data.ID, True)))
            Assert.Null(SpicsSite.Call("mdlAutoImpExp", "GetOrderImportData", "R0042", OrderType.kind_order))
        End Sub

        <SpicsFact>
        Public Sub MailTemplateIsCreatedChangedAndDeletedInItsDialog()
            Dim messages As New List(Of String)
            Using dlg As Form = CType(Activator.CreateInstance(SpicsSite.Asm.GetType("SPICS.dlgEditMailTemplate", True)), Form)
                ' CompanyCode is set before Show, so the dialog loads the templates of TPL, of
                ' which there are none.
                dlg.GetType().GetProperty("CompanyCode").SetValue(dlg, "TPL")
                ' With no template stored, the dialog offers a new one.
                dlg.Show()
                CType(SpicsSite.Member(dlg, "txtToAddr1"), TextBox).Text = "supplier@example.com"
                CType(SpicsSite.Member(dlg, "txtBody"), TextBox).Text = "Please quote."
                Click(dlg, "btnSave", messages)
                ' Assert.Single fails on zero or several templates and returns the only one.
                Dim saved As OrderMailTemplate = Assert.Single(Store().GetOrderMailTemplate("TPL"))
                Assert.Equal("supplier@example.com", saved.TO_ADDRESS(0))

                CType(SpicsSite.Member(dlg, "txtBody"), TextBox).Text = "Please quote by Friday."
                ' The second save must update the same template: there is still exactly one, with
                ' the new body.
                Click(dlg, "btnSave", messages)
                Assert.Equal("Please quote by Friday.", Assert.Single(Store().GetOrderMailTemplate("TPL")).BODY)

                ' Deleting asks for confirmation. Click answers it with OK, so the template is
                ' removed.
                Click(dlg, "btnDelete", messages)
                Assert.Empty(Store().GetOrderMailTemplate("TPL"))
            End Using
            ' Entries that are Nothing are dropped first; the remaining texts must come in exactly
            ' this order.
            Assert.Equal(New String() {"Saved successfully.", "Saved successfully.", "Are you sure you want to delete it?", "Deleted successfully."}, messages.Where(Function(m) m IsNot Nothing).ToArray())
        End Sub

        <SpicsFact>
        Public Sub DeletingThePreselectedMailTemplateMovesTheEditToTheNextOne()
            Dim messages As New List(Of String)
            ' Fixed IDs 21 and 22, so the test knows which template should be left.
            For Each id As Integer In {21, 22}
                Store().UpdateOrderMailTemplate(New OrderMailTemplate With {.ID = id, .COMPANY_CODE = "TPL2", .TEMPLATE_NAME = "T" & id,
                    .BODY = "Body " & id, .TO_ADDRESS = New List(Of String) From {"s@example.com"}, .CC_ADDRESS = New List(Of String)})
            Next
            Using dlg As Form = CType(Activator.CreateInstance(SpicsSite.Asm.GetType("SPICS.dlgEditMailTemplate", True)), Form)
                dlg.GetType().GetProperty("CompanyCode").SetValue(dlg, "TPL2")
                ' Template 21 is preselected before Show, so it is the one being edited and then
                ' deleted.
                dlg.GetType().GetProperty("SelectedTemplateID").SetValue(dlg, 21)
                dlg.Show()
                Click(dlg, "btnDelete", messages)
                ' After the delete, the editor shows template 22's body.
                Assert.Equal("Body 22", CType(SpicsSite.Member(dlg, "txtBody"), TextBox).Text)
                CType(SpicsSite.Member(dlg, "txtBody"), TextBox).Text = "Body 22 changed"
                ' This save must update 22 rather than bring back 21: one template is left, with
                ' ID 22.
                Click(dlg, "btnSave", messages)
            End Using
            Dim left As OrderMailTemplate = Assert.Single(Store().GetOrderMailTemplate("TPL2"))
            Assert.Equal(22, left.ID)
            Assert.Equal("Body 22 changed", left.BODY)
        End Sub

        <SpicsFact>
        Public Sub ImportOfAnOlderDatabaseVersionIsRefused()
            Dim imp As String = Path.Combine(SpicsSite.Root, "SPICSC_DB_OLD.mdb")
            File.Copy(SpicsSite.ShipDb, imp, True)
            ' {0} takes the version; the DELETE leaves exactly one row in each database.
            Dim ddl As String = "CREATE TABLE IF NOT EXISTS DBVER_SPICS (ITEM_NO INT, PATCH_NO VARCHAR(20)); DELETE FROM DBVER_SPICS; INSERT INTO DBVER_SPICS VALUES (1, '{0}');"
            SpicsSite.Sqlite(SpicsSite.ShipDb, String.Format(ddl, "1.10.0"))
            SpicsSite.Sqlite(imp, String.Format(ddl, "1.09.0"))
            Dim shipConn As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SpicsSite.ShipDb & ";"
            ' The import's '1.09.0' is older than the ship's '1.10.0', so checkDBVER refuses it;
            ' with equal versions it passes.
            Assert.False(CBool(SpicsSite.Call("mdlExpImpFunc", "checkDBVER", imp, shipConn)))

            SpicsSite.Sqlite(imp, String.Format(ddl, "1.10.0"))
            Assert.True(CBool(SpicsSite.Call("mdlExpImpFunc", "checkDBVER", imp, shipConn)))
        End Sub

        <SpicsFact>
        Public Sub FtpUploadSendsTheShipDatabasesButNotTheTemplate()
            Dim served As String = "/srv/spics-ftp/"
            Try
                ' The connection only probes the port. A refusal raises SocketException, and the
                ' server is then started.
                Using c As New TcpClient("127.0.0.1", 2121)
                End Using
            Catch ex As SocketException
                Dim p As Process = Process.Start("bash", Path.Combine(SpicsSite.RepoRoot(), "stubs", "FTP", "start-ftp.sh"))
                ' The test waits for the script to end and then goes on to connect.
                p.WaitForExit()
            End Try
            ' The trailing "/" is needed because file names are appended by plain concatenation.
            Dim dbDir As String = Path.Combine(SpicsSite.Root, "FtpDb") & "/"
            Directory.CreateDirectory(dbDir)
            ' Eight GUID characters make the name unique on the server across runs.
            Dim name As String = "SPICSC_DB_T" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".mdb"
            File.Copy(SpicsSite.ShipDb, dbDir & name)
            ' The template lies in the same folder as the ship database, so the upload must tell
            ' the two apart.
            File.Copy(SpicsSite.ShipDb, dbDir & "SPICSC_DB_xxx.mdb")
            If File.Exists(served & "SPICSC_DB_xxx.mdb") Then File.Delete(served & "SPICSC_DB_xxx.mdb")
            ' The upload reads from DB_PATH; Finally restores it even when a call throws.
            SpicsSite.SetAppInfo("DB_PATH", dbDir)
            Try
                Using dlg As Form = CType(Activator.CreateInstance(SpicsSite.Asm.GetType("SPICS.dlgFtpSend", True)), Form)
                    ' Connect, upload and close are called in the order the dialog needs them.
                    Assert.True(CBool(SpicsSite.CallPrivate(dlg, "FTP_Connect")))
                    Assert.True(CBool(SpicsSite.CallPrivate(dlg, "FTP_Upload")))
                    SpicsSite.CallPrivate(dlg, "FTP_Close")
                End Using
            Finally
                SpicsSite.SetAppInfo("DB_PATH", SpicsSite.DbDir)
            End Try
            ' Equal lengths show that the whole database reached the server.
            Assert.Equal(New FileInfo(dbDir & name).Length, New FileInfo(served & name).Length)
            Assert.False(File.Exists(served & "SPICSC_DB_xxx.mdb"))
            ' Only the ship database is removed from the server, since the template was never
            ' uploaded.
            File.Delete(served & name)
        End Sub

    End Class

End Namespace
