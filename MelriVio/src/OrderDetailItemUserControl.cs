/*
 * A generic grid for editing order lines. TLine is the line entity and TItem is the kind of thing
 * picked in the first column. Subclasses supply the query for an order's lines, the item part of a
 * copy, the fill from a picked item and the item check. Setting Id binds the grid to one order's
 * lines. Each edit or item pick goes through lineChanged, which recomputes the line total,
 * refreshes the row, recalculates taxes and raises DataChanged. Lines are added with Insert or the
 * menu, deleted, moved, copied from another order as a duplicate or a credit, and checked by
 * ValidateItem.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// The line grid shared by the stock and other item tabs of an order, working like
    /// OrderDetailServiceLabourUserControl: the lines of order Id, an item picked in the first
    /// column fills in description, price, cost, sales category, taxes and shop supplies; line
    /// total = units x price x (1 - discount), discounts kept as fractions. Totals and taxes come
    /// from LineItemUserControl.
    /// </summary>
    public abstract class OrderDetailItemUserControl<TLine, TItem> : LineItemUserControl
        where TLine : class, ILineItem, ISortOrder, new()
        where TItem : class
    {
        /// <summary>
        /// The order whose lines are shown. It is 0 for an order not yet saved.
        /// </summary>
        private int id;
        /// <summary>
        /// Set for every cell by the CellBeginEdit handler, but compared only after a discount
        /// edit.
        /// </summary>
        private object discountBeforeEdit;
        /// <summary>
        /// The item header in lower case, used in validation messages.
        /// </summary>
        private readonly string itemName;
        private readonly string linesName;
        private IContainer components;
        private BindingSource bindingSource;
        private BindingSource salesCategoryBindingSource;
        private BindingSource technicianBindingSource;
        private BoundDataGridView dataGridView;
        private ContextMenuStrip contextMenuStrip1;
        private ToolStripMenuItem addToolStripMenuItem;
        private ToolStripMenuItem deleteToolStripMenuItem;
        private ToolStripMenuItem moveUpToolStripMenuItem;
        private ToolStripMenuItem moveDownToolStripMenuItem;
        /// <summary>
        /// Built from the cell the subclass passes, so its editor can be an item picker.
        /// </summary>
        private DataGridViewColumn itemColumn;
        private DataGridViewComboBoxColumn salesCategoryColumn;
        private DataGridViewTextBoxColumn descriptionColumn;
        private DataGridViewTextBoxColumn unitsColumn;
        private DataGridViewTextBoxColumn priceColumn;
        private DataGridViewTextBoxColumn discountColumn;
        private DataGridViewCheckBoxColumn tax1Column;
        private DataGridViewCheckBoxColumn tax2Column;
        private DataGridViewCheckBoxColumn suppliesColumn;
        private DataGridViewTextBoxColumn lineTotalColumn;
        /// <summary>
        /// Removed from the grid on load when the site has no active technicians.
        /// </summary>
        private DataGridViewComboBoxColumn technicianColumn;

        /// <param name="linesName">The lines as validation messages name them, e.g. "stock lines".</param>
        protected OrderDetailItemUserControl(DataGridViewCell itemCell, string itemProperty, string itemHeader, string linesName)
        {
            // An item header "Item" becomes "item" in "One or more stock lines have no item."
            itemName = itemHeader.ToLowerInvariant();
            this.linesName = linesName;
            InitializeComponent(itemCell, itemProperty, itemHeader);
            // Hands this grid's line source to the base class's BindingSource property.
            BindingSource = bindingSource;
        }

        /// <summary>The lines of an order, in their sort order.</summary>
        protected abstract IQueryable<TLine> Lines(int orderHeaderId);

        /// <summary>A new line with the item of line; copy fills in the rest.</summary>
        protected abstract TLine CopyItem(TLine line);

        /// <summary>Fills a line from the item picked for it.</summary>
        protected abstract void Fill(TLine line, TItem item);

        /// <summary>Whether a line has its item, picked or saved.</summary>
        protected abstract bool HasItem(TLine line);

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            get { return id; }
            set
            {
                id = value;
                // Rebinds the grid to the lines of the new order, replacing whatever list it
                // showed.
                bindingSource.DataSource = Lines(id);
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public new IEnumerable<TLine> TypedList
        {
            // The lines as they stand in the grid, unsaved additions included, typed as TLine.
            // This hides the base member.
            get { return bindingSource.List.Cast<TLine>(); }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public OrderHeader OrderHeader { get; set; }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override Customer Customer
        {
            // Null when there is no header or the header has no customer detail.
            get { return OrderHeader == null || OrderHeader.OrderDetailCustomer == null ? null : OrderHeader.OrderDetailCustomer.Customer; }
        }

        /// <summary>Gives a line the taxes and shop supplies of its sales category.</summary>
        protected static void ApplySalesCategory(TLine line, SalesCategory salesCategory)
        {
            // With no category the line keeps its current flags.
            if (salesCategory == null)
                return;
            line.Tax1 = salesCategory.Tax1;
            line.Tax2 = salesCategory.Tax2;
            // Shop supplies apply unless the category excludes them.
            line.ShopSupplies = !salesCategory.ExcludeFromShopCalc;
        }

        private static void updateLineTotal(TLine line)
        {
            // 3 units × 12.50 × (1 − 0.10) = 33.75, rounded to 2 places by the configured method.
            // The total is written only when it differs.
            var lineTotal = Math.Round((decimal)line.Units * line.Price * (1 - (decimal)line.DiscountPercent), 2, Settings.Default.RoundingMethod);
            if (line.LineTotal != lineTotal)
                line.LineTotal = lineTotal;
        }

        public void UpdateTaxDisplay()
        {
            // Headers come from the active tax profile. The second tax column is hidden when the
            // profile defines no second tax.
            tax1Column.HeaderText = ActiveTaxProfile.Tax1Name;
            tax2Column.HeaderText = ActiveTaxProfile.Tax2Name;
            tax2Column.Visible = ActiveTaxProfile.Tax2Defined;
        }

        public override void ValidateItem()
        {
            // Moving focus off the grid and ending the edit commit a cell still being typed in, so
            // the checks see its value.
            if (Parent != null)
                Parent.Focus();
            dataGridView.EndEdit();

            // The first failing line throws, so only the first problem found is reported. The base
            // checks run only when every line passes.
            foreach (var line in TypedList)
            {
                if (!HasItem(line))
                    throw new ValidationException(string.Format("One or more {0} have no {1}.", linesName, itemName));
                if (string.IsNullOrWhiteSpace(line.Description))
                    throw new ValidationException(string.Format("One or more {0} have no description.", linesName));
                // 0 means no sales category was chosen, which is where a new line starts.
                if (line.SalesCategoryId == 0)
                    throw new ValidationException(string.Format("One or more {0} have no sales category.", linesName));
            }

            base.ValidateItem();
        }

        public void Duplicate(int id)
        {
            // Copies of another order's lines are added after this grid's lines. Taxes are
            // recalculated once at the end.
            foreach (var line in Lines(id).ToList())
                bindingSource.Add(copy(line, 1));
            CalculateTax();
        }

        /// <summary>
        /// Like Duplicate with units and totals negated, so the credit offsets the original.
        /// </summary>
        public void Credit(int id)
        {
            // A line of 2 units totalling 50.00 is copied as −2 units totalling −50.00. Price and
            // discount keep their sign.
            foreach (var line in Lines(id).ToList())
                bindingSource.Add(copy(line, -1));
            CalculateTax();
        }

        /// <summary>A copy of a line for order Id; sign -1 negates units and total.</summary>
        private TLine copy(TLine line, int sign)
        {
            // CopyItem supplies the item part of the line; every other field is copied here. The
            // copy belongs to this control's order (Id), not to the source order, and keeps the
            // source sort order.
            var result = CopyItem(line);
            result.OrderHeaderId = Id;
            result.SalesCategoryId = line.SalesCategoryId;
            result.TechnicianId = line.TechnicianId;
            result.Description = line.Description;
            result.Units = sign * line.Units;
            result.Price = line.Price;
            result.DiscountPercent = line.DiscountPercent;
            result.LineTotal = sign * line.LineTotal;
            result.Cost = line.Cost;
            result.Tax1 = line.Tax1;
            result.Tax2 = line.Tax2;
            result.ShopSupplies = line.ShopSupplies;
            result.SortOrder = line.SortOrder;
            return result;
        }

        protected override void OnBeforeSaveChanges(CancelEventArgs e)
        {
            // Lines added before the order had its Id were created with OrderHeaderId 0.
            if (OrderHeader != null && id == 0)
            {
                // For a new order, every line still holding 0 takes the header's Id, then the
                // pending row edit is committed before the base save steps run.
                foreach (var line in TypedList.Where(p => p.OrderHeaderId == 0))
                    line.OrderHeaderId = OrderHeader.Id;
                bindingSource.CurrencyManager.EndCurrentEdit();
            }
            base.OnBeforeSaveChanges(e);
        }

        protected override void OnReadOnlyChanged()
        {
            // Read-only turns off editing, row deletion and all four menu commands.
            dataGridView.ReadOnly = ReadOnly;
            dataGridView.AllowUserToDeleteRows = !ReadOnly;
            addToolStripMenuItem.Enabled = !ReadOnly;
            deleteToolStripMenuItem.Enabled = !ReadOnly;
            moveUpToolStripMenuItem.Enabled = !ReadOnly;
            moveDownToolStripMenuItem.Enabled = !ReadOnly;
            // The calculated columns stay read-only when the grid is editable again.
            salesCategoryColumn.ReadOnly = true;
            lineTotalColumn.ReadOnly = true;
            base.OnReadOnlyChanged();
        }

        private void UserControl_Load(object sender, EventArgs e)
        {
            if (IsDesignMode)
                return;

            // Only active categories and technicians, sorted by name, are offered in the combo
            // columns.
            salesCategoryBindingSource.DataSource = CurrentSite.SalesCategories.Where(p => !p.Inactive).OrderBy(p => p.Name).ToList();
            technicianBindingSource.DataSource = CurrentSite.Technicians.Where(p => !p.Inactive).OrderBy(p => p.Name).ToList();
            UpdateTaxDisplay();

            // With no active technician, the column is removed instead of showing an empty choice.
            if (technicianBindingSource.List.Count == 0)
                dataGridView.Columns.Remove(technicianColumn);
        }

        private void bindingSource_AddingNew(object sender, AddingNewEventArgs e)
        {
            // A new line is done by the technician of the line before it.
            var previous = TypedList.LastOrDefault();
            // A new line belongs to this order and starts at 1 unit. The first line gets no
            // technician.
            e.NewObject = new TLine { OrderHeaderId = Id, Units = 1, TechnicianId = previous == null ? null : previous.TechnicianId };
        }

        private void bindingSource_CurrentItemChanged(object sender, EventArgs e)
        {
            // Also raised by ResetCurrentItem in lineChanged, so totals and DataChanged follow any
            // change to the current line.
            CalculateTax();
            OnDataChanged();
        }

        private void dataGridView_EditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
        {
            // Only the item column's editor is an ItemEditingControl; other editors are left
            // alone.
            var control = e.Control as ItemEditingControl<TItem>;
            if (control != null)
            {
                // The grid reuses its editor, so the handler is attached once.
                control.ItemSelected -= control_ItemSelected;
                control.ItemSelected += control_ItemSelected;
            }
        }

        private void control_ItemSelected(object sender, EventArgs e)
        {
            // The pick applies to the current row. Nothing changes when there is no row or no item
            // was picked.
            var line = dataGridView.CurrentRow == null ? null : dataGridView.CurrentRow.DataBoundItem as TLine;
            var item = ((ItemEditingControl<TItem>)sender).Value;
            if (line == null || item == null)
                return;

            Fill(line, item);
            lineChanged(line);
        }

        private void dataGridView_CellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            // Guards against an index that is out of range.
            if (e.RowIndex < 0 || e.RowIndex >= dataGridView.Rows.Count)
                return;
            var line = dataGridView.Rows[e.RowIndex].DataBoundItem as TLine;
            if (line == null)
                return;

            // The discount is typed as a whole percent (10) and kept as a fraction (0.10), which
            // the P0 format shows as 10 %. An edit that left the value as it was keeps it.
            if (e.ColumnIndex == discountColumn.Index && !Equals(line.DiscountPercent, discountBeforeEdit))
                line.DiscountPercent = line.DiscountPercent / 100;

            // Typing 15 in the discount cell stores 0.15, and a line of 4 units at 20.00 then
            // totals 68.00.
            lineChanged(line);
        }

        /// <summary>
        /// Lines do not report their own changes, so totals and taxes are worked out again here.
        /// </summary>
        private void lineChanged(TLine line)
        {
            // Recomputes the total, then resets the current item so the grid redraws the row, then
            // recalculates the taxes.
            updateLineTotal(line);
            bindingSource.ResetCurrentItem();
            CalculateTax();
            OnDataChanged();
        }

        private void dataGridView_CellMouseUp(object sender, DataGridViewCellMouseEventArgs e)
        {
            // A check box changes the line only once its edit ends.
            if (e.RowIndex != -1 && (e.ColumnIndex == tax1Column.Index || e.ColumnIndex == tax2Column.Index || e.ColumnIndex == suppliesColumn.Index))
                dataGridView.EndEdit();
        }

        /// <summary>
        /// Adds a line at the end and starts editing its item. Lines are added this way rather
        /// than through the grid's new row, whose editing Mono's grid does not commit reliably.
        /// </summary>
        private void addLine()
        {
            // Ends any pending edit, then adds a line (AddingNew supplies it) and commits it. The
            // current cell moves to the new last row's item column and its editor opens.
            if (ReadOnly)
                return;
            dataGridView.EndEdit();
            bindingSource.AddNew();
            bindingSource.EndEdit();
            dataGridView.CurrentCell = dataGridView[itemColumn.Index, dataGridView.Rows.Count - 1];
            dataGridView.BeginEdit(true);
        }

        private void dataGridView_KeyDown(object sender, KeyEventArgs e)
        {
            // Handled keeps the grid from also acting on the key.
            if (e.KeyCode == Keys.Insert)
            {
                addLine();
                e.Handled = true;
            }
        }

        private void move(SortOrderMoveDirection direction)
        {
            // Works only on a row whose line has a sort order. Move gets the line, the direction
            // and the binding source, and the grid is redrawn afterwards.
            var line = dataGridView.CurrentRow == null ? null : dataGridView.CurrentRow.DataBoundItem as ISortOrder;
            if (line == null)
                return;
            Move(direction, line, bindingSource);
            dataGridView.Refresh();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the grid in code from the item cell, property and header the subclass passes. The
        /// grid has no built-in new row, so lines come only through addLine. Grid data errors are
        /// ignored by an empty handler. Delete acts only when there is a current line.
        /// </summary>
        private void InitializeComponent(DataGridViewCell itemCell, string itemProperty, string itemHeader)
        {
            this.components = new Container();
            this.bindingSource = new BindingSource(this.components);
            this.salesCategoryBindingSource = new BindingSource(this.components);
            this.technicianBindingSource = new BindingSource(this.components);
            this.dataGridView = new BoundDataGridView();
            this.itemColumn = new DataGridViewColumn(itemCell);
            this.salesCategoryColumn = new DataGridViewComboBoxColumn();
            this.descriptionColumn = new DataGridViewTextBoxColumn();
            this.unitsColumn = new DataGridViewTextBoxColumn();
            this.priceColumn = new DataGridViewTextBoxColumn();
            this.discountColumn = new DataGridViewTextBoxColumn();
            this.tax1Column = new DataGridViewCheckBoxColumn();
            this.tax2Column = new DataGridViewCheckBoxColumn();
            this.suppliesColumn = new DataGridViewCheckBoxColumn();
            this.lineTotalColumn = new DataGridViewTextBoxColumn();
            this.technicianColumn = new DataGridViewComboBoxColumn();
            this.contextMenuStrip1 = new ContextMenuStrip(this.components);
            this.addToolStripMenuItem = new ToolStripMenuItem();
            this.deleteToolStripMenuItem = new ToolStripMenuItem();
            this.moveUpToolStripMenuItem = new ToolStripMenuItem();
            this.moveDownToolStripMenuItem = new ToolStripMenuItem();
            ((ISupportInitialize)(this.bindingSource)).BeginInit();
            ((ISupportInitialize)(this.dataGridView)).BeginInit();
            this.contextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // bindingSource
            // 
            this.bindingSource.DataSource = typeof(TLine);
            this.bindingSource.AddingNew += new AddingNewEventHandler(this.bindingSource_AddingNew);
            this.bindingSource.CurrentItemChanged += new EventHandler(this.bindingSource_CurrentItemChanged);
            this.salesCategoryBindingSource.DataSource = typeof(SalesCategory);
            this.technicianBindingSource.DataSource = typeof(Technician);
            // 
            // columns
            // 
            this.itemColumn.DataPropertyName = itemProperty;
            this.itemColumn.HeaderText = itemHeader;
            this.itemColumn.Width = 160;
            this.salesCategoryColumn.DataPropertyName = "SalesCategoryId";
            this.salesCategoryColumn.DataSource = this.salesCategoryBindingSource;
            this.salesCategoryColumn.DisplayMember = "Name";
            this.salesCategoryColumn.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing;
            this.salesCategoryColumn.HeaderText = "Category";
            this.salesCategoryColumn.ReadOnly = true;
            this.salesCategoryColumn.ValueMember = "Id";
            this.descriptionColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            this.descriptionColumn.DataPropertyName = "Description";
            this.descriptionColumn.DefaultCellStyle.WrapMode = DataGridViewTriState.True;
            this.descriptionColumn.HeaderText = "Description";
            this.unitsColumn.DataPropertyName = "Units";
            this.unitsColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight;
            this.unitsColumn.DefaultCellStyle.Format = "N2";
            this.unitsColumn.HeaderText = "Units";
            this.unitsColumn.Width = 60;
            this.priceColumn.DataPropertyName = "Price";
            this.priceColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight;
            this.priceColumn.DefaultCellStyle.Format = "N2";
            this.priceColumn.HeaderText = "Price";
            this.priceColumn.Width = 70;
            this.discountColumn.DataPropertyName = "DiscountPercent";
            this.discountColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter;
            this.discountColumn.DefaultCellStyle.Format = "P0";
            this.discountColumn.HeaderText = "Disc.";
            this.discountColumn.Width = 50;
            this.tax1Column.DataPropertyName = "Tax1";
            this.tax1Column.HeaderText = "Tax 1";
            this.tax1Column.Width = 45;
            this.tax2Column.DataPropertyName = "Tax2";
            this.tax2Column.HeaderText = "Tax 2";
            this.tax2Column.Width = 45;
            this.suppliesColumn.DataPropertyName = "ShopSupplies";
            this.suppliesColumn.HeaderText = "Supplies";
            this.suppliesColumn.Width = 55;
            this.lineTotalColumn.DataPropertyName = "LineTotal";
            this.lineTotalColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight;
            this.lineTotalColumn.DefaultCellStyle.Format = "N2";
            this.lineTotalColumn.HeaderText = "Total";
            this.lineTotalColumn.ReadOnly = true;
            this.lineTotalColumn.Width = 75;
            this.technicianColumn.DataPropertyName = "TechnicianId";
            this.technicianColumn.DataSource = this.technicianBindingSource;
            this.technicianColumn.DisplayMember = "Name";
            this.technicianColumn.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing;
            this.technicianColumn.DisplayStyleForCurrentCellOnly = true;
            this.technicianColumn.HeaderText = "Technician";
            this.technicianColumn.ValueMember = "Id";
            // 
            // dataGridView
            // 
            this.dataGridView.AllowUserToAddRows = false;
            this.dataGridView.AutoGenerateColumns = false;
            this.dataGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells;
            this.dataGridView.BackgroundColor = SystemColors.Window;
            this.dataGridView.BorderStyle = BorderStyle.None;
            this.dataGridView.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dataGridView.Columns.AddRange(new DataGridViewColumn[] {
            this.itemColumn,
            this.salesCategoryColumn,
            this.descriptionColumn,
            this.unitsColumn,
            this.priceColumn,
            this.discountColumn,
            this.tax1Column,
            this.tax2Column,
            this.suppliesColumn,
            this.lineTotalColumn,
            this.technicianColumn});
            this.dataGridView.ContextMenuStrip = this.contextMenuStrip1;
            this.dataGridView.DataSource = this.bindingSource;
            this.dataGridView.Dock = DockStyle.Fill;
            this.dataGridView.GridColor = SystemColors.ControlLight;
            this.dataGridView.Name = "dataGridView";
            this.dataGridView.CellBeginEdit += (s, e) => discountBeforeEdit = this.dataGridView[e.ColumnIndex, e.RowIndex].Value;
            this.dataGridView.CellEndEdit += new DataGridViewCellEventHandler(this.dataGridView_CellEndEdit);
            this.dataGridView.CellMouseUp += new DataGridViewCellMouseEventHandler(this.dataGridView_CellMouseUp);
            this.dataGridView.DataError += (s, e) => { };
            this.dataGridView.EditingControlShowing += new DataGridViewEditingControlShowingEventHandler(this.dataGridView_EditingControlShowing);
            this.dataGridView.KeyDown += new KeyEventHandler(this.dataGridView_KeyDown);
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new ToolStripItem[] {
            this.addToolStripMenuItem,
            this.deleteToolStripMenuItem,
            this.moveUpToolStripMenuItem,
            this.moveDownToolStripMenuItem});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.addToolStripMenuItem.ShortcutKeyDisplayString = "Ins";
            this.addToolStripMenuItem.Text = "Add Line";
            this.addToolStripMenuItem.Click += (s, e) => addLine();
            this.deleteToolStripMenuItem.ShortcutKeyDisplayString = "Del";
            this.deleteToolStripMenuItem.Text = "Delete Line";
            this.deleteToolStripMenuItem.Click += (s, e) => { if (bindingSource.Current != null) bindingSource.RemoveCurrent(); };
            this.moveUpToolStripMenuItem.Image = Resources.up;
            this.moveUpToolStripMenuItem.Text = "Move Up";
            this.moveUpToolStripMenuItem.Click += (s, e) => move(SortOrderMoveDirection.Up);
            this.moveDownToolStripMenuItem.Image = Resources.down;
            this.moveDownToolStripMenuItem.Text = "Move Down";
            this.moveDownToolStripMenuItem.Click += (s, e) => move(SortOrderMoveDirection.Down);
            // 
            // OrderDetailItemUserControl
            // 
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Controls.Add(this.dataGridView);
            this.Load += new EventHandler(this.UserControl_Load);
            ((ISupportInitialize)(this.bindingSource)).EndInit();
            ((ISupportInitialize)(this.dataGridView)).EndInit();
            this.contextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
