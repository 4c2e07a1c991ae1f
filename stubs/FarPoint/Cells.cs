// Stands in for FarPoint Spread: cells, rows, columns, headers and their collections, as views on the sheet's store.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace FarPoint.Win.Spread
{
    /// <summary>One cell or a block of cells; reading takes the top-left cell, writing sets every cell of the block.</summary>
    public class Cell
    {
        internal readonly SheetView Sheet;
        internal readonly Area Area;
        readonly int r1, c1, r2, c2;

        internal Cell(SheetView sheet, Area area, int row, int column, int row2, int column2)
        { Sheet = sheet; Area = area; r1 = row; c1 = column; r2 = row2; c2 = column2; }

        public int Row => r1;
        public int Column => c1;

        void Each(Action<CellData> set)
        {
            for (int r = r1; r <= r2; r++)
                for (int c = c1; c <= c2; c++) { var d = Area.GetOrCreate(r, c); if (d != null) set(d); }
            Sheet.Changed();
        }
        CellData Top => Area.Get(r1, c1);

        public object Value
        {
            get => Area == Sheet.Data ? Sheet.GetValue(r1, c1) : Top?.Value;
            set => Each(d => { d.Value = value; d.Formula = null; });
        }
        public string Text
        {
            get => Sheet.CellText(Area, r1, c1);
            set { for (int r = r1; r <= r2; r++) for (int c = c1; c <= c2; c++) Sheet.SetCellText(Area, r, c, value); }
        }
        public object Tag { get => Top?.Tag; set => Each(d => d.Tag = value); }
        public string Note { get => Top?.Note; set => Each(d => d.Note = value); }
        public NoteStyle NoteStyle { get => Top?.NoteStyle ?? NoteStyle.Hidden; set => Each(d => d.NoteStyle = value); }
        public Size NoteIndicatorSize { get => Top?.NoteIndicatorSize ?? Size.Empty; set => Each(d => d.NoteIndicatorSize = value); }
        public object ParseFormatInfo { get => Top?.ParseFormatInfo; set => Each(d => d.ParseFormatInfo = value); }
        public string ParseFormatString { get => Top?.ParseFormatString; set => Each(d => d.ParseFormatString = value); }

        public CellType.ICellType CellType
        {
            get => (CellType.ICellType)Area.Style(r1, c1, s => s.CellType);
            set => Each(d => d.CellType = value);
        }
        public bool Locked { get => Area.StyleV(r1, c1, s => s.Locked) ?? false; set => Each(d => d.Locked = value); }
        public bool CanFocus { get => Area.StyleV(r1, c1, s => s.CanFocus) ?? true; set => Each(d => d.CanFocus = value); }
        public bool TabStop { get => Area.StyleV(r1, c1, s => s.TabStop) ?? true; set => Each(d => d.TabStop = value); }
        public Color BackColor { get => Area.StyleV(r1, c1, s => s.BackColor) ?? Color.Empty; set => Each(d => d.BackColor = value); }
        public Color ForeColor { get => Area.StyleV(r1, c1, s => s.ForeColor) ?? Color.Empty; set => Each(d => d.ForeColor = value); }
        /// <summary>The cell's font, else its row's, column's or the sheet's, else the control's font.</summary>
        public Font Font { get => Area.Style(r1, c1, s => s.Font) ?? Sheet.DefaultFont; set => Each(d => d.Font = value); }
        public CellHorizontalAlignment HorizontalAlignment
        { get => Area.StyleV(r1, c1, s => s.HAlign) ?? CellHorizontalAlignment.General; set => Each(d => d.HAlign = value); }
        public CellVerticalAlignment VerticalAlignment
        { get => Area.StyleV(r1, c1, s => s.VAlign) ?? CellVerticalAlignment.General; set => Each(d => d.VAlign = value); }
        public FarPoint.Win.VisualStyles VisualStyles
        { get => Area.StyleV(r1, c1, s => s.VisualStyles) ?? FarPoint.Win.VisualStyles.Auto; set => Each(d => d.VisualStyles = value); }

        public int RowSpan
        {
            get { var s = Area.SpanAt(r1, c1); return s != null && s.Row == r1 && s.Column == c1 ? s.RowCount : 1; }
            set { Area.SetSpan(r1, c1, value, ColumnSpan); Sheet.Changed(); }
        }
        public int ColumnSpan
        {
            get { var s = Area.SpanAt(r1, c1); return s != null && s.Row == r1 && s.Column == c1 ? s.ColumnCount : 1; }
            set { Area.SetSpan(r1, c1, RowSpan, value); Sheet.Changed(); }
        }
    }

    /// <summary>Cells of an area: Cells(r, c), Cells(r1, c1, r2, c2) and Cells.Get(r, c).</summary>
    public class Cells
    {
        readonly SheetView sheet; readonly Area area;
        internal Cells(SheetView s, Area a) { sheet = s; area = a; }
        public Cell this[int row, int column] => new Cell(sheet, area, row, column, row, column);
        public Cell this[int row, int column, int row2, int column2] =>
            new Cell(sheet, area, Math.Min(row, row2), Math.Min(column, column2), Math.Max(row, row2), Math.Max(column, column2));
        public Cell Get(int row, int column) => this[row, column];
    }

    /// <summary>A column (index -1 is the default column of the area).</summary>
    public class Column
    {
        readonly SheetView sheet; readonly Area area; readonly int index;
        internal Column(SheetView s, Area a, int i) { sheet = s; area = a; index = i; }
        ColumnData D => index < 0 ? area.DefaultColumn : area.Column(index, true) ?? new ColumnData();
        T Set<T>(T v) { sheet.Changed(); return v; }

        public int Index => index;
        public float Width
        {
            get => index < 0 ? area.DefaultColumnWidth : area.ColumnWidth(index);
            set { if (index < 0) area.DefaultColumnWidth = value; else D.Width = value; sheet.Changed(); }
        }
        public bool Visible { get => D.Visible; set => D.Visible = Set(value); }
        public bool Resizable { get => D.Resizable; set => D.Resizable = value; }
        public string Label { get => D.Label; set => D.Label = Set(value); }
        public object Tag { get => D.Tag; set => D.Tag = value; }
        public bool AllowAutoSort { get => D.AllowAutoSort; set => D.AllowAutoSort = value; }
        public bool ShowSortIndicator { get => D.ShowSortIndicator; set => D.ShowSortIndicator = Set(value); }
        public Model.SortIndicator SortIndicator { get => D.SortIndicator; set => D.SortIndicator = Set(value); }
        public int AutoSortIndex { get => D.AutoSortIndex; set => D.AutoSortIndex = value; }
        public CellType.ICellType CellType { get => (CellType.ICellType)D.CellType; set => D.CellType = Set(value); }
        public bool Locked { get => D.Locked ?? false; set => D.Locked = value; }
        public bool CanFocus { get => D.CanFocus ?? true; set => D.CanFocus = value; }
        public bool TabStop { get => D.TabStop ?? true; set => D.TabStop = value; }
        public Color BackColor { get => D.BackColor ?? Color.Empty; set => D.BackColor = Set(value); }
        public Color ForeColor { get => D.ForeColor ?? Color.Empty; set => D.ForeColor = Set(value); }
        public Font Font { get => D.Font ?? area.Default.Font ?? sheet.DefaultFont; set => D.Font = Set(value); }
        public CellHorizontalAlignment HorizontalAlignment { get => D.HAlign ?? CellHorizontalAlignment.General; set => D.HAlign = Set(value); }
        public CellVerticalAlignment VerticalAlignment { get => D.VAlign ?? CellVerticalAlignment.General; set => D.VAlign = Set(value); }
        public FarPoint.Win.VisualStyles VisualStyles { get => D.VisualStyles ?? FarPoint.Win.VisualStyles.Auto; set => D.VisualStyles = value; }
    }

    /// <summary>A row (index -1 is the default row of the area).</summary>
    public class Row
    {
        readonly SheetView sheet; readonly Area area; readonly int index;
        internal Row(SheetView s, Area a, int i) { sheet = s; area = a; index = i; }
        RowData D => index < 0 ? area.DefaultRow : area.Row(index, true) ?? new RowData();
        T Set<T>(T v) { sheet.Changed(); return v; }

        public int Index => index;
        public float Height
        {
            get => index < 0 ? area.DefaultRowHeight : area.RowHeight(index);
            set { if (index < 0) area.DefaultRowHeight = value; else D.Height = value; sheet.Changed(); }
        }
        public bool Visible { get => D.Visible; set => D.Visible = Set(value); }
        public bool Resizable { get => D.Resizable; set => D.Resizable = value; }
        public string Label { get => D.Label; set => D.Label = Set(value); }
        public object Tag { get => D.Tag; set => D.Tag = value; }
        public bool Locked { get => D.Locked ?? false; set => D.Locked = value; }
        public bool CanFocus { get => D.CanFocus ?? true; set => D.CanFocus = value; }
        public Color BackColor { get => D.BackColor ?? Color.Empty; set => D.BackColor = Set(value); }
        public Color ForeColor { get => D.ForeColor ?? Color.Empty; set => D.ForeColor = Set(value); }
        public Font Font { get => D.Font ?? area.Default.Font ?? sheet.DefaultFont; set => D.Font = Set(value); }
        public CellHorizontalAlignment HorizontalAlignment { get => D.HAlign ?? CellHorizontalAlignment.General; set => D.HAlign = Set(value); }
        public CellVerticalAlignment VerticalAlignment { get => D.VAlign ?? CellVerticalAlignment.General; set => D.VAlign = Set(value); }
        public FarPoint.Win.VisualStyles VisualStyles { get => D.VisualStyles ?? FarPoint.Win.VisualStyles.Auto; set => D.VisualStyles = value; }
    }

    public class Columns
    {
        readonly SheetView sheet; readonly Area area;
        internal Columns(SheetView s, Area a) { sheet = s; area = a; }
        public Column this[int index] => new Column(sheet, area, index);
        public Column Get(int index) => this[index];
        public Column Default => new Column(sheet, area, -1);
        public int Count { get => area.ColumnCount; set => sheet.SetColumnCount(area, value); }
    }

    public class Rows
    {
        readonly SheetView sheet; readonly Area area;
        internal Rows(SheetView s, Area a) { sheet = s; area = a; }
        public Row this[int index] => new Row(sheet, area, index);
        public Row Get(int index) => this[index];
        public Row Default => new Row(sheet, area, -1);
        public int Count { get => area.RowCount; set => sheet.SetRowCount(area, value); }
    }

    /// <summary>Default settings of an area (the designers also set the named parent style and note colour).</summary>
    public class StyleInfo
    {
        readonly StyleData d;
        internal StyleInfo(StyleData data) { d = data; }
        internal StyleInfo() { d = new StyleData(); }
        /// <summary>
        /// Parent is only stored and no named style is looked up, so nothing is inherited from it,
        /// whereas in FarPoint Spread the named parent style supplies every setting this style
        /// leaves unset.
        /// </summary>
        public string Parent { get; set; }
        public Color NoteIndicatorColor { get; set; }
        public Color BackColor { get => d.BackColor ?? Color.Empty; set => d.BackColor = value; }
        public Color ForeColor { get => d.ForeColor ?? Color.Empty; set => d.ForeColor = value; }
        public Font Font { get => d.Font; set => d.Font = value; }
        public bool Locked { get => d.Locked ?? false; set => d.Locked = value; }
        public CellType.ICellType CellType { get => (CellType.ICellType)d.CellType; set => d.CellType = value; }
        public CellHorizontalAlignment HorizontalAlignment { get => d.HAlign ?? CellHorizontalAlignment.General; set => d.HAlign = value; }
        public CellVerticalAlignment VerticalAlignment { get => d.VAlign ?? CellVerticalAlignment.General; set => d.VAlign = value; }
        public FarPoint.Win.VisualStyles VisualStyles { get => d.VisualStyles ?? FarPoint.Win.VisualStyles.Auto; set => d.VisualStyles = value; }
    }

    /// <summary>Common part of the column header, row header and column footer.</summary>
    public class HeaderBase
    {
        internal readonly SheetView Sheet; internal readonly Area Area;
        internal HeaderBase(SheetView s, Area a) { Sheet = s; Area = a; DefaultStyle = new StyleInfo(a.Default); }
        public Cells Cells => new Cells(Sheet, Area);
        public Columns Columns => new Columns(Sheet, Area);
        public Rows Rows => new Rows(Sheet, Area);
        public StyleInfo DefaultStyle { get; }
        public HeaderAutoText AutoText { get; set; }
        public bool Visible { get => visible; set { visible = value; Sheet.Changed(); } }
        bool visible = true;
        public GridLine HorizontalGridLine { get; set; }
        public GridLine VerticalGridLine { get; set; }
    }

    public class ColumnHeader : HeaderBase
    {
        internal ColumnHeader(SheetView s, Area a) : base(s, a) { AutoText = HeaderAutoText.Letters; }
        public int RowCount { get => Area.RowCount; set { Area.Resize(Area.Rows, value); Sheet.Changed(); } }
    }

    public class RowHeader : HeaderBase
    {
        internal RowHeader(SheetView s, Area a) : base(s, a) { AutoText = HeaderAutoText.Numbers; }
        public int ColumnCount { get => Area.ColumnCount; set { Area.Resize(Area.Columns, value); Sheet.Changed(); } }
    }

    public class ColumnFooter : HeaderBase
    {
        internal ColumnFooter(SheetView s, Area a) : base(s, a) { Visible = false; }
    }

    /// <summary>Alternating row settings kept for the designers; BackColor is used when drawing.</summary>
    public class AlternatingRow
    {
        public Color BackColor { get; set; }
        public Color ForeColor { get; set; }
        public CellVerticalAlignment VerticalAlignment { get; set; }
        public CellHorizontalAlignment HorizontalAlignment { get; set; }
    }

    public class AlternatingRows
    {
        readonly List<AlternatingRow> list = new List<AlternatingRow> { new AlternatingRow(), new AlternatingRow() };
        public AlternatingRow this[int i] { get { while (list.Count <= i) list.Add(new AlternatingRow()); return list[i]; } }
        public AlternatingRow Get(int i) => this[i];
        internal int Count => list.Count;
    }
}
