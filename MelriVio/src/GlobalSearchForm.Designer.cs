namespace MelriVio
{
    partial class GlobalSearchForm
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
            this.globalSearchUserControl1 = new MelriVio.GlobalSearchUserControl();
            this.SuspendLayout();
            // 
            // globalSearchUserControl1
            // 
            this.globalSearchUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.globalSearchUserControl1.Name = "globalSearchUserControl1";
            this.globalSearchUserControl1.TabIndex = 0;
            this.globalSearchUserControl1.CloseRequested += new System.EventHandler(this.globalSearchUserControl1_CloseRequested);
            // 
            // GlobalSearchForm
            // 
            this.ClientSize = new System.Drawing.Size(760, 460);
            this.Controls.Add(this.globalSearchUserControl1);
            this.Font = new System.Drawing.Font("Segoe UI", 8.25F);
            this.KeyPreview = true;
            this.MinimizeBox = false;
            this.Name = "GlobalSearchForm";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Search";
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.GlobalSearchForm_KeyDown);
            this.ResumeLayout(false);
        }

        private GlobalSearchUserControl globalSearchUserControl1;
    }
}
