Imports DataDynamics.ActiveReports.Document
Imports Xunit

Namespace Reports

    ''' <summary>
    ''' The parts list report (arPartsList) as the head office window prints it (btnPartsPrint_Click):
    ''' the rows the parts tab shows (setPartsTab on the sample ship SMP1, engine department) run as
    ''' dlgReportViewer runs its report (Run, then Document.Pages). The viewer itself is left out: with
    ''' no printer installed it answers with a message box and closes (chkPrinter).
    ''' </summary>
    Public Class PartsListReportTests
        Implements IDisposable

        Private ReadOnly _site As New HQS.HqsSite()
        Private ReadOnly _frm As Form

        Public Sub New()
            _frm = HQS.HqsSite.Window()
            _frm.Show()
            Application.DoEvents()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _frm.Dispose()
            IO.Directory.Delete(_site.Root, True)
        End Sub

        ' 部品リストの印刷：一覧の行がページに分かれて出る（ページ番号、書式、同じ機器の2行目以降は灰色）
        <Fact>
        Public Sub PartsListPrintsTheRowsOfThePartsTabOnNumberedPages()
            ' 30 more parts of the main engine, so that the list runs over one page
            _site.Sql("SPICSC_DB_SMP1.mdb",
                "WITH RECURSIVE n(i) AS (SELECT 10 UNION ALL SELECT i+1 FROM n WHERE i<39) " &
                "INSERT INTO PARTS_Master (COMPANY_ID,SHIP_ID,DEPT_CODE,Parts_Master_ID,Equip_Code,Equip_Name,Parts_Code,Parts_Code_Txt,Parts_Name,Item_Code,Unit,STD,ONHND,ONODR,WORKING,REQD,Unit_Price) " &
                "SELECT 1,1,'E',i,'ME000001','Main Engine',i,'00'||i,'Spare Part '||i,'ITEM-0002-'||i,'PCS',1,1,0,1,0,10 FROM n;")
            HQS.HqsSite.Invoke(_frm, "btnReviewParts_Click", Nothing, EventArgs.Empty)
            Dim grid As FarPoint.Win.Spread.SheetView = CType(HQS.HqsSite.Ctl(_frm, "sprParts"), FarPoint.Win.Spread.FpSpread).Sheets(0)
            Assert.Equal(33, grid.RowCount)

            Using report As New Global.SPICS.arPartsList()
                report.Run(False)

                Dim pages As PagesCollection = report.Document.Pages
                Assert.True(pages.Count > 1)
                Dim items As List(Of PageItem) = pages.SelectMany(Function(p) p.Items).ToList()
                ' each row of the grid once, in the grid's order
                Dim names As List(Of String) = Enumerable.Range(0, grid.RowCount).Select(Function(r) CStr(grid.GetValue(r, 4))).ToList()
                Assert.Equal(names, items.Select(Function(it) it.Text).Where(Function(t) names.Contains(t)).ToList())
                ' header and page number on every page
                Dim lblPAGE As DataDynamics.ActiveReports.Label = CType(GetType(Global.SPICS.arPartsList).GetProperty("lblPAGE", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(report), DataDynamics.ActiveReports.Label)
                Dim pageNoX As Single = report.PageSettings.Margins.Left + lblPAGE.Left
                For k As Integer = 1 To pages.Count
                    Dim n As String = k.ToString()
                    Assert.Contains(pages(k - 1).Items, Function(it) it.Text = "Parts List (All Parts)")
                    Assert.Contains(pages(k - 1).Items, Function(it) it.Text = n AndAlso Math.Abs(it.Bounds.X - pageNoX) < 0.01)
                Next
                ' the price in its OutputFormat (#,##0.00)
                Assert.Contains(items, Function(it) it.Text = "1,200.00")
                ' the first row of an equipment prints black, the rows after it gray
                Dim equip As List(Of PageItem) = items.Where(Function(it) it.Text = "ME000001").ToList()
                Assert.Equal(32, equip.Count)
                Assert.Equal(Color.Black.ToArgb(), equip(0).ForeColor.ToArgb())
                Assert.True(equip.Skip(1).All(Function(it) it.ForeColor.ToArgb() = Color.Gray.ToArgb()))
            End Using
        End Sub

    End Class

End Namespace
