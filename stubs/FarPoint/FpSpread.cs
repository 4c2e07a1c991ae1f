// Stands in for FarPoint Spread: the grid control. It draws the active sheet (headers, cells, spans, selection),
// takes mouse and keyboard input, edits cells and raises the events the forms handle.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread.CellType;
using FarPoint.Win.Spread.Model;

namespace FarPoint.Win.Spread
{
    /// <summary>The look of text tips.</summary>
    public class TextTipAppearance
    {
        public Font Font { get; set; }
        public Color ForeColor { get; set; } = SystemColors.InfoText;
        public Color BackColor { get; set; } = SystemColors.Info;
    }

    /// <summary>The view that raised an event.</summary>
    public class SpreadView
    {
        internal SpreadView(FpSpread owner) { Owner = owner; }
        public FpSpread Owner { get; }
        public TextTipAppearance TextTipAppearance => Owner.TextTipAppearance;
    }

    public class SheetViewCollection : IEnumerable
    {
        readonly FpSpread owner; readonly List<SheetView> list = new List<SheetView>();
        SheetView initial; // the sheet a new spread starts with; the designer's AddRange takes its place
        internal SheetViewCollection(FpSpread o) { owner = o; initial = new SheetView("Sheet1") { Parent = o }; list.Add(initial); }
        public SheetView this[int index] => list[index];
        public int Count { get => list.Count; set { while (list.Count > value) list.RemoveAt(list.Count - 1); while (list.Count < value) Add(new SheetView("Sheet" + (list.Count + 1))); owner.SheetsChanged(); } }
        internal void Add(SheetView sheet) { sheet.Parent = owner; list.Add(sheet); owner.SheetsChanged(); }
        public void AddRange(SheetView[] sheets) { if (list.Count == 1 && list[0] == initial) list.Clear(); initial = null; foreach (var s in sheets) Add(s); }
        public void RemoveAt(int index) { list.RemoveAt(index); owner.SheetsChanged(); }
        internal void Clear() { list.Clear(); owner.SheetsChanged(); }
        public IEnumerator GetEnumerator() => list.GetEnumerator();
    }

    [DefaultEvent("CellClick")]
    public partial class FpSpread : Control, ISupportInitialize
    {
        readonly VScrollBar vbar = new VScrollBar();
        readonly HScrollBar hbar = new HScrollBar();
        readonly ToolTip tip = new ToolTip();
        readonly InputMap focusedMap = new InputMap(), ancestorMap = new InputMap();
        int activeSheetIndex;
        int topRow, leftColumn;
        Control editor;
        int editRow = -1, editColumn = -1;
        bool updating;

        public FpSpread()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer
                     | ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            Sheets = new SheetViewCollection(this);
            View = new SpreadView(this);
            vbar.Dock = DockStyle.Right; hbar.Dock = DockStyle.Bottom;
            vbar.Scroll += (s, e) => { topRow = vbar.Value; Invalidate(); };
            hbar.Scroll += (s, e) => { leftColumn = hbar.Value; Invalidate(); };
            Controls.Add(vbar); Controls.Add(hbar);
            TabStop = true;
            SetUpTip();
        }

        internal SpreadView View { get; }
        public SheetViewCollection Sheets { get; }
        public TextTipAppearance TextTipAppearance { get; } = new TextTipAppearance();

        public SheetView ActiveSheet => Sheets.Count == 0 ? null : Sheets[Math.Min(activeSheetIndex, Sheets.Count - 1)];

