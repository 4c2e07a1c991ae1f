// Stands in for FarPoint Spread: mouse, keyboard and cell editing of the grid control.
using System;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread.CellType;
using FarPoint.Win.Spread.Model;

namespace FarPoint.Win.Spread
{
    public partial class FpSpread
    {
        int resizeColumn = -1, tipRow = -2, tipColumn = -2, tipWidth;

        /// <summary>Text tips are drawn in TextTipAppearance's font and colours, wrapped at the fetched TipWidth.</summary>
        void SetUpTip()
        {
            tip.OwnerDraw = true;
            tip.Popup += (o, e) =>
            {
                var font = TextTipAppearance.Font ?? Font;
                var sz = TextRenderer.MeasureText(tip.GetToolTip(this) ?? "", font, new Size(tipWidth > 0 ? tipWidth : 400, int.MaxValue), TextFormatFlags.WordBreak);
                e.ToolTipSize = new Size((tipWidth > 0 ? Math.Min(tipWidth, sz.Width) : sz.Width) + 8, sz.Height + 6);
            };
            tip.Draw += (o, e) =>
            {
                using (var b = new SolidBrush(TextTipAppearance.BackColor)) e.Graphics.FillRectangle(b, e.Bounds);
                e.Graphics.DrawRectangle(Pens.Gray, e.Bounds.X, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height - 1);
                TextRenderer.DrawText(e.Graphics, e.ToolTipText, TextTipAppearance.Font ?? Font, Rectangle.Inflate(e.Bounds, -4, -3),
                    TextTipAppearance.ForeColor, TextFormatFlags.WordBreak);
            };
        }
        Part tipPart;

        /// <summary>Moves the active cell as the user does: LeaveCell first (it may cancel), then the move.</summary>
        bool MoveTo(int r, int c)
        {
            var s = ActiveSheet;
            if (s == null || r < 0 || c < 0 || r >= s.RowCount || c >= s.ColumnCount) return false;
            EndEdit(true);
            if (r != s.ActiveRowIndex || c != s.ActiveColumnIndex)
            {
                var e = new LeaveCellEventArgs(View, s.ActiveRowIndex, s.ActiveColumnIndex, r, c);
                LeaveCell?.Invoke(this, e);
                if (e.Cancel) return false;
                if (e.NewRow >= 0 && e.NewRow < s.RowCount && e.NewColumn >= 0 && e.NewColumn < s.ColumnCount) { r = e.NewRow; c = e.NewColumn; }
            }
            s.Selections.Clear();
            if (s.OperationMode == OperationMode.RowMode || s.OperationMode == OperationMode.SingleSelect || s.SelectionUnit == SelectionUnit.Row)
                s.Selections.Add(new CellRange(r, -1, 1, -1));
            s.SetActiveCell(r, c);
            EnsureLayout();
            if (!RowFullyShown(r) || r < topRow) { topRow = r < topRow ? r : Math.Max(0, topRow + 1); while (!RowFullyShown(r) && topRow < r) topRow++; }
            if (c >= FrozenColumns && c - FrozenColumns < leftColumn) leftColumn = c - FrozenColumns;
            while (c >= FrozenColumns && ColumnX(c) + s.Data.ColumnWidth(c) > CellsRight && leftColumn < c - FrozenColumns) leftColumn++;
            RefreshLayout();
            if (EditModePermanent) BeginEdit(null);
            return true;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (!Focused) Focus();
            var s = ActiveSheet; if (s == null) return;
            var part = HitTest(e.Location, out int r, out int c);
            if (part == Part.None || part == Part.Corner) return;

            if (part == Part.ColumnHeader && e.Button == MouseButtons.Left)
            {
                var near = NearColumnEdge(e.X);
                if (near >= 0 && (s.Data.Column(near, false)?.Resizable ?? true)) { resizeColumn = near; Capture = true; return; }
            }

            var click = new CellClickEventArgs(View, r, c, e.X, e.Y, e.Button, part == Part.ColumnHeader, part == Part.RowHeader);
            CellClick?.Invoke(this, click);
            if (click.Cancel || e.Button != MouseButtons.Left) return;

            // A left click on a column header that does not auto-sort selects nothing here,
            // whereas in Spread it selects the whole column.
            if (part == Part.ColumnHeader)
            {
                var col = s.Data.Column(c, false);
                if (col != null && col.AllowAutoSort && r == s.ColHeader.RowCount - 1 || col != null && col.AllowAutoSort && s.ColHeader.SpanAt(r, c) != null) AutoSortByUser(c);
                return;
            }
            if (part == Part.RowHeader)
            {
                if (MoveTo(r, s.ActiveColumnIndex)) { s.Selections.Clear(); s.Selections.Add(new CellRange(r, -1, 1, -1)); Invalidate(); }
                return;
            }
            if (!MoveTo(r, c)) return;
            if (!s.CanFocusCell(r, c)) return;
            var ct = s.CellTypeAt(s.Data, r, c);
            if (ct is CheckBoxCellType && !s.IsLocked(r, c))
            {
                s.SetValue(r, c, !CheckBoxCellType.IsChecked(s.GetValue(r, c)));
                ButtonClicked?.Invoke(this, new EditorNotifyEventArgs(View, null, r, c));
                Change?.Invoke(this, new ChangeEventArgs(View, r, c));
            }
            else if (ct is MultiOptionCellType mo && !s.IsLocked(r, c))
            {
                int x = CellRect(s.Data, r, c).X + 2, hit = -1;
                using (var g = CreateGraphics())
                    for (int i = 0; i < mo.Items.Length; i++)
                    {
                        int w = 16 + TextRenderer.MeasureText(g, mo.Items[i], Font).Width;
                        if (e.X >= x && e.X < x + w) { hit = i; break; }
                        x += w;
                    }
                if (hit >= 0)
                {
                    s.SetValue(r, c, mo.EditorValue == EditorValue.Index ? hit : mo.EditorValue == EditorValue.ItemData && mo.ItemData != null ? (object)mo.ItemData[hit] : mo.Items[hit]);
                    ButtonClicked?.Invoke(this, new EditorNotifyEventArgs(View, null, r, c));
                    Change?.Invoke(this, new ChangeEventArgs(View, r, c));
                }
            }
            else if (ct is ButtonCellType && !s.IsLocked(r, c))
                ButtonClicked?.Invoke(this, new EditorNotifyEventArgs(View, null, r, c));
        }

