/*
 * Draws a border over a window's full rectangle when a paint-related message is passed to
 * DrawBorder. It uses either four per-side width, style and color settings or one solid color.
 * Property setters store a value and raise PropertyChanged only when the value actually differs.
 * Subscribers are added and removed with lock-free compare-exchange loops. DrawBorder gets a
 * window device context through GetDCEx, paints with ControlPaint, marks the message as handled
 * and then releases the context.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Threading;

namespace MelriVio
{
    /// <summary>
    /// An instance is not attached to any window; the caller must forward each message and supply
    /// the width and height to paint.
    /// </summary>
    public class BorderDrawer : INotifyPropertyChanged
    {
        #region Declarations and Definitions
        /// <summary>
        /// Win32 flag that excludes the visible areas of sibling windows lying above this window
        /// from the drawing area.
        /// </summary>
        public const int DCX_CLIPSIBLINGS = 0x00000010;
        // DCX_CACHE: Returns a DC from the cache, rather than the OWNDC or CLASSDC window.  Essentially overrides CS_OWNDC and CS_CLASSDC.
        public const int DCX_CACHE = 0x00000002;
        // DCX_WINDOW: Returns a DC that corresponds to the window rectangle rather 
        // than the client rectangle.
        public const int DCX_WINDOW = 0x00000001;

        /// <summary>
        /// Only these three message ids lead to painting; DrawBorder ignores every other message.
        /// </summary>
        static int WM_NCPAINT = 0x85;
        static int WM_ERASEBKGND = 0x14;
        static int WM_PAINT = 0xF;

        /// <summary>
        /// Returns zero on failure; every context this returns must be handed back through
        /// ReleaseDC, as DrawBorder does after painting.
        /// </summary>
        [DllImport("user32.dll")]
        static extern IntPtr GetDCEx(IntPtr hwnd, IntPtr hrgnclip, uint fdwOptions);

        [DllImport("user32.dll")]
        static extern int ReleaseDC(IntPtr hwnd, IntPtr hDC);
        #endregion

        #region INotifyPropertyChanged Members
        /// <summary>
        /// Holds the whole subscriber list; delegates are immutable, so add and remove swap in a
        /// new combined delegate instead of editing this one.
        /// </summary>
        private PropertyChangedEventHandler propertyChanged;
        public event PropertyChangedEventHandler PropertyChanged
        {
            // Retry loop: CompareExchange installs the combined delegate only if the field still
            // equals the snapshot. If another thread changed it, the call returns that newer
            // value, which becomes the next snapshot for another attempt.
            add
            {
                PropertyChangedEventHandler handler = propertyChanged;
                PropertyChangedEventHandler assumed;
                do
                {
                    assumed = handler;
                    PropertyChangedEventHandler newVal = (PropertyChangedEventHandler)Delegate.Combine(assumed, value);
                    handler = Interlocked.CompareExchange<PropertyChangedEventHandler>(ref propertyChanged, newVal, assumed);
                } while (handler != assumed);
            }
            // Uses the same loop as add; Delegate.Remove returns the list unchanged for a handler
            // that was never added, and null once the last handler is removed.
            remove
            {
                PropertyChangedEventHandler handler = propertyChanged;
                PropertyChangedEventHandler assumed;
                do
                {
                    assumed = handler;
                    PropertyChangedEventHandler newVal = (PropertyChangedEventHandler)Delegate.Remove(assumed, value);
                    handler = Interlocked.CompareExchange<PropertyChangedEventHandler>(ref propertyChanged, newVal, assumed);
                } while (handler != assumed);
            }
        }

        /// <summary>
        /// Sends the property name to all subscribers and does nothing when there are none.
        /// </summary>
        private void NotifyPropertyChanged(string info )
        {
            if (propertyChanged != null)
            {
                propertyChanged(this, new PropertyChangedEventArgs(info));
            }
        }
        #endregion

        #region Attributes
        /// <summary>
        /// Per-side defaults of one pixel, solid style and black match the DefaultValue attributes
        /// on the matching properties.
        /// </summary>
        int leftWidth = 1;
        int rightWidth = 1;
        int topWidth = 1;
        int bottomWidth = 1;
        ButtonBorderStyle leftStyle = ButtonBorderStyle.Solid;
        ButtonBorderStyle rightStyle = ButtonBorderStyle.Solid;
        ButtonBorderStyle topStyle = ButtonBorderStyle.Solid;
        ButtonBorderStyle bottomStyle = ButtonBorderStyle.Solid;
        Color leftColor = Color.Black;
        Color rightColor = Color.Black;
        Color topColor = Color.Black;
        Color bottomColor = Color.Black;
        /// <summary>
        /// Used only when customBorder is false; the per-side values are used otherwise.
        /// </summary>
        Color borderColor = Color.Black;
        bool customBorder = false;
        #endregion

        #region Properties
        /// <summary>
        /// Setting the same value again raises no event; the new value is not range-checked before
        /// it reaches ControlPaint.
        /// </summary>
        [DefaultValue(1)]
        public int LeftWidth
        {
            get { return leftWidth; }
            set 
            {
                if (leftWidth != value)
                {
                    leftWidth = value;
                    NotifyPropertyChanged("LeftWidth");
                }                
            }
        }

        [DefaultValue(1)]
        public int RightWidth
        {
            get { return rightWidth; }
            set 
            {
                if (rightWidth != value)
                {
                    rightWidth = value;
                    NotifyPropertyChanged("RightWidth");
                }                 
            }
        }
        [DefaultValue(1)]
        public int TopWidth
        {
            get { return topWidth; }
            set
            {
                if (topWidth != value)
                {
                    topWidth = value;
                    NotifyPropertyChanged("TopWidth");
                }
            }
        }

        [DefaultValue(1)]
        public int BottomWidth
        {
            get { return bottomWidth; }
            set
            {
                if (bottomWidth != value)
                {
                    bottomWidth = value;
                    NotifyPropertyChanged("BottomWidth");
                }
            }
        }

        [DefaultValue(ButtonBorderStyle.Solid)]
        public ButtonBorderStyle LeftStyle
        {
            get { return leftStyle; }
            set 
            {
                if (leftStyle != value)
                {
                    leftStyle = value;
                    NotifyPropertyChanged("LeftStyle");
                }
            }
        }

        [DefaultValue(ButtonBorderStyle.Solid)]
        public ButtonBorderStyle RightStyle
        {
            get { return rightStyle; }
            set 
            {
                if (rightStyle != value)
                {
                    rightStyle = value;
                    NotifyPropertyChanged("RightStyle");
                }
            }
        }
        [DefaultValue(ButtonBorderStyle.Solid)]
        public ButtonBorderStyle TopStyle
        {
            get { return topStyle; }
            set
            {
                if (topStyle != value)
                {
                    topStyle = value;
                    NotifyPropertyChanged("TopStyle");
                }
            }
        }
        [DefaultValue(ButtonBorderStyle.Solid)]
        public ButtonBorderStyle BottomStyle
        {
            get { return bottomStyle; }
            set
            {
                if (bottomStyle != value)
                {
                    bottomStyle = value;
                    NotifyPropertyChanged("BottomStyle");
                }
            }
        }
        /// <summary>
        /// True makes DrawBorder use the twelve per-side settings; false makes it use one solid
        /// border in borderColor.
        /// </summary>
        [DefaultValue(false)]
        public bool CustomBorder
        {
            get { return customBorder; }
            set 
            {
                if (customBorder != value)
                {
                    customBorder = value;
                    NotifyPropertyChanged("CustomBorder");
                }
            }
        }
        [DefaultValue(typeof(Color), "Black")]
        public Color LeftColor
        {
            get { return leftColor; }
            set 
            {
                if (leftColor != value)
                {
                    leftColor = value;
                    NotifyPropertyChanged("LeftColor");
                }
            }
        }
        [DefaultValue(typeof(Color), "Black")]
        public Color RightColor
        {
            get { return rightColor; }
            set 
            {
                if (rightColor != value)
                {
                    rightColor = value;
                    NotifyPropertyChanged("RightColor");
                }
            }
        }
        [DefaultValue(typeof(Color), "Black")]
        public Color TopColor
        {
            get { return topColor; }
            set 
            {
                if (topColor != value)
                {
                    topColor = value;
                    NotifyPropertyChanged("TopColor");
                }
            }
        }

        [DefaultValue(typeof(Color), "Black")]
        public Color BottomColor
        {
            get { return bottomColor; }
            set 
            {
                if (bottomColor != value)
                {
                    bottomColor = value;
                    NotifyPropertyChanged("BottomColor");
                }
            }
        }
        #endregion

        #region Public Methods
        /// <summary>
        /// Takes the message by reference so it can set Result on the caller's copy; width and
        /// height come from the caller, not from the window.
        /// </summary>
        public void DrawBorder(ref Message message,int width,int height)
        {
            // For any other message, nothing is drawn and message.Result is left as it was.
            if (message.Msg == WM_NCPAINT ||
                message.Msg == WM_ERASEBKGND ||
                message.Msg == WM_PAINT)
            {
                // DCX_WINDOW gives a context for the whole window rectangle, so (0,0) is the
                // window's outer top-left corner, including the non-client area.
                IntPtr hDC = GetDCEx(message.HWnd, IntPtr.Zero, DCX_WINDOW | DCX_CACHE | DCX_CLIPSIBLINGS);
                // If no context is obtained, the message is left unhandled and nothing is
                // released.
                if (hDC != IntPtr.Zero)
                {
                    using (Graphics g = Graphics.FromHdc(hDC))
                    {
                        // For example, width 200 and height 100 give a rectangle from (0,0) with
                        // size 200x100; ControlPaint draws inward from these edges.
                        Rectangle bounds = new Rectangle(0, 0, width, height);
                        if (CustomBorder)
                        {
                            ControlPaint.DrawBorder(g, bounds, LeftColor, LeftWidth, LeftStyle, TopColor, TopWidth, TopStyle, RightColor, RightWidth, RightStyle, BottomColor, BottomWidth, BottomStyle);
                        }
                        else
                        {
                            // This overload draws a one-pixel solid frame in the same color on all
                            // four sides.
                            ControlPaint.DrawBorder(g, bounds,this.borderColor, ButtonBorderStyle.Solid);
                        }
                    }
                    // Graphics is disposed before ReleaseDC, so GDI+ gives up its hold on the
                    // context before the context is returned.
                    message.Result = (IntPtr)1;
                    ReleaseDC(message.HWnd, hDC);
                }
            }
        }
        #endregion

        /// <summary>
        /// The setter raises no event for BorderColor itself; it copies the value into all four
        /// side colors, and each side that changes raises its own event. For example, with all
        /// sides black, setting Red raises four notifications. Later per-side changes do not update
        /// borderColor.
        /// </summary>
        [DefaultValue(typeof(Color), "Black")]
        public Color BorderColor
        {
            get { return borderColor; }
            set { borderColor = value; TopColor = value; LeftColor = value; RightColor = value; BottomColor = value; }
        }
    }

}
