Imports FarPoint.Win.Spread
Imports Xunit

Namespace DALTETEC

    ''' <summary>
    ''' The shipboard jobs of frmMain_DALTETEC, each through the window's own handlers and the tab modules
    ''' on the sample company (SMP1, engine department: parts ME000001-0001/0002 critical, GE000001-0001;
    ''' 0002 and GE 0001 short), the effect read back from the database or the grid. Paths with message
    ''' boxes are left out (they wait for a click).
    ''' </summary>
    Public Class DaltetecTests
        Implements IDisposable

        ''' <summary>
        ''' xUnit builds a new instance for each test, so every test gets its own site with fresh
        ''' databases, INI and globals. The field initializer runs before the constructor body, so
        ''' the site exists before the window reads it.
        ''' </summary>
        Private ReadOnly _site As New DaltetecSite()
        ''' <summary>
        ''' Tests call this window's private handlers through DaltetecSite.Invoke and read their
        ''' effect from its grids and fields.
        ''' </summary>
        Private ReadOnly _frm As Global.SPICS.frmMain_DALTETEC

        Public Sub New()
            ' Window shows the form that the tab modules fill, so each test starts on the ship
            ' window with its start-up lists already loaded.
            _frm = _site.Window()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The site disposes the window, resets the list-id, workflow and filter globals that
            ' these tests change, and deletes its folder.
            _site.Dispose()
        End Sub

        ' 起動：メニュー（船の一覧）と一時登録用の機器
        <Fact>
        Public Sub MenuListsTheShipAndTheTemporaryEquipmentIsAddedOnce()
            ' Column 2 of the first menu row shows the sample ship's code.
            Assert.Equal("SMP1", CStr(_frm.sprSHIP.Sheets(0).GetValue(0, 2)))
            Global.SPICS.mdlMainMenuTab.AddTemporaryEquipAndParts()
            ' The equipment code is the one the site wrote to SPICSC.ini and glbTempEquipCode.
            ' Exactly one such row must exist afterwards for ship 1's engine department ('E').
            Assert.Equal(1L, CLng(_site.Sql("ADMAXC_DB.mdb", "SELECT Count(*) FROM M_EQUIPMENT WHERE SHIP_ID=1 AND DEPT_CODE='E' AND EQUIP_CODE='TEMPITEM'")))
        End Sub

        ' 部品マスター：全て／在庫不足の表示
        <Fact>
        Public Sub PartsTabListsAllPartsAndTheShortageView()
            ' Selecting the tab fills the parts grid. With the all-parts option, the three sample
            ' parts appear and the third row holds master ID 3.
            _frm.tabMain.SelectedTab = _frm.tabParts
            Assert.Equal(3, _frm.sprParts.Sheets(0).RowCount)
            Assert.Equal(3L, CLng(_frm.sprParts.Sheets(0).GetValue(2, Global.SPICS.mdlPartsTab.PARTSClm.PARTS_Master_ID)))

            ' Checking the shortage option refilters the grid at once, with no button. Two of the
            ' three parts are short, and each short row carries '*' in the Shortage column.
            _frm.optPartsST.Checked = True

            Assert.Equal(2, _frm.sprParts.Sheets(0).RowCount)
            Assert.Equal("*", CStr(_frm.sprParts.Sheets(0).GetValue(0, Global.SPICS.mdlPartsTab.PARTSClm.Shortage)))
        End Sub

        ' メニュー：重要機器の印から重要機器の部品リストへ
        <Fact>
        Public Sub CriticalMarkOfTheShipOpensThePartsOfCriticalEquipment()
            ' The '*' in column 4 of the ship row is the critical mark that the click below acts
            ' on.
            Assert.Equal("*", CStr(_frm.sprSHIP.Sheets(0).GetValue(0, 4)))

            ' The handler is private, so it is reached by reflection. The click arguments carry no
            ' view, only row 0, column 4 and the left button.
            DaltetecSite.Invoke(_frm, "sprSHIP_CellClick", _frm.sprSHIP, New CellClickEventArgs(Nothing, 0, 4, 0, 0, MouseButtons.Left, False, False))

            ' the shortage view of the critical equipment: only ME000001-0002 (0001 is not short, GE is not critical)
            Assert.Same(_frm.tabParts, _frm.tabMain.SelectedTab)
            ' The click both switches to the parts tab and checks the shortage option, so the grid
            ' shows the shortage view narrowed to critical equipment, not the two-row shortage
            ' list.
            Assert.True(_frm.optPartsST.Checked)
            Assert.Equal(1, _frm.sprParts.Sheets(0).RowCount)
            Assert.Equal(2L, CLng(_frm.sprParts.Sheets(0).GetValue(0, Global.SPICS.mdlPartsTab.PARTSClm.PARTS_Master_ID)))
        End Sub

        ' 発注：メニューから発注シートを作成し、部品を選んで要求する
        <Fact>
        Public Sub RequisitionFromTheMenuOpensAListAndSelectedPartsJoinIt()
            ' A Nothing sender is enough for this handler. The query then finds the new list as
            ' the open (Status 0) engine list.
            DaltetecSite.Invoke(_frm, "btnMakeRequisition_Click", Nothing, EventArgs.Empty)
            Dim lid As Long = CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT ORDER_List_ID FROM ORDER_List WHERE DEPT_CODE='E' AND Status=0"))
            ' The handler also makes the new list current in glbORDERListId, and the selections
            ' below write into that list.
            Assert.Equal(lid, Global.SPICS.glbORDERListId)

            ' a new list starts on the shortage parts, with the select check column
            DaltetecSite.Invoke(_frm, "btnREQSSelREQD_Click", Nothing, EventArgs.Empty)
            Dim sheet As SheetView = _frm.sprREQS.Sheets(0)
            ' The two rows are the two short parts, the same ones the parts tab's shortage view
            ' lists.
            Assert.Equal(2, sheet.RowCount)
            ' Column 0 must be a check-box cell so that the click below can toggle the selection.
            Assert.IsType(Of CellType.CheckBoxCellType)(sheet.Columns(0).CellType)
            ' The part ID is read before clicking so the ORDER_History row can be matched to it.
            Dim pid As Long = CLng(sheet.GetValue(0, Global.SPICS.mdlREQSTab.REQSClm.PARTS_Master_ID))
            ' a click on the box (it takes no focus: the window's CellClick ticks it), a second one unticks it
            HQS.HqsSite.ClickCell(_frm.sprREQS, 0, 0)

            ' One tick writes exactly one ORDER_History row for that part into the current list.
            Assert.True(CBool(sheet.GetValue(0, 0)))
            Assert.Equal(pid, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT PARTS_Master_ID FROM ORDER_History WHERE ORDER_List_ID=" & lid)))
            Assert.Equal(1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Count(*) FROM ORDER_History WHERE ORDER_List_ID=" & lid)))
            ' The second click deletes the history row again, so unticking leaves no row behind at
            ' all rather than one with a zero quantity.
            HQS.HqsSite.ClickCell(_frm.sprREQS, 0, 0)
            Assert.False(CBool(sheet.GetValue(0, 0)))
            Assert.Equal(0L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Count(*) FROM ORDER_History WHERE ORDER_List_ID=" & lid)))
        End Sub

        ' 発注：分類・単価の無い部品も要求に加わる
        <Fact>
        Public Sub PartWithoutCategoryOrUnitPriceJoinsTheRequisition()
            ' The statement has no WHERE, so all three parts lose both category and price. This
            ' checks that selecting copes with NULL in both columns.
            _site.Sql("SPICSC_DB_SMP1.mdb", "UPDATE PARTS_Master SET Category_ID=NULL, Unit_Price=NULL;")
            DaltetecSite.Invoke(_frm, "btnMakeRequisition_Click", Nothing, EventArgs.Empty)
            DaltetecSite.Invoke(_frm, "btnREQSSelREQD_Click", Nothing, EventArgs.Empty)
            ' The first shortage row is selected straight through the module, without a cell
            ' click.
            Dim pid As Long = CLng(_frm.sprREQS.Sheets(0).GetValue(0, Global.SPICS.mdlREQSTab.REQSClm.PARTS_Master_ID))

            ' selectREQS takes a row index and writes that row's part into the current list held
            ' in glbORDERListId.
            Global.SPICS.mdlREQSTab.selectREQS(0)

            ' The history row must exist for that list and part despite the NULL category and
            ' price.
            Assert.Equal(1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Count(*) FROM ORDER_History WHERE ORDER_List_ID=" & Global.SPICS.glbORDERListId & " AND PARTS_Master_ID=" & pid)))
        End Sub

        ' 消耗部品：メニューから消費データを作成する
        <Fact>
        Public Sub ConsumedPartsFromTheMenuOpensAConsumptionList()
            ' Unlike the requisition handler, this one also switches to the consumption tab. The
            ' count checks that exactly one open engine list is made.
            DaltetecSite.Invoke(_frm, "btnInputCSMDPartsQTY_Click", Nothing, EventArgs.Empty)

            Assert.Same(_frm.tabCSMD, _frm.tabMain.SelectedTab)
            Assert.Equal(1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Count(*) FROM CSMD_List WHERE DEPT_CODE='E' AND Status=0")))
        End Sub

        ' 消耗部品：部品を選び消費数を入れて完了すると在庫が減る
        <Fact>
        Public Sub ConsumedPartsAreRecordedAndCompleteTakesThemFromStock()
            DaltetecSite.Invoke(_frm, "btnInputCSMDPartsQTY_Click", Nothing, EventArgs.Empty)
            ' setCSMDDisp lays the grid out by glbCallFromWorkFlow. START lists parts to pick
            ' from. COMMIT, set further down, lists only what was picked, which is why row 0 is
            ' then part 3.
            Global.SPICS.glbCallFromWorkFlow = Global.SPICS.UiCntrl.RelUICall.START
            Global.SPICS.mdlCSMDTab.setCSMDDisp()
            Dim sheet As SheetView = _frm.sprCSMD.Sheets(0)
            ' The row of master ID 3 is searched for, so the test does not rest on the grid's
            ' order. First throws if the part is missing.
            Dim row As Integer = Enumerable.Range(0, sheet.RowCount).First(Function(r) CLng(sheet.GetValue(r, Global.SPICS.mdlCSMDTab.CSMDClm.PARTS_Master_ID)) = 3)
            Global.SPICS.mdlCSMDTab.selectCSMD(row)

            Global.SPICS.glbCallFromWorkFlow = Global.SPICS.UiCntrl.RelUICall.COMMIT
            Global.SPICS.mdlCSMDTab.setCSMDDisp()
            ' SetValue only changes the cell. inputCSMD(0) then takes row 0's quantity into the
            ' consumption history.
            sheet.SetValue(0, Global.SPICS.mdlCSMDTab.CSMDClm.CSMD, 2)
            Global.SPICS.mdlCSMDTab.inputCSMD(0)
            ' updateCSMDList(1) completes the list. The stock of part 3 goes from 8 to 8 - 2 = 6,
            ' and the list's Status becomes -1.
            Global.SPICS.mdlCSMDTab.updateCSMDList(1)

            Assert.Equal(6.0, CDbl(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT ONHND FROM PARTS_Master WHERE PARTS_Master_ID=3")))
            Assert.Equal(-1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Status FROM CSMD_List WHERE DEPT_CODE='E'")))
        End Sub

        ' 消耗部品：分類のない部品も選ぶと消費履歴に載る
        <Fact>
        Public Sub PartWithoutCategoryIsTakenIntoTheConsumptionList()
            ' Here only the category is cleared and only the pick is made. The check is that
            ' picking alone writes a CSMD_History row.
            _site.Sql("SPICSC_DB_SMP1.mdb", "UPDATE PARTS_Master SET Category_ID=NULL;")
            DaltetecSite.Invoke(_frm, "btnInputCSMDPartsQTY_Click", Nothing, EventArgs.Empty)
            Global.SPICS.glbCallFromWorkFlow = Global.SPICS.UiCntrl.RelUICall.START
            Global.SPICS.mdlCSMDTab.setCSMDDisp()
            Dim sheet As SheetView = _frm.sprCSMD.Sheets(0)
            Global.SPICS.mdlCSMDTab.selectCSMD(Enumerable.Range(0, sheet.RowCount).First(Function(r) CLng(sheet.GetValue(r, Global.SPICS.mdlCSMDTab.CSMDClm.PARTS_Master_ID)) = 3))

            Assert.Equal(1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Count(*) FROM CSMD_History WHERE PARTS_Master_ID=3")))
        End Sub

        ' 消耗部品（PMS 連携）：履歴を写して新しい消費リストを作ると、写した履歴は新しいリストに載る
        <Fact>
        Public Sub ALinkedNewListTakesTheCopiedHistory()
            DaltetecSite.Invoke(_frm, "btnInputCSMDPartsQTY_Click", Nothing, EventArgs.Empty)
            Global.SPICS.glbCallFromWorkFlow = Global.SPICS.UiCntrl.RelUICall.START
            Global.SPICS.mdlCSMDTab.setCSMDDisp()
            Dim sheet As SheetView = _frm.sprCSMD.Sheets(0)
            Global.SPICS.mdlCSMDTab.selectCSMD(Enumerable.Range(0, sheet.RowCount).First(Function(r) CLng(sheet.GetValue(r, Global.SPICS.mdlCSMDTab.CSMDClm.PARTS_Master_ID)) = 3))
            ' The list made by this first pick is the one the linked call below copies its history
            ' from.
            Dim oldId As Long = Global.SPICS.glbCSMDListId

            ' Mode "1", with csmd_new "1" and the old list's ID in csmd_list_id, makes setCSMDDisp
            ' build a new list from that list's history rather than reuse it.
            Global.SPICS.glbPmsToSpics.Mode = "1"
            Global.SPICS.glbPmsToSpics.initial = "0"
            Global.SPICS.glbPmsToSpics.csmd_new = "1"
            Global.SPICS.glbPmsToSpics.csmd_list_id = CStr(oldId)
            Global.SPICS.glbPmsToSpics.wkdate = "2024/05/01"
            Global.SPICS.mdlCSMDTab.setCSMDDisp()

            ' setCSMDDisp writes the new list's ID back over the old one in csmd_list_id, which is
            ' how the test learns it.
            Dim newId As Long = CLng(Global.SPICS.glbPmsToSpics.csmd_list_id)
            Assert.NotEqual(oldId, newId)
            ' The copied history row for part 3 must now belong to the new list.
            Assert.Equal(1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Count(*) FROM CSMD_History WHERE PARTS_Master_ID=3 AND CSMD_List_ID=" & newId)))
        End Sub

        ' 発注：要求数を入れて完了すると発注数が部品マスターに載る
        <Fact>
        Public Sub RequisitionQuantitiesAreSavedAndCompleteCountsThemOnOrder()
            DaltetecSite.Invoke(_frm, "btnMakeRequisition_Click", Nothing, EventArgs.Empty)
            DaltetecSite.Invoke(_frm, "btnREQSSelREQD_Click", Nothing, EventArgs.Empty)
            Dim sheet As SheetView = _frm.sprREQS.Sheets(0)
            Dim pid As Long = CLng(sheet.GetValue(0, Global.SPICS.mdlREQSTab.REQSClm.PARTS_Master_ID))
            ' The first shortage row's part joins the list before the quantity step.
            Global.SPICS.mdlREQSTab.selectREQS(0)

            ' REORDER makes setREQSParts list only the parts already in the list, so the single
            ' selected part is all that remains.
            Global.SPICS.glbCallFromWorkFlow = Global.SPICS.UiCntrl.RelUICall.REORDER
            Global.SPICS.mdlREQSTab.setREQSParts()
            Assert.Equal(1, sheet.RowCount)
            ' The order quantity 3 goes into the cell, and inputORDR(0) saves it to that row's
            ' history entry.
            sheet.SetValue(0, Global.SPICS.mdlREQSTab.REQSClm.ORDR, 3)
            Global.SPICS.mdlREQSTab.inputORDR(0)
            ' updateORDERList(1) completes the list: Status becomes -1, ORDR stays 3, and the
            ' part's ONODR ends at 3.
            Global.SPICS.mdlREQSTab.updateORDERList(1)

            Assert.Equal(-1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Status FROM ORDER_List WHERE ORDER_List_ID=" & Global.SPICS.glbORDERListId)))
            Assert.Equal(3.0, CDbl(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT ORDR FROM ORDER_History WHERE PARTS_Master_ID=" & pid)))
            Assert.Equal(3.0, CDbl(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT ONODR FROM PARTS_Master WHERE PARTS_Master_ID=" & pid)))
        End Sub

        ' 受領：受領数を入れて完了すると在庫が増え発注数が減る
        <Fact>
        Public Sub DeliveryCompleteAddsTheDeliveredPartsToStock()
            ' The seeded chain is one completed order of 4 for part 3, with the part's ONODR set
            ' to 4 to match. It also has one open delivery list of 4 under the same requisition
            ' number. cbox holds -1, Jet's True.
            _site.Sql("SPICSC_DB_SMP1.mdb",
                "UPDATE PARTS_Master SET ONODR=4 WHERE PARTS_Master_ID=3;" &
                "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Status,ORDER_STATUS,Assessed_On) VALUES (1,1,'E',701,'R-701',-1,11,'2026-12-01');" &
                "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Equip_Code,Parts_Master_ID,ORDR,Asses,ONODR) VALUES (1,1,'E',701,7011,'GE000001',3,4,4,4);" &
                "INSERT INTO DELIV_List (COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,Requisition_No,Status,Delivered_Date,Port) VALUES (1,1,'E',801,'R-701',0,'2026-12-10','KOBE');" &
                "INSERT INTO DELIV_History (COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,DELIV_History_ID,Equip_Code,Parts_Master_ID,Asses,DELIV,ONODR,cbox) VALUES (1,1,'E',801,8011,'GE000001',3,4,4,4,-1);")
            ' Selecting the tab loads the open list 801 as current, and updateDelivList then
            ' completes that list.
            _frm.tabMain.SelectedTab = _frm.tabDELIV
            Assert.Equal(1, _frm.sprDELIV.Sheets(0).RowCount)
            _frm.txtlDELIVMadeOn.Text = "2026/12/10"

            Global.SPICS.mdlDELIVTab.updateDelivList()

            ' Worked numbers: stock 8 + delivered 4 = 12, on order 4 - 4 = 0, and the list is
            ' marked done with Status -1.
            Assert.Equal(12.0, CDbl(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT ONHND FROM PARTS_Master WHERE PARTS_Master_ID=3")))
            Assert.Equal(0.0, CDbl(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT ONODR FROM PARTS_Master WHERE PARTS_Master_ID=3")))
            Assert.Equal(-1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Status FROM DELIV_List WHERE DELIV_List_ID=801")))
        End Sub

        ' 受領：完了の記録に失敗すると在庫は増えない
        <Fact>
        Public Sub DeliveryCompleteLeavesStockAloneWhenTheListCannotBeMarkedDone()
            ' Only the delivery rows are seeded here. The trigger makes any UPDATE of Status on
            ' DELIV_List abort, so marking the list done fails.
            _site.Sql("SPICSC_DB_SMP1.mdb",
                "INSERT INTO DELIV_List (COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,Requisition_No,Status) VALUES (1,1,'E',801,'R-701',0);" &
                "INSERT INTO DELIV_History (COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,DELIV_History_ID,Equip_Code,Parts_Master_ID,DELIV,ONODR,cbox) VALUES (1,1,'E',801,8011,'GE000001',3,4,4,-1);" &
                "CREATE TRIGGER busy BEFORE UPDATE OF Status ON DELIV_List BEGIN SELECT RAISE(ABORT,'busy'); END;")
            ' The tab is not selected in this test, so the current list is set by hand.
            Global.SPICS.glbDELIVListId = 801
            _frm.txtlDELIVMadeOn.Text = "2026/12/10"

            ' The trigger's abort comes back out of updateDelivList as an exception, not as a box
            ' waiting for a click.
            Assert.ThrowsAny(Of Exception)(Sub() Global.SPICS.mdlDELIVTab.updateDelivList())

            ' Stock stays at the sample value of 8, so the stock is not raised ahead of a status
            ' update that fails.
            Assert.Equal(8.0, CDbl(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT ONHND FROM PARTS_Master WHERE PARTS_Master_ID=3")))
        End Sub

        ' 受領：要求番号の一覧は受領期間の終了月を示す
        <Fact>
        Public Sub RequisitionPickListShowsTheEndOfTheDeliveryPeriod()
            ' A completed, assessed requisition whose delivery period spans two months. The pick
            ' list's column 2 must show the month of Delivered_Date_To, not Delivered_Date_From.
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Status,Asses,Delivered_Date_From,Delivered_Date_To) VALUES (1,1,'E',701,'R-701',-1,-1,'2026-11-15','2026-12-20');")
            ' The dialog fills its list when shown. Using disposes it even when the assertion
            ' fails.
            Using dlg As New Global.SPICS.frmDELIVReqNo
                dlg.Show()
                Assert.Equal("2026/12", CStr(dlg.sprDELIVReqsNoList.Sheets(0).GetValue(0, 2)))
            End Using
        End Sub

        ' 受領（甲板部）：要求番号の二度目の受領データは、未完了のものがあれば作らず、作るときは発注残を写す
        <Fact>
        Public Sub DeckDeliveryAgainstARequisitionHeedsTheEarlierDeliveries()
            ' The deck department (INIT_DEPT 0) with the delivery-change mode, so the dialog works
            ' on 'D' rows. The order leaves 1 of the 4 assessed still on order.
            Global.SPICS.glbAppInfo.INIT_DEPT = 0
            Global.SPICS.glbDELIVReqsMode = Global.SPICS.EditMode.DELIV_Change
            _site.Sql("SPICSC_DB_SMP1.mdb",
                "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Status,Asses) VALUES (1,1,'D',701,'R-701',-1,-1);" &
                "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Equip_Code,Parts_Master_ID,Asses,ONODR) VALUES (1,1,'D',701,7011,'GE000001',3,4,1);" &
                "INSERT INTO DELIV_List (COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,Requisition_No,Status) VALUES (1,1,'D',800,'R-701',0);")
            Dim messages As New List(Of String)
            ' The same dialog runs twice: first with delivery list 800 still open (Status 0), then
            ' with it done (-1).
            For Each done As Integer In {0, -1}
                _site.Sql("SPICSC_DB_SMP1.mdb", "UPDATE DELIV_List SET Status=" & done & " WHERE DELIV_List_ID=800;")
                Using dlg As New Global.SPICS.frmDELIVReqNo
                    dlg.Show()
                    ' btnOK can raise boxes, so it runs inside Answering, and their texts are
                    ' gathered in messages.
                    Answering(messages, Function() DaltetecSite.Invoke(dlg, "btnOK_Click", dlg.btnOK, EventArgs.Empty))
                End Using
            Next

            ' One box over both passes. The delivery history of the list other than 800 must carry
            ' ONODR 1, the amount still on order from the order history.
            Assert.Equal(1, messages.Count)
            Assert.Equal(1.0, CDbl(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT H.ONODR FROM DELIV_History H JOIN DELIV_List L ON L.DELIV_List_ID=H.DELIV_List_ID WHERE L.DELIV_List_ID<>800")))
        End Sub

        ' 受領リスト：新規作成を取り消すと、別の行へ移っていても新しい受領データだけが消える
        <Fact>
        Public Sub CancelOfANewDeliveryListRemovesOnlyThatList()
            ' R-701 is completed and assessed, while the existing list 800 belongs to another
            ' number. Any R-701 delivery list afterwards is therefore the new one.
            _site.Sql("SPICSC_DB_SMP1.mdb",
                "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Status,Asses) VALUES (1,1,'E',701,'R-701',-1,-1);" &
                "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Equip_Code,Parts_Master_ID,Asses,ONODR) VALUES (1,1,'E',701,7011,'GE000001',3,4,4);" &
                "INSERT INTO DELIV_List (COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,Requisition_No,Status,Delivered_Date,Port) VALUES (1,1,'E',800,'R-700',0,'2026-12-10','KOBE');")
            Dim messages As New List(Of String)
            Using frm As New Global.SPICS.frmDELIVList
                frm.Show()
                ' btnNew makes the new delivery list, and its boxes are gathered in messages.
                Answering(messages, Function() DaltetecSite.Invoke(frm, "btnNew_Click", frm.btnNew, EventArgs.Empty))
                ' Moving the selection to row 1 before cancelling shows that cancel deletes the
                ' new list by its own ID, not by the row selected.
                HQS.HqsSite.ClickCell(frm.sprDELIVList, 1, 1)
                Answering(messages, Function() DaltetecSite.Invoke(frm, "btnCancel_Click", frm.btnCancel, EventArgs.Empty))
            End Using

            ' R-701 must have no list left, while list 800 survives.
            Assert.Equal(0L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Count(*) FROM DELIV_List WHERE Requisition_No='R-701'")))
            Assert.Equal(1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Count(*) FROM DELIV_List WHERE DELIV_List_ID=800")))
        End Sub

        ' 受領リスト：保存に失敗すると知らせて編集を続け、本画面は保存済みの値に戻る
        <Fact>
        Public Sub FailedSaveOfTheDeliveryListIsToldAndKeepsEditing()
            ' Two open lists are seeded. The trigger aborts any UPDATE of list 802 only, so the
            ' save cannot complete while 801 stays untouched.
            _site.Sql("SPICSC_DB_SMP1.mdb",
                "INSERT INTO DELIV_List (COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,Requisition_No,Status,Delivered_Date,Port) VALUES (1,1,'E',802,'R-702',0,'2026-12-10','MOJI'),(1,1,'E',801,'R-701',0,'2026-12-10','KOBE');" &
                "CREATE TRIGGER busy BEFORE UPDATE ON DELIV_List WHEN NEW.DELIV_List_ID=802 BEGIN SELECT RAISE(ABORT,'busy'); END;")
            _frm.tabMain.SelectedTab = _frm.tabDELIV
            ' Opening the tab makes 801 current, and the main window's header shows that list.
            Assert.Equal(801L, Global.SPICS.glbDELIVListId)
            Dim messages As New List(Of String)
            Using frm As New Global.SPICS.frmDELIVList
                frm.Show()
                ' Modify switches the form to editing. After the failed save, the still-visible
                ' Save button shows the form stayed in editing.
                DaltetecSite.Invoke(frm, "btnModify_Click", frm.btnModify, EventArgs.Empty)
                ' Row 0's column 1 is edited so the save has a change to write.
                frm.sprDELIVList.Sheets(0).SetValue(0, 1, "OSAKA")
                Answering(messages, Function() DaltetecSite.Invoke(frm, "btnSave_Click", frm.btnSave, EventArgs.Empty))

                ' The failure is told in a single "Save failed." box and nothing else.
                Assert.Equal({"Save failed."}, messages)
                Assert.True(frm.btnSave.Visible)
            End Using
            ' The main window's port field shows list 801's saved value, not the edit.
            Assert.Equal("KOBE", _frm.txtDELIVPort.Text)
        End Sub

        ' PMS 連携（Timer2）：pms2spics.ini の消耗部品の依頼で消耗部品タブが開き、消費データができる
        <Fact>
        Public Sub PmsHandOffOpensTheConsumptionOfTheMaintenanceJob()
            ' glbAppInfo.PASS is set to the same password the hand-off file carries.
            Global.SPICS.glbAppInfo.PASS = "admin"
            ' The hand-off file sits beside SPICSC.ini in the site's root. MODE 1 asks for
            ' consumed parts, DEPARTMENT 1 for the engine department, and MAINTENANCE_CODE names
            ' the job.
            IO.File.WriteAllText(IO.Path.Combine(_site.Root, "pms2spics.ini"),
                "[PMS2SPICS]" & vbLf & "MODE=1" & vbLf & "PASSWORD=admin" & vbLf & "DEPARTMENT=1" & vbLf & "DATE=2026/12/10" & vbLf &
                "DATEFORMAT=y/m/d" & vbLf & "MAINTENANCE_CODE=M-01" & vbLf & "ITEM=Overhaul" & vbLf & "INITIAL=1" & vbLf)

            ' The timer handler is called directly, so no running timer or message loop is needed.
            DaltetecSite.Invoke(_frm, "Timer2_Tick", Nothing, EventArgs.Empty)

            Assert.Same(_frm.tabCSMD, _frm.tabMain.SelectedTab)
            ' The new consumption list carries the job's maintenance code.
            Assert.Equal("M-01", CStr(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT MAINTENANCE_CODE FROM CSMD_List WHERE DEPT_CODE='E'")))
        End Sub

        ' PMS 連携（Timer2）：消費リストからの発注の依頼で発注タブが開き、発注履歴の要求数・単価は部品マスターのもの、機種モデルはそのまま
        <Fact>
        Public Sub PmsOrderHandOffTakesRequiredAndUnitPriceFromThePartsMaster()
            Global.SPICS.glbAppInfo.PASS = "admin"
            ' A completed consumption list 601 used 2 of part 3. The MODE 2 hand-off below asks
            ' for an order made from it.
            _site.Sql("SPICSC_DB_SMP1.mdb",
                "INSERT INTO CSMD_List (COMPANY_ID,SHIP_ID,DEPT_CODE,CSMD_List_ID,Maintenance_Code,Status) VALUES (1,1,'E',601,'M-601',-1);" &
                "INSERT INTO CSMD_History (COMPANY_ID,SHIP_ID,DEPT_CODE,CSMD_List_ID,CSMD_History_ID,Equip_Code,Equip_Name,Parts_Master_ID,Parts_Code,Parts_Name,CSMD) VALUES (1,1,'E',601,6011,'GE000001','Generator Engine',3,1,'Oil Filter Element',2);")
            IO.File.WriteAllText(IO.Path.Combine(_site.Root, "pms2spics.ini"),
                "[PMS2SPICS]" & vbLf & "MODE=2" & vbLf & "PASSWORD=admin" & vbLf & "DEPARTMENT=1" & vbLf & "DATE=2026/12/10" & vbLf &
                "DATEFORMAT=y/m/d" & vbLf & "CSMD_LIST_ID=601" & vbLf)
            ' The doubled quote is SQL's escape, so the stored model holds a single apostrophe.
            ' The last assertion checks it reaches the order history unchanged.
            _site.Sql("ADMAXC_DB.mdb", "UPDATE M_EQUIPMENT SET EQUIP_MODEL='O''HARA 6L' WHERE EQUIP_CODE='GE000001';")

            DaltetecSite.Invoke(_frm, "Timer2_Tick", Nothing, EventArgs.Empty)

            Assert.Same(_frm.tabREQS, _frm.tabMain.SelectedTab)
            ' PMS_CALL=1 picks out the history rows the hand-off made.
            Assert.Equal(2.0, CDbl(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT REQD FROM ORDER_History WHERE PMS_CALL=1 AND PARTS_Master_ID=3")))
            Assert.Equal(45.0, CDbl(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT UNIT_PRICE FROM ORDER_History WHERE PMS_CALL=1 AND PARTS_Master_ID=3")))
            Assert.Equal("O'HARA 6L", CStr(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Equip_Model FROM ORDER_History WHERE PMS_CALL=1 AND PARTS_Master_ID=3")))
        End Sub

        ' 履歴：期間内の消費履歴と、発注履歴への切替
        <Fact>
        Public Sub HistoryListsTheConsumptionOfThePeriod()
            ' Ten days back keeps the consumption inside the history's default period whenever the
            ' test runs.
            Dim day As String = Date.Today.AddDays(-10).ToString("yyyy-MM-dd")
            _site.Sql("SPICSC_DB_SMP1.mdb",
                "INSERT INTO CSMD_List (COMPANY_ID,SHIP_ID,DEPT_CODE,CSMD_List_ID,Consumed_Date,Maintenance_Code,Made_On,Made_By,Status) VALUES (1,1,'E',601,'" & day & "','M-601','" & day & "','ship',-1);" &
                "INSERT INTO CSMD_History (COMPANY_ID,SHIP_ID,DEPT_CODE,CSMD_List_ID,CSMD_History_ID,Equip_Code,Equip_Name,Parts_Master_ID,Parts_Code,Parts_Name,CSMD) VALUES (1,1,'E',601,6011,'GE000001','Generator Engine',3,1,'Oil Filter Element',2);")

            _frm.tabMain.SelectedTab = _frm.tabHistory

            ' The tab opens on the consumption view, and column 0 shows the seeded row's equipment
            ' code.
            Assert.True(_frm.optHISTORYCsmd.Checked)
            Assert.Equal(1, _frm.sprHISTORY.Sheets(0).RowCount)
            Assert.Equal("GE000001", CStr(_frm.sprHISTORY.Sheets(0).GetValue(0, 0)))
            ' Switching to requisitions refills the grid. No order history falls in the period, so
            ' the grid empties.
            _frm.optHISTORYReqs.Checked = True
            Assert.Equal(0, _frm.sprHISTORY.Sheets(0).RowCount)
        End Sub

        ' 本社データ受信後：査定結果の確認で査定済みの最新の発注リストを開く
        <Fact>
        Public Sub CheckAssessedResultOpensTheLatestCompletedRequisition()
            ' 711 is completed and assessed. 712 is newer but still open, so the handler must pick
            ' 711 rather than the latest list.
            _site.Sql("SPICSC_DB_SMP1.mdb",
                "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Status,ORDER_STATUS,Made_On,Made_By,Assessed_On,Assessed_By,Port) VALUES " &
                "(1,1,'E',711,'R-711',-1,11,'2026-11-01','ship','2026-11-05','HQ','KOBE'),(1,1,'E',712,'R-712',0,10,'2026-12-01','',NULL,'','');" &
                "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Equip_Code,Parts_Master_ID,ORDR,Asses) VALUES (1,1,'E',711,7111,'GE000001',3,4,3);")

            ' The handler switches to the requisition tab, makes 711 current and fills the header
            ' and its one history row.
            DaltetecSite.Invoke(_frm, "btnChkAssess_Click", Nothing, EventArgs.Empty)

            Assert.Same(_frm.tabREQS, _frm.tabMain.SelectedTab)
            Assert.Equal(711L, Global.SPICS.glbORDERListId)
            Assert.Equal("R-711", _frm.txtREQSNo.Text)
            Assert.Equal("HQ", _frm.txtlREQSAssessBy.Text)
            Assert.Equal(1, _frm.sprREQS.Sheets(0).RowCount)
        End Sub

        ' 年次報告書：完了した報告書がタブに出て、次の報告書はそれを前期とする
        <Fact>
        Public Sub AnnualReportCompleteShowsTheReportAndTheNextStartsAfterIt()
            ' One annual report is made and completed through the window's buttons, after which
            ' the tab lists a row for each of the three sample parts.
            DaltetecSite.Invoke(_frm, "btnMakeARPR_Click", Nothing, EventArgs.Empty)
            DaltetecSite.Invoke(_frm, "btnARPTComplete_Click", Nothing, EventArgs.Empty)

            Assert.Equal(3, _frm.sprAnnualRep.Sheets(0).RowCount)
            Assert.True(_frm.btnARPTPeriod.Enabled)
            Assert.Equal(6.0, CDbl(_frm.sprAnnualRep.Sheets(0).GetValue(0, Global.SPICS.mdlAnnualReport.ARPTClm.ONHNDC)))

            ' the second period starts after the first (today), not at the ship's delivery (2015)
            DaltetecSite.Invoke(_frm, "btnMakeARPR_Click", Nothing, EventArgs.Empty)
            DaltetecSite.Invoke(_frm, "btnARPTComplete_Click", Nothing, EventArgs.Empty)
            ' Annual_List_No 2 is the second report. The first ten characters of its Period_Last
            ' are compared with today in yyyy/MM/dd form.
            Assert.Equal(Date.Today.ToString("yyyy/MM/dd"), CStr(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT substr(Period_Last,1,10) FROM Annual_List WHERE Annual_List_No=2")))
            ' the period dialog lists both
            Using dlg As New Global.SPICS.dlgAnnualPeriod
                dlg.Show()
                ' The period dialog lists a row for each completed report, two here.
                Assert.Equal(2, dlg.sprAnnualList.Sheets(0).RowCount)
            End Using
        End Sub

        ' 受領：作成中の受領リストのヘッダー
        <Fact>
        Public Sub DeliveryTabShowsTheOpenDeliveryList()
            ' An open (Status 0) engine list 801 is seeded. Selecting the tab makes it current and
            ' fills the header from it.
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO DELIV_List (COMPANY_ID,SHIP_ID,DEPT_CODE,DELIV_List_ID,Port,Requisition_No,Status,Delivered_Date) VALUES (1,1,'E',801,'KOBE','R-801',0,'2026-12-10');")

            _frm.tabMain.SelectedTab = _frm.tabDELIV

            Assert.Equal(801L, Global.SPICS.glbDELIVListId)
            Assert.Equal("KOBE", _frm.txtDELIVPort.Text)
            Assert.Equal("R-801", _frm.txtDELIVREQSNo.Text)
        End Sub

        ' IHM 部品：部位ごとの一覧
        <Fact>
        Public Sub IhmTabListsThePartsOfTheChosenPart()
            ' Two IHM rows for ME000001: one under part ID 1 and one under part ID 5.
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO IHM_Master (COMPANY_ID,Ship_ID,DEPT_CODE,IHM_PARTS_Master_ID,IHM_PARTS_CODE,PARTS_NAME,Equip_Code,IHM_PART_ID) VALUES " &
                "(1,1,'E','IHM-1','0001','Insulation','ME000001',1),(1,1,'E','IHM-5','0002','Paint','ME000001',5);")

            _frm.tabMain.SelectedTab = _frm.tabIHM
            Assert.Equal(1, _frm.sprIHM.Sheets(0).RowCount)
            ' Column 23 holds the IHM parts master ID. By default only the part ID 1 rows are
            ' listed.
            Assert.Equal("IHM-1", CStr(_frm.sprIHM.Sheets(0).GetValue(0, 23)))

            ' checkIHMPartCheck(5) checks the option for part ID 5, and setIHMList then refills
            ' the grid for it.
            Global.SPICS.mdlIHMTab.checkIHMPartCheck(5)
            Global.SPICS.mdlIHMTab.setIHMList()

            Assert.True(_frm.optIHMPartⅢ_1.Checked)
            Assert.Equal("IHM-5", CStr(_frm.sprIHM.Sheets(0).GetValue(0, 23)))
        End Sub

    End Class

End Namespace
