namespace MelriVio
{
    partial class OptionsForm
    {
        private System.ComponentModel.IContainer components;
        private OptionsGeneralUserControl dataItemUserControl;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TabPage generalTabPage;
        private System.Windows.Forms.TabPage numberingTabPage;
        private System.Windows.Forms.PropertyGrid numberingPropertyGrid;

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
            this.dataItemUserControl = new OptionsGeneralUserControl();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.generalTabPage = new System.Windows.Forms.TabPage();
            this.numberingTabPage = new System.Windows.Forms.TabPage();
            this.numberingPropertyGrid = new System.Windows.Forms.PropertyGrid();
            this.tabControl1.SuspendLayout();
            this.generalTabPage.SuspendLayout();
            this.numberingTabPage.SuspendLayout();
            this.SuspendLayout();
            // 
            // tabControl1
            // 
            this.tabControl1.Controls.Add(this.generalTabPage);
            this.tabControl1.Controls.Add(this.numberingTabPage);
            this.tabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabControl1.Location = new System.Drawing.Point(0, 145);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(710, 505);
            this.tabControl1.TabIndex = 2;
            // 
            // generalTabPage
            // 
            this.generalTabPage.Controls.Add(this.dataItemUserControl);
            this.generalTabPage.Name = "generalTabPage";
            this.generalTabPage.Text = "General";
            this.generalTabPage.UseVisualStyleBackColor = true;
            // 
            // dataItemUserControl
            // 
            this.dataItemUserControl.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.dataItemUserControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dataItemUserControl.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.dataItemUserControl.Name = "dataItemUserControl";
            this.dataItemUserControl.TabIndex = 0;
            // 
            // numberingTabPage
            // 
            this.numberingTabPage.Controls.Add(this.numberingPropertyGrid);
            this.numberingTabPage.Name = "numberingTabPage";
            this.numberingTabPage.Text = "Document Numbering";
            this.numberingTabPage.UseVisualStyleBackColor = true;
            // 
            // numberingPropertyGrid
            // 
            this.numberingPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.numberingPropertyGrid.Name = "numberingPropertyGrid";
            this.numberingPropertyGrid.ToolbarVisible = false;
            this.numberingPropertyGrid.TabIndex = 0;
            // 
            // OptionsForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(710, 650);
            this.Controls.Add(this.tabControl1);
            this.DataItemName = "Options";
            this.Location = new System.Drawing.Point(0, 0);
            this.Name = "OptionsForm";
            this.ShowDelete = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Options";
            this.Load += new System.EventHandler(this.OptionsForm_Load);
            this.Controls.SetChildIndex(this.tabControl1, 0);
            this.tabControl1.ResumeLayout(false);
            this.generalTabPage.ResumeLayout(false);
            this.numberingTabPage.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
