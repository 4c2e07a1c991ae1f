Imports System.Reflection
Imports Xunit
Imports SPICS.Tests.HQS

Namespace DialogTests

    ''' <summary>
    ''' The lists, the master detail, the parts picture and the ship's import dialog, opened from the program's windows (their handlers), on the
    ''' sample company in the Jet stand-in (HqsSite); each modal dialog is answered when it shows, and the
    ''' effect is read back from the window or the database. Needs Xvfb.
    ''' </summary>
    <Collection("SPICS globals")>
    Public Class ProgramTests
        Implements IDisposable

        ''' <summary>
        ''' A new HqsSite is built for each test, since xUnit makes a new instance of the class per
        ''' test; Dispose deletes its Root folder afterwards.
        ''' </summary>
        Private ReadOnly _site As New HqsSite()
        ''' <summary>The windows used (default instances): disposed after the test, so the next test starts anew.</summary>
        Private ReadOnly _windows As New List(Of Form)

        ''' <summary>
        ''' Runs after each test. It disposes every window that Used recorded, clears the two
        ''' list-id globals that the list dialogs set, and deletes the site's folder with everything
        ''' under it.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            For Each w As Form In _windows
                w.Dispose()
            Next
            ' These globals are what the list tests assert on. Zeroing them keeps a value left by
            ' one test from letting a later test pass when its dialog chose nothing.
            HqsSite.SetGlobal("glbORDERListId", 0)
            HqsSite.SetGlobal("glbCSMDListId", 0)
            IO.Directory.Delete(_site.Root, True)
        End Sub

        ''' <summary>The first failure inside an answered dialog (the dialog is then closed, so nothing waits).</summary>
        Private _failure As Exception

        ''' <summary>Runs act on the form named formName once it is shown (a modal dialog waits for it).</summary>
        Private Sub Answer(ByVal formName As String, ByVal act As Action(Of Form))
            ' The timer polls every 100 ms. Its Tick fires on the UI thread even while a modal
            ' dialog's message loop is running, so act can drive the very dialog that the handler
            ' under test is blocked on.
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       ' Both the name and Visible must match, so a form that has
                                       ' been created but not yet shown is left alone.
                                       If f.Name = formName AndAlso f.Visible Then
                                           ' The timer is stopped before act runs, so act runs
                                           ' only once, even if it keeps the loop busy for a long
                                           ' time, for example by opening a nested dialog.
                                           t.Stop()
                                           Try
                                               act(f)
                                           Catch ex As Exception
                                               ' Only the first failure is kept. Closing the form
                                               ' ends its modal loop, so the blocked handler call
                                               ' returns and the test reports the exception instead
                                               ' of hanging.
                                               If _failure Is Nothing Then _failure = ex
                                               f.Close()
                                           End Try
                                           Exit For
                                       End If
                                   Next
                               End Sub
            t.Start()
        End Sub

        ''' <summary>
        ''' Searches the whole control tree for the named control and takes the first hit; an
        ''' unknown name throws because the result array is empty. Returns that control's first
        ''' sheet.
        ''' </summary>
        Private Shared Function Spread(ByVal f As Form, ByVal name As String) As FarPoint.Win.Spread.SheetView
            Return CType(f.Controls.Find(name, True)(0), FarPoint.Win.Spread.FpSpread).Sheets(0)
        End Function

        ''' <summary>
        ''' Reaches the program's My.Forms default instance of frmMain_DALTETEC through reflection,
        ''' including non-public members, and records it with Used so Dispose disposes it.
        ''' </summary>
        Private Function ShipWindow() As Form
            ' Set before the Forms property is read, so it is in place when the default instance
            ' is created.
            HqsSite.SetAppInfo("SYSMODE", 0)
            Dim myForms As Object = HqsSite.Asm.GetType("SPICS.My.MyProject", True).GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
            Return Used(CType(myForms.GetType().GetProperty("frmMain_DALTETEC").GetValue(myForms), Form))
        End Function

        ''' <summary>
        ''' Records the window for disposal and returns the same form, so a creation expression can
        ''' be wrapped in a single call.
        ''' </summary>
        Private Function Used(ByVal w As Form) As Form
            _windows.Add(w)
            Return w
        End Function

        <Fact>
        Public Sub ConsumedListChosenOnTheShipOpensOnTheConsumptionTab()
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO CSMD_List (COMPANY_ID, SHIP_ID, DEPT_CODE, CSMD_List_ID, Consumed_Date, Maintenance_Code, Maintenance_Item, Made_On, Made_By, Status) " &
                      "VALUES (1, 1, 'E', 4, '2026-02-02', 'MC-4', 'Item four', '2026-02-03', 'admin', 0)")
            Dim frm As Form = ShipWindow()
            ' -1 means the dialog was never answered, which a listed count can never be, so it
            ' cannot be confused with an empty list.
            Dim rows As Integer = -1
            ' Registered before the click. The click blocks in the modal frmCSMDList, and this
            ' answer reads the row count and presses OK from inside that loop.
            Answer("frmCSMDList", Sub(f)
                                      rows = Spread(f, "sprCSMDList").RowCount
                                      CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                  End Sub)

            ' Returns only after the answered dialog has closed, so rows and the global are
            ' already set when the assertions run.
            HqsSite.Invoke(frm, "btnCSMDSelDateMaint_Click", frm, EventArgs.Empty)
            ' Checked first, so an exception inside the dialog is reported as itself and not as a
            ' wrong value further down.
            Assert.Null(_failure)

            Assert.Equal(1, rows)
            ' 4 is the CSMD_List_ID of the single inserted row, the one that OK chose.
            Assert.Equal(4L, CLng(HqsSite.GetGlobal("glbCSMDListId")))
            Assert.Equal("MC-4", CType(HqsSite.Ctl(frm, "txtCSMDMainteCode"), TextBox).Text)
        End Sub

        <Fact>
        Public Sub RequisitionListChosenOnTheShipOpensOnTheRequisitionTab()
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO ORDER_List (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, Requisition_No, Port, Made_On, Status, HQS_ADD) VALUES " &
                      "(1, 1, 'E', 8, 'R-0008', 'KOBE', '2026-02-03', 0, 1), (1, 1, 'E', 7, 'R-0007', 'BUSAN', '2026-01-03', -1, 0);" &
                      "INSERT INTO ORDER_History (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, ORDER_History_ID) VALUES (1, 1, 'E', 8, 81);")
            Dim frm As Form = ShipWindow()
            ' Written inside the answer and read only after the Invoke returns, since the dialog
            ' is gone by then.
            Dim first As String = "", byHqs As Object = Nothing, count As Object = Nothing
            Answer("frmREQSList", Sub(f)
                                      With Spread(f, "sprREQSList")
                                          first = CStr(.GetValue(0, 0)) : byHqs = .GetValue(0, 6) : count = .GetValue(0, 10)
                                      End With
                                      CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                  End Sub)

            HqsSite.Invoke(frm, "btnREQSSelNo_Click", frm, EventArgs.Empty)
            Assert.Null(_failure)

            Assert.Equal("R-0008", first)
            ' HQS_ADD is 1 for R-0008, and column 6 is expected to read back as the Boolean True.
            Assert.Equal(True, byHqs)
            ' One ORDER_History row was inserted for list 8 and none for list 7; column 10 of the
            ' first row is expected to read 1.
            Assert.Equal(1L, CLng(count))
            Assert.Equal(8L, CLng(HqsSite.GetGlobal("glbORDERListId")))
            Assert.Equal("R-0008", CType(HqsSite.Ctl(frm, "txtREQSNo"), TextBox).Text)
        End Sub

        <Fact>
        Public Sub StoresAddedInTheMasterDetailOfTheOfficeWindowAreSaved()
            Dim frm As Form = Used(HqsSite.Window())
            frm.Show()
            ' Index 1 is the tab whose master Append is expected to write STORES_Master; the check
            ' below looks only in that table.
            CType(HqsSite.Ctl(frm, "tabMasterList"), TabControl).SelectedIndex = 1
            Answer("frmMasterDetail", Sub(f)
                                          ' Only the code and the name are typed. The ID 3 and
                                          ' department E in the assertion are values the dialog
                                          ' fills in itself.
                                          f.Controls.Find("txtItem1", True)(0).Text = "ST77"
                                          f.Controls.Find("txtItem2", True)(0).Text = "Store 77"
                                          CType(f.Controls.Find("btnSave", True)(0), Button).PerformClick()
                                      End Sub)

            HqsSite.Invoke(frm, "btnMasterAppend_Click", frm, EventArgs.Empty)
            Assert.Null(_failure)

            ' The SQLite || operator joins name, ID and department into one string, so a single
            ' scalar query checks all three.
            Assert.Equal("Store 77/3/E", CStr(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT STORES_Name || '/' || STORES_Master_ID || '/' || DEPT_CODE FROM STORES_Master WHERE STORES_Code='ST77'")))
        End Sub


        <Fact>
        Public Sub PartsDetailShowsThePartsPictureAndSavesAChangedOne()
            Dim frm As Form = Used(HqsSite.Window())
            frm.Show()
            Dim tab As TabControl = CType(HqsSite.Ctl(frm, "tabMain"), TabControl)
            ' Only the choice of tab matters here, so any exception from the tab's set-up is
            ' swallowed. The parts list is then filled directly by the module call below.
            Try
                tab.SelectedTab = CType(HqsSite.Ctl(frm, "tabParts"), TabPage)
            Catch ex As Exception
                ' the parts tab's own set-up (tab modules) is not this test's job: the tab is chosen
            End Try
            HqsSite.Call("mdlPartsTab", "setPartsList")
            CType(HqsSite.Ctl(frm, "sprParts"), FarPoint.Win.Spread.FpSpread).Sheets(0).ActiveRowIndex = 0
            ' the picture of the part (equipment ME000001, part 0001) as an older version kept it
            Dim images As String = _site.Db & "SMPL/SMP1/Image"
            IO.Directory.CreateDirectory(images)
            ' The bitmap is saved as an 8×8 PNG under the equipment-plus-part file name and
            ' disposed straight away, so no handle stays open on the file.
            Using b As New Bitmap(8, 8)
                b.Save(images & "/ME0000010001.png", Imaging.ImageFormat.Png)
            End Using
            HqsSite.SetGlobal("glbPartsOpenMode", 0)
            Dim shown As Boolean, changed As Integer
            Answer("frmPartsDetail", Sub(f)
                                         Dim pic As PictureBox = CType(f.Controls.Find("pictPartsImage", True)(0), PictureBox)
                                         shown = pic.Image IsNot Nothing
                                         ' Edit mode is set through reflection on the public
                                         ' field, because f is only typed as Form here.
                                         f.GetType().GetField("cmnPartsEditMode").SetValue(f, 1)
                                         ' This nested answer must be registered before the click
                                         ' below, which blocks in the modal dlgImageAddDel. It
                                         ' works because the outer act is itself running inside
                                         ' the pumped message loop.
                                         Answer("dlgImageAddDel", Sub(d)
                                                                      CType(d.Controls.Find("imageAfter", True)(0), PictureBox).Image = New Bitmap(5, 5)
                                                                      d.Controls.Find("lblDEL", True)(0).Text = "CHANGE"
                                                                      ' The test then expects the changed picture to be
                                                                      ' found under the .jpg name (see the File.Exists
                                                                      ' check).
                                                                      HqsSite.SetGlobal("glbImageExt", "jpg")
                                                                      CType(d.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                                                  End Sub)
                                         ' The private handler is invoked through reflection with
                                         ' a left click at (1,1): one click, wheel delta 0.
                                         f.GetType().GetMethod("pictPartsImage_MouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {pic, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
                                         ' 5 is the width of the 5×5 bitmap put into imageAfter,
                                         ' so reading 5 shows the dialog's picture replaced the
                                         ' 8×8 one.
                                         changed = pic.Image.Width
                                         f.GetType().GetField("cmnPartsEditMode").SetValue(f, 0)
                                         f.Close()
                                     End Sub)

            HqsSite.Invoke(frm, "btnPartsDetail_Click", frm, EventArgs.Empty)
            Assert.Null(_failure)

            Assert.True(shown)
            Assert.True(IO.File.Exists(images & "/ME0000010001.jpg"))
            Assert.Equal(5, changed)
        End Sub

        <Fact>
        Public Sub ShipImportDialogShowsTheAssessedPeriodAndRecordsTheImport()
            ' an export file of the office (the ship's database with two assessed requisitions)
            HqsSite.SetAppInfo("SYSMODE", 0)
            Dim file As String = IO.Path.Combine(_site.Root, "SPICSC_DB_SMP1.mdb")
            ' The export file is a copy placed in Root, so the import reads one file and writes
            ' the site's own database.
            IO.File.Copy(_site.Db & "SPICSC_DB_SMP1.mdb", file)
            Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file)
                cn.Open()
                ' The two requisitions are assessed on 2026-01-10 and 2026-02-20. Those become the
                ' From and To labels, shown as yyyy/MM/dd, when Show runs Load.
                Using cmd As New Mono.Data.Sqlite.SqliteCommand(
                    "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Made_On,Status,Asses,Assessed_On,Assessed_By) VALUES " &
                    "(1,1,'E',31,'R-31','2026-01-05',-1,-1,'2026-01-10','office'), (1,1,'E',32,'R-32','2026-01-06',-1,-1,'2026-02-20','office');" &
                    "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Parts_Master_ID,Equip_Code,Parts_Code,ORDR,Asses) VALUES (1,1,'E',31,311,1,'ME000001',1,2,2);", cn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            ' as an automatic import brings it: no file dialog, no message boxes
            HqsSite.SetGlobal("g_ImportMDBFileL", file)
            HqsSite.SetGlobal("m_AutoIMP", True)
            Try
                ' The dialog is created through Activator because its type is only found in the
                ' loaded assembly. Using disposes it even when an assertion fails.
                Using dlg As Form = CType(Activator.CreateInstance(HqsSite.Asm.GetType("SPICS.dlgImport_DALTETEC", True)), Form)
                    dlg.Show()
                    Assert.Equal("2026/01/10", dlg.Controls.Find("lblAssessdFrom", True)(0).Text)
                    Assert.Equal("2026/02/20", dlg.Controls.Find("lblAssessdTo", True)(0).Text)

                    CType(dlg.Controls.Find("btnOK", True)(0), Button).PerformClick()

                    Assert.Equal(DialogResult.OK, dlg.DialogResult)
                End Using
                ' The count is taken in the site's database, which the import wrote to, and not in
                ' the copied export file.
                Assert.Equal(1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT COUNT(*) FROM ImpExp_History WHERE Import<>0")))
            Finally
                ' The globals are shared by the collection's tests, so automatic import is
                ' switched off in Finally even when an assertion fails.
                HqsSite.SetGlobal("m_AutoIMP", False)
            End Try
        End Sub

    End Class

End Namespace
