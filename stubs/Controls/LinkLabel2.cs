// Stand-in for wyDay.Controls.LinkLabel2 (a flicker-free link label): a plain control drawing its text as a link,
// underlined while the mouse is over it, with a hand cursor; Click comes from Control.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace wyDay.Controls
{
    public class LinkLabel2 : Control
    {
        private bool hot;

        public LinkLabel2()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            Cursor = Cursors.Hand;
            ForeColor = Color.Blue;
        }

        protected override void OnTextChanged(EventArgs e) { Invalidate(); base.OnTextChanged(e); }
        protected override void OnMouseEnter(EventArgs e) { hot = true; Invalidate(); base.OnMouseEnter(e); }
        protected override void OnMouseLeave(EventArgs e) { hot = false; Invalidate(); base.OnMouseLeave(e); }

        protected override void OnPaint(PaintEventArgs e)
        {
            using (var font = new Font(Font, hot ? FontStyle.Underline : Font.Style))
                TextRenderer.DrawText(e.Graphics, Text, font, ClientRectangle, Enabled ? ForeColor : SystemColors.GrayText,
                    TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix);
            base.OnPaint(e);
        }
    }
}
