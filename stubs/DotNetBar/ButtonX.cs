// Stand-in for DevComponents DotNetBar (not the vendor's code): only the members Fennedex calls.
// ButtonX: a Button (so it can be a form's AcceptButton) drawn with round corners when given a Shape.
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    public class RoundRectangleShapeDescriptor
    {
        public RoundRectangleShapeDescriptor(int cornerSize) { CornerSize = cornerSize; }
        public int CornerSize { get; }
    }

    public class ButtonX : Button
    {
        RoundRectangleShapeDescriptor shape;
        bool hot, down;

        public ButtonX() { SetStyle(ControlStyles.SupportsTransparentBackColor, true); }

        public RoundRectangleShapeDescriptor Shape { get { return shape; } set { shape = value; Invalidate(); } }
        public eDotNetBarStyle Style { get; set; }
        public Color SymbolColor { get; set; }

        protected override void OnMouseEnter(System.EventArgs e) { hot = true; Invalidate(); base.OnMouseEnter(e); }
        protected override void OnMouseLeave(System.EventArgs e) { hot = false; Invalidate(); base.OnMouseLeave(e); }
        protected override void OnMouseDown(MouseEventArgs e) { down = true; Invalidate(); base.OnMouseDown(e); }
        protected override void OnMouseUp(MouseEventArgs e) { down = false; Invalidate(); base.OnMouseUp(e); }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            g.Clear(Parent != null ? Parent.BackColor : SystemColors.Control);
            g.SmoothingMode = SmoothingMode.AntiAlias;
            Color face = BackColor.A == 255 ? BackColor : Color.FromArgb(232, 236, 241);
            if (!Enabled) face = SystemColors.Control;
            else if (down) face = ControlPaint.Dark(face, 0.05f);
            else if (hot) face = ControlPaint.Light(face, 0.5f);
            var r = new RectangleF(0, 0, Width - 1, Height - 1);
            using (var path = Shapes.Rect(r, shape == null ? 0 : shape.CornerSize))
            using (var b = new SolidBrush(face))
            using (var pen = new Pen(Focused ? SystemColors.Highlight : SystemColors.ControlDark))
            {
                g.FillPath(b, path);
                g.DrawPath(pen, path);
            }
            TextRenderer.DrawText(g, Text, Font, ClientRectangle, Enabled ? ForeColor : SystemColors.GrayText,
                TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak);
        }
    }

    // A menu item the designer creates; Fennedex puts it nowhere.
    public class ButtonItem : Component
    {
        public string Name { get; set; }
        public bool GlobalItem { get; set; }
    }
}
