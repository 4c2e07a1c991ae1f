// Stands in for FarPoint Spread: the cell store behind a sheet (rows of cells, column settings, spans).
using System.Collections.Generic;
using System.Drawing;

namespace FarPoint.Win.Spread
{
    /// <summary>Settings a cell, row or column can carry; null means "take it from the level below".</summary>
    internal class StyleData
    {
        public object CellType;
        public bool? Locked, CanFocus, TabStop;
        public Color? BackColor, ForeColor;
        public Font Font;
        public CellHorizontalAlignment? HAlign;
        public CellVerticalAlignment? VAlign;
        public FarPoint.Win.VisualStyles? VisualStyles;

        public void CopyStyleFrom(StyleData s)
        {
            CellType = s.CellType; Locked = s.Locked; CanFocus = s.CanFocus; TabStop = s.TabStop;
            BackColor = s.BackColor; ForeColor = s.ForeColor; Font = s.Font; HAlign = s.HAlign; VAlign = s.VAlign; VisualStyles = s.VisualStyles;
        }
    }

    internal class CellData : StyleData
    {
        public object Value, Tag, ParseFormatInfo;
        public object XlsStyle;   // the workbook cell style the cell came with (kept when the book is saved again)
        public string Formula, Note, ParseFormatString;
        public NoteStyle NoteStyle;
        public Size NoteIndicatorSize;
        public CellData Clone() { var c = (CellData)MemberwiseClone(); return c; }
    }

    internal class RowData : StyleData
    {
        public Dictionary<int, CellData> Cells;        // cells of the data area (or of a header row)
        public Dictionary<int, CellData> HeaderCells;  // cells of the row header for this row
        public float Height = -1;
        public bool Visible = true, Resizable = true, PageBreak;
        public string Label;
        public object Tag;
    }

    internal class ColumnData : StyleData
    {
        public float Width = -1;
        public bool Visible = true, Resizable = true, AllowAutoSort, ShowSortIndicator = true;
        public string Label;
        public object Tag;
        public FarPoint.Win.Spread.Model.SortIndicator SortIndicator;
        public int AutoSortIndex = -1;
    }

    /// <summary>
    /// One rectangular part of a sheet: the data area, the column header or the row header.
    /// The column header shares its column list with the data area; the row header shares the row list
    /// (its cells live in RowData.HeaderCells so that they move with sorted rows).
    /// </summary>
    internal class Area
    {
        public List<RowData> Rows;
        public List<ColumnData> Columns;
        public readonly bool RowHeader, ColumnHeader;
        public readonly StyleData Default = new StyleData();
        public readonly RowData DefaultRow = new RowData();
        public readonly ColumnData DefaultColumn = new ColumnData();
        public readonly List<Model.CellRange> Spans = new List<Model.CellRange>();
        public float DefaultRowHeight = 20, DefaultColumnWidth = 60;

        public Area(List<RowData> rows, List<ColumnData> cols, bool rowHeader, bool columnHeader = false)
        { Rows = rows; Columns = cols; RowHeader = rowHeader; ColumnHeader = columnHeader; }

        public int RowCount => Rows.Count;
        public int ColumnCount => Columns.Count;

        public static void Resize<T>(List<T> list, int n) where T : class
        {
            if (n < 0) n = 0;
            if (list.Count > n) list.RemoveRange(n, list.Count - n);
            while (list.Count < n) list.Add(null);
        }

        public RowData Row(int r, bool create)
        {
            if (r < 0 || r >= Rows.Count) return null;
            var d = Rows[r];
            if (d == null && create) Rows[r] = d = new RowData();
            return d;
        }

        public ColumnData Column(int c, bool create)
        {
            if (c < 0 || c >= Columns.Count) return null;
            var d = Columns[c];
            if (d == null && create) Columns[c] = d = new ColumnData();
            return d;
        }

