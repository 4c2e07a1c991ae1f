// Stands in for FarPoint Spread: PrintInfo and PrintSheet through System.Drawing.Printing.
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace FarPoint.Win.Spread
{
    public class PrintInfo
    {
        public PrintHeader ShowRowHeader { get; set; }
        public PrintHeader ShowColumnHeader { get; set; }
        public bool ShowGrid { get; set; } = true;
        public bool UseMax { get; set; } = true;
        public bool BestFitCols { get; set; }
        public bool Preview { get; set; }
        public float ZoomFactor { get; set; } = 1f;
        public PrintType PrintType { get; set; }
        public PrintOrientation Orientation { get; set; }
        public int ColStart { get; set; }
        public int ColEnd { get; set; } = -1;
        public int RowStart { get; set; }
        public int RowEnd { get; set; } = -1;
        public bool ShowPrintDialog { get; set; }
        /// <summary>Pages the sheet is fitted to across (0: no fitting beyond the page width).</summary>
        public int SmartPrintPagesWide { get; set; }
    }

    public partial class FpSpread
    {
        /// <summary>Prints a sheet by index (-1: every sheet).</summary>
        public void PrintSheet(int sheet)
        {
            if (sheet < 0) { foreach (SheetView s in Sheets) PrintSheet(s); }
            else if (sheet < Sheets.Count) PrintSheet(Sheets[sheet]);
        }

        /// <summary>Prints the sheet (or its PrintInfo cell range) page by page; with PrintInfo.Preview, or when no printer
        /// is installed while a window can be shown, a print preview is shown instead. Without printer and screen it does nothing.</summary>
        public void PrintSheet(SheetView sheet)
        {
            if (sheet == null) return;
            EndEdit(true);
            var pi = sheet.PrintInfo ?? new PrintInfo();
            int r0 = 0, r1 = sheet.RowCount - 1, c0 = 0, c1 = sheet.ColumnCount - 1;
            if (pi.PrintType == PrintType.CellRange)
            {
                r0 = Math.Max(0, pi.RowStart); c0 = Math.Max(0, pi.ColStart);
                if (pi.RowEnd >= 0) r1 = Math.Min(r1, pi.RowEnd);
                if (pi.ColEnd >= 0) c1 = Math.Min(c1, pi.ColEnd);
            }
            if (pi.UseMax) while (r1 > r0 && !RowHasValue(sheet, r1, c0, c1)) r1--;
            int next = r0;
            using (var doc = new PrintDocument())
            {
                doc.DocumentName = sheet.SheetName;
                if (pi.Orientation != PrintOrientation.Auto) doc.DefaultPageSettings.Landscape = pi.Orientation == PrintOrientation.Landscape;
                doc.BeginPrint += (o, e) => next = r0;
                doc.PrintPage += (o, e) =>
                {
                    next = PrintPage(e.Graphics, e.MarginBounds, sheet, pi, next, r1, c0, c1);
                    e.HasMorePages = next <= r1;
                };
                bool printer;
                try { printer = PrinterSettings.InstalledPrinters.Count > 0 && doc.PrinterSettings.IsValid; } catch (Exception) { printer = false; }
                bool screen = Environment.UserInteractive && SystemInformation.UserInteractive && Visible;
                if (pi.ShowPrintDialog && printer && screen)
                    using (var pd = new PrintDialog { Document = doc, UseEXDialog = true })
                        if (pd.ShowDialog(FindForm()) != DialogResult.OK) return;
                if ((pi.Preview || !printer) && screen)
                    using (var dlg = new PrintPreviewDialog { Document = doc }) dlg.ShowDialog(FindForm());
                else if (printer)
                    doc.Print();
            }
        }

        static bool RowHasValue(SheetView s, int r, int c0, int c1)
        {
            for (int c = c0; c <= c1; c++) if (s.GetText(r, c).Length > 0) return true;
            return false;
        }

        /// <summary>
        /// Row headers are never printed here, whatever ShowRowHeader says, while Spread prints
        /// them when it is Show. The fit to the page width below also never reads
        /// SmartPrintPagesWide.
        /// </summary>
        int PrintPage(Graphics g, Rectangle bounds, SheetView s, PrintInfo pi, int row, int lastRow, int c0, int c1)
        {
            float zoom = pi.ZoomFactor > 0 ? pi.ZoomFactor : 1f;
            float total = 0;
            for (int c = c0; c <= c1; c++) if (s.Data.ColumnVisible(c)) total += s.Data.ColumnWidth(c);
            if (pi.BestFitCols || total * zoom > bounds.Width) zoom = Math.Min(zoom, bounds.Width / Math.Max(total, 1));
            var state = g.Save();
            g.TranslateTransform(bounds.X, bounds.Y);
            g.ScaleTransform(zoom, zoom);
            float y = 0, maxY = bounds.Height / zoom;
            var pen = pi.ShowGrid ? Pens.LightGray : null;
            if (pi.ShowColumnHeader == PrintHeader.Show)
            {
                for (int hr = 0; hr < s.ColHeader.RowCount; hr++)
                {
                    float x = 0, h = s.ColHeader.RowHeight(hr);
                    for (int c = c0; c <= c1; c++)
                    {
                        if (!s.Data.ColumnVisible(c)) continue;
                        float w = s.Data.ColumnWidth(c);
                        g.DrawRectangle(Pens.Gray, x, y, w, h);
                        TextRenderer.DrawText(g, HeaderText(s, s.ColHeader, hr, c), s.ColHeader.Style(hr, c, d => d.Font) ?? Font,
                            Rectangle.Round(new RectangleF(x, y, w, h)), Color.Black, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak);
                        x += w;
                    }
                    y += h;
                }
            }
            int r = row;
            for (; r <= lastRow; r++)
            {
                if (!s.Data.RowVisible(r)) continue;
                float h = s.Data.RowHeight(r);
                if (y + h > maxY && r > row) break;
                var brk = s.Data.Row(r, false);
                if (brk != null && brk.PageBreak && r > row) break;
                float x = 0;
                for (int c = c0; c <= c1; c++)
                {
                    if (!s.Data.ColumnVisible(c)) continue;
                    float w = s.Data.ColumnWidth(c);
                    if (pen != null) g.DrawRectangle(pen, x, y, w, h);
                    var span = s.Data.SpanAt(r, c);
                    if (span == null || (span.Row == r && span.Column == c))
                    {
                        float sw = w;
                        if (span != null) for (int k = c + 1; k < span.Column + span.ColumnCount && k <= c1; k++) if (s.Data.ColumnVisible(k)) sw += s.Data.ColumnWidth(k);
                        var ha = s.Data.StyleV(r, c, d => d.HAlign) ?? CellHorizontalAlignment.General;
                        var flags = TextFormatFlags.NoPrefix | TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak
                            | (ha == CellHorizontalAlignment.Center ? TextFormatFlags.HorizontalCenter : ha == CellHorizontalAlignment.Right ? TextFormatFlags.Right : 0);
                        TextRenderer.DrawText(g, s.GetText(r, c), s.Data.Style(r, c, d => d.Font) ?? Font,
                            Rectangle.Round(new RectangleF(x + 1, y, sw - 2, h)), Color.Black, flags);
                    }
                    x += w;
                }
                y += h;
            }
            g.Restore(state);
            return r;
        }
    }
}
