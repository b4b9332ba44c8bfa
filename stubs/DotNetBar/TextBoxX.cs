// Stand-in for DevComponents DotNetBar (not the vendor's code): only the members Fennedex calls.
// ElementStyle: the look of a control's border/background; TextBoxX: a TextBox that draws its border.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    public class ElementStyle
    {
        Action changed;
        eCornerType cornerType;
        int cornerDiameter = 4;
        Color borderColor, backColor, backColor2;

        internal ElementStyle(Action changed) { this.changed = changed ?? (() => { }); }
        public string Class { get; set; }
        public eCornerType CornerType { get { return cornerType; } set { cornerType = value; changed(); } }
        public int CornerDiameter { get { return cornerDiameter; } set { cornerDiameter = value; changed(); } }
        public Color BorderColor { get { return borderColor; } set { borderColor = value; changed(); } }
        public Color BackColor { get { return backColor; } set { backColor = value; changed(); } }
        public Color BackColor2 { get { return backColor2; } set { backColor2 = value; changed(); } }
        // Border types are recorded only: the "TextBoxBorder" class always draws its border.
        public eStyleBorderType Border { get; set; }
        public eStyleBorderType BorderTop { get; set; }
        public eStyleBorderType BorderLeft { get; set; }
        public eStyleBorderType BorderRight { get; set; }
        public eStyleBorderType BorderBottom { get; set; }
    }
}

namespace DevComponents.DotNetBar.Controls
{
    public class TextBoxX : TextBox
    {
        bool multiline;
        ScrollBars scrollBars;

        public TextBoxX()
        {
            BorderStyle = BorderStyle.None;
            // Mono holds a one-line box to its font's height; a multi-line base keeps the designer's height.
            base.Multiline = true;
            WordWrap = false;
            Border = new ElementStyle(Invalidate);
        }

        public ElementStyle Border { get; }
        public bool PreventEnterBeep { get; set; }
        public override bool Multiline
        {
            get { return multiline; }
            set { multiline = value; WordWrap = value; base.ScrollBars = value ? scrollBars : ScrollBars.None; }
        }
        // Scroll bars show only on a multi-line box.
        public new ScrollBars ScrollBars
        {
            get { return scrollBars; }
            set { scrollBars = value; base.ScrollBars = multiline ? value : ScrollBars.None; }
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (!multiline && (e.KeyChar == '\r' || e.KeyChar == '\n')) e.Handled = true;
        }

        protected override void WndProc(ref Message m)
        {
            base.WndProc(ref m);
            if (m.Msg == 0x000F && IsHandleCreated && Width > 2 && Height > 2) // WM_PAINT: draw the border on top
                using (var g = CreateGraphics()) DrawBorder(g);
        }

        void DrawBorder(Graphics g)
        {
            Color line = Border.BorderColor.IsEmpty ? Color.FromArgb(171, 173, 179) : Border.BorderColor;
            var r = new Rectangle(0, 0, Width - 1, Height - 1);
            if (Border.CornerType == eCornerType.Rounded)
            {
                // Fill what lies outside the round corners with the colour behind the box.
                using (var outside = new Region(new Rectangle(0, 0, Width, Height)))
                using (var shape = Shapes.Rect(r, Border.CornerDiameter))
                using (var b = new SolidBrush(Parent != null ? Parent.BackColor : SystemColors.Control))
                {
                    outside.Exclude(shape);
                    g.FillRegion(b, outside);
                    g.SmoothingMode = SmoothingMode.AntiAlias;
                    using (var pen = new Pen(line)) g.DrawPath(pen, shape);
                }
            }
            else
                using (var pen = new Pen(line)) g.DrawRectangle(pen, r);
        }
    }
}
