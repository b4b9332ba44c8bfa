// Stand-in for DevComponents DotNetBar (not the vendor's code): only the members Fennedex calls.
// DateTimeInput: a date picker built on the WinForms DateTimePicker (Value, Text, MinDate, ValueChanged).
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevComponents.DotNetBar;

namespace DevComponents.Editors.DateTimeAdv
{
    public class DropDownButton
    {
        public bool Visible { get; set; } = true;
        public eShortcut Shortcut { get; set; }
    }

    public class MonthCalendarStyle
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle(null);
        public ElementStyle CommandsBackgroundStyle { get; } = new ElementStyle(null);
        public ElementStyle NavigationBackgroundStyle { get; } = new ElementStyle(null);
        public DateTime DisplayMonth { get; set; }
    }

    public class DateTimeInput : DateTimePicker, ISupportInitialize
    {
        bool open;

        public DateTimeInput()
        {
            Format = DateTimePickerFormat.Short;
            BackgroundStyle = new ElementStyle(() => { if (!BackgroundStyle.BackColor.IsEmpty) BackColor = BackgroundStyle.BackColor; });
        }

        public ElementStyle BackgroundStyle { get; }
        public DropDownButton ButtonDropDown { get; } = new DropDownButton();
        public MonthCalendarStyle MonthCalendar { get; } = new MonthCalendarStyle();
        public eDotNetBarStyle Style { get; set; }
        // True while the calendar is dropped down; setting it (the designer sets False) changes nothing.
        public bool IsPopupCalendarOpen { get { return open; } set { } }

        // Text takes any date the culture can read (e.g. "yyyy-MM-dd"), not only the display format.
        public override string Text
        {
            get { return base.Text; }
            set { DateTime d; if (DateTime.TryParse(value, out d)) Value = d; }
        }

        // Mono paints the date area white whatever BackColor is: a BackgroundStyle colour (dark theme) is painted
        // again here with the text in ForeColor, in the highlight colours while the box has the focus.
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (BackColor.ToArgb() == SystemColors.Window.ToArgb()) return;
            Rectangle r = ClientRectangle;
            r.Width -= SystemInformation.VerticalScrollBarWidth;
            r.Inflate(-2, -2);
            using (var b = new SolidBrush(Focused ? SystemColors.Highlight : BackColor)) e.Graphics.FillRectangle(b, r);
            TextRenderer.DrawText(e.Graphics, Text, Font, r, Focused ? SystemColors.HighlightText : ForeColor,
                TextFormatFlags.Left | TextFormatFlags.VerticalCenter);
        }

        protected override void OnDropDown(EventArgs e) { open = true; base.OnDropDown(e); }
        protected override void OnCloseUp(EventArgs e) { open = false; base.OnCloseUp(e); }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}
