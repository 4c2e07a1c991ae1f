// Stands in for FarPoint Spread: a sheet (cell store, headers, spans, selection, sorting, clipboard, protection).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Text;
using FarPoint.Win.Spread.Model;

namespace FarPoint.Win.Spread
{
    /// <summary>A sort key: column and direction, optionally a comparer.</summary>
    public class SortInfo
    {
        public SortInfo(int index, bool ascending) { Index = index; Ascending = ascending; }
        public SortInfo(int index, bool ascending, IComparer comparer) : this(index, ascending) { Comparer = comparer; }
        public int Index { get; set; }
        public bool Ascending { get; set; }
        public IComparer Comparer { get; set; }
    }

    public class SheetView : ISupportInitialize
    {
        internal readonly List<RowData> RowList = new List<RowData>();
        internal readonly List<ColumnData> ColumnList = new List<ColumnData>();
        internal Area Data, ColHeader, RowHdr, Footer;
        internal readonly List<CellRange> Selections = new List<CellRange>();
        int activeRow, activeColumn;

        public SheetView() { Reset(); }
        public SheetView(string sheetName) : this() { SheetName = sheetName; }

        /// <summary>Clears the sheet back to an empty one of 500 rows and 26 columns.</summary>
        public void Reset()
        {
            RowList.Clear(); ColumnList.Clear();
            Area.Resize(RowList, 500); Area.Resize(ColumnList, 26);
            Data = new Area(RowList, ColumnList, false);
            ColHeader = new Area(new List<RowData> { null }, ColumnList, false, true);
            RowHdr = new Area(RowList, new List<ColumnData> { null }, true) { DefaultColumnWidth = 40 };
            Footer = new Area(new List<RowData>(), ColumnList, false, true);
            ColumnHeader = new ColumnHeader(this, ColHeader);
            RowHeader = new RowHeader(this, RowHdr);
            ColumnFooter = new ColumnFooter(this, Footer);
            AlternatingRows = new AlternatingRows();
            DefaultStyle = new StyleInfo(Data.Default);
            Models = new SheetModels(this);
            PrintInfo = new PrintInfo();
            Selections.Clear(); activeRow = 0; activeColumn = 0;
            Protect = true;   // the designers write only Protect = False, and set Locked on columns to stop edits
            Changed();
        }

        public FpSpread Parent { get; internal set; }
        public string SheetName { get; set; } = "Sheet1";
        public ColumnHeader ColumnHeader { get; private set; }
        public RowHeader RowHeader { get; private set; }
        public ColumnFooter ColumnFooter { get; private set; }
        public AlternatingRows AlternatingRows { get; private set; }
        public StyleInfo DefaultStyle { get; private set; }
        public StyleInfo SheetCornerStyle { get; } = new StyleInfo();
        public StyleInfo ColumnFooterSheetCornerStyle { get; } = new StyleInfo();
        public SheetModels Models { get; private set; }
        public PrintInfo PrintInfo { get; set; }
        public Cells Cells => new Cells(this, Data);
        public Columns Columns => new Columns(this, Data);
        public Rows Rows => new Rows(this, Data);

        /// <summary>With Protect on (the default), Locked cells can't be edited.</summary>
        public bool Protect { get; set; }
        public ReferenceStyle ReferenceStyle { get; set; }
        public SheetSkin ActiveSkin { get; set; }
        public OperationMode OperationMode { get; set; }
        public SelectionPolicy SelectionPolicy { get; set; } = SelectionPolicy.MultiRange;
        public SelectionUnit SelectionUnit { get; set; }
        public SelectionStyles SelectionStyle { get; set; }
        internal Color GrayAreaBackColor = SystemColors.ControlDark;
        public GridLine HorizontalGridLine { get; set; } = new GridLine(GridLineType.Flat, Color.LightGray);
        public GridLine VerticalGridLine { get; set; } = new GridLine(GridLineType.Flat, Color.LightGray);
        public GridLine SheetCornerHorizontalGridLine { get; set; }
        public GridLine SheetCornerVerticalGridLine { get; set; }
        public GridLine ColumnFooterSheetCornerHorizontalGridLine { get; set; }
        public GridLine ColumnFooterSheetCornerVerticalGridLine { get; set; }
        public int FrozenColumnCount { get; set; }
        public int FrozenRowCount { get; set; }
        public int FrozenTrailingRowCount { get; set; }
        public bool AutoSortFrozenRows { get; set; }
        public bool AutoSortTrailingFrozenRows { get; set; }
        public bool Visible { get; set; } = true;
        public bool ShowRowSelector { get; set; }
        public float ZoomFactor { get; set; } = 1f;

