Imports System.IO
Imports System.Reflection
Imports ExchangeDataAccessLib
Imports SPICS.Tests.DALTETEC
Imports SPICS.Tests.HQS
Imports Xunit

Namespace ExchangeTests

    ''' <summary>
    ''' The exchange between a ship (DaltetecSite) and the office (HqsSite), each a folder of its own with the
    ''' sample company, through the program's own export and import: the export queued in the exchange store
    ''' (automatic export), the archive unpacked as selectImpFile does, imported by the dialog's ImportFunction
    ''' as an automatic import (no file dialog), the rows read back on the other side.
    ''' </summary>
    Public Class RoundTripTests

        ''' <summary>
        ''' The ship's database has this same file name on both sides, and inside the unpacked
        ''' archive too (see Received).
        ''' </summary>
        Private Const Ship As String = "SPICSC_DB_SMP1.mdb"

        ''' <summary>The ship exports the ticked data (dlgExport_DALTETEC.ExportFunction); returns the queued archive.</summary>
        Friend Shared Function ShipExports(ByVal site As DaltetecSite, ParamArray checks As String()) As String
            ' The export dialog is never shown; its boxes are ticked and its private
            ' ExportFunction is invoked through reflection. Using disposes the dialog once the
            ' archive path is known.
            Using dlg As Form = Tick(New Global.SPICS.dlgExport_DALTETEC(), checks)
                Return Exports(site.Root, site.Db & Ship, Function() CBool(GetType(Global.SPICS.dlgExport_DALTETEC).GetMethod("ExportFunction", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dlg, Nothing)))
            End Using
        End Function

        ''' <summary>Ticks the named boxes of the dialog and no others.</summary>
        Friend Shared Function Tick(ByVal dlg As Form, ByVal checks As String()) As Form
            ' Each of the six boxes is checked only if its name is in checks, so defaults never
            ' leak in. Find returns an empty array for a box the dialog lacks, which skips it.
            For Each chk As String In {"chkREQS", "chkDELIV", "chkARPT", "chkCSMD", "chkMaster", "chkIHMData"}
                For Each c As CheckBox In dlg.Controls.Find(chk, True)
                    c.Checked = checks.Contains(chk)
                Next
            Next
            Return dlg
        End Function

        ''' <summary>An automatic export into the store beside the ini (SENDRECV); the archive of the send ID that the history row got.</summary>
        Private Shared Function Exports(ByVal root As String, ByVal db As String, ByVal export As Func(Of Boolean)) As String
            ' Creates the Store folder and appends a [DB] SENDRECV entry pointing at it to the
            ' ini, then runs export with glbAutoExpFlg on. Messages are collected into the failure
            ' text, and the flag is reset in Finally.
            Dim store As String = Path.Combine(root, "Store")
            Directory.CreateDirectory(store)
            File.AppendAllText(Path.Combine(root, "SPICSC.ini"), "[DB]" & vbLf & "SENDRECV=" & store & vbLf)
            Global.SPICS.glbAutoExpFlg = True
            Try
                Dim messages As New List(Of String)
                Assert.True(Answering(messages, export), String.Join(" / ", messages))
            Finally
                Global.SPICS.glbAutoExpFlg = False
            End Try
            Dim dao As New ExchangeDataAccessor
            dao.Initialize(store)
            ' Takes the SendID of the history row with the highest ImpExp_ID, the row this export
            ' added, and looks up that record's FILE_PATH in the exchange store.
            Return Path.Combine(store, dao.GetData(CStr(Sql(db, "SELECT SendID FROM ImpExp_History ORDER BY ImpExp_ID DESC LIMIT 1;"))).FILE_PATH)
        End Function

        ''' <summary>The archive unpacked into the Import folder as selectImpFile does; the import dialog as an automatic import brings it.</summary>
        Private Shared Function Received(Of T As {Form, New})(ByVal root As String, ByVal archive As String, ParamArray checks As String()) As T
            ' The trailing slash is needed because g_ImportMDBFileL is built by plain
            ' concatenation with the file name.
            Dim dir As String = Path.Combine(root, "Import") & "/"
            Assert.True(Global.SPICS.mdlZIP.GetZip(archive, dir))
            Global.SPICS.g_ImportMDBFileL = dir & Ship
            Global.SPICS.m_AutoIMP = True
            Global.SPICS.mdlDBCtl.createAttacheFolder()   ' as the start does
            ' Leaves m_AutoIMP on, so each Received must be followed by Import, which switches it
            ' off again and disposes the dialog.
            Return CType(Tick(Activator.CreateInstance(Of T)(), checks), T)
        End Function

        Friend Shared Function Import(ByVal dlg As Form) As Boolean
            Try
                Dim messages As New List(Of String)
                Dim ok As Boolean = Answering(messages, Function()
                                                            ' Show comes first so Load runs before
                                                            ' ImportFunction, the private method invoked through
                                                            ' reflection.
                                                            dlg.Show()   ' Load: the assessed period of the file (ship)
                                                            Return CBool(dlg.GetType().GetMethod("ImportFunction", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dlg, Nothing))
                                                        End Function)
                Assert.True(ok, String.Join(" / ", messages))
                Return ok
            Finally
                Global.SPICS.m_AutoIMP = False
                dlg.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Opens the given database file, runs the text and returns its first scalar value.
        ''' </summary>
        Private Shared Function Sql(ByVal db As String, ByVal text As String) As Object
            Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & db)
                cn.Open()
                Using cmd As New Mono.Data.Sqlite.SqliteCommand(text, cn)
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        End Function

        ' 本船の発注書出 → 本社の取込：要求が本社の ORDER_List に入る
        <Fact>
        Public Sub RequisitionExportedByTheShipIsInTheOfficesOrderList()
            Using site As New DaltetecSite()
                site.Sql(Ship, "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Made_On,Made_By,Status,Asses,Linking_ID) VALUES (1,1,'E',71,'R-71','2026-12-01','ship',-1,0,'');" &
                    "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Equip_Code,Parts_Master_ID,Parts_Code,REQD,ORDR,Asses) VALUES (1,1,'E',71,711,'ME000001',2,2,1,4,0);" &
                    "UPDATE PARTS_Master SET ONHND=7 WHERE DEPT_CODE='E' AND PARTS_Master_ID=2;")
                Dim archive As String = ShipExports(site, "chkREQS")

                Dim office As New HqsSite()
                Try
                    ' The office ticks only chkREQS, the same box the ship exported.
                    Assert.True(Import(Received(Of Global.SPICS.dlgImport_HQS)(office.Root, archive, "chkREQS")))
                    Assert.Equal("R-71", office.Sql(Ship, "SELECT Requisition_No FROM ORDER_List WHERE ORDER_List_ID=71;"))
                    ' 4 is the ORDR value the ship inserted for history row 711.
                    Assert.Equal(4L, CLng(office.Sql(Ship, "SELECT ORDR FROM ORDER_History WHERE ORDER_History_ID=711;")))
                    ' the requested part's stock comes with it (PARTS_Master2 of the export file)
                    Assert.Equal(7.0, CDbl(office.Sql(Ship, "SELECT ONHND FROM PARTS_Master WHERE DEPT_CODE='E' AND PARTS_Master_ID=2;")))
                Finally
                    office.Restore()
                End Try
            End Using
        End Sub

        ' 本社の査定・書出 → 本船の取込：査定数が本船の ORDER_History に入る
        <Fact>
        Public Sub QuantitiesAssessedByTheOfficeAreInTheShipsOrderList()
            ' The same requisition is inserted on both sides, so the office assesses a row that
            ' the ship already holds.
            Const req As String = "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Made_On,Made_By,Status,ORDER_STATUS,Asses,Linking_ID) VALUES (1,1,'E',72,'R-72','2026-12-01','ship',-1,11,0,'');" &
                "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Equip_Code,Parts_Master_ID,Parts_Code,Unit,STD,ONHND,ONODR,REQD,ORDR,Asses) VALUES (1,1,'E',72,721,'GE000001',3,1,'PC',10,8,0,2,2,0);"
            Using site As New DaltetecSite()
                site.Sql(Ship, req)
                Dim archive As String = Path.Combine(site.Root, "fromOffice.cmx")
                Dim office As New HqsSite()
                Dim frm As Global.SPICS.frmMain_HQS = Global.SPICS.My.MyProject.Forms.frmMain_HQS
                Try
                    office.Sql(Ship, req)
                    frm.Show()
                    HqsSite.Invoke(frm, "btnInpuAssessQty_Click", Nothing, EventArgs.Empty)
                    ' Row 0, column 16 is given the assessed quantity 3. The change handler is
                    ' then invoked directly for that cell, as an edit of it would.
                    frm.sprORDERAssess.Sheets(0).SetValue(0, 16, 3)
                    HqsSite.Invoke(frm, "sprORDERAssess_Change", frm.sprORDERAssess, New FarPoint.Win.Spread.ChangeEventArgs(Nothing, 0, 16))
                    frm.completeORDERAssess()
                    ' The office's export archive is copied out to the ship's root as
                    ' fromOffice.cmx before the Finally block runs Restore on the office site.
                    File.Copy(Exports(office.Root, office.Db & Ship, Function() Global.SPICS.mdlExpImpFunc.ExportFunctionHQS(frm)), archive)
                Finally
                    frm.Dispose()
                    office.Restore()
                End Try

                ' The ship's import dialog is given no ticked boxes.
                Assert.True(Import(Received(Of Global.SPICS.dlgImport_DALTETEC)(site.Root, archive)))
                ' 3 is the quantity typed into the assessment sheet.
                Assert.Equal(3L, CLng(site.Sql(Ship, "SELECT Asses FROM ORDER_History WHERE ORDER_History_ID=721;")))
                Assert.NotEqual(0L, CLng(site.Sql(Ship, "SELECT Asses FROM ORDER_List WHERE ORDER_List_ID=72;")))
            End Using
        End Sub

        ' 本船の受領・年次報告書出 → 本社の取込（年次報告はマスタデータと共に取り込む）
        <Fact>
        Public Sub DeliveriesAndTheAnnualReportExportedByTheShipAreInTheOfficesLists()
            Using site As New DaltetecSite()
                site.Sql(Ship, "INSERT INTO DELIV_List (COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,Delivered_Date,Port,Made_On,Status,Requisition_No) VALUES (1,1,'E',81,'2026-12-05','KOBE','2026-12-05',-1,'R-71');" &
                    "INSERT INTO DELIV_History (COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,DELIV_History_ID,Equip_Code,Parts_Master_ID,Parts_Code) VALUES (1,1,'E',81,811,'ME000001',2,2);" &
                    "INSERT INTO Annual_List (COMPANY_ID,SHIP_ID,DEPT_CODE,Annual_List_ID,Annual_List_No,Period_Last,Period_Current,Made_On,Made_By) VALUES (1,1,'E',91,1,'2025-12-31','2026-12-31','2026-12-31','ship');")
                Dim archive As String = ShipExports(site, "chkDELIV", "chkARPT")

                Dim office As New HqsSite()
                Try
                    ' The office ticks chkDELIV and chkMaster, not the ship's chkARPT; the annual
                    ' report is then expected to arrive along with the master data.
                    Assert.True(Import(Received(Of Global.SPICS.dlgImport_HQS)(office.Root, archive, "chkDELIV", "chkMaster")))
                    Assert.Equal("KOBE", office.Sql(Ship, "SELECT Port FROM DELIV_List WHERE DELIV_List_ID=81;"))
                    Assert.Equal(1L, CLng(office.Sql(Ship, "SELECT COUNT(*) FROM DELIV_History WHERE DELIV_History_ID=811;")))
                    Assert.Equal("ship", office.Sql(Ship, "SELECT Made_By FROM Annual_List WHERE Annual_List_ID=91;"))
                Finally
                    office.Restore()
                End Try
            End Using
        End Sub

    End Class

End Namespace
