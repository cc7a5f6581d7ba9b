namespace MelriVio
{
    partial class DataListForm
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
            this.CommandBar = new AxXtremeCommandBars.AxCommandBars();
            ((System.ComponentModel.ISupportInitialize)(this.CommandBar)).BeginInit();
            this.SuspendLayout();
            // 
            // CommandBar
            // 
            this.CommandBar.Enabled = true;
            this.CommandBar.Location = new System.Drawing.Point(14, 16);
            this.CommandBar.Name = "CommandBar";
            this.CommandBar.Size = new System.Drawing.Size(24, 24);
            this.CommandBar.TabIndex = 1;
            // 
            // DataListForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(860, 683);
            this.Controls.Add(this.CommandBar);
            this.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Name = "DataListForm";
            this.Padding = new System.Windows.Forms.Padding(0, 145, 0, 0);
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "DataListForm";
            ((System.ComponentModel.ISupportInitialize)(this.CommandBar)).EndInit();
            this.ResumeLayout(false);
        }

        private AxXtremeCommandBars.AxCommandBars CommandBar;
        protected RibbonBarWrapper ribbonBar;
    }
}