        public int RowCount { get => Data.RowCount; set => SetRowCount(Data, value); }
        public int ColumnCount { get => Data.ColumnCount; set => SetColumnCount(Data, value); }

        internal void SetRowCount(Area a, int n) { Area.Resize(a.Rows, n); ClampActive(); Changed(); }
        internal void SetColumnCount(Area a, int n) { Area.Resize(a.Columns, n); ClampActive(); Changed(); }
        void ClampActive()
        {
            if (activeRow >= RowCount) activeRow = Math.Max(RowCount - 1, 0);
            if (activeColumn >= ColumnCount) activeColumn = Math.Max(ColumnCount - 1, 0);
        }

        internal void Changed() { Parent?.SheetChanged(this); }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { Changed(); }

        // ---- values ----
        public object GetValue(int row, int column)
        {
            var d = Data.Get(row, column);
            return d == null ? null : d.Formula != null ? Formulas.Evaluate(this, row, column, d.Formula) ?? d.Value : d.Value;
        }
        public void SetValue(int row, int column, object value)
        {
            var d = Data.GetOrCreate(row, column);
            if (d == null) return;
            d.Value = value; d.Formula = null; Changed();
        }
        internal string GetText(int row, int column) => CellText(Data, row, column);
        internal void SetText(int row, int column, string value) => SetCellText(Data, row, column, value);
        public string GetFormula(int row, int column) => Data.Get(row, column)?.Formula ?? "";
        public void SetFormula(int row, int column, string formula)
        {
            var d = Data.GetOrCreate(row, column);
            if (d == null) return;
            d.Formula = string.IsNullOrEmpty(formula) ? null : formula.TrimStart('=');
            d.Value = null;
            Changed();
        }
        internal string GetNote(int row, int column) => Data.Get(row, column)?.Note;

        /// <summary>Formulas are worked out whenever their cells are read, so reloading or recalculating only redraws.</summary>
        public void LoadFormulas(bool recalculate) => Changed();
        public void RecalculateAll() => Changed();

        /// <summary>The height a row needs to show its text (wrapped in the column widths).</summary>
        public float GetPreferredRowHeight(int row)
        {
            float h = Data.DefaultRowHeight;
            for (int c = 0; c < ColumnCount; c++)
            {
                var d = Data.Get(row, c);
                if (d == null || !Data.ColumnVisible(c)) continue;
                string t = CellText(Data, row, c);
                if (t.Length == 0) continue;
                var font = Data.Style(row, c, x => x.Font) ?? Parent?.Font ?? System.Windows.Forms.Control.DefaultFont;
                var sz = System.Windows.Forms.TextRenderer.MeasureText(t, font, new Size((int)Data.ColumnWidth(c) - 4, int.MaxValue),
                    System.Windows.Forms.TextFormatFlags.WordBreak | System.Windows.Forms.TextFormatFlags.NoPrefix);
                h = Math.Max(h, sz.Height + 4);
            }
            return h;
        }

        internal Font DefaultFont => Parent?.Font ?? System.Windows.Forms.Control.DefaultFont;

        internal CellType.ICellType CellTypeAt(Area a, int r, int c) => (CellType.ICellType)a.Style(r, c, s => s.CellType);

        internal string CellText(Area a, int r, int c)
        {
            var v = a == Data ? GetValue(r, c) : a.Get(r, c)?.Value;
            var ct = CellTypeAt(a, r, c);
            if (ct == null || (ct is CellType.ButtonCellType && v == null && ((CellType.ButtonCellType)ct).Text == null))
                return v == null || v is DBNull ? "" : Convert.ToString(v, CultureInfo.CurrentCulture);
            return ct.Format(v);
        }

