Imports System.IO
Imports Xunit

Namespace HQS

    ''' <summary>
    ''' The office jobs of the head office window that open a dialog (ship add/modify/delete, also on MariaDB, password,
    ''' options, fee header, CSV output, order Excel export/import, backup/restore from both main windows),
    ''' each through the window's
    ''' own handler: while it runs, a timer fills the dialog and presses its own button, and answers the
    ''' message boxes (Yes/OK) as tests/VB/BackupLib/Dialogs.vb does. Effects are read back from the
    ''' site's database copy. The quotation price and the order page's ticks are typed and clicked
    ''' through the grid's own key and mouse handling.
    ''' </summary>
    Public Class OfficeJobsTests
        Implements IDisposable

        ''' <summary>
        ''' A new instance, and so a new site, is built for each test. Unlike HqsTests, no
        ''' requisition is inserted here; the tests that need H9-REQ add it through
        ''' QuotationWithSupplier2.
        ''' </summary>
        Private ReadOnly _site As New HqsSite()
        Private ReadOnly _frm As Form

        ''' <summary>
        ''' Showing the window and pumping its messages lets its load work finish before a handler
        ''' is driven.
        ''' </summary>
        Public Sub New()
            _frm = HqsSite.Window()
            _frm.Show()
            Application.DoEvents()
        End Sub

        ''' <summary>
        ''' The form is disposed before Restore, so the window releases the site's databases first.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _frm.Dispose()
            _site.Restore()
        End Sub

        ''' <summary>
        ''' Runs a handler of the window; the first modal form of type <paramref name="dialog"/> is handed to
        ''' <paramref name="fill"/> (which presses its button), every other modal form is answered Yes/OK
        ''' (or closed). Returns what was seen, in order: the dialog's type, each box's type and text.
        ''' </summary>
        Private Function Driving(ByVal handler As String, ByVal dialog As String, ByVal fill As Action(Of Form)) As List(Of String)
            ' Invokes the named handler as a click would, with no sender and empty event
            ' arguments.
            Return Driving(Sub() HqsSite.Invoke(_frm, handler, Nothing, EventArgs.Empty), dialog, fill)
        End Function

        ''' <summary>
        ''' The handler is run on the UI thread and blocks inside each modal loop it opens. The
        ''' WinForms timer keeps ticking inside those nested loops, so it can answer each dialog and
        ''' box as it appears. For example, when a ship is deleted, the first tick hands
        ''' frmShipDelete to fill, and a later tick finds the confirmation box and clicks Yes.
        ''' </summary>
        Private Function Driving(ByVal run As Action, ByVal dialog As String, ByVal fill As Action(Of Form)) As List(Of String)
            Dim seen As New List(Of String)
            ' HashSet.Add returns False for a form already handled, so each modal form is dealt
            ' with on one tick only, even though it stays open across later ticks.
            Dim answered As New HashSet(Of Form)
            Dim timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       ' The open forms are copied to a list first, because
                                       ' clicking a button or closing a form inside the loop
                                       ' changes Application.OpenForms.
                                       For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           ' Forms that are not modal, or belong to another
                                           ' thread, are never touched, so the main window itself
                                           ' is skipped.
                                           If Not frm.Modal OrElse frm.InvokeRequired OrElse Not answered.Add(frm) Then Continue For
                                           ' The dialog is matched by type name only, so a name
                                           ' that no form type has, such as "-", sends every modal
                                           ' form to the message box branch.
                                           If frm.GetType().Name = dialog Then
                                               seen.Add(dialog)
                                               ' after this tick: a box the dialog shows needs the next ticks
                                               Dim d As Form = frm
                                               frm.BeginInvoke(New MethodInvoker(Sub()
                                                                                     Try
                                                                                         ' An exception from fill, including a failed Assert,
                                                                                         ' is caught and recorded in seen, and the dialog is
                                                                                         ' closed so that its modal loop ends. The test then
                                                                                         ' fails on its check of seen instead of hanging.
                                                                                         fill(d)
                                                                                     Catch ex As Exception
                                                                                         seen.Add(ex.ToString())
                                                                                         d.Close()
                                                                                     End Try
                                                                                 End Sub))
                                           ElseIf TypeOf frm Is Global.SPICS.dlgImportExportOrder Then
                                               ' the supplier Excel's Auto/Manual choice: Manual, today's file path
                                               CType(frm, Global.SPICS.dlgImportExportOrder).radioManualImpExp.Checked = True
                                               CType(frm, Global.SPICS.dlgImportExportOrder).OK_Button.PerformClick()
                                           Else
                                               ' a message box: its type and text
                                               seen.Add(frm.GetType().Name & ": " & String.Join(" ", ControlsOf(frm).OfType(Of Label).Select(Function(l) l.Text)))
                                               ' A box without a Yes or OK button is closed
                                               ' instead, so a box offering only No or Cancel ends
                                               ' by closing.
                                               Dim yes As Button = ControlsOf(frm).OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Yes" OrElse b.Text = "OK")
                                               If yes IsNot Nothing Then yes.PerformClick() Else frm.Close()
                                           End If
                                       Next
                                   End Sub
            ' The timer starts before the handler runs, since the handler does not return until
            ' every modal form it opens is closed. Finally disposes the timer even when the
            ' handler throws.
            timer.Start()
            Try
                run()
            Finally
                timer.Dispose()
            End Try
            Return seen
        End Function

        ''' <summary>
        ''' Depth-first: each control comes before its own children, at any depth.
        ''' </summary>
        Private Shared Function ControlsOf(ByVal parent As Control) As IEnumerable(Of Control)
            Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(ControlsOf(c)))
        End Function

        ''' <summary>
        ''' Searches all nested controls. Indexing the first match throws when the name is missing,
        ''' so a wrong control name fails the test at once.
        ''' </summary>
        Private Shared Function Find(ByVal frm As Form, ByVal name As String) As Control
            Return frm.Controls.Find(name, True)(0)
        End Function

        Private Function Scalar(ByVal db As String, ByVal sql As String) As Object
            Return _site.Sql(db, sql)
        End Function

        ' 船舶の追加（MariaDB と Jet）：名前が空なら保存しない。保存した船は一覧にコード・船名・就航日で出る（Jet は船のデータベースも作る）
        <Theory>
        <InlineData(1)>
        <InlineData(0)>
        Public Sub ShipAppendSavesTheShipAndListsIt(ByVal dbType As Integer)
            ' InlineData 1 switches the site to MariaDB before the window is driven, and 0 keeps
            ' the Jet databases.
            If dbType = 1 Then _site.OnMariaDb()
            Dim seen As List(Of String) = Driving("btnShipAppend_Click", "frmShipEdit",
                Sub(d)
                    ' The first Save has a code but no name. The dialog must still be visible
                    ' afterwards, since the save is refused and the dialog is not closed.
                    Find(d, "txtCode").Text = "NWS"
                    CType(Find(d, "btnSave"), Button).PerformClick()
                    Assert.True(d.Visible)  ' no name: refused
                    Find(d, "txtName").Text = "NEW STAR"
                    CType(Find(d, "dtpDeliv"), DateTimePicker).Value = New Date(2024, 5, 1)
                    CType(Find(d, "btnSave"), Button).PerformClick()
                End Sub)

            ' Exactly one entry: the edit dialog. No message box appeared on either Save.
            Assert.Equal({"frmShipEdit"}, seen)
            Dim ships As FarPoint.Win.Spread.SheetView = ShipList()
            ' Single throws if no row, or more than one row, holds the code NWS, so a duplicate
            ' listing also fails.
            Dim row As Integer = Enumerable.Range(0, ships.RowCount).Single(Function(r) CStr(ships.GetValue(r, 2)) = "NWS")
            Assert.Equal({"NEW STAR", "2024/05/01"}, {CStr(ships.GetValue(row, 1)), CStr(ships.GetValue(row, 3))})
            ' The new ship's own database file must exist for Jet, and must not exist for MariaDB.
            Assert.Equal(dbType = 0, File.Exists(_site.Db & "SPICSC_DB_NWS.mdb"))
        End Sub

        ' 船舶の修正（MariaDB と Jet）：選択中の船を就航日とともに開き、船名を保存する
        <Theory>
        <InlineData(1)>
        <InlineData(0)>
        Public Sub ShipModifySavesTheNameOfTheSelectedShip(ByVal dbType As Integer)
            If dbType = 1 Then _site.OnMariaDb()
            Dim ships As FarPoint.Win.Spread.SheetView = ShipList()
            ' The modify handler opens the active row. The row holding SMP1 is made active,
            ' whatever the grid's order.
            ships.ActiveRowIndex = If(CStr(ships.GetValue(0, 2)) = "SMP1", 0, 1)

            Dim seen As List(Of String) = Driving("btnShipModify_Click", "frmShipEdit",
                Sub(d)
                    ' The dialog opens loaded with the code and the delivered date of the selected
                    ' ship.
                    Assert.Equal({"SMP1", "2015/04/01"}, {Find(d, "txtCode").Text, CType(Find(d, "dtpDeliv"), DateTimePicker).Value.ToString("yyyy/MM/dd")})
                    Find(d, "txtName").Text = "SAMPLE MARU II"
                    CType(Find(d, "btnSave"), Button).PerformClick()
                End Sub)

            Assert.Equal({"frmShipEdit"}, seen)
            ' Only the name is changed. The row is found again by company and code, so a rename
            ' that moved the code would read nothing.
            Assert.Equal("SAMPLE MARU II", Scalar("ADMAXC_DB.mdb", "SELECT SHIP_NAME FROM M_SHIP WHERE COMPANY_ID=" & _site.Company & " AND SHIP_CODE='SMP1';"))
        End Sub

        ' 船舶の削除（MariaDB と Jet）：コードを入れて確認（はい）で M_SHIP・M_SHIP2 と一覧から消える
        <Theory>
        <InlineData(1)>
        <InlineData(0)>
        Public Sub ShipDeleteRemovesTheShipAfterTheConfirmation(ByVal dbType As Integer)
            If dbType = 1 Then _site.OnMariaDb()
            ' A matching M_SHIP2 row is added, so the delete must clear both tables for the loop
            ' below to pass.
            Scalar("ADMAXC_DB.mdb", "INSERT INTO M_SHIP2 (COMPANY_ID, SHIP_CODE, SHIP_CODE2, SHIP_NO) VALUES (" & _site.Company & ", 'SMP2', 'TS-2', '2');")
            Dim seen As List(Of String) = Driving("btnShipDelete_Click", "frmShipDelete",
                Sub(d)
                    Find(d, "txtCode").Text = "SMP2"
                    CType(Find(d, "btnDelete"), Button).PerformClick()
                End Sub)

            ' Two entries: the delete dialog and one confirmation box, which Driving answered with
            ' Yes.
            Assert.Equal(2, seen.Count)
            Assert.Contains("Are you sure to delete", seen(1))  ' the confirmation
            For Each table As String In {"M_SHIP", "M_SHIP2"}
                Assert.Equal(0L, CLng(Scalar("ADMAXC_DB.mdb", "SELECT Count(*) FROM " & table & " WHERE COMPANY_ID=" & _site.Company & " AND SHIP_CODE='SMP2';")))
            Next
            Dim ships As FarPoint.Win.Spread.SheetView = ShipList()
            ' The grid is refreshed with only SMP1 left.
            Assert.Equal({"SMP1"}, Enumerable.Range(0, ships.RowCount).Select(Function(r) CStr(ships.GetValue(r, 2))))
        End Sub

        Private Function ShipList() As FarPoint.Win.Spread.SheetView
            Return CType(HqsSite.Ctl(_frm, "sprSHIP"), FarPoint.Win.Spread.FpSpread).Sheets(0)
        End Function

        ' パスワード変更：修正・保存で M_PERSON に書く
        <Fact>
        Public Sub PasswordChangedInThePasswordListIsSaved()
            ' Modify puts the password grid into editing. The row whose column 3 holds 1 gets the
            ' new password in column 0, and Save then Close end the dialog.
            Dim seen As List(Of String) = Driving("btnPASSWD_Click", "dlgPassword",
                Sub(d)
                    CType(Find(d, "btnModify"), Button).PerformClick()
                    Dim spr As FarPoint.Win.Spread.FpSpread = CType(Find(d, "sprPasswd"), FarPoint.Win.Spread.FpSpread)
                    spr.StopCellEditing()  ' the edit that Modify starts, left as the user leaves the cell
                    Dim users As FarPoint.Win.Spread.SheetView = spr.Sheets(0)
                    For r As Integer = 0 To users.RowCount - 1
                        If CInt(users.GetValue(r, 3)) = 1 Then users.SetValue(r, 0, "admin2")
                    Next
                    CType(Find(d, "btnSave"), Button).PerformClick()
                    CType(Find(d, "btnClose"), Button).PerformClick()
                End Sub)

            Assert.Equal({"dlgPassword"}, seen)
            ' User 2's password keeps its value, so only the edited row is written.
            Assert.Equal("admin2", Scalar("ADMAXC_DB.mdb", "SELECT USER_PASSWORD FROM M_PERSON WHERE USER_ID=1;"))
            Assert.Equal("approve", Scalar("ADMAXC_DB.mdb", "SELECT USER_PASSWORD FROM M_PERSON WHERE USER_ID=2;"))
        End Sub

        ' オプション：日付書式を SPICSC.ini に保存
        <Fact>
        Public Sub OptionsSaveTheDateFormatToTheIni()
            Dim seen As List(Of String) = Driving("btnCTRL_Click", "dlgOption",
                Sub(d)
                    CType(Find(d, "optDF1"), RadioButton).Checked = True
                    CType(Find(d, "btnOK"), Button).PerformClick()
                End Sub)

            ' Only the first entry is checked. A box after OK, if one appears, is answered by
            ' Driving but not asserted.
            Assert.Equal("dlgOption", seen(0))
            Assert.Equal("DD/MM/YYYY", HqsSite.Call("mdlCommon", "GetINIValue", "CONTROL", "DATEFORMAT", ""))
        End Sub

        ' 見積の見出し3行目（送料、OPTION_FLAG8=1）：dlgFeeInput の金額を ORDER_List に保存
        <Fact>
        Public Sub ShippingFeeTypedInTheQuotationHeaderIsSaved()
            ' With OPTION_FLAG8 set to 1, the third header row of the quotation takes a shipping
            ' fee.
            _site.Sql("ADMAXC_DB.mdb", "UPDATE M_OPTION SET OPTION_FLAG8=1 WHERE COMPANY_ID=1;")
            Dim spr As FarPoint.Win.Spread.FpSpread = QuotationWithSupplier2()

            ' The click is on header row 2 of column 13 (the columnHeader flag is True), which is
            ' supplier 2's column set up by QuotationWithSupplier2.
            Dim seen As List(Of String) = Driving(
                Sub() HqsSite.Invoke(_frm, "sprORDERQuotation_CellClick", spr, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 2, 13, 0, 0, MouseButtons.Left, True, False)),
                "dlgFeeInput",
                Sub(d)
                    ' The fee is entered through the NumericUpDown's Value, then OK saves it to
                    ' Supplier_02_Fee.
                    CType(Find(d, "numtxtFee"), NumericUpDown).Value = 1500
                    CType(Find(d, "btnOK"), Button).PerformClick()
                End Sub)

            Assert.Equal({"dlgFeeInput"}, seen)
            Assert.Equal(1500.0, CDbl(Scalar("SPICSC_DB_SMP1.mdb", "SELECT Supplier_02_Fee FROM ORDER_List WHERE ORDER_List_ID=901;")))
        End Sub

        ' CSV 出力：選んでいる船の部品マスターを保存先の CSV に書く
        <Fact>
        Public Sub CsvOutputWritesTheShipsPartsToTheChosenFile()
            ' The file is written under the site's root, so Restore's cleanup area holds it.
            Dim csv As String = Path.Combine(_site.Root, "parts.csv")
            ' Mono's save dialog (DialogForm): the file name box holds the name the code proposes
            Dim seen As List(Of String) = Driving("btnCSVOut_Click", "DialogForm",
                Sub(d)
                    ' The combo is found by its proposed name, built from the ship name, and is
                    ' overwritten with the full target path.
                    Dim name As ComboBox = ControlsOf(d).OfType(Of ComboBox).First(Function(c) c.Text.StartsWith("SPICS Master SAMPLE MARU_"))
                    name.Text = csv
                    ControlsOf(d).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                End Sub)

            Assert.Equal(2, seen.Count)  ' the save dialog and "Data export has been completed."
            Dim lines As String() = File.ReadAllLines(csv)
            ' The first line is the header row, and every further line is one part of ship 1 in
            ' department E.
            Assert.Equal("商品コード,商品名,単位", lines(0))
            Assert.Equal(CLng(Scalar("SPICSC_DB_SMP1.mdb", "SELECT Count(*) FROM PARTS_Master WHERE SHIP_ID=1 AND DEPT_CODE='E';")), CLng(lines.Length - 1))
        End Sub

        ' 発注の Excel 書出（OPTION_FLAG5=1：RS）：見積ページで印を付けた仕入先の Excel を保存先に書く
        <Fact>
        Public Sub OrderExcelExportWritesTheFlaggedSuppliersWorkbook()
            ' Flags supplier 2 for export with OPTION_FLAG5 set to 1, then saves through the Save
            ' dialog under the name order.xls.
            FlaggedQuotationForSupplier2()
            Dim seen As List(Of String) = ExportOrderToFile()

            ' Two entries: the Save dialog, then the completion box.
            Assert.Equal("DialogForm", seen(0))
            Assert.Equal("Form: Data export has been completed.", seen(1))
            ' the supplier's layout (RequisLib) writes one workbook a page: order-1.xls
            Assert.True(New FileInfo(Path.Combine(_site.Root, "order-1.xls")).Length > 0)
        End Sub

        ' 発注の Excel 書出（OPTION_FLAG5=0：TS、送料あり OPTION_FLAG8=1）：仕入先の Excel を保存先に書く
        <Fact>
        Public Sub OrderExcelExportOfTheTsModuleWithFeesWritesTheWorkbook()
            ' OPTION_FLAG5 is set back to 0 after the flagging helper set it to 1, so the TS path
            ' runs, with fees on. The save dialog then proposes a name starting "H9-REQ-" instead
            ' of the default prefix.
            FlaggedQuotationForSupplier2()
            _site.Sql("ADMAXC_DB.mdb", "UPDATE M_OPTION SET OPTION_FLAG5=0, OPTION_FLAG8=1 WHERE COMPANY_ID=1;")
            Dim seen As List(Of String) = ExportOrderToFile("H9-REQ-")

            Assert.Equal({"DialogForm", "Form: Data export has been completed."}, seen)
            Assert.True(File.Exists(Path.Combine(_site.Root, "order-1.xls")))
        End Sub

        ' Excel File → Export（手動）：保存ダイアログで order.xls を選んで保存する
        Private Function ExportOrderToFile(Optional ByVal proposed As String = "SMP1_H9-REQ_") As List(Of String)
            ' The same target name is used every time. The file actually written may carry a page
            ' suffix, as the tests that read order-1.xls show.
            Dim xls As String = Path.Combine(_site.Root, "order.xls")
            ' The proposed file name must start with the given prefix, or First throws and the
            ' failure is recorded in seen.
            Return Driving("btnExportXls_Click", "DialogForm",
                Sub(d)
                    ControlsOf(d).OfType(Of ComboBox).First(Function(c) c.Text.StartsWith(proposed)).Text = xls
                    ControlsOf(d).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                End Sub)
        End Function

        ' 発注の Excel 取込（OPTION_FLAG5=1）：仕入先から戻った Excel（ここでは書き出したもの）を読む
        <Fact>
        Public Sub OrderExcelImportReadsTheSuppliersWorkbookBack()
            ' The import reads back the workbook the export test writes, so a failure there fails
            ' this test too.
            OrderExcelExportWritesTheFlaggedSuppliersWorkbook()
            Dim xls As String = Path.Combine(_site.Root, "order-1.xls")

            Dim seen As List(Of String) = Driving("btnImportXls_Click", "DialogForm",
                Sub(d)
                    ' The file name box is the editable combo placed directly on the dialog. It is
                    ' picked by style here rather than by a proposed name.
                    ControlsOf(d).OfType(Of ComboBox).First(Function(c) c.Parent Is d AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = xls
                    ControlsOf(d).OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                End Sub)

            Assert.Equal("DialogForm", seen(0))
            ' Only the start of the completion text is compared.
            Assert.StartsWith("Form: Data import has been c", seen(1))
            ' the order of the workbook is marked as quoted by the supplier
            Assert.Equal(31L, CLng(Scalar("SPICSC_DB_SMP1.mdb", "SELECT ORDER_STATUS FROM ORDER_List WHERE ORDER_List_ID=901;")))
        End Sub

        ' 発注の自動書出（Auto を選ぶ）：業者のメールテンプレートの文面と注文の Excel が交換ストアに入る
        <Fact>
        Public Sub OrderAutoExportPutsTheSuppliersMailAndWorkbookInTheExchangeStore()
            ' Template 7 is stored in the exchange store and linked to supplier SUP002. The IDE
            ' template named below writes a single workbook.
            Dim dao As ExchangeDataAccessLib.ExchangeDataAccessor = MailStore()
            dao.UpdateOrderMailTemplate(New ExchangeDataAccessLib.OrderMailTemplate With {.ID = 7, .COMPANY_CODE = "SMPL", .TEMPLATE_NAME = "Quotation",
                .BODY = "Please quote.", .TO_ADDRESS = New List(Of String) From {"order@supplier2.invalid"}, .CC_ADDRESS = New List(Of String)})
            _site.Sql("ADMAXC_DB.mdb", "UPDATE SUPPLIER_Master SET MAIL_TEMPLATE_ID=7 WHERE SUPPLIER_CODE='SUP002';")
            ' the office's IDE layout writes the one workbook it is named (the standard layout writes name-1.xls ...)
            FlaggedQuotationForSupplier2("ExportTemplate10.xls")

            ' OK is pressed without touching the choice. This differs from the answer Driving
            ' gives this dialog when another dialog is named, where Manual is checked first.
            Dim seen As List(Of String) = Driving("btnExportXls_Click", "dlgImportExportOrder",
                Sub(d) CType(d, Global.SPICS.dlgImportExportOrder).OK_Button.PerformClick())

            ' seen(0) is the dialog itself, so the completion box comes second.
            Assert.Equal("Form: Data export has been completed.", seen(1))
            ' The sent entry is looked up by company, ship, department and requisition, as a
            ' quotation travelling toward the supplier.
            Dim sent As ExchangeDataAccessLib.OrderExchangeData = dao.GetDataFromSuppliers("SMPL", "SMP1", "E", "H9-REQ",
                ExchangeDataAccessLib.OrderType.Quotation, ExchangeDataAccessLib.DataDirection.ToSupplier)
            Assert.Equal("Please quote.", sent.MESSAGE_BODY)
            Assert.Equal({"order@supplier2.invalid"}, sent.TO_ADDRESS)
            ' FILE_PATH is joined to the store's folder, so it is stored relative to that folder.
            Assert.True(File.Exists(Path.Combine(_site.Store, sent.FILE_PATH)))
        End Sub

        ' 発注の自動取込（Auto を選ぶ）：交換ストアに届いた仕入先の返信の単価が見積に入り、返信は取込済みになる
        <Fact>
        Public Sub OrderAutoImportTakesTheSuppliersReplyFromTheExchangeStore()
            ' Runs the auto export first, so the store already holds the sent workbook this reply
            ' is built from.
            OrderAutoExportPutsTheSuppliersMailAndWorkbookInTheExchangeStore()
            Dim dao As ExchangeDataAccessLib.ExchangeDataAccessor = MailStore()
            Dim sent As ExchangeDataAccessLib.OrderExchangeData = dao.GetDataFromSuppliers("SMPL", "SMP1", "E", "H9-REQ",
                ExchangeDataAccessLib.OrderType.Quotation, ExchangeDataAccessLib.DataDirection.ToSupplier)
            ' the supplier's reply: the sent workbook with its unit price filled in (the IDE form's first item, row 24 column I)
            Dim book As New FarPoint.Win.Spread.FpSpread
            ' The sent workbook is opened, its first item's unit price is filled in, and it is
            ' saved as a separate reply file under the root.
            book.OpenExcel(Path.Combine(_site.Store, sent.FILE_PATH))
            book.Sheets(0).SetValue(23, 8, 123.5)
            book.SaveExcel(Path.Combine(_site.Root, "reply.xls"))
            ' registered as the mail service does when the supplier's mail arrives
            Dim reply As New ExchangeDataAccessLib.OrderExchangeData With {.COMPANY_CODE = "SMPL", .SHIP_CODE = "SMP1", .DEPT_CODE = "E",
                .REQUISITION_NO = "H9-REQ", .ORDER_ID = sent.ORDER_ID, .ORDER_TYPE = ExchangeDataAccessLib.OrderType.Quotation,
                .DIRECTION = ExchangeDataAccessLib.DataDirection.FromSupplier, .FILE_PATH = Path.Combine(_site.Root, "reply.xls")}
            ' After registration, reply.ID is used to read the stored status back once the import
            ' has run.
            Assert.True(dao.RegistOrderExchangeData(reply))

            Dim seen As List(Of String) = Driving("btnImportXls_Click", "dlgImportExportOrder",
                Sub(d) CType(d, Global.SPICS.dlgImportExportOrder).OK_Button.PerformClick())

            Assert.StartsWith("Form: Data import has been c", seen(1))
            ' The price lands in supplier 2's price column for part row 9011.
            Assert.Equal(123.5, CDbl(Scalar("SPICSC_DB_SMP1.mdb", "SELECT Unit_Price_02 FROM ORDER_History WHERE ORDER_History_ID=9011;")))
            Assert.Equal(ExchangeDataAccessLib.DataStatus.Imported, dao.GetOrderData(reply.ID).STATUS)
        End Sub

        ''' <summary>The office's exchange store (the site's [DB] SENDRECV).</summary>
        Private Function MailStore() As ExchangeDataAccessLib.ExchangeDataAccessor
            ' The accessor is initialised on the site's store folder, so every test reads and
            ' writes the same exchange data as the window.
            Dim dao As New ExchangeDataAccessLib.ExchangeDataAccessor
            dao.Initialize(_site.Store)
            Return dao
        End Function

        ' 見積ページの仕入先2に印（見出し "1" が書き出す仕入先、"2" はほか）と部品のチェック
        Private Sub FlaggedQuotationForSupplier2(Optional ByVal template As String = "ExportTemplate1.xls")
            ' The template name is written into OPTION_STR1 with OPTION_FLAG5 set to 1.
            _site.Sql("ADMAXC_DB.mdb", "UPDATE M_OPTION SET OPTION_FLAG5=1, OPTION_STR1='" & template & "' WHERE COMPANY_ID=1;")
            Dim spr As FarPoint.Win.Spread.FpSpread = QuotationWithSupplier2()
            ' In the header, "1" marks the supplier to be exported and "2" marks the others:
            ' column 12 is supplier 2's slot and column 10 the other slot.
            spr.Sheets(0).ColumnHeader.Cells(0, 10).Text = "2"
            spr.Sheets(0).ColumnHeader.Cells(0, 12).Text = "1"
            spr.Sheets(0).SetValue(0, 12, True)
            ' the tick as the grid's Change saves it (a value set from code raises no Change)
            _site.Sql("SPICSC_DB_SMP1.mdb", "UPDATE ORDER_History SET cbox_02=-1 WHERE ORDER_History_ID=9011;")
        End Sub

        ' 見積ページ：要求 H9-REQ（部品1点）と見出しの仕入先2
        Private Function QuotationWithSupplier2() As FarPoint.Win.Spread.FpSpread
            ' The same requisition as HqsTests, but with only the Piston Ring Set row (9011), so
            ' row 0 of every page is that part.
            _site.Sql("SPICSC_DB_SMP1.mdb",
                "INSERT INTO ORDER_List (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,Requisition_No,Made_On,Made_By,Status,ORDER_STATUS,Asses,Port,Urgent,Dock_Use,Delivered_Date_From,Delivered_Date_To) " &
                "VALUES (1,1,'E',901,'H9-REQ','2026-12-01','ship',-1,11,0,'KOBE',0,0,'2026-12-20','2026-12-24');" &
                "INSERT INTO ORDER_History (COMPANY_ID,SHIP_ID,DEPT_CODE,ORDER_List_ID,ORDER_History_ID,Equip_Code,Equip_Name,Parts_Master_ID,Parts_Code,Parts_Name,Unit,STD,ONHND,ONODR,REQD,ORDR,Asses) VALUES " &
                "(1,1,'E',901,9011,'ME000001','MAIN ENGINE',2,2,'Piston Ring Set','SET',2,1,0,1,1,0);")
            HqsSite.Invoke(_frm, "btnRqstQuot_Click", Nothing, EventArgs.Empty)
            Dim spr As FarPoint.Win.Spread.FpSpread = CType(HqsSite.Ctl(_frm, "sprORDERQuotation"), FarPoint.Win.Spread.FpSpread)
            ' Sets the header supplier ID to 2 and saves it. setORDERParts is then called, so the
            ' page is refilled with supplier 2 in place.
            spr.Sheets(0).ColumnHeader.Cells(0, 13).Value = 2
            HqsSite.Call("mdlOrderTab", "inputORDERPartsListHeader", 13, CShort(0))
            HqsSite.Call("mdlOrderTab", "setORDERParts")
            Return spr
        End Function

        ' 見積の単価：小数点を打った 20.5 がそのまま入る（為替レート 1.1 で割って保存）
        <Fact>
        Public Sub QuotationPriceTypedWithADecimalPointIsKept()
            Dim spr As FarPoint.Win.Spread.FpSpread = QuotationWithSupplier2()
            ' Column 13 of row 0 is supplier 2's price cell.
            spr.Sheets(0).SetActiveCell(0, 13)
            spr.StartCellEditing(Nothing, False)
            Dim editor As Control = spr.EditingControl
            For Each ch As Char In "20.5"
                Dim m As Message = Message.Create(editor.Handle, &H102, New IntPtr(AscW(ch)), IntPtr.Zero)  ' WM_CHAR
                ' TextBox's protected WndProc is invoked on the editor by reflection, so each
                ' character goes through the control's own key handling instead of a Text
                ' assignment. The editor must derive from TextBox.
                GetType(TextBox).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(editor, {m})
            Next
            ' Ending the edit is what commits the typed value to the cell and the database.
            spr.StopCellEditing()

            ' 20.5 divided by the rate 1.1 is about 18.636364, and the comparison is made to 6
            ' decimal places.
            Assert.Equal(20.5 / 1.1, CDbl(Scalar("SPICSC_DB_SMP1.mdb", "SELECT Unit_Price_02 FROM ORDER_History WHERE ORDER_History_ID=9011;")), 6)
        End Sub

        ' 査定数：数でない値は前のメッセージを付けない警告だけで断り、元の値に戻す
        <Fact>
        Public Sub AssessedQuantityThatIsNotANumberIsRefusedWithItsOwnWarning()
            ' Inserts H9-REQ only; the quotation page it opens is not used here.
            QuotationWithSupplier2()
            HqsSite.Invoke(_frm, "btnInpuAssessQty_Click", Nothing, EventArgs.Empty)
            Dim assess As FarPoint.Win.Spread.FpSpread = CType(HqsSite.Ctl(_frm, "sprORDERAssess"), FarPoint.Win.Spread.FpSpread)
            ' glbMSG is preset to an earlier message. The single box seen below must show only the
            ' warning, with nothing of that message added.
            HqsSite.SetGlobal("glbMSG", "Data import has been completed.")
            assess.Sheets(0).SetValue(0, 16, "")

            ' No form type is named "-", so fill is never called and every modal form is handled
            ' as a box.
            Dim seen As List(Of String) = Driving(Sub() HqsSite.Invoke(_frm, "sprORDERAssess_Change", assess, New FarPoint.Win.Spread.ChangeEventArgs(Nothing, 0, 16)), "-", Nothing)

            Assert.Equal({"Form: Input integer or 0. (larger than or equal to 0)"}, seen)
            ' The cell is put back to the stored assessed quantity, which is 0 for this row.
            Assert.Equal(0L, CLng(assess.Sheets(0).GetValue(0, 16)))
        End Sub

        ' 注文ページ（査定済）：仕入先のチェックをクリックで付けると発注先と単価が入り、Excel 書出で発注済（40）
        <Fact>
        Public Sub OrderPageTickedByAClickIsExportedAsOrdered()
            QuotationWithSupplier2()
            ' The requisition is made assessed, and row 9011 gets a supplier 2 price of 20 with
            ' its tick.
            _site.Sql("SPICSC_DB_SMP1.mdb", "UPDATE ORDER_List SET Asses=-1, ORDER_STATUS=30 WHERE ORDER_List_ID=901;" &
                "UPDATE ORDER_History SET Unit_Price_02=20, cbox_02=-1 WHERE ORDER_History_ID=9011;")
            HqsSite.Invoke(_frm, "btnMakeOrderSheet_Click", Nothing, EventArgs.Empty)
            Dim spr As FarPoint.Win.Spread.FpSpread = CType(HqsSite.Ctl(_frm, "sprORDEROrder"), FarPoint.Win.Spread.FpSpread)
            ' the supplier's mark in the header: "1" the one exported, "2" the others
            spr.Sheets(0).ColumnHeader.Cells(0, 10).Text = "2"
            spr.Sheets(0).ColumnHeader.Cells(0, 12).Text = "1"

            ' ClickCell goes through the grid's own mouse handling, so the tick raises the grid's
            ' events as a user's click would.
            HqsSite.ClickCell(spr, 0, 12)

            Assert.True(CBool(spr.Sheets(0).GetValue(0, 12)))
            Assert.Equal(2L, CLng(Scalar("SPICSC_DB_SMP1.mdb", "SELECT ORDER_Supplier_No FROM ORDER_History WHERE ORDER_History_ID=9011;")))
            ' The ordered unit price is the stored 20 times supplier 2's rate of 1.1, which gives
            ' 22.
            Assert.Equal(22.0, CDbl(Scalar("SPICSC_DB_SMP1.mdb", "SELECT Unit_Price FROM ORDER_History WHERE ORDER_History_ID=9011;")), 6)
            Dim seen As List(Of String) = ExportOrderToFile()
            Assert.Equal("Form: Data export has been completed.", seen(1))
            ' After the export, the requisition's ORDER_STATUS is 40.
            Assert.Equal(40L, CLng(Scalar("SPICSC_DB_SMP1.mdb", "SELECT ORDER_STATUS FROM ORDER_List WHERE ORDER_List_ID=901;")))
        End Sub

        ' 注文ページ：仕入先のない枠（見出しの仕入先 0）のチェックは何も保存しない
        <Fact>
        Public Sub OrderPageTickInASlotWithoutSupplierSavesNothing()
            QuotationWithSupplier2()
            _site.Sql("SPICSC_DB_SMP1.mdb", "UPDATE ORDER_List SET Asses=-1, ORDER_STATUS=30 WHERE ORDER_List_ID=901;")
            HqsSite.Invoke(_frm, "btnMakeOrderSheet_Click", Nothing, EventArgs.Empty)
            Dim spr As FarPoint.Win.Spread.FpSpread = CType(HqsSite.Ctl(_frm, "sprORDEROrder"), FarPoint.Win.Spread.FpSpread)

            ' Column 10 is the slot with no supplier set in the header.
            HqsSite.ClickCell(spr, 0, 10)

            ' IFNULL turns a never-written supplier number into 0, so both an empty value and a 0
            ' pass.
            Assert.Equal(0L, CLng(Scalar("SPICSC_DB_SMP1.mdb", "SELECT IFNULL(ORDER_Supplier_No,0) FROM ORDER_History WHERE ORDER_History_ID=9011;")))
        End Sub

        ' バックアップ・復元（本社）：BackupLib の画面が本社画面の上に開く
        <Fact>
        Public Sub BackupRestoreOpensTheBackupDialogOverTheOfficeWindow()
            Dim owner As Form = Nothing
            ' The dialog's Owner is captured inside fill, before Close, so it can be compared once
            ' the handler returns.
            Dim seen As List(Of String) = Driving("btnBackupRestore_Click", "dlgBackupRestore",
                Sub(d)
                    owner = d.Owner
                    d.Close()
                End Sub)

            Assert.Equal({"dlgBackupRestore"}, seen)
            Assert.Same(_frm, owner)
        End Sub

        ' IHM 部品：一覧の値は見出しの下、行のダブルクリックでその部品の詳細
        <Fact>
        Public Sub IhmListRowOpensItsOwnPartInTheDetail()
            ' Two IHM parts under the same equipment. The second one, Paint, is the one opened.
            _site.Sql("SPICSC_DB_SMP1.mdb", "INSERT INTO IHM_Master (COMPANY_ID,Ship_ID,DEPT_CODE,IHM_PARTS_Master_ID,IHM_PARTS_CODE,PARTS_NAME,Equip_Code,IHM_PART_ID) VALUES " &
                "(1,1,'E','IHM-1','0001','Insulation','ME000001',1),(1,1,'E','IHM-2','0002','Paint','ME000001',1);")
            ' The grid is read right after the tab is selected, with no other call made to fill
            ' it.
            CType(HqsSite.Ctl(_frm, "tabMain"), TabControl).SelectedTab = CType(HqsSite.Ctl(_frm, "tabIHM"), TabPage)
            Dim spr As FarPoint.Win.Spread.FpSpread = CType(HqsSite.Ctl(_frm, "sprIHM"), FarPoint.Win.Spread.FpSpread)
            Assert.Equal("Parts Name", spr.Sheets(0).ColumnHeader.Cells(0, 4).Text)
            Assert.Equal("Paint", spr.Sheets(0).GetValue(1, 4))
            ' The active row and the double-click's row are both 1, so the detail must show row
            ' 1's part and not the first one.
            spr.Sheets(0).ActiveRowIndex = 1

            Dim shown As String = Nothing
            Dim seen As List(Of String) = Driving(
                Sub() HqsSite.Invoke(_frm, "spr_CellDoubleClick", spr, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 1, 2, 0, 0, MouseButtons.Left, False, False)),
                "frmIHMPartsDetail",
                Sub(d)
                    shown = Find(d, "txtIHMPartsCode").Text & " " & Find(d, "txtPartsName").Text
                    CType(Find(d, "btnClose"), Button).PerformClick()
                End Sub)

            Assert.Equal({"frmIHMPartsDetail"}, seen)
            Assert.Equal("0002 Paint", shown)
        End Sub

    End Class

    ''' <summary>The same backup/restore job from the ship window (frmMain_DALTETEC).</summary>
    Public Class ShipBackupJoinTests
        Implements IDisposable

        ''' <summary>
        ''' The ship-side site is disposed after each test.
        ''' </summary>
        Private ReadOnly _site As New DALTETEC.DaltetecSite()

        Public Sub Dispose() Implements IDisposable.Dispose
            _site.Dispose()
        End Sub

        ' バックアップ・復元（本船）：BackupLib の画面が本船画面の上に開く
        <Fact>
        Public Sub BackupRestoreOpensTheBackupDialogOverTheShipWindow()
            Dim frm As Form = _site.Window()
            Dim owner As Form = Nothing
            Dim timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       ' Finds the modal backup dialog by its type. Once an owner
                                       ' has been recorded, later ticks do nothing.
                                       Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso TypeOf f Is Global.BackupLib.dlgBackupRestore)
                                       If dlg Is Nothing OrElse owner IsNot Nothing Then Return
                                       owner = dlg.Owner
                                       dlg.Close()
                                   End Sub
            timer.Start()
            Try
                ' The handler returns only after the timer has closed the dialog.
                DALTETEC.DaltetecSite.Invoke(frm, "btnBackupRestore_Click", Nothing, EventArgs.Empty)
            Finally
                timer.Dispose()
            End Try

            ' The ship window itself must own the backup dialog.
            Assert.Same(frm, owner)
        End Sub

    End Class

End Namespace
