// Stand-in for ActiveReports' ActiveReport (the report engine): Run raises the report's own events
// (ReportStart, DataInitialize, FetchData until EOF, PageStart, the sections' Format/BeforePrint)
// and lays the records out into the pages of its Document by the sections' heights and PageSettings.
using System;
using System.ComponentModel;
using DataDynamics.ActiveReports.Document;
using DDCssLib;

namespace DataDynamics.ActiveReports
{
    public class ActiveReport : Component, ISupportInitialize
    {
        public class FetchEventArgs : EventArgs
        {
            public bool EOF { get; set; } = true;
        }
        public delegate void FetchEventHandler(object sender, FetchEventArgs eArgs);

        bool _cancel;
        Page _page;
        float _y, _bottom;

        public ActiveReport()
        {
            Sections = new SectionCollection();
            Fields = new FieldCollection();
            StyleSheet = new StyleSheet();
            PageSettings = new PageSettings();
            Document = new global::DataDynamics.ActiveReports.Document.Document("ARNet Document");
        }

        public bool MasterReport { get; set; }
        public float PrintWidth { get; set; }
        public SectionCollection Sections { get; private set; }
        public FieldCollection Fields { get; private set; }
        public StyleSheet StyleSheet { get; private set; }
        public PageSettings PageSettings { get; private set; }
        public global::DataDynamics.ActiveReports.Document.Document Document { get; private set; }

        public event EventHandler ReportStart;
        public event EventHandler DataInitialize;
        public event FetchEventHandler FetchData;
        public event EventHandler PageStart;

        public static float CmToInch(float cm) { return cm / 2.54f; }

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>Stops the run: no further record or page is made.</summary>
        public void Cancel() { _cancel = true; }

        /// <summary>Runs the report to its end before returning (the argument is kept for the callers).</summary>
        public void Run(bool syncDocument = false)
        {
            _cancel = false;
            _page = null;
            Document.Pages.Clear();
            Fields.Clear();
            ReportStart?.Invoke(this, EventArgs.Empty);
            if (_cancel) return;
            DataInitialize?.Invoke(this, EventArgs.Empty);
            foreach (var s in Sections) s.KeepDesign();
            var detail = Sections.Find<Detail>();
            var footer = Sections.Find<PageFooter>();
            float footerHeight = footer != null && footer.Visible ? footer.Height : 0;

            while (!_cancel)
            {
                var args = new FetchEventArgs();
                if (FetchData == null) break;
                FetchData(this, args);
                if (args.EOF || _cancel) break;
                if (_page == null) NewPage();
                if (_cancel || detail == null) continue;
                float h = detail.Lay(this);
                // A record that does not fit goes to the next page (unless the page holds no record yet).
                if (_y + h > _bottom - footerHeight && _y > _page.BodyTop)
                {
                    EndPage();
                    NewPage();
                    if (_cancel) break;
                }
                detail.Render(this, _page, PageSettings.Margins.Left, _y);
                _y += h;
            }
            if (_page != null) EndPage();
        }

        void NewPage()
        {
            float w = PageSettings.Width, h = PageSettings.Height;
            _page = new Page(w, h);
            _bottom = h - PageSettings.Margins.Bottom;
            PageStart?.Invoke(this, EventArgs.Empty);
            _y = PageSettings.Margins.Top;
            var header = Sections.Find<PageHeader>();
            if (header != null)
            {
                float hh = header.Lay(this);
                header.Render(this, _page, PageSettings.Margins.Left, _y);
                _y += hh;
            }
            _page.BodyTop = _y;
        }

        void EndPage()
        {
            var footer = Sections.Find<PageFooter>();
            if (footer != null)
            {
                float fh = footer.Lay(this);
                footer.Render(this, _page, PageSettings.Margins.Left, _bottom - fh);
            }
            Document.Pages.Add(_page);
            _page = null;
        }

        internal CssStyle StyleOf(string style)
        {
            return CssStyle.Parse(StyleSheet.Resolve("Normal") + ";" + style);
        }
    }
}