        internal void SetCellText(Area a, int r, int c, string text)
        {
            var d = a.GetOrCreate(r, c);
            if (d == null) return;
            var ct = CellTypeAt(a, r, c);
            d.Value = ct == null ? text : ct.Parse(text);
            d.Formula = null;
            Changed();
        }

        internal bool CanFocusCell(int r, int c) => Data.StyleV(r, c, x => x.CanFocus) ?? true;

        internal bool IsLocked(int r, int c)
        {
            if (Parent != null && Parent.OperationModeIsReadOnly(this)) return true;
            return Protect && (Data.StyleV(r, c, s => s.Locked) ?? false);
        }

        // ---- rows / columns ----
        public void AddRows(int row, int count)
        {
            if (count <= 0) return;
            row = Math.Max(0, Math.Min(row, RowCount));
            RowList.InsertRange(row, new RowData[count]);
            ShiftSpans(Data, row, count); ShiftSpans(RowHdr, row, count);
            Changed();
        }
        public void RemoveRows(int row, int count)
        {
            if (row < 0 || row >= RowCount || count <= 0) return;
            count = Math.Min(count, RowCount - row);
            RowList.RemoveRange(row, count);
            Data.Spans.RemoveAll(s => s.Row >= row && s.Row < row + count);
            ShiftSpans(Data, row + count, -count); ShiftSpans(RowHdr, row + count, -count);
            Selections.Clear(); ClampActive(); Changed();
        }
        static void ShiftSpans(Area a, int from, int by)
        {
            for (int i = 0; i < a.Spans.Count; i++)
            {
                var s = a.Spans[i];
                if (s.Row >= from) a.Spans[i] = new CellRange(s.Row + by, s.Column, s.RowCount, s.ColumnCount);
            }
        }

        /// <summary>Puts a page break before the row (used by printing and by SaveExcel).</summary>
        public void SetRowPageBreak(int row, bool value) { var d = Data.Row(row, true); if (d != null) d.PageBreak = value; }

        // ---- spans ----
        public void AddSpanCell(int row, int column, int rowCount, int columnCount) { Data.SetSpan(row, column, rowCount, columnCount); Changed(); }

        // ---- active cell and selection ----
        public int ActiveRowIndex { get => activeRow; set { activeRow = value; Changed(); } }
        public int ActiveColumnIndex { get => activeColumn; set { activeColumn = value; Changed(); } }
        public Cell ActiveCell => Cells[activeRow, activeColumn];
        public Row ActiveRow => Rows[activeRow];
        public Column ActiveColumn => Columns[activeColumn];
        public void SetActiveCell(int row, int column) { activeRow = row; activeColumn = column; Changed(); }

        public void AddSelection(int row, int column, int rowCount, int columnCount)
        {
            if (SelectionPolicy == SelectionPolicy.Single) Selections.Clear();
            Selections.Add(new CellRange(row, column, rowCount, columnCount)); Changed();
        }
        public void ClearSelection() { Selections.Clear(); Changed(); }
        public CellRange[] GetSelections() => Selections.ToArray();
        internal bool IsSelected(int r, int c) => Selections.Any(s => s.Contains(r, c));

        // ---- sorting ----
        internal static int CompareValues(object a, object b)
        {
            bool na = a == null || a is DBNull || (a is string sa && sa.Length == 0);
            bool nb = b == null || b is DBNull || (b is string sb && sb.Length == 0);
            if (na || nb) return na == nb ? 0 : na ? 1 : -1;   // blanks go last
            if (IsNumber(a) && IsNumber(b)) return Convert.ToDouble(a).CompareTo(Convert.ToDouble(b));
            if (a is DateTime da && b is DateTime db) return da.CompareTo(db);
            return string.Compare(Convert.ToString(a, CultureInfo.CurrentCulture), Convert.ToString(b, CultureInfo.CurrentCulture), StringComparison.CurrentCulture);
        }
        static bool IsNumber(object o) => o is sbyte || o is byte || o is short || o is ushort || o is int || o is uint || o is long || o is ulong || o is float || o is double || o is decimal;

