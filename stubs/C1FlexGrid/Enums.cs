// Stand-in for ComponentOne C1FlexGridClassic (not the vendor's code): only the members Fennedex calls.
// Enums, event arguments and the indexed column/cell properties of the grid.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace C1.Win.C1FlexGrid
{
    public enum DrawModeEnum { Normal, OwnerDraw }

    public class RowColEventArgs : EventArgs
    {
        public RowColEventArgs(int row, int col) { Row = row; Col = col; }
        public int Row { get; }
        public int Col { get; }
    }

    public class BeforeMouseDownEventArgs : EventArgs
    {
        public BeforeMouseDownEventArgs(MouseButtons button) { Button = button; }
        public MouseButtons Button { get; }
    }

    /// <summary>Raised for each cell painted when DrawMode is OwnerDraw (Row 0 = header row).
    /// Handled = the handler drew the cell; else the grid draws Text with Style.</summary>
    public class OwnerDrawCellEventArgs : EventArgs
    {
        public OwnerDrawCellEventArgs(Graphics g, int row, int col, Rectangle bounds, string text, DataGridViewCellStyle style)
        { Graphics = g; Row = row; Col = col; Bounds = bounds; Text = text; Style = style; }
        public Graphics Graphics { get; }
        public int Row { get; }
        public int Col { get; }
        public Rectangle Bounds { get; }
        public string Text { get; set; }
        public DataGridViewCellStyle Style { get; set; }
        public bool Handled { get; set; }
    }
}

namespace C1.Win.C1FlexGrid.Util.BaseControls
{
    public enum BorderStyleEnum { None, FixedSingle, Fixed3D }
}

namespace C1.Win.C1FlexGrid.Classic
{
    // Numbering of the classic flex grid: horizontal part * 3 + vertical part.
    public enum AlignmentSettings
    {
        flexAlignLeftTop, flexAlignLeftCenter, flexAlignLeftBottom,
        flexAlignCenterTop, flexAlignCenterCenter, flexAlignCenterBottom,
        flexAlignRightTop, flexAlignRightCenter, flexAlignRightBottom
    }
    public enum EditableSettings { flexEDNone, flexEDKbd, flexEDKbdMouse }
    public enum ExplorerBarSettings { None = 0, flexExNone = 0, SortShow = 5 }
    public enum SelModeSettings { Free = 0, ByRow = 1, flexSelectionByRow = 1 }
    public enum AutoSizeSettings { flexAutoSizeColWidth, flexAutoSizeRowHeight }
    public enum MergeSettings { flexMergeNever, flexMergeRestrictColumns = 3 }

    /// <summary>A property indexed by column, e.g. grid.ColWidth(3) = 80.</summary>
    public sealed class ColumnProperty<T>
    {
        readonly Func<int, T> get; readonly Action<int, T> set;
        internal ColumnProperty(Func<int, T> get, Action<int, T> set) { this.get = get; this.set = set; }
        public T this[int col] { get => get(col); set => set(col, value); }
    }

    /// <summary>grid.TextMatrix(row, col): row 0 is the header row.</summary>
    public sealed class CellText
    {
        readonly C1FlexGridClassic grid;
        internal CellText(C1FlexGridClassic grid) { this.grid = grid; }
        public string this[int row, int col] { get => grid.GetText(row, col); set => grid.SetText(row, col, value); }
    }
}