        // ---- settings the designers set (kept) ----
        public bool AllowUndo { get; set; }
        public bool AllowUserZoom { get; set; }
        public bool AutoClipboard { get; set; } = true;
        public bool AutoImeMode { get; set; }
        public ClipboardOptions ClipboardOptions { get; set; }
        public SplitBoxPolicy ColumnSplitBoxPolicy { get; set; }
        public SplitBoxPolicy RowSplitBoxPolicy { get; set; }
        public bool EditModePermanent { get; set; }
        public bool EditModeReplace { get; set; }
        public DefaultFocusIndicatorRenderer FocusRenderer { get; set; }
        public ScrollBarInfo HorizontalScrollBar { get; } = new ScrollBarInfo();
        public ScrollBarInfo VerticalScrollBar { get; } = new ScrollBarInfo();
        public ScrollBarPolicy HorizontalScrollBarPolicy { get => hpolicy; set { hpolicy = value; RefreshLayout(); } }
        ScrollBarPolicy hpolicy = ScrollBarPolicy.AsNeeded, vpolicy = ScrollBarPolicy.AsNeeded;
        public ScrollBarTrackPolicy ScrollBarTrackPolicy { get; set; }
        public SelectionBlockOptions SelectionBlockOptions { get; set; } = SelectionBlockOptions.Cells | SelectionBlockOptions.Rows | SelectionBlockOptions.Columns;
        public DefaultSpreadSkins Skin { get; set; }
        public TabStripPolicy TabStripPolicy { get; set; }
        public TitleInfo TitleInfo { get; } = new TitleInfo();
        public FarPoint.Win.VisualStyles VisualStyles { get; set; }
        /// <summary>
        /// Both viewport indexes are ignored, because this stub has a single viewport and only
        /// moves its left column, whereas Spread scrolls the viewport that the indexes name.
        /// </summary>
        public void SetViewportLeftColumn(int rowViewportIndex, int columnViewportIndex, int column) { leftColumn = Math.Max(0, column - FrozenColumns); RefreshLayout(); }
        public void SetViewportLeftColumn(int columnViewportIndex, int column) => SetViewportLeftColumn(0, columnViewportIndex, column);
        /// <summary>
        /// The row viewport index is ignored here, while Spread scrolls the row viewport it names.
        /// </summary>
        public void SetViewportTopRow(int rowViewportIndex, int row) { topRow = Math.Max(0, row); RefreshLayout(); }
        /// <summary>
        /// The body is empty, so nothing happens in this stub, whereas Spread makes the named
        /// viewport the active one.
        /// </summary>
        public void SetActiveViewport(int sheetIndex, int rowViewportIndex, int columnViewportIndex) { }

        void ISupportInitialize.BeginInit() { updating = true; }
        void ISupportInitialize.EndInit() { updating = false; RefreshLayout(); }

        public InputMap GetInputMap(InputMapMode mode) => mode == InputMapMode.WhenFocused ? focusedMap : ancestorMap;

        /// <summary>Scrolls so that the active cell is in view.</summary>
        public void ShowActiveCell(VerticalPosition vertical, HorizontalPosition horizontal)
        {
            // Only Top and Left change the result here. Center, Bottom, Right and the rest just
            // scroll the active row to the top when it is not fully shown, unlike Spread, which
            // places the active cell where the given positions ask.
            var s = ActiveSheet; if (s == null) return;
            if (vertical == VerticalPosition.Top || s.ActiveRowIndex < topRow || !RowFullyShown(s.ActiveRowIndex)) topRow = Math.Max(0, s.ActiveRowIndex);
            if (s.ActiveColumnIndex >= FrozenColumns && (horizontal == HorizontalPosition.Left || s.ActiveColumnIndex - FrozenColumns < leftColumn))
                leftColumn = s.ActiveColumnIndex - FrozenColumns;
            RefreshLayout();
        }