        int CompareRows(RowData x, RowData y, SortInfo[] keys)
        {
            foreach (var k in keys)
            {
                if (k == null) continue;
                object vx = null, vy = null;
                if (x?.Cells != null && x.Cells.TryGetValue(k.Index, out var cx)) vx = cx.Value;
                if (y?.Cells != null && y.Cells.TryGetValue(k.Index, out var cy)) vy = cy.Value;
                int r = k.Comparer != null ? k.Comparer.Compare(vx, vy) : CompareValues(vx, vy);
                if (r != 0) return k.Ascending ? r : -r;
            }
            return 0;
        }

        /// <summary>Sorts whole rows (values, settings and row header move together); a stable sort.</summary>
        public bool SortRows(int startRow, int numRows, SortInfo[] sortInfos)
        {
            if (sortInfos == null || startRow < 0 || startRow >= RowCount) return false;
            numRows = Math.Min(numRows, RowCount - startRow);
            var part = RowList.GetRange(startRow, numRows).Select((r, i) => (r, i)).ToList();
            part.Sort((a, b) => { int c = CompareRows(a.r, b.r, sortInfos); return c != 0 ? c : a.i.CompareTo(b.i); });
            for (int i = 0; i < numRows; i++) RowList[startRow + i] = part[i].r;
            Changed();
            return true;
        }
        public bool SortRows(int column, bool ascending, bool showIndicator, IComparer comparer)
        {
            bool ok = SortRows(0, RowCount, new[] { new SortInfo(column, ascending, comparer) });
            if (showIndicator) ShowIndicator(column, ascending);
            return ok;
        }

        /// <summary>Sorts the rows of a block: only the cells inside the block move.</summary>
        public bool SortRange(int row, int column, int rowCount, int columnCount, bool byRows, SortInfo[] sortInfos)
        {
            // With byRows false this stub returns false and leaves the block unsorted, unlike
            // Spread, which then sorts the block's columns instead of its rows.
            if (sortInfos == null || !byRows) return false;
            rowCount = Math.Min(rowCount, RowCount - row); columnCount = Math.Min(columnCount, ColumnCount - column);
            if (rowCount <= 0 || columnCount <= 0) return false;
            var block = new List<(RowData r, int i)>();
            for (int i = 0; i < rowCount; i++)
            {
                var rd = new RowData { Cells = new Dictionary<int, CellData>() };
                for (int c = column; c < column + columnCount; c++) { var d = Data.Get(row + i, c); if (d != null) rd.Cells[c] = d; }
                block.Add((rd, i));
            }
            block.Sort((a, b) => { int c = CompareRows(a.r, b.r, sortInfos); return c != 0 ? c : a.i.CompareTo(b.i); });
            for (int i = 0; i < rowCount; i++)
                for (int c = column; c < column + columnCount; c++)
                    Data.Put(row + i, c, block[i].r.Cells.TryGetValue(c, out var d) ? d : null);
            Changed();
            return true;
        }

        internal void ShowIndicator(int column, bool ascending)
        {
            for (int c = 0; c < ColumnCount; c++) { var d = Data.Column(c, false); if (d != null) d.SortIndicator = SortIndicator.None; }
            Columns[column].SortIndicator = ascending ? SortIndicator.Ascending : SortIndicator.Descending;
        }

        // ---- clipboard ----
        static string clipText, clipEcho;
        static CellData[,] clipCells;

