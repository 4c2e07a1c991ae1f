// Stand-in for ActiveReports' viewer toolbar (DataDynamics.ActiveReports.Toolbar): tools kept in a
// list that mirrors the items of a WinForms ToolStrip, so a tool and ToolStrip.Items share an index.
using System;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Windows.Forms;

namespace DataDynamics.ActiveReports.Toolbar
{
    public abstract class Tool
    {
        bool _visible = true;
        protected Tool(ToolStripItem item) { Item = item; }
        internal ToolStripItem Item { get; private set; }

        public int Id { get; set; }
        public string Caption { get { return Item.Text; } set { Item.Text = value; } }
        public string ToolTip { get { return Item.ToolTipText; } set { Item.ToolTipText = value; } }
        public bool Visible { get { return _visible; } set { _visible = value; Item.Visible = value; } }
    }

    public class Button : Tool
    {
        public Button() : base(new ToolStripButton { DisplayStyle = ToolStripItemDisplayStyle.Text }) { }
        public Keys Shortcut { get; set; }
    }

    public class Separator : Tool
    {
        public Separator() : base(new ToolStripSeparator()) { }
    }

    /// <summary>A tool whose item is a combo box or text box of the default toolbar.</summary>
    internal class ItemTool : Tool
    {
        public ItemTool(ToolStripItem item) : base(item) { }
    }

    public class ToolClickEventArgs : EventArgs
    {
        public ToolClickEventArgs(Tool tool) { Tool = tool; }
        public Tool Tool { get; private set; }
    }

    public delegate void ToolClickEventHandler(object sender, ToolClickEventArgs e);

    public class ToolsCollection : Collection<Tool>
    {
        readonly Toolbar _bar;
        internal ToolsCollection(Toolbar bar) { _bar = bar; }

        protected override void InsertItem(int index, Tool item)
        {
            base.InsertItem(index, item);
            _bar.ToolStrip.Items.Insert(index, item.Item);
            if (item is Button) item.Item.Click += (s, e) => _bar.Click(item);
        }

        protected override void RemoveItem(int index)
        {
            _bar.ToolStrip.Items.Remove(this[index].Item);
            base.RemoveItem(index);
        }
    }

    public class Toolbar
    {
        internal event Action<Tool> ToolClicked;

        internal Toolbar()
        {
            ToolStrip = new ToolStrip { Dock = DockStyle.Top, GripStyle = ToolStripGripStyle.Hidden };
            Tools = new ToolsCollection(this);
        }

        public ToolStrip ToolStrip { get; private set; }
        public ToolsCollection Tools { get; private set; }
        public Font Font { get { return ToolStrip.Font; } set { ToolStrip.Font = value; } }

        internal void Click(Tool tool) { ToolClicked?.Invoke(tool); }
    }
}
