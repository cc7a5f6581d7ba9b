/*
 * Lets the user edit the attention items of one order header in a grid bound to a BindingSource,
 * with spell checking in text cells and a context menu that reorders rows. Setting Id reloads the
 * list from DataContext, filtered by header id. Rows added while the header has no id get that id
 * just before save. Duplicate and Credit append unsaved copies of another header's items.
 * ValidateItem commits the grid edit and rejects items with a blank Description.
 */
#region

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

#endregion

namespace MelriVio
{
    public partial class OrderDetailNeedAttentionUserControl : LineItemUserControl
    {
        /// <summary>
        /// Header id the list is filtered by; zero means no saved header yet, which AddingNew and
        /// OnBeforeSaveChanges both test.
        /// </summary>
        private int id;

        private OrderHeader orderHeader;

        public OrderDetailNeedAttentionUserControl()
        {
            InitializeComponent();
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            get { return id; }
            set
            {
                id = value;
                // Replacing DataSource swaps the whole list; ThenBy on Id gives items with equal
                // SortOrder a fixed order, so two items with SortOrder 0 show by ascending Id.
                bindingSource.DataSource = DataContext.OrderDetailNeedAttentions.Where(p => p.OrderHeaderId == id).OrderBy(p => p.SortOrder).ThenBy(p => p.Id);
            }
        }

        [Browsable(false)]
        public IEnumerable<OrderDetailNeedAttention> TypedList
        {
            // Cast throws on enumeration if the list holds any element that is not an
            // OrderDetailNeedAttention.
            get { return bindingSource.List.Cast<OrderDetailNeedAttention>(); }
        }


        protected override void OnReadOnlyChanged()
        {
            orderDetailNeedAttentionsDataGridView.ReadOnly = ReadOnly;
            // Disabling the menu items keeps reordering from changing rows while the grid is
            // read-only.
            moveUpToolStripMenuItem.Enabled = !ReadOnly;
            moveDownToolStripMenuItem.Enabled = !ReadOnly;
            base.OnReadOnlyChanged();
        }

        private void orderDetailNeedAttentionBindingSource_DataError(object sender, BindingManagerDataErrorEventArgs e)
        {
        }

        private void orderDetailNeedAttentionBindingSource_CurrentItemChanged(object sender, EventArgs e)
        {
            // CurrentItemChanged fires on property edits as well as on moving to another row, so
            // both reach OnDataChanged.
            OnDataChanged();
        }

