// Stand-in for ActiveReports' Viewer control (DataDynamics.ActiveReports.Viewer): a WinForms control
// that shows a Document's pages (one page, several, or all in a column) with a toolbar for printing,
// zoom and paging, and a contents pane.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using DataDynamics.ActiveReports.Toolbar;
using Doc = DataDynamics.ActiveReports.Document.Document;
using Bar = DataDynamics.ActiveReports.Toolbar.Toolbar;

namespace DataDynamics.ActiveReports.Viewer
{
    public enum ViewType { Normal, Multipage, Continuous }

    /// <summary>What page is shown and how.</summary>
    public class ReportViewer
    {
        readonly Viewer _owner;
        int _current, _cols = 1, _rows = 1;
        ViewType _type;
        float _zoom = 1f;
        internal ReportViewer(Viewer owner) { _owner = owner; }

        /// <summary>The shown page, counted from 0.</summary>
        public int CurrentPage { get { return _current; } set { _current = value; _owner.Changed(true); } }
        public int MultiplePageCols { get { return _cols; } set { _cols = Math.Max(1, value); _owner.Changed(false); } }
        public int MultiplePageRows { get { return _rows; } set { _rows = Math.Max(1, value); _owner.Changed(false); } }
        public ViewType ViewType { get { return _type; } set { _type = value; _owner.Changed(true); } }
        /// <summary>1 = 100 %; -1 fits the page width, -2 the whole page.</summary>
        public float Zoom { get { return _zoom; } set { _zoom = value; _owner.Changed(false); } }
    }

    /// <summary>The contents pane: a titled, empty tree (the reports add no entries).</summary>
    public class TableOfContents
    {
        internal readonly Panel Pane = new Panel { Dock = DockStyle.Left, Width = 200, Visible = false };
        readonly System.Windows.Forms.Label _title = new System.Windows.Forms.Label { Dock = DockStyle.Top, Height = 20 };
        internal TableOfContents()
        {
            Pane.Controls.Add(new TreeView { Dock = DockStyle.Fill });
            Pane.Controls.Add(_title);
        }
        public string Text { get { return _title.Text; } set { _title.Text = value; } }
        public int Width { get { return Pane.Width; } set { Pane.Width = value; } }
        public bool Visible { get { return Pane.Visible; } set { Pane.Visible = value; } }
    }

    public class Viewer : UserControl
    {
        const float Gap = 12f;
        static readonly string[] ZoomTexts = { "500%", "200%", "150%", "100%", "75%", "50%", "25%", "10%", "Page Width", "Whole Page" };
        static readonly float[] ZoomValues = { 5f, 2f, 1.5f, 1f, 0.75f, 0.5f, 0.25f, 0.1f, -1f, -2f };

        readonly PagePanel _panel;
        readonly List<int> _back = new List<int>(), _forward = new List<int>();
        readonly Dictionary<Tool, Action> _actions = new Dictionary<Tool, Action>();
        readonly ToolStripComboBox _zoomBox = new ToolStripComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Width = 90 };
        readonly ToolStripTextBox _pageBox = new ToolStripTextBox { Width = 70 };
        Doc _document;

        public event ToolClickEventHandler ToolClick;

        public Viewer()
        {
            ReportViewer = new ReportViewer(this);
            TableOfContents = new TableOfContents { Text = "Contents" };
            Toolbar = new Bar();
            _panel = new PagePanel(this) { Dock = DockStyle.Fill };
            Controls.Add(_panel);
            Controls.Add(TableOfContents.Pane);
            Controls.Add(Toolbar.ToolStrip);
            Toolbar.ToolClicked += OnToolClicked;
            _zoomBox.Items.AddRange(ZoomTexts);
            _zoomBox.SelectedIndex = 3;
            _zoomBox.SelectedIndexChanged += (s, e) => ReportViewer.Zoom = ZoomValues[_zoomBox.SelectedIndex];
            _pageBox.KeyDown += (s, e) =>
            {
                int n;
                if (e.KeyCode == Keys.Enter && int.TryParse(_pageBox.Text.Split('/')[0].Trim(), out n)) GoTo(n - 1);
            };
            AddDefaultTools();
        }

