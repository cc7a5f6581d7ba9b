/*
 * Draws a vertical strip of 27 equal rows: "All", then A to Z. The selected row is filled with a
 * highlight colour. OnPaint and OnMouseClick share selectedIndex and rowHeight. A click turns its
 * Y position into a row, stores it, repaints, then raises LetterClick with that row's text.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Vertical A-Z filter bar: "All" then one row per letter; a click raises LetterClick and
    /// marks the entry.
    /// </summary>
    public partial class AlphaPanelUserControl : UserControl
    {
        /// <summary>
        /// Holds 27 entries: "All" at index 0, then the 26 letters built from the character codes
        /// starting at 'A'.
        /// </summary>
        static readonly string[] entries = new[] { "All" }.Concat(Enumerable.Range('A', 26).Select(c => ((char)c).ToString())).ToArray();
        /// <summary>
        /// Index into entries of the highlighted row; it starts at 0, so "All" is highlighted until
        /// a click.
        /// </summary>
        int selectedIndex;

        public event EventHandler<LetterClickEventArgs> LetterClick;

        public AlphaPanelUserControl()
        {
            InitializeComponent();
            // Row height depends on the control's height, so the whole control must repaint on
            // resize.
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }

        float rowHeight
        {
            // The height is shared evenly among the 27 rows, with at least 1 so the click division
            // never divides by zero. For example, a height of 532 gives about 19.7 per row.
            get { return Math.Max(1f, (float)ClientSize.Height / entries.Length); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            using (var selectedBrush = new SolidBrush(Color.FromArgb(255, 228, 138)))
            {
                for (int i = 0; i < entries.Length; i++)
                {
                    var row = new RectangleF(0, i * rowHeight, ClientSize.Width, rowHeight);
                    if (i == selectedIndex)
                        e.Graphics.FillRectangle(selectedBrush, row);
                    TextRenderer.DrawText(e.Graphics, entries[i], Font, Rectangle.Round(row), ForeColor,
                        TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
                }
            }
            base.OnPaint(e);
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            // The cast truncates. With 19.7-pixel rows, Y = 40 gives 2.03, which becomes row 2,
            // "B". The range check drops clicks past the last row, which can happen when the
            // control is under 27 pixels high and rows are clamped to 1.
            int index = (int)(e.Y / rowHeight);
            if (index >= 0 && index < entries.Length)
            {
                // The selection is stored and the repaint requested before handlers run, so they
                // see the new highlight.
                selectedIndex = index;
                Invalidate();
                if (LetterClick != null)
                    LetterClick(this, new LetterClickEventArgs(entries[index]));
            }
            base.OnMouseClick(e);
        }
    }
}
