/*
 * Edits the current site's labour items and their sub items: a master grid and detail fields share
 * labourItemBindingSource, and a second grid shows the sub items of whichever item is current.
 * Load fills both binding sources from CurrentSite and DataContext. Each change of the current
 * item rebinds the sub-item grid and hooks the sub-item notifications, which raise OnDataChanged.
 * Deletion, whether from Delete or from the grid's own delete key, goes through validateDelete.
 * Saving first drops blank new items from the change set, and ValidateItem rejects blank fields.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using System.Data.Linq;

namespace MelriVio
{
    public partial class LabourUserControl : DataItemUserControl
    {
        public LabourUserControl()
        {
            InitializeComponent();
        }

		private void LabourUserControl_Load(object sender, EventArgs e)
		{
			if (IsDesignMode)
				return;

			// The combo box is offered only active categories, sorted by name and materialised
			// into a list.
			salesCategoryBindingSource.DataSource =
				CurrentSite.SalesCategories.Where(p => !p.Inactive).OrderBy(p => p.Name).ToList();

		    // Labour items are a DataContext query limited to the current site and ordered by
		    // code.
		    labourItemBindingSource.DataSource = DataContext.LabourItems
		        .Where(p => p.Site == CurrentSite)
		        .OrderBy(p => p.Code);

            labourItemBindingSource.CurrentChanged += labourItemBindingSource_CurrentChanged;
		}

        /// <summary>
        /// This handler is empty, so a cell that cannot convert its value raises no default error
        /// dialog.
        /// </summary>
        private void labourItemDataGridView_DataError(object sender, DataGridViewDataErrorEventArgs e)
        {
            
        }

        private void labourSubItemsDataGridView_DataError(object sender, DataGridViewDataErrorEventArgs e)
        {
            
        }

		/// <summary>
		/// Acts only on the grid that has focus. Each selected row is checked on its own, so one
		/// refused row shows a warning and the loop moves on to the rest. Rows without a bound item
		/// of the expected type are skipped.
		/// </summary>
		public void Delete()
		{
            if (labourItemDataGridView.Focused)
            {
                foreach (DataGridViewRow row in labourItemDataGridView.SelectedRows)
                {
                    var item = row.DataBoundItem as LabourItem;
                    if (item == null)
                        continue;
                    try
                    {
                        validateDelete(item);
                        labourItemDataGridView.Rows.Remove(row);
                    }
                    catch (ValidationException ex)
                    {
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK,
                            MessageBoxIcon.Warning);
                        continue;
                    }
                }
            }

            if (labourSubItemsDataGridView.Focused)
            {
                foreach (DataGridViewRow row in labourSubItemsDataGridView.SelectedRows)
                {
                    var item = row.DataBoundItem as LabourSubItem;
                    if (item == null)
                        continue;
                    try
                    {
                        validateDelete(item);
                        labourSubItemsDataGridView.Rows.Remove(row);
                    }
                    catch (ValidationException ex)
                    {
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK,
                            MessageBoxIcon.Warning);
                        continue;
                    }
                }
            }
		}

		/// <summary>
		/// Shows the current item as "code - description". For example, Code "L1" and Description
		/// "Wash" give "L1 - Wash". With no current item it falls back to the base text.
		/// </summary>
		public override string DisplayText
		{
			get 
			{
				var labourItem = labourItemBindingSource.Current as LabourItem;
				if (labourItem == null)
					return base.DisplayText;

				return string.Format("{0} - {1}", labourItem.Code, labourItem.Description);
			}
		}

        private void labourItemBindingSource_CurrentItemChanged(object sender, EventArgs e)
        {
            OnDataChanged();
        }
		
        /// <summary>
        /// New rows start with the current site and the site's default sales category, so the combo
        /// box has a selection and the row matches the site filter used in Load.
        /// </summary>
        private void labourItemBindingSource_AddingNew(object sender, AddingNewEventArgs e)
        {
            var newLabourItem = new LabourItem();
            newLabourItem.Site = CurrentSite;
            newLabourItem.SalesCategory = CurrentSite.Setting.SalesCategory;
            e.NewObject = newLabourItem;
        }

        private void labourItemBindingSource_CurrentChanged(object sender, EventArgs e)
        {
            var labourItem = labourItemBindingSource.Current as LabourItem;
            if (labourItem == null)
                return;

            // Mono lists a "LabourSubItems" member as one row holding the set, so the grid is bound to the set itself.
            labourSubItemsDataGridView.DataMember = string.Empty;
            labourSubItemsDataGridView.DataSource = labourItem.LabourSubItems;

            // Editing any existing sub item marks the control's data as changed.
            foreach (var subItem in labourItem.LabourSubItems)
                subItem.PropertyChanged += (s, p) => OnDataChanged();

            // Sub items added through the grid are stamped with the current site, found by the
            // list position in NewIndex. Every list change also raises OnDataChanged.
            labourItem.LabourSubItems.ListChanged += (a, b) =>
            {
                if (b.ListChangedType == ListChangedType.ItemAdded)
                {
                    var subItem = labourItem.LabourSubItems[b.NewIndex];
                    subItem.Site = CurrentSite;
                }
                OnDataChanged();
            };
        }

		/// <summary>
		/// EndEdit commits pending cell edits in both grids. Moving focus to codeTextBox validates
		/// the control being left; the category combo box only writes its selection back on
		/// validation, so without this a just-picked category could be lost.
		/// </summary>
		protected override void OnBeforeSaveChanges(System.ComponentModel.CancelEventArgs e)
		{
			labourItemDataGridView.EndEdit();
			labourSubItemsDataGridView.EndEdit();

			codeTextBox.Focus();
			ActiveControl = codeTextBox;

			// New labour items with a blank code or description are marked for deletion on submit,
			// so they are discarded rather than inserted.
			foreach (var item in DataContext.GetChangeSet().Inserts)
			{
				var newLabourItem = item as LabourItem;
				if (newLabourItem != null)
				{
					if (string.IsNullOrWhiteSpace(newLabourItem.Code) ||
						string.IsNullOrWhiteSpace(newLabourItem.Description))
					{
						DataContext.LabourItems.DeleteOnSubmit(newLabourItem);
					}
				}
			}

			base.OnBeforeSaveChanges(e);
		}

        /// <summary>
        /// Checks every item in the list and stops at the first failure, testing code, then sales
        /// category, then description. A category counts as set if either the object or its Id
        /// (non-zero) is present.
        /// </summary>
        public override void ValidateItem()
		{
			labourItemDataGridView.EndEdit();

			var items = labourItemBindingSource.List.Cast<LabourItem>();
			
			foreach (var item in items)
			{
				if (string.IsNullOrWhiteSpace(item.Code))
					throw new ValidationException("One or more codes are blank");

				if (item.SalesCategory == null && item.SalesCategoryId == 0)
					throw new ValidationException("One or more sales categories have not been set");

				if (string.IsNullOrWhiteSpace(item.Description))
					throw new ValidationException("One or more descriptions are blank");
			}

            base.ValidateItem();
        }

        /// <summary>
        /// An item with Id 0 passes with no checks. Otherwise system items, items that still have
        /// sub items, and items used on orders are refused by throwing ValidationException, which
        /// every caller catches and shows as a warning.
        /// </summary>
        private void validateDelete(LabourItem item)
        {
            if (item.Id == 0)
                return;

            if (item.IsSystem)
                throw new ValidationException(string.Format(Properties.Resources.SystemItemCannotBeDeleted, item.DisplayName));

            if (item.LabourSubItems.Count != 0)
                throw new ValidationException(string.Format("'{0}' has subitems and cannot be deleted.", item.DisplayName));

            if (item.OrderDetailServiceLabours.Count != 0)
                throw new ValidationException(
                    string.Format("'{0}' is used in one or more orders and cannot be deleted.", item.DisplayName));
        }

        /// <summary>
        /// Same rules as for a labour item, except there is no sub-item check, and messages use the
        /// Description.
        /// </summary>
        private void validateDelete(LabourSubItem item)
        {
            if (item.Id == 0)
                return;

            if (item.IsSystem)
                throw new ValidationException(string.Format(Properties.Resources.SystemItemCannotBeDeleted, item.Description));

            if (item.OrderDetailServiceLabours.Count != 0)
                throw new ValidationException(
                    string.Format("'{0}' is used in one or more orders and cannot be deleted.", item.Description));
        }

        /// <summary>
        /// Delete-key path in the item grid: a refused item shows its message, and the row deletion
        /// is cancelled.
        /// </summary>
        private void labourItemDataGridView_UserDeletingRow(object sender, DataGridViewRowCancelEventArgs e)
        {
            var item = e.Row.DataBoundItem as LabourItem;
            if (item == null)
                return;
            try
            {
                validateDelete(item);
            }
            catch (ValidationException ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK,
                    MessageBoxIcon.Warning);
                e.Cancel = true;
            }
        }


        /// <summary>
        /// Same as the item grid: a refused sub item cancels the row deletion.
        /// </summary>
        private void labourSubItemsDataGridView_UserDeletingRow(object sender, DataGridViewRowCancelEventArgs e)
        {
            var item = e.Row.DataBoundItem as LabourSubItem;
            if (item == null)
                return;

            try
            {
                validateDelete(item);
            }
            catch (ValidationException ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK,
                    MessageBoxIcon.Warning);
                e.Cancel = true;
            }
        }

        private void labourSubItemsDataGridView_CellLeave(object sender, DataGridViewCellEventArgs e)
        {
            // The editing control sits on the editing panel; Mono has no EditingPanel property.
            if (labourSubItemsDataGridView.EditingControl != null && labourSubItemsDataGridView.EditingControl.Parent != null)
                labourSubItemsDataGridView.EditingControl.Parent.Select();
        }

        /// <summary>
        /// Fills defaults after any cell of a sub item with Id 0 is validated, provided its Amount
        /// is still 0. For example, typing a description into a new row with a default labour rate
        /// of 45 sets Hours to 1.00 and Amount to 45.00. An amount entered first is kept, and
        /// header cells (RowIndex -1) are ignored.
        /// </summary>
        private void labourSubItemsDataGridView_CellValidated(object sender, DataGridViewCellEventArgs e)
        {
            if (e.RowIndex > -1)
            {
                var labourSubItem = labourSubItemsDataGridView.Rows[e.RowIndex].DataBoundItem as LabourSubItem;
                if (labourSubItem == null)
                    return;

                if (labourSubItem.Id == 0 && labourSubItem.Amount == 0)
                {
                    labourSubItem.AllowedHours = 1.0;
					labourSubItem.Amount = CurrentSite.Setting.DefaultLabourRate;
                }
            }
        }
    }
}
