Imports System.Drawing.Printing
Imports DataDynamics.ActiveReports.Document
Imports Xunit

Namespace Reports

    ''' <summary>
    ''' The parts list as the head office window previews it (btnPartsPreview on the parts tab):
    ''' btnPartsPrint_Click opens dlgReportViewer, whose printer check (chkPrinter) needs an installed
    ''' printer: the stand-in stubs/Printer/start-printer.sh (test.sh starts it), a CUPS queue that
    ''' writes each job to $SPICS_PRINTER_FILE (/tmp/spics-printer.prn).
    ''' </summary>
    Public Class PartsListViewerTests
        Implements IDisposable

        ''' <summary>
        ''' A new site is made for each test instance, and Dispose deletes its Root folder with
        ''' everything in it, so files written there last for one test only.
        ''' </summary>
        Private ReadOnly _site As New HQS.HqsSite()
        Private ReadOnly _frm As Form

        Public Sub New()
            ' The window is shown and DoEvents pumps pending messages, so its load-time work is
            ' done before any handler is invoked by name.
            _frm = HQS.HqsSite.Window()
            _frm.Show()
            Application.DoEvents()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _frm.Dispose()
            IO.Directory.Delete(_site.Root, True)
        End Sub

        ''' <summary>
        ''' Finds a viewer toolbar item by its exact caption, mnemonic ampersand included; First
        ''' throws when nothing matches, which fails the test.
        ''' </summary>
        Private Shared Function Tool(ByVal viewer As DataDynamics.ActiveReports.Viewer.Viewer, ByVal caption As String) As ToolStripItem
            Return viewer.Toolbar.ToolStrip.Items.Cast(Of ToolStripItem).First(Function(it) it.Text = caption)
        End Function

        ''' <summary>
        ''' Flattens the control tree depth-first, each child before its descendants, so buttons
        ''' nested inside panels of a dialog are found too.
        ''' </summary>
        Private Shared Function ControlsOf(ByVal parent As Control) As IEnumerable(Of Control)
            Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(ControlsOf(c)))
        End Function

        ' 部品リストのプレビュー：ビューアに一覧の行のページが出て、印刷ボタンでプリンターへ送り、閉じるボタンで閉じる
        <Fact>
        Public Sub PreviewShowsThePartsListPrintsItAndCloses()
            ' Fails at once with a clear message, rather than letting the viewer's printer check
            ' turn the preview away.
            Assert.True(PrinterSettings.InstalledPrinters.Count > 0, "no printer installed: run stubs/Printer/start-printer.sh as root")
            Dim prn As String = If(Environment.GetEnvironmentVariable("SPICS_PRINTER_FILE"), "/tmp/spics-printer.prn")
            ' The file's earlier write time, or MinValue when there is no file, is the baseline:
            ' only a later write counts as this test's job.
            Dim before As Date = If(IO.File.Exists(prn), IO.File.GetLastWriteTimeUtc(prn), Date.MinValue)
            ' Fills sprParts with the site's parts; the sample data gives three rows.
            HQS.HqsSite.Invoke(_frm, "btnReviewParts_Click", Nothing, EventArgs.Empty)
            Dim grid As FarPoint.Win.Spread.SheetView = CType(HQS.HqsSite.Ctl(_frm, "sprParts"), FarPoint.Win.Spread.FpSpread).Sheets(0)
            Assert.Equal(3, grid.RowCount)

            Dim shown As Document = Nothing
            Dim wasVisible As Boolean
            ' The print handler below does not return until the viewer has closed, so these timers
            ' act on the viewer and the print dialog while that call is still running.
            Dim viewerTimer As New Timer With {.Interval = 300}
            AddHandler viewerTimer.Tick, Sub()
                                             Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) TypeOf f Is Global.SPICS.dlgReportViewer)
                                             If dlg Is Nothing Then Return
                                             ' Stops at once so the viewer is handled a single
                                             ' time; Print... is clicked before Close so the
                                             ' document is still loaded when it prints.
                                             viewerTimer.Stop()
                                             Dim viewer As DataDynamics.ActiveReports.Viewer.Viewer = CType(HQS.HqsSite.Ctl(dlg, "arReportView"), DataDynamics.ActiveReports.Viewer.Viewer)
                                             shown = viewer.Document
                                             wasVisible = dlg.Visible
                                             Tool(viewer, "Print...").PerformClick()
                                             Tool(viewer, "Close(&X)").PerformClick()
                                         End Sub
            ' the print dialog (a modal form of Mono's) is answered OK
            Dim okTimer As New Timer With {.Interval = 300}
            AddHandler okTimer.Tick, Sub()
                                         ' ToList takes a copy first, because clicking OK closes a
                                         ' form and changes OpenForms during the loop.
                                         For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                             Dim ok As Button = ControlsOf(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text = "OK")
                                             If f.Modal AndAlso ok IsNot Nothing Then ok.PerformClick()
                                         Next
                                     End Sub
            ' Both timers start before the blocking call and are disposed right after it returns,
            ' so no later tick clicks anything.
            viewerTimer.Start()
            okTimer.Start()
            HQS.HqsSite.Invoke(_frm, "btnPartsPrint_Click", HQS.HqsSite.Ctl(_frm, "btnPartsPreview"), EventArgs.Empty)
            viewerTimer.Dispose()
            okTimer.Dispose()

            Assert.True(wasVisible)
            Assert.False(Application.OpenForms.Cast(Of Form).Any(Function(f) TypeOf f Is Global.SPICS.dlgReportViewer))
            ' each row of the grid on the viewer's pages
            Dim texts As List(Of String) = shown.Pages.SelectMany(Function(p) p.Items).Select(Function(it) it.Text).ToList()
            ' Each grid row's column-4 text must appear among the texts of the rendered page
            ' items.
            For r As Integer = 0 To grid.RowCount - 1
                Assert.Contains(CStr(grid.GetValue(r, 4)), texts)
            Next
            ' the job reaches the printer (CUPS writes it a moment later)
            Dim waited As Stopwatch = Stopwatch.StartNew()
            ' AndAlso binds tighter than OrElse, so the loop ends on a newer file or after 15 s;
            ' polling every 200 ms leaves the asserts below to report a missing job.
            Do Until IO.File.Exists(prn) AndAlso IO.File.GetLastWriteTimeUtc(prn) > before OrElse waited.ElapsedMilliseconds > 15000
                Threading.Thread.Sleep(200)
            Loop
            ' A PostScript header shows that the queue received a printable job and not an empty
            ' or partial file.
            Assert.StartsWith("%!PS", IO.File.ReadAllText(prn))
            Assert.True(IO.File.GetLastWriteTimeUtc(prn) > before)
        End Sub

    End Class

End Namespace
