/*
 * Searches the current site's customers, service items, orders, suppliers, other items and stock
 * items for rows whose text fields contain every typed term, and lists the hits in one virtual
 * list view. Typing more than two characters clears the shared cache and starts a background load.
 * Each worker pass fetches at most one new row per type past the highest Id already cached, adds
 * it under cacheLock, and reports progress against totals counted on the first pass. The list
 * reads rows straight from the cache, and column clicks replace the cache with a sorted copy.
 * Typing during a load cancels the pass, and a flag restarts the search when the worker completes.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;
using System.Collections.Generic;

namespace MelriVio
{
    /// <summary>
    /// Loading runs through LoadCache, OnDoWork, OnProgressChanged and OnRunWorkerCompleted, which
    /// this class overrides and which call the base versions. The cache list is the single source
    /// for the virtual list, the context menu and the form-opening code.
    /// </summary>
    public class GlobalSearchUserControl : PickListUserControl
    {
        #region Properties

        /// <summary>
        /// Raised through OnCloseRequested with this control as sender and empty event args.
        /// </summary>
        public event EventHandler CloseRequested;
        
        /// <summary>
        /// Raised only when there are subscribers.
        /// </summary>
        protected void OnCloseRequested()
        {
            if (CloseRequested != null)
            {
                CloseRequested(this, new EventArgs());
            }
        }
        
        /// <summary>
        /// Builds the controls and wires their handlers through InitializeComponent. The cache is
        /// not created until the Cache getter first runs.
        /// </summary>
        public GlobalSearchUserControl()
        {
            this.InitializeComponent();
        }
        
        /// <summary>
        /// Hidden from the designer and property grid, so the list is never serialized into
        /// designer code. The getter creates an empty list whenever the field is null, so a reader
        /// always gets a list even right after search or RefreshCache has nulled the field.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public List<GlobalSearchResult> Cache
        {
            get
            {
                if (this.cache == null)
                {
                    this.cache = new List<GlobalSearchResult>();
                }

                return this.cache;
            }
            set
            {
                this.cache = value;
            }
        }

        /// <summary>
        /// Backing list shared by the worker's add calls, the UI's virtual item requests and column
        /// sorting. Code that must swap the whole list assigns this field directly, bypassing the
        /// setter.
        /// </summary>
        private List<GlobalSearchResult> cache;

        /// <summary>
        /// Held by add and by the sort in listView_ColumnClick, so an add on the worker cannot
        /// interleave with the sorted list replacing the cache.
        /// </summary>
        private readonly object cacheLock = new object();

        #endregion
        
        #region Operation

        /// <summary>
        /// ImageIndex values follow the imageList1 key order set in InitializeComponent, so the two
        /// must change together. A request past the end of the cache leaves e.Item unset.
        /// </summary>
        private void listView_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            if (this.Cache == null) { return; }
            if (e.ItemIndex > this.Cache.Count - 1) { return; }

            // Rows are read by position, so the index refers to the cache in its current order,
            // sorted or not.
            GlobalSearchResult result = this.Cache[e.ItemIndex];
            if (result == null) { return; }

            // The first column shows the Id, the second the display name, and the third the type
            // text picked below.
            ListViewItem item = new ListViewItem();
            item.Text = result.Id.ToString();
            item.SubItems.Add(result.DisplayName);

            // The type checks compare the exact runtime type recorded by add, so only these six
            // classes get an icon and a Type cell.
            if (result.EntityType.Equals(typeof(Customer)))
            {
                item.ImageIndex = 0;
                item.SubItems.Add(result.EntityType.Name);
            }

            if (result.EntityType.Equals(typeof(ServiceItem)))
            {
                item.ImageIndex = 1;
                // Service items show the edition label and orders show their document type. The
                // Type column sorts by class name, so these rows sort by a name they do not show.
                item.SubItems.Add(EditionWrapper.GetValue(ValueKind.ServiceItem));
            }

            if (result.EntityType.Equals(typeof(OrderHeader)))
            {
                item.ImageIndex = 2;
                item.SubItems.Add(result.SubType);
            }

            if (result.EntityType.Equals(typeof(Supplier)))
            {
                item.ImageIndex = 3;
                item.SubItems.Add(result.EntityType.Name);
            }

            if (result.EntityType.Equals(typeof(OtherItem)))
            {
                item.ImageIndex = 4;
                item.SubItems.Add(result.EntityType.Name);
            }

            if (result.EntityType.Equals(typeof(StockItem)))
            {
                item.ImageIndex = 5;
                item.SubItems.Add(result.EntityType.Name);
            }

            e.Item = item;
        }

        /// <summary>
        /// The site filter is applied first, so rows from other sites are never counted, fetched or
        /// matched.
        /// </summary>
        private IQueryable<Customer> baseCustomerQuery
        {
            get
            {
                // Reading this property builds a fresh, unexecuted query each time; nothing is
                // sent to the database until Count or ToList runs.
                var query = DataContext.Customers.Where(p => p.Site == CurrentSite);

                // Terms are split on spaces and hyphens, and empty pieces are dropped. Each term
                // adds its own Where, so every term must match, though each may match a different
                // field. Example: "ford 2010" needs "ford" in one field and "2010" in any field.
                // With no terms, only customers fall back to filterLetter on LastName.
                if ((this.FindString.IsNotEmpty()))
                {
                    char[] delimiterChars = { ' ', '-' };
                    string[] values = this.FindString.Split(delimiterChars, StringSplitOptions.RemoveEmptyEntries);
                    foreach (string value in values)
                    {
                        // Passing the query by ref lets each call wrap the previous query in one
                        // more Where, which is how terms accumulate as ANDs.
                        this.searchCustomer(ref query, value);
                    }
                }
                else if ((!string.IsNullOrWhiteSpace(filterLetter)))
                {
                    // Applies only to customers; the other five queries have no letter fallback
                    // and return every site row when FindString is empty.
                    query = query.Where(p => p.LastName.StartsWith(filterLetter));
                }

                return query;
            }
        }

        /// <summary>
        /// Builds one OR across the fields for a single term; the chained calls AND the terms
        /// together. The other search methods have the same shape.
        /// </summary>
        private void searchCustomer(ref IQueryable<Customer> query, string searchTerm)
        {
            // The term reaches the lambda as a method parameter, so each Where captures its own
            // value rather than a shared loop variable. Example: for "ford 2010" one Where tests
            // "ford" and a second tests "2010" across these eight fields.
            query = query.Where(p =>
                p.FirstName.Contains(searchTerm) |
                p.LastName.Contains(searchTerm) |
                p.Address.Contains(searchTerm) |
                p.City.Contains(searchTerm) |
                p.Province.Contains(searchTerm) |
                p.Country.Contains(searchTerm) |
                p.Contact.Contains(searchTerm) |
                p.Email.Contains(searchTerm));
        }

        /// <summary>
        /// Unlike customers, an empty FindString returns every service item of the site.
        /// </summary>
        private IQueryable<ServiceItem> baseServiceItemQuery
        {
            get
            {
                var query = DataContext.ServiceItems.Where(p => p.Site == CurrentSite);

                if ((this.FindString.IsNotEmpty()))
                {
                    char[] delimiterChars = { ' ', '-' };
                    string[] values = this.FindString.Split(delimiterChars, StringSplitOptions.RemoveEmptyEntries);
                    foreach (string value in values)
                    {
                        this.searchServiceItem(ref query, value);
                    }
                }

                return query;
            }
        }

        private void searchServiceItem(ref IQueryable<ServiceItem> query, string searchTerm)
        {
            // Covers make, model, plate, serial number, color and all ten custom fields. A term
            // found in any one of them keeps the row for that term.
            query = query.Where(p =>
                p.Color.Contains(searchTerm) |
                p.CustomField1.Contains(searchTerm) |
                p.CustomField2.Contains(searchTerm) |
                p.CustomField3.Contains(searchTerm) |
                p.CustomField4.Contains(searchTerm) |
                p.CustomField5.Contains(searchTerm) |
                p.CustomField6.Contains(searchTerm) |
                p.CustomField7.Contains(searchTerm) |
                p.CustomField8.Contains(searchTerm) |
                p.CustomField9.Contains(searchTerm) |
                p.CustomField10.Contains(searchTerm) |
                p.Make.Contains(searchTerm) |
                p.Model.Contains(searchTerm) |
                p.PlateNumber.Contains(searchTerm) |
                p.SerialNumber.Contains(searchTerm));
        }

        /// <summary>
        /// Orders for the current site, narrowed by the terms in FindString in the same way as the
        /// other types.
        /// </summary>
        private IQueryable<OrderHeader> baseOrderHeaderQuery
        {
            get
            {
                var query = DataContext.OrderHeaders.Where(p => p.Site == CurrentSite);

                if ((this.FindString.IsNotEmpty()))
                {
                    char[] delimiterChars = { ' ', '-' };
                    string[] values = this.FindString.Split(delimiterChars, StringSplitOptions.RemoveEmptyEntries);
                    foreach (string value in values)
                    {
                        this.searchOrderHeader(ref query, value);
                    }
                }

                return query;
            }
        }

        private void searchOrderHeader(ref IQueryable<OrderHeader> query, string searchTerm)
        {
            // The document type description, shown later in the Type column, is not one of the
            // searched fields.
            query = query.Where(p =>
                p.CustomerName.Contains(searchTerm) |
                p.CustomerName.Contains(searchTerm) |
                p.CustomField1.Contains(searchTerm) |
                p.CustomField2.Contains(searchTerm) |
                p.CustomField3.Contains(searchTerm) |
                p.CustomField4.Contains(searchTerm) |
                p.CustomField5.Contains(searchTerm) |
                p.DocumentNumber.Contains(searchTerm) |
                p.PurchaseOrderNumber.Contains(searchTerm) |
                p.ServiceItemPlate.Contains(searchTerm) |
                p.MelriVio.Contains(searchTerm) |
                p.VoidReason.Contains(searchTerm));
        }

        /// <summary>
        /// Suppliers for the current site, narrowed term by term like the other types.
        /// </summary>
        private IQueryable<Supplier> baseSupplierQuery
        {
            get
            {
                var query = DataContext.Suppliers.Where(p => p.Site == CurrentSite);

                if ((this.FindString.IsNotEmpty()))
                {
                    char[] delimiterChars = { ' ', '-' };
                    string[] values = this.FindString.Split(delimiterChars, StringSplitOptions.RemoveEmptyEntries);
                    foreach (string value in values)
                    {
                        this.searchSupplier(ref query, value);
                    }
                }

                return query;
            }
        }

        private void searchSupplier(ref IQueryable<Supplier> query, string searchTerm)
        {
            // Includes the phone numbers and postal code, so a digit string such as "555" can
            // match a supplier through any of its phones.
            query = query.Where(p =>
                p.Address.Contains(searchTerm) |
                p.City.Contains(searchTerm) |
                p.Contact.Contains(searchTerm) |
                p.Country.Contains(searchTerm) |
                p.CustomField1.Contains(searchTerm) |
                p.CustomField2.Contains(searchTerm) |
                p.CustomField3.Contains(searchTerm) |
                p.CustomField4.Contains(searchTerm) |
                p.CustomField5.Contains(searchTerm) |
                p.CustomField6.Contains(searchTerm) |
                p.CustomField7.Contains(searchTerm) |
                p.CustomField8.Contains(searchTerm) |
                p.CustomField9.Contains(searchTerm) |
                p.CustomField10.Contains(searchTerm) |
                p.Email.Contains(searchTerm) |
                p.Name.Contains(searchTerm) |
                p.Phone1.Contains(searchTerm) |
                p.Phone2.Contains(searchTerm) |
                p.Phone3.Contains(searchTerm) |
                p.PostalCode.Contains(searchTerm) |
                p.Province.Contains(searchTerm));
        }

        /// <summary>
        /// Other items for the current site, narrowed term by term like the other types.
        /// </summary>
        private IQueryable<OtherItem> baseOtherItemQuery
        {
            get
            {
                var query = DataContext.OtherItems.Where(p => p.Site == CurrentSite);

                if ((this.FindString.IsNotEmpty()))
                {
                    char[] delimiterChars = { ' ', '-' };
                    string[] values = this.FindString.Split(delimiterChars, StringSplitOptions.RemoveEmptyEntries);
                    foreach (string value in values)
                    {
                        this.searchOtherItem(ref query, value);
                    }
                }

                return query;
            }
        }

        private void searchOtherItem(ref IQueryable<OtherItem> query, string searchTerm)
        {
            // Matches on the name and the five custom fields only.
            query = query.Where(p =>
                p.Name.Contains(searchTerm) |
                p.CustomField1.Contains(searchTerm) |
                p.CustomField2.Contains(searchTerm) |
                p.CustomField3.Contains(searchTerm) |
                p.CustomField4.Contains(searchTerm) |
                p.CustomField5.Contains(searchTerm));
        }

        /// <summary>
        /// Stock items for the current site, narrowed term by term like the other types.
        /// </summary>
        private IQueryable<StockItem> baseStockItemQuery
        {
            get
            {
                var query = DataContext.StockItems.Where(p => p.Site == CurrentSite);

                if ((this.FindString.IsNotEmpty()))
                {
                    char[] delimiterChars = { ' ', '-' };
                    string[] values = this.FindString.Split(delimiterChars, StringSplitOptions.RemoveEmptyEntries);
                    foreach (string value in values)
                    {
                        this.searchStockItem(ref query, value);
                    }
                }

                return query;
            }
        }

        private void searchStockItem(ref IQueryable<StockItem> query, string searchTerm)
        {
            // Includes the internal and supplier code numbers, so a part code typed in the box can
            // match either one.
            query = query.Where(p =>
                p.InternalCodeNumber.Contains(searchTerm) |
                p.CustomField1.Contains(searchTerm) |
                p.CustomField2.Contains(searchTerm) |
                p.CustomField3.Contains(searchTerm) |
                p.CustomField4.Contains(searchTerm) |
                p.CustomField5.Contains(searchTerm) |
                p.Location.Contains(searchTerm) |
                p.Manufacturer.Contains(searchTerm) |
                p.Name.Contains(searchTerm) |
                p.ProductSize.Contains(searchTerm) |
                p.SupplierCodeNumber.Contains(searchTerm));
        }

        public override void LoadCache()
        {
            // Zero makes the next OnDoWork recount the totals for the new FindString.
            this.TotalRows = 0;
            // Each new load starts with the sort icon on the Id column, ascending.
            this.listView.SetSortIcon(idColumnHeader.Index, SortOrder.Ascending);

            // The loading text and progress bar stay up until OnRunWorkerCompleted hides the bar
            // on the path where loading ends.
            this.toolStripStatusLabel1.Text = Resources.LoadingText;
            this.toolStripProgressBar1.Visible = true;

            // The base is called last, after TotalRows and the status strip are reset, so the pass
            // that follows sees TotalRows at 0.
            base.LoadCache();
        }
        
        /// <summary>
        /// Blank input is ignored. This path does not apply the minimum length that the text box
        /// handler enforces.
        /// </summary>
        public void Search(string value)
        {
            // Null, empty and whitespace-only values return before the text box is touched.
            if (string.IsNullOrWhiteSpace(value)) { return; }
            // Assigning the same text to a TextBox raises no TextChanged, so this flag tells the
            // code to start the search itself.
            bool unchanged = this.criteriaTextBox.Text == value;
            this.criteriaTextBox.Text = value;
            // Longer, changed text is searched through criteriaTextBox_TextChanged when Text is
            // assigned. Unchanged text, or text of two characters or fewer, which that handler
            // skips, is searched here directly.
            if (unchanged || value.Length <= 2) { search(); }
        }

        /// <summary>
        /// The worker's completion is posted to the UI thread, so messages must be pumped for
        /// IsBusy to clear; a plain wait loop here would not see it clear. Other UI handlers,
        /// including OnRunWorkerCompleted, can run during this loop.
        /// </summary>
        public override void RefreshCache(bool clear)
        {
            while (this.LoadCacheBackgroundWorker.IsBusy)
            {
                // Cancellation is only requested; the pass notices it at its CancellationPending
                // check, so the loop keeps pumping until IsBusy turns false.
                this.LoadCacheBackgroundWorker.CancelAsync();
                System.Windows.Forms.Application.DoEvents();
            }

            // Nulling the field makes the next Cache read create an empty list.
            this.cache = null;
            // The list size is zeroed before the base runs, so no row request can reach an index
            // the emptied cache no longer has.
            this.listView.VirtualListSize = 0;
            base.RefreshCache(clear);
        }

        /// <summary>
        /// Runs one load pass on the worker. It counts totals on the first pass, fetches the next
        /// row of each type, adds the rows the role allows, and reports progress.
        /// </summary>
        protected override void OnDoWork(DoWorkEventArgs e)
        {
            // Totals are counted only on the first pass of a load, because LoadCache resets
            // TotalRows to 0. Each base query property builds a new query on every read, so these
            // counts are separate round trips from the fetches below.
            if (this.TotalRows == 0)
            {
                // Totals include only the types the role shows, the same types that are added
                // below, so Cache.Count and TotalRows describe the same set.
                if (Core.AuthenticatedUser.Role.ShowCustomersTab)
                {
                    this.TotalRows += this.baseCustomerQuery.Count();
                }

                if (Core.AuthenticatedUser.Role.ShowServiceItemsTab)
                {
                    this.TotalRows += this.baseServiceItemQuery.Count();
                }

                if (Core.AuthenticatedUser.Role.ShowOrdersTab)
                {
                    this.TotalRows += this.baseOrderHeaderQuery.Count();
                }

                if (Core.AuthenticatedUser.Role.ShowSuppliersTab)
                {
                    this.TotalRows += this.baseSupplierQuery.Count();
                }

                if (Core.AuthenticatedUser.Role.ShowOtherTab)
                {
                    this.TotalRows += this.baseOtherItemQuery.Count();
                }

                if (Core.AuthenticatedUser.Role.ShowStockTab)
                {
                    this.TotalRows += this.baseStockItemQuery.Count();
                }
            }

            // Keyset paging: each pass resumes after the highest Id already cached for each type.
            // With an empty cache the start is -1, so a row with Id 0 is included. Once the cache
            // holds any row, a type with none cached starts from 0 and asks for Id > 0. Example:
            // cached customers 4 and 9 make the next customer query Id > 9.
            int lastCustomerId = -1;
            int lastServiceItemId = -1;
            int lastOrderHeaderId = -1;
            int lastSupplierId = -1;
            int lastOtherItemId = -1;
            int lastStockItemId = -1;

            if (this.Cache.Count > 0)
            {
                // Each resume point is the largest cached Id of that exact type, with 0 when none
                // of that type is cached.
                lastCustomerId = this.Cache.Where(p => p.EntityType.Equals(typeof(Customer))).MaxOrDefault(p => p.Id, 0);
                lastServiceItemId = this.Cache.Where(p => p.EntityType.Equals(typeof(ServiceItem))).MaxOrDefault(p => p.Id, 0);
                lastOrderHeaderId = this.Cache.Where(p => p.EntityType.Equals(typeof(OrderHeader))).MaxOrDefault(p => p.Id, 0);
                lastSupplierId = this.Cache.Where(p => p.EntityType.Equals(typeof(Supplier))).MaxOrDefault(p => p.Id, 0);
                lastOtherItemId = this.Cache.Where(p => p.EntityType.Equals(typeof(OtherItem))).MaxOrDefault(p => p.Id, 0);
                lastStockItemId = this.Cache.Where(p => p.EntityType.Equals(typeof(StockItem))).MaxOrDefault(p => p.Id, 0);
            }

            // At most one row per type per pass, so a pass adds up to six rows. Sorting the cache
            // by column does not move the resume points, because they are maxima, not positions.
            int total = 1;
            // All six types are queried on every pass whatever the role. The role only decides
            // below which results are counted and added.
            var customers = this.baseCustomerQuery.Where(p => p.Id > lastCustomerId)
                .OrderBy(p => p.Id)
                .Take(total).
                ToList();
            var serviceItems = this.baseServiceItemQuery.Where(p => p.Id > lastServiceItemId)
                .OrderBy(p => p.Id)
                .Take(total)
                .ToList();
            var orderHeaders = this.baseOrderHeaderQuery.Where(p => p.Id > lastOrderHeaderId)
                .OrderBy(p => p.Id)
                .Take(total)
                .ToList();
            var suppliers = this.baseSupplierQuery.Where(p => p.Id > lastSupplierId)
                .OrderBy(p => p.Id)
                .Take(total)
                .ToList();
            var otherItems = this.baseOtherItemQuery.Where(p => p.Id > lastOtherItemId)
                .OrderBy(p => p.Id)
                .Take(total)
                .ToList();
            var stockItems = this.baseStockItemQuery.Where(p => p.Id > lastStockItemId)
                .OrderBy(p => p.Id)
                .Take(total)
                .ToList();

            // This check comes after all six queries have run and before anything is added, so a
            // cancelled pass leaves the cache unchanged. Result false ends loading and lets
            // OnRunWorkerCompleted resubmit a pending search.
            if (this.LoadCacheBackgroundWorker.CancellationPending)
            {
                e.Result = false;
                return;
            }

            // count decides only whether this pass found anything; the rows themselves are added
            // below.
            int count = 0;
            if (Core.AuthenticatedUser.Role.ShowCustomersTab) { count += customers.Count; }
            if (Core.AuthenticatedUser.Role.ShowServiceItemsTab) { count += serviceItems.Count; }
            if (Core.AuthenticatedUser.Role.ShowOrdersTab) { count += orderHeaders.Count; }
            if (Core.AuthenticatedUser.Role.ShowSuppliersTab) { count += suppliers.Count; }
            if (Core.AuthenticatedUser.Role.ShowOtherTab) { count += otherItems.Count; }
            if (Core.AuthenticatedUser.Role.ShowStockTab) { count += stockItems.Count; }

            // If no allowed type has a new row, the search is exhausted and Result false stops
            // loading. Rows fetched for types the role hides never count.
            if (count == 0)
            {
                e.Result = false;
                return;
            }

            // Each entity goes through add(IEntity), which reduces it to Id, display name and type
            // before it enters the cache.
            if (Core.AuthenticatedUser.Role.ShowCustomersTab)
            {
                foreach (Customer item in customers)
                {
                    this.add(item);
                }
            }

            if (Core.AuthenticatedUser.Role.ShowServiceItemsTab)
            {
                foreach (ServiceItem item in serviceItems)
                {
                    this.add(item);
                }
            }

            if (Core.AuthenticatedUser.Role.ShowOrdersTab)
            {
                foreach (OrderHeader item in orderHeaders)
                {
                    this.add(item);
                }
            }

            if (Core.AuthenticatedUser.Role.ShowSuppliersTab)
            {
                foreach (Supplier item in suppliers)
                {
                    this.add(item);
                }
            }

            if (Core.AuthenticatedUser.Role.ShowOtherTab)
            {
                foreach (OtherItem item in otherItems)
                {
                    this.add(item);
                }
            }

            if (Core.AuthenticatedUser.Role.ShowStockTab)
            {
                foreach (StockItem item in stockItems)
                {
                    this.add(item);
                }
            }

            // True means this pass added at least one row.
            e.Result = true;

            // Example: 30 cached rows of 120 in total reports 25. When the total is 0, no progress
            // is reported and the base is not called.
            if (this.TotalRows > 0)
            {
                // The double cast keeps the division from being integer division: 30 / 120 in
                // integers is 0, while 30 / 120.0 * 100 gives 25.
                int progress = (int)((Cache.Count / (double)this.TotalRows) * 100);
                this.LoadCacheBackgroundWorker.ReportProgress(progress);
                // The base is called only on this path, after progress has been reported.
                base.OnDoWork(e);
            }
        }

        /// <summary>
        /// The cache keeps only Id, display name, type and, for orders, SubType. Opening a row
        /// later relies on the Id alone.
        /// </summary>
        private void add(IEntity entity)
        {
            GlobalSearchResult result = new GlobalSearchResult();
            result.Id = entity.Id;
            result.DisplayName = entity.DisplayName;
            // GetType records the exact runtime class, which every later type check compares with
            // Equals.
            result.EntityType = entity.GetType();
            // Only orders carry a SubType; it is shown in the Type column.
            if (entity.GetType().Equals(typeof(OrderHeader)))
            {
                // The exact-type check just above means this cast always succeeds.
                OrderHeader order = entity as OrderHeader;
                result.SubType = order.DocumentTypeDescription;
            }
            // The result then goes through the locked, duplicate-checking add.
            this.add(result);
        }

        /// <summary>
        /// Duplicates are identified by Id and type together, so equal Ids of different types are
        /// both kept. Each add scans the whole cache.
        /// </summary>
        private void add(GlobalSearchResult value)
        {
            lock (this.cacheLock)
            {
                if(this.Cache.Where(p=>p.Id == value.Id && p.EntityType.Equals(value.EntityType)).Count() == 0)
                {
                    this.Cache.Add(value);
                }
            }
        }

        /// <summary>
        /// Progress changes update the bar and a running count on the status strip.
        /// </summary>
        protected override void OnProgressChanged(ProgressChangedEventArgs e)
        {
            this.toolStripProgressBar1.Value = e.ProgressPercentage;
            // N0 adds digit grouping and no decimals; for example 1250 cached of 3400 shows as
            // 1,250/3,400 after the loading text in an English culture.
            this.toolStripStatusLabel1.Text = string.Format("{0} {1:N0}/{2:N0}", Resources.LoadingText, this.Cache.Count, this.TotalRows);
            base.OnProgressChanged(e);
        }

        /// <summary>
        /// Handles the end of every pass, whether it added rows, found none, was cancelled or
        /// failed.
        /// </summary>
        protected override void OnRunWorkerCompleted(RunWorkerCompletedEventArgs e)
        {
            // The list size is updated before any branching, so rows added in this pass become
            // reachable by the virtual list whether or not loading goes on.
            this.listView.SetVirtualListSizeWithoutRefresh(this.Cache.Count);

            // False means this load has ended, by exhaustion or by cancellation; true hands over
            // to the base. A pending resubmit takes priority over selecting a single result.
            if (e.Error != null || (bool)e.Result == false)
            {
                this.toolStripProgressBar1.Visible = false;
                // Replaces the loading text with the final item count.
                this.updateCount();
                // A failed search is handed to the base, which rethrows its error.
                if (e.Error != null) { base.OnRunWorkerCompleted(e); }
                if (this.resubmitFlag)
                {
                    this.resubmitFlag = false;
                    // search clears the cache and starts a new load, so the return skips the
                    // single-result selection, which would refer to the old results.
                    search();
                    return;
                }

                // A single match is selected and focused so it can be acted on from the keyboard
                // straight away.
                if (this.Cache.Count == 1)
                {
                    this.ActiveControl = this.listView;
                    this.listView.Focus();
                    this.listView.SelectedIndices.Add(0);
                }

                return;
            }
            // Only the true path reaches here, handing the finished pass to the base.
            base.OnRunWorkerCompleted(e);
        }

        private void updateCount()
        {
            // Example: with 1250 cached rows the label reads the items text, a colon and 1,250.
            this.toolStripStatusLabel1.Text = string.Format("{0}: {1:N0}", Resources.ItemsText, this.Cache.Count);
        }

        /// <summary>
        /// Sorts the cached results by the clicked column and repaints the list.
        /// </summary>
        private void listView_ColumnClick(object sender, ColumnClickEventArgs e)
        {
            // Clicking the sorted column again toggles the direction; any other column starts
            // ascending.
            if (e.Column == sortColumnIndex)
            {
                this.sortOrder = this.sortOrder == SortOrder.Ascending ? SortOrder.Descending : SortOrder.Ascending;
            }
            else
            {
                sortOrder = SortOrder.Ascending;
                sortColumnIndex = e.Column;
            }

            this.listView.SetSortIcon(sortColumnIndex, sortOrder);

            // Sorting replaces the cache with a new list. Rows loaded afterwards are appended at
            // the end, unsorted.
            lock (this.cacheLock)
            {
                if (sortColumnIndex == idColumnHeader.Index)
                {
                    // ToList builds a new list that replaces the field; the old list is left as it
                    // was.
                    this.cache = sortOrder == SortOrder.Ascending ? this.Cache.OrderBy(p => p.Id).ToList() : this.Cache.OrderByDescending(p => p.Id).ToList();
                }

                if (sortColumnIndex == displayNameColumnHeader.Index)
                {
                    this.cache = sortOrder == SortOrder.Ascending ? this.Cache.OrderBy(p => p.DisplayName).ToList() : this.Cache.OrderByDescending(p => p.DisplayName).ToList();
                }

                if (sortColumnIndex == typeColumnHeader.Index)
                {
                    // The Type column is ordered by class name, not by the text the column
                    // displays.
                    this.cache = sortOrder == SortOrder.Ascending ? this.Cache.OrderBy(p => p.EntityType.Name).ToList() : this.Cache.OrderByDescending(p => p.EntityType.Name).ToList();
                }
            }

            // Repainting makes the virtual list request its rows again, now in the new order.
            this.listView.Refresh();
        }

        /// <summary>
        /// In design mode nothing is focused.
        /// </summary>
        private void CustomerListUserControl_Load(object sender, EventArgs e)
        {
            if (this.IsDesignMode) { return; }
            // Focusing the criteria box lets the user type a search as soon as the control
            // appears.
            this.ActiveControl = this.criteriaTextBox;
        }

        private void listView_DoubleClick(object sender, EventArgs e)
        {
            // Opens the selected row, the same as the Open menu item.
            this.show();
        }

        private void listView_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode.Equals(Keys.Return))
            {
                // SetSelectedItem opens the selected row and then calls the base.
                this.SetSelectedItem();
                // Stops the Return from being passed on as a key press after the selection has
                // been handled.
                e.SuppressKeyPress = true;
            }
        }

        /// <summary>
        /// Text of two characters or fewer never starts a search. While a load is running, the
        /// current pass is cancelled instead. resubmitFlag then makes OnRunWorkerCompleted start a
        /// fresh search with whatever text is in the box at that point.
        /// </summary>
        private void criteriaTextBox_TextChanged(object sender, EventArgs e)
        {
            if (this.criteriaTextBox.Text.Length <= 2) { return; }

            if (this.LoadCacheBackgroundWorker.IsBusy)
            {
                this.LoadCacheBackgroundWorker.CancelAsync();
                this.resubmitFlag = true;
                return;
            }
            
            this.search();
        }

        /// <summary>
        /// FindString must be set before LoadCache, because the query properties read it on the
        /// worker. The list size is zeroed together with the cache, so the virtual list does not
        /// ask for indices that no longer exist.
        /// </summary>
        private void search()
        {
            // Copies the text box into FindString, which all six query properties read.
            this.FindString = this.criteriaTextBox.Text;
            this.cache = null;
            this.listView.VirtualListSize = 0;
            // LoadCache resets TotalRows, so the new search recounts its totals on its first pass.
            this.LoadCache();
            // The log entry is written after the load has been started.
            this.Log.DebugFormat("Search for '{0}'", this.FindString);
        }

        /// <summary>
        /// Set by criteriaTextBox_TextChanged while a load runs. It is read and cleared only on the
        /// ending path of OnRunWorkerCompleted, so several keystrokes during one load produce one
        /// restart.
        /// </summary>
        private bool resubmitFlag = false;

        /// <summary>
        /// Enter on the list opens the selected rows, as Select and a double-click do.
        /// </summary>
        public override void SetSelectedItem()
        {
            // The form is opened before the base handles the selection.
            this.show();
            base.SetSelectedItem();
        }

        private void selectToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // The context menu's Open item opens the selected row as a double-click does.
            this.show();
        }

        /// <summary>
        /// Opens one form per selected row, chosen by its type. The cursor is restored even if
        /// opening a form throws.
        /// </summary>
        private void show()
        {
            try
            {
                this.Cursor = Cursors.WaitCursor;

                // The list has MultiSelect turned off, so this loop runs at most once.
                foreach (int index in this.listView.SelectedIndices)
                {
                    // Selected indices are cache positions; they stay valid because the virtual
                    // list size is kept at Cache.Count.
                    GlobalSearchResult cache = this.Cache[index];

                    // Each row type has its own form, and the form is given only the Id, so it
                    // loads its record itself.
                    if (cache.EntityType.Equals(typeof(Customer)))
                    {
                        CustomerForm form = new CustomerForm();
                        form.Id = cache.Id;
                        form.Show();
                    }

                    if (cache.EntityType.Equals(typeof(ServiceItem)))
                    {
                        ServiceItemForm form = new ServiceItemForm();
                        form.Id = cache.Id;
                        form.Show();
                    }

                    if (cache.EntityType.Equals(typeof(OrderHeader)))
                    {
                        OrderForm form = new OrderForm();
                        form.Id = cache.Id;
                        form.Show();
                    }

                    if (cache.EntityType.Equals(typeof(Supplier)))
                    {
                        SupplierForm form = new SupplierForm();
                        form.Id = cache.Id;
                        form.Show();
                    }

                    if (cache.EntityType.Equals(typeof(OtherItem)))
                    {
                        OtherItemForm form = new OtherItemForm();
                        form.Id = cache.Id;
                        form.Show();
                    }

                    if (cache.EntityType.Equals(typeof(StockItem)))
                    {
                        StockItemForm form = new StockItemForm();
                        form.Id = cache.Id;
                        form.Show();
                    }
                }
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// New is shown only when every selected row has the same type and that type is Customer or
        /// ServiceItem. An empty selection hides it.
        /// </summary>
        private void contextMenuStrip1_Opening(object sender, CancelEventArgs e)
        {
            // Both items are hidden first, so visibility left over from an earlier opening never
            // carries over.
            this.newToolStripMenuItem.Visible = false;
            this.toolStripSeparator1.Visible = false;

            List<Type> types = new List<Type>();
            // Collects the distinct types of the selected rows; with single selection this is at
            // most one type.
            foreach (int index in this.listView.SelectedIndices)
            {
                GlobalSearchResult cache = this.Cache[index];
                if (!types.Contains(cache.EntityType))
                {
                    types.Add(cache.EntityType);
                }
            }

            // No selection gives zero types, so New stays hidden.
            if (types.Count != 1) { return; }

            // Only customers and service items can start a new order or estimate from this menu.
            if (types[0].Equals(typeof(ServiceItem)) | types[0].Equals(typeof(Customer)))
            {
                this.newToolStripMenuItem.Visible = true;
                this.toolStripSeparator1.Visible = true;

            }
        }

        private void estimateToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Opens a new estimate form for the selected row.
            this.AddOrder(true);
        }

        private void orderToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Opens a new order form for the selected row.
            this.AddOrder(false);
        }

        /// <summary>
        /// Opens one order form per selected row. The customer or service item id must be set
        /// before AddEstimate or Add is called.
        /// </summary>
        private void AddOrder(bool estimate)
        {
            try
            {
                this.Cursor = Cursors.WaitCursor;

                foreach (int index in this.listView.SelectedIndices)
                {
                    GlobalSearchResult cache = this.Cache[index];

                    // A separate order form is created for each selected row.
                    OrderForm form = new OrderForm();
                    // New is shown only for customer and service item rows, so one of these two
                    // ids is set whenever this path is reached from the menu.
                    if (cache.EntityType.Equals(typeof(Customer)))
                    {
                        form.CustomerId = cache.Id;
                    }

                    if (cache.EntityType.Equals(typeof(ServiceItem)))
                    {
                        form.ServiceItemId = cache.Id;
                    }

                    // The flag passed by the menu handler picks an estimate or a plain order.
                    if (estimate)
                    {
                        form.AddEstimate();
                    }
                    else
                    {
                        form.Add();
                    }
                    // The form is shown only after it has been set up as a new order or estimate.
                    form.Show();
                }
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }
        }

        #endregion

        #region Designer generated code

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            // components holds the context menu and the image list, which InitializeComponent
            // created with it as their container.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(GlobalSearchUserControl));
            this.statusStrip1 = new System.Windows.Forms.StatusStrip();
            this.toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
            this.toolStripProgressBar1 = new System.Windows.Forms.ToolStripProgressBar();
            this.listView = new System.Windows.Forms.ListView();
            this.idColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.displayNameColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.typeColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.newToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.estimateToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.orderToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.selectToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.panel1 = new System.Windows.Forms.Panel();
            this.criteriaTextBox = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.statusStrip1.SuspendLayout();
            this.contextMenuStrip1.SuspendLayout();
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // statusStrip1
            // 
            this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripStatusLabel1,
            this.toolStripProgressBar1});
            this.statusStrip1.Location = new System.Drawing.Point(0, 532);
            this.statusStrip1.Name = "statusStrip1";
            this.statusStrip1.Size = new System.Drawing.Size(915, 22);
            this.statusStrip1.TabIndex = 3;
            this.statusStrip1.Text = "statusStrip1";
            // 
            // toolStripStatusLabel1
            // 
            this.toolStripStatusLabel1.Name = "toolStripStatusLabel1";
            this.toolStripStatusLabel1.Size = new System.Drawing.Size(900, 17);
            this.toolStripStatusLabel1.Spring = true;
            this.toolStripStatusLabel1.Text = "Ready";
            this.toolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // toolStripProgressBar1
            // 
            this.toolStripProgressBar1.Name = "toolStripProgressBar1";
            this.toolStripProgressBar1.Size = new System.Drawing.Size(100, 16);
            this.toolStripProgressBar1.Visible = false;
            // 
            // listView
            // 
            this.listView.AllowColumnReorder = true;
            this.listView.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.idColumnHeader,
            this.displayNameColumnHeader,
            this.typeColumnHeader});
            this.listView.ContextMenuStrip = this.contextMenuStrip1;
            this.listView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.listView.FullRowSelect = true;
            this.listView.Location = new System.Drawing.Point(0, 72);
            this.listView.MultiSelect = false;
            this.listView.Name = "listView";
            this.listView.Size = new System.Drawing.Size(915, 460);
            this.listView.SmallImageList = this.imageList1;
            this.listView.TabIndex = 2;
            this.listView.UseCompatibleStateImageBehavior = false;
            this.listView.View = System.Windows.Forms.View.Details;
            this.listView.VirtualMode = true;
            this.listView.ColumnClick += new System.Windows.Forms.ColumnClickEventHandler(this.listView_ColumnClick);
            this.listView.RetrieveVirtualItem += new System.Windows.Forms.RetrieveVirtualItemEventHandler(this.listView_RetrieveVirtualItem);
            this.listView.DoubleClick += new System.EventHandler(this.listView_DoubleClick);
            this.listView.KeyDown += new System.Windows.Forms.KeyEventHandler(this.listView_KeyDown);
            // 
            // idColumnHeader
            // 
            this.idColumnHeader.Text = "#";
            // 
            // displayNameColumnHeader
            // 
            this.displayNameColumnHeader.Text = "Item";
            this.displayNameColumnHeader.Width = 300;
            // 
            // typeColumnHeader
            // 
            this.typeColumnHeader.Text = "Type";
            this.typeColumnHeader.Width = 80;
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.newToolStripMenuItem,
            this.toolStripSeparator1,
            this.selectToolStripMenuItem});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new System.Drawing.Size(153, 76);
            this.contextMenuStrip1.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStrip1_Opening);
            // 
            // newToolStripMenuItem
            // 
            this.newToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.estimateToolStripMenuItem,
            this.orderToolStripMenuItem});
            this.newToolStripMenuItem.Name = "newToolStripMenuItem";
            this.newToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
            this.newToolStripMenuItem.Text = "New";
            // 
            // estimateToolStripMenuItem
            // 
            this.estimateToolStripMenuItem.Name = "estimateToolStripMenuItem";
            this.estimateToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
            this.estimateToolStripMenuItem.Text = "Estimate";
            this.estimateToolStripMenuItem.Click += new System.EventHandler(this.estimateToolStripMenuItem_Click);
            // 
            // orderToolStripMenuItem
            // 
            this.orderToolStripMenuItem.Name = "orderToolStripMenuItem";
            this.orderToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
            this.orderToolStripMenuItem.Text = "Order";
            this.orderToolStripMenuItem.Click += new System.EventHandler(this.orderToolStripMenuItem_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(149, 6);
            // 
            // selectToolStripMenuItem
            // 
            this.selectToolStripMenuItem.Image = global::MelriVio.Properties.Resources.openHS;
            this.selectToolStripMenuItem.Name = "selectToolStripMenuItem";
            this.selectToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
            this.selectToolStripMenuItem.Text = "Open";
            this.selectToolStripMenuItem.Click += new System.EventHandler(this.selectToolStripMenuItem_Click);
            // 
            // imageList1
            // 
            this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.imageList1.Images.SetKeyName(0, "Customer 16x16.png");
            this.imageList1.Images.SetKeyName(1, "wrench 16x16.png");
            this.imageList1.Images.SetKeyName(2, "Flag_blueHS.png");
            this.imageList1.Images.SetKeyName(3, "Supplier 16x16.png");
            this.imageList1.Images.SetKeyName(4, "pending_request_16x16_72.png");
            this.imageList1.Images.SetKeyName(5, "box 16x16.png");
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.criteriaTextBox);
            this.panel1.Controls.Add(this.label1);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Padding = new System.Windows.Forms.Padding(10);
            this.panel1.Size = new System.Drawing.Size(915, 72);
            this.panel1.TabIndex = 4;
            // 
            // criteriaTextBox
            // 
            this.criteriaTextBox.Dock = System.Windows.Forms.DockStyle.Top;
            this.criteriaTextBox.Location = new System.Drawing.Point(10, 35);
            this.criteriaTextBox.Name = "criteriaTextBox";
            this.criteriaTextBox.Size = new System.Drawing.Size(895, 22);
            this.criteriaTextBox.TabIndex = 1;
            this.criteriaTextBox.TextChanged += new System.EventHandler(this.criteriaTextBox_TextChanged);
            // 
            // label1
            // 
            this.label1.Dock = System.Windows.Forms.DockStyle.Top;
            this.label1.Location = new System.Drawing.Point(10, 10);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(895, 25);
            this.label1.TabIndex = 0;
            this.label1.Text = "Enter a value to search";
            // 
            // GlobalSearchUserControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.listView);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.statusStrip1);
            this.DoubleBuffered = true;
            this.Name = "GlobalSearchUserControl";
            this.Size = new System.Drawing.Size(915, 554);
            this.Load += new System.EventHandler(this.CustomerListUserControl_Load);
            this.statusStrip1.ResumeLayout(false);
            this.statusStrip1.PerformLayout();
            this.contextMenuStrip1.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        /// <summary>
        /// Container passed to the context menu and image list when they are created, and disposed
        /// in Dispose.
        /// </summary>
        private System.ComponentModel.IContainer components;

        private System.Windows.Forms.StatusStrip statusStrip1;
        private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel1;
        private ToolStripProgressBar toolStripProgressBar1;
        /// <summary>
        /// Runs in virtual mode, so its rows exist only as RetrieveVirtualItem builds them from the
        /// cache.
        /// </summary>
        private ListView listView;
        /// <summary>
        /// Its Index is compared with the clicked column to choose the Id sort.
        /// </summary>
        private ColumnHeader idColumnHeader;
        private ColumnHeader displayNameColumnHeader;
        private ContextMenuStrip contextMenuStrip1;
        private Panel panel1;
        /// <summary>
        /// Each change of its text longer than two characters starts a new search or queues one.
        /// </summary>
        private TextBox criteriaTextBox;
        private Label label1;
        private ToolStripMenuItem selectToolStripMenuItem;
        /// <summary>
        /// Holds the six row icons, looked up by the ImageIndex values set in RetrieveVirtualItem.
        /// </summary>
        private ImageList imageList1;
        private ColumnHeader typeColumnHeader;
        /// <summary>
        /// Parent of the Estimate and Order items; shown only when the selection allows a new
        /// order.
        /// </summary>
        private ToolStripMenuItem newToolStripMenuItem;
        private ToolStripMenuItem estimateToolStripMenuItem;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripMenuItem orderToolStripMenuItem;
        #endregion
    }
}
