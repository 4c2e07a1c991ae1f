// Stands in for FarPoint Spread: the event arguments the forms read.
using System;
using System.Windows.Forms;

namespace FarPoint.Win.Spread
{
    public class CellClickEventArgs : EventArgs
    {
        public CellClickEventArgs(SpreadView view, int row, int column, int x, int y, MouseButtons button, bool columnHeader, bool rowHeader)
        { View = view; Row = row; Column = column; X = x; Y = y; Button = button; ColumnHeader = columnHeader; RowHeader = rowHeader; }
        public SpreadView View { get; }
        public int Row { get; }
        public int Column { get; }
        public int X { get; }
        public int Y { get; }
        public MouseButtons Button { get; }
        public bool ColumnHeader { get; }
        public bool RowHeader { get; }
        public bool Cancel { get; set; }
    }

    public class LeaveCellEventArgs : EventArgs
    {
        public LeaveCellEventArgs(SpreadView view, int row, int column, int newRow, int newColumn)
        { View = view; Row = row; Column = column; NewRow = newRow; NewColumn = newColumn; }
        public SpreadView View { get; }
        public int Row { get; }
        public int Column { get; }
        /// <summary>The cell that becomes active; a handler may point it elsewhere.</summary>
        public int NewRow { get; set; }
        public int NewColumn { get; set; }
        public bool Cancel { get; set; }
    }

    public class ChangeEventArgs : EventArgs
    {
        public ChangeEventArgs(SpreadView view, int row, int column) { View = view; Row = row; Column = column; }
        public SpreadView View { get; }
        public int Row { get; }
        public int Column { get; }
    }

    public class EditorNotifyEventArgs : EventArgs
    {
        public EditorNotifyEventArgs(SpreadView view, Control editingControl, int row, int column)
        { View = view; EditingControl = editingControl; Row = row; Column = column; }
        public SpreadView View { get; }
        public Control EditingControl { get; }
        public int Row { get; }
        public int Column { get; }
    }

    public class EditModeStartingEventArgs : EventArgs
    {
        public EditModeStartingEventArgs(SpreadView view, int row, int column) { View = view; Row = row; Column = column; }
        public SpreadView View { get; }
        public int Row { get; }
        public int Column { get; }
        public bool Cancel { get; set; }
    }

    public class TextTipFetchEventArgs : EventArgs
    {
        public TextTipFetchEventArgs(SpreadView view, int row, int column, bool columnHeader, bool rowHeader)
        { View = view; Row = row; Column = column; ColumnHeader = columnHeader; RowHeader = rowHeader; }
        public SpreadView View { get; }
        public int Row { get; }
        public int Column { get; }
        public bool ColumnHeader { get; }
        public bool RowHeader { get; }
        public string TipText { get; set; }
        public bool ShowTip { get; set; }
        public int TipWidth { get; set; }
    }

    public class AutoSortingColumnEventArgs : EventArgs
    {
        public AutoSortingColumnEventArgs(int column, bool ascending) { Column = column; Ascending = ascending; ShowSortIndicator = true; }
        public int Column { get; }
        public bool Ascending { get; set; }
        public bool ShowSortIndicator { get; set; }
        public bool Cancel { get; set; }
    }

    public class AutoSortedColumnEventArgs : EventArgs
    {
        public AutoSortedColumnEventArgs(SheetView sheet, int column, bool ascending, bool showSortIndicator)
        { Sheet = sheet; Column = column; Ascending = ascending; ShowSortIndicator = showSortIndicator; }
        public SheetView Sheet { get; }
        public int Column { get; }
        public bool Ascending { get; }
        public bool ShowSortIndicator { get; }
    }

    /// <summary>The columns whose width the user drags.</summary>
    public class ColumnWidthChangeExtents
    {
        public ColumnWidthChangeExtents(int firstColumn) { FirstColumn = firstColumn; }
        public int FirstColumn { get; }
    }

    public class ColumnWidthChangingEventArgs : EventArgs
    {
        public ColumnWidthChangingEventArgs(ColumnWidthChangeExtents[] columnList, int width) { ColumnList = columnList; Width = width; }
        public ColumnWidthChangeExtents[] ColumnList { get; }
        /// <summary>The width the column is about to get.</summary>
        public int Width { get; }
        public bool Cancel { get; set; }
    }
}
