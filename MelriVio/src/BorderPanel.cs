/*
 * Provides a panel whose frame is painted by a BorderDrawer after the base handling of each window
 * message, and whose drawer property changes invalidate the panel so the border repaints.
 */
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;

namespace MelriVio
{
    public class BorderPanel : Panel
    {
        private BorderDrawer drawer;

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        public BorderDrawer Drawer
        {
            get
            {
                // Created and subscribed on first read, so edits to the drawer's properties in the
                // designer repaint the panel.
                if (drawer == null)
                {
                    drawer = new BorderDrawer();
                    drawer.PropertyChanged += drawer_PropertyChanged;
                }
                return drawer;
            }
            set
            {
                drawer = value;
            }
        }

        private void drawer_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            Invalidate();
        }

        protected override CreateParams CreateParams
        {
            get
            {
                const int WS_EX_CLIENTEDGE = 0x200;
                const int WS_BORDER = 0x800000;

                CreateParams cp = base.CreateParams;
                // The client edge is always removed and the single-line border style always ends
                // up set, whatever the base parameters held.
                cp.ExStyle &= ~WS_EX_CLIENTEDGE;
                cp.Style &= ~WS_BORDER;
                cp.Style |= WS_BORDER;
                return cp;
            }
        }

        protected override void WndProc(ref Message m)
        {
            // Base handling runs first so the drawer paints over the default output for the same
            // message.
            base.WndProc(ref m);
            Drawer.DrawBorder(ref m, Width, Height);
        }
    }
}
