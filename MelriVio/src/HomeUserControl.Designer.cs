namespace MelriVio
{
    partial class HomeUserControl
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
            this.titleLabel = new System.Windows.Forms.Label();
            this.axDatePicker1 = new AxXtremeCalendarControl.AxDatePicker();
            ((System.ComponentModel.ISupportInitialize)(this.axDatePicker1)).BeginInit();
            this.SuspendLayout();
            // 
            // titleLabel
            // 
            this.titleLabel.Dock = System.Windows.Forms.DockStyle.Top;
            this.titleLabel.Font = new System.Drawing.Font("Segoe UI", 14F);
            this.titleLabel.Name = "titleLabel";
            this.titleLabel.Size = new System.Drawing.Size(400, 36);
            this.titleLabel.TabIndex = 0;
            // 
            // axDatePicker1
            // 
            this.axDatePicker1.Location = new System.Drawing.Point(10, 50);
            this.axDatePicker1.Size = new System.Drawing.Size(240, 200);
            this.axDatePicker1.Name = "axDatePicker1";
            this.axDatePicker1.TabIndex = 1;
            this.axDatePicker1.SelectionChanged += new System.EventHandler(this.axDatePicker1_SelectionChanged);
            // 
            // HomeUserControl
            // 
            this.Controls.Add(this.axDatePicker1);
            this.Controls.Add(this.titleLabel);
            this.Name = "HomeUserControl";
            this.Size = new System.Drawing.Size(400, 300);
            this.Load += new System.EventHandler(this.HomeUserControl_Load);
            ((System.ComponentModel.ISupportInitialize)(this.axDatePicker1)).EndInit();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Label titleLabel;
        private AxXtremeCalendarControl.AxDatePicker axDatePicker1;
    }
}
