/*
 * Setting Id reloads the list. It shows every additional fee of the current site in name order,
 * ticked where a StockItemAdditionalFee row links it to that Id. Each tick or untick queues an
 * insert or delete in DataContext and raises OnDataChanged; submitting is left to the caller's
 * Save. The loading flag keeps the checks made while filling the list from queuing changes.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// The site's additional fees, ticked for those charged with stock item Id. Ticks are kept in
    /// this control's own context until Save.
    /// </summary>
    public class StockItemAdditionalFeesUserControl : DataItemUserControl
    {
        private int id;
        /// <summary>
        /// True while loadFees fills the list, so the ItemCheck events raised by Items.Add with a
        /// checked state are ignored.
        /// </summary>
        private bool loading;
        private DottedLabel dottedLabel1;
        private CheckedListBox feesCheckedListBox;

        public StockItemAdditionalFeesUserControl()
        {
            InitializeComponent();
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            get { return id; }
            set
            {
                id = value;
                loadFees();
            }
        }

        /// <summary>
        /// A new stock item gets its Id only when saved, after this control was given 0; the Id
        /// is then taken from the stock item control around this one.
        /// </summary>
        private int stockItemId
        {
            get
            {
                // Runs only while id is 0. It takes the Id of the nearest DataItemUserControl
                // ancestor and keeps looking higher if that one is also 0. A found value is kept
                // in id, so later calls skip the walk.
                for (Control control = Parent; id == 0 && control != null; control = control.Parent)
                    if (control is DataItemUserControl)
                        id = ((DataItemUserControl)control).Id;
                return id;
            }
        }

        private void loadFees()
        {
            loading = true;
            feesCheckedListBox.Items.Clear();
            if (CurrentSite != null)
            {
                var charged = DataContext.GetTable<StockItemAdditionalFee>().Where(p => p.StockItemId == id).Select(p => p.AdditionalFeeId).ToList();
                foreach (var fee in DataContext.GetTable<AdditionalFee>().Where(p => p.SiteId == CurrentSiteId).OrderBy(p => p.Name))
                    feesCheckedListBox.Items.Add(fee, id != 0 && charged.Contains(fee.Id));
            }
            loading = false;
        }

        private void feesCheckedListBox_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            if (loading)
                return;

            var fee = (AdditionalFee)feesCheckedListBox.Items[e.Index];
            // Read once, so the insert and both delete paths use the same stock item Id.
            int stockItem = stockItemId;
            // ItemCheck fires before the box changes, so NewValue is the state being set.
            if (e.NewValue == CheckState.Checked)
            {
                DataContext.GetTable<StockItemAdditionalFee>().InsertOnSubmit(new StockItemAdditionalFee { StockItemId = stockItem, AdditionalFeeId = fee.Id });
            }
            else
            {
                // A tick made since the last save is simply withdrawn.
                var pending = DataContext.GetChangeSet().Inserts.OfType<StockItemAdditionalFee>().FirstOrDefault(p => p.AdditionalFeeId == fee.Id);
                if (pending != null)
                    DataContext.GetTable<StockItemAdditionalFee>().DeleteOnSubmit(pending);
                else
                    DataContext.GetTable<StockItemAdditionalFee>().DeleteAllOnSubmit(DataContext.GetTable<StockItemAdditionalFee>().Where(p => p.StockItemId == stockItem && p.AdditionalFeeId == fee.Id));
            }
            // Tells the hosting control that there are unsaved changes.
            OnDataChanged();
        }

        protected override void OnReadOnlyChanged()
        {
            // Disabling the list stops ticks, and with them any queued changes, while read-only.
            feesCheckedListBox.Enabled = !ReadOnly;
            base.OnReadOnlyChanged();
        }

        private void InitializeComponent()
        {
            this.dottedLabel1 = new DottedLabel();
            this.feesCheckedListBox = new CheckedListBox();
            this.SuspendLayout();
            // 
            // dottedLabel1
            // 
            this.dottedLabel1.Dock = DockStyle.Top;
            this.dottedLabel1.Name = "dottedLabel1";
            this.dottedLabel1.Size = new System.Drawing.Size(217, 20);
            this.dottedLabel1.Text = "Additional Fees";
            // 
            // feesCheckedListBox
            // 
            this.feesCheckedListBox.BorderStyle = BorderStyle.None;
            this.feesCheckedListBox.CheckOnClick = true;
            this.feesCheckedListBox.DisplayMember = "Name";
            this.feesCheckedListBox.Dock = DockStyle.Fill;
            this.feesCheckedListBox.IntegralHeight = false;
            this.feesCheckedListBox.Name = "feesCheckedListBox";
            this.feesCheckedListBox.ItemCheck += new ItemCheckEventHandler(this.feesCheckedListBox_ItemCheck);
            // 
            // StockItemAdditionalFeesUserControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Controls.Add(this.feesCheckedListBox);
            this.Controls.Add(this.dottedLabel1);
            this.Name = "StockItemAdditionalFeesUserControl";
            this.Padding = new Padding(10, 0, 10, 0);
            this.Size = new System.Drawing.Size(217, 315);
            this.ResumeLayout(false);
        }
    }
}
