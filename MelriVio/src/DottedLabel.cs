/*
 * Paints its text at the left, centred vertically, then a dashed line at mid-height from just
 * after the text to the right edge. ResizeRedraw repaints it when it is resized, and a text change
 * invalidates it.
 */
using System.Drawing;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Section heading: the text followed by a dotted line to the right edge.
    /// </summary>
    public class DottedLabel : Control
    {
        public DottedLabel()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.SupportsTransparentBackColor, true);
            // Focus and Tab skip the heading.
            SetStyle(ControlStyles.Selectable, false);
            TabStop = false;
            LineColor = Color.FromArgb(139, 144, 148);
        }

        public Color LineColor { get; set; }

        protected override void OnTextChanged(System.EventArgs e)
        {
            Invalidate();
            base.OnTextChanged(e);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            var size = TextRenderer.MeasureText(e.Graphics, Text, Font);
            TextRenderer.DrawText(e.Graphics, Text, Font, new Point(0, (Height - size.Height) / 2), ForeColor);
            using (var pen = new Pen(LineColor))
            {
                // The dashes are 2 units long with 2-unit gaps.
                pen.DashPattern = new float[] { 2.0f, 2.0f };
                // The line starts 2 pixels after the measured text, or at 0 when there is no text;
                // for example, text 80 wide starts the line at x = 82.
                int x = string.IsNullOrEmpty(Text) ? 0 : size.Width + 2;
                // No line is drawn when the text fills the whole width.
                if (x < Width)
                    e.Graphics.DrawLine(pen, x, Height / 2, Width, Height / 2);
            }
            base.OnPaint(e);
        }
    }
}
