// Stands in for FarPoint Spread: OpenExcel/SaveExcel through NPOI (.xls and .xlsx).
// An opened workbook is kept: SaveExcel writes the sheets' cells back into it, so a template's
// cell styles, page setup and print settings stay; its rows are laid anew from the sheet (rows may have moved).
using System;
using System.Collections.Generic;
using System.IO;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.SS.Util;
using NPOI.XSSF.UserModel;
using FarPoint.Excel;

namespace FarPoint.Win.Spread
{
    public partial class FpSpread
    {
        IWorkbook book;

        public bool OpenExcel(string fileName) => OpenExcel(fileName, ExcelOpenFlags.NoFlagsSet);
        public bool OpenExcel(string fileName, ExcelOpenFlags flags)
        {
            try { using (var fs = File.OpenRead(fileName)) return OpenExcel(fs, flags); }
            catch (Exception) { return false; }
        }
        public bool OpenExcel(Stream stream) => OpenExcel(stream, ExcelOpenFlags.NoFlagsSet);

        /// <summary>Reads every sheet of the workbook: values, formulas, widths, heights, hidden rows/columns, merged cells, fonts, alignment, locks, text ("@") format.</summary>
        public bool OpenExcel(Stream stream, ExcelOpenFlags flags)
        {
            // The flags argument is never read in this stub, so every open imports values and
            // formatting alike, whereas Spread's open flags choose what is imported.
            IWorkbook wb;
            try { wb = WorkbookFactory.Create(stream); }
            catch (Exception) { return false; }
            EndEdit(false);
            updating = true;
            try
            {
                Sheets.Clear();
                for (int i = 0; i < wb.NumberOfSheets; i++) Sheets.Add(ReadSheet(wb, wb.GetSheetAt(i)));
                book = wb;
                activeSheetIndex = Math.Max(0, Math.Min(wb.ActiveSheetIndex, Sheets.Count - 1));
            }
            finally { updating = false; }
            topRow = leftColumn = 0;
            RefreshLayout();
            return true;
        }

        static SheetView ReadSheet(IWorkbook wb, ISheet xs)
        {
            var s = new SheetView(xs.SheetName);
            int rows = xs.PhysicalNumberOfRows == 0 ? 0 : xs.LastRowNum + 1, cols = 0;
            for (int r = 0; r < rows; r++) { var row = xs.GetRow(r); if (row != null && row.LastCellNum > cols) cols = row.LastCellNum; }
            foreach (var m in xs.MergedRegions) { rows = Math.Max(rows, m.LastRow + 1); cols = Math.Max(cols, m.LastColumn + 1); }
            s.RowCount = rows; s.ColumnCount = cols;
            s.Protect = xs.Protect;
            float defW = (float)(xs.DefaultColumnWidth * 7 + 5), defH = (float)(xs.DefaultRowHeightInPoints * 96f / 72f);
            s.Data.DefaultColumnWidth = defW; s.Data.DefaultRowHeight = defH;
            for (int c = 0; c < cols; c++)
            {
                var col = s.Columns[c];
                col.Width = (float)(xs.GetColumnWidth(c) * 7f / 256f);
                if (xs.IsColumnHidden(c)) col.Visible = false;
            }
            var eval = wb.GetCreationHelper().CreateFormulaEvaluator();
            for (int r = 0; r < rows; r++)
            {
                var row = xs.GetRow(r);
                if (row == null) continue;
                if (row.Height != xs.DefaultRowHeight) s.Rows[r].Height = (float)(row.HeightInPoints * 96f / 72f);
                if (row.ZeroHeight) s.Rows[r].Visible = false;
                foreach (var cell in row.Cells)
                {
                    var d = s.Data.GetOrCreate(r, cell.ColumnIndex);
                    if (d == null) continue;
                    d.XlsStyle = cell.CellStyle;
                    var type = cell.CellType;
                    if (type == NPOI.SS.UserModel.CellType.Formula)
                    {
                        d.Formula = cell.CellFormula;
                        d.Value = ReadValue(cell, cell.CachedFormulaResultType);   // Excel's last result, for formulas not worked out here
                    }
                    else d.Value = ReadValue(cell, type);
                    // Only font, alignment, lock and text format reach the sheet from the cell
                    // style; fill colours and borders are not shown, unlike Spread's import,
                    // though the style is still kept in XlsStyle for saving.
                    var st = cell.CellStyle;
                    if (st != null)
                    {
                        var f = st.GetFont(wb);
                        if (f != null)
                        {
                            var fs = (f.IsBold ? System.Drawing.FontStyle.Bold : 0) | (f.IsItalic ? System.Drawing.FontStyle.Italic : 0) | (f.Underline != FontUnderlineType.None ? System.Drawing.FontStyle.Underline : 0);
                            try { d.Font = new System.Drawing.Font(f.FontName, (float)Math.Max(f.FontHeightInPoints, 1), fs); } catch (Exception) { }
                        }
                        d.HAlign = st.Alignment == HorizontalAlignment.Center || st.Alignment == HorizontalAlignment.CenterSelection ? CellHorizontalAlignment.Center
                                 : st.Alignment == HorizontalAlignment.Right ? CellHorizontalAlignment.Right
                                 : st.Alignment == HorizontalAlignment.Left ? CellHorizontalAlignment.Left : (CellHorizontalAlignment?)null;
                        d.VAlign = st.VerticalAlignment == VerticalAlignment.Center ? CellVerticalAlignment.Center
                                 : st.VerticalAlignment == VerticalAlignment.Top ? CellVerticalAlignment.Top : (CellVerticalAlignment?)null;
                        if (xs.Protect) d.Locked = st.IsLocked;
                        if (st.GetDataFormatString() == "@") d.CellType = new FarPoint.Win.Spread.CellType.TextCellType();   // Excel's text format
                    }
                }
            }
            foreach (var m in xs.MergedRegions) s.Data.SetSpan(m.FirstRow, m.FirstColumn, m.LastRow - m.FirstRow + 1, m.LastColumn - m.FirstColumn + 1);
            s.Data.Grow = true;
            return s;
        }