        int NearColumnEdge(int x)
        {
            var s = ActiveSheet;
            foreach (int c in ShownColumns()) { int right = ColumnX(c) + (int)s.Data.ColumnWidth(c); if (Math.Abs(x - right) <= 3) return c; }
            return -1;
        }

        /// <summary>A click on a sortable column header: AutoSortingColumn (may cancel), sort, AutoSortedColumn.</summary>
        void AutoSortByUser(int c)
        {
            var s = ActiveSheet;
            bool asc = s.Columns[c].SortIndicator != SortIndicator.Ascending;
            var e = new AutoSortingColumnEventArgs(c, asc);
            AutoSortingColumn?.Invoke(this, e);
            if (e.Cancel) return;
            int first = s.AutoSortFrozenRows ? 0 : s.FrozenRowCount;
            int n = s.RowCount - first - (s.AutoSortTrailingFrozenRows ? 0 : s.FrozenTrailingRowCount);
            s.SortRows(first, n, new[] { new SortInfo(c, e.Ascending) });
            if (e.ShowSortIndicator) s.ShowIndicator(c, e.Ascending);
            AutoSortedColumn?.Invoke(this, new AutoSortedColumnEventArgs(s, c, e.Ascending, e.ShowSortIndicator));
            Invalidate();
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            var s = ActiveSheet; if (s == null) return;
            if (resizeColumn >= 0)
            {
                // the handler may cancel the change or set the width itself
                int width = Math.Max(0, e.X - ColumnX(resizeColumn));
                float before = s.Columns[resizeColumn].Width;
                if (width == (int)before) return;
                var w = new ColumnWidthChangingEventArgs(new[] { new ColumnWidthChangeExtents(resizeColumn) }, width);
                ColumnWidthChanging?.Invoke(this, w);
                if (!w.Cancel && s.Columns[resizeColumn].Width == before) s.Columns[resizeColumn].Width = width;
                return;
            }
            // Moving the mouse with a button held selects no range of cells here, whereas in
            // Spread a drag extends the selection from the active cell.
            var part = HitTest(e.Location, out int r, out int c);
            Cursor = part == Part.ColumnHeader && NearColumnEdge(e.X) >= 0 ? Cursors.VSplit : Cursors.Default;
            if (r == tipRow && c == tipColumn && part == tipPart) return;
            tipRow = r; tipColumn = c; tipPart = part;
            tip.Hide(this);
            if (part == Part.Cells || part == Part.ColumnHeader || part == Part.RowHeader)
            {
                // a cell's note is its tip; the handler may change the text, width and look
                var area = part == Part.ColumnHeader ? s.ColHeader : part == Part.RowHeader ? s.RowHdr : s.Data;
                var t = new TextTipFetchEventArgs(View, r, c, part == Part.ColumnHeader, part == Part.RowHeader);
                string note = area.Get(r, c)?.Note;
                if (!string.IsNullOrEmpty(note)) { t.TipText = note; t.ShowTip = true; }
                TextTipFetch?.Invoke(this, t);
                if (t.ShowTip && !string.IsNullOrEmpty(t.TipText)) { tipWidth = t.TipWidth; tip.Show(t.TipText, this, e.X + 12, e.Y + 18, 5000); }
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (resizeColumn >= 0) { resizeColumn = -1; Capture = false; }
        }

        protected override void OnMouseLeave(EventArgs e) { base.OnMouseLeave(e); tip.Hide(this); tipRow = tipColumn = -2; }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            topRow = Math.Max(0, topRow - Math.Sign(e.Delta) * 3);
            RefreshLayout();
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            var s = ActiveSheet; if (s == null) return;
            var part = HitTest(e.Location, out int r, out int c);
            if (part != Part.Cells && part != Part.ColumnHeader && part != Part.RowHeader) return;
            var click = new CellClickEventArgs(View, r, c, e.X, e.Y, e.Button, part == Part.ColumnHeader, part == Part.RowHeader);
            CellDoubleClick?.Invoke(this, click);
            if (!click.Cancel && part == Part.Cells && e.Button == MouseButtons.Left && r == s.ActiveRowIndex && c == s.ActiveColumnIndex) BeginEdit(null);
        }

        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Up: case Keys.Down: case Keys.Left: case Keys.Right: case Keys.Enter: case Keys.Tab:
                case Keys.Home: case Keys.End: case Keys.PageUp: case Keys.PageDown: return true;
            }
            return base.IsInputKey(keyData);
        }

        bool KeyDisabled(Keys code, Keys mods) => focusedMap.IsDisabled(code, mods) || ancestorMap.IsDisabled(code, mods);

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            var s = ActiveSheet; if (s == null || e.Handled) return;
            if (KeyDisabled(e.KeyCode, e.Modifiers)) { e.Handled = true; return; }
            int r = s.ActiveRowIndex, c = s.ActiveColumnIndex;
            // The modifier keys are read only for Shift+Tab, so Shift with an arrow key just moves
            // the active cell here, whereas in Spread it extends the selection.
            switch (e.KeyCode)
            {
                case Keys.Up: MoveTo(NextRow(r, -1), c); break;
                case Keys.Down: case Keys.Enter: MoveTo(NextRow(r, 1), c); break;
                case Keys.Left: MoveTo(r, NextColumn(c, -1)); break;
                case Keys.Right: MoveTo(r, NextColumn(c, 1)); break;
                case Keys.Tab: MoveTo(r, NextColumn(c, e.Shift ? -1 : 1)); break;
                // PageDown and PageUp move a fixed 20 rows here, whereas Spread moves by a page of
                // the rows shown.
                case Keys.PageDown: MoveTo(Math.Min(s.RowCount - 1, r + 20), c); break;
                case Keys.PageUp: MoveTo(Math.Max(0, r - 20), c); break;
                case Keys.Home: MoveTo(r, 0); break;
                case Keys.End: MoveTo(r, s.ColumnCount - 1); break;
                case Keys.F2: BeginEdit(null); break;
                case Keys.Space:
                    if (s.CellTypeAt(s.Data, r, c) is CheckBoxCellType && !s.IsLocked(r, c))
                    {
                        s.SetValue(r, c, !CheckBoxCellType.IsChecked(s.GetValue(r, c)));
                        ButtonClicked?.Invoke(this, new EditorNotifyEventArgs(View, null, r, c));
                        Change?.Invoke(this, new ChangeEventArgs(View, r, c));
                        e.SuppressKeyPress = true;
                    }
                    break;
                case Keys.C: if (e.Control && AutoClipboard) { s.ClipboardCopy(); e.Handled = true; } break;
                case Keys.V: if (e.Control && AutoClipboard && !s.IsLocked(r, c)) { s.ClipboardPaste(); e.Handled = true; } break;
                default: return;
            }
            e.Handled = true;
        }

        int NextRow(int r, int step)
        {
            var s = ActiveSheet;
            for (int i = r + step; i >= 0 && i < s.RowCount; i += step) if (s.Data.RowVisible(i)) return i;
            return r;
        }
        int NextColumn(int c, int step)
        {
            var s = ActiveSheet;
            for (int i = c + step; i >= 0 && i < s.ColumnCount; i += step)
                if (s.Data.ColumnVisible(i) && s.CanFocusCell(s.ActiveRowIndex, i)) return i;
            return c;
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (e.Handled || editor != null || char.IsControl(e.KeyChar)) return;
            var s = ActiveSheet; if (s == null) return;
            if (s.CellTypeAt(s.Data, s.ActiveRowIndex, s.ActiveColumnIndex) is CheckBoxCellType) return;
            if (BeginEdit(e.KeyChar.ToString())) e.Handled = true;
        }

        // ---- editing ----
        /// <summary>True while a cell is being edited; setting it starts or ends editing of the active cell.</summary>
        public bool EditMode { get => editor != null; set { if (value) BeginEdit(null); else EndEdit(true); } }
        public Control EditingControl => editor ?? closingEditor;
        Control closingEditor;   // the editor while EditModeOff runs (handlers unhook its events)

        bool BeginEdit(string initial)
        {
            var s = ActiveSheet;
            if (s == null || editor != null) return false;
            int r = s.ActiveRowIndex, c = s.ActiveColumnIndex;
            if (r < 0 || c < 0 || r >= s.RowCount || c >= s.ColumnCount || s.IsLocked(r, c) || !s.CanFocusCell(r, c)) return false;
            var ct = s.CellTypeAt(s.Data, r, c);
            if (ct is BaseCellType bct && !bct.CanType) return false;
            var start = new EditModeStartingEventArgs(View, r, c);
            EditModeStarting?.Invoke(this, start);
            if (start.Cancel) return false;

            Control ed;
            if (ct is ComboBoxCellType cb)
            {
                var box = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
                box.Items.AddRange(cb.Items);
                int i = cb.IndexOf(s.GetValue(r, c));
                if (i >= 0 && i < cb.Items.Length) box.SelectedIndex = i;
                box.SelectedIndexChanged += (o, a) => EditChange?.Invoke(this, new EditorNotifyEventArgs(View, box, r, c));
                ed = box;
            }
            else
            {
                // Every cell type other than a combo box, numbers and dates included, is edited in
                // a plain TextBox that takes any text here, whereas Spread gives each cell type
                // its own editor.
                var tt = ct as TextCellType;
                var box = new TextBox { BorderStyle = BorderStyle.None, Multiline = tt != null && tt.Multiline, WordWrap = tt != null && tt.WordWrap };
                if (tt != null && tt.MaxLength > 0) box.MaxLength = tt.MaxLength;
                box.Text = initial ?? s.GetText(r, c);
                if (initial == null && (EditModeReplace || selectAllOnEdit)) box.SelectAll(); else box.SelectionStart = box.Text.Length;
                box.TextChanged += (o, a) => EditChange?.Invoke(this, new EditorNotifyEventArgs(View, box, r, c));
                ed = box;
            }
            ed.Font = s.Data.Style(r, c, x => x.Font) ?? Font;
            ed.KeyDown += EditorKeyDown;
            ed.KeyPress += (o, a) => { OnKeyPress(a); };
            ed.Leave += (o, a) => EndEdit(true);
            editRow = r; editColumn = c; editor = ed;
            Controls.Add(ed); PlaceEditor(); ed.Focus();
            EditModeOn?.Invoke(this, EventArgs.Empty);
            return true;
        }

        void PlaceEditor()
        {
            var s = ActiveSheet; if (editor == null || s == null) return;
            var rect = CellRect(s.Data, editRow, editColumn);
            if (rect.X == int.MinValue || rect.Y == int.MinValue) { editor.Visible = false; return; }
            editor.Bounds = Rectangle.Inflate(rect, -2, -2);
            editor.Visible = true;
        }

        void EditorKeyDown(object sender, KeyEventArgs e)
        {
            bool multi = sender is TextBox tb && tb.Multiline;
            if (e.KeyCode == Keys.Escape) { EndEdit(false); e.Handled = e.SuppressKeyPress = true; return; }
            if (e.KeyCode == Keys.Enter && multi && e.Alt) return;
            if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Tab || (!multi && !(sender is ComboBox) && (e.KeyCode == Keys.Up || e.KeyCode == Keys.Down)))
            {
                e.Handled = e.SuppressKeyPress = true;
                EndEdit(true);
                if (!KeyDisabled(e.KeyCode, e.Modifiers)) OnKeyDown(new KeyEventArgs(e.KeyData));
            }
        }

        /// <summary>Ends editing; with commit the typed text becomes the value and Change is raised when it differs.</summary>
        void EndEdit(bool commit)
        {
            if (editor == null) return;
            var ed = editor; editor = null;
            var s = ActiveSheet;
            if (commit && s != null)
            {
                string before = s.GetText(editRow, editColumn);
                string text = ed is ComboBox box && box.SelectedIndex < 0 && box.DropDownStyle == ComboBoxStyle.DropDownList ? before : ed.Text;
                if (text != before)
                {
                    s.SetText(editRow, editColumn, text);
                    Change?.Invoke(this, new ChangeEventArgs(View, editRow, editColumn));
                }
            }
            closingEditor = ed;
            EditModeOff?.Invoke(this, EventArgs.Empty);
            closingEditor = null;
            Controls.Remove(ed);
            ed.Dispose();
            if (!IsDisposed && Visible) Focus();
            Invalidate();
        }

        /// <summary>Ends editing of the active cell, keeping what was typed.</summary>
        public void StopCellEditing() => EndEdit(true);

        bool selectAllOnEdit;
        /// <summary>Starts editing the active cell (as a typed key or F2 would); selectAll marks its text.</summary>
        public void StartCellEditing(EventArgs e, bool selectAll)
        {
            selectAllOnEdit = selectAll;
            try { BeginEdit(null); } finally { selectAllOnEdit = false; }
        }

        /// <summary>Looks for text in a block of a sheet, row by row from (rowStart, columnStart) to (rowEnd, columnEnd).
        /// Found: foundRow/foundColumn are set and the result is True; else they are -1.</summary>
        public bool Search(int sheetIndex, string searchString, bool matchCase, bool exactMatch, bool searchNotes, bool searchTags,
            bool useWildcards, bool reverse, int rowStart, int columnStart, int rowEnd, int columnEnd, ref int foundRow, ref int foundColumn)
        {
            foundRow = foundColumn = -1;
            if (sheetIndex < 0 || sheetIndex >= Sheets.Count || searchString == null) return false;
            var s = Sheets[sheetIndex];
            var cmp = matchCase ? StringComparison.CurrentCulture : StringComparison.CurrentCultureIgnoreCase;
            bool Hit(string t)
            {
                if (t == null) return false;
                if (useWildcards) return Microsoft.VisualBasic.CompilerServices.LikeOperator.LikeString(t, exactMatch ? searchString : "*" + searchString + "*",
                    matchCase ? Microsoft.VisualBasic.CompareMethod.Binary : Microsoft.VisualBasic.CompareMethod.Text);
                return exactMatch ? string.Equals(t, searchString, cmp) : t.IndexOf(searchString, cmp) >= 0;
            }
            int total = (rowEnd - rowStart + 1) * (columnEnd - columnStart + 1);
            for (int k = 0; k < total; k++)
            {
                int i = reverse ? total - 1 - k : k;
                int r = rowStart + i / (columnEnd - columnStart + 1), c = columnStart + i % (columnEnd - columnStart + 1);
                if (r < 0 || c < 0 || r >= s.RowCount || c >= s.ColumnCount) continue;
                if (Hit(s.GetText(r, c)) || (searchNotes && Hit(s.GetNote(r, c))) || (searchTags && Hit(s.Data.Get(r, c)?.Tag?.ToString())))
                { foundRow = r; foundColumn = c; return true; }
            }
            return false;
        }
    }
}
