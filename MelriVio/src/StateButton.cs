/*
 * Implements a toggle button whose Clicked state flips on every click and is shown by switching
 * its background between two configurable colors.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace MelriVio
{
    public class StateButton : Button
    {
        public StateButton()
        {
        }

        private bool clicked;

        [DefaultValue(false)]
        public bool Clicked
        {
            get
            {
                return clicked;
            }
            set
            {
                clicked = value;
                // BackColor is reassigned only here, so a color set through the properties below
                // appears once Clicked is next set.
                BackColor = clicked ? ClickedColor : NonClickedColor;
            }
        }

        private Color clickedColor = Color.FromArgb(255, 228, 138);

        private Color nonClickedColor = SystemColors.Control;

        public Color ClickedColor
        {
            get
            {
                return clickedColor;
            }
            set
            {
                clickedColor = value;
                Invalidate();
            }
        }

        public Color NonClickedColor
        {
            get
            {
                return nonClickedColor;
            }
            set
            {
                nonClickedColor = value;
                Invalidate();
            }
        }

        protected override void OnClick(EventArgs e)
        {
            // Toggling before base.OnClick means Click handlers already see the new state: for
            // example, false becomes true before they run.
            Clicked = !Clicked;

            base.OnClick(e);

            Invalidate();
        }

        public Control Target
        {
            get;
            set;
        }
    }
}