        static object ReadValue(ICell cell, NPOI.SS.UserModel.CellType type)
        {
            switch (type)
            {
                case NPOI.SS.UserModel.CellType.Numeric:
                    if (DateUtil.IsCellDateFormatted(cell)) return cell.DateCellValue;
                    return cell.NumericCellValue;
                case NPOI.SS.UserModel.CellType.String: return cell.StringCellValue;
                case NPOI.SS.UserModel.CellType.Boolean: return cell.BooleanCellValue;
                default: return null;
            }
        }

        public bool SaveExcel(string fileName) => SaveExcel(fileName, ExcelSaveFlags.NoFlagsSet);
        public bool SaveExcel(string fileName, ExcelSaveFlags flags)
        {
            try { using (var fs = File.Create(fileName)) return SaveExcel(fs, flags); }
            catch (Exception) { return false; }
        }
        public bool SaveExcel(Stream stream) => SaveExcel(stream, ExcelSaveFlags.NoFlagsSet);

        /// <summary>Writes all sheets (values, formulas, spans, widths, heights, print settings) to the stream.
        /// A new book is .xlsx when the stream is a file named *.xlsx, else .xls; an opened book keeps its kind.</summary>
        public bool SaveExcel(Stream stream, ExcelSaveFlags flags)
        {
            // The flags argument is ignored here as well, while Spread's save flags choose what is
            // written.
            EndEdit(true);
            try
            {
                // Here the .xlsx kind follows the file name, whereas Spread picks the workbook
                // format through its save flags.
                bool xlsx = stream is FileStream f && f.Name.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase);
                var wb = book ?? (xlsx ? (IWorkbook)new XSSFWorkbook() : new HSSFWorkbook());
                var styles = new HashSet<ICellStyle>(SameStyle.Instance);   // NPOI's styles compare by value: a template's copy must not pass
                for (short i = 0; i < wb.NumCellStyles; i++) styles.Add(wb.GetCellStyleAt(i));
                while (wb.NumberOfSheets > Sheets.Count) wb.RemoveSheetAt(wb.NumberOfSheets - 1);
                for (int i = 0; i < Sheets.Count; i++)
                {
                    var name = SafeName(Sheets[i].SheetName, i);
                    if (i < wb.NumberOfSheets) { if (wb.GetSheetName(i) != name && wb.GetSheetIndex(name) < 0) wb.SetSheetName(i, name); }
                    else wb.CreateSheet(wb.GetSheetIndex(name) < 0 ? name : "Sheet" + (i + 1));
                }
                ICellStyle dateStyle = null;
                for (int i = 0; i < Sheets.Count; i++) WriteSheet(wb, wb.GetSheetAt(i), Sheets[i], styles, ref dateStyle);
                wb.Write(stream, true);
                return true;
            }
            catch (Exception ex)
            {
                System.Diagnostics.Trace.WriteLine("SaveExcel: " + ex);
                return false;
            }
        }

        sealed class SameStyle : IEqualityComparer<ICellStyle>
        {
            public static readonly SameStyle Instance = new SameStyle();
            public bool Equals(ICellStyle a, ICellStyle b) => ReferenceEquals(a, b);
            public int GetHashCode(ICellStyle st) => System.Runtime.CompilerServices.RuntimeHelpers.GetHashCode(st);
        }

        static string SafeName(string n, int i)
        {
            if (string.IsNullOrEmpty(n)) return "Sheet" + (i + 1);
            foreach (var ch in new[] { '\\', '/', '?', '*', '[', ']', ':' }) n = n.Replace(ch, '_');
            return n.Length > 31 ? n.Substring(0, 31) : n;
        }

