using System;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Wait cursor for the whole application: set Enabled, or wrap the work in
    /// using (new Hourglass()).
    /// </summary>
    public sealed class Hourglass : IDisposable
    {
        public Hourglass()
        {
            Enabled = true;
        }

        public void Dispose()
        {
            Enabled = false;
        }

        public static bool Enabled
        {
            get { return Application.UseWaitCursor; }
            set
            {
                Application.UseWaitCursor = value;
                Cursor.Current = value ? Cursors.WaitCursor : Cursors.Default;
            }
        }
    }
}
