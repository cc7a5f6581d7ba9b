// Stand-in for the AxXtremeCommandBars ActiveX wrapper: AxCommandBars is a plain Windows Forms control (no AxHost, no COM)
// built on the XtremeCommandBars stand-in; it raises Execute with the clicked control.
using System.ComponentModel;
using System.Windows.Forms;
using XtremeCommandBars;

namespace AxXtremeCommandBars
{
    public class AxCommandBars : CommandBars, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public AxHost.State OcxState { get; set; }
        public event _DCommandBarsEvents_ExecuteEventHandler Execute;

        protected override void OnExecute(CommandBarControl control)
        {
            var h = Execute;
            if (h != null) h(this, new _DCommandBarsEvents_ExecuteEvent(control));
        }
    }

    public delegate void _DCommandBarsEvents_ExecuteEventHandler(object sender, _DCommandBarsEvents_ExecuteEvent e);

    public class _DCommandBarsEvents_ExecuteEvent
    {
        public CommandBarControl control;
        public _DCommandBarsEvents_ExecuteEvent(CommandBarControl control) { this.control = control; }
    }
}
