/*
 * Lists order documents from the current site in a virtual-mode list view, loading them in the
 * background from a LINQ to SQL DataContext in pages of 64 and appending each page to Cache.
 * baseQuery builds one filtered query from the find text or letter, the customer, the service
 * item, the status view and the document type. LoadCache counts the matching rows, and OnDoWork
 * then pages by descending Id below lastId until a page comes back empty. Cache is the shared
 * state: RetrieveVirtualItem reads rows from it by index, and sorting, open, add, duplicate,
 * credit and void handlers change it in place and then resize or redraw the list. Any reload must
 * first stop a running worker, because OnDoWork marshals onto the UI thread.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.Windows.Forms;
using System.Linq;
using System.Data.Linq;
using MelriVio.Data;
using System.Threading;
using System.ServiceModel;
using Microsoft.Win32;
using MelriVio.Reporting;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;


namespace MelriVio
{
    /// <summary>
    /// Every change to Cache must be followed by a resize or a redraw of listView, because the list
    /// view keeps no rows of its own and asks for each visible row by index.
    /// </summary>
    public class OrderListUserControl : DataListUserControl
    {
        /// <summary>
        /// Backing list for Cache. Null means the list was cleared, and the Cache getter creates a
        /// new empty list on the next read.
        /// </summary>
        List<OrderHeader> cache;

        /// <summary>
        /// Time after which the auto-refresh timer reloads. It is set on Load, when loading finds
        /// no more rows, and each time the timer fires a refresh.
        /// </summary>
        DateTime nextRefresh;
        /// <summary>
        /// Lowest order Id loaded so far, and each page asks only for Ids below it. Int32.MaxValue
        /// means no page has loaded yet, so the first page starts at the highest Id.
        /// </summary>
        int lastId;

        ViewOrderStatus statusFilter;
        /// <summary>
        /// Setting the filter does not reload anything by itself; a caller must refresh the cache
        /// for it to affect baseQuery.
        /// </summary>
        public ViewOrderStatus StatusFilter {
            get { return statusFilter; }
            set { if (statusFilter != value) { statusFilter = value; } }
        }

        /// <summary>
        /// Read by baseQuery and updateCount. The View menu handlers set it and then call
        /// RefreshCache(true).
        /// </summary>
        public ViewDcoumentType DocumentTypeFilter { get; set; }

        /// <summary>
        /// Checked on Load to start the timer, and on every timer tick, so turning it off later
        /// stops refreshes without stopping the timer.
        /// </summary>
        [DefaultValue(false)]
        public bool AutoRefresh { get; set; }

        int autoRefreshInterval;
        [DefaultValue(60)]
        public int AutoRefreshInterval {
            get { return autoRefreshInterval; }
            set { 
                if (value < 1) {
                    value = 1;
                }

                autoRefreshInterval = value;
            }
        }

        /// <summary>
        /// This and the next two properties pass straight through to child controls made in
        /// InitializeComponent.
        /// </summary>
        public bool ShowStatusStrip {
            get { return statusStrip1.Visible; }
            set { statusStrip1.Visible = value; }
        }

        public bool ShowAlphaBar {
            get { return alphaPanelUserControl1.Visible; }
            set { alphaPanelUserControl1.Visible = value; }
        }

        public BorderStyle ListViewBorderStyle {
            get { return listView.BorderStyle; }
            set { listView.BorderStyle = value; }
        }

        /// <summary>
        /// The interval default is set here rather than through the field initialiser. The load
        /// options must be set before the DataContext runs any query. They make each OrderHeader
        /// query fetch its service item detail and that detail's ServiceItem, so that
        /// RetrieveVirtualItem can read the display name without a query per row.
        /// </summary>
        public OrderListUserControl()
        {
            autoRefreshInterval = 60;
            lastId = Int32.MaxValue;

            InitializeComponent();

            DataLoadOptions options = new DataLoadOptions();
            options.LoadWith<OrderHeader>(o => o.OrderDetailServiceItem);
            options.LoadWith<OrderDetailServiceItem>(o => o.ServiceItem);
            DataContext.LoadOptions = options;
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public List<OrderHeader> Cache
        {
            // Reading Cache after cache was set to null gives a new empty list. Code that nulls
            // the field therefore sees an empty Cache, not a null one.
            get { return cache ?? (cache = new List<OrderHeader>()); }
            set { cache = value; }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int? CustomerId { get; set; }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int? ServiceItemId { get; set; }
        
        /// <summary>
        /// Virtual mode: the ListView asks for each visible row by index. An index beyond the cache
        /// gets an empty row because the list size can be ahead of the cache while a reload has cleared
        /// it.
        /// </summary>
        private void listView_RetrieveVirtualItem(object sender,
            RetrieveVirtualItemEventArgs e)
        {
            if (Cache == null) {
                return;
            }

            if (e.ItemIndex > Cache.Count - 1) {
                // The placeholder row has one empty string per column, so the list view can draw
                // all columns of a row that has not loaded yet.
                e.Item = new ListViewItem(new string[listView.Columns.Count]);
                return;
            }

            OrderHeader dataItem = Cache[e.ItemIndex];

            if (dataItem == null) {
                return;
            }

            ListViewItem item = new ListViewItem();
            item.Text = dataItem.DocumentNumber;
            item.SubItems.Add(dataItem.DocumentDate.Value.ToShortDateString());
            item.SubItems.Add(dataItem.CustomerName);
            // Shown empty when the order has no service item detail. Otherwise the name comes from
            // the ServiceItem that was loaded with the order.
            item.SubItems.Add(dataItem.OrderDetailServiceItem == null ? string.Empty : dataItem.OrderDetailServiceItem.ServiceItem.DisplayName);
            item.SubItems.Add(dataItem.StatusDescription);
            item.SubItems.Add(dataItem.DocumentTypeDescription);

            // The image indexes follow the order of keys in imageList1. Invoiced and Written rows
            // get 2, Open and EstimateSent rows get 1, and every other status gets 0.
            switch (dataItem.Status) {
                case OrderStatus.Invoiced:
                case OrderStatus.Written:
                    {
                        item.ImageIndex = 2;
                        break;
                    }
                case OrderStatus.Open:
                case OrderStatus.EstimateSent:
                    {
                        item.ImageIndex = 1;
                        break;
                    }
                default:
                    {
                        item.ImageIndex = 0;
                        break;
                    }
            }

            e.Item = item;
        }

        /// <summary>
        /// The query is rebuilt on every read, so it always reflects the current filters. Each
        /// Where only adds to the expression, and nothing runs against the database until Count or
        /// ToList is called on it.
        /// </summary>
        private IQueryable<OrderHeader> baseQuery
        {
            get
            {
                IQueryable<OrderHeader> query = DataContext.OrderHeaders
                    .Where(p => p.Site == CurrentSite);

                // While any find text is set, the letter filter is ignored. The text is split on
                // spaces and each term narrows the query further, so "smith 123" keeps only rows
                // that match both terms.
                if (!string.IsNullOrWhiteSpace(FindString)) {
                    string[] terms = FindString.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);

                    foreach (var searchTerm in terms) {
                        search(ref query, searchTerm);
                    }
                } else if (!string.IsNullOrWhiteSpace(filterLetter)) {
                    // The letter filter matches the start of the customer's last name.
                    query = query.Where(p => p.OrderDetailCustomer.Customer.LastName.StartsWith(filterLetter));
                }

                if (CustomerId != null) {
                    query = query.Where(p => p.OrderDetailCustomer.CustomerId == CustomerId.Value);
                }

                if (ServiceItemId.HasValue) {
                    query = query.Where(p => p.OrderDetailServiceItem.ServiceItemId == ServiceItemId.Value);
                }

                // Each view status maps to one or more stored statuses. For example, the Estimate
                // view shows EstimateSent and Written rows, and the Paid view shows Invoiced as
                // well as Paid rows. All adds no clause, and neither does any value not listed
                // here.
                switch (StatusFilter) {
                    case ViewOrderStatus.Closed:
                        {
                            query = query.Where(p => p.StatusId == (int)OrderStatus.Closed
                                || p.StatusId == (int)OrderStatus.Cancelled);
                            break;
                        }
                    case ViewOrderStatus.Estimate:
                        {
                            query = query.Where(p => p.StatusId == (int)OrderStatus.EstimateSent
                                || p.StatusId == (int)OrderStatus.Written);
                            break;
                        }
                    case ViewOrderStatus.WIP:
                        {
                            query = query.Where(p => p.StatusId == (int)OrderStatus.Open);
                            break;
                        }
                    case ViewOrderStatus.Invoiced:
                        {
                            query = query.Where(p => p.StatusId == (int)OrderStatus.Invoiced);
                            break;
                        }
                    case ViewOrderStatus.Open:
                        {
                            query = query.Where(p => p.StatusId == (int)OrderStatus.EstimateSent);
                            break;
                        }
                    case ViewOrderStatus.Converted:
                        {
                            query = query.Where(p => p.StatusId == (int)OrderStatus.EstimateConverted);
                            break;
                        }
                    case ViewOrderStatus.Cancelled:
                        {
                            query = query.Where(p => p.StatusId == (int)OrderStatus.EstimateCancelled);
                            break;
                        }
                    case ViewOrderStatus.Paid:
                        {
                            query = query.Where(p => p.StatusId == (int)OrderStatus.Invoiced
                                 || p.StatusId == (int)OrderStatus.Paid);
                            break;
                        }
                    case ViewOrderStatus.Void:
                        {
                            query = query.Where(p => p.StatusId == (int)OrderStatus.Void);
                            break;
                        }
                    case ViewOrderStatus.Written:
                        {
                            query = query.Where(p => p.StatusId == (int)OrderStatus.Posted);
                            break;
                        }
                    case ViewOrderStatus.NoSale:
                        {
                            query = query.Where(p => p.StatusId == (int)OrderStatus.NoSale);
                            break;
                        }
                    case ViewOrderStatus.WrittenAndInvoiced:
                        {
                            query = query.Where(p => p.StatusId == (int)OrderStatus.Written
                                || p.StatusId == (int)OrderStatus.Invoiced);
                            break;
                        }
                    case ViewOrderStatus.All:
                        {
                            break;
                        }
                }

                // The same pattern applies to document type: each view value maps to one stored
                // type, and All adds no clause.
                switch (DocumentTypeFilter) {
                    case ViewDcoumentType.Estimate:
                        {
                            query = query.Where(p => p.DocumentTypeId == (int)OrderDocumentType.Estimate);
                            break;
                        }
                    case ViewDcoumentType.Receipt:
                        {
                            query = query.Where(p => p.DocumentTypeId == (int)OrderDocumentType.Receipt);
                            break;
                        }
                    case ViewDcoumentType.Order:
                        {
                            query = query.Where(p => p.DocumentTypeId == (int)OrderDocumentType.Order);
                            break;
                        }
                    case ViewDcoumentType.Invoice:
                        {
                            query = query.Where(p => p.DocumentTypeId == (int)OrderDocumentType.Invoice);
                            break;
                        }
                    case ViewDcoumentType.All:
                        {
                            break;
                        }
                }

                return query;               
            }
        }
               
        /// <summary>
        /// Adds one AND clause per term. Within that clause the term can appear in the first name,
        /// last name, purchase order number or plate, or be equal to the whole document number. The
        /// query is passed by ref so the caller's variable receives the narrowed query.
        /// </summary>
        void search(ref IQueryable<OrderHeader> query, string searchTerm)
        {
            query = query.Where(p =>
                p.OrderDetailCustomer.Customer.FirstName.Contains(searchTerm) ||
                p.OrderDetailCustomer.Customer.LastName.Contains(searchTerm) ||
                p.PurchaseOrderNumber.Contains(searchTerm) ||
                p.ServiceItemPlate.Contains(searchTerm) ||
                p.DocumentNumber.ToString() == searchTerm);
        }

        public override void LoadCache()
        {

            // Resetting lastId makes paging start again from the highest Id.
            lastId = Int32.MaxValue;

            // The count is taken once per load and used only for the progress percentage and the
            // status label.
            TotalRows = baseQuery.Count();

            listView.SetSortIcon(idColumnHeader.Index, SortOrder.Ascending);
            toolStripStatusLabel1.Text = Properties.Resources.LoadingText;

            base.LoadCache();
        }

        /// <summary>
        /// The loop cancels the worker and pumps messages until it stops. A plain blocking wait
        /// would hang, because OnDoWork may be waiting on Invoke for the UI thread.
        /// </summary>
        public override void RefreshCache(bool clear)
        {
            while (LoadCacheBackgroundWorker.IsBusy) {
                LoadCacheBackgroundWorker.CancelAsync();
                Application.DoEvents();
            }

            cache = null;
            // With clear false, the list keeps its old size while Cache refills. Rows beyond the
            // new Cache then show blank until they load, and this is the path auto refresh uses.
            if (clear) {
                listView.VirtualListSize = 0;
            }

            base.RefreshCache(clear);
        }

        /// <summary>
        /// Runs on the worker thread and loads one page per call. The page holds the 64 highest Ids
        /// below lastId. With Ids 1 to 150, the pages are 150–87, then 86–23, then 22–1, and the
        /// fourth call finds nothing and sets a false result.
        /// </summary>
        protected override void OnDoWork(DoWorkEventArgs e)
        {
            List<OrderHeader> list = this.baseQuery
                .Where(p => p.Id < lastId)
                .OrderByDescending(p => p.Id)
                .Take(64)
                .ToList();

	        if (list.Count == 0) {
	            e.Result = false;
	            return;
	        }

	        // The page is not empty at this point, so the smallest Id always exists and becomes
	        // the bound for the next page.
	        lastId = list.OrderBy(p => p.Id).Take(1).FirstOrDefault().Id;

	        // The list is appended on the UI thread, where RetrieveVirtualItem reads it. Invoke
	        // waits until the append is done, so Cache.Count below already includes this page.
	        Invoke((MethodInvoker)delegate { Cache.AddRange(list); });

	        e.Result = true;

            // When the count is zero or less, the method stops after setting a true result, and it
            // neither reports progress nor calls the base method.
            if (TotalRows <= 0) {
                return;
            }

            // TotalRows is counted once in LoadCache, so this percentage is capped at 100 in case
            // rows were added after the count. For example, 128 cached of 1,000 total reports 12.
            int progress = Math.Min(100, (int)((double)Cache.Count / TotalRows * 100f));

            LoadCacheBackgroundWorker.ReportProgress(progress);

            base.OnDoWork(e);
        }

        protected override void OnProgressChanged(ProgressChangedEventArgs e)
        {
	        // The progress bar may already be disposed if the control closed while loading, so the
	        // update is skipped in that case.
	        if (toolStripProgressBar1 == null || toolStripProgressBar1.IsDisposed) {
	            return;
	        }

            toolStripProgressBar1.Value = e.ProgressPercentage;
            // Shows the loading text with the cached and total counts, using N0 thousands
            // grouping, for example "1,024/5,000" in a culture that uses commas.
            toolStripStatusLabel1.Text = string.Format("{0} {1:N0}/{2:N0}", Properties.Resources.LoadingText, Cache.Count, TotalRows);

            base.OnProgressChanged(e);
        }

        protected override void OnRunWorkerCompleted(RunWorkerCompletedEventArgs e)
        {
            // The list grows to match Cache without repainting the rows already shown.
            listView.SetVirtualListSizeWithoutRefresh(Cache.Count);

            // A false result means the last page was empty and loading is complete. The progress
            // bar is hidden, the final count is shown and the next auto refresh is scheduled from
            // now. A true result is passed on to the base handler.
            if (!(bool)e.Result) {
                toolStripProgressBar1.Visible = false;
                updateCount();
		        nextRefresh = DateTime.Now.AddSeconds(AutoRefreshInterval);
                return;
            }

            base.OnRunWorkerCompleted(e);
        }

        protected override void OnCacheCountChanged()
        {
            updateCount();

            base.OnCacheCountChanged();
        }

        /// <summary>
        /// Builds a line such as "status: 'All', type: 'Order' and find: 'smith'", trimming the
        /// trailing space, and shows it in the status label after the item count. As in baseQuery,
        /// find text takes precedence over the letter.
        /// </summary>
        private void updateCount()
        {
            string viewText = string.Format("status: '{0}', type: '{1}' ", StatusFilter.ToString(), DocumentTypeFilter.ToString());

            if (!string.IsNullOrWhiteSpace(FindString)) {
                viewText += string.Format("and find: '{0}' ", FindString);
            } else if (!string.IsNullOrWhiteSpace(filterLetter)) {
                viewText += string.Format("and letter: '{0}' ", filterLetter);
            }
            viewText = viewText.Trim();
            toolStripStatusLabel1.Text = string.Format("{0}: {1:N0} ({2} {3})",
                Properties.Resources.ItemsText, this.Cache.Count, Properties.Resources.FilteredText, viewText);
        }

        private void listView_ColumnClick(object sender, ColumnClickEventArgs e)
        {
            // Clicking the current sort column reverses its order, and clicking a different column
            // starts ascending on that column.
            if (e.Column == sortColumnIndex) {
                sortOrder = sortOrder == SortOrder.Ascending ? SortOrder.Descending : SortOrder.Ascending;
            } else {
                sortOrder = SortOrder.Ascending;
                sortColumnIndex = e.Column;
            }

            listView.SetSortIcon(sortColumnIndex, sortOrder);

            // Sorting works only on rows already in Cache. Each branch replaces Cache with a new
            // sorted list, and Refresh then makes the list view ask for every row again.
            if (sortColumnIndex == idColumnHeader.Index) {
                Cache = sortOrder == SortOrder.Ascending ?
                    Cache.OrderBy(p => p.DocumentNumber).ToList() :
                    Cache.OrderByDescending(p => p.DocumentNumber).ToList();
            }

            if (sortColumnIndex == dateColumnHeader.Index) {
                Cache = sortOrder == SortOrder.Ascending ?
                    Cache.OrderBy(p => p.DocumentDate).ToList() :
                    Cache.OrderByDescending(p => p.DocumentDate).ToList();
            }

            if (sortColumnIndex == customerColumnHeader.Index) {
                Cache = sortOrder == SortOrder.Ascending ?
                    Cache.OrderBy(p => p.CustomerName).ToList() :
                    Cache.OrderByDescending(p => p.CustomerName).ToList();
            }

            if (sortColumnIndex == serviceItemColumnHeader.Index) {
                Cache = sortOrder == SortOrder.Ascending ?
                    Cache.OrderBy(p => p.ServiceItemPlate).ToList() :
                    Cache.OrderByDescending(p => p.ServiceItemPlate).ToList();
            }

            if (sortColumnIndex == statusColumnHeader.Index) {
                Cache = sortOrder == SortOrder.Ascending ?
                    Cache.OrderBy(p => p.StatusDescription).ToList() :
                    Cache.OrderByDescending(p => p.StatusDescription).ToList();
            }

            if (sortColumnIndex == documentTypeColumnHeader.Index) {
                Cache = sortOrder == SortOrder.Ascending ?
                    Cache.OrderBy(p => p.DocumentType).ToList() :
                    Cache.OrderByDescending(p => p.DocumentType).ToList();
            }

            listView.Refresh();
        }

        /// <summary>
        /// In the designer, or before the control has a parent, nothing runs, so no database work
        /// happens at design time.
        /// </summary>
        private void OrderListUserControl_Load(object sender, EventArgs e)
        {
            if (IsDesignMode) {
                return;
            }

            if (Parent == null) {
                return;
            }

            // Inside a tab page, the status strip has no sizing grip and uses the window
            // background, and the letter bar is hidden.
            if (Parent.GetType().Equals(typeof(TabPage))) {
                statusStrip1.SizingGrip = false;
                statusStrip1.BackColor = SystemColors.Window;
                alphaPanelUserControl1.Visible = false;
            }

            if (AutoRefresh) {
		        nextRefresh = DateTime.Now.AddSeconds(AutoRefreshInterval);
                autoRefreshTimer.Start();
            }

            // Menu captions come from the current site's document names, so the labels match what
            // that site calls each document type.
            estimatesToolStripMenuItem.Text = CurrentSite.EstimateText;
            ordersToolStripMenuItem.Text = CurrentSite.OrderText;
            invoicesToolStripMenuItem.Text = CurrentSite.InvoiceText;
            receiptsToolStripMenuItem.Text = CurrentSite.CreditText;

            estimateToolStripMenuItem.Text = CurrentSite.EstimateText;
            newOrderToolStripMenuItem.Text = CurrentSite.OrderText;

            serviceItemColumnHeader.Text = EditionWrapper.GetValue(ValueKind.ServiceItem);
        }

        /// <summary>
        /// Any running load is cancelled and waited out with message pumping, as in RefreshCache,
        /// before the letter filter changes.
        /// </summary>
        private void alphaPanelUserControl1_LetterClick(object sender, LetterClickEventArgs e)
        {
            if (LoadCacheBackgroundWorker.IsBusy) {
                CancelLoadCache();
            }

            while (LoadCacheBackgroundWorker.IsBusy) {
                Application.DoEvents();
            }
            
            // The "All" letter, in any case, clears the letter filter.
            if (e.Value.Equals("All", StringComparison.OrdinalIgnoreCase)) {
                filterLetter = string.Empty;
            } else {
                filterLetter = e.Value;
            }

            // The list is cleared to zero before the reload, so no rows from the old filter stay
            // visible.
            cache = null;
            listView.VirtualListSize = 0;
            LoadCache();
        }

        private void editToolStripMenuItem_Click(object sender, EventArgs e)
        {
            showOrders();
        }

        /// <summary>
        /// With nothing selected, the user is asked for a document number, which is looked up only
        /// among loaded rows and compared without case. With a selection, one form opens for each
        /// selected row.
        /// </summary>
        private void showOrders()
        {
            Cursor = Cursors.WaitCursor;

            if (listView.SelectedIndices.Count == 0) {

                GoToForm f = new GoToForm();
                f.Text = Properties.Resources.OpenButtonText;
                if (f.ShowDialog() == DialogResult.OK) {
                    if (!string.IsNullOrWhiteSpace(f.Number)) {
                        int index = -1;
                        for (int i = 0; i < Cache.Count; i++) {
                            if (Cache[i].DocumentNumber.Equals(f.Number, StringComparison.OrdinalIgnoreCase)) {
                                index = i;
                                break;
                            }
                        }

                        if (index == -1) {
                            MessageBox.Show(string.Format("Cannot find Item#: {0}", f.Id),
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        } else {
                            showOrder(index);
                        }
                    }
                }

            } else {
                foreach (int index in listView.SelectedIndices) {
                    showOrder(index);
                }
            }

            Cursor = Cursors.Default;
        }

        private void showOrder(int index)
        {
            // The order object is captured by the handlers below, which find its row again by
            // reference each time.
            OrderHeader order = Cache[index];
            if (order == null) {
                return;
            }

            OrderForm f = new OrderForm();
            f.Id = order.Id;
            f.Show();

            // The handler looks up the order's current position, so a re-sort or reload while the
            // form is open does not change which row a save replaces.
            f.SaveChanges += (sender, e) => {
                int current = Cache.IndexOf(order);
                // The entity's values are overwritten from the database, then the row is read
                // again by Id and redrawn alone.
                DataContext.Refresh(RefreshMode.OverwriteCurrentValues, order);
                if (current == -1) {
                    return;
                }
                Cache[current] = DataContext.OrderHeaders.FirstOrDefault(p => p.Id == f.Id);
                listView.RedrawItems(current, current, false);
            };

            // A delete removes the row where the order is at the time of the delete.
            f.Deleted += (sender, e) => {
                int current = Cache.IndexOf(order);
                if (current == -1) {
                    return;
                }

                Cache.RemoveAt(current);
                listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
            };
        }

        private void listView_DoubleClick(object sender, EventArgs e)
        {
            showOrders();
        }

        /// <summary>
        /// Without the create-order permission the method returns without a message. The form is
        /// shown non-modally, so handlers attached after Show still receive its later events.
        /// </summary>
        public override void Add()
        {
	        if (!Core.AuthenticatedUser.Role.OrdersCanCreateOrder) {
		        return;
	        }

            OrderForm f = new OrderForm();
            f.CustomerId = CustomerId;
            f.ServiceItemId = ServiceItemId;
	        f.Add();
	        f.Show();

            // index is looked up on each event and is -1 until the first save, so the first save
            // appends the new document and later saves of the same form update its row wherever it is.
            int index = -1;

            f.SaveChanges += (sender, e) => {
                OrderHeader order = DataContext.OrderHeaders.FirstOrDefault(p => p.Id == f.Id);
                if (order == null) {
                    return;
                }

                // IndexOf compares references. The DataContext returns the same instance for the
                // same key, so an order already loaded is found and updated, and a new one is
                // appended once.
                index = Cache.IndexOf(order);
                if (index == -1) {
                    Cache.Add(order);
                    // Adding a row changes the count, so the list size and the status text are
                    // updated together.
                    OnCacheCountChanged();
                    listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
                    updateCount();
                } else {
                    DataContext.Refresh(RefreshMode.OverwriteCurrentValues, order);
                    Cache[index] = DataContext.OrderHeaders.FirstOrDefault(p => p.Id == f.Id); ;
                    listView.RedrawItems(index, index, false);
                }
            };

            f.Deleted += (sender, e) => {
                // The deleted row is found by Id, skipping null entries, because by this point the
                // entity may no longer be retrievable.
                index = Cache.FindIndex(p => p != null && p.Id == f.Id);
                if (index == -1) {
                    return;
                }

                Cache.RemoveAt(index);
                listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
            };

	        base.Add();
        }

        /// <summary>
        /// Works like Add, except that it checks the create-estimate permission and opens the form
        /// in estimate mode.
        /// </summary>
        public void AddEstimate()
        {
	        if (!Core.AuthenticatedUser.Role.OrdersCanCreateEstimate) {
		        return;
	        }

            OrderForm f = new OrderForm();
            f.CustomerId = CustomerId;
            f.ServiceItemId = ServiceItemId;
	        f.AddEstimate();
	        f.Show();

	        // Plays the same role as index in Add: it is -1 until the first save and is looked up
	        // again on each event.
	        int index = -1;

            f.SaveChanges += (sender, e) => {
                OrderHeader order = DataContext.OrderHeaders.FirstOrDefault(p => p.Id == f.Id);
                if (order == null) {
                    return;
                }

                index = Cache.IndexOf(order);
                if (index == -1) {
                    Cache.Add(order);
                    OnCacheCountChanged();
                    listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
                    updateCount();
                } else {
                    DataContext.Refresh(RefreshMode.OverwriteCurrentValues, order);
                    Cache[index] = DataContext.OrderHeaders.FirstOrDefault(p => p.Id == f.Id); ;
                    listView.RedrawItems(index, index, false);
                }
            };

            f.Deleted += (sender, e) => {
                index = Cache.FindIndex(p => p != null && p.Id == f.Id);
                if (index == -1) {
                    return;
                }

                Cache.RemoveAt(index);
                listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
            };

	        base.Add();
        }
                
        public override void Edit()
        {
	        showOrders();
            base.Edit();
        }

        /// <summary>
        /// Each index up to the Cache count is toggled. Focus then moves to the list so the
        /// keyboard acts on the new selection.
        /// </summary>
        public override void InvertSelection()
        {
            for (int index = 0; index < Cache.Count; index++) {
                if (listView.SelectedIndices.Contains(index)) {
                    listView.SelectedIndices.Remove(index);
                } else {
                    listView.SelectedIndices.Add(index);
                }
            }

            ActiveControl = listView;
        }

        public override void ClearSelection()
        {
            listView.SelectedIndices.Clear();
        }

        /// <summary>
        /// Only indexes that are not already selected are added.
        /// </summary>
        public override void SelectAll()
        {
            for (int index = 0; index < Cache.Count; index++) {
                if (!listView.SelectedIndices.Contains(index)) {
                    listView.SelectedIndices.Add(index);
                }
            }

            ActiveControl = listView;
        }

        /// <summary>
        /// Searches only loaded rows, by document number and without case. If nothing matches, the
        /// selection is left as it is.
        /// </summary>
        public void GoTo(string id)
        {
            int index = -1;
                        
            for (int i = 0; i < Cache.Count; i++) {
                if (Cache[i].DocumentNumber.Equals(id, StringComparison.OrdinalIgnoreCase)) {
                    index = i;
                    break;
                }
            }

            if (index == -1) {
                return;
            }

            // The row is scrolled into view first and then becomes the only selected row.
            listView.EnsureVisible(index);
            listView.SelectedIndices.Clear();
            listView.SelectedIndices.Add(index);
            listView.Focus();
            ActiveControl = listView;
        }

        private void listView_KeyDown(object sender, KeyEventArgs e)
        {
            // Enter opens the selected orders. Suppressing the key press stops it from being
            // passed on to the list view.
            if (e.KeyCode.Equals(Keys.Return)) {
                Edit();
                e.SuppressKeyPress = true;
            }
        }

        public void Void()
	    {
		    voidItems();
	    }

        /// <summary>
        /// Only In Progress (Open) orders can be voided. If none are selected the user is told and
        /// nothing happens. If other orders are mixed in, they are skipped after a warning.
        /// Cancelling the reason dialog stops before any change, and the finally block restores the
        /// cursor on every exit path.
        /// </summary>
        private void voidItems()
        {
            try {

                if (listView.SelectedIndices.Count == 0) {
                    MessageBox.Show(Properties.Resources.InvalidSelectionText, Application.ProductName,
                        MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return;
                }

                bool hasInProgressItems = false;
                bool hasOtherItems = false;

                foreach (int index in listView.SelectedIndices) {
                    OrderStatus status = Cache[index].Status;
                    if (status == OrderStatus.Open) {
                        hasInProgressItems = true;
                    } else {
                        hasOtherItems = true;
                    }
                }

                if (!hasInProgressItems) {
                    MessageBox.Show("There are no In Progress orders selected.  Select one or more In Progress orders then click the Void button again.",
                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return;
                }

                if (hasOtherItems) {
                    MessageBox.Show("Non In Progress orders are in the current selection and will be ignored.",
                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                }

                VoidReasonForm f = new VoidReasonForm();
                if (f.ShowDialog(this) == DialogResult.Cancel) {
                    return;
                }

                Cursor = Cursors.WaitCursor;

                foreach (int index in listView.SelectedIndices) {
                    voidItem(index, f.Reason);
                }
            } finally {
                Cursor = Cursors.Default;
            }
        }

        private void voidItem(int index, string reason)
        {
            OrderHeader order = Cache[index];
            if (order == null) {
                return;
            }

            // The order is reloaded before the status check, so the Open test uses the stored
            // status rather than the value loaded earlier.
            DataContext.Refresh(RefreshMode.OverwriteCurrentValues, order);
            Cache[index] = DataContext.OrderHeaders.FirstOrDefault(p => p.Id == order.Id);
            listView.RedrawItems(index, index, false);

            if (order.Status == OrderStatus.Open) {
                order.Status = OrderStatus.Void;
                order.VoidReason = reason;
                // Each order is submitted on its own, so orders before a failing one stay voided.
                DataContext.SubmitChanges();
                listView.RedrawItems(index, index, false);
            }
        }

        public void Duplicate()
	    {
		    duplicateItems();
	    }

        /// <summary>
        /// DoEvents lets the wait cursor appear before the forms open.
        /// </summary>
        private void duplicateItems()
        {
            try {

                if (listView.SelectedIndices.Count == 0) {
                    MessageBox.Show(Properties.Resources.InvalidSelectionText, Application.ProductName,
                        MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return;
                }

                Cursor = Cursors.WaitCursor;
                Application.DoEvents();

                foreach (int index in listView.SelectedIndices) {
                    duplicateItem(index);
                }
            } finally {
                Cursor = Cursors.Default;
            }
        }

        private void duplicateItem(int index)
        {
            OrderHeader dataItem = Cache[index];
            if (dataItem == null) {
                return;
            }

            // Only estimates and orders are duplicated, and other selected rows are skipped
            // without a message.
            if (dataItem.DocumentType != OrderDocumentType.Estimate && dataItem.DocumentType != OrderDocumentType.Order) {
                return;
            }

            OrderForm f = new OrderForm();
            f.Duplicate(dataItem.Id);
            f.Show();

            f.SaveChanges += (sender, e) => {
                OrderHeader order = DataContext.OrderHeaders.FirstOrDefault(p => p.Id == f.Id);
                if (order == null) {
                    return;
                }

                // The duplicate is added on its first save only. Later saves find the same
                // instance already in Cache.
                if (!Cache.Contains(order)) {
                    Cache.Add(order);
                    listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
                    updateCount();
                }
            };
        }

        private void openOrderToolStripMenuItem_Click(object sender, EventArgs e)
        {
            showOrders();
        }

	    public void Credit()
	    {
		    creditOrders();
	    }

        private void creditOrders()
        {
            try {

                if (listView.SelectedIndices.Count == 0) {
                    MessageBox.Show(Properties.Resources.InvalidSelectionText, Application.ProductName,
                        MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return;
                }

                // DoEvents lets the wait cursor appear before the credit forms are built.
                Cursor = Cursors.WaitCursor;
                Application.DoEvents();

                foreach (int index in listView.SelectedIndices) {
                    creditOrder(index);
                }
            } finally {
                Cursor = Cursors.Default;
            }
        }

        private void creditOrder(int index)
        {
            OrderHeader dataItem = Cache[index];
            if (dataItem == null) {
                return;
            }

            OrderForm f = new OrderForm();
            f.Credit(dataItem.Id);
            // no credit is made when the user declines or the invoice was credited before
            if (f.Id == 0) {
                // The form was never shown, so it is disposed here and no handler is attached.
                f.Dispose();
                return;
            }
            f.Show();

            f.SaveChanges += (sender, e) => {
                OrderHeader order = DataContext.OrderHeaders.FirstOrDefault(p => p.Id == f.Id);
                if (order == null) {
                    return;
                }

                // As with duplicates, the new credit is appended once, on its first save.
                if (!Cache.Contains(order)) {
                    Cache.Add(order);
                    listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
                    updateCount();
                }
            };
        }

        private void newOrderToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Add();
        }

        private void refreshToolStripMenuItem_Click(object sender, EventArgs e)
        {
	        RefreshCache(true);
        }

        private void estimateToolStripMenuItem_Click(object sender, EventArgs e)
        {
            AddEstimate();
        }

        /// <summary>
        /// The timer ticks every 1000 ms but reloads only when nextRefresh has passed. It
        /// reschedules before reloading, and it skips the reload if a load is still running.
        /// </summary>
        private void autoRefreshTimer_Tick(object sender, EventArgs e)
        {
	        if (!AutoRefresh) {
		        return;
	        }

	        if (nextRefresh < DateTime.Now) {
		        nextRefresh = DateTime.Now.AddSeconds(AutoRefreshInterval);
		        if (!LoadCacheBackgroundWorker.IsBusy) {
			        RefreshCache(false);
		        }
	        }
        }

        /// <summary>
        /// Each View menu item sets the document type and reloads with a cleared list.
        /// </summary>
        private void allToolStripMenuItem_Click(object sender, EventArgs e)
        {
            DocumentTypeFilter = ViewDcoumentType.All;
            RefreshCache(true);
        }

        private void estimatesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            DocumentTypeFilter = ViewDcoumentType.Estimate;
            RefreshCache(true);
        }

        private void ordersToolStripMenuItem_Click(object sender, EventArgs e)
        {
            DocumentTypeFilter = ViewDcoumentType.Order;
            RefreshCache(true);
        }

        private void invoicesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            DocumentTypeFilter = ViewDcoumentType.Invoice;
            RefreshCache(true);
        }

        private void receiptsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            DocumentTypeFilter = ViewDcoumentType.Receipt;
            RefreshCache(true);
        }

        private void contextMenuStrip1_Opening(object sender, CancelEventArgs e)
        {
            // The check marks show the current document-type filter, and the New items follow the
            // user's role permissions.
            allToolStripMenuItem.Checked = DocumentTypeFilter == ViewDcoumentType.All;
            estimatesToolStripMenuItem.Checked = DocumentTypeFilter == ViewDcoumentType.Estimate;
            ordersToolStripMenuItem.Checked = DocumentTypeFilter == ViewDcoumentType.Order;
            invoicesToolStripMenuItem.Checked = DocumentTypeFilter == ViewDcoumentType.Invoice;
            receiptsToolStripMenuItem.Checked = DocumentTypeFilter == ViewDcoumentType.Receipt;

            newOrderToolStripMenuItem.Enabled = Core.AuthenticatedUser.Role.OrdersCanCreateOrder;
            estimateToolStripMenuItem.Enabled = Core.AuthenticatedUser.Role.OrdersCanCreateEstimate;

            showPrintSubMenu();
        }

        /// <summary>
        /// The technician copy is enabled only if every selected, non-null row is an Order. With
        /// nothing selected both copies stay enabled, and the customer copy is always enabled.
        /// </summary>
        private void showPrintSubMenu()
        {
            bool technicianCopyEnabled = true;
            bool customerCopyEnabled = true;

            foreach (int index in listView.SelectedIndices) {
                OrderHeader order = Cache[index];
                if (order == null) {
                    continue;
                }

                if (order.DocumentType != OrderDocumentType.Order) {
                    technicianCopyEnabled = false;
                }
            }

            printTechnicianCopyToolStripMenuItem.Text = Properties.Resources.TechnicianCopyText;
            printCustomerCopyToolStripMenuItem.Text = Properties.Resources.CustomerCopyText;
            printTechnicianCopyToolStripMenuItem.Enabled = technicianCopyEnabled;
            printCustomerCopyToolStripMenuItem.Enabled = customerCopyEnabled;

            previewTechnicianCopyToolStripMenuItem.Text = Properties.Resources.TechnicianCopyText;
            previewCustomerCopyToolStripMenuItem.Text = Properties.Resources.CustomerCopyText;
            previewTechnicianCopyToolStripMenuItem.Enabled = technicianCopyEnabled;
            previewCustomerCopyToolStripMenuItem.Enabled = customerCopyEnabled;
        }

        [DllImport("user32.dll")]
        private static extern int GetWindowLong(IntPtr hWnd, int nIndex);

        public ScrollBars VisibleScrollbars {
            get {
                bool hasVScroll = false;
                bool hasHScroll = false;

                // Scroll bars are found from the window style of the list view.
                if (listView.IsHandleCreated) {
                    // -16 is GWL_STYLE. The bits 0x00200000 and 0x00100000 are WS_VSCROLL and
                    // WS_HSCROLL. Before the handle exists, the property reports None.
                    int style = GetWindowLong(listView.Handle, -16);
                    hasVScroll = (style & 0x00200000) != 0;
                    hasHScroll = (style & 0x00100000) != 0;
                }

                if (hasVScroll && hasHScroll) {
                    return ScrollBars.Both;
                }

                if (hasVScroll) {
                    return ScrollBars.Vertical;
                }

                if (hasHScroll) {
                    return ScrollBars.Horizontal;
                }

                return ScrollBars.None;
            }
        }

        public bool HorizontalScrollbarVisible {
            get {
                ScrollBars bars = VisibleScrollbars;
                if (bars == ScrollBars.Both || bars == ScrollBars.Horizontal) {
                    return true;
                }
                return false;
            }
        }

        /// <summary>
        /// Returns the system height of a horizontal scroll bar when one is showing, and 0
        /// otherwise.
        /// </summary>
        public int HorizontalScrollbarHeight {
            get {
                if (HorizontalScrollbarVisible) {
                    return SystemInformation.HorizontalScrollBarHeight;
                }

                return 0;
            }
        }

        /// <summary>
        /// Each selected, non-null row is printed or previewed through its own OrderUserControl,
        /// created with that order's Id. The hourglass object is held for the whole loop and
        /// disposed afterwards, and DoEvents processes pending messages between documents.
        /// </summary>
        public void PrintPreview(PrintPreviewAction action, PrintPreviewTarget target)
        {
            using (Hourglass hourglass = new Hourglass())
            {
                foreach (int index in listView.SelectedIndices) {
                    OrderHeader order = Cache[index];
                    if (order == null) {
                        continue;
                    }

                    new OrderUserControl() { Id = order.Id }.PrintPreview(action, target);

                    Application.DoEvents();
                }
            }
        }       

        private void printCustomerCopyToolStripMenuItem_Click(object sender, EventArgs e)
        {
            PrintPreview(PrintPreviewAction.Print, PrintPreviewTarget.Customer);
        }

        private void printTechnicianCopyToolStripMenuItem_Click(object sender, EventArgs e)
        {
            PrintPreview(PrintPreviewAction.Print, PrintPreviewTarget.Technician);
        }        

        private void previewCustomerCopyToolStripMenuItem_Click(object sender, EventArgs e)
        {
            PrintPreview(PrintPreviewAction.Preview, PrintPreviewTarget.Customer);
        }

        private void previewTechnicianCopyToolStripMenuItem_Click(object sender, EventArgs e)
        {
            PrintPreview(PrintPreviewAction.Preview, PrintPreviewTarget.Technician);
        }

        /// <summary>
        /// Components created with this container (the context menu, image list and auto-refresh
        /// timer) are disposed through it in Dispose, which also stops the timer.
        /// </summary>
        private IContainer components;
        private StatusStrip statusStrip1;
        private ToolStripStatusLabel toolStripStatusLabel1;
        private ToolStripProgressBar toolStripProgressBar1;
        private ListView listView;
        private ColumnHeader idColumnHeader;
        private AlphaPanelUserControl alphaPanelUserControl1;
        private ColumnHeader dateColumnHeader;
        private ColumnHeader customerColumnHeader;
        private ColumnHeader serviceItemColumnHeader;
        private ColumnHeader statusColumnHeader;
        private ImageList imageList1;
        private ContextMenuStrip contextMenuStrip1;
        private ToolStripMenuItem openOrderToolStripMenuItem;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripSeparator toolStripSeparator2;
        private ToolStripMenuItem refreshToolStripMenuItem;
        private ColumnHeader documentTypeColumnHeader;
        private ToolStripMenuItem newToolStripMenuItem;
        private ToolStripMenuItem newOrderToolStripMenuItem;
        private ToolStripMenuItem estimateToolStripMenuItem;
        private System.Windows.Forms.Timer autoRefreshTimer;
        private ToolStripMenuItem viewToolStripMenuItem;
        private ToolStripMenuItem allToolStripMenuItem;
        private ToolStripSeparator toolStripSeparator3;
        private ToolStripMenuItem estimatesToolStripMenuItem;
        private ToolStripMenuItem ordersToolStripMenuItem;
        private ToolStripMenuItem invoicesToolStripMenuItem;
        private ToolStripMenuItem receiptsToolStripMenuItem;
        private ToolStripSeparator toolStripSeparator4;
        private ToolStripMenuItem printToolStripMenuItem;
        private ToolStripMenuItem printTechnicianCopyToolStripMenuItem;
        private ToolStripMenuItem printCustomerCopyToolStripMenuItem;
        private ToolStripMenuItem previewToolStripMenuItem;
        private ToolStripMenuItem previewCustomerCopyToolStripMenuItem;
        private ToolStripMenuItem previewTechnicianCopyToolStripMenuItem;
        private ToolStripSeparator toolStripSeparator5;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The column order set here fixes the subitem order that RetrieveVirtualItem fills:
        /// number, date, customer, service item, status and type. The image list keys are set in
        /// index order 0 to 2 to match the status icons. VirtualMode depends on the
        /// RetrieveVirtualItem handler attached here.
        /// </summary>
        private void InitializeComponent()
        {
            components = new Container();
            ComponentResourceManager resources = new ComponentResourceManager(typeof(OrderListUserControl));
            statusStrip1 = new StatusStrip();
            toolStripStatusLabel1 = new ToolStripStatusLabel();
            toolStripProgressBar1 = new ToolStripProgressBar();
            listView = new ListView();
            idColumnHeader = new ColumnHeader();
            dateColumnHeader = new ColumnHeader();
            customerColumnHeader = new ColumnHeader();
            serviceItemColumnHeader = new ColumnHeader();
            statusColumnHeader = new ColumnHeader();
            documentTypeColumnHeader = new ColumnHeader();
            contextMenuStrip1 = new ContextMenuStrip(components);
            newToolStripMenuItem = new ToolStripMenuItem();
            estimateToolStripMenuItem = new ToolStripMenuItem();
            newOrderToolStripMenuItem = new ToolStripMenuItem();
            toolStripSeparator1 = new ToolStripSeparator();
            openOrderToolStripMenuItem = new ToolStripMenuItem();
            printToolStripMenuItem = new ToolStripMenuItem();
            printCustomerCopyToolStripMenuItem = new ToolStripMenuItem();
            printTechnicianCopyToolStripMenuItem = new ToolStripMenuItem();
            previewToolStripMenuItem = new ToolStripMenuItem();
            previewCustomerCopyToolStripMenuItem = new ToolStripMenuItem();
            previewTechnicianCopyToolStripMenuItem = new ToolStripMenuItem();
            toolStripSeparator2 = new ToolStripSeparator();
            refreshToolStripMenuItem = new ToolStripMenuItem();
            toolStripSeparator4 = new ToolStripSeparator();
            viewToolStripMenuItem = new ToolStripMenuItem();
            allToolStripMenuItem = new ToolStripMenuItem();
            toolStripSeparator3 = new ToolStripSeparator();
            estimatesToolStripMenuItem = new ToolStripMenuItem();
            ordersToolStripMenuItem = new ToolStripMenuItem();
            invoicesToolStripMenuItem = new ToolStripMenuItem();
            receiptsToolStripMenuItem = new ToolStripMenuItem();
            imageList1 = new ImageList(components);
            alphaPanelUserControl1 = new AlphaPanelUserControl();
            autoRefreshTimer = new System.Windows.Forms.Timer(components);
            toolStripSeparator5 = new ToolStripSeparator();
            statusStrip1.SuspendLayout();
            contextMenuStrip1.SuspendLayout();
            SuspendLayout();

            statusStrip1.Items.AddRange(new ToolStripItem[] { toolStripStatusLabel1, toolStripProgressBar1 });
            statusStrip1.Location = new Point(0, 532);
            statusStrip1.Name = "statusStrip1";
            statusStrip1.Size = new Size(915, 22);
            statusStrip1.TabIndex = 3;
            statusStrip1.Text = "statusStrip1";

            toolStripStatusLabel1.Name = "toolStripStatusLabel1";
            toolStripStatusLabel1.Size = new Size(798, 17);
            toolStripStatusLabel1.Spring = true;
            toolStripStatusLabel1.Text = "Ready";
            toolStripStatusLabel1.TextAlign = ContentAlignment.MiddleLeft;

            toolStripProgressBar1.Name = "toolStripProgressBar1";
            toolStripProgressBar1.Size = new Size(100, 16);

            listView.AllowColumnReorder = true;
            listView.Columns.AddRange(new ColumnHeader[] { idColumnHeader, dateColumnHeader, customerColumnHeader, serviceItemColumnHeader, statusColumnHeader, documentTypeColumnHeader });
            listView.ContextMenuStrip = contextMenuStrip1;
            listView.Dock = DockStyle.Fill;
            listView.FullRowSelect = true;
            listView.HideSelection = false;
            listView.Location = new Point(0, 0);
            listView.Name = "listView";
            listView.Size = new Size(882, 532);
            listView.SmallImageList = imageList1;
            listView.TabIndex = 2;
            listView.UseCompatibleStateImageBehavior = false;
            listView.View = View.Details;
            listView.VirtualMode = true;
            listView.ColumnClick += new ColumnClickEventHandler(listView_ColumnClick);
            listView.RetrieveVirtualItem += new RetrieveVirtualItemEventHandler(listView_RetrieveVirtualItem);
            listView.DoubleClick += new EventHandler(listView_DoubleClick);
            listView.KeyDown += new KeyEventHandler(listView_KeyDown);

            idColumnHeader.Text = "#";
            idColumnHeader.Width = 100;

            dateColumnHeader.Text = "Date";
            dateColumnHeader.Width = 80;

            customerColumnHeader.Text = "Customer";
            customerColumnHeader.Width = 180;

            serviceItemColumnHeader.Text = "Service Item";
            serviceItemColumnHeader.Width = 180;

            statusColumnHeader.Text = "Status";
            statusColumnHeader.Width = 120;

            documentTypeColumnHeader.Text = "Type";
            documentTypeColumnHeader.Width = 100;

            contextMenuStrip1.Items.AddRange(new ToolStripItem[] { newToolStripMenuItem, toolStripSeparator1, openOrderToolStripMenuItem, toolStripSeparator5, printToolStripMenuItem, previewToolStripMenuItem, toolStripSeparator2, refreshToolStripMenuItem, toolStripSeparator4, viewToolStripMenuItem });
            contextMenuStrip1.Name = "contextMenuStrip1";
            contextMenuStrip1.Size = new Size(153, 182);
            contextMenuStrip1.Opening += new CancelEventHandler(contextMenuStrip1_Opening);

            newToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { estimateToolStripMenuItem, newOrderToolStripMenuItem });
            newToolStripMenuItem.Name = "newToolStripMenuItem";
            newToolStripMenuItem.Size = new Size(152, 22);
            newToolStripMenuItem.Text = "New";

            estimateToolStripMenuItem.Name = "estimateToolStripMenuItem";
            estimateToolStripMenuItem.Size = new Size(119, 22);
            estimateToolStripMenuItem.Text = "Estimate";
            estimateToolStripMenuItem.Click += new EventHandler(estimateToolStripMenuItem_Click);

            newOrderToolStripMenuItem.Name = "newOrderToolStripMenuItem";
            newOrderToolStripMenuItem.Size = new Size(119, 22);
            newOrderToolStripMenuItem.Text = "Order";
            newOrderToolStripMenuItem.Click += new EventHandler(newOrderToolStripMenuItem_Click);

            toolStripSeparator1.Name = "toolStripSeparator1";
            toolStripSeparator1.Size = new Size(149, 6);

            openOrderToolStripMenuItem.Image = Properties.Resources.openHS;
            openOrderToolStripMenuItem.Name = "openOrderToolStripMenuItem";
            openOrderToolStripMenuItem.Size = new Size(152, 22);
            openOrderToolStripMenuItem.Text = "Open...";
            openOrderToolStripMenuItem.Click += new EventHandler(openOrderToolStripMenuItem_Click);

            printToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { printCustomerCopyToolStripMenuItem, printTechnicianCopyToolStripMenuItem });
            printToolStripMenuItem.Image = Properties.Resources.PrintHS;
            printToolStripMenuItem.Name = "printToolStripMenuItem";
            printToolStripMenuItem.Size = new Size(152, 22);
            printToolStripMenuItem.Text = "Print";

            printCustomerCopyToolStripMenuItem.Name = "printCustomerCopyToolStripMenuItem";
            printCustomerCopyToolStripMenuItem.Size = new Size(168, 22);
            printCustomerCopyToolStripMenuItem.Text = "Customer Copy";
            printCustomerCopyToolStripMenuItem.Click += new EventHandler(printCustomerCopyToolStripMenuItem_Click);

            printTechnicianCopyToolStripMenuItem.Name = "printTechnicianCopyToolStripMenuItem";
            printTechnicianCopyToolStripMenuItem.Size = new Size(168, 22);
            printTechnicianCopyToolStripMenuItem.Text = "Technicians Copy";
            printTechnicianCopyToolStripMenuItem.Click += new EventHandler(printTechnicianCopyToolStripMenuItem_Click);

            previewToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { previewCustomerCopyToolStripMenuItem, previewTechnicianCopyToolStripMenuItem });
            previewToolStripMenuItem.Image = Properties.Resources.PrintPreviewHS;
            previewToolStripMenuItem.Name = "previewToolStripMenuItem";
            previewToolStripMenuItem.Size = new Size(152, 22);
            previewToolStripMenuItem.Text = "Preview";

            previewCustomerCopyToolStripMenuItem.Name = "previewCustomerCopyToolStripMenuItem";
            previewCustomerCopyToolStripMenuItem.Size = new Size(163, 22);
            previewCustomerCopyToolStripMenuItem.Text = "Customer Copy";
            previewCustomerCopyToolStripMenuItem.Click += new EventHandler(previewCustomerCopyToolStripMenuItem_Click);

            previewTechnicianCopyToolStripMenuItem.Name = "previewTechnicianCopyToolStripMenuItem";
            previewTechnicianCopyToolStripMenuItem.Size = new Size(163, 22);
            previewTechnicianCopyToolStripMenuItem.Text = "Technician Copy";
            previewTechnicianCopyToolStripMenuItem.Click += new EventHandler(previewTechnicianCopyToolStripMenuItem_Click);

            toolStripSeparator2.Name = "toolStripSeparator2";
            toolStripSeparator2.Size = new Size(149, 6);

            refreshToolStripMenuItem.Image = Properties.Resources._112_RefreshArrow_Blue_16x16_72;
            refreshToolStripMenuItem.Name = "refreshToolStripMenuItem";
            refreshToolStripMenuItem.Size = new Size(152, 22);
            refreshToolStripMenuItem.Text = "Refresh";
            refreshToolStripMenuItem.Click += new EventHandler(refreshToolStripMenuItem_Click);

            toolStripSeparator4.Name = "toolStripSeparator4";
            toolStripSeparator4.Size = new Size(149, 6);

            viewToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { allToolStripMenuItem, toolStripSeparator3, estimatesToolStripMenuItem, ordersToolStripMenuItem, invoicesToolStripMenuItem, receiptsToolStripMenuItem });
            viewToolStripMenuItem.Image = Properties.Resources.Filter2HS;
            viewToolStripMenuItem.Name = "viewToolStripMenuItem";
            viewToolStripMenuItem.Size = new Size(152, 22);
            viewToolStripMenuItem.Text = "View";

            allToolStripMenuItem.Name = "allToolStripMenuItem";
            allToolStripMenuItem.Size = new Size(124, 22);
            allToolStripMenuItem.Text = "All";
            allToolStripMenuItem.Click += new EventHandler(allToolStripMenuItem_Click);

            toolStripSeparator3.Name = "toolStripSeparator3";
            toolStripSeparator3.Size = new Size(121, 6);

            estimatesToolStripMenuItem.Name = "estimatesToolStripMenuItem";
            estimatesToolStripMenuItem.Size = new Size(124, 22);
            estimatesToolStripMenuItem.Text = "Estimates";
            estimatesToolStripMenuItem.Click += new EventHandler(estimatesToolStripMenuItem_Click);

            ordersToolStripMenuItem.Name = "ordersToolStripMenuItem";
            ordersToolStripMenuItem.Size = new Size(124, 22);
            ordersToolStripMenuItem.Text = "Orders";
            ordersToolStripMenuItem.Click += new EventHandler(ordersToolStripMenuItem_Click);

            invoicesToolStripMenuItem.Name = "invoicesToolStripMenuItem";
            invoicesToolStripMenuItem.Size = new Size(124, 22);
            invoicesToolStripMenuItem.Text = "Invoices";
            invoicesToolStripMenuItem.Click += new EventHandler(invoicesToolStripMenuItem_Click);

            receiptsToolStripMenuItem.Name = "receiptsToolStripMenuItem";
            receiptsToolStripMenuItem.Size = new Size(124, 22);
            receiptsToolStripMenuItem.Text = "Receipts";
            receiptsToolStripMenuItem.Click += new EventHandler(receiptsToolStripMenuItem_Click);

            imageList1.ImageStream = (ImageListStreamer)resources.GetObject("imageList1.ImageStream");
            imageList1.TransparentColor = Color.Transparent;
            imageList1.Images.SetKeyName(0, "Flag_blueHS.png");
            imageList1.Images.SetKeyName(1, "Flag_greenHS.png");
            imageList1.Images.SetKeyName(2, "Flag_redHS.png");

            alphaPanelUserControl1.BackColor = Color.FromArgb(241, 243, 245);
            alphaPanelUserControl1.Dock = DockStyle.Right;
            alphaPanelUserControl1.Location = new Point(882, 0);
            alphaPanelUserControl1.Name = "alphaPanelUserControl1";
            alphaPanelUserControl1.Size = new Size(33, 532);
            alphaPanelUserControl1.TabIndex = 4;
            alphaPanelUserControl1.LetterClick += new EventHandler<LetterClickEventArgs>(alphaPanelUserControl1_LetterClick);

            autoRefreshTimer.Interval = 1000;
            autoRefreshTimer.Tick += new EventHandler(autoRefreshTimer_Tick);

            toolStripSeparator5.Name = "toolStripSeparator5";
            toolStripSeparator5.Size = new Size(149, 6);

            AutoScaleDimensions = new SizeF(6f, 13f);
            AutoScaleMode = AutoScaleMode.Font;
            Controls.Add(listView);
            Controls.Add(alphaPanelUserControl1);
            Controls.Add(statusStrip1);
            DoubleBuffered = true;
            Name = "OrderListUserControl";
            Size = new Size(915, 554);
            Load += new EventHandler(OrderListUserControl_Load);
            statusStrip1.ResumeLayout(false);
            statusStrip1.PerformLayout();
            contextMenuStrip1.ResumeLayout(false);
            ResumeLayout(false);
            PerformLayout();
        }

    }
}
