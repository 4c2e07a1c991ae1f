Imports System.IO
Imports FarPoint.Win.Spread
Imports Mono.Data.Sqlite
Imports Xunit

Namespace ShipsRequisLib

    ''' <summary>
    ''' clsShipsRequisCtrl as frmMain_DALTETEC drives it (btnREQSShipsR_E), on the shipboard (Jet) databases:
    ''' the template databases of 007_SPICS/db (SQLite files for the Jet stand-in) hold one requisition.
    ''' </summary>
    Public Class ShipsRequisCtrlTests

        ''' <summary>
        ''' A GUID in the folder name keeps each test instance's database files apart from those of
        ''' other instances and runs.
        ''' </summary>
        Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "spics-sreqs-" & Guid.NewGuid().ToString("N"))
        Private ReadOnly cmnDb As String
        Private ReadOnly shpDb As String

        ''' <summary>
        ''' Builds fresh databases for every test. It runs the repository's template script into
        ''' dir, then seeds one option row, requisition R-0005 (list ID 5) and three items.
        ''' </summary>
        Public Sub New()
            Directory.CreateDirectory(dir)
            Dim root As String = Path.GetDirectoryName(GetType(ShipsRequisCtrlTests).Assembly.Location)
            ' Climbs one parent folder at a time from the assembly's folder until the folder
            ' holding 007_SPICS/db/make-templates.sh is found.
            Do Until File.Exists(Path.Combine(root, "007_SPICS", "db", "make-templates.sh"))
                root = Path.GetDirectoryName(root)
            Loop
            ' The script path and the target folder are each wrapped in double quotes, so paths
            ' with spaces reach sh as single arguments; a non-zero exit code fails construction.
            Using p As Process = Process.Start(New ProcessStartInfo("sh", """" & Path.Combine(root, "007_SPICS", "db", "make-templates.sh") & """ """ & dir & """") With {.UseShellExecute = False})
                p.WaitForExit()
                Assert.Equal(0, p.ExitCode)
            End Using
            ' These are the file names the script writes: the common database and the ship
            ' database.
            cmnDb = Path.Combine(dir, "ADMAXC_DB.mdb")
            shpDb = Path.Combine(dir, "SPICSC_DB_xxx.mdb")
            ' Company 1's option row. Its OPTION_STR3 is what setEquipToSheetData reads to send
            ' items to sheets.
            Exec(cmnDb, "INSERT INTO M_OPTION (COMPANY_ID, SYSTEM_NO, OPTION_STR3) VALUES (1, 2, 'E,D/0,1')")
            Exec(shpDb, "INSERT INTO ORDER_List (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, Requisition_No, Made_On, PO_Master_ID, Dock_Use, Urgent) " &
                        "VALUES (1, 1, 'E', 5, 'R-0005', '2026-01-02 00:00:00', 0, 0, 0)")
            ' Two E01 items and one D01 item. Engine rows 11 and 13 (0-based) and deck row 11 are
            ' the cells the export test reads.
            AddItem(1, "E01", 1001, "MAIN ENGINE", "PISTON RING", 2, 3, "spare set")
            AddItem(2, "E01", 1002, "MAIN ENGINE", "GASKET", 0, 5, "")
            AddItem(3, "D01", 2001, "WINDLASS", "BRAKE LINING", 1, 1, "urgent")
        End Sub

        ''' <summary>
        ''' Each item adds a PARTS_Master row with ID 100+id and an ORDER_History row tied to that
        ''' master row and to list 5. For example, id 1 and parts 1001 give master 101, history 1,
        ''' Mfg 'M-1001' and drawing 'DWG-1001'.
        ''' </summary>
        Private Sub AddItem(ByVal id As Integer, ByVal equip As String, ByVal parts As Integer, ByVal equipName As String,
                            ByVal partsName As String, ByVal onhnd As Integer, ByVal ordr As Integer, ByVal comment As String)
            Exec(shpDb, "INSERT INTO PARTS_Master (COMPANY_ID, SHIP_ID, DEPT_CODE, PARTS_Master_ID, Equip_Code, Parts_Code, ONHND, ONODR, STD) " &
                        "VALUES (1, 1, 'E', " & (100 + id) & ", '" & equip & "', " & parts & ", " & onhnd & ", " & ordr & ", 10)")
            Exec(shpDb, "INSERT INTO ORDER_History (COMPANY_ID, SHIP_ID, DEPT_CODE, ORDER_List_ID, ORDER_History_ID, Equip_Code, Equip_Name, Maker_Name, " &
                        "Budget_Code, Item_Code, Parts_Master_ID, Parts_Code, Parts_Name, Mfg_Code, Dwg_No1, Unit, ONHND, ORDR, ORDR_Comment) VALUES " &
                        "(1, 1, 'E', 5, " & id & ", '" & equip & "', '" & equipName & "', 'MAKER', 'B1', 'I1', " & (100 + id) & ", " & parts & ", '" &
                        partsName & "', 'M-" & parts & "', 'DWG-" & parts & "', 'PCS', " & onhnd & ", " & ordr & ", '" & comment & "')")
        End Sub

        ''' <summary>
        ''' Each statement opens its own connection and closes it on leaving the Using block, so
        ''' every write is in the file before the control under test opens it.
        ''' </summary>
        Private Shared Sub Exec(ByVal db As String, ByVal sql As String)
            Using cn As New SqliteConnection("Data Source=" & db)
                cn.Open()
                Using cmd As New SqliteCommand(sql, cn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Reads a query into a DataTable over its own connection; the tests use it to check what
        ''' the control wrote.
        ''' </summary>
        Private Shared Function Query(ByVal db As String, ByVal sql As String) As DataTable
            Dim dt As New DataTable
            Using cn As New SqliteConnection("Data Source=" & db)
                cn.Open()
                Using adp As New SqliteDataAdapter(sql, cn)
                    adp.Fill(dt)
                End Using
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' The control under test gets an OLE DB connection string, while the tests' own reads and
        ''' writes go through SQLite to the same file.
        ''' </summary>
        Private Shared Function Jet(ByVal db As String) As String
            Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & db & ";"
        End Function

        ''' <summary>
        ''' Header values match the seeded R-0005, and p_REMARKSFLD names the history column that
        ''' fills the remarks cell. The codes in these tests are three characters of equipment code
        ''' followed by the parts code ('E011001' is E01 with 1001), matching p_ECODELEN 3.
        ''' </summary>
        Private Function NewCtrl() As Global.ShipsRequisLib.clsShipsRequisCtrl
            Dim ctrl As New Global.ShipsRequisLib.clsShipsRequisCtrl
            ctrl.p_DBTYPE = 0
            ctrl.p_ReqsN = "R-0005"
            ctrl.p_Ship = "MV SAMPLE"
            ctrl.p_MadeOn = New Date(2026, 1, 2)
            ctrl.p_MadeBy = "Chief Engineer"
            ctrl.p_CAPNAME = "Captain Kato"
            ctrl.p_CENAME = "Engineer Sato"
            ctrl.p_LOGINNAME = "sato"
            ctrl.p_REMARKSFLD = "ordr_comment"
            ctrl.p_REMARKSLEN = 100
            ctrl.p_ECODELEN = 3
            Return ctrl
        End Function

        Private Shared Function TemplatePath() As String
            Return Path.Combine(Path.GetDirectoryName(GetType(ShipsRequisCtrlTests).Assembly.Location), "Template", "ShipsRequisition.xls")
        End Function

        ''' <summary>
        ''' Export fills the requisition's header into every equipment sheet and each item into the sheet
        ''' of its equipment code's first letter (OPTION_STR3 "E,D/0,1"), every second row from row 12.
        ''' </summary>
        <Fact>
        Public Sub ExportWritesTheItemsIntoTheirEquipmentSheets()
            ' setEquipToSheetData has to load the sheet mapping before Export; the last numeric
            ' argument, 5, is the seeded list ID.
            Dim ctrl = NewCtrl()
            Assert.True(ctrl.setEquipToSheetData(Jet(cmnDb), 1))
            Dim outFile As String = Path.Combine(dir, "R-0005.xls")
            Assert.True(ctrl.Export(Jet(shpDb), 1, 1, 1, 5, outFile, TemplatePath()))

            Dim book As New FpSpread
            Assert.True(book.OpenExcel(outFile))
            Dim engine As SheetView = book.Sheets(0)
            Dim deck As SheetView = book.Sheets(1)
            ' Cells are 0-based, so (3,1) is B4 and (2,8) is I3; the date is written in the
            ' year/month/day form shown.
            For Each sh In {engine, deck}
                Assert.Equal("MV SAMPLE", CStr(sh.GetValue(3, 1)))      ' B4
                Assert.Equal("2026/01/02", CStr(sh.GetValue(2, 8)))     ' I3
                Assert.Equal("R-0005", CStr(sh.GetValue(3, 8)))         ' I4
                Assert.Equal("Captain Kato", CStr(sh.GetValue(4, 8)))   ' I5
            Next
            ' The equipment cell joins the equipment name with the maker, budget and item codes of
            ' the seeded history row.
            Assert.Equal("MAIN ENGINE(MAKER/B1/I1)", CStr(engine.GetValue(11, 1)))
            Assert.Equal("PISTON RING", CStr(engine.GetValue(11, 2)))
            Assert.Equal("M-1001/DWG-1001", CStr(engine.GetValue(11, 3)))
            ' Column F takes ORDR, which is 3 for the piston ring, not its ONHND of 2.
            Assert.Equal(3.0, CDbl(engine.GetValue(11, 5)))
            Assert.Equal("spare set", CStr(engine.GetValue(11, 8)))
            ' The second E01 item lands two rows below the first, on row 13 (Excel row 14).
            Assert.Equal("GASKET", CStr(engine.GetValue(13, 2)))
            Assert.Equal("BRAKE LINING", CStr(deck.GetValue(11, 2)))
            ' The deck sheet has only one item, so its next item row stays empty.
            Assert.Null(deck.GetValue(13, 2))
        End Sub

        ''' <summary>An option row without its sheet list (OPTION_STR3 NULL) reads as empty: no sheets, no crash.</summary>
        <Fact>
        Public Sub SetEquipToSheetDataRefusesANullSheetList()
            ' Clears the sheet list on every option row; setEquipToSheetData must then return
            ' False instead of throwing.
            Exec(cmnDb, "UPDATE M_OPTION SET OPTION_STR3=NULL")
            Assert.False(NewCtrl().setEquipToSheetData(Jet(cmnDb), 1))
        End Sub

        ''' <summary>
        ''' Preview (btnREQSShipsR_P) opens frmSREQS on the template and lists the rows of the REQS grid
        ''' (sprREQS: B equipment code, D equipment name, E parts name, P order, W history ID for the
        ''' remark) in the sheets of their equipment groups.
        ''' </summary>
        <Fact>
        Public Sub PreviewListsTheRowsInTheirEquipmentSheets()
            Dim ctrl = NewCtrl()
            Assert.True(ctrl.setEquipToSheetData(Jet(cmnDb), 1))
            Dim grid As New FpSpread
            ' A bare one-sheet grid with the sprREQS columns the preview reads: 1 code, 3
            ' equipment name, 4 parts name, 15 order, 22 history ID.
            grid.Sheets.Count = 1
            Dim src As SheetView = grid.Sheets(0)
            src.RowCount = 3 : src.ColumnCount = 26
            ' History IDs 1 to 3 point at the seeded ORDER_History rows. The preview looks up each
            ' remark through that ID, which is why row 11 shows 'spare set' although the grid has
            ' no remark column.
            Dim rows = {({"E011001", "MAIN ENGINE", "PISTON RING", "3", "1"}), ({"E011002", "MAIN ENGINE", "GASKET", "5", "2"}), ({"D012001", "WINDLASS", "BRAKE LINING", "1", "3"})}
            For r = 0 To 2
                src.SetValue(r, 1, rows(r)(0)) : src.SetValue(r, 3, rows(r)(1)) : src.SetValue(r, 4, rows(r)(2))
                src.SetValue(r, 15, rows(r)(3)) : src.SetValue(r, 22, rows(r)(4))
            Next

            Dim shown As FpSpread = ShowPreview(ctrl, grid)
            Assert.NotNull(shown)
            Assert.Equal("R-0005", CStr(shown.Sheets(0).GetValue(3, 8)))
            Assert.Equal("PISTON RING", CStr(shown.Sheets(0).GetValue(11, 2)))
            Assert.Equal("spare set", CStr(shown.Sheets(0).GetValue(11, 8)))
            Assert.Equal("GASKET", CStr(shown.Sheets(0).GetValue(13, 2)))
            Assert.Equal("BRAKE LINING", CStr(shown.Sheets(1).GetValue(11, 2)))
        End Sub

        ''' <summary>An equipment group with more items than the template's 50 item rows lists them all.</summary>
        <Fact>
        Public Sub PreviewListsEveryItemOfALongGroup()
            Dim ctrl = NewCtrl()
            Assert.True(ctrl.setEquipToSheetData(Jet(cmnDb), 1))
            Dim grid As New FpSpread
            grid.Sheets.Count = 1
            Dim src As SheetView = grid.Sheets(0)
            ' Fifty-two rows of one group is more than the template's 50 item rows. At two rows
            ' per item, item n sits on row 11 + 2(n-1), so item 50 is on row 109 and item 52 on
            ' row 113.
            src.RowCount = 52 : src.ColumnCount = 26
            For r = 0 To 51
                src.SetValue(r, 1, "E01" & (3000 + r)) : src.SetValue(r, 3, "MAIN ENGINE") : src.SetValue(r, 4, "PART " & (r + 1))
                src.SetValue(r, 15, "1") : src.SetValue(r, 22, "1")
            Next

            Dim shown As FpSpread = ShowPreview(ctrl, grid)
            Assert.NotNull(shown)
            Assert.Equal("PART 50", CStr(shown.Sheets(0).GetValue(109, 2)))
            Assert.Equal("PART 52", CStr(shown.Sheets(0).GetValue(113, 2)))
        End Sub

        ''' <summary>Runs Preview and returns the grid of the frmSREQS it shows, closing it.</summary>
        Private Function ShowPreview(ByVal ctrl As Global.ShipsRequisLib.clsShipsRequisCtrl, ByVal grid As FpSpread) As FpSpread
            ' The timer fires while Preview runs. On its single tick it takes the first spread of
            ' any open frmSREQS and closes that form; if none is open at that moment, shown stays
            ' Nothing and the callers' NotNull check fails.
            Dim shown As FpSpread = Nothing
            Dim owner As New Form
            Dim timer As New Timer With {.Interval = 300}
            AddHandler timer.Tick, Sub()
                                       timer.Stop()
                                       ' ToArray takes a copy, since closing a form changes
                                       ' OpenForms during the loop.
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                           If TypeOf f Is Global.ShipsRequisLib.frmSREQS Then
                                               shown = FindSpread(f)
                                               f.Close()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            Assert.True(ctrl.Preview(owner, grid, TemplatePath(), Jet(shpDb), 1, 1, 1))
            Return shown
        End Function

        ''' <summary>
        ''' Depth-first search over the control tree that returns the first FpSpread found, or
        ''' Nothing.
        ''' </summary>
        Private Shared Function FindSpread(ByVal parent As Control) As FpSpread
            For Each c As Control In parent.Controls
                If TypeOf c Is FpSpread Then Return DirectCast(c, FpSpread)
                Dim inner = FindSpread(c)
                If inner IsNot Nothing Then Return inner
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' A returned requisition (sheet 2: ship I3, requisition C4, delivery C6, dates H8/H9, port I9, items
        ''' from row 13 with "equipment+parts code/..." in D and the assessed quantity in H) sets the
        ''' assessed quantities and records the delivery with its items.
        ''' </summary>
        <Fact>
        Public Sub ImportRecordsTheAssessedDelivery()
            Dim returned As String = ReturnedFile()
            Dim ctrl = NewCtrl()
            Assert.True(ctrl.Import(Jet(shpDb), 1, 1, 1, returned))

            Dim hist As DataTable = Query(shpDb, "SELECT Parts_Code, Asses FROM ORDER_History ORDER BY Parts_Code")
            ' Rows sorted by parts code are 1001, 1002 and 2001. The file assesses 2 and 1 for the
            ' first and third; the gasket, which is not in the file, reads 0.
            Assert.Equal({2.0, 0.0, 1.0}, hist.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("Asses"))).ToArray())
            Dim deliv As DataTable = Query(shpDb, "SELECT Port, Requisition_No FROM DELIV_List")
            ' One returned file gives one delivery, and its port comes from I9.
            Assert.Equal(1, deliv.Rows.Count)
            Assert.Equal("KOBE", CStr(deliv.Rows(0)("Port")))
            Dim items As DataTable = Query(shpDb, "SELECT Equip_Code, Parts_Code, DELIV, Deliv_Comment FROM DELIV_History ORDER BY Parts_Code")
            ' Only the two items listed in the file become delivery items; the gasket does not.
            Assert.Equal(2, items.Rows.Count)
            Assert.Equal("E01", CStr(items.Rows(0)("Equip_Code")))
            Assert.Equal(2.0, CDbl(items.Rows(0)("DELIV")))
            ' The comment in column J of the item row becomes the delivery comment.
            Assert.Equal("two sets", CStr(items.Rows(0)("Deliv_Comment")))
            Assert.Equal(2001L, CLng(items.Rows(1)("Parts_Code")))
        End Sub

        ''' <summary>The same returned file imported again finds its delivery by its number and rewrites it.</summary>
        <Fact>
        Public Sub ImportAgainRewritesTheSameDelivery()
            Dim returned As String = ReturnedFile()
            ' A second import of the same file must update, not add: there is still one DELIV_List
            ' row, numbered D-0001, with two items under its ID.
            Assert.True(NewCtrl().Import(Jet(shpDb), 1, 1, 1, returned))
            Assert.True(NewCtrl().Import(Jet(shpDb), 1, 1, 1, returned))

            Dim deliv As DataTable = Query(shpDb, "SELECT Delivery_No, DELIV_List_ID FROM DELIV_List")
            Assert.Equal(1, deliv.Rows.Count)
            Assert.Equal("D-0001", CStr(deliv.Rows(0)("Delivery_No")))
            Assert.Equal(2L, CLng(Query(shpDb, "SELECT COUNT(*) FROM DELIV_History WHERE DELIV_List_ID=" & CLng(deliv.Rows(0)("DELIV_List_ID"))).Rows(0)(0)))
        End Sub

        ''' <summary>Names and a maker with an apostrophe are recorded as they are, on the delivery and its items.</summary>
        <Fact>
        Public Sub ImportRecordsNamesWithAnApostrophe()
            ' Doubled quotes are SQL escaping in the seed; the stored names hold single
            ' apostrophes.
            Exec(shpDb, "UPDATE ORDER_History SET Parts_Name='O''RING', Maker_Name='O''Neill Marine' WHERE ORDER_History_ID=1")
            Dim ctrl = NewCtrl()
            ctrl.p_MadeBy = "Engineer O'Brien"
            Assert.True(ctrl.Import(Jet(shpDb), 1, 1, 1, ReturnedFile()))

            Dim items As DataTable = Query(shpDb, "SELECT Parts_Name, Maker_Name FROM DELIV_History WHERE Parts_Code=1001")
            Assert.Equal("O'RING", CStr(items.Rows(0)("Parts_Name")))
            Assert.Equal("O'Neill Marine", CStr(items.Rows(0)("Maker_Name")))
            Assert.Equal("Engineer O'Brien", CStr(Query(shpDb, "SELECT Made_By FROM DELIV_List").Rows(0)(0)))
        End Sub

        ''' <summary>
        ''' Order history rows without an ordered (ORDR) or assessed (ASSES) quantity count as 0: an item with a
        ''' three-digit parts code (row 15, "E01100") is delivered without being assessed first.
        ''' </summary>
        <Fact>
        Public Sub ImportTakesOrderRowsWithoutQuantities()
            ' A fourth item with parts code 100, so its code in the file, 'E01100', has only three
            ' digits after the equipment code.
            AddItem(4, "E01", 100, "MAIN ENGINE", "VALVE", 0, 1, "")
            ' Item 1 loses its ordered quantity and item 4 its assessed one; both must still be
            ' taken by the import.
            Exec(shpDb, "UPDATE ORDER_History SET ORDR=NULL WHERE ORDER_History_ID=1")
            Exec(shpDb, "UPDATE ORDER_History SET ASSES=NULL WHERE ORDER_History_ID=4")
            Assert.True(NewCtrl().Import(Jet(shpDb), 1, 1, 1, ReturnedFile("E01100/M-100")))

            ' Three delivery items: parts 1001 and 2001 from the standard rows, plus the extra
            ' item.
            Assert.Equal(3L, CLng(Query(shpDb, "SELECT COUNT(*) FROM DELIV_History").Rows(0)(0)))
        End Sub

        ''' <summary>
        ''' Builds the returned workbook with its data on the second sheet (index 1). Cells are
        ''' 0-based, so (3,2) is C4, (5,2) is C6 and (8,8) is I9; item rows start at index 12 (Excel
        ''' row 13).
        ''' </summary>
        Private Function ReturnedFile(Optional ByVal extraCode As String = Nothing) As String
            Dim returned As String = Path.Combine(dir, "returned.xls")
            Dim book As New FpSpread
            book.Sheets.Count = 2
            Dim sh As SheetView = book.Sheets(1)
            sh.RowCount = 20 : sh.ColumnCount = 10
            sh.SetValue(2, 8, "MV SAMPLE")
            sh.SetValue(3, 2, "R-0005")
            sh.SetValue(5, 2, "D-0001")
            sh.SetValue(7, 7, "2026/01/10")
            sh.SetValue(8, 7, "2026/01/20")
            sh.SetValue(8, 8, "KOBE")
            sh.SetValue(12, 3, "E011001/M-1001") : sh.SetValue(12, 7, 2) : sh.SetValue(12, 9, "two sets")
            sh.SetValue(13, 3, "D012001/M-2001") : sh.SetValue(13, 7, 1)
            ' In a single-line If every statement after Then is conditional, so both SetValue
            ' calls run only when extraCode is given, putting it on index 14 with quantity 1.
            If extraCode IsNot Nothing Then sh.SetValue(14, 3, extraCode) : sh.SetValue(14, 7, 1)
            ' SaveExcel must succeed before the path is handed to Import.
            Assert.True(book.SaveExcel(returned))
            Return returned
        End Function

    End Class

End Namespace
