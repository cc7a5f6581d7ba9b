using System.ComponentModel;
using System.Windows.Forms;
using log4net;

namespace MelriVio
{
    /// <summary>
    /// Root of every MelriVio user control: design-time check and a logger named after the
    /// concrete control.
    /// </summary>
    public partial class BaseUserControl : UserControl
    {
        ILog log;

        public BaseUserControl()
        {
            InitializeComponent();
        }

        /// <summary>
        /// DesignMode is false in constructors and for nested controls, so the licence manager's
        /// usage mode is checked as well.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsDesignMode
        {
            get { return DesignMode || LicenseManager.UsageMode == LicenseUsageMode.Designtime; }
        }

        protected ILog Log
        {
            get { return log ?? (log = LogManager.GetLogger(GetType())); }
        }
    }
}
