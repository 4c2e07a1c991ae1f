Imports System.ComponentModel
Imports Xunit

Namespace HQS

    ''' <summary>
    ''' The office jobs of the head office window, each through the window's own handlers and the tab
    ''' modules on the sample company (SMP1, engine department), the effect read back from the database or
    ''' the grid. A requisition H9-REQ (ORDER_List_ID 901, two parts) stands for one imported from the ship.
    ''' Paths with message boxes are left out (they wait for a click).
    ''' </summary>
    Public Class HqsTests
        Implements IDisposable

        ''' <summary>
        ''' A new instance of this class, and so a new site and window, is built for each test.
        ''' Dispose calls Restore on this site only after the window is gone, so the rows the tests
        ''' write do not reach the next test.
        ''' </summary>
        Private ReadOnly _site As New HqsSite()
        Private ReadOnly _frm As Form

        Public Sub New()
            ' The H9-REQ rows are written before the window is created. Whatever the window reads
            ' while it loads therefore already includes them. Row 9011 is part master 2 with 1
            ' ordered. Row 9012 is part master 3 with 2 required and 2 ordered, and no assessed
            ' quantity yet.
            _site.Sql("SPICSC_DB_SMP1.mdb",
                "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Made_On,Made_By,Status,ORDER_STATUS,Asses,Port,Urgent,Dock_Use,Delivered_Date_From,Delivered_Date_To) " &
                "VALUES (1,1,'E',901,'H9-REQ','2026-12-01','ship',-1,11,0,'KOBE',0,0,'2026-12-20','2026-12-24');" &
                "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Equip_Code,Equip_Name,Parts_Master_ID,Parts_Code,Parts_Name,Unit,STD,ONHND,ONODR,REQD,ORDR,Asses) VALUES " &
                "(1,1,'E',901,9011,'ME000001','MAIN ENGINE',2,2,'Piston Ring Set','SET',2,1,0,1,1,0)," &
                "(1,1,'E',901,9012,'GE000001','GENERATOR ENGINE',3,1,'Oil Filter Element','PC',10,8,0,2,2,0);")
            ' The window is shown, and the queued messages are pumped, before any handler is
            ' invoked. Its load and first-paint work is then finished when a test starts driving
            ' it.
            _frm = HqsSite.Window()
            _frm.Show()
            Application.DoEvents()
        End Sub

        ''' <summary>
        ''' The form is disposed before Restore, so nothing in the window still holds the database
        ''' copy when the site puts it back.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _frm.Dispose()
            _site.Restore()
        End Sub

        ''' <summary>
        ''' Looks the spread up by control name and returns its first sheet. The cast fails if the
        ''' name belongs to a control that is not a spread.
        ''' </summary>
        Private Function Sheet(ByVal spr As String) As FarPoint.Win.Spread.SheetView
            Return CType(HqsSite.Ctl(_frm, spr), FarPoint.Win.Spread.FpSpread).Sheets(0)
        End Function

        ' メニュー：船舶一覧（契約船）と、行の選択による船の切替
        <Fact>
        Public Sub ShipListShowsTheContractedShipsAndARowSwitchesTheShip()
            ' The grid lists exactly the two contracted ships. Column 2 holds the ship code, and
            ' the row order is not relied on: whichever row reads SMP2 is chosen.
            Dim ships As FarPoint.Win.Spread.SheetView = Sheet("sprSHIP")
            Assert.Equal(2, ships.RowCount)
            Dim row As Integer = If(CStr(ships.GetValue(0, 2)) = "SMP2", 0, 1)

            ' changeShip takes the grid row index, the same index a user's row selection would
            ' give it.
            HqsSite.Invoke(_frm, "changeShip", row)

            ' The switch is checked in four places: the application info, the global connection
            ' string (now pointing at the SMP2 database file) and the SHIPNO key of the INI file.
            Assert.Equal(2L, CLng(HqsSite.AppInfo("SHIP_ID")))
            Assert.Equal("SMP2", HqsSite.AppInfo("SHIP_CODE"))
            Assert.Contains("SPICSC_DB_SMP2.mdb", CStr(HqsSite.GetGlobal("glbCNN_SHPDB")))
            Assert.Equal("2", HqsSite.Call("mdlCommon", "GetINIValue", "SYSTEM", "SHIPNO", ""))
        End Sub

        ' 査定数の入力と査定の完了
        <Fact>
        Public Sub AssessedQuantitiesAreSavedAndCompleteMarksTheRequisitionAssessed()
            ' Opens the assessment page on the requisition the constructor inserted.
            HqsSite.Invoke(_frm, "btnInpuAssessQty_Click", Nothing, EventArgs.Empty)
            Dim assess As FarPoint.Win.Spread.SheetView = Sheet("sprORDERAssess")
            Assert.Equal(2, assess.RowCount)
            ' Column 22 holds the ORDER_History_ID, so the row of the Oil Filter Element (9012) is
            ' found whatever the display order.
            Dim row As Integer = If(CLng(assess.GetValue(0, 22)) = 9012, 0, 1)
            assess.SetValue(row, 16, 3)
            ' The Change handler is invoked by hand with the row and column 16 that were just set.
            ' The read-back shows the quantity reaches ORDER_History as soon as the cell changes,
            ' before completion.
            HqsSite.Invoke(_frm, "sprORDERAssess_Change", HqsSite.Ctl(_frm, "sprORDERAssess"), New FarPoint.Win.Spread.ChangeEventArgs(Nothing, row, 16))
            Assert.Equal(3L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Asses FROM ORDER_History WHERE ORDER_History_ID=9012;")))

            ' Completion is a separate step that works on the quantities already saved by the
            ' Change handler above.
            HqsSite.Invoke(_frm, "completeORDERAssess")

            Assert.NotEqual(0L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Asses FROM ORDER_List WHERE ORDER_List_ID=901;")))
            ' ORDER_History's ONODR takes the assessed 3 in place of the ordered 2 for row 9012.
            Assert.Equal(22L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT ORDER_STATUS FROM ORDER_List WHERE ORDER_List_ID=901;")))
            Assert.Equal(3L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT ONODR FROM ORDER_History WHERE ORDER_History_ID=9012;")))
            ' PARTS_Master ONODR moves from the ordered to the assessed quantity (0 - 2 + 3).
            Assert.Equal(1L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT ONODR FROM PARTS_Master WHERE PARTS_Master_ID=3;")))
        End Sub

        ' 要求番号・発注番号・受領港・備考・受領日・緊急・ドック使用の保存
        <Fact>
        Public Sub RequisitionHeaderFieldsAreSavedToOrderList()
            ' Only a requisition the office is still making (Status False: "HQS Adding") has editable fields.
            _site.Sql("SPICSC_DB_SMP1.mdb", "UPDATE ORDER_List SET Status=0 WHERE ORDER_List_ID=901;")
            ' This opens the page only after Status is set to 0, so the header fields are editable
            ' when the controls are read.
            HqsSite.Invoke(_frm, "btnInpuAssessQty_Click", Nothing, EventArgs.Empty)
            Dim port As TextBox = CType(HqsSite.Ctl(_frm, "txtREQSDelivPort"), TextBox)
            Dim orderNo As TextBox = CType(HqsSite.Ctl(_frm, "txtOrderNo"), TextBox)
            Dim dateTo As MaskedTextBox = CType(HqsSite.Ctl(_frm, "dtptREQSDelvDateTo"), MaskedTextBox)
            port.Text = "YOKOHAMA"
            orderNo.Text = "PO-77"
            dateTo.Text = "2027/01/15"

            ' One Validating handler serves both text boxes, and the sender passed in decides
            ' which ORDER_List column is written: the port text box writes Port, the order number
            ' text box writes ORDER_No.
            HqsSite.Invoke(_frm, "txtREQS_Validating", port, New CancelEventArgs())
            HqsSite.Invoke(_frm, "txtREQS_Validating", orderNo, New CancelEventArgs())
            HqsSite.Invoke(_frm, "dtptREQSDelvDate_Validating", dateTo, New CancelEventArgs())
            ' No handler is invoked for these two. The assertions rely on the Checked setters
            ' raising the controls' own change events, which write Urgent and Dock_Use.
            CType(HqsSite.Ctl(_frm, "optREQSUrgent"), RadioButton).Checked = True
            CType(HqsSite.Ctl(_frm, "chkREQSDockUse"), CheckBox).Checked = True

            Assert.Equal("YOKOHAMA", _site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Port FROM ORDER_List WHERE ORDER_List_ID=901;"))
            Assert.Equal("PO-77", _site.Sql("SPICSC_DB_SMP1.mdb", "SELECT ORDER_No FROM ORDER_List WHERE ORDER_List_ID=901;"))
            ' The date is cast to text and matched with "." as the separator, so the check passes
            ' whether the database writes it with "-" or "/".
            Assert.Matches("^2027.01.15", CStr(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT CAST(Delivered_Date_To AS TEXT) FROM ORDER_List WHERE ORDER_List_ID=901;")))
            Assert.NotEqual(0L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Urgent FROM ORDER_List WHERE ORDER_List_ID=901;")))
            Assert.NotEqual(0L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Dock_Use FROM ORDER_List WHERE ORDER_List_ID=901;")))
        End Sub

        ' 見積依頼：仕入先の選択（見出しの1行目）を ORDER_List に保存
        <Fact>
        Public Sub QuotationSupplierChosenInTheHeaderIsSaved()
            ' The quotation request switches the order tab control to its second page (index 1)
            ' and fills the quotation grid from H9-REQ.
            HqsSite.Invoke(_frm, "btnRqstQuot_Click", Nothing, EventArgs.Empty)
            Dim quot As FarPoint.Win.Spread.SheetView = Sheet("sprORDERQuotation")
            Assert.Equal(1, CType(HqsSite.Ctl(_frm, "tabORDER"), TabControl).SelectedIndex)
            Assert.Equal(3, quot.RowCount)  ' two parts and the total row

            ' A header cell set from code raises no event, so inputORDERPartsListHeader is called
            ' with column 13 and header row 0, as the header's own edit would call it. The value 2
            ' is the supplier's ID.
            quot.ColumnHeader.Cells(0, 13).Value = 2
            HqsSite.Call("mdlOrderTab", "inputORDERPartsListHeader", 13, CShort(0))

            ' The supplier's currency is copied into ORDER_List together with its ID.
            Assert.Equal(2L, CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Supplier_02_id FROM ORDER_List WHERE ORDER_List_ID=901;")))
            Assert.Equal("EUR", _site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Supplier_02_currency FROM ORDER_List WHERE ORDER_List_ID=901;"))
            ' the rate typed in the second header row (dlgRateInput) replaces the supplier's own rate (1.1)
            quot.ColumnHeader.Cells(1, 13).Value = 1.25
            ' Header row 1 of the same column is the rate row, so the same call with row 1 saves
            ' Supplier_02_rate instead.
            HqsSite.Call("mdlOrderTab", "inputORDERPartsListHeader", 13, CShort(1))
            Assert.Equal(1.25, CDbl(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Supplier_02_rate FROM ORDER_List WHERE ORDER_List_ID=901;")))
        End Sub

        ' マスター管理：機器一覧と削除
        <Fact>
        Public Sub MasterEquipmentListIsShownAndARecordDeleted()
            ' The master button fills the equipment grid. The test needs at least one row, and
            ' takes the code in column 0 of the first one.
            HqsSite.Invoke(_frm, "btnUpdateMaster_Click", Nothing, EventArgs.Empty)
            Dim equip As FarPoint.Win.Spread.SheetView = Sheet("sprMasterEquip")
            Dim before As Integer = equip.RowCount
            Assert.True(before > 0)
            Dim code As String = CStr(equip.GetValue(0, 0))

            ' The record is deleted by its equipment code. The grid is then refilled explicitly,
            ' so the row count below reflects the database after the delete.
            HqsSite.Call("mdlMasterTab", "deleteMasterRecord", 0, code)
            HqsSite.Call("mdlMasterTab", "setEquipList")

            Assert.Equal(before - 1, equip.RowCount)
            ' The code read from the grid is put straight into the query; it must match exactly
            ' for the count to be 0.
            Assert.Equal(0L, CLng(_site.Sql("ADMAXC_DB.mdb", "SELECT Count(*) FROM M_EQUIPMENT WHERE SHIP_ID=1 AND EQUIP_CODE='" & code & "';")))
        End Sub

        ' メニュー：入出力履歴
        <Fact>
        Public Sub ImportExportHistoryShowsTheShipsRecords()
            ' Import is -1, the Jet value for true, so this row stands for an import, not an
            ' export.
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO ImpExp_History (COMPANY_ID,SHIP_ID,DEPT_CODE,Import,ImpExp_Date,Requisition_From,Requisition_To,Master_Data) VALUES (1,1,'E',-1,'2026-12-10','2026-11-01','2026-11-30','2026-12-10');")

            ' The history grid is filled directly through the module rather than through the menu.
            HqsSite.Call("mdlShipList", "setImpExpHistory")

            Dim hist As FarPoint.Win.Spread.SheetView = Sheet("sprIMPEXPH")
            Assert.Equal(1, hist.RowCount)
            ' Dates come out as text in year/month/day order with "/" separators, and column 6
            ' shows the import flag as a Boolean.
            Assert.Equal("2026/12/10", hist.GetValue(0, 0))
            Assert.Equal("2026/11/01", hist.GetValue(0, 2))
            Assert.True(CBool(hist.GetValue(0, 6)))
        End Sub

        ' 所掌区分（甲板部・機関部）の切替
        <Fact>
        Public Sub DepartmentChangeIsKeptInTheIni()
            ' Checking the deck option raises its change event, which sets INIT_DEPT to 0 in the
            ' application info and writes the same value to the INI file.
            CType(HqsSite.Ctl(_frm, "optDeptDECK"), RadioButton).Checked = True

            Assert.Equal(0, CInt(HqsSite.AppInfo("INIT_DEPT")))
            Assert.Equal("0", HqsSite.Call("mdlCommon", "GetINIValue", "SYSTEM", "INIT_DEPT", ""))
        End Sub

        ' 部品リストの確認・参照
        <Fact>
        Public Sub ReviewPartsShowsTheShipsPartsOfTheDepartment()
            ' The review button switches the main tab control to the parts page.
            HqsSite.Invoke(_frm, "btnReviewParts_Click", Nothing, EventArgs.Empty)

            Assert.Equal("tabParts", CType(HqsSite.Ctl(_frm, "tabMain"), TabControl).SelectedTab.Name)
            ' The expected count is read from the same database the grid is filled from: ship 1
            ' and department E, which is the engine department the site starts on.
            Dim expected As Long = CLng(_site.Sql("SPICSC_DB_SMP1.mdb", "SELECT Count(*) FROM PARTS_Master WHERE SHIP_ID=1 AND DEPT_CODE='E';"))
            Assert.Equal(expected, CLng(Sheet("sprParts").RowCount))
        End Sub

        ' 納入リスト・年次報告書の確認：タブが開き、船名が出る
        <Fact>
        Public Sub ReviewDeliveryAndAnnualReportOpenTheirTabsForTheShip()
            ' Each review button selects its own tab, and that tab's label names the current ship,
            ' SAMPLE MARU for SMP1.
            HqsSite.Invoke(_frm, "btnReviewDELIV_Click", Nothing, EventArgs.Empty)
            Assert.Equal("tabDELIV", CType(HqsSite.Ctl(_frm, "tabMain"), TabControl).SelectedTab.Name)
            Assert.Contains("SAMPLE MARU", CType(HqsSite.Ctl(_frm, "lblDELIVSHIP"), Label).Text)

            HqsSite.Invoke(_frm, "btnReviewARPT_Click", Nothing, EventArgs.Empty)
            Assert.Equal("tabARPT", CType(HqsSite.Ctl(_frm, "tabMain"), TabControl).SelectedTab.Name)
            Assert.Contains("SAMPLE MARU", CType(HqsSite.Ctl(_frm, "lblARPTSHIP"), Label).Text)
        End Sub

    End Class

End Namespace