        // ---- events ----
        public event EventHandler<CellClickEventArgs> CellClick;
        public event EventHandler<CellClickEventArgs> CellDoubleClick;
        public event EventHandler<LeaveCellEventArgs> LeaveCell;
        public event EventHandler<ChangeEventArgs> Change;
        public event EventHandler<EditorNotifyEventArgs> EditChange;
        public event EventHandler<EditorNotifyEventArgs> ButtonClicked;
        public event EventHandler<EditModeStartingEventArgs> EditModeStarting;
        public event EventHandler EditModeOn;
        public event EventHandler EditModeOff;
        public event EventHandler<TextTipFetchEventArgs> TextTipFetch;
        public event EventHandler<AutoSortingColumnEventArgs> AutoSortingColumn;
        public event EventHandler<AutoSortedColumnEventArgs> AutoSortedColumn;
        public event EventHandler<ColumnWidthChangingEventArgs> ColumnWidthChanging;

        internal void SheetsChanged() { if (activeSheetIndex >= Sheets.Count) activeSheetIndex = Math.Max(0, Sheets.Count - 1); RefreshLayout(); }
        internal void SheetChanged(SheetView s) { if (!updating && s == ActiveSheet) RefreshLayout(); }
        /// <summary>Only Normal lets cells be edited: the callers browse in ReadOnly, RowMode and SingleSelect and switch to Normal to edit.</summary>
        internal bool OperationModeIsReadOnly(SheetView s) => s.OperationMode != OperationMode.Normal;

        int FrozenColumns => ActiveSheet?.FrozenColumnCount ?? 0;

        protected override void OnResize(EventArgs e) { base.OnResize(e); RefreshLayout(); }

        bool layoutDirty = true;
        /// <summary>Marks the layout (scroll bars, editor place) for renewal at the next paint or hit test.</summary>
        void RefreshLayout()
        {
            layoutDirty = true;
            if (!updating) Invalidate();
        }

        void EnsureLayout()
        {
            if (updating || !layoutDirty) return;
            layoutDirty = false;
            var s = ActiveSheet;
            int rows = s?.RowCount ?? 0, cols = s?.ColumnCount ?? 0;
            vbar.Visible = vpolicy == ScrollBarPolicy.Always || (vpolicy == ScrollBarPolicy.AsNeeded && rows > 0 && (topRow > 0 || !RowFullyShown(rows - 1)));
            hbar.Visible = hpolicy == ScrollBarPolicy.Always || (hpolicy == ScrollBarPolicy.AsNeeded && cols > 0 && (leftColumn > 0 || ColumnX(cols - 1) + (s?.Data.ColumnWidth(cols - 1) ?? 0) > CellsRight));
            topRow = Math.Max(0, Math.Min(topRow, Math.Max(rows - 1, 0)));
            leftColumn = Math.Max(0, Math.Min(leftColumn, Math.Max(cols - FrozenColumns - 1, 0)));
            vbar.Minimum = 0; vbar.Maximum = Math.Max(rows - 1, 0); vbar.LargeChange = 1; vbar.Value = Math.Min(topRow, vbar.Maximum);
            hbar.Minimum = 0; hbar.Maximum = Math.Max(cols - FrozenColumns - 1, 0); hbar.LargeChange = 1; hbar.Value = Math.Min(leftColumn, hbar.Maximum);
            if (editor != null) PlaceEditor();
        }

        // ---- geometry ----
        int HeaderHeight
        {
            get
            {
                var s = ActiveSheet; if (s == null || !s.ColumnHeader.Visible) return 0;
                float h = 0; for (int r = 0; r < s.ColHeader.RowCount; r++) if (s.ColHeader.RowVisible(r)) h += s.ColHeader.RowHeight(r);
                return (int)h;
            }
        }
        int HeaderWidth
        {
            get
            {
                var s = ActiveSheet; if (s == null || !s.RowHeader.Visible) return 0;
                float w = 0; for (int c = 0; c < s.RowHdr.ColumnCount; c++) if (s.RowHdr.ColumnVisible(c)) w += s.RowHdr.ColumnWidth(c);
                return (int)w;
            }
        }
        int CellsRight => ClientSize.Width - (vbar.Visible ? vbar.Width : 0);
        int CellsBottom => ClientSize.Height - (hbar.Visible ? hbar.Height : 0);