        public Doc Document
        {
            get { return _document; }
            set { _document = value; _back.Clear(); _forward.Clear(); ReportViewer.CurrentPage = 0; }
        }
        public ReportViewer ReportViewer { get; private set; }
        public TableOfContents TableOfContents { get; private set; }
        public Bar Toolbar { get; private set; }
        public int TabTitleLength { get; set; }

        internal int PageCount { get { return _document == null ? 0 : _document.Pages.Count; } }

        // The default tools, in the order the callers address them by index (0 to 23).
        void AddDefaultTools()
        {
            Add("Contents", () => TableOfContents.Visible = !TableOfContents.Visible);
            Sep();
            Add("Print...", () => { if (_document != null) _document.Print(true, true); });
            Sep();
            Add("Copy", CopyPageText);
            Sep();
            // Find has no action here, so a click on it only raises ToolClick, while the
            // ActiveReports viewer's Find button opens its text search.
            Add("Find", null);
            Sep();
            Add("Single Page", () => ReportViewer.ViewType = ViewType.Normal);
            Add("Multiple Pages", () => ReportViewer.ViewType = ViewType.Multipage);
            Add("Continuous", () => ReportViewer.ViewType = ViewType.Continuous);
            Sep();
            Add("Zoom Out", () => _zoomBox.SelectedIndex = Math.Min(_zoomBox.SelectedIndex + 1, 7));
            Add("Zoom In", () => _zoomBox.SelectedIndex = Math.Max(Math.Min(_zoomBox.SelectedIndex, 8) - 1, 0));
            Toolbar.Tools.Add(new ItemTool(_zoomBox));
            Sep();
            Add("Previous", () => GoTo(ReportViewer.CurrentPage - 1));
            Add("Next", () => GoTo(ReportViewer.CurrentPage + 1));
            Toolbar.Tools.Add(new ItemTool(_pageBox));
            Sep();
            Add("Back", () => Step(_back, _forward));
            Add("Forward", () => Step(_forward, _back));
            Sep();
            Add("Refresh", () => _panel.Invalidate());
        }

        void Add(string caption, Action action)
        {
            var tool = new DataDynamics.ActiveReports.Toolbar.Button { Caption = caption, ToolTip = caption };
            Toolbar.Tools.Add(tool);
            if (action != null) _actions[tool] = action;
        }

        void Sep() { Toolbar.Tools.Add(new Separator()); }

