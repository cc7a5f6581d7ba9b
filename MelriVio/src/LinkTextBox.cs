/*
 * A TextBox that shows its text as a clickable link. It hosts a LinkLabel2 child, keeps the
 * child's text and size in step with its own, and turns clicks on the label into the LinkClick and
 * Click events.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using wyDay.Controls;

namespace MelriVio
{
    public class LinkTextBox : TextBox
    { 
        private wyDay.Controls.LinkLabel2 linkLabel;
        public event EventHandler LinkClick;

        public LinkTextBox() : base()
        {            
            linkLabel = new wyDay.Controls.LinkLabel2();
            // The label is a child of the text box itself, so it is drawn on top of the box's text
            // area rather than next to it.
            this.Controls.Add(linkLabel);            
            linkLabel.Left = 1;
            linkLabel.Top = 1;
            linkLabel.Visible = true;
            linkLabel.Text = this.Text;
            
            linkLabel.Click += new EventHandler(linkLabel_Click);

            this.Cursor = Cursors.Default;
        }

        protected virtual void OnLinkClick(EventArgs e)
        {
            if (LinkClick != null)
                LinkClick(this, e);
        }

        void linkLabel_Click(object sender, EventArgs e)
        {
            // LinkClick subscribers run before ordinary Click handlers, so both kinds of listener
            // see a label click.
            this.OnLinkClick(e);
            this.OnClick(e);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            linkLabel.Text = this.Text;
            base.OnTextChanged(e);
        }

        protected override void OnResize(EventArgs e)
        {
            // Shrinking by 2 matches the 1-pixel Left/Top offset, leaving a 1-pixel margin on
            // every side.
            linkLabel.Height = this.Height - 2;
            linkLabel.Width = this.Width - 2;
            base.OnResize(e);
        }

        protected override void OnReadOnlyChanged(EventArgs e)
        {
            // A read-only TextBox normally switches to the grey control colour, so the background
            // is set back to the window colour.
            this.BackColor = SystemColors.Window;
            base.OnReadOnlyChanged(e);
        }

        protected override void OnTabStopChanged(EventArgs e)
        {
            // Any change to TabStop is forced back to false, so the box never takes part in
            // tabbing.
            this.TabStop = false;
            base.OnTabStopChanged(e);
        }
    }
}