        /// <summary>Screen x of a data column, or int.MinValue when scrolled out.</summary>
        int ColumnX(int c)
        {
            var s = ActiveSheet; int x = HeaderWidth;
            int fz = Math.Min(FrozenColumns, s.ColumnCount);
            for (int i = 0; i < fz; i++) { if (i == c) return x; if (s.Data.ColumnVisible(i)) x += (int)s.Data.ColumnWidth(i); }
            if (c < fz + leftColumn) return int.MinValue;
            for (int i = fz + leftColumn; i < c; i++) if (s.Data.ColumnVisible(i)) x += (int)s.Data.ColumnWidth(i);
            return x;
        }
        int RowY(int r)
        {
            var s = ActiveSheet; if (r < topRow) return int.MinValue;
            int y = HeaderHeight;
            for (int i = topRow; i < r; i++) if (s.Data.RowVisible(i)) y += (int)s.Data.RowHeight(i);
            return y;
        }
        bool RowFullyShown(int r)
        {
            var s = ActiveSheet; if (s == null || r < topRow) return false;
            int y = HeaderHeight;
            for (int i = topRow; i <= r && y <= CellsBottom; i++) if (s.Data.RowVisible(i)) y += (int)s.Data.RowHeight(i);
            return y <= CellsBottom;
        }
        IEnumerable<int> ShownColumns()
        {
            var s = ActiveSheet; int fz = Math.Min(FrozenColumns, s.ColumnCount);
            for (int i = 0; i < fz; i++) if (s.Data.ColumnVisible(i)) yield return i;
            int x = ColumnX(fz + leftColumn < s.ColumnCount ? fz + leftColumn : 0);
            for (int i = fz + leftColumn; i < s.ColumnCount && x < CellsRight; i++)
                if (s.Data.ColumnVisible(i)) { yield return i; x += (int)s.Data.ColumnWidth(i); }
        }
        IEnumerable<int> ShownRows()
        {
            var s = ActiveSheet; int y = HeaderHeight;
            for (int i = topRow; i < s.RowCount && y < CellsBottom; i++)
                if (s.Data.RowVisible(i)) { yield return i; y += (int)s.Data.RowHeight(i); }
        }

        /// <summary>Rectangle of a data cell including its span.</summary>
        Rectangle CellRect(Area a, int r, int c)
        {
            var s = ActiveSheet;
            int x, y, w = 0, h = 0;
            var span = a.SpanAt(r, c);
            int rc = 1, cc = 1;
            if (span != null) { r = span.Row; c = span.Column; rc = span.RowCount; cc = span.ColumnCount; }
            if (a == s.RowHdr) { x = 0; for (int i = 0; i < c; i++) if (a.ColumnVisible(i)) x += (int)a.ColumnWidth(i); }
            else x = ColumnX(c);
            if (a == s.ColHeader) { y = 0; for (int i = 0; i < r; i++) if (a.RowVisible(i)) y += (int)a.RowHeight(i); }
            else y = RowY(r);
            for (int i = c; i < c + cc; i++) if (a.ColumnVisible(i)) w += (int)a.ColumnWidth(i);
            for (int i = r; i < r + rc; i++) if (a.RowVisible(i)) h += (int)a.RowHeight(i);
            return new Rectangle(x, y, w, h);
        }

