/*
 * Edit form for a single supplier, built on DataItemForm with a SupplierUserControl as its data
 * control. On load it shares the ribbon's entity tab and new-entity group with the stock-item and
 * other-item commands. It then enables buttons from the signed-in user's role. Whether the "new"
 * group and the delete button are visible depends on the supplier having a positive Id, and this
 * is checked again on every DataChanged event.
 */
using System;
using System.Windows.Forms;
using XtremeCommandBars;

namespace MelriVio
{
    public class SupplierForm : DataItemForm
    {
        private System.ComponentModel.IContainer components;
        private SupplierUserControl dataItemUserControl;

        public SupplierForm()
        {
            InitializeComponent();            
            // Passes the designer-created control to the base form, which works with it through
            // DataItemControl.
            DataItemControl = dataItemUserControl;
            this.Icon = Properties.Resources.Supplier_16x16.ToIcon(16, true);            
        }

        private void ribbonBar_NewOtherButtonClick(object sender, EventArgs e)
        {
            OtherItemForm otherItemForm = new OtherItemForm();
            // The new other item is linked to this supplier before Add and Show, so it opens
            // already tied to it.
            otherItemForm.SupplierId = dataItemUserControl.Id;            
            otherItemForm.Add();
            otherItemForm.Show();
        }

		private void ribbonBar_NewStockItemButtonClick(object sender, EventArgs e)
		{
            StockItemForm stockItemForm = new StockItemForm();
            stockItemForm.PrimarySupplierId = dataItemUserControl.Id;
            stockItemForm.Add();
			stockItemForm.Show();
		}               

        private void SupplierForm_Load(object sender, EventArgs e)
        {
            // Stock-item and other-item commands go into the entity tab and new-entity group
            // rather than tabs and groups of their own.
            ribbonBar.StockItemsTab = ribbonBar.EntityTab;
            ribbonBar.OtherTab = ribbonBar.EntityTab;

            ribbonBar.CommonStockItemsGroup = ribbonBar.NewEntityGroup;
            ribbonBar.CommonOtherGroup = ribbonBar.NewEntityGroup;
                        
            ribbonBar.NewStockItemButton.Enabled = Core.AuthenticatedUser.Role.StockCanCreate;
            ribbonBar.NewOtherButton.Enabled = Core.AuthenticatedUser.Role.OtherItemsCanCreate;

			ribbonBar.NewEntityGroup.Visible = false;
			ribbonBar.NewStockItemButtonClick += new EventHandler(ribbonBar_NewStockItemButtonClick);
            ribbonBar.NewOtherButtonClick += new EventHandler(ribbonBar_NewOtherButtonClick);
			dataItemUserControl.DataChanged += new EventHandler(dataItemUserControl_DataChanged);

            // A supplier with Id 0, not yet stored, hides the group; for example, Id 12 shows it.
            ribbonBar.NewEntityGroup.Visible = dataItemUserControl.Id > 0;
            
            // Both conditions are needed, so a stored supplier stays undeletable for roles without
            // SuppliersCanDelete.
            ribbonBar.DeleteEntityButton.Visible = dataItemUserControl.Id > 0 && Core.AuthenticatedUser.Role.SuppliersCanDelete;
            
            ribbonBar.SaveQuickAccessButton.Enabled = Core.AuthenticatedUser.Role.SuppliersCanEdit;
            ribbonBar.SaveAndCloseEntityButton.Enabled = Core.AuthenticatedUser.Role.SuppliersCanEdit;                        

            dataItemUserControl.CloseRequested += new System.EventHandler(dataItemUserControl_CloseRequested);
        }

		private void dataItemUserControl_DataChanged(object sender, System.EventArgs e)
		{
            // Repeats the load-time visibility rules, so the group and delete button appear once
            // the Id becomes positive.
            ribbonBar.NewEntityGroup.Visible = dataItemUserControl.Id > 0;
            ribbonBar.DeleteEntityButton.Visible = dataItemUserControl.Id > 0 && Core.AuthenticatedUser.Role.SuppliersCanDelete;
        }

        private void dataItemUserControl_CloseRequested(object sender, System.EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Disposes designer components before the base form cleans up.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout; the SetChildIndex call puts the fill-docked control at the front of the
        /// z-order, so it takes the space left after other docked controls.
        /// </summary>
        private void InitializeComponent()
        {
            this.dataItemUserControl = new SupplierUserControl();
            this.SuspendLayout();
            // 
            // dataItemUserControl
            // 
            this.dataItemUserControl.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.dataItemUserControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dataItemUserControl.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.dataItemUserControl.Location = new System.Drawing.Point(0, 145);
            this.dataItemUserControl.Name = "dataItemUserControl";
            this.dataItemUserControl.Padding = new System.Windows.Forms.Padding(10);
            this.dataItemUserControl.Size = new System.Drawing.Size(927, 508);
            this.dataItemUserControl.TabIndex = 2;
            // 
            // SupplierForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(927, 653);
            this.Controls.Add(this.dataItemUserControl);
            this.DataItemName = "Supplier";
            this.Location = new System.Drawing.Point(0, 0);
            this.Name = "SupplierForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "SupplierForm";
            this.Load += new System.EventHandler(this.SupplierForm_Load);
            this.Controls.SetChildIndex(this.dataItemUserControl, 0);
            this.ResumeLayout(false);
        }
    }
}
