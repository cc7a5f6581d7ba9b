/*
 * Edits the service labour lines of one order in a grid bound to bindingSource. Setting Id loads
 * that header's lines from DataContext, and Load fills the lookup lists for sales categories,
 * technicians, labour items and sub items from CurrentSite. Grid events fill defaults from the
 * chosen labour item or sub item and keep LineTotal equal to Units × Price × (1 −
 * DiscountPercent), rounded to two places. A change to the current row recalculates tax and raises
 * the data-changed notice. ValidateItem, Duplicate, Credit and OnBeforeSaveChanges work over the
 * whole list, and OnBeforeSaveChanges gives unsaved lines the header key.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    public class OrderDetailServiceLabourUserControl : LineItemUserControl
    {
        #region Private Fields

        /// <summary>
        /// Key of the order header whose lines are shown. It stays 0 for a header that has no key
        /// yet, which OnBeforeSaveChanges checks.
        /// </summary>
        private int id;
        /// <summary>
        /// Supplies Customer for default prices and the Id written onto unsaved lines before a
        /// save. Setting it does not reload the grid.
        /// </summary>
        private OrderHeader orderHeader;
        /// <summary>
        /// Value of whatever cell last began editing, not only the discount cell. CellEndEdit
        /// compares it only when the discount column is edited.
        /// </summary>
        private object discountBeforeEdit;

        private IContainer components;
        private BindingSource bindingSource;
        private BindingSource salesCategoryBindingSource;
        private BindingSource technicianBindingSource;
        private BindingSource labourItemBindingSource;
        /// <summary>
        /// Every active sub item, used by the column so that any row's sub item can show its
        /// description when it is not being edited.
        /// </summary>
        private BindingSource labourSubItemBindingSource;
        /// <summary>
        /// Holds only the current row's sub items while its combo box is open. It is refilled on
        /// each edit, so one list serves every row.
        /// </summary>
        private BindingSource filteredLabourSubItemBindingSource;
        private BoundDataGridView dataGridView;
        private ContextMenuStrip contextMenuStrip1;
        private ToolStripMenuItem moveUpToolStripMenuItem;
        private ToolStripMenuItem moveDownToolStripMenuItem;
        private NHunspellExtender.NHunspellTextBoxExtender nHunspellTextBoxExtender1;
        private DataGridViewLabourItemColumn labourItemDataGridViewColumn;
        private DataGridViewComboBoxColumn labourSubItemDataGridViewComboBoxColumn;
        private DataGridViewComboBoxColumn salesCategoryDataGridViewComboBoxColumn;
        private DataGridViewTextBoxColumn descriptionDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn unitsDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn priceDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn discountPercentDataGridViewTextBoxColumn;
        private DataGridViewCheckBoxColumn tax1DataGridViewTextBoxColumn;
        private DataGridViewCheckBoxColumn tax2DataGridViewTextBoxColumn;
        private DataGridViewCheckBoxColumn suppliesDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn lineTotalDataGridViewTextBoxColumn;
        private DataGridViewComboBoxColumn technicianDataGridViewComboBoxColumn;

        #endregion

        #region Public Constructor

        public OrderDetailServiceLabourUserControl()
        {
            InitializeComponent();

            // Hands the grid's binding source to the inherited property, so base members that read
            // BindingSource use the same rows.
            BindingSource = bindingSource;
        }

        #endregion

        #region Public Properties

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            get { return id; }
            set
            {
                id = value;
                // Replaces the whole list with a query for this header. Rows with equal SortOrder
                // keep the order of their Id, so rows entered earlier come first.
                bindingSource.DataSource = DataContext.OrderDetailServiceLabours
                        .Where(p => p.OrderHeaderId == id)
                        .OrderBy(p => p.SortOrder)
                        .ThenBy(p => p.Id);
            }
        }

        [Browsable(false)]
        public IEnumerable<OrderDetailServiceLabour> TypedList
        {
            // Casts the live list on each read, so Count() and Last() in AddingNew each walk it
            // again.
            get { return bindingSource.List.Cast<OrderDetailServiceLabour>(); }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public OrderHeader OrderHeader
        {
            get { return orderHeader; }
            set
            {
                if (orderHeader != value)
                {
                    orderHeader = value;
                }
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public override Customer Customer
        {
            // Returns null when there is no header or the header has no customer record. AddingNew
            // then leaves the price at its default.
            get
            {
                if (OrderHeader == null)
                    return null;
                if (OrderHeader.OrderDetailCustomer == null)
                    return null;

                return OrderHeader.OrderDetailCustomer.Customer;
            }
        }

        #endregion

        #region Event Handlers

        /// <summary>
        /// Because a handler is attached, the grid does not show its default error dialog for a
        /// failed value conversion.
        /// </summary>
        private void dataGridView_DataError(object sender, DataGridViewDataErrorEventArgs e)
        {
        }

        private void dataGridView_CellEndEdit(object sender, DataGridViewCellEventArgs e)
        {
            // CellBeginEdit pointed this cell at the per-row filtered list. Putting back the full
            // list keeps the cell's description readable after another row's edit refills the
            // filtered source.
            if (e.ColumnIndex == labourSubItemDataGridViewComboBoxColumn.Index)
            {
                DataGridViewComboBoxCell comboBoxCell = (DataGridViewComboBoxCell)dataGridView[e.ColumnIndex, e.RowIndex];
                comboBoxCell.DataSource = labourSubItemBindingSource;
                comboBoxCell.DisplayMember = "Description";
                comboBoxCell.ValueMember = "Id";
            }

            // Header cells report row index -1 and have no bound item.
            if (e.RowIndex == -1)
                return;

            ILineItem item = null;
            try
            {
                // If reading the row throws IndexOutOfRangeException, item stays null and the
                // handler returns below.
                item = dataGridView.Rows[e.RowIndex].DataBoundItem as ILineItem;
            }
            catch (IndexOutOfRangeException)
            {
            }

            if (item == null)
                return;

            if (e.ColumnIndex == discountPercentDataGridViewTextBoxColumn.Index)
            {
                // The discount is typed as a whole percent, such as 10, but the column's P0 format
                // treats the stored value as a fraction, so a new value is divided by 100 here and
                // 0.10 is stored. An edit that left the value as it was keeps it. Any later handler
                // that reads DiscountPercent gets the value after this division.
                if (!Equals(item.DiscountPercent, discountBeforeEdit))
                    item.DiscountPercent = item.DiscountPercent / 100;

                // Example with Units 2 and Price 50: typing 10 stores 0.10, so the total is 2 × 50
                // × 0.90 = 90.00. The midpoint rounding mode comes from the application settings.
                var newLineTotal = Math.Round((decimal)item.Units * item.Price * (1 - (decimal)item.DiscountPercent), 2, Settings.Default.RoundingMethod);
                if (item.LineTotal != newLineTotal)
                    item.LineTotal = newLineTotal;
            }
        }

        private void dataGridView_CellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
            // Saved before the column check, so the comparison in CellEndEdit sees the value the
            // cell held when its edit began.
            discountBeforeEdit = dataGridView[e.ColumnIndex, e.RowIndex].Value;
            if (e.ColumnIndex == labourSubItemDataGridViewComboBoxColumn.Index)
            {
                DataGridViewComboBoxCell comboBoxCell = (DataGridViewComboBoxCell)dataGridView[e.ColumnIndex, e.RowIndex];
                            
                var entity = dataGridView.Rows[e.RowIndex].DataBoundItem as OrderDetailServiceLabour;
                // Keeps only the active sub items that belong to this row's labour item. They are
                // sorted by description and copied with ToList, so the combo box lists a fixed
                // snapshot.
                filteredLabourSubItemBindingSource.DataSource = CurrentSite.LabourSubItems
                    .Where(p => p.LabourItemId == entity.LabourItemId && p.Inactive == false)
                    .OrderBy(p => p.Description)
                    .ToList();

                comboBoxCell.DataSource = filteredLabourSubItemBindingSource;
                comboBoxCell.DisplayMember = "Description";
                comboBoxCell.ValueMember = "Id";
            }
        }

        private void dataGridView_EditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
        {
            if (e.Control is ComboBox)
            {
                var comboBoxControl = (e.Control as ComboBox);
                // DropDown style lets the user type into the combo box, where the grid's default
                // is a pick-only list.
                comboBoxControl.DropDownStyle = ComboBoxStyle.DropDown;
            }

            if (e.Control is LabourItemEditingControl)
            {
                var control = (e.Control as LabourItemEditingControl);
                // The labour item editor reports a pick through ItemSelected, which
                // control_ItemSelected handles.
                control.ItemSelected += control_ItemSelected;
            }

            // The exact type is compared, so subclasses of the text box editor are not matched
            // here.
            if (e.Control.GetType().Equals(typeof(DataGridViewTextBoxEditingControl)))
            {
                var cell = (e.Control as DataGridViewTextBoxEditingControl);
                if (cell == null)
                    return;

                var currentCell = dataGridView.CurrentCell;
                if (currentCell == null)
                    return;

                // The grid reuses one text box editor for all text columns. Spell checking is
                // switched on for the description column and off again for the others.
                nHunspellTextBoxExtender1.SetSpellCheckEnabled(e.Control, currentCell.ColumnIndex == descriptionDataGridViewTextBoxColumn.Index);
            }
        }

        /// <summary>
        /// Copies the picked labour item onto the current row, then its sales category and that
        /// category's two tax flags. It rebinds only if one of these changed.
        /// </summary>
        void control_ItemSelected(object sender, EventArgs e)
        {
            if (OrderHeader == null)
                return;

            OrderDetailServiceLabour labour = null;
            try
            {
                labour = dataGridView.CurrentRow.DataBoundItem as OrderDetailServiceLabour;
            }
            catch (Exception)
            {
            }

            if (labour == null)
                return;

            // Get the current labour item from the control
            var control = sender as LabourItemEditingControl;
            if (control == null)
                return;

            // Looks the item up again in DataContext by the Id that the editor holds.
            var newLabourItem = DataContext.LabourItems
                .Where(p => p.Id == control.Value.Id).FirstOrDefault();

            // Assigning LabourItem alone does not set this, so a pick that changes only the item
            // does not rebind.
            var reset = false;
            
            // Set the parent and code and the description
            labour.LabourItem = newLabourItem;

            // Set the sales category from the labour item
            if (newLabourItem.SalesCategory != null)
            {
                if (labour.SalesCategory != newLabourItem.SalesCategory)
                {
                    labour.SalesCategory = newLabourItem.SalesCategory;
                    reset = true;
                }

                if (labour.Tax1 != newLabourItem.SalesCategory.Tax1)
                {
                    labour.Tax1 = newLabourItem.SalesCategory.Tax1;
                    reset = true;
                }

                if (labour.Tax2 != newLabourItem.SalesCategory.Tax2)
                {
                    labour.Tax2 = newLabourItem.SalesCategory.Tax2;
                    reset = true;
                }
            }

            // The rule is ShopSupplies == !ExcludeFromShopCalc, so equal values mean the row
            // breaks it. For example, ExcludeFromShopCalc true with ShopSupplies true sets
            // ShopSupplies to false.
            if (labour.SalesCategory != null && labour.ShopSupplies == labour.SalesCategory.ExcludeFromShopCalc)
            {
                labour.ShopSupplies = !labour.SalesCategory.ExcludeFromShopCalc;
                reset = true;
            }

            // ResetBindings(false) repaints values only and keeps the list's layout, so the grid
            // shows the copied fields.
            if (reset)
                bindingSource.ResetBindings(false);
        }

        private void dataGridView_CellLeave(object sender, DataGridViewCellEventArgs e)
        {
            // While a combo box is being edited, leaving the cell moves focus to the grid's
            // editing panel.
            if (dataGridView.EditingControl is DataGridViewComboBoxEditingControl)
            {
                dataGridView.EditingPanel.Select();
            }
        }

        /// <summary>
        /// After any cell validates, this copies sub item defaults when the sub item cell was the
        /// one edited. It then recomputes the line total and rebinds if anything changed.
        /// </summary>
        private void dataGridView_CellValidated(object sender, DataGridViewCellEventArgs e)
        {
            var update = false;

            var li = dataGridView.Rows[e.RowIndex].DataBoundItem as OrderDetailServiceLabour;
            if (li == null)
                return;

            var columnIndex = e.ColumnIndex;

            if (columnIndex == labourSubItemDataGridViewComboBoxColumn.Index)
            {
                // The sub item is read from the filtered source's position, which the open combo
                // box moves.
                var lsi = filteredLabourSubItemBindingSource.Current as LabourSubItem;

                // Update the description to match the labour sub item
                if (lsi != null)
                {
                    // A description the user already entered is kept; only a blank one is filled.
                    if (string.IsNullOrWhiteSpace(li.Description) && li.Description != lsi.Description)
                        li.Description = lsi.Description;
                }

                // Update the price to match the labour sub item
                if (lsi != null)
                {
                    if (li.LabourSubItemId != null)
                    {
                        // The sub item's amount is copied only when the price is still 0, so a
                        // customer rate or a typed price is kept.
                        if (li.Price == 0 && li.Price != lsi.Amount)
                        {
                            li.Price = lsi.Amount;
                            update = true;
                        }

                        // Update the units to match the labour sub item
                        if (li.Units != lsi.AllowedHours)
                        {
                            li.Units = lsi.AllowedHours;
                            update = true;
                        }
                    }
                }
            }

            // An edit to units, price or discount rebinds even when the rounded total comes out
            // the same.
            if (columnIndex == unitsDataGridViewTextBoxColumn.Index || columnIndex == priceDataGridViewTextBoxColumn.Index ||
                columnIndex == discountPercentDataGridViewTextBoxColumn.Index)
                update = true;

            var newLineTotal =  Math.Round((decimal)li.Units *  li.Price * (1 - (decimal)li.DiscountPercent), 2, Settings.Default.RoundingMethod);
            if (li.LineTotal != newLineTotal)
            {
                li.LineTotal = newLineTotal;
                update = true;
            }

            if (update)
                bindingSource.ResetBindings(false);
        }

        private void bindingSource_CurrentItemChanged(object sender, EventArgs e)
        {
            // BindingSource raises CurrentItemChanged when the position moves and when a property
            // of the current item changes, so each committed edit reaches these calls.
            CalculateTax();

            OnDataChanged();
        }

        private void bindingSource_AddingNew(object sender, AddingNewEventArgs e)
        {
            var orderDetailLabour = new OrderDetailServiceLabour();
            // A line added before the header has a key gets Id 0 here, and OnBeforeSaveChanges
            // fills in the key later.
            orderDetailLabour.OrderHeaderId = Id;

            // Get price from customer
            if (Customer != null)
            {
                // Only a positive customer labour rate is used. Otherwise the price stays at its
                // default, which lets CellValidated fill it from a sub item.
                if (Customer.LabourAmount > 0)
                    orderDetailLabour.Price = Customer.LabourAmount;
            }
            orderDetailLabour.Units = 1;

            // Get technician from last one entered
            if (TypedList != null && TypedList.Count() > 0)
            {
                // The technician is copied from the last line in list order, which follows
                // SortOrder and then Id as loaded.
                var lastLine = TypedList.Last();
                orderDetailLabour.TechnicianId = lastLine.TechnicianId;
            }

            e.NewObject = orderDetailLabour;
        }

        private void UserControl_Load(object sender, EventArgs e)
        {
            // At design time none of the site lists are read.
            if (IsDesignMode)
                return;

            // Each lookup holds only active records, copied with ToList when the control loads.
            salesCategoryBindingSource.DataSource = CurrentSite.SalesCategories.Where(p=>p.Inactive == false).OrderBy(p=>p.Name).ToList();
            technicianBindingSource.DataSource = CurrentSite.Technicians.Where(p => p.Inactive == false).OrderBy(p => p.Name).ToList();

            labourItemBindingSource.DataSource = CurrentSite.LabourItems
                .Where(p => p.Inactive == false)
                .OrderBy(p => p.Code)
                .ThenBy(p => p.Description)
                .ToList();

            labourSubItemBindingSource.DataSource = CurrentSite.LabourSubItems
                .Where(p => p.Inactive == false)
                .OrderBy(p => p.Description)
                .ToList();

            UpdateTaxDisplay();

            // With no active technicians the column is dropped. It is the last column, so the
            // indices of the other columns, which the handlers compare against, stay the same.
            if (technicianBindingSource.List.Count == 0)
            {
                // remove the column
                dataGridView.Columns.Remove(technicianDataGridViewComboBoxColumn);
            }
        }

        /// <summary>
        /// Tax column headers take their names from ActiveTaxProfile, and the second tax column is
        /// hidden when no second tax is defined.
        /// </summary>
        public void UpdateTaxDisplay()
        {
            // Update with tax names from the active tax profile
            tax1DataGridViewTextBoxColumn.HeaderText = ActiveTaxProfile.Tax1Name;
            tax2DataGridViewTextBoxColumn.HeaderText = ActiveTaxProfile.Tax2Name;
            tax2DataGridViewTextBoxColumn.Visible = ActiveTaxProfile.Tax2Defined;
        }

        protected override void OnReadOnlyChanged()
        {
            // The grid and both move menu items follow ReadOnly before the base class handles the
            // change.
            dataGridView.ReadOnly = ReadOnly;
            moveUpToolStripMenuItem.Enabled = !ReadOnly;
            moveDownToolStripMenuItem.Enabled = !ReadOnly;
            base.OnReadOnlyChanged();
        }

        /// <summary>
        /// Moves focus off the grid and ends the edit, so a pending cell value reaches its row
        /// before the rows are checked. The first failing row throws, and the checks run in this
        /// order: labour item, description, sales category.
        /// </summary>
        public override void ValidateItem()
        {
            // remove focus from the grid
            if (Parent != null)
                Parent.Focus();

            dataGridView.EndEdit();

            foreach (var item in TypedList)
            {
                // A row passes when either the object or its Id is set.
                if (item.LabourItem == null & item.LabourItemId == 0)
                    throw new ValidationException(Resources.ServiceLabourCodesAreBlank);
                if (string.IsNullOrWhiteSpace(item.Description))
                    throw new ValidationException(Resources.ServiceDescriptionsAreBlank);
                if (item.SalesCategory == null & item.SalesCategoryId == 0)
                    throw new ValidationException(Resources.ServiceSalesCategoriesAreBlank);
            }

            base.ValidateItem();
        }

        /// <summary>
        /// Appends a copy of every line of header id, ordered by Id, to this list. The copies keep
        /// their SortOrder values and have no OrderHeaderId of their own.
        /// </summary>
        public void Duplicate(int id)
        {
            var q = DataContext.OrderDetailServiceLabours.Where(p => p.OrderHeaderId == id).OrderBy(p => p.Id);
            foreach (var orderDetailLabour in q)
            {
                var newOrderDetailLabour = new OrderDetailServiceLabour();
                newOrderDetailLabour.Cost = orderDetailLabour.Cost;
                newOrderDetailLabour.Description = orderDetailLabour.Description;
                newOrderDetailLabour.DiscountPercent = orderDetailLabour.DiscountPercent;
                newOrderDetailLabour.LineTotal = orderDetailLabour.LineTotal;
                newOrderDetailLabour.Price = orderDetailLabour.Price;
                newOrderDetailLabour.RootID = orderDetailLabour.RootID;
                newOrderDetailLabour.SalesCategoryId = orderDetailLabour.SalesCategoryId;
                newOrderDetailLabour.SalesCategory = orderDetailLabour.SalesCategory;
                newOrderDetailLabour.ShopSupplies = orderDetailLabour.ShopSupplies;
                newOrderDetailLabour.Tax1 = orderDetailLabour.Tax1;
                newOrderDetailLabour.Tax2 = orderDetailLabour.Tax2;
                newOrderDetailLabour.TechnicianId = orderDetailLabour.TechnicianId;
                newOrderDetailLabour.Technician = orderDetailLabour.Technician;
                newOrderDetailLabour.Units = orderDetailLabour.Units;
                newOrderDetailLabour.LabourItemId = orderDetailLabour.LabourItemId;
                newOrderDetailLabour.LabourItem = orderDetailLabour.LabourItem;
                newOrderDetailLabour.LabourSubItemId = orderDetailLabour.LabourSubItemId;
                newOrderDetailLabour.LabourSubItem = orderDetailLabour.LabourSubItem;
                newOrderDetailLabour.SortOrder = orderDetailLabour.SortOrder;

                // BindingSource.Add with an object does not raise AddingNew, so the defaults for
                // price, units and technician are not applied to copies.
                bindingSource.Add(newOrderDetailLabour);
            }
            // Tax is recalculated once, after all lines have been added.
            CalculateTax();
        }

        /// <summary>
        /// Builds credit lines like Duplicate does, but with Units and LineTotal negated and the
        /// price and discount kept. For example, 3 units at 40 with a total of 120 become −3 units
        /// with a total of −120, which is still Units × Price × (1 − discount).
        /// </summary>
        public void Credit(int id)
        {
            var q = DataContext.OrderDetailServiceLabours.Where(p => p.OrderHeaderId == id).OrderBy(p => p.Id);
            foreach (var orderDetailLabour in q)
            {
                var newOrderDetailLabour = new OrderDetailServiceLabour();
                newOrderDetailLabour.Cost = orderDetailLabour.Cost;
                newOrderDetailLabour.Description = orderDetailLabour.Description;
                newOrderDetailLabour.DiscountPercent = orderDetailLabour.DiscountPercent;
                newOrderDetailLabour.LineTotal = -orderDetailLabour.LineTotal;
                newOrderDetailLabour.Price = orderDetailLabour.Price;
                newOrderDetailLabour.RootID = orderDetailLabour.RootID;
                newOrderDetailLabour.SalesCategoryId = orderDetailLabour.SalesCategoryId;
                newOrderDetailLabour.SalesCategory = orderDetailLabour.SalesCategory;
                newOrderDetailLabour.ShopSupplies = orderDetailLabour.ShopSupplies;
                newOrderDetailLabour.Tax1 = orderDetailLabour.Tax1;
                newOrderDetailLabour.Tax2 = orderDetailLabour.Tax2;
                newOrderDetailLabour.TechnicianId = orderDetailLabour.TechnicianId;
                newOrderDetailLabour.Technician = orderDetailLabour.Technician;
                newOrderDetailLabour.Units = -orderDetailLabour.Units;
                newOrderDetailLabour.LabourItemId = orderDetailLabour.LabourItemId;
                newOrderDetailLabour.LabourItem = orderDetailLabour.LabourItem;
                newOrderDetailLabour.LabourSubItemId = orderDetailLabour.LabourSubItemId;
                newOrderDetailLabour.LabourSubItem = orderDetailLabour.LabourSubItem;
                newOrderDetailLabour.SortOrder = orderDetailLabour.SortOrder;

                bindingSource.Add(newOrderDetailLabour);
            }
            CalculateTax();
        }

        /// <summary>
        /// For an order that was loaded with Id 0, each line still holding OrderHeaderId 0 takes
        /// the header's Id. EndCurrentEdit commits the current row's pending edit before the base
        /// save logic runs.
        /// </summary>
        protected override void OnBeforeSaveChanges(CancelEventArgs e)
        {
            // Fix up any child orderheader ID's that are 0
            if (OrderHeader != null && id == 0)
            {
                foreach (var item in TypedList)
                {
                    if (item.OrderHeaderId == 0)
                    {
                        // Fix order ID on sub-item
                        item.OrderHeaderId = OrderHeader.Id;
                        bindingSource.CurrencyManager.EndCurrentEdit();
                    }
                }
            }

            base.OnBeforeSaveChanges(e);
        }

        /// <summary>
        /// A checkbox cell keeps its new value in the editor until the edit ends. Ending the edit
        /// right after the click writes it to the row, so tax is recalculated at once.
        /// </summary>
        private void dataGridView_CellMouseUp(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex == -1)
                return;

            if (e.ColumnIndex == tax1DataGridViewTextBoxColumn.Index 
                || e.ColumnIndex == tax2DataGridViewTextBoxColumn.Index
                || e.ColumnIndex == suppliesDataGridViewTextBoxColumn.Index)
            {
                dataGridView.EndEdit();
            }
        }

        private void moveUpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            var row = dataGridView.CurrentRow;
            if (row == null)
                return;

            // Only rows whose item implements ISortOrder can be moved.
            var entity = row.DataBoundItem as ISortOrder;
            if (entity == null)
                return;
 
            // Move reorders the rows through bindingSource, and Refresh repaints the grid so the
            // new order shows.
            Move(SortOrderMoveDirection.Up, entity,bindingSource);

            dataGridView.Refresh();
        }

        private void moveDownToolStripMenuItem_Click(object sender, EventArgs e)
        {
            var row = dataGridView.CurrentRow;
            if (row == null)
                return;

            var entity = row.DataBoundItem as ISortOrder;
            if (entity == null)
                return;

            Move(SortOrderMoveDirection.Down, entity, bindingSource);

            dataGridView.Refresh();
        }

        #endregion

        #region Public Methods

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                try
                {
                    // An ArgumentOutOfRangeException thrown while disposing the components is
                    // caught and ignored, and base.Dispose still runs.
                    components.Dispose();
                }
                catch (ArgumentOutOfRangeException)
                {
                }
            }
            base.Dispose(disposing);
        }

        #endregion

        #region Component Designer generated code

        /// <summary>
        /// Designer setup, run from the constructor before BindingSource is handed to the base
        /// class. Columns bind by DataPropertyName with AutoGenerateColumns off. Discount uses the
        /// P0 format, and units, price and total use N2. Line total and sales category are
        /// read-only. All grid, menu and load handlers are wired here.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new Container();
            ComponentResourceManager resources = new ComponentResourceManager(typeof(OrderDetailServiceLabourUserControl));
            DataGridViewCellStyle dataGridViewCellStyle1 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle2 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle3 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle4 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle5 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle6 = new DataGridViewCellStyle();
            this.bindingSource = new BindingSource(this.components);
            this.salesCategoryBindingSource = new BindingSource(this.components);
            this.technicianBindingSource = new BindingSource(this.components);
            this.labourItemBindingSource = new BindingSource(this.components);
            this.labourSubItemBindingSource = new BindingSource(this.components);
            this.filteredLabourSubItemBindingSource = new BindingSource(this.components);
            this.dataGridView = new BoundDataGridView();
            this.labourItemDataGridViewColumn = new DataGridViewLabourItemColumn();
            this.labourSubItemDataGridViewComboBoxColumn = new DataGridViewComboBoxColumn();
            this.salesCategoryDataGridViewComboBoxColumn = new DataGridViewComboBoxColumn();
            this.descriptionDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.unitsDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.priceDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.discountPercentDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.tax1DataGridViewTextBoxColumn = new DataGridViewCheckBoxColumn();
            this.tax2DataGridViewTextBoxColumn = new DataGridViewCheckBoxColumn();
            this.suppliesDataGridViewTextBoxColumn = new DataGridViewCheckBoxColumn();
            this.lineTotalDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.technicianDataGridViewComboBoxColumn = new DataGridViewComboBoxColumn();
            this.contextMenuStrip1 = new ContextMenuStrip(this.components);
            this.moveUpToolStripMenuItem = new ToolStripMenuItem();
            this.moveDownToolStripMenuItem = new ToolStripMenuItem();
            this.nHunspellTextBoxExtender1 = new NHunspellExtender.NHunspellTextBoxExtender();
            ((ISupportInitialize)(this.bindingSource)).BeginInit();
            ((ISupportInitialize)(this.salesCategoryBindingSource)).BeginInit();
            ((ISupportInitialize)(this.technicianBindingSource)).BeginInit();
            ((ISupportInitialize)(this.labourItemBindingSource)).BeginInit();
            ((ISupportInitialize)(this.labourSubItemBindingSource)).BeginInit();
            ((ISupportInitialize)(this.filteredLabourSubItemBindingSource)).BeginInit();
            ((ISupportInitialize)(this.dataGridView)).BeginInit();
            this.contextMenuStrip1.SuspendLayout();
            ((ISupportInitialize)(this.nHunspellTextBoxExtender1)).BeginInit();
            this.SuspendLayout();
            // 
            // bindingSource
            // 
            this.bindingSource.DataSource = typeof(OrderDetailServiceLabour);
            this.bindingSource.AddingNew += new AddingNewEventHandler(this.bindingSource_AddingNew);
            this.bindingSource.CurrentItemChanged += new EventHandler(this.bindingSource_CurrentItemChanged);
            // 
            // salesCategoryBindingSource
            // 
            this.salesCategoryBindingSource.DataSource = typeof(SalesCategory);
            // 
            // technicianBindingSource
            // 
            this.technicianBindingSource.DataSource = typeof(Technician);
            // 
            // labourItemBindingSource
            // 
            this.labourItemBindingSource.DataSource = typeof(LabourItem);
            // 
            // labourSubItemBindingSource
            // 
            this.labourSubItemBindingSource.DataSource = typeof(LabourSubItem);
            // 
            // filteredLabourSubItemBindingSource
            // 
            this.filteredLabourSubItemBindingSource.DataSource = typeof(LabourSubItem);
            // 
            // dataGridView
            // 
            resources.ApplyResources(this.dataGridView, "dataGridView");
            this.dataGridView.AutoGenerateColumns = false;
            this.dataGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells;
            this.dataGridView.BackgroundColor = SystemColors.Window;
            this.dataGridView.BorderStyle = BorderStyle.None;
            this.dataGridView.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dataGridView.Columns.AddRange(new DataGridViewColumn[] {
            this.labourItemDataGridViewColumn,
            this.labourSubItemDataGridViewComboBoxColumn,
            this.salesCategoryDataGridViewComboBoxColumn,
            this.descriptionDataGridViewTextBoxColumn,
            this.unitsDataGridViewTextBoxColumn,
            this.priceDataGridViewTextBoxColumn,
            this.discountPercentDataGridViewTextBoxColumn,
            this.tax1DataGridViewTextBoxColumn,
            this.tax2DataGridViewTextBoxColumn,
            this.suppliesDataGridViewTextBoxColumn,
            this.lineTotalDataGridViewTextBoxColumn,
            this.technicianDataGridViewComboBoxColumn});
            this.dataGridView.ContextMenuStrip = this.contextMenuStrip1;
            this.dataGridView.DataSource = this.bindingSource;
            dataGridViewCellStyle1.Alignment = DataGridViewContentAlignment.TopLeft;
            dataGridViewCellStyle1.BackColor = SystemColors.Window;
            dataGridViewCellStyle1.Font = new Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle1.ForeColor = SystemColors.ControlText;
            dataGridViewCellStyle1.SelectionBackColor = SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = DataGridViewTriState.False;
            this.dataGridView.DefaultCellStyle = dataGridViewCellStyle1;
            this.dataGridView.GridColor = SystemColors.ControlLight;
            this.dataGridView.Name = "dataGridView";
            this.dataGridView.CellBeginEdit += new DataGridViewCellCancelEventHandler(this.dataGridView_CellBeginEdit);
            this.dataGridView.CellEndEdit += new DataGridViewCellEventHandler(this.dataGridView_CellEndEdit);
            this.dataGridView.CellLeave += new DataGridViewCellEventHandler(this.dataGridView_CellLeave);
            this.dataGridView.CellMouseUp += new DataGridViewCellMouseEventHandler(this.dataGridView_CellMouseUp);
            this.dataGridView.CellValidated += new DataGridViewCellEventHandler(this.dataGridView_CellValidated);
            this.dataGridView.DataError += new DataGridViewDataErrorEventHandler(this.dataGridView_DataError);
            this.dataGridView.EditingControlShowing += new DataGridViewEditingControlShowingEventHandler(this.dataGridView_EditingControlShowing);
            // 
            // labourItemDataGridViewColumn
            // 
            this.labourItemDataGridViewColumn.DataPropertyName = "LabourItem";
            resources.ApplyResources(this.labourItemDataGridViewColumn, "labourItemDataGridViewColumn");
            this.labourItemDataGridViewColumn.Name = "labourItemDataGridViewColumn";
            // 
            // labourSubItemDataGridViewComboBoxColumn
            // 
            this.labourSubItemDataGridViewComboBoxColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells;
            this.labourSubItemDataGridViewComboBoxColumn.DataPropertyName = "LabourSubItemId";
            this.labourSubItemDataGridViewComboBoxColumn.DataSource = this.labourSubItemBindingSource;
            this.labourSubItemDataGridViewComboBoxColumn.DisplayMember = "Description";
            this.labourSubItemDataGridViewComboBoxColumn.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing;
            this.labourSubItemDataGridViewComboBoxColumn.DisplayStyleForCurrentCellOnly = true;
            resources.ApplyResources(this.labourSubItemDataGridViewComboBoxColumn, "labourSubItemDataGridViewComboBoxColumn");
            this.labourSubItemDataGridViewComboBoxColumn.Name = "labourSubItemDataGridViewComboBoxColumn";
            this.labourSubItemDataGridViewComboBoxColumn.ValueMember = "Id";
            // 
            // salesCategoryDataGridViewComboBoxColumn
            // 
            this.salesCategoryDataGridViewComboBoxColumn.DataPropertyName = "SalesCategoryId";
            this.salesCategoryDataGridViewComboBoxColumn.DataSource = this.salesCategoryBindingSource;
            this.salesCategoryDataGridViewComboBoxColumn.DisplayMember = "Name";
            this.salesCategoryDataGridViewComboBoxColumn.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing;
            this.salesCategoryDataGridViewComboBoxColumn.DisplayStyleForCurrentCellOnly = true;
            resources.ApplyResources(this.salesCategoryDataGridViewComboBoxColumn, "salesCategoryDataGridViewComboBoxColumn");
            this.salesCategoryDataGridViewComboBoxColumn.Name = "salesCategoryDataGridViewComboBoxColumn";
            this.salesCategoryDataGridViewComboBoxColumn.ReadOnly = true;
            this.salesCategoryDataGridViewComboBoxColumn.Resizable = DataGridViewTriState.True;
            this.salesCategoryDataGridViewComboBoxColumn.SortMode = DataGridViewColumnSortMode.Automatic;
            this.salesCategoryDataGridViewComboBoxColumn.ValueMember = "Id";
            // 
            // descriptionDataGridViewTextBoxColumn
            // 
            this.descriptionDataGridViewTextBoxColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            this.descriptionDataGridViewTextBoxColumn.DataPropertyName = "Description";
            dataGridViewCellStyle2.WrapMode = DataGridViewTriState.True;
            this.descriptionDataGridViewTextBoxColumn.DefaultCellStyle = dataGridViewCellStyle2;
            resources.ApplyResources(this.descriptionDataGridViewTextBoxColumn, "descriptionDataGridViewTextBoxColumn");
            this.descriptionDataGridViewTextBoxColumn.Name = "descriptionDataGridViewTextBoxColumn";
            // 
            // unitsDataGridViewTextBoxColumn
            // 
            this.unitsDataGridViewTextBoxColumn.DataPropertyName = "Units";
            dataGridViewCellStyle3.Alignment = DataGridViewContentAlignment.TopRight;
            dataGridViewCellStyle3.Format = "N2";
            dataGridViewCellStyle3.NullValue = null;
            this.unitsDataGridViewTextBoxColumn.DefaultCellStyle = dataGridViewCellStyle3;
            resources.ApplyResources(this.unitsDataGridViewTextBoxColumn, "unitsDataGridViewTextBoxColumn");
            this.unitsDataGridViewTextBoxColumn.Name = "unitsDataGridViewTextBoxColumn";
            // 
            // priceDataGridViewTextBoxColumn
            // 
            this.priceDataGridViewTextBoxColumn.DataPropertyName = "Price";
            dataGridViewCellStyle4.Alignment = DataGridViewContentAlignment.TopRight;
            dataGridViewCellStyle4.Format = "N2";
            dataGridViewCellStyle4.NullValue = null;
            this.priceDataGridViewTextBoxColumn.DefaultCellStyle = dataGridViewCellStyle4;
            resources.ApplyResources(this.priceDataGridViewTextBoxColumn, "priceDataGridViewTextBoxColumn");
            this.priceDataGridViewTextBoxColumn.Name = "priceDataGridViewTextBoxColumn";
            // 
            // discountPercentDataGridViewTextBoxColumn
            // 
            this.discountPercentDataGridViewTextBoxColumn.DataPropertyName = "DiscountPercent";
            dataGridViewCellStyle5.Alignment = DataGridViewContentAlignment.TopCenter;
            dataGridViewCellStyle5.Format = "P0";
            this.discountPercentDataGridViewTextBoxColumn.DefaultCellStyle = dataGridViewCellStyle5;
            resources.ApplyResources(this.discountPercentDataGridViewTextBoxColumn, "discountPercentDataGridViewTextBoxColumn");
            this.discountPercentDataGridViewTextBoxColumn.Name = "discountPercentDataGridViewTextBoxColumn";
            // 
            // tax1DataGridViewTextBoxColumn
            // 
            this.tax1DataGridViewTextBoxColumn.DataPropertyName = "Tax1";
            resources.ApplyResources(this.tax1DataGridViewTextBoxColumn, "tax1DataGridViewTextBoxColumn");
            this.tax1DataGridViewTextBoxColumn.Name = "tax1DataGridViewTextBoxColumn";
            // 
            // tax2DataGridViewTextBoxColumn
            // 
            this.tax2DataGridViewTextBoxColumn.DataPropertyName = "Tax2";
            resources.ApplyResources(this.tax2DataGridViewTextBoxColumn, "tax2DataGridViewTextBoxColumn");
            this.tax2DataGridViewTextBoxColumn.Name = "tax2DataGridViewTextBoxColumn";
            // 
            // suppliesDataGridViewTextBoxColumn
            // 
            this.suppliesDataGridViewTextBoxColumn.DataPropertyName = "ShopSupplies";
            resources.ApplyResources(this.suppliesDataGridViewTextBoxColumn, "suppliesDataGridViewTextBoxColumn");
            this.suppliesDataGridViewTextBoxColumn.Name = "suppliesDataGridViewTextBoxColumn";
            // 
            // lineTotalDataGridViewTextBoxColumn
            // 
            this.lineTotalDataGridViewTextBoxColumn.DataPropertyName = "LineTotal";
            dataGridViewCellStyle6.Alignment = DataGridViewContentAlignment.TopRight;
            dataGridViewCellStyle6.Format = "N2";
            dataGridViewCellStyle6.NullValue = null;
            this.lineTotalDataGridViewTextBoxColumn.DefaultCellStyle = dataGridViewCellStyle6;
            resources.ApplyResources(this.lineTotalDataGridViewTextBoxColumn, "lineTotalDataGridViewTextBoxColumn");
            this.lineTotalDataGridViewTextBoxColumn.Name = "lineTotalDataGridViewTextBoxColumn";
            this.lineTotalDataGridViewTextBoxColumn.ReadOnly = true;
            // 
            // technicianDataGridViewComboBoxColumn
            // 
            this.technicianDataGridViewComboBoxColumn.DataPropertyName = "TechnicianId";
            this.technicianDataGridViewComboBoxColumn.DataSource = this.technicianBindingSource;
            this.technicianDataGridViewComboBoxColumn.DisplayMember = "Name";
            this.technicianDataGridViewComboBoxColumn.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing;
            this.technicianDataGridViewComboBoxColumn.DisplayStyleForCurrentCellOnly = true;
            resources.ApplyResources(this.technicianDataGridViewComboBoxColumn, "technicianDataGridViewComboBoxColumn");
            this.technicianDataGridViewComboBoxColumn.Name = "technicianDataGridViewComboBoxColumn";
            this.technicianDataGridViewComboBoxColumn.Resizable = DataGridViewTriState.True;
            this.technicianDataGridViewComboBoxColumn.SortMode = DataGridViewColumnSortMode.Automatic;
            this.technicianDataGridViewComboBoxColumn.ValueMember = "Id";
            // 
            // contextMenuStrip1
            // 
            resources.ApplyResources(this.contextMenuStrip1, "contextMenuStrip1");
            this.contextMenuStrip1.Items.AddRange(new ToolStripItem[] {
            this.moveUpToolStripMenuItem,
            this.moveDownToolStripMenuItem});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            // 
            // moveUpToolStripMenuItem
            // 
            resources.ApplyResources(this.moveUpToolStripMenuItem, "moveUpToolStripMenuItem");
            this.moveUpToolStripMenuItem.Image = Resources.up;
            this.moveUpToolStripMenuItem.Name = "moveUpToolStripMenuItem";
            this.moveUpToolStripMenuItem.Click += new EventHandler(this.moveUpToolStripMenuItem_Click);
            // 
            // moveDownToolStripMenuItem
            // 
            resources.ApplyResources(this.moveDownToolStripMenuItem, "moveDownToolStripMenuItem");
            this.moveDownToolStripMenuItem.Image = Resources.down;
            this.moveDownToolStripMenuItem.Name = "moveDownToolStripMenuItem";
            this.moveDownToolStripMenuItem.Click += new EventHandler(this.moveDownToolStripMenuItem_Click);
            // 
            // nHunspellTextBoxExtender1
            // 
            this.nHunspellTextBoxExtender1.MaintainUserChoice = true;
            this.nHunspellTextBoxExtender1.NumberofSuggestions = (NHunspellExtender.NHunspellTextBoxExtender.SuggestionNumbers)4;
            this.nHunspellTextBoxExtender1.ShortcutKey = Shortcut.F7;
            this.nHunspellTextBoxExtender1.SpellAsYouType = true;
            // 
            // OrderDetailServiceLabourUserControl
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Controls.Add(this.dataGridView);
            this.Name = "OrderDetailServiceLabourUserControl";
            this.Load += new EventHandler(this.UserControl_Load);
            ((ISupportInitialize)(this.bindingSource)).EndInit();
            ((ISupportInitialize)(this.salesCategoryBindingSource)).EndInit();
            ((ISupportInitialize)(this.technicianBindingSource)).EndInit();
            ((ISupportInitialize)(this.labourItemBindingSource)).EndInit();
            ((ISupportInitialize)(this.labourSubItemBindingSource)).EndInit();
            ((ISupportInitialize)(this.filteredLabourSubItemBindingSource)).EndInit();
            ((ISupportInitialize)(this.dataGridView)).EndInit();
            this.contextMenuStrip1.ResumeLayout(false);
            ((ISupportInitialize)(this.nHunspellTextBoxExtender1)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion
    }
}