        void OnToolClicked(Tool tool)
        {
            Action a;
            if (_actions.TryGetValue(tool, out a)) a();
            ToolClick?.Invoke(this, new ToolClickEventArgs(tool));
        }

        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            foreach (var t in Toolbar.Tools)
            {
                var b = t as DataDynamics.ActiveReports.Toolbar.Button;
                if (b != null && b.Visible && b.Shortcut != Keys.None && b.Shortcut == keyData) { OnToolClicked(b); return true; }
            }
            return base.ProcessCmdKey(ref msg, keyData);
        }

        void GoTo(int page)
        {
            if (page < 0 || page >= PageCount || page == ReportViewer.CurrentPage) return;
            _back.Add(ReportViewer.CurrentPage);
            _forward.Clear();
            ReportViewer.CurrentPage = page;
        }

        void Step(List<int> from, List<int> to)
        {
            if (from.Count == 0) return;
            to.Add(ReportViewer.CurrentPage);
            int p = from[from.Count - 1];
            from.RemoveAt(from.Count - 1);
            ReportViewer.CurrentPage = p;
        }

        void CopyPageText()
        {
            if (PageCount == 0) return;
            var sb = new StringBuilder();
            foreach (var item in _document.Pages[ReportViewer.CurrentPage].Items)
                if (!string.IsNullOrEmpty(item.Text)) sb.AppendLine(item.Text);
            if (sb.Length > 0) Clipboard.SetText(sb.ToString());
        }

        internal void Changed(bool pageMoved)
        {
            if (_panel == null) return;
            _pageBox.Text = PageCount == 0 ? "" : (ReportViewer.CurrentPage + 1) + " / " + PageCount;
            _panel.Relayout(pageMoved);
        }

        /// <summary>The pages shown and where (pixels, before scrolling), at the current zoom.</summary>
        internal List<KeyValuePair<int, RectangleF>> PageLayout(out float ppi, out SizeF extent)
        {
            var list = new List<KeyValuePair<int, RectangleF>>();
            ppi = 96f; extent = SizeF.Empty;
            if (PageCount == 0) return list;
            var rv = ReportViewer;
            int first = Math.Min(Math.Max(rv.CurrentPage, 0), PageCount - 1);
            var p0 = _document.Pages[first];
            int from = rv.ViewType == ViewType.Continuous ? 0 : first;
            int count = rv.ViewType == ViewType.Normal ? 1 : rv.ViewType == ViewType.Continuous ? PageCount : rv.MultiplePageCols * rv.MultiplePageRows;
            int cols = rv.ViewType == ViewType.Multipage ? rv.MultiplePageCols : 1;
            int rows = rv.ViewType == ViewType.Multipage ? rv.MultiplePageRows : 1;
            // Fitting divides the visible area among the pages shown side by side and one above another.
            float fitW = (_panel.ClientSize.Width - (cols + 1) * Gap) / cols / p0.Width;
            float fitH = (_panel.ClientSize.Height - (rows + 1) * Gap) / rows / p0.Height;
            ppi = rv.Zoom > 0 ? 96f * rv.Zoom : Math.Max(8f, rv.Zoom == -1f ? fitW : Math.Min(fitW, fitH));
            float y = Gap, rowH = 0, x = Gap, w = 0;
            for (int i = from; i < Math.Min(from + count, PageCount); i++)
            {
                var p = _document.Pages[i];
                if ((i - from) % cols == 0 && i > from) { y += rowH + Gap; x = Gap; rowH = 0; }
                var r = new RectangleF(x, y, p.Width * ppi, p.Height * ppi);
                list.Add(new KeyValuePair<int, RectangleF>(i, r));
                x += r.Width + Gap; rowH = Math.Max(rowH, r.Height); w = Math.Max(w, x);
            }
            extent = new SizeF(w, y + rowH + Gap);
            return list;
        }

        /// <summary>The scrolling surface the pages are drawn on.</summary>
        class PagePanel : Panel
        {
            readonly Viewer _v;
            public PagePanel(Viewer v)
            {
                _v = v;
                AutoScroll = true;
                BackColor = Color.DarkGray;
                DoubleBuffered = true;
                ResizeRedraw = true;
            }

            public void Relayout(bool pageMoved)
            {
                float ppi; SizeF extent;
                var list = _v.PageLayout(out ppi, out extent);
                AutoScrollMinSize = Size.Ceiling(extent);
                if (pageMoved && _v.ReportViewer.ViewType == ViewType.Continuous)
                    foreach (var kv in list)
                        if (kv.Key == _v.ReportViewer.CurrentPage) AutoScrollPosition = new Point(0, (int)kv.Value.Y);
                Invalidate();
            }

            protected override void OnPaint(PaintEventArgs e)
            {
                base.OnPaint(e);
                float ppi; SizeF extent;
                foreach (var kv in _v.PageLayout(out ppi, out extent))
                {
                    var r = kv.Value;
                    r.Offset(AutoScrollPosition.X, AutoScrollPosition.Y);
                    if (!r.IntersectsWith(e.ClipRectangle)) continue;
                    e.Graphics.FillRectangle(Brushes.Black, r.X + 3, r.Y + 3, r.Width, r.Height);
                    _v._document.Pages[kv.Key].Draw(e.Graphics, ppi, r.X, r.Y);
                }
            }
        }
    }
}
