Imports System.Reflection
Imports Xunit
Imports SPICS.Tests.HQS

Namespace DialogTests

    ''' <summary>
    ''' The dialogs' jobs once opened: each dialog is opened by its opener in the ship (frmMain_DALTETEC)
    ''' or office (frmMain_HQS) window on the sample company in the Jet stand-in (HqsSite), its own
    ''' OK/handler is run when it shows, and the effect is read back (row, label, global). Needs Xvfb.
    ''' </summary>
    <Collection("SPICS globals")>
    Public Class DialogJobsTests
        Implements IDisposable

        ''' <summary>
        ''' Shared sample-company site for every test in this class; Dispose calls its Restore, so
        ''' rows a test inserts through _site.Sql are not left for the next test.
        ''' </summary>
        Private ReadOnly _site As New HqsSite()
        ''' <summary>
        ''' Every window a test shows is put here, so Dispose closes it even when an assertion fails
        ''' part-way.
        ''' </summary>
        Private ReadOnly _windows As New List(Of Form)
        ''' <summary>
        ''' Holds the first exception thrown inside an Answer callback. It runs on a timer tick,
        ''' where xUnit would not see a throw, so each test checks it with Assert.Null after the
        ''' opener returns.
        ''' </summary>
        Private _failure As Exception

        ''' <summary>
        ''' Windows are disposed before Restore, so no open form still holds data from the site
        ''' while it is being put back.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            For Each w As Form In _windows
                w.Dispose()
            Next
            _site.Restore()
        End Sub

        ''' <summary>Runs act on the form named formName once it is shown (a modal dialog waits for it).</summary>
        Private Sub Answer(ByVal formName As String, ByVal act As Action(Of Form))
            ' Polls every 100 ms. This lets act run while the opener is inside ShowDialog, whose
            ' modal message loop still raises Tick events.
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Name = formName AndAlso f.Visible Then
                                           ' The timer is stopped before act runs. act often shows
                                           ' further modal boxes, and their message loops would
                                           ' otherwise let this tick fire again and run act a
                                           ' second time.
                                           t.Stop()
                                           Try
                                               act(f)
                                           Catch ex As Exception
                                               ' Only the first failure is kept, because later
                                               ' errors usually follow from it.
                                               If _failure Is Nothing Then _failure = ex
                                               ' The failing form is closed so the modal ShowDialog
                                               ' that opened it returns and the test does not hang.
                                               f.Close()
                                           End Try
                                           ' The scan stops at the first match, because act may
                                           ' have closed forms and changed Application.OpenForms
                                           ' during enumeration.
                                           Exit For
                                       End If
                                   Next
                               End Sub
            t.Start()
        End Sub

        ''' <summary>Answers the message boxes (forms without a name) shown meanwhile with Yes/OK, keeping their texts.</summary>
        Private Function Boxes(ByVal messages As List(Of String)) As Timer
            ' Polls every 150 ms, which is offset from Answer's 100 ms, and keeps running until
            ' the caller disposes the returned timer, usually with a Using block around the clicks
            ' that raise boxes.
            Dim t As New Timer With {.Interval = 150}
            ' A box that is still open on a later tick, for example while its click is being
            ' handled, is skipped here, so it is recorded and answered only once.
            Dim seen As New HashSet(Of Form)
            AddHandler t.Tick, Sub()
                                   ' OpenForms is copied with ToList first, because clicking a
                                   ' box's button closes it and would change the collection
                                   ' mid-loop.
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       ' Message boxes are recognised as modal forms that have no
                                       ' Name or whose type is named MessageBoxForm. Named modal
                                       ' dialogs, such as the one act is driving, are left alone.
                                       If f.Modal AndAlso (f.Name = "" OrElse f.GetType().Name = "MessageBoxForm") AndAlso seen.Add(f) Then
                                           ' The box text is read from its non-public msgbox_text
                                           ' field when that type has one. Otherwise the texts of
                                           ' all its labels are joined with no separator.
                                           Dim field As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                           messages.Add(If(field IsNot Nothing, CStr(field.GetValue(f)), String.Join("", All(f).OfType(Of Label).Select(Function(c) c.Text))))
                                           ' The first button labelled "Yes" or "OK" is pressed,
                                           ' so confirmations are accepted. A box with neither
                                           ' button is just closed.
                                           Dim yes As Button = All(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Yes" OrElse b.Text = "OK")
                                           If yes IsNot Nothing Then yes.PerformClick() Else f.Close()
                                       End If
                                   Next
                               End Sub
            t.Start()
            Return t
        End Function

        ''' <summary>
        ''' Flattens the whole control tree depth-first, with each control listed before its own
        ''' children. Boxes relies on this to reach labels and buttons nested in panels.
        ''' </summary>
        Private Shared Function All(ByVal parent As Control) As IEnumerable(Of Control)
            Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(All(c)))
        End Function

        ''' <summary>
        ''' Searches all descendants by Name and casts the first match. No match throws an index
        ''' error, and a control of the wrong type throws an invalid-cast error, so a renamed
        ''' control fails the test loudly.
        ''' </summary>
        Private Shared Function Find(Of T As Control)(ByVal f As Control, ByVal name As String) As T
            Return CType(f.Controls.Find(name, True)(0), T)
        End Function

        Private Shared Sub Click(ByVal f As Control, ByVal name As String)
            Find(Of Button)(f, name).PerformClick()
        End Sub

        ''' <summary>The ship window (default instance), shown on the given tab.</summary>
        Private Function ShipWindow(Optional ByVal tabName As String = Nothing) As Form
            ' SYSMODE 0 is set before the window is first touched, so the default instance is
            ' built in ship mode.
            HqsSite.SetAppInfo("SYSMODE", 0)
            ' This is the My.Forms default instance, the same object the program's own code refers
            ' to. Once Dispose disposes it, the next access builds a fresh one.
            Dim frm As Form = Global.SPICS.My.MyProject.Forms.frmMain_DALTETEC
            _windows.Add(frm)
            frm.Show()
            If tabName IsNot Nothing Then
                ' The tab is chosen through tabMain so the page's own selection handlers run and
                ' fill its list before the test reads it.
                Dim tab As TabControl = CType(HqsSite.Ctl(frm, "tabMain"), TabControl)
                tab.SelectedTab = CType(HqsSite.Ctl(frm, tabName), TabPage)
            End If
            Return frm
        End Function

        <Fact>
        Public Sub CodeSearchMovesTheListToThePickedPart()
            Dim frm As Form = ShipWindow("tabParts")
            Dim sheet As FarPoint.Win.Spread.SheetView = CType(HqsSite.Ctl(frm, "sprParts"), FarPoint.Win.Spread.FpSpread).Sheets(0)
            ' At least two rows are needed so that the last row differs from the row the list
            ' starts on, and the jump can actually be seen.
            Assert.True(sheet.RowCount >= 2)
            Dim last As Integer = sheet.RowCount - 1
            Answer("dlgCodeSearch", Sub(d)
                                        Dim tree As TreeView = Find(Of TreeView)(d, "trvSearch")
                                        ' Takes the last top-level node of the search tree and
                                        ' then its last child. With the parts list this is
                                        ' expected to be the part in the list's last row.
                                        Dim root As TreeNode = tree.Nodes(tree.Nodes.Count - 1)
                                        tree.SelectedNode = root.Nodes(root.Nodes.Count - 1)
                                        Click(d, "btnOK")
                                    End Sub)

            ' The search button's handler is private, so it is called through HqsSite.Invoke with
            ' the window as sender. It returns only after the modal dlgCodeSearch has been
            ' answered and closed.
            HqsSite.Invoke(frm, "btnSerch_Click", frm, EventArgs.Empty)
            Assert.Null(_failure)

            Assert.Equal(last, sheet.ActiveRowIndex)
            ' The status strip shows the one-based position over the row count. For example, with
            ' 5 rows the last row has index 4 and the expected text is "5 / 5".
            Assert.Equal(CStr(last + 1) & " / " & sheet.RowCount, CType(HqsSite.Ctl(frm, "stsDBSIZE"), ToolStripItem).Text)
        End Sub

        <Fact>
        Public Sub CodeSearchOnAnEmptyListTellsThatNoItemExists()
            Dim frm As Form = ShipWindow("tabCSMD")
            ' The consumption list starts empty on the sample company, which is the case this test
            ' needs.
            Assert.Equal(0, CType(HqsSite.Ctl(frm, "sprCSMD"), FarPoint.Win.Spread.FpSpread).Sheets(0).RowCount)
            Dim messages As New List(Of String)
            Answer("dlgCodeSearch", Sub(d)
                                        ' OK on an empty list raises a message box and leaves the
                                        ' dialog open. Boxes records that message, and Cancel then
                                        ' closes the dialog so btnSerch_Click can return.
                                        Using Boxes(messages)
                                            Click(d, "btnOK")
                                        End Using
                                        Click(d, "btnCancel")
                                    End Sub)

            HqsSite.Invoke(frm, "btnSerch_Click", frm, EventArgs.Empty)
            Assert.Null(_failure)
            Assert.Equal({"A corresponding item did not exist."}, messages)
        End Sub

        <Fact>
        Public Sub HistoryPeriodWritesTheRangeWithAReversedStartMovedToTheEnd()
            Dim frm As Form = ShipWindow("tabHistory")
            Answer("dlgPeriod", Sub(d)
                                    ' To is set before From, and From (1 March) then lands later
                                    ' than To (10 February), giving a reversed range.
                                    Find(Of DateTimePicker)(d, "dtpPeriodTo").Value = New Date(2026, 2, 10)
                                    Find(Of DateTimePicker)(d, "dtpPeriodFrom").Value = New Date(2026, 3, 1)
                                    Click(d, "btnOK")
                                End Sub)

            HqsSite.Invoke(frm, "btnHISTORYPeriod_Click", frm, EventArgs.Empty)
            Assert.Null(_failure)

            ' Both labels are expected to show the To date in yyyy/MM/dd form: the reversed start
            ' is not kept.
            Assert.Equal("2026/02/10", CType(HqsSite.Ctl(frm, "lblHISTORYPeriodFrom"), Label).Text)
            Assert.Equal("2026/02/10", CType(HqsSite.Ctl(frm, "lblHISTORYPeriodTo"), Label).Text)
        End Sub

        <Fact>
        Public Sub ConsumedPeriodOffersTheConsumptionDatesAndHandsOnTheChosenRange()
            ' Two E-department consumptions (5 January and 20 March 2026) and one D-department row
            ' from 2025 are added. Only the E rows are expected to bound the range the dialog
            ' offers.
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO CSMD_List (COMPANY_ID, SHIP_ID, DEPT_CODE, CSMD_List_ID, Consumed_Date, Made_On, Status) VALUES " &
                      "(1, 1, 'E', 5, '2026-01-05', '2026-01-05', 0), (1, 1, 'E', 6, '2026-03-20', '2026-03-20', 0), (1, 1, 'D', 7, '2025-01-01', '2025-01-01', 0)")
            Dim frm As Form = ShipWindow("tabREQS")
            Dim offered As String = ""
            Answer("dlgCSMDPeriod", Sub(d)
                                        ' The pickers' starting values are captured before
                                        ' anything is changed, joined as From..To.
                                        offered = Find(Of DateTimePicker)(d, "dtpPeriodFrom").Value.ToString("yyyy-MM-dd") & ".." & Find(Of DateTimePicker)(d, "dtpPeriodTo").Value.ToString("yyyy-MM-dd")
                                        Find(Of DateTimePicker)(d, "dtpPeriodFrom").Value = New Date(2026, 2, 1)
                                        Click(d, "btnOK")
                                    End Sub)

            ' No button opens this dialog. Ticking the consumption option raises it from the radio
            ' button's change handler, which is why the assertions follow straight after.
            CType(HqsSite.Ctl(frm, "optREQSCSMD"), RadioButton).Checked = True
            Assert.Null(_failure)

            Assert.Equal("2026-01-05..2026-03-20", offered)
            ' g_csmdDT holds the chosen range: index 0 is the From the test typed, and index 1
            ' keeps the To that the dialog offered.
            Assert.Equal(New Date(2026, 2, 1), Global.SPICS.g_csmdDT(0).Date)
            Assert.Equal(New Date(2026, 3, 20), Global.SPICS.g_csmdDT(1).Date)
        End Sub

        <Fact>
        Public Sub DeliveryCommentIsSavedToItsHistoryRow()
            ' The history row 33 with comment 'old' is the row the dialog is pointed at through
            ' glbCommentID.
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO DELIV_History (COMPANY_ID, SHIP_ID, DEPT_CODE, DELIV_List_ID, DELIV_History_ID, DELIV_Comment) VALUES (1, 1, 'E', 3, 33, 'old')")
            Dim frm As Form = ShipWindow()
            ' Mode 2 together with ID 33 must be set before ShowDialog, because the dialog reads
            ' them when it loads to pick the delivery history row.
            Global.SPICS.glbCommentMode = 2
            Global.SPICS.glbCommentID = 33
            Dim shown As String = ""
            Answer("dlgREQSComment", Sub(d)
                                         shown = Find(Of TextBox)(d, "txtComment").Text
                                         ' The new text contains single quotes, so saving it also
                                         ' checks that the comment reaches the SQL with its quotes
                                         ' escaped.
                                         Find(Of TextBox)(d, "txtComment").Text = "Box 'A' damaged"
                                         Click(d, "btnClose")
                                     End Sub)

            Dim result As DialogResult = Global.SPICS.My.MyProject.Forms.dlgREQSComment.ShowDialog(frm)
            Assert.Null(_failure)

            Assert.Equal("old", shown)
            ' Closing the comment dialog with btnClose is expected to return Yes, not Cancel.
            Assert.Equal(DialogResult.Yes, result)
            Assert.Equal("Box 'A' damaged", CStr(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT DELIV_Comment FROM DELIV_History WHERE DELIV_History_ID=33")))
        End Sub

        <Fact>
        Public Sub DeliveryRequisitionPickedMakesItsDeliveryListWithTheOrderedParts()
            ' Requisition R-41 is stored with Status and Asses both -1 (Jet's True), plus one
            ' ordered part line. These are the conditions under which a delivery may be made from
            ' it.
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO ORDER_List (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, Requisition_No, Port, Made_On, Status, Asses) VALUES (1, 1, 'E', 41, 'R-41', 'KOBE', '2026-02-01', -1, -1);" &
                      "INSERT INTO ORDER_History (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, ORDER_History_ID, Parts_Master_ID, Equip_Code, Parts_Code, ORDR, Asses) VALUES (1, 1, 'E', 41, 411, 1, 'ME000001', 1, 3, 3);")
            Dim frm As Form = ShipWindow("tabDELIV")
            Dim rows As Integer = -1
            Answer("frmDELIVReqNo", Sub(d)
                                        ' The row count of the picker is captured before OK, to
                                        ' show that exactly this one requisition was offered.
                                        rows = Find(Of FarPoint.Win.Spread.FpSpread)(d, "sprDELIVReqsNoList").Sheets(0).RowCount
                                        Click(d, "btnOK")
                                    End Sub)

            HqsSite.Invoke(frm, "btnDELIVREQSNo_Click", frm, EventArgs.Empty)
            Assert.Null(_failure)

            Assert.Equal(1, rows)
            Dim listId As Object = _site.Sql("SPICSC_DB_SMP1.mdb", "SELECT DELIV_List_ID FROM DELIV_List WHERE Requisition_No='R-41'")
            Assert.NotNull(listId)
            ' The DELIV_List row made for R-41 must be the one the program keeps as the current
            ' delivery list in glbDELIVListId.
            Assert.Equal(CLng(listId), CLng(HqsSite.GetGlobal("glbDELIVListId")))
            ' One delivery history row is expected, copied from the single ORDER_History line of
            ' list 41.
            Assert.Equal(1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT COUNT(*) FROM DELIV_History WHERE DELIV_List_ID=" & CLng(listId))))
        End Sub

        <Fact>
        Public Sub DeliveryOfARequisitionNotAssessedIsRefused()
            ' Asses 0 marks R-42 as not assessed by the office, so picking it must be refused.
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO ORDER_List (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, Requisition_No, Made_On, Status, Asses) VALUES (1, 1, 'E', 42, 'R-42', '2026-02-01', -1, 0)")
            Dim frm As Form = ShipWindow("tabDELIV")
            Dim messages As New List(Of String)
            Answer("frmDELIVReqNo", Sub(d)
                                        ' The refusal comes as a message box on OK. The picker
                                        ' stays open, so Cancel is needed afterwards to close it.
                                        Using Boxes(messages)
                                            Click(d, "btnOK")
                                        End Using
                                        Click(d, "btnCancel")
                                    End Sub)

            HqsSite.Invoke(frm, "btnDELIVREQSNo_Click", frm, EventArgs.Empty)
            Assert.Null(_failure)

            Assert.Equal({"Non Assessed requisition by HQS can not be opened."}, messages)
            ' DELIV_List is counted for all companies, so this holds only because the sample data
            ' starts with no delivery lists.
            Assert.Equal(0L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT COUNT(*) FROM DELIV_List")))
        End Sub

        ''' <summary>The office window on the assessment tab of requisition R-51 (order list 51).</summary>
        Private Function OfficeOrder() As Form
            ' The requisition is inserted and glbORDERListId is set before the window is built, so
            ' the assessment tab loads list 51 when it is selected.
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO ORDER_List (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, Requisition_No, Made_On, Status, Asses) VALUES (1, 1, 'E', 51, 'R-51', '2026-02-01', -1, 0)")
            HqsSite.SetGlobal("glbORDERListId", 51)
            Dim frm As Form = HqsSite.Window()
            _windows.Add(frm)
            frm.Show()
            CType(HqsSite.Ctl(frm, "tabMain"), TabControl).SelectedTab = CType(HqsSite.Ctl(frm, "tabORDR"), TabPage)
            ' The outer tab is selected first, so that the inner tabORDER control is populated
            ' before its first page is chosen.
            CType(HqsSite.Ctl(frm, "tabORDER"), TabControl).SelectedIndex = 0
            Return frm
        End Function

        <Fact>
        Public Sub PartTickedInThePartsSelectionIsAddedToTheRequisition()
            Dim frm As Form = OfficeOrder()
            Dim rows As Integer = -1
            Answer("frmPartsSelect", Sub(d)
                                         Dim spr As FarPoint.Win.Spread.FpSpread = Find(Of FarPoint.Win.Spread.FpSpread)(d, "sprREQS")
                                         rows = spr.Sheets(0).RowCount
                                         ' The private cell-click handler is called for row 0,
                                         ' column 0, which ticks the first part offered. A real
                                         ' mouse click is not simulated.
                                         d.GetType().GetMethod("sprREQS_CellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(d, {spr, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 0, 0, 0, MouseButtons.Left, False, False)})
                                         Click(d, "btnClose")
                                     End Sub)

            HqsSite.Invoke(frm, "btnMasterSelect_Click", frm, EventArgs.Empty)
            Assert.Null(_failure)

            Assert.True(rows > 0)
            ' Exactly one ORDER_History line is expected on list 51, added from the ticked part.
            Assert.Equal(1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT COUNT(*) FROM ORDER_History WHERE ORDER_List_ID=51")))
        End Sub

        <Fact>
        Public Sub TemporaryPartIsSavedToTheRequisitionAfterItsNotice()
            Dim frm As Form = OfficeOrder()
            Dim messages As New List(Of String)
            Answer("frmTempPartsDetail", Sub(d)
                                             Using Boxes(messages)
                                                 ' The first Save, with the name still empty, must
                                                 ' raise the blank-part notice. Only after the name
                                                 ' is filled is the second Save expected to store the
                                                 ' row.
                                                 Click(d, "btnSave")
                                                 d.Controls.Find("txtPartsName", True)(0).Text = "Gasket 'B'"
                                                 Click(d, "btnSave")
                                             End Using
                                         End Sub)

            HqsSite.Invoke(frm, "btnAddTemp_Click", frm, EventArgs.Empty)
            Assert.Null(_failure)

            ' Two boxes are expected, one from each Save. Only the first one's text is checked.
            Assert.Equal(2, messages.Count)
            Assert.Equal("Parts is remaining as blank.", messages(0))
            ' The test's own SQL doubles the quotes, so 'Gasket ''B''' matches the stored name
            ' Gasket 'B'.
            Assert.Equal(1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT COUNT(*) FROM ORDER_History WHERE ORDER_List_ID=51 AND Parts_Name='Gasket ''B'''")))
        End Sub

        <Fact>
        Public Sub TradeNetInfoOfEachShipIsSavedFromTheOptions()
            Dim frm As Form = HqsSite.Window()
            _windows.Add(frm)
            frm.Show()
            ' The number of ship rows in the office window is the count the TradeNet grid is
            ' expected to match.
            Dim ships As Integer = CType(HqsSite.Ctl(frm, "sprSHIP"), FarPoint.Win.Spread.FpSpread).Sheets(0).RowCount
            Using opt As New Global.SPICS.dlgOption
                opt.Show(frm)
                ' The button handler is private and is called directly. dlgTNInfo is expected
                ' among the open forms as soon as the call returns; if it is not there, First
                ' throws.
                opt.GetType().GetMethod("btnTNInfo_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(opt, {opt, EventArgs.Empty})
                Dim tn As Form = Application.OpenForms.Cast(Of Form).First(Function(f) f.Name = "dlgTNInfo")
                Dim grid As DataGridView = Find(Of DataGridView)(tn, "dgvTNInfo")
                Assert.Equal(ships, grid.RowCount)
                Click(tn, "btnModify")
                ' btnModify is clicked before editing the first row's TradeNet ID and use flag, so
                ' the grid is editable at this point.
                grid.Item("clmTNID", 0).Value = "TN-77"
                grid.Item("clmUSE", 0).Value = True
                Click(tn, "btnSave")
                ' After Save, the grid is expected to be read-only again.
                Assert.True(grid.ReadOnly)
                Click(tn, "btnEnd")
            End Using

            Assert.True(ships > 0)
            ' SS_USE is tested as non-zero because Jet stores True as -1.
            Assert.Equal(1L, CLng(_site.Sql("ADMAXC_DB.mdb", "SELECT COUNT(*) FROM SS_TRADENET_INFO WHERE TRADENET_ID='TN-77' AND SS_USE<>0")))
        End Sub

        <Fact>
        Public Sub TmsaHeaderOfThePartsListShowsTheRanksAndCategories()
            Dim frm As Form = ShipWindow("tabParts")
            Dim rows As New List(Of String), modify As Boolean = True
            Answer("dlgTMSA", Sub(d)
                                  With Find(Of FarPoint.Win.Spread.FpSpread)(d, "sprTMSA").Sheets(0)
                                      For r As Integer = 0 To .RowCount - 1
                                          rows.Add(CStr(.GetValue(r, 0)) & " " & CStr(.GetValue(r, 1)))
                                      Next
                                  End With
                                  modify = Find(Of Button)(d, "btnModify").Visible
                                  Click(d, "btnClose")
                              End Sub)

            Dim spr As FarPoint.Win.Spread.FpSpread = CType(HqsSite.Ctl(frm, "sprParts"), FarPoint.Win.Spread.FpSpread)
            ' The event args mark a column-header click (the first of the two flags) on column 6
            ' of the parts list. This is what opens dlgTMSA from the ship window.
            HqsSite.Invoke(frm, "sprParts_CellClick", spr, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 6, 0, 0, MouseButtons.Left, True, False))
            Assert.Null(_failure)

            ' Each row is read as code and name from columns 0 and 1: the two ranks first, then
            ' the three categories.
            Assert.Equal({"A Critical", "B Non-critical", "01 Engine Parts", "02 Deck Parts", "03 Consumables"}, rows)
            ' In the ship window the modify button of dlgTMSA is expected to be hidden.
            Assert.False(modify)
        End Sub

        <Fact>
        Public Sub TmsaCategoryRenamedInTheOfficeIsSaved()
            Dim frm As Form = HqsSite.Window()
            _windows.Add(frm)
            frm.Show()
            Answer("dlgTMSA", Sub(d)
                                  Dim spr As FarPoint.Win.Spread.FpSpread = Find(Of FarPoint.Win.Spread.FpSpread)(d, "sprTMSA")
                                  Click(d, "btnModify")
                                  ' Row 3 is the fourth line of the list shown above (A, B, 01,
                                  ' 02), so column 1 of that row is the name of category 02.
                                  spr.Sheets(0).SetValue(3, 1, "Deck 'Parts'")
                                  Click(d, "btnSave")
                                  Click(d, "btnClose")
                              End Sub)

            Global.SPICS.My.MyProject.Forms.dlgTMSA.ShowDialog(frm)
            Assert.Null(_failure)

            ' The new name, with its single quotes, must reach M_CATEGORY in the common database.
            Assert.Equal("Deck 'Parts'", CStr(_site.Sql("ADMAXC_DB.mdb", "SELECT CATEGORY_NAME_E FROM M_CATEGORY WHERE CATEGORY_CODE='02'")))
        End Sub

        ''' <summary>Opens the parts detail from the ship's parts list by the handler named, and runs act on it with its message boxes answered.</summary>
        Private Function PartsDetail(ByVal handler As String, ByVal act As Action(Of Form)) As List(Of String)
            Dim frm As Form = ShipWindow("tabParts")
            ' Row 0 is made active so the modify and detail handlers open the first part of the
            ' list.
            CType(HqsSite.Ctl(frm, "sprParts"), FarPoint.Win.Spread.FpSpread).Sheets(0).ActiveRowIndex = 0
            Dim messages As New List(Of String)
            Answer("frmPartsDetail", Sub(d)
                                         Try
                                             Using Boxes(messages)
                                                 act(d)
                                             End Using
                                         Finally
                                             ' The dialog is closed in Finally if act left it
                                             ' open, so the opener's ShowDialog returns whether
                                             ' act saved, failed or stopped early.
                                             If Not d.IsDisposed Then d.Close()
                                         End Try
                                     End Sub)
            HqsSite.Invoke(frm, handler, frm, EventArgs.Empty)
            Assert.Null(_failure)
            Return messages
        End Function

        <Fact>
        Public Sub PartAddedInThePartsDetailIsSavedOnceItsCodeHasFourDigits()
            Dim messages As List(Of String) = PartsDetail("btnPartsAppend_Click",
                Sub(d)
                    ' The equipment is chosen by SelectedValue, that is by code rather than by the
                    ' text shown.
                    Find(Of ComboBox)(d, "cmbEquipCode").SelectedValue = "ME000001"
                    ' "42" has only two digits, so the first Save is expected to be refused with
                    ' the four-digit notice.
                    d.Controls.Find("txtPartsCode", True)(0).Text = "42"
                    d.Controls.Find("txtPartsName", True)(0).Text = "Valve 'C'"
                    Click(d, "btnSave")
                    ' Retyped as "0042", the code is accepted. It is stored as the number 42,
                    ' which is what the query at the end compares against.
                    d.Controls.Find("txtPartsCode", True)(0).Text = "0042"
                    Click(d, "btnSave")
                End Sub)

            Assert.Equal("Please enter 4 digits for the Parts Number.", messages(0))
            Assert.Equal("Valve 'C'", CStr(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Parts_Name FROM PARTS_Master WHERE Equip_Code='ME000001' AND Parts_Code=42")))
        End Sub

        <Fact>
        Public Sub PartChangedInThePartsDetailIsSaved()
            Dim shown As String = ""
            PartsDetail("btnPartsModify_Click",
                Sub(d)
                    ' The name shown on opening is kept, so the test can check afterwards that no
                    ' ship-1 E-department part still carries it.
                    shown = d.Controls.Find("txtPartsName", True)(0).Text
                    Click(d, "btnModify")
                    d.Controls.Find("txtPartsName", True)(0).Text = "Renamed part"
                    Click(d, "btnSave")
                End Sub)

            Assert.NotEqual("", shown)
            Assert.Equal(1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT COUNT(*) FROM PARTS_Master WHERE Parts_Name='Renamed part'")))
            ' The quotes in the old name are doubled so that any name can be used in the query.
            Assert.Equal(0L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT COUNT(*) FROM PARTS_Master WHERE Parts_Name='" & shown.Replace("'", "''") & "' AND DEPT_CODE='E' AND SHIP_ID=1")))
        End Sub

        <Fact>
        Public Sub PartDeletedInThePartsDetailIsMarkedDeleted()
            Dim serial As Long
            Dim messages As List(Of String) = PartsDetail("btnPartsDetail_Click",
                Sub(d)
                    ' cmnSerial is read through GetField without binding flags, so it must be a
                    ' public instance field. It identifies the part row that is shown.
                    serial = CLng(d.GetType().GetField("cmnSerial").GetValue(d))
                    Click(d, "btnDelete")
                End Sub)

            Assert.Equal({"Are you sure to delete the selected parts?"}, messages)
            ' The row is expected to remain with APPLICATION_FLAG set to D, rather than be
            ' removed.
            Assert.Equal("D", CStr(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT APPLICATION_FLAG FROM PARTS_Master WHERE PARTS_Master_ID=" & serial)))
        End Sub

        <Fact>
        Public Sub IhmPartAddedInItsDetailIsSavedOnceItsCodeHasFourDigits()
            ' An IHM part type is added to the common database, so the detail dialog has one to
            ' offer.
            _site.Sql("ADMAXC_DB.mdb", "INSERT INTO M_IHM_Part (IHM_PART_ID, PART_TYPE, DESCRIPTION, DESCRIPTION_J) VALUES (1, 'I-1', 'Part I', 'Part I')")
            Dim frm As Form = ShipWindow("tabIHM")
            Dim messages As New List(Of String)
            Answer("frmIHMPartsDetail", Sub(d)
                                            Try
                                                Using Boxes(messages)
                                                    Find(Of ComboBox)(d, "cmbEquipCode").SelectedValue = "ME000001"
                                                    d.Controls.Find("txtPartsName", True)(0).Text = "Gasket 'IHM'"
                                                    ' "H1" is rejected by the four-digit rule. "H001" is
                                                    ' then accepted, and the test looks it up by that
                                                    ' exact text.
                                                    d.Controls.Find("txtIHMPartsCode", True)(0).Text = "H1"
                                                    Click(d, "btnSave")
                                                    d.Controls.Find("txtIHMPartsCode", True)(0).Text = "H001"
                                                    Click(d, "btnSave")
                                                End Using
                                            Finally
                                                If Not d.IsDisposed Then d.Close()
                                            End Try
                                        End Sub)

            HqsSite.Invoke(frm, "btnIHMAppend_Click", frm, EventArgs.Empty)
            Assert.Null(_failure)

            Assert.Equal("Please enter 4 digits for the Parts Number.", messages(0))
            Assert.Equal("Gasket 'IHM'", CStr(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Parts_Name FROM IHM_Master WHERE Equip_Code='ME000001' AND IHM_Parts_Code='H001'")))
        End Sub

        <Fact>
        Public Sub OrderImportOffersAutoOnlyForDataReadyAndReturnsTheMethodChosen()
            ' ExportImportType False makes this an import dialog. DataStatus Sent is the case in
            ' which the automatic method is expected to be refused.
            Using dlg As New Global.SPICS.dlgImportExportOrder With {.ExportImportType = False, .DataStatus = ExchangeDataAccessLib.DataStatus.Sent}
                dlg.Show()
                Dim ok As Button = Find(Of Button)(dlg, "OK_Button")
                Assert.Equal("Import Quotation", dlg.Text)
                Assert.Equal("Import", ok.Text)
                Find(Of RadioButton)(dlg, "radioManualImpExp").Checked = True
                Assert.True(ok.Enabled)
                Find(Of RadioButton)(dlg, "radioAutoExpImp").Checked = True
                ' Choosing the automatic method disables OK, and choosing manual enables it again,
                ' so the OK button follows the radio buttons.
                Assert.False(ok.Enabled)
                Find(Of RadioButton)(dlg, "radioManualImpExp").Checked = True
                ok.PerformClick()
                Assert.Equal(DialogResult.OK, dlg.DialogResult)
                ' SelectOrderMethod reports the method that was ticked when OK was pressed.
                Assert.Equal(Global.SPICS.dlgImportExportOrder.OrderMethod.Manual, dlg.SelectOrderMethod)
            End Using
        End Sub

        <Fact>
        Public Sub AttachmentRemovedFromARequisitionCommentIsSetAsideAndDropped()
            ' The comment row 611 lists two attachments, but only a.txt is written to disk. The
            ' delete step therefore acts on an existing file.
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO ORDER_History (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, ORDER_History_ID, ORDR_Comment, Attachment) VALUES (1, 1, 'E', 61, 611, 'see files', 'a.txt,b.txt')")
            Dim folder As String = IO.Path.Combine(_site.Root, "Attach")
            IO.Directory.CreateDirectory(folder)
            IO.File.WriteAllText(IO.Path.Combine(folder, "a.txt"), "a")
            ' glbAttachPATH points the program at the test's folder, so the renamed file can be
            ' checked there.
            Global.SPICS.glbAttachPATH = folder
            Dim frm As Form = ShipWindow()
            ' Mode 1 with ID 611 makes the comment dialog load the ORDER_History row instead of a
            ' delivery row.
            Global.SPICS.glbCommentMode = 1
            Global.SPICS.glbCommentID = 611
            Dim listed As String = "", messages As New List(Of String), ticked As Boolean = True
            Answer("dlgREQSComment", Sub(d)
                                         ' The answer for dlgAttachment is registered inside the
                                         ' comment dialog's answer and before btnAttach is
                                         ' clicked, because that click shows dlgAttachment modally
                                         ' and blocks until it is closed.
                                         Answer("dlgAttachment", Sub(a)
                                                                     Dim lst As ListBox = Find(Of ListBox)(a, "lstAttachment")
                                                                     listed = String.Join(",", lst.Items.Cast(Of Object))
                                                                     ' Index 0 selects a.txt, the first attachment in the
                                                                     ' listed order.
                                                                     lst.SelectedIndex = 0
                                                                     Using Boxes(messages)
                                                                         Click(a, "btnDelete")
                                                                     End Using
                                                                     Click(a, "btnClose")
                                                                 End Sub)
                                         Click(d, "btnAttach")
                                         ticked = Find(Of CheckBox)(d, "chkAttach").Checked
                                         Click(d, "btnClose")
                                     End Sub)

            Global.SPICS.My.MyProject.Forms.dlgREQSComment.ShowDialog(frm)
            Assert.Null(_failure)

            Assert.Equal("a.txt,b.txt", listed)
            Assert.Equal({"Are you sure to delete this attached file ?"}, messages)
            ' The deleted attachment is expected to remain in the folder under the name
            ' DEL#_a.txt.
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, "DEL#_a.txt")))
            ' cmnAttachment is expected to move the remaining file up into slot 0 and leave slot 1
            ' empty.
            Assert.Equal("b.txt", Global.SPICS.cmnAttachment(0))
            Assert.Equal("", Global.SPICS.cmnAttachment(1))
            ' The attach box stays ticked because one attachment, b.txt, is still listed.
            Assert.True(ticked)
        End Sub

    End Class

End Namespace
