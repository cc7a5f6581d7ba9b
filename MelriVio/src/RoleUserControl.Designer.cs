namespace MelriVio
{
	partial class RoleUserControl
	{
		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Component Designer generated code

		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.roleBindingSource = new System.Windows.Forms.BindingSource(this.components);
			System.Windows.Forms.Label nameLabel;
			System.Windows.Forms.Label idLabel;
			this.nameTextBox = new System.Windows.Forms.TextBox();
			this.panel1 = new System.Windows.Forms.Panel();
			this.idTextBox = new System.Windows.Forms.TextBox();
			this.systemPanel = new System.Windows.Forms.Panel();
			this.panel12 = new System.Windows.Forms.Panel();
			this.label1 = new System.Windows.Forms.Label();
			this.tabPropertyGrid = new System.Windows.Forms.PropertyGrid();
			this.tabControl1 = new System.Windows.Forms.TabControl();
			this.tabsTabPage = new System.Windows.Forms.TabPage();
			this.ordersTabPage = new System.Windows.Forms.TabPage();
			this.ordersPropertyGrid = new System.Windows.Forms.PropertyGrid();
			this.customersTabPage = new System.Windows.Forms.TabPage();
			this.customersPropertyGrid = new System.Windows.Forms.PropertyGrid();
			this.appointmentsTabPage = new System.Windows.Forms.TabPage();
			this.appointmentsPropertyGrid = new System.Windows.Forms.PropertyGrid();
			this.suppliersTabPage = new System.Windows.Forms.TabPage();
			this.suppliersPropertyGrid = new System.Windows.Forms.PropertyGrid();
			this.stockTabPage = new System.Windows.Forms.TabPage();
			this.stockPropertyGrid = new System.Windows.Forms.PropertyGrid();
			this.serviceItemsTabPage = new System.Windows.Forms.TabPage();
			this.serviceItemsPropertyGrid = new System.Windows.Forms.PropertyGrid();
			this.otherItemsTabPage = new System.Windows.Forms.TabPage();
			this.otherPropertyGrid = new System.Windows.Forms.PropertyGrid();
			this.techniciansTabPage = new System.Windows.Forms.TabPage();
			this.techniciansPropertyGrid = new System.Windows.Forms.PropertyGrid();
			this.managementTabPage = new System.Windows.Forms.TabPage();
			this.managementPropertyGrid = new System.Windows.Forms.PropertyGrid();
			this.paidOutsTabPage = new System.Windows.Forms.TabPage();
			this.paidOutsPropertyGrid = new System.Windows.Forms.PropertyGrid();
			nameLabel = new System.Windows.Forms.Label();
			idLabel = new System.Windows.Forms.Label();
			((System.ComponentModel.ISupportInitialize)(this.roleBindingSource)).BeginInit();
			this.panel1.SuspendLayout();
			this.systemPanel.SuspendLayout();
			this.panel12.SuspendLayout();
			this.tabControl1.SuspendLayout();
			this.tabsTabPage.SuspendLayout();
			this.ordersTabPage.SuspendLayout();
			this.customersTabPage.SuspendLayout();
			this.appointmentsTabPage.SuspendLayout();
			this.suppliersTabPage.SuspendLayout();
			this.stockTabPage.SuspendLayout();
			this.serviceItemsTabPage.SuspendLayout();
			this.otherItemsTabPage.SuspendLayout();
			this.techniciansTabPage.SuspendLayout();
			this.managementTabPage.SuspendLayout();
			this.paidOutsTabPage.SuspendLayout();
			this.SuspendLayout();
			// 
			// roleBindingSource
			// 
			this.roleBindingSource.DataSource = typeof(MelriVio.Data.Role);
			this.roleBindingSource.CurrentItemChanged += new System.EventHandler(this.roleBindingSource_CurrentItemChanged);
			// 
			// nameLabel
			// 
			nameLabel.AutoSize = true;
			nameLabel.Location = new System.Drawing.Point(3, 6);
			nameLabel.Name = "nameLabel";
			nameLabel.Size = new System.Drawing.Size(39, 13);
			nameLabel.TabIndex = 0;
			nameLabel.Text = "Name:";
			// 
			// nameTextBox
			// 
			this.nameTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
						| System.Windows.Forms.AnchorStyles.Right)));
			this.nameTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.roleBindingSource, "FriendlyName", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
			this.nameTextBox.Location = new System.Drawing.Point(48, 3);
			this.nameTextBox.Name = "nameTextBox";
			this.nameTextBox.Size = new System.Drawing.Size(569, 22);
			this.nameTextBox.TabIndex = 1;
			// 
			// panel1
			// 
			this.panel1.Controls.Add(idLabel);
			this.panel1.Controls.Add(this.idTextBox);
			this.panel1.Controls.Add(nameLabel);
			this.panel1.Controls.Add(this.nameTextBox);
			this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
			this.panel1.Location = new System.Drawing.Point(10, 10);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(752, 33);
			this.panel1.TabIndex = 0;
			// 
			// idLabel
			// 
			idLabel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			idLabel.AutoSize = true;
			idLabel.Location = new System.Drawing.Point(623, 6);
			idLabel.Name = "idLabel";
			idLabel.Size = new System.Drawing.Size(20, 13);
			idLabel.TabIndex = 4;
			idLabel.Text = "Id:";
			// 
			// idTextBox
			// 
			this.idTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.idTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.roleBindingSource, "Id", true));
			this.idTextBox.Location = new System.Drawing.Point(648, 3);
			this.idTextBox.Name = "idTextBox";
			this.idTextBox.ReadOnly = true;
			this.idTextBox.Size = new System.Drawing.Size(100, 22);
			this.idTextBox.TabIndex = 5;
			this.idTextBox.TabStop = false;
			this.idTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			// 
			// systemPanel
			// 
			this.systemPanel.Controls.Add(this.panel12);
			this.systemPanel.Dock = System.Windows.Forms.DockStyle.Top;
			this.systemPanel.Location = new System.Drawing.Point(10, 43);
			this.systemPanel.Name = "systemPanel";
			this.systemPanel.Padding = new System.Windows.Forms.Padding(0, 3, 0, 6);
			this.systemPanel.Size = new System.Drawing.Size(752, 32);
			this.systemPanel.TabIndex = 2;
			// 
			// panel12
			// 
			this.panel12.BackColor = System.Drawing.Color.Cornsilk;
			this.panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.panel12.Controls.Add(this.label1);
			this.panel12.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel12.Location = new System.Drawing.Point(0, 3);
			this.panel12.Name = "panel12";
			this.panel12.Size = new System.Drawing.Size(752, 23);
			this.panel12.TabIndex = 0;
			// 
			// label1
			// 
			this.label1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label1.Location = new System.Drawing.Point(0, 0);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(750, 21);
			this.label1.TabIndex = 0;
			this.label1.Text = "You cannot change settings for system roles.";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// tabPropertyGrid
			// 
			this.tabPropertyGrid.BackColor = System.Drawing.Color.White;
			this.tabPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tabPropertyGrid.Location = new System.Drawing.Point(10, 10);
			this.tabPropertyGrid.Name = "tabPropertyGrid";
			this.tabPropertyGrid.Size = new System.Drawing.Size(724, 333);
			this.tabPropertyGrid.TabIndex = 3;
			// 
			// tabControl1
			// 
			this.tabControl1.Controls.Add(this.tabsTabPage);
			this.tabControl1.Controls.Add(this.ordersTabPage);
			this.tabControl1.Controls.Add(this.customersTabPage);
			this.tabControl1.Controls.Add(this.appointmentsTabPage);
			this.tabControl1.Controls.Add(this.suppliersTabPage);
			this.tabControl1.Controls.Add(this.stockTabPage);
			this.tabControl1.Controls.Add(this.serviceItemsTabPage);
			this.tabControl1.Controls.Add(this.otherItemsTabPage);
			this.tabControl1.Controls.Add(this.techniciansTabPage);
			this.tabControl1.Controls.Add(this.paidOutsTabPage);
			this.tabControl1.Controls.Add(this.managementTabPage);
			this.tabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tabControl1.Location = new System.Drawing.Point(10, 75);
			this.tabControl1.Name = "tabControl1";
			this.tabControl1.SelectedIndex = 0;
			this.tabControl1.Size = new System.Drawing.Size(752, 379);
			this.tabControl1.TabIndex = 4;
			// 
			// tabsTabPage
			// 
			this.tabsTabPage.Controls.Add(this.tabPropertyGrid);
			this.tabsTabPage.Location = new System.Drawing.Point(4, 22);
			this.tabsTabPage.Name = "tabsTabPage";
			this.tabsTabPage.Padding = new System.Windows.Forms.Padding(10);
			this.tabsTabPage.Size = new System.Drawing.Size(744, 353);
			this.tabsTabPage.TabIndex = 0;
			this.tabsTabPage.Text = "Tabs";
			this.tabsTabPage.UseVisualStyleBackColor = true;
			// 
			// ordersTabPage
			// 
			this.ordersTabPage.Controls.Add(this.ordersPropertyGrid);
			this.ordersTabPage.Location = new System.Drawing.Point(4, 22);
			this.ordersTabPage.Name = "ordersTabPage";
			this.ordersTabPage.Padding = new System.Windows.Forms.Padding(10);
			this.ordersTabPage.Size = new System.Drawing.Size(744, 353);
			this.ordersTabPage.TabIndex = 1;
			this.ordersTabPage.Text = "Orders";
			this.ordersTabPage.UseVisualStyleBackColor = true;
			// 
			// ordersPropertyGrid
			// 
			this.ordersPropertyGrid.BackColor = System.Drawing.Color.White;
			this.ordersPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ordersPropertyGrid.Location = new System.Drawing.Point(10, 10);
			this.ordersPropertyGrid.Name = "ordersPropertyGrid";
			this.ordersPropertyGrid.Size = new System.Drawing.Size(724, 333);
			this.ordersPropertyGrid.TabIndex = 4;
			// 
			// customersTabPage
			// 
			this.customersTabPage.Controls.Add(this.customersPropertyGrid);
			this.customersTabPage.Location = new System.Drawing.Point(4, 22);
			this.customersTabPage.Name = "customersTabPage";
			this.customersTabPage.Padding = new System.Windows.Forms.Padding(10);
			this.customersTabPage.Size = new System.Drawing.Size(744, 353);
			this.customersTabPage.TabIndex = 2;
			this.customersTabPage.Text = "Customers";
			this.customersTabPage.UseVisualStyleBackColor = true;
			// 
			// customersPropertyGrid
			// 
			this.customersPropertyGrid.BackColor = System.Drawing.Color.White;
			this.customersPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.customersPropertyGrid.Location = new System.Drawing.Point(10, 10);
			this.customersPropertyGrid.Name = "customersPropertyGrid";
			this.customersPropertyGrid.Size = new System.Drawing.Size(724, 333);
			this.customersPropertyGrid.TabIndex = 4;
			// 
			// appointmentsTabPage
			// 
			this.appointmentsTabPage.Controls.Add(this.appointmentsPropertyGrid);
			this.appointmentsTabPage.Location = new System.Drawing.Point(4, 22);
			this.appointmentsTabPage.Name = "appointmentsTabPage";
			this.appointmentsTabPage.Padding = new System.Windows.Forms.Padding(10);
			this.appointmentsTabPage.Size = new System.Drawing.Size(744, 353);
			this.appointmentsTabPage.TabIndex = 3;
			this.appointmentsTabPage.Text = "Appointments";
			this.appointmentsTabPage.UseVisualStyleBackColor = true;
			// 
			// appointmentsPropertyGrid
			// 
			this.appointmentsPropertyGrid.BackColor = System.Drawing.Color.White;
			this.appointmentsPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.appointmentsPropertyGrid.Location = new System.Drawing.Point(10, 10);
			this.appointmentsPropertyGrid.Name = "appointmentsPropertyGrid";
			this.appointmentsPropertyGrid.Size = new System.Drawing.Size(724, 333);
			this.appointmentsPropertyGrid.TabIndex = 4;
			// 
			// suppliersTabPage
			// 
			this.suppliersTabPage.Controls.Add(this.suppliersPropertyGrid);
			this.suppliersTabPage.Location = new System.Drawing.Point(4, 22);
			this.suppliersTabPage.Name = "suppliersTabPage";
			this.suppliersTabPage.Padding = new System.Windows.Forms.Padding(10);
			this.suppliersTabPage.Size = new System.Drawing.Size(744, 353);
			this.suppliersTabPage.TabIndex = 4;
			this.suppliersTabPage.Text = "Suppliers";
			this.suppliersTabPage.UseVisualStyleBackColor = true;
			// 
			// suppliersPropertyGrid
			// 
			this.suppliersPropertyGrid.BackColor = System.Drawing.Color.White;
			this.suppliersPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.suppliersPropertyGrid.Location = new System.Drawing.Point(10, 10);
			this.suppliersPropertyGrid.Name = "suppliersPropertyGrid";
			this.suppliersPropertyGrid.Size = new System.Drawing.Size(724, 333);
			this.suppliersPropertyGrid.TabIndex = 4;
			// 
			// stockTabPage
			// 
			this.stockTabPage.Controls.Add(this.stockPropertyGrid);
			this.stockTabPage.Location = new System.Drawing.Point(4, 22);
			this.stockTabPage.Name = "stockTabPage";
			this.stockTabPage.Padding = new System.Windows.Forms.Padding(10);
			this.stockTabPage.Size = new System.Drawing.Size(744, 353);
			this.stockTabPage.TabIndex = 5;
			this.stockTabPage.Text = "Stock";
			this.stockTabPage.UseVisualStyleBackColor = true;
			// 
			// stockPropertyGrid
			// 
			this.stockPropertyGrid.BackColor = System.Drawing.Color.White;
			this.stockPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.stockPropertyGrid.Location = new System.Drawing.Point(10, 10);
			this.stockPropertyGrid.Name = "stockPropertyGrid";
			this.stockPropertyGrid.Size = new System.Drawing.Size(724, 333);
			this.stockPropertyGrid.TabIndex = 4;
			// 
			// serviceItemsTabPage
			// 
			this.serviceItemsTabPage.Controls.Add(this.serviceItemsPropertyGrid);
			this.serviceItemsTabPage.Location = new System.Drawing.Point(4, 22);
			this.serviceItemsTabPage.Name = "serviceItemsTabPage";
			this.serviceItemsTabPage.Padding = new System.Windows.Forms.Padding(10);
			this.serviceItemsTabPage.Size = new System.Drawing.Size(744, 353);
			this.serviceItemsTabPage.TabIndex = 6;
			this.serviceItemsTabPage.Text = "Service Items";
			this.serviceItemsTabPage.UseVisualStyleBackColor = true;
			// 
			// serviceItemsPropertyGrid
			// 
			this.serviceItemsPropertyGrid.BackColor = System.Drawing.Color.White;
			this.serviceItemsPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.serviceItemsPropertyGrid.Location = new System.Drawing.Point(10, 10);
			this.serviceItemsPropertyGrid.Name = "serviceItemsPropertyGrid";
			this.serviceItemsPropertyGrid.Size = new System.Drawing.Size(724, 333);
			this.serviceItemsPropertyGrid.TabIndex = 4;
			// 
			// otherItemsTabPage
			// 
			this.otherItemsTabPage.Controls.Add(this.otherPropertyGrid);
			this.otherItemsTabPage.Location = new System.Drawing.Point(4, 22);
			this.otherItemsTabPage.Name = "otherItemsTabPage";
			this.otherItemsTabPage.Padding = new System.Windows.Forms.Padding(10);
			this.otherItemsTabPage.Size = new System.Drawing.Size(744, 353);
			this.otherItemsTabPage.TabIndex = 7;
			this.otherItemsTabPage.Text = "Other";
			this.otherItemsTabPage.UseVisualStyleBackColor = true;
			// 
			// otherPropertyGrid
			// 
			this.otherPropertyGrid.BackColor = System.Drawing.Color.White;
			this.otherPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.otherPropertyGrid.Location = new System.Drawing.Point(10, 10);
			this.otherPropertyGrid.Name = "otherPropertyGrid";
			this.otherPropertyGrid.Size = new System.Drawing.Size(724, 333);
			this.otherPropertyGrid.TabIndex = 4;
			// 
			// techniciansTabPage
			// 
			this.techniciansTabPage.Controls.Add(this.techniciansPropertyGrid);
			this.techniciansTabPage.Location = new System.Drawing.Point(4, 22);
			this.techniciansTabPage.Name = "techniciansTabPage";
			this.techniciansTabPage.Padding = new System.Windows.Forms.Padding(10);
			this.techniciansTabPage.Size = new System.Drawing.Size(744, 353);
			this.techniciansTabPage.TabIndex = 8;
			this.techniciansTabPage.Text = "Technicians";
			this.techniciansTabPage.UseVisualStyleBackColor = true;
			// 
			// techniciansPropertyGrid
			// 
			this.techniciansPropertyGrid.BackColor = System.Drawing.Color.White;
			this.techniciansPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.techniciansPropertyGrid.Location = new System.Drawing.Point(10, 10);
			this.techniciansPropertyGrid.Name = "techniciansPropertyGrid";
			this.techniciansPropertyGrid.Size = new System.Drawing.Size(724, 333);
			this.techniciansPropertyGrid.TabIndex = 4;
			// 
			// managementTabPage
			// 
			this.managementTabPage.Controls.Add(this.managementPropertyGrid);
			this.managementTabPage.Location = new System.Drawing.Point(4, 22);
			this.managementTabPage.Name = "managementTabPage";
			this.managementTabPage.Padding = new System.Windows.Forms.Padding(10);
			this.managementTabPage.Size = new System.Drawing.Size(744, 353);
			this.managementTabPage.TabIndex = 9;
			this.managementTabPage.Text = "Management";
			this.managementTabPage.UseVisualStyleBackColor = true;
			// 
			// managementPropertyGrid
			// 
			this.managementPropertyGrid.BackColor = System.Drawing.Color.White;
			this.managementPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.managementPropertyGrid.Location = new System.Drawing.Point(10, 10);
			this.managementPropertyGrid.Name = "managementPropertyGrid";
			this.managementPropertyGrid.Size = new System.Drawing.Size(724, 333);
			this.managementPropertyGrid.TabIndex = 5;
			// 
			// paidOutsTabPage
			// 
			this.paidOutsTabPage.Controls.Add(this.paidOutsPropertyGrid);
			this.paidOutsTabPage.Location = new System.Drawing.Point(4, 22);
			this.paidOutsTabPage.Name = "paidOutsTabPage";
			this.paidOutsTabPage.Padding = new System.Windows.Forms.Padding(10);
			this.paidOutsTabPage.Size = new System.Drawing.Size(744, 353);
			this.paidOutsTabPage.TabIndex = 10;
			this.paidOutsTabPage.Text = "Paid Outs";
			this.paidOutsTabPage.UseVisualStyleBackColor = true;
			// 
			// paidOutsPropertyGrid
			// 
			this.paidOutsPropertyGrid.BackColor = System.Drawing.Color.White;
			this.paidOutsPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.paidOutsPropertyGrid.Location = new System.Drawing.Point(10, 10);
			this.paidOutsPropertyGrid.Name = "paidOutsPropertyGrid";
			this.paidOutsPropertyGrid.Size = new System.Drawing.Size(724, 333);
			this.paidOutsPropertyGrid.TabIndex = 6;
			// 
			// RoleUserControl
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.tabControl1);
			this.Controls.Add(this.systemPanel);
			this.Controls.Add(this.panel1);
			this.Name = "RoleUserControl";
			this.Padding = new System.Windows.Forms.Padding(10);
			this.Size = new System.Drawing.Size(772, 464);
			((System.ComponentModel.ISupportInitialize)(this.roleBindingSource)).EndInit();
			this.panel1.ResumeLayout(false);
			this.panel1.PerformLayout();
			this.systemPanel.ResumeLayout(false);
			this.panel12.ResumeLayout(false);
			this.tabControl1.ResumeLayout(false);
			this.tabsTabPage.ResumeLayout(false);
			this.ordersTabPage.ResumeLayout(false);
			this.customersTabPage.ResumeLayout(false);
			this.appointmentsTabPage.ResumeLayout(false);
			this.suppliersTabPage.ResumeLayout(false);
			this.stockTabPage.ResumeLayout(false);
			this.serviceItemsTabPage.ResumeLayout(false);
			this.otherItemsTabPage.ResumeLayout(false);
			this.techniciansTabPage.ResumeLayout(false);
			this.managementTabPage.ResumeLayout(false);
			this.paidOutsTabPage.ResumeLayout(false);
			this.ResumeLayout(false);

		}

		#endregion

		private System.Windows.Forms.BindingSource roleBindingSource;
		private System.Windows.Forms.TextBox nameTextBox;
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.TextBox idTextBox;
		private System.Windows.Forms.Panel systemPanel;
		private System.Windows.Forms.Panel panel12;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.PropertyGrid tabPropertyGrid;
		private System.Windows.Forms.TabControl tabControl1;
		private System.Windows.Forms.TabPage tabsTabPage;
		private System.Windows.Forms.TabPage ordersTabPage;
		private System.Windows.Forms.TabPage customersTabPage;
		private System.Windows.Forms.TabPage appointmentsTabPage;
		private System.Windows.Forms.TabPage suppliersTabPage;
		private System.Windows.Forms.TabPage stockTabPage;
		private System.Windows.Forms.TabPage serviceItemsTabPage;
		private System.Windows.Forms.TabPage otherItemsTabPage;
		private System.Windows.Forms.TabPage techniciansTabPage;
		private System.Windows.Forms.PropertyGrid ordersPropertyGrid;
		private System.Windows.Forms.PropertyGrid customersPropertyGrid;
		private System.Windows.Forms.PropertyGrid appointmentsPropertyGrid;
		private System.Windows.Forms.PropertyGrid suppliersPropertyGrid;
		private System.Windows.Forms.PropertyGrid stockPropertyGrid;
		private System.Windows.Forms.PropertyGrid serviceItemsPropertyGrid;
		private System.Windows.Forms.PropertyGrid otherPropertyGrid;
		private System.Windows.Forms.PropertyGrid techniciansPropertyGrid;
		private System.Windows.Forms.TabPage managementTabPage;
		private System.Windows.Forms.PropertyGrid managementPropertyGrid;
		private System.Windows.Forms.TabPage paidOutsTabPage;
		private System.Windows.Forms.PropertyGrid paidOutsPropertyGrid;
	}
}
