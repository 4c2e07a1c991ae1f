Imports System.Reflection
Imports Xunit
Imports SPICS.Tests.HQS

Namespace DialogTests

    ''' <summary>
    ''' The lists and the master detail opened from the program's windows (their handlers), on the
    ''' sample company in the Jet stand-in (HqsSite); each modal dialog is answered when it shows, and the
    ''' effect is read back from the window or the database. Needs Xvfb.
    ''' </summary>
    Public Class ProgramTests
        Implements IDisposable

        Private ReadOnly _site As New HqsSite()

        Public Sub Dispose() Implements IDisposable.Dispose
            HqsSite.SetGlobal("glbORDERListId", 0)
            HqsSite.SetGlobal("glbCSMDListId", 0)
            IO.Directory.Delete(_site.Root, True)
        End Sub

        ''' <summary>Runs act on the form named formName once it is shown (a modal dialog waits for it).</summary>
        Private Shared Sub Answer(ByVal formName As String, ByVal act As Action(Of Form))
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Name = formName AndAlso f.Visible Then
                                           t.Stop()
                                           act(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
            t.Start()
        End Sub

        Private Shared Function Spread(ByVal f As Form, ByVal name As String) As FarPoint.Win.Spread.SheetView
            Return CType(f.Controls.Find(name, True)(0), FarPoint.Win.Spread.FpSpread).Sheets(0)
        End Function

        Private Shared Function ShipWindow() As Form
            HqsSite.SetAppInfo("SYSMODE", 0)
            Dim myForms As Object = HqsSite.Asm.GetType("SPICS.My.MyProject", True).GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
            Return CType(myForms.GetType().GetProperty("frmMain_DALTETEC").GetValue(myForms), Form)
        End Function

        <Fact>
        Public Sub ConsumedListChosenOnTheShipOpensOnTheConsumptionTab()
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO CSMD_List (COMPANY_ID, SHIP_ID, DEPT_CODE, CSMD_List_ID, Consumed_Date, Maintenance_Code, Maintenance_Item, Made_On, Made_By, Status) " &
                      "VALUES (1, 1, 'E', 4, '2026-02-02', 'MC-4', 'Item four', '2026-02-03', 'admin', 0)")
            Dim frm As Form = ShipWindow()
            Dim rows As Integer = -1
            Answer("frmCSMDList", Sub(f)
                                      rows = Spread(f, "sprCSMDList").RowCount
                                      CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                  End Sub)

            HqsSite.Invoke(frm, "btnCSMDSelDateMaint_Click", frm, EventArgs.Empty)

            Assert.Equal(1, rows)
            Assert.Equal(4L, CLng(HqsSite.GetGlobal("glbCSMDListId")))
            Assert.Equal("MC-4", CType(HqsSite.Ctl(frm, "txtCSMDMainteCode"), TextBox).Text)
        End Sub

        <Fact>
        Public Sub RequisitionListChosenOnTheShipOpensOnTheRequisitionTab()
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO ORDER_List (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, Requisition_No, Port, Made_On, Status, HQS_ADD) VALUES " &
                      "(1, 1, 'E', 8, 'R-0008', 'KOBE', '2026-02-03', 0, 1), (1, 1, 'E', 7, 'R-0007', 'BUSAN', '2026-01-03', -1, 0);" &
                      "INSERT INTO ORDER_History (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, ORDER_History_ID) VALUES (1, 1, 'E', 8, 81);")
            Dim frm As Form = ShipWindow()
            Dim first As String = "", byHqs As Object = Nothing, count As Object = Nothing
            Answer("frmREQSList", Sub(f)
                                      With Spread(f, "sprREQSList")
                                          first = CStr(.GetValue(0, 0)) : byHqs = .GetValue(0, 6) : count = .GetValue(0, 10)
                                      End With
                                      CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                  End Sub)

            HqsSite.Invoke(frm, "btnREQSSelNo_Click", frm, EventArgs.Empty)

            Assert.Equal("R-0008", first)
            Assert.Equal(True, byHqs)
            Assert.Equal(1L, CLng(count))
            Assert.Equal(8L, CLng(HqsSite.GetGlobal("glbORDERListId")))
            Assert.Equal("R-0008", CType(HqsSite.Ctl(frm, "txtREQSNo"), TextBox).Text)
        End Sub

        <Fact>
        Public Sub StoresAddedInTheMasterDetailOfTheOfficeWindowAreSaved()
            Dim frm As Form = HqsSite.Window()
            frm.Show()
            CType(HqsSite.Ctl(frm, "tabMasterList"), TabControl).SelectedIndex = 1
            Answer("frmMasterDetail", Sub(f)
                                          f.Controls.Find("txtItem1", True)(0).Text = "ST77"
                                          f.Controls.Find("txtItem2", True)(0).Text = "Store 77"
                                          CType(f.Controls.Find("btnSave", True)(0), Button).PerformClick()
                                      End Sub)

            HqsSite.Invoke(frm, "btnMasterAppend_Click", frm, EventArgs.Empty)

            Assert.Equal("Store 77/3/E", CStr(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT STORES_Name || '/' || STORES_Master_ID || '/' || DEPT_CODE FROM STORES_Master WHERE STORES_Code='ST77'")))
        End Sub

    End Class

End Namespace
