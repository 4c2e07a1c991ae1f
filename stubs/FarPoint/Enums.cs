// Stands in for FarPoint Spread: the enumerations and small settings types that the callers name.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace FarPoint.Win
{
    public enum VisualStyles { Auto, On, Off }
    public enum ButtonTextAlign { TextLeftPictureRight, TextTopPictBottom }
    public enum RadioOrientation { Horizontal, Vertical }
}

namespace FarPoint.Excel
{
    public enum ExcelOpenFlags { NoFlagsSet = 0, None = 0 }
    public enum ExcelSaveFlags { NoFlagsSet = 0, None = 0 }
}

namespace FarPoint.Win.Spread
{
    public enum CellHorizontalAlignment { General, Left, Center, Right }
    public enum CellVerticalAlignment { General, Top, Center, Bottom }
    public enum OperationMode { Normal, ReadOnly, RowMode, SingleSelect }
    public enum HeaderAutoText { Blank, Numbers, Letters }
    public enum SplitBoxPolicy { Always, AsNeeded, Never, Single }
    public enum ScrollBarPolicy { Always, AsNeeded, Never }
    public enum ScrollBarTrackPolicy { Off, Vertical, Horizontal, Both }
    public enum TabStripPolicy { Always, AsNeeded, Never }
    [Flags] public enum SelectionBlockOptions { None = 0, Cells = 1, Rows = 2, Columns = 4, Sheet = 8 }
    [Flags] public enum SelectionStyles { None = 0, SelectionColors = 1, SelectionRenderer = 2, Both = 3 }
    public enum GridLineType { None, Flat, Single, Raised, Lowered }
    public enum GridLines { None, Horizontal, Vertical, Both }
    public enum PrintHeader { Show, Hide }
    public enum PrintType { All, CellRange }
    public enum PrintOrientation { Auto, Portrait, Landscape }
    public enum HorizontalPosition { Nearest, Left, Center, Right }
    public enum VerticalPosition { Nearest, Top, Center, Bottom }
    public enum InputMapMode { WhenFocused, WhenAncestorOfFocused }
    public enum SpreadActions { None }
    [Flags] public enum ClipboardOptions { AllHeaders = 0, NoHeaders = 1 }
    public enum ClipboardCopyOptions { All, Values }
    public enum ClipboardPasteOptions { All, Values }
    public enum NoteStyle { Hidden, PopupNote, StickyNote }
    public enum DefaultSpreadSkins { Classic }

    /// <summary>A grid line setting (kind and colour) kept for the designers.</summary>
    public class GridLine
    {
        public GridLine(GridLineType type) { Type = type; Color = Color.Gray; }
        public GridLine(GridLineType type, Color color) { Type = type; Color = color; }
        /// <summary>
        /// The highlight and shadow colours are dropped in this stub, while Spread's GridLine keeps
        /// them as its highlight and shadow colours.
        /// </summary>
        public GridLine(GridLineType type, Color color, Color highlight, Color shadow) : this(type, color) { }
        public GridLineType Type { get; set; }
        public Color Color { get; set; }
    }

    /// <summary>Sheet colours set by the designers; BackColor/GridLineColor are used when drawing.</summary>
    public class SheetSkin
    {
        public SheetSkin(string name, Color backColor, Color cellBackColor, Color cellForeColor, Color gridLineColor, GridLines gridLines,
            Color headerBackColor, Color headerForeColor, Color selectionBackColor, Color selectionForeColor,
            Color gradientColor1, Color gradientColor2, Color alternateBack, Color alternateFore,
            bool a, bool b, bool c, bool d, bool e, bool f, bool g, bool h,
            string colHeader, string colFooter, string rowHeader, string data, string corner)
        {
            // Only the name, back colour and grid line colour are kept; the other colours, flags
            // and style names passed in are dropped, while Spread's SheetSkin keeps them and
            // applies them.
            Name = name; BackColor = backColor; GridLineColor = gridLineColor;
        }
        public string Name { get; }
        public Color BackColor { get; }
        internal Color GridLineColor { get; }
    }

    public class DefaultFocusIndicatorRenderer { }
    public class DefaultScrollBarRenderer { }

    public class FpScrollBarButtonCollection
    {
        public FpScrollBarButtonCollection(string buttons) { Text = buttons; }
        public string Text { get; }
    }

    /// <summary>Scroll bar settings the designers set.</summary>
    public class ScrollBarInfo
    {
        public FpScrollBarButtonCollection Buttons { get; set; }
        public string Name { get; set; }
        public DefaultScrollBarRenderer Renderer { get; set; }
        public int TabIndex { get; set; }
    }

    public class TitleInfo
    {
        public Color BackColor { get; set; }
        public string Text { get; set; }
        public bool Visible { get; set; }
    }

    /// <summary>A key with its modifiers, used as the key of an <see cref="InputMap"/>.</summary>
    public class Keystroke
    {
        public Keystroke(Keys keyCode, Keys modifiers) { KeyCode = keyCode; Modifiers = modifiers; }
        internal readonly Keys KeyCode, Modifiers;
        public override bool Equals(object obj) => obj is Keystroke k && k.KeyCode == KeyCode && k.Modifiers == Modifiers;
        public override int GetHashCode() => (int)KeyCode ^ ((int)Modifiers << 1);
    }

    /// <summary>Keys mapped to actions; a key mapped to SpreadActions.None does nothing in the grid.</summary>
    public class InputMap
    {
        readonly System.Collections.Generic.Dictionary<Keystroke, object> map = new System.Collections.Generic.Dictionary<Keystroke, object>();
        public void Put(Keystroke k, object action) { map[k] = action; }
        public object Get(Keystroke k) => map.TryGetValue(k, out var a) ? a : null;
        internal bool IsDisabled(Keys code, Keys mods) => map.TryGetValue(new Keystroke(code, mods), out var a) && Equals(a, SpreadActions.None);
    }
}

namespace FarPoint.Win.Spread.Model
{
    public enum ReferenceStyle { A1, R1C1 }
    public enum SelectionPolicy { Single, Range, MultiRange }
    public enum SelectionUnit { Cell, Row, Column }
    public enum SortIndicator { None, Ascending, Descending }

    /// <summary>A block of cells; -1 in Row/Column means whole columns/rows.</summary>
    public class CellRange
    {
        public CellRange(int row, int column, int rowCount, int columnCount)
        { Row = row; Column = column; RowCount = rowCount; ColumnCount = columnCount; }
        public int Row { get; }
        public int Column { get; }
        public int RowCount { get; }
        public int ColumnCount { get; }
        internal bool Contains(int r, int c) =>
            (Row < 0 || (r >= Row && r < Row + RowCount)) && (Column < 0 || (c >= Column && c < Column + ColumnCount));
    }
}
