Imports System.IO
Imports Xunit

Namespace DialogTests

    ''' <summary>
    ''' The dialogs and lists of SPICS run through their own code on the sample MariaDB (needs Xvfb:
    ''' they are forms).
    ''' </summary>
    <Collection("SPICS globals")>
    Public Class DialogTests

        ''' <summary>
        ''' Of the three lists, only the two with DEPT_CODE 'E' are expected on screen, and the
        ''' later-consumed list 2 comes first.
        ''' </summary>
        <Fact>
        Public Sub ConsumedListShowsTheListsNewestFirstWithTheirPartCounts()
            Using site As New DialogSite
                ' The history rows give list 2 two parts and list 1 one part, the counts checked
                ' in column 5.
                site.Ship("INSERT INTO CSMD_List (COMPANY_ID, SHIP_ID, DEPT_CODE, CSMD_List_ID, Consumed_Date, Maintenance_Code, Maintenance_Item, Made_On, Status) VALUES " &
                          "(91, 1, 'E', 1, '2026-01-10', 'M-01', 'Overhaul', '2026-01-11', 1), (91, 1, 'E', 2, '2026-03-05', 'M-02', 'Check', '2026-03-06', 0), (91, 1, 'D', 3, '2026-04-01', 'D-01', 'Deck', '2026-04-01', 0);" &
                          "INSERT INTO CSMD_History (COMPANY_ID, SHIP_ID, DEPT_CODE, CSMD_List_ID) VALUES (91, 1, 'E', 2), (91, 1, 'E', 2), (91, 1, 'E', 1);")
                ' Set before the form is created and shown; the test expects newest-first order
                ' under sort type 1.
                Global.SPICS.glbConsumedHistorySortType = 1
                Dim f As New Global.SPICS.frmCSMDList
                f.Show()
                Try
                    With f.sprCSMDList.Sheets(0)
                        Assert.Equal(2, .RowCount)
                        ' The stored dash-separated date is expected back in the yyyy/MM/dd form
                        ' that DialogSite puts into strDATE_FMT.
                        Assert.Equal("2026/03/05", .GetValue(0, 0))
                        Assert.Equal("M-02", .GetValue(0, 1))
                        Assert.Equal(2L, CLng(.GetValue(0, 5)))
                        ' Row 1 is list 1, the only one stored with Status 1, read back in column
                        ' 4 as Boolean True.
                        Assert.Equal(True, .GetValue(1, 4))
                        Assert.Equal(1L, CLng(.GetValue(1, 5)))
                    End With
                Finally
                    ' Closing in Finally keeps a failed assertion from leaving the form open for
                    ' later tests in the shared collection.
                    f.Close()
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub AnnualEditWritesTheNewEndBackToTheNewestPeriod()
            Using site As New DialogSite
                site.Ship("INSERT INTO Annual_List (COMPANY_ID, SHIP_ID, DEPT_CODE, Annual_List_ID, Period_Last, Period_Current, Made_On, Made_By) VALUES " &
                          "(91, 1, 'E', 7, '2025-04-01', '2026-03-31', '2026-04-01', 'admin');")
                ' The period dialog is shown first and made the Owner, because the test reads the
                ' edited end from the owner's grid, not from the database.
                Dim owner As New Global.SPICS.dlgAnnualPeriod
                owner.Show()
                Dim edit As New Global.SPICS.dlgAnnualEdit
                edit.Owner = owner
                edit.Show()
                Try
                    edit.dtpPeriodTo.Value = New Date(2026, 3, 15)
                    ' Clicking OK is expected to copy the new end into row 0, column 1 of the
                    ' owner's grid and to leave 1 in column 5.
                    edit.btnOK.PerformClick()
                    Assert.Equal(New Date(2026, 3, 15), CDate(owner.sprAnnualList.Sheets(0).GetValue(0, 1)))
                    Assert.Equal(1, CInt(owner.sprAnnualList.Sheets(0).GetValue(0, 5)))
                Finally
                    ' OK may already have closed and disposed the edit dialog, so Close is called
                    ' only if it still exists; the owner is closed after it.
                    If Not edit.IsDisposed Then edit.Close()
                    owner.Close()
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Passing today in as the third argument pins the upper bound. An end equal to the start
        ''' passes, the day before the start fails, and the day after today fails.
        ''' </summary>
        <Fact>
        Public Sub PeriodEndMustLieBetweenItsStartAndToday()
            Dim today As New Date(2026, 6, 1)
            Assert.True(Global.SPICS.dlgAnnualEdit.chkPeriodEnd(New Date(2026, 4, 1), New Date(2026, 4, 1), today))
            Assert.False(Global.SPICS.dlgAnnualEdit.chkPeriodEnd(New Date(2026, 4, 1), New Date(2026, 3, 31), today))
            Assert.False(Global.SPICS.dlgAnnualEdit.chkPeriodEnd(New Date(2026, 4, 1), New Date(2026, 6, 2), today))
        End Sub

        <Fact>
        Public Sub SupplierIsAddedAndChangedWithItsMailTemplate()
            Using site As New DialogSite
                ' The first save uses 2 with mail template 3. The second uses 1 with the same
                ' code, a longer name and template 4. The assertions expect one row holding the
                ' second call's values and SUPPLIER_ID 1.
                Dim kind = Global.SPICS.frmMasterDetail.MasterKind.Supplier
                Global.SPICS.frmMasterDetail.saveMaster(kind, 2, {"SUP91", "Sample Supply", "Tanaka", "s@example.com", "1", "2", "Kobe", "JPY"}, 3)
                Global.SPICS.frmMasterDetail.saveMaster(kind, 1, {"SUP91", "Sample Supply Ltd", "Tanaka", "s@example.com", "1", "2", "Kobe", "JPY"}, 4)

                Assert.Equal("Sample Supply Ltd", site.Value("admax_db", "SELECT SUPPLIER_NAME FROM SUPPLIER_Master WHERE COMPANY_ID=91 AND SUPPLIER_CODE='SUP91'"))
                Assert.Equal(4, CInt(site.Value("admax_db", "SELECT MAIL_TEMPLATE_ID FROM SUPPLIER_Master WHERE COMPANY_ID=91 AND SUPPLIER_CODE='SUP91'")))
                Assert.Equal(1, CInt(site.Value("admax_db", "SELECT SUPPLIER_ID FROM SUPPLIER_Master WHERE COMPANY_ID=91 AND SUPPLIER_CODE='SUP91'")))
            End Using
        End Sub

        <Fact>
        Public Sub MasterCodeMustBeGivenAlphanumericForEquipmentAndNew()
            Using site As New DialogSite
                Dim equip = Global.SPICS.frmMasterDetail.MasterKind.Equipment
                Dim stores = Global.SPICS.frmMasterDetail.MasterKind.Stores
                ' The expected messages cover an empty code, a code with a hyphen for equipment,
                ' an empty name, and a clean input that returns an empty string.
                Assert.Equal("Please input the code.", Global.SPICS.frmMasterDetail.chkMasterInput(stores, 2, {"", "Store"}))
                Assert.Equal("Please input the code in alphanumeric characters.", Global.SPICS.frmMasterDetail.chkMasterInput(equip, 2, {"ME-01", "Engine"}))
                Assert.Equal("Please input the name.", Global.SPICS.frmMasterDetail.chkMasterInput(stores, 2, {"ST91", ""}))
                Assert.Equal("", Global.SPICS.frmMasterDetail.chkMasterInput(stores, 2, {"ST91", "Store"}))
                Global.SPICS.frmMasterDetail.saveMaster(stores, 2, {"ST91", "Store"})
                ' After the save, the same code under 2 yields the duplicate message, while under
                ' 1 it passes with a changed name.
                Assert.Equal("This code is already registered.", Global.SPICS.frmMasterDetail.chkMasterInput(stores, 2, {"ST91", "Store"}))
                Assert.Equal("", Global.SPICS.frmMasterDetail.chkMasterInput(stores, 1, {"ST91", "Store 91"}))
            End Using
        End Sub

        <Fact>
        Public Sub PartsListExportWritesTheShownColumnsToAWorkbook()
            ' A grid of three columns is built in memory with the middle one hidden. The
            ' assertions expect the export to drop that column, so ONHND lands in column 1 and the
            ' cell that held "hidden" never reaches the file.
            Dim spr As New FarPoint.Win.Spread.FpSpread
            spr.Sheets.Count = 1
            With spr.Sheets(0)
                .ColumnCount = 3 : .RowCount = 2
                .ColumnHeader.Cells(0, 0).Text = "Code"
                .ColumnHeader.Cells(0, 2).Text = "ONHND"
                .Columns(1).Visible = False
                .SetValue(0, 0, "ME000001") : .SetValue(0, 1, "hidden") : .SetValue(0, 2, 6)
                .SetValue(1, 0, "ME000002") : .SetValue(1, 2, 12)
            End With
            ' A GUID in the name keeps parallel or repeated runs from sharing a file; Finally
            ' deletes it even when an assertion fails.
            Dim file As String = Path.Combine(Path.GetTempPath(), "spics-parts-" & Guid.NewGuid().ToString("N") & ".xls")
            Try
                Assert.True(New Global.SPICS.clsExportPartsList(spr, "PartsList").ExportExcel(file))

                Dim book As New FarPoint.Win.Spread.FpSpread
                Assert.True(book.OpenExcel(file))
                With book.Sheets(0)
                    Assert.Equal("PartsList", .SheetName)
                    ' Row 0 of the workbook holds the headers, so grid row 1 is read back at row
                    ' 2.
                    Assert.Equal("Code", CStr(.GetValue(0, 0)))
                    Assert.Equal("ONHND", CStr(.GetValue(0, 1)))
                    Assert.Equal("ME000002", CStr(.GetValue(2, 0)))
                    ' The value was set as an Integer and comes back from the workbook as a
                    ' number, so it is compared as 12.0.
                    Assert.Equal(12.0, CDbl(.GetValue(2, 1)))
                End With
            Finally
                If System.IO.File.Exists(file) Then System.IO.File.Delete(file)
            End Try
        End Sub

        <Fact>
        Public Sub ProgressBoxShowsTheCallersMessageUntilItEnds()
            Global.SPICS.glbAppInfo.LANG = 0
            ' The caption "Import" is what the test expects for message number 4 under language 0,
            ' so both globals are set before Start.
            Global.SPICS.glbWaitMsgNo = 4
            Dim prog As New Global.SPICS.clsProgress
            prog.dlgProgress_Start()
            ' LastOrDefault takes the most recently opened dlgProgress in case an earlier one is
            ' still open.
            Dim shown As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Name = "dlgProgress")
            Assert.NotNull(shown)
            Assert.Equal("Import", shown.Text)
            prog.dlgProgress_End()
            ' End is expected to dispose the form, not merely hide it.
            Assert.True(shown.IsDisposed)
        End Sub

    End Class

End Namespace