        enum Part { None, Corner, ColumnHeader, RowHeader, Cells }
        Part HitTest(Point p, out int row, out int column)
        {
            row = column = -1;
            EnsureLayout();
            var s = ActiveSheet; if (s == null || p.X >= CellsRight || p.Y >= CellsBottom) return Part.None;
            int hh = HeaderHeight, hw = HeaderWidth;
            if (p.X < hw)
            {
                int x = 0; for (int c = 0; c < s.RowHdr.ColumnCount; c++) { if (!s.RowHdr.ColumnVisible(c)) continue; x += (int)s.RowHdr.ColumnWidth(c); if (p.X < x) { column = c; break; } }
            }
            else foreach (int c in ShownColumns()) { int x = ColumnX(c); if (p.X >= x && p.X < x + s.Data.ColumnWidth(c)) { column = c; break; } }
            if (p.Y < hh)
            {
                int y = 0; for (int r = 0; r < s.ColHeader.RowCount; r++) { if (!s.ColHeader.RowVisible(r)) continue; y += (int)s.ColHeader.RowHeight(r); if (p.Y < y) { row = r; break; } }
            }
            else foreach (int r in ShownRows()) { int y = RowY(r); if (p.Y >= y && p.Y < y + s.Data.RowHeight(r)) { row = r; break; } }
            if (row < 0 || column < 0) return Part.None;
            if (p.X < hw && p.Y < hh) return Part.Corner;
            Area a = p.Y < hh ? s.ColHeader : p.X < hw ? s.RowHdr : s.Data;
            var span = a.SpanAt(row, column);
            if (span != null) { row = span.Row; column = span.Column; }
            return p.Y < hh ? Part.ColumnHeader : p.X < hw ? Part.RowHeader : Part.Cells;
        }

        // ---- painting ----
        protected override void OnPaint(PaintEventArgs e)
        {
            EnsureLayout();
            var g = e.Graphics;
            var s = ActiveSheet;
            g.Clear(s?.GrayAreaBackColor ?? SystemColors.ControlDark);
            if (s == null) return;
            g.SetClip(new Rectangle(0, 0, CellsRight, CellsBottom));
            var rows = new List<int>(ShownRows()); var cols = new List<int>(ShownColumns());
            var grid = new Pen(s.ActiveSkin?.GridLineColor.IsEmpty == false ? s.ActiveSkin.GridLineColor : s.HorizontalGridLine?.Color ?? Color.LightGray);
            var drawn = new HashSet<CellRange>();
            var hw = HeaderWidth; var hh = HeaderHeight;

            // cells
            g.SetClip(new Rectangle(hw, hh, Math.Max(0, CellsRight - hw), Math.Max(0, CellsBottom - hh)));
            foreach (int r in rows)
                foreach (int c in cols)
                {
                    var span = s.Data.SpanAt(r, c);
                    if (span != null) { if (!drawn.Add(span)) continue; }
                    int ar = span?.Row ?? r, ac = span?.Column ?? c;
                    var rect = CellRect(s.Data, ar, ac);
                    if (rect.X == int.MinValue || rect.Y == int.MinValue) { rect = new Rectangle(ColumnX(c), RowY(r), (int)s.Data.ColumnWidth(c), (int)s.Data.RowHeight(r)); }
                    DrawCell(g, s, s.Data, ar, ac, rect, grid, false);
                }
            // column header
            g.SetClip(new Rectangle(hw, 0, Math.Max(0, CellsRight - hw), hh));
            drawn.Clear();
            if (s.ColumnHeader.Visible)
                for (int r = 0; r < s.ColHeader.RowCount; r++)
                    foreach (int c in cols)
                    {
                        var span = s.ColHeader.SpanAt(r, c);
                        if (span != null && !drawn.Add(span)) continue;
                        int ar = span?.Row ?? r, ac = span?.Column ?? c;
                        var rect = CellRect(s.ColHeader, ar, ac);
                        if (rect.X == int.MinValue) rect = new Rectangle(ColumnX(c), rect.Y, (int)s.Data.ColumnWidth(c), rect.Height);
                        DrawCell(g, s, s.ColHeader, ar, ac, rect, grid, true);
                    }
            // row header
            g.SetClip(new Rectangle(0, hh, hw, Math.Max(0, CellsBottom - hh)));
            if (s.RowHeader.Visible)
                foreach (int r in rows)
                    for (int c = 0; c < s.RowHdr.ColumnCount; c++)
                        if (s.RowHdr.ColumnVisible(c)) DrawCell(g, s, s.RowHdr, r, c, CellRect(s.RowHdr, r, c), grid, true);
            g.ResetClip();
            if (hw > 0 && hh > 0) { g.FillRectangle(SystemColors.Control.ToBrush(), 0, 0, hw, hh); g.DrawRectangle(Pens.Gray, 0, 0, hw - 1, hh - 1); }
            grid.Dispose();
        }