        /// <summary>Copies a block (or the selection, or the active cell) as tab separated text; the cells' settings travel inside the process.</summary>
        public void ClipboardCopy() => ClipboardCopy(Selections.Count > 0 ? Selections[0] : new CellRange(activeRow, activeColumn, 1, 1));
        /// <summary>
        /// The options argument is ignored in this stub, so a copy always takes the cells' text and
        /// settings alike, unlike Spread, where the ClipboardCopyOptions value chooses what is
        /// copied.
        /// </summary>
        public void ClipboardCopy(CellRange range, ClipboardCopyOptions options) => ClipboardCopy(range);
        public void ClipboardCopy(CellRange range)
        {
            int r0 = range.Row < 0 ? 0 : range.Row, c0 = range.Column < 0 ? 0 : range.Column;
            int rc = range.Row < 0 ? RowCount : Math.Min(range.RowCount, RowCount - r0);
            int cc = range.Column < 0 ? ColumnCount : Math.Min(range.ColumnCount, ColumnCount - c0);
            rc = Math.Max(rc, 0); cc = Math.Max(cc, 0);
            var cells = new CellData[rc, cc];
            var sb = new StringBuilder();
            for (int r = 0; r < rc; r++)
            {
                for (int c = 0; c < cc; c++)
                {
                    var d = Data.Get(r0 + r, c0 + c);
                    cells[r, c] = d?.Clone();
                    if (c > 0) sb.Append('\t');
                    sb.Append(CellText(Data, r0 + r, c0 + c).Replace("\r\n", " ").Replace('\n', ' ').Replace('\t', ' '));
                }
                sb.Append("\r\n");
            }
            clipText = sb.ToString(); clipCells = cells; clipEcho = null;
            try
            {
                System.Windows.Forms.Clipboard.SetText(clipText.Length == 0 ? " " : clipText);
                clipEcho = System.Windows.Forms.Clipboard.GetText();   // as the system clipboard hands it back
            }
            catch { }
        }

        /// <summary>Pastes at the active cell: text from the clipboard, or the copied cells with their settings.</summary>
        public void ClipboardPaste() => ClipboardPaste(ClipboardPasteOptions.All);
        public void ClipboardPaste(ClipboardPasteOptions options)
        {
            string text = null;
            try { if (System.Windows.Forms.Clipboard.ContainsText()) text = System.Windows.Forms.Clipboard.GetText(); } catch { }
            int r0 = activeRow, c0 = activeColumn;
            if (clipCells != null && (text == null || text == clipText || text == clipEcho || (text == " " && clipText.Length == 0)))
            {
                for (int r = 0; r < clipCells.GetLength(0) && r0 + r < RowCount; r++)
                    for (int c = 0; c < clipCells.GetLength(1) && c0 + c < ColumnCount; c++)
                    {
                        var d = clipCells[r, c];
                        if (options == ClipboardPasteOptions.Values) SetValue(r0 + r, c0 + c, d?.Value);
                        else Data.Put(r0 + r, c0 + c, d?.Clone());
                    }
            }
            else if (text != null)
            {
                var lines = text.Replace("\r\n", "\n").TrimEnd('\n').Split('\n');
                for (int r = 0; r < lines.Length && r0 + r < RowCount; r++)
                {
                    var parts = lines[r].Split('\t');
                    for (int c = 0; c < parts.Length && c0 + c < ColumnCount; c++) SetCellText(Data, r0 + r, c0 + c, parts[c]);
                }
            }
            Changed();
        }

        public override string ToString() => SheetName;
    }

    /// <summary>The sheet's models; Data reads and writes the sheet's values.</summary>
    public class SheetModels
    {
        internal SheetModels(SheetView s) { Data = new DefaultSheetDataModel(s); }
        public DefaultSheetDataModel Data { get; }
    }
}

namespace FarPoint.Win.Spread.Model
{
    /// <summary>The values of a sheet as a model: SetArray writes a block of values at once.</summary>
    public class DefaultSheetDataModel
    {
        readonly SheetView sheet;
        internal DefaultSheetDataModel(SheetView s) { sheet = s; }
        public void SetArray(int row, int column, Array array) => SetArray(row, column, array, false);
        /// <summary>Writes a one- or two-dimensional array from (row, column); with formulas True, strings starting '=' become formulas.</summary>
        public void SetArray(int row, int column, Array array, bool formulas)
        {
            if (array == null) return;
            if (array.Rank == 1)
            {
                for (int c = 0; c < array.Length; c++) Put(row, column + c, array.GetValue(array.GetLowerBound(0) + c), formulas);
                return;
            }
            int r0 = array.GetLowerBound(0), c0 = array.GetLowerBound(1);
            for (int r = 0; r < array.GetLength(0); r++)
                for (int c = 0; c < array.GetLength(1); c++)
                    Put(row + r, column + c, array.GetValue(r0 + r, c0 + c), formulas);
        }
        void Put(int r, int c, object v, bool formulas)
        {
            if (formulas && v is string s && s.StartsWith("=")) sheet.SetFormula(r, c, s); else sheet.SetValue(r, c, v);
        }
    }
}