        private void orderDetailNeedAttentionBindingSource_AddingNew(object sender, AddingNewEventArgs e)
        {
            OrderDetailNeedAttention m = new OrderDetailNeedAttention();
            // With id 0 the new item keeps its default OrderHeaderId until OnBeforeSaveChanges
            // fills it in.
            if (id != 0)
                m.OrderHeaderId = Id;
            e.NewObject = m;
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public OrderHeader OrderHeader
        {
            get { return orderHeader; }
            set
            {
                // Column visibility changes only when a different header is set; setting null
                // leaves the Resolved column as it was.
                if (orderHeader != value)
                {
                    orderHeader = value;
                    if (OrderHeader != null)
                    {
                        resolvedDataGridViewCheckBoxColumn.Visible = OrderHeader.DocumentType == OrderDocumentType.Invoice;
                    }
                }
            }
        }

        protected override void OnBeforeSaveChanges(System.ComponentModel.CancelEventArgs e)
        {
            if (OrderHeader != null && id == 0)
            {
                // Only items still at OrderHeaderId 0 are linked to the header, so already linked
                // rows keep their id; EndCurrentEdit commits the pending edit of the current row.
                foreach (OrderDetailNeedAttention item in bindingSource)
                {
                    if (item.OrderHeaderId == 0)
                    {
                        item.OrderHeaderId = OrderHeader.Id;
                        bindingSource.CurrencyManager.EndCurrentEdit();
                    }
                }
            }

            base.OnBeforeSaveChanges(e);
        }

        public void Duplicate(int id)
        {
            // The id parameter hides the field. Copies are made in Id order, but SortOrder is
            // copied too, so a reload sorts them as in the source. Add does not raise AddingNew,
            // so copies keep a zero OrderHeaderId for OnBeforeSaveChanges to fill.
            var sourceItems = DataContext.OrderDetailNeedAttentions.Where(p => p.OrderHeaderId == id).OrderBy(p => p.Id);
            foreach (OrderDetailNeedAttention orderDetail in sourceItems)
            {
                var copy = new OrderDetailNeedAttention();
                copy.Comment = orderDetail.Comment;
                copy.Description = orderDetail.Description;
                copy.Ignore = orderDetail.Ignore;
                copy.PrintOnOrder = orderDetail.PrintOnOrder;
                copy.Resolved = orderDetail.Resolved;
                copy.ShowAlert = orderDetail.ShowAlert;
                copy.SortOrder = orderDetail.SortOrder;
                bindingSource.Add(copy);
            }
        }

        public void Credit(int id)
        {
            // Copies the same fields as Duplicate with no value changed.
            var sourceItems = DataContext.OrderDetailNeedAttentions.Where(p => p.OrderHeaderId == id).OrderBy(p => p.Id);
            foreach (OrderDetailNeedAttention orderDetail in sourceItems)
            {
                var copy = new OrderDetailNeedAttention();
                copy.Comment = orderDetail.Comment;
                copy.Description = orderDetail.Description;
                copy.Ignore = orderDetail.Ignore;
                copy.PrintOnOrder = orderDetail.PrintOnOrder;
                copy.Resolved = orderDetail.Resolved;
                copy.ShowAlert = orderDetail.ShowAlert;
                copy.SortOrder = orderDetail.SortOrder;
                bindingSource.Add(copy);
            }
        }

        public override void ValidateItem()
        {
            if (Parent != null)
            {
                // Moving focus off the grid and then calling EndEdit pushes a cell still being
                // typed into its item before the check runs.
                Parent.Focus();
            }
            orderDetailNeedAttentionsDataGridView.EndEdit();

            foreach (OrderDetailNeedAttention item in TypedList)
            {
                // Whitespace-only text counts as blank; the first blank item throws and stops
                // validation.
                if (string.IsNullOrWhiteSpace(item.Description))
                {
                    throw new ValidationException(Resources.SymptomDescriptionsAreBlank);
                }
            }

            base.ValidateItem();
        }

        private void moveUpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            var row = orderDetailNeedAttentionsDataGridView.CurrentRow;
            if (row == null)
            {
                return;
            }

            // A row with no ISortOrder item bound to it makes the click do nothing.
            var item = row.DataBoundItem as ISortOrder;
            if (item == null)
            {
                return;
            }

            // Move rewrites sort order within the binding source; Refresh redraws the grid to show
            // it.
            Move(SortOrderMoveDirection.Up, item, bindingSource);
            orderDetailNeedAttentionsDataGridView.Refresh();
        }

        private void moveDownToolStripMenuItem_Click(object sender, EventArgs e)
        {
            var row = orderDetailNeedAttentionsDataGridView.CurrentRow;
            if (row == null)
            {
                return;
            }

            var item = row.DataBoundItem as ISortOrder;
            if (item == null)
            {
                return;
            }

            Move(SortOrderMoveDirection.Down, item, bindingSource);
            orderDetailNeedAttentionsDataGridView.Refresh();
        }

        private void orderDetailNeedAttentionsDataGridView_EditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
        {
            // Only text box editors, as used by the Description and Comment columns, get spell
            // checking.
            if (e.Control.GetType().Equals(typeof(DataGridViewTextBoxEditingControl)))
            {
                nHunspellTextBoxExtender1.SetSpellCheckEnabled(e.Control, true);
            }
        }

        protected override void OnDataChanged()
        {
            base.OnDataChanged();
        }
    }
}