        string HeaderText(SheetView s, Area a, int r, int c)
        {
            string t = s.CellText(a, r, c);
            if (t.Length > 0) return t;
            if (a == s.ColHeader)
            {
                if (r + (a.SpanAt(r, c)?.RowCount ?? 1) - 1 == a.RowCount - 1 && s.Data.Column(c, false)?.Label != null) return s.Data.Column(c, false).Label;
                if (r == a.RowCount - 1 && s.ColumnHeader.AutoText == HeaderAutoText.Letters) return Letters(c);
                if (r == a.RowCount - 1 && s.ColumnHeader.AutoText == HeaderAutoText.Numbers) return (c + 1).ToString();
            }
            if (a == s.RowHdr && c == a.ColumnCount - 1)
            {
                if (s.Data.Row(r, false)?.Label != null) return s.Data.Row(r, false).Label;
                if (s.RowHeader.AutoText == HeaderAutoText.Numbers) return (r + 1).ToString();
                if (s.RowHeader.AutoText == HeaderAutoText.Letters) return Letters(r);
            }
            return "";
        }
        internal static string Letters(int c) { string t = ""; c++; while (c > 0) { c--; t = (char)('A' + c % 26) + t; c /= 26; } return t; }

        void DrawCell(Graphics g, SheetView s, Area a, int r, int c, Rectangle rect, Pen grid, bool header)
        {
            if (rect.Width <= 0 || rect.Height <= 0) return;
            Color back = a.StyleV(r, c, x => x.BackColor) ?? Color.Empty;
            if (back.IsEmpty && !header && s.AlternatingRows.Count > 0) back = s.AlternatingRows[r % s.AlternatingRows.Count].BackColor;
            if (back.IsEmpty || back.A == 0) back = header ? SystemColors.Control : SystemColors.Window;
            using (var b = new SolidBrush(back)) g.FillRectangle(b, rect);
            bool selected = !header && (s.IsSelected(r, c) || (s.OperationMode == OperationMode.RowMode || s.OperationMode == OperationMode.SingleSelect) && r == s.ActiveRowIndex);
            if (selected) using (var b = new SolidBrush(Color.FromArgb(90, SystemColors.Highlight))) g.FillRectangle(b, rect);
            g.DrawRectangle(header ? Pens.Gray : grid, rect.X, rect.Y, rect.Width - 1, rect.Height - 1);

            var ct = s.CellTypeAt(a, r, c);
            var font = a.Style(r, c, x => x.Font) ?? Font;
            Color fore = a.StyleV(r, c, x => x.ForeColor) ?? Color.Empty;
            if (fore.IsEmpty) fore = ForeColor.IsEmpty ? SystemColors.WindowText : ForeColor;
            var inner = Rectangle.Inflate(rect, -2, -1);
            if (ct is CheckBoxCellType)
            {
                var box = new Rectangle(rect.X + (rect.Width - 13) / 2, rect.Y + (rect.Height - 13) / 2, 13, 13);
                ControlPaint.DrawCheckBox(g, box, (CheckBoxCellType.IsChecked(a.Get(r, c)?.Value) ? ButtonState.Checked : ButtonState.Normal) | ButtonState.Flat);
            }
            else if (ct is ButtonCellType bt)
            {
                ControlPaint.DrawButton(g, Rectangle.Inflate(rect, -1, -1), ButtonState.Normal);
                TextRenderer.DrawText(g, s.CellText(a, r, c), font, inner, fore, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
            }
            else if (ct is MultiOptionCellType mo)
            {
                int sel = mo.IndexOf(a.Get(r, c)?.Value), n = mo.Items.Length, x = inner.X;
                for (int i = 0; i < n; i++)
                {
                    var box = new Rectangle(x, rect.Y + (rect.Height - 12) / 2, 12, 12);
                    ControlPaint.DrawRadioButton(g, box, (i == sel ? ButtonState.Checked : ButtonState.Normal) | ButtonState.Flat);
                    var sz = TextRenderer.MeasureText(mo.Items[i], font);
                    TextRenderer.DrawText(g, mo.Items[i], font, new Point(x + 13, rect.Y + (rect.Height - sz.Height) / 2), fore);
                    x += 16 + sz.Width;
                }
            }
            else
            {
                string text = header ? HeaderText(s, a, r, c) : s.CellText(a, r, c);
                var ha = a.StyleV(r, c, x => x.HAlign) ?? CellHorizontalAlignment.General;
                var va = a.StyleV(r, c, x => x.VAlign) ?? CellVerticalAlignment.General;
                var v = a == s.Data ? s.GetValue(r, c) : a.Get(r, c)?.Value;
                var flags = TextFormatFlags.NoPrefix | TextFormatFlags.EndEllipsis;
                if (ha == CellHorizontalAlignment.Center || (ha == CellHorizontalAlignment.General && header)) flags |= TextFormatFlags.HorizontalCenter;
                else if (ha == CellHorizontalAlignment.Right || (ha == CellHorizontalAlignment.General && (v is double || v is int || v is decimal || v is long || v is float))) flags |= TextFormatFlags.Right;
                flags |= va == CellVerticalAlignment.Top ? TextFormatFlags.Top : va == CellVerticalAlignment.Bottom ? TextFormatFlags.Bottom : TextFormatFlags.VerticalCenter;
                if (text.Contains("\n") || (ct is TextCellType tt && (tt.Multiline || tt.WordWrap))) flags |= TextFormatFlags.WordBreak; else flags |= TextFormatFlags.SingleLine;
                TextRenderer.DrawText(g, text, font, inner, fore, flags);
                if (header && a == s.ColHeader && r + (a.SpanAt(r, c)?.RowCount ?? 1) - 1 == a.RowCount - 1)
                {
                    var col = s.Data.Column(c, false);
                    if (col != null && col.ShowSortIndicator && col.SortIndicator != SortIndicator.None)
                    {
                        int cx = rect.Right - 10, cy = rect.Y + rect.Height / 2;
                        var pts = col.SortIndicator == SortIndicator.Ascending
                            ? new[] { new Point(cx - 4, cy + 2), new Point(cx + 4, cy + 2), new Point(cx, cy - 3) }
                            : new[] { new Point(cx - 4, cy - 2), new Point(cx + 4, cy - 2), new Point(cx, cy + 3) };
                        g.FillPolygon(Brushes.DimGray, pts);
                    }
                }
            }
            if (!header && !string.IsNullOrEmpty(a.Get(r, c)?.Note))
                g.FillPolygon(Brushes.Red, new[] { new Point(rect.Right - 6, rect.Y + 1), new Point(rect.Right - 1, rect.Y + 1), new Point(rect.Right - 1, rect.Y + 6) });
            if (!header && Focused && r == s.ActiveRowIndex && c == s.ActiveColumnIndex)
                using (var p = new Pen(Color.Black, 2)) g.DrawRectangle(p, rect.X + 1, rect.Y + 1, rect.Width - 3, rect.Height - 3);
        }

        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); Invalidate(); }
        protected override void OnLostFocus(EventArgs e) { base.OnLostFocus(e); Invalidate(); }
    }

    internal static class ColorExt
    {
        public static Brush ToBrush(this Color c) => new SolidBrush(c);
    }
}