        static void WriteSheet(IWorkbook wb, ISheet xs, SheetView s, HashSet<ICellStyle> styles, ref ICellStyle dateStyle)
        {
            int maxRows = wb is HSSFWorkbook ? 65536 : 1048576, maxCols = wb is HSSFWorkbook ? 256 : 16384;
            for (int r = xs.LastRowNum; r >= 0; r--) { var old = xs.GetRow(r); if (old != null) xs.RemoveRow(old); }
            while (xs.NumMergedRegions > 0) xs.RemoveMergedRegion(xs.NumMergedRegions - 1);

            int cols = Math.Min(s.ColumnCount, maxCols);
            for (int c = 0; c < cols; c++)
            {
                var cd = s.Data.Column(c, false);
                if (cd != null && cd.Width >= 0) xs.SetColumnWidth(c, (int)Math.Min(255 * 256, Math.Max(0, cd.Width * 256f / 7f)));
                xs.SetColumnHidden(c, cd != null && !cd.Visible);
            }
            for (int r = 0; r < Math.Min(s.RowCount, maxRows); r++)
            {
                var rd = s.Data.Row(r, false);
                if (rd == null) continue;
                bool hasCells = rd.Cells != null && rd.Cells.Count > 0;
                if (!hasCells && rd.Height < 0 && rd.Visible && !rd.PageBreak) continue;
                var row = xs.CreateRow(r);
                if (rd.Height >= 0) row.HeightInPoints = rd.Height * 72f / 96f;
                if (!rd.Visible) row.ZeroHeight = true;
                if (rd.PageBreak && r > 0) xs.SetRowBreak(r - 1);
                if (!hasCells) continue;
                foreach (var kv in rd.Cells)
                {
                    if (kv.Key >= cols) continue;
                    var d = kv.Value;
                    var cell = row.CreateCell(kv.Key);
                    if (d.XlsStyle is ICellStyle st && styles.Contains(st)) cell.CellStyle = st;
                    if (d.Formula != null)
                    {
                        try { cell.SetCellFormula(d.Formula); continue; }
                        catch (Exception) { }
                        WriteValue(cell, s.GetValue(r, kv.Key), wb, ref dateStyle);
                    }
                    else WriteValue(cell, d.Value, wb, ref dateStyle);
                }
            }
            foreach (var sp in s.Data.Spans)
                if (sp.Row < maxRows && sp.Column < maxCols)
                    try { xs.AddMergedRegion(new CellRangeAddress(sp.Row, Math.Min(sp.Row + sp.RowCount, maxRows) - 1, sp.Column, Math.Min(sp.Column + sp.ColumnCount, maxCols) - 1)); } catch (Exception) { }

            xs.ForceFormulaRecalculation = true;
            var pi = s.PrintInfo;
            if (pi != null)
            {
                if (pi.Orientation != PrintOrientation.Auto) xs.PrintSetup.Landscape = pi.Orientation == PrintOrientation.Landscape;
                if (pi.ZoomFactor > 0 && Math.Abs(pi.ZoomFactor - 1f) > 0.001f) xs.PrintSetup.Scale = (short)Math.Max(10, Math.Min(400, pi.ZoomFactor * 100));
                xs.DisplayGridlines = true; xs.IsPrintGridlines = pi.ShowGrid;
                if (pi.PrintType == PrintType.CellRange && pi.RowEnd >= pi.RowStart && pi.ColEnd >= pi.ColStart)
                    wb.SetPrintArea(wb.GetSheetIndex(xs), pi.ColStart, Math.Min(pi.ColEnd, maxCols - 1), pi.RowStart, Math.Min(pi.RowEnd, maxRows - 1));
            }
        }

        static void WriteValue(ICell cell, object v, IWorkbook wb, ref ICellStyle dateStyle)
        {
            switch (v)
            {
                case null: case DBNull _: return;
                case string str: cell.SetCellValue(str); return;
                case bool b: cell.SetCellValue(b); return;
                case DateTime t:
                    cell.SetCellValue(t);
                    if (!DateUtil.IsCellDateFormatted(cell))
                    {
                        if (dateStyle == null) { dateStyle = wb.CreateCellStyle(); dateStyle.DataFormat = wb.CreateDataFormat().GetFormat("yyyy/mm/dd"); }
                        cell.CellStyle = dateStyle;
                    }
                    return;
                case sbyte _: case byte _: case short _: case ushort _: case int _: case uint _: case long _: case ulong _: case float _: case double _: case decimal _:
                    cell.SetCellValue(Convert.ToDouble(v)); return;
                default: cell.SetCellValue(Convert.ToString(v)); return;
            }
        }
    }
}
