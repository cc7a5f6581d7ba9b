namespace MelriVio
{
    partial class AppointmentsUserControl
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.axCalendarControl1 = new AxXtremeCalendarControl.AxCalendarControl();
            this.toolStrip1 = new System.Windows.Forms.ToolStrip();
            this.todayToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.previousToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.nextToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.dayToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.weekToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.monthToolStripButton = new System.Windows.Forms.ToolStripButton();
            ((System.ComponentModel.ISupportInitialize)(this.axCalendarControl1)).BeginInit();
            this.toolStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // axCalendarControl1
            // 
            this.axCalendarControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.axCalendarControl1.Name = "axCalendarControl1";
            this.axCalendarControl1.TabIndex = 1;
            this.axCalendarControl1.DoRetrieveDayEvents += new System.EventHandler<XtremeCalendarControl.CalendarRetrieveDayEventsEventArgs>(this.axCalendarControl1_DoRetrieveDayEvents);
            this.axCalendarControl1.DoubleClick += new System.EventHandler(this.axCalendarControl1_DoubleClick);
            this.axCalendarControl1.KeyDown += new System.Windows.Forms.KeyEventHandler(this.axCalendarControl1_KeyDown);
            // 
            // toolStrip1
            // 
            this.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.todayToolStripButton,
            this.previousToolStripButton,
            this.nextToolStripButton,
            this.toolStripSeparator1,
            this.dayToolStripButton,
            this.weekToolStripButton,
            this.monthToolStripButton});
            this.toolStrip1.Name = "toolStrip1";
            this.toolStrip1.TabIndex = 0;
            this.toolStrip1.ItemClicked += new System.Windows.Forms.ToolStripItemClickedEventHandler(this.toolStrip1_ItemClicked);
            this.todayToolStripButton.Name = "todayToolStripButton";
            this.todayToolStripButton.Text = "Today";
            this.previousToolStripButton.Name = "previousToolStripButton";
            this.previousToolStripButton.Text = "<";
            this.nextToolStripButton.Name = "nextToolStripButton";
            this.nextToolStripButton.Text = ">";
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.dayToolStripButton.Name = "dayToolStripButton";
            this.dayToolStripButton.Text = "Day";
            this.weekToolStripButton.Name = "weekToolStripButton";
            this.weekToolStripButton.Text = "Week";
            this.monthToolStripButton.Name = "monthToolStripButton";
            this.monthToolStripButton.Text = "Month";
            // 
            // AppointmentsUserControl
            // 
            this.Controls.Add(this.axCalendarControl1);
            this.Controls.Add(this.toolStrip1);
            this.Name = "AppointmentsUserControl";
            ((System.ComponentModel.ISupportInitialize)(this.axCalendarControl1)).EndInit();
            this.toolStrip1.ResumeLayout(false);
            this.toolStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private AxXtremeCalendarControl.AxCalendarControl axCalendarControl1;
        private System.Windows.Forms.ToolStrip toolStrip1;
        private System.Windows.Forms.ToolStripButton todayToolStripButton;
        private System.Windows.Forms.ToolStripButton previousToolStripButton;
        private System.Windows.Forms.ToolStripButton nextToolStripButton;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripButton dayToolStripButton;
        private System.Windows.Forms.ToolStripButton weekToolStripButton;
        private System.Windows.Forms.ToolStripButton monthToolStripButton;
    }
}
