Imports System.IO
Imports FarPoint.Win.Spread
Imports Xunit

Namespace RequisLib

    ''' <summary>
    ''' clsRequisCtrl as SPICS drives it (mdlExcelFunction.2/.3): the supplier's template is opened into a
    ''' spread, sheet 0 gets the E/L/H work rows, Export writes the requisition file, and Import reads a
    ''' returned file back into sheet 0 of a fresh copy of the template.
    ''' </summary>
    Public Class RequisCtrlTests

        Private Const DateFmt As String = "yyyy/MM/dd"

        Private Shared Function TemplatePath(ByVal name As String) As String
            Return Path.Combine(Path.GetDirectoryName(GetType(RequisCtrlTests).Assembly.Location), "Template", name)
        End Function

        Private Shared Function OpenTemplate(ByVal name As String) As FpSpread
            Dim book As New FpSpread
            Using fs As New FileStream(TemplatePath(name), FileMode.Open, FileAccess.Read)
                Assert.True(book.OpenExcel(fs, FarPoint.Excel.ExcelOpenFlags.NoFlagsSet))
            End Using
            Return book
        End Function

        ''' <summary>Work rows as mdlExcelFunction.2 writes them: E header (rows 0-1), L list (3-4), H items (6-).</summary>
        Private Shared Sub FillWorkSheet(ByVal sheet As SheetView, ByVal items As Integer)
            sheet.SetValue(0, 0, "E") : sheet.SetValue(0, 1, "0")
            sheet.SetValue(1, 0, "E") : sheet.SetValue(1, 1, "1")
            sheet.SetValue(1, 3, 7)                 ' Ship_Id
            sheet.SetValue(1, 4, "MV SAMPLE")       ' SHIP_NAME
            sheet.SetValue(1, 11, "Engine")         ' Deck or Engine
            sheet.SetValue(1, 12, "Office User")
            sheet.SetValue(1, 13, "Supplier User")
            sheet.SetValue(1, 14, "SMP")            ' SHIP_CODE
            sheet.SetValue(1, 15, "01")             ' supplier number (last two digits)
            sheet.SetValue(3, 0, "L") : sheet.SetValue(3, 1, "0")
            sheet.SetValue(4, 0, "L") : sheet.SetValue(4, 1, "1")
            sheet.SetValue(4, 2, 42)                ' ORDER_List_ID
            sheet.SetValue(4, 3, 7)                 ' Ship_ID
            sheet.SetValue(4, 4, "R-0042")          ' Requisition_No
            sheet.SetValue(4, 5, New Date(2026, 1, 5))
            sheet.SetValue(4, 6, New Date(2026, 1, 20))
            sheet.SetValue(4, 7, "KOBE")            ' Port
            sheet.SetValue(4, 8, New Date(2026, 1, 2))
            sheet.SetValue(4, 16, False) : sheet.SetValue(4, 17, False)
            sheet.SetValue(6, 0, "H") : sheet.SetValue(6, 1, "0")
            For i As Integer = 0 To items - 1
                Dim r As Integer = 7 + i
                sheet.SetValue(r, 0, "H") : sheet.SetValue(r, 1, "1")
                sheet.SetValue(r, 2, 1000 + i)                          ' ORDER_History_ID
                sheet.SetValue(r, 6, If(i < items \ 2, "E01", "E02"))   ' Equip_Code
                sheet.SetValue(r, 7, "EQUIPMENT " & If(i < items \ 2, "1", "2"))
                sheet.SetValue(r, 10, 100 + i)                          ' Parts_Code
                sheet.SetValue(r, 11, "PART " & i)
                sheet.SetValue(r, 12, "MFG-" & i)
                sheet.SetValue(r, 19, "PCS")
                sheet.SetValue(r, 23, 2)                                ' ONHND
                sheet.SetValue(r, 26, i + 1)                            ' ORDR
                sheet.SetValue(r, 27, i + 1)                            ' ASSES
            Next
        End Sub

        ''' <summary>
        ''' Each supplier layout writes a requisition of more items than one page holds, and its Import
        ''' reads every item of the written file back (history ID, equipment code, parts code). On the
        ''' ship (system type 0) the file is numbered; layout 9 is read back in its office (HQS, 1) form.
        ''' </summary>
        <Theory>
        <InlineData("ExportTemplate1.xls", 0)>
        <InlineData("ExportTemplate_UNIX.xls", 0)>
        <InlineData("ExportTemplate3.xls", 0)>
        <InlineData("ExportTemplate4.xls", 0)>
        <InlineData("ExportTemplate5.xls", 0)>
        <InlineData("ExportTemplate6.xls", 0)>
        <InlineData("ExportTemplate7.xls", 0)>
        <InlineData("ExportTemplate8.xls", 0)>
        <InlineData("ExportTemplate10.xls", 1)>
        Public Sub ExportedRequisitionIsImportedBack(ByVal template As String, ByVal sysType As Short)
            Dim dir As String = Path.Combine(Path.GetTempPath(), "spics-reqs-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(dir)
            Dim file As String = TemplateFile(template)
            Const items As Integer = 75

            Dim ctrl As New Global.RequisLib.clsRequisCtrl
            ctrl.p_Systype = sysType
            ctrl.p_Company = "SAMPLE SHIPPING"
            ctrl.p_AttachPath = dir
            ctrl.setType(template)
            Dim book As FpSpread = OpenTemplate(file)
            FillWorkSheet(book.Sheets(0), items)
            Assert.True(ctrl.Export(book, Path.Combine(dir, "R-0042.xls"), DateFmt))

            Dim written As String = Path.Combine(dir, If(sysType = 0, "R-0042-1.xls", "R-0042.xls"))
            Assert.True(System.IO.File.Exists(written), String.Join(",", Directory.GetFiles(dir)))
            Dim back As FpSpread = OpenTemplate(file)
            Assert.True(ctrl.Import(back, written, DateFmt))

            Dim sheet As SheetView = back.Sheets(0)
            For i As Integer = 0 To items - 1
                Dim r As Integer = 7 + i
                Assert.Equal("H", CStr(sheet.GetValue(r, 0)))
                Assert.Equal(CStr(1000 + i), CStr(sheet.GetValue(r, 2)))
                Assert.Equal(If(i < items \ 2, "E01", "E02"), CStr(sheet.GetValue(r, 6)))
                Assert.Equal(CStr(100 + i), CStr(sheet.GetValue(r, 10)))
            Next
            Assert.Null(sheet.GetValue(7 + items, 0))
        End Sub

        ''' <summary>
        ''' The L row of a returned Teldara file keeps its ORDER_List_ID in column 2, which SPICS reads to
        ''' find the requisition (mdlExcelFunction.4).
        ''' </summary>
        <Fact>
        Public Sub TeldaraImportKeepsTheOrderListId()
            Dim dir As String = Path.Combine(Path.GetTempPath(), "spics-reqs-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(dir)
            Dim ctrl As New Global.RequisLib.clsRequisCtrl
            ctrl.p_Company = "SAMPLE SHIPPING"
            ctrl.p_AttachPath = dir
            ctrl.setType("ExportTemplate6.xls")
            Dim book As FpSpread = OpenTemplate("ExportTemplate6.xls")
            FillWorkSheet(book.Sheets(0), 3)
            Assert.True(ctrl.Export(book, Path.Combine(dir, "R-0042.xls"), DateFmt))

            Dim back As FpSpread = OpenTemplate("ExportTemplate6.xls")
            Assert.True(ctrl.Import(back, Path.Combine(dir, "R-0042-1.xls"), DateFmt))
            Assert.Equal("42", CStr(back.Sheets(0).GetValue(4, 2)))
        End Sub

        ''' <summary>Repeats the requisition of FillWorkSheet (rows 3 to 6 + items) after a blank row, as R-0043.</summary>
        Private Shared Sub AddSecondRequisition(ByVal sheet As SheetView, ByVal items As Integer)
            For r As Integer = 3 To 6 + items
                For c As Integer = 0 To 40
                    sheet.SetValue(r + items + 5, c, sheet.GetValue(r, c))
                Next
            Next
            sheet.SetValue(items + 9, 4, "R-0043")
        End Sub

        ''' <summary>
        ''' Exports two requisitions of the given item count (E01 items first, E01 the main engine) in the MIMERIA
        ''' layout of the given department; the files are in the control's p_AttachPath.
        ''' </summary>
        Private Shared Function ExportTwoRequisitions(ByVal items As Integer, ByVal dept As String) As Global.RequisLib.clsRequisCtrl
            Dim dir As String = Path.Combine(Path.GetTempPath(), "spics-reqs-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(dir)
            Dim ctrl As New Global.RequisLib.clsRequisCtrl
            ctrl.p_Company = "SAMPLE SHIPPING"
            ctrl.p_AttachPath = dir
            ctrl.setType("ExportTemplate4.xls")
            Dim book As FpSpread = OpenTemplate("ExportTemplate4.xls")
            FillWorkSheet(book.Sheets(0), items)
            AddSecondRequisition(book.Sheets(0), items)
            book.Sheets(0).SetValue(0, 22, "E01")           ' the main engine's equipment code
            book.Sheets(0).SetValue(1, 11, dept)
            Assert.True(ctrl.Export(book, Path.Combine(dir, "R-0042.xls"), DateFmt))
            Return ctrl
        End Function

        ''' <summary>
        ''' The MIMERIA engine export writes each requisition of the work sheet to a file of its own, its
        ''' main-engine (SP-2) items first and numbered from 1, as for a single requisition.
        ''' </summary>
        <Fact>
        Public Sub EngineExportWritesTheMainEngineItemsOfTheSecondRequisition()
            Dim ctrl As Global.RequisLib.clsRequisCtrl = ExportTwoRequisitions(4, "Engine")    ' items E01, E01, E02, E02
            Dim dir As String = ctrl.p_AttachPath

            Dim back As FpSpread = OpenTemplate("ExportTemplate4.xls")
            Assert.True(ctrl.Import(back, Path.Combine(dir, "R-0042-2.xls"), DateFmt))
            Assert.Equal("E01", CStr(back.Sheets(0).GetValue(7, 6)))
            Assert.Equal("E01", CStr(back.Sheets(0).GetValue(8, 6)))
            Dim written As New FpSpread
            Using fs As New FileStream(Path.Combine(dir, "R-0042-2.xls"), FileMode.Open, FileAccess.Read)
                Assert.True(written.OpenExcel(fs))
            End Using
            Assert.Equal("1", CStr(written.Sheets(0).GetValue(16, 0)))
        End Sub

        ''' <summary>
        ''' A requisition whose last page is full of items is followed by the next one's file: the export
        ''' of both departments' MIMERIA forms finds the next requisition's "L" row after it.
        ''' </summary>
        <Theory>
        <InlineData("Engine")>
        <InlineData("DECK")>
        Public Sub ExportWritesTheRequisitionAfterAFullPage(ByVal dept As String)
            Dim ctrl As Global.RequisLib.clsRequisCtrl = ExportTwoRequisitions(12, dept)       ' six E01 items, then six E02 items
            Assert.True(System.IO.File.Exists(Path.Combine(ctrl.p_AttachPath, "R-0042-2.xls")))
        End Sub

        ''' <summary>The numbered file SPICS falls back on when the named template is missing.</summary>
        Private Shared Function TemplateFile(ByVal template As String) As String
            If template = "ExportTemplate_UNIX.xls" Then Return "ExportTemplate2.xls"
            Return template
        End Function

        ''' <summary>
        ''' setType matches the bare file name only: a name with its folder selects no layout, and Export
        ''' then writes nothing and reports success.
        ''' </summary>
        <Fact>
        Public Sub TemplateNameWithFolderSelectsNoLayout()
            Dim dir As String = Path.Combine(Path.GetTempPath(), "spics-reqs-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(dir)
            Dim ctrl As New Global.RequisLib.clsRequisCtrl
            ctrl.setType(TemplatePath("ExportTemplate1.xls"))
            Dim book As FpSpread = OpenTemplate("ExportTemplate1.xls")
            FillWorkSheet(book.Sheets(0), 3)

            Assert.True(ctrl.Export(book, Path.Combine(dir, "R-0042.xls"), DateFmt))
            Assert.Empty(Directory.GetFiles(dir))
        End Sub

    End Class

End Namespace
