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

        Private Const Ship As String = "SPICSC_DB_SMP1.mdb"

        ''' <summary>The ship exports the ticked data (dlgExport_DALTETEC.ExportFunction); returns the queued archive.</summary>
        Private Shared Function ShipExports(ByVal site As DaltetecSite, ParamArray checks As String()) As String
            Using dlg As New Global.SPICS.dlgExport_DALTETEC()
                For Each chk As CheckBox In {dlg.chkREQS, dlg.chkDELIV, dlg.chkARPT, dlg.chkCSMD, dlg.chkMaster, dlg.chkIHMData}
                    chk.Checked = checks.Contains(chk.Name)
                Next
                Return Exports(site.Root, site.Db & Ship, Function() CBool(GetType(Global.SPICS.dlgExport_DALTETEC).GetMethod("ExportFunction", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dlg, Nothing)))
            End Using
        End Function

        ''' <summary>An automatic export into the store beside the ini (SENDRECV); the archive of the send ID that the history row got.</summary>
        Private Shared Function Exports(ByVal root As String, ByVal db As String, ByVal export As Func(Of Boolean)) As String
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
            Return Path.Combine(store, dao.GetData(CStr(Sql(db, "SELECT SendID FROM ImpExp_History ORDER BY ImpExp_ID DESC LIMIT 1;"))).FILE_PATH)
        End Function

        ''' <summary>The archive unpacked into the Import folder as selectImpFile does; the import dialog as an automatic import brings it.</summary>
        Private Shared Function Received(Of T As {Form, New})(ByVal root As String, ByVal archive As String) As T
            Dim dir As String = Path.Combine(root, "Import") & "/"
            Assert.True(Global.SPICS.mdlZIP.GetZip(archive, dir))
            Global.SPICS.g_ImportMDBFileL = dir & Ship
            Global.SPICS.m_AutoIMP = True
            Return Activator.CreateInstance(Of T)()
        End Function

        Private Shared Function Import(ByVal dlg As Form) As Boolean
            Try
                Dim messages As New List(Of String)
                Dim ok As Boolean = Answering(messages, Function() CBool(dlg.GetType().GetMethod("ImportFunction", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dlg, Nothing)))
                Assert.True(ok, String.Join(" / ", messages))
                Return ok
            Finally
                Global.SPICS.m_AutoIMP = False
                dlg.Dispose()
            End Try
        End Function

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
                    "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Equip_Code,Parts_Master_ID,Parts_Code,REQD,ORDR,Asses) VALUES (1,1,'E',71,711,'ME000001',2,2,1,4,0);")
                Dim archive As String = ShipExports(site, "chkREQS")

                Dim office As New HqsSite()
                Try
                    Dim dlg As Global.SPICS.dlgImport_HQS = Received(Of Global.SPICS.dlgImport_HQS)(office.Root, archive)
                    dlg.chkREQS.Checked = True
                    Assert.True(Import(dlg))
                    Assert.Equal("R-71", office.Sql(Ship, "SELECT Requisition_No FROM ORDER_List WHERE ORDER_List_ID=71;"))
                    Assert.Equal(4L, CLng(office.Sql(Ship, "SELECT ORDR FROM ORDER_History WHERE ORDER_History_ID=711;")))
                Finally
                    office.Restore()
                End Try
            End Using
        End Sub

    End Class

End Namespace