        Dictionary<int, CellData> Dict(RowData rd, bool create)
        {
            if (RowHeader) { if (rd.HeaderCells == null && create) rd.HeaderCells = new Dictionary<int, CellData>(); return rd.HeaderCells; }
            if (rd.Cells == null && create) rd.Cells = new Dictionary<int, CellData>();
            return rd.Cells;
        }

        public CellData Get(int r, int c)
        {
            var rd = Row(r, false);
            if (rd == null) return null;
            var d = Dict(rd, false);
            return d != null && d.TryGetValue(c, out var cd) ? cd : null;
        }

        /// <summary>A sheet read from a workbook grows when a cell past its used range is written, as a worksheet does.</summary>
        public bool Grow;

        public CellData GetOrCreate(int r, int c)
        {
            if (Grow && r >= 0 && c >= 0 && r < 1048576 && c < 16384)
            {
                if (r >= Rows.Count) Resize(Rows, r + 1);
                if (c >= Columns.Count) Resize(Columns, c + 1);
            }
            int cols = RowHeader ? HeaderColumnCount : Columns.Count;
            if (c < 0 || c >= cols) return null;
            var rd = Row(r, true);
            if (rd == null) return null;
            var d = Dict(rd, true);
            if (!d.TryGetValue(c, out var cd)) d[c] = cd = new CellData();
            return cd;
        }

        public void Put(int r, int c, CellData data)
        {
            var rd = Row(r, data != null);
            if (rd == null) return;
            var d = Dict(rd, data != null);
            if (d == null) return;
            if (data == null) d.Remove(c); else d[c] = data;
        }

        /// <summary>For the row header: its own number of columns (its column settings are in Columns).</summary>
        public int HeaderColumnCount => Columns.Count;

        /// <summary>Looks a setting up through cell, row, column and area defaults.</summary>
        public T Style<T>(int r, int c, System.Func<StyleData, T> pick) where T : class
        {
            var cd = Get(r, c); T v;
            if (cd != null && (v = pick(cd)) != null) return v;
            var rd = RowHeader ? null : Row(r, false);
            if (rd != null && (v = pick(rd)) != null) return v;
            var col = ColumnHeader ? null : Column(c, false);
            if (col != null && (v = pick(col)) != null) return v;
            if ((v = pick(DefaultRow)) != null) return v;
            if ((v = pick(DefaultColumn)) != null) return v;
            return pick(Default);
        }

        public T? StyleV<T>(int r, int c, System.Func<StyleData, T?> pick) where T : struct
        {
            var cd = Get(r, c); T? v;
            if (cd != null && (v = pick(cd)).HasValue) return v;
            var rd = RowHeader ? null : Row(r, false);
            if (rd != null && (v = pick(rd)).HasValue) return v;
            var col = ColumnHeader ? null : Column(c, false);
            if (col != null && (v = pick(col)).HasValue) return v;
            if ((v = pick(DefaultRow)).HasValue) return v;
            if ((v = pick(DefaultColumn)).HasValue) return v;
            return pick(Default);
        }

        public float RowHeight(int r) { var d = Row(r, false); return d != null && d.Height >= 0 ? d.Height : DefaultRowHeight; }
        public float ColumnWidth(int c) { var d = Column(c, false); return d != null && d.Width >= 0 ? d.Width : DefaultColumnWidth; }
        public bool RowVisible(int r) { var d = Row(r, false); return d == null || d.Visible; }
        public bool ColumnVisible(int c) { var d = Column(c, false); return d == null || d.Visible; }

        public void SetSpan(int r, int c, int rowCount, int colCount)
        {
            Spans.RemoveAll(s => s.Row == r && s.Column == c);
            if (rowCount > 1 || colCount > 1) Spans.Add(new Model.CellRange(r, c, System.Math.Max(rowCount, 1), System.Math.Max(colCount, 1)));
        }

        public Model.CellRange SpanAt(int r, int c)
        {
            foreach (var s in Spans) if (s.Contains(r, c)) return s;
            return null;
        }
    }
}
