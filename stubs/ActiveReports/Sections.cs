// Stand-in for ActiveReports' sections (PageHeader, Detail, PageFooter), their control lists and
// the report's Fields: a section raises Format and BeforePrint each time it is laid out.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using DataDynamics.ActiveReports.Document;

namespace DataDynamics.ActiveReports
{
    public class ControlCollection : Collection<ARControl>
    {
        readonly Section _owner;
        internal ControlCollection(Section owner) { _owner = owner; }

        public void AddRange(ARControl[] controls) { foreach (var c in controls) Add(c); }

        public ARControl this[string name]
        {
            get
            {
                foreach (var c in this) if (string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase)) return c;
                return null;
            }
        }

        protected override void InsertItem(int index, ARControl item) { item.Parent = _owner; base.InsertItem(index, item); }
    }

    public abstract class Section : Component
    {
        // The designed position and height of each control, put back before every layout so that
        // growth and the code's changes apply to one record only.
        Dictionary<ARControl, float[]> _design;

        protected Section() { Controls = new ControlCollection(this); }

        public string Name { get; set; }
        public float Height { get; set; }
        public bool Visible { get; set; } = true;
        public bool CanGrow { get; set; } = true;
        public bool CanShrink { get; set; }
        public bool KeepTogether { get; set; }
        public ControlCollection Controls { get; private set; }

        public event EventHandler Format;
        public event EventHandler BeforePrint;

        internal void KeepDesign()
        {
            _design = new Dictionary<ARControl, float[]>();
            foreach (var c in Controls) _design[c] = new[] { c.Top, c.Height };
        }

        /// <summary>Format, growth, BeforePrint; returns the height the section takes.</summary>
        internal float Lay(ActiveReport report)
        {
            if (_design != null)
                foreach (var d in _design) { d.Key.Top = d.Value[0]; d.Key.Height = d.Value[1]; }
            foreach (var c in Controls) c.Bind(report.Fields);
            Format?.Invoke(this, EventArgs.Empty);
            foreach (var c in Controls) if (c.Visible) c.Grow(report);
            BeforePrint?.Invoke(this, EventArgs.Empty);
            if (!Visible) return 0;
            float bottom = 0;
            foreach (var c in Controls) if (c.Visible) bottom = Math.Max(bottom, c.Top + c.Height);
            return CanShrink ? Math.Min(Height, bottom) : CanGrow ? Math.Max(Height, bottom) : Height;
        }

        internal void Render(ActiveReport report, Page page, float x, float y)
        {
            if (!Visible) return;
            foreach (var c in Controls) if (c.Visible) c.Render(report, page, x, y);
        }
    }

    public class PageHeader : Section { }
    public class PageFooter : Section { }
    public class Detail : Section
    {
        public float ColumnSpacing { get; set; }
    }

    public class SectionCollection : Collection<Section>
    {
        internal T Find<T>() where T : Section
        {
            foreach (var s in this) if (s is T) return (T)s;
            return null;
        }
    }

    /// <summary>An unbound field: its Value is what FetchData put in for the current record.</summary>
    public class Field
    {
        public Field(string name) { Name = name; }
        public string Name { get; private set; }
        public object Value { get; set; }
    }

    public class FieldCollection : Collection<Field>
    {
        public Field Add(string name)
        {
            var f = new Field(name);
            Add(f);
            return f;
        }

        public Field this[string name]
        {
            get
            {
                var f = Find(name);
                if (f == null) throw new ArgumentException("No field named " + name, "name");
                return f;
            }
        }

        internal Field Find(string name)
        {
            if (string.IsNullOrEmpty(name)) return null;
            foreach (var f in this) if (string.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase)) return f;
            return null;
        }
    }
}
