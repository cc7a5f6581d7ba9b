using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace MelriVio
{
	/// <summary>
	/// Provides a control that displays a dotted line.
	/// </summary>
	public class DottedLine : Control
	{
		#region Fields

		/// <summary>
		/// Stores the line color.
		/// </summary>
		private Color lineColor = Color.FromArgb(139, 144, 148);

		/// <summary>
		/// Stores the orientation of the line.
		/// </summary>
		private Orientation _orientation;

		#endregion

		#region Properties

		/// <summary>
		/// Gets or sets the color of the line that the control paints.
		/// </summary>
		[DefaultValue(typeof(Color), "139, 144, 148")]
		public Color LineColor
		{
			get
			{
				return this.lineColor;
			}
			set
			{
				// Only the stored value changes here; the control is not invalidated, so nothing
				// is repainted at this point.
				if (value != this.lineColor)
				{
					this.lineColor = value;
				}
			}
		}

        /// <summary>
        /// Gets or sets the orientation of the line.
        /// </summary>
        public Orientation Orientation
        {
            get
            {
                return _orientation;
            }
            set
            {
                if (_orientation != value)
                {
                    _orientation = value;

                    // Repaints the control for the new orientation.
                    Invalidate();
                    // Running the resize logic clamps the dimension that the new orientation
                    // limits, without waiting for the control to be resized.
                    OnResize(new System.EventArgs());
                }
            }
        }

		#endregion

        #region Constructors

        /// <summary>
        /// Creates a new instancs of the DottedLine class.
        /// </summary>
        public DottedLine()
        {
            
        }

        #endregion

		#region Methods

		/// <summary>
		/// Called when the size of the control changes.
		/// </summary>
		/// <param name="e">An EventArgs that contains the event data.</param>
		protected override void OnResize(System.EventArgs e)
		{
			// A horizontal line is limited to 7 pixels high, and its width can be any size.
			if (this.Orientation == Orientation.Horizontal)
			{
				if (this.Height > 7)
				{
					// Setting Height here raises OnResize again, but the second pass finds Height
					// at 7 and changes nothing.
					this.Height = 7;
				}
			}

			// A vertical line is limited to 7 pixels wide, and its height can be any size.
			if (this.Orientation == Orientation.Vertical)
			{
				if (this.Width > 7)
				{
					this.Width = 7;
				}
			}

			base.OnResize(e);
		}

        /// <summary>
        /// Paints the control.
        /// </summary>
        /// <param name="e">A PaintEventArgs that contains the event data.</param>
        protected override void OnPaint(PaintEventArgs e)
        {
            // The pen is disposed when this block ends, so no GDI handle is kept between paints.
            using (Pen pen = new Pen(this.LineColor))
            {
                pen.Width = 1.0f;
                // Dash pattern of 2 on and 2 off, in units of the 1 pixel pen width.
                pen.DashPattern = new float[] { 2.0f, 2.0f };

                if (this.Orientation == Orientation.Horizontal)
                {
                    // Drawn at y = 4, which sits inside the clamped 7 pixel height.
                    e.Graphics.DrawLine(pen, 0, 4, this.Width, 4);
                }

                if (this.Orientation == Orientation.Vertical)
                {
                    // Drawn at x = 3, the middle column of the clamped 7 pixel width.
                    e.Graphics.DrawLine(pen, 3, 0, 3, this.Height);
                }
            }

            base.OnPaint(e);
        }

        #region Events

        /// <summary>
        /// Called when the tab stop property is changed.
        /// </summary>
        /// <param name="e">An EventArgs that contains the event data.</param>
        protected override void OnTabStopChanged(System.EventArgs e)
        {
            // TabStop is forced back to false whenever it changes, so the line never takes focus
            // through the Tab key. Setting it again raises this handler only when the value
            // actually changes.
            this.TabStop = false;

            base.OnTabStopChanged(e);
        }

        #endregion

        #endregion
	}
}
