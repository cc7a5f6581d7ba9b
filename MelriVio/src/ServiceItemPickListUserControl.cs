/*
 * Lists the current site's service items in a virtual ListView and lets the user search them and
 * pick one. Typing three or more characters, or opening with a CustomerId, sets FindString and
 * calls LoadCache. OnDoWork then adds batches of up to 256 rows to Cache until a pass finds none,
 * while OnProgressChanged and OnRunWorkerCompleted update the status strip and the list size.
 * RetrieveVirtualItem builds rows on demand from Cache, and a column click replaces Cache with a
 * sorted copy. The loading passes and the sorting handler share Cache through cacheLock, and a
 * double click, Enter or the select menu item copies the chosen Cache entry to SelectedItem.
 */
using System;
using System.Collections.Generic;
using System.Linq.Expressions;
using System.Windows.Forms;
using System.ComponentModel;
using MelriVio.Data;
using System.Data.Linq;
using System.Linq;

namespace MelriVio
{
    public class ServiceItemPickListUserControl : PickListUserControl
    {
        /// <summary>
        /// Backing list for Cache; search and RefreshCache set it to null so the next read of Cache
        /// starts a new empty list.
        /// </summary>
        private List<ServiceItem> cache;
        /// <summary>
        /// Held by OnDoWork while it reads or extends Cache and by listView_ColumnClick while it
        /// swaps in a sorted copy, so a batch is never appended to a list that is being replaced.
        /// </summary>
        private readonly object cacheLock = new object();
        /// <summary>
        /// Set when the text changes during a load; OnRunWorkerCompleted clears it and runs search
        /// again once the running load reports no more rows.
        /// </summary>
        private bool resubmitFlag;

        private IContainer components;
        private StatusStrip statusStrip1;
        private ToolStripStatusLabel toolStripStatusLabel1;
        private ToolStripProgressBar toolStripProgressBar1;
        private ListView listView;
        private ColumnHeader idColumnHeader;
        private ColumnHeader makeColumnHeader;
        private ColumnHeader inspectionDueColumnHeader;
        private ColumnHeader activeColumnHeader;
        private ColumnHeader lastServicedColumnHeader;
        private ColumnHeader modelColumnHeader;
        private ColumnHeader yearColumnHeader;
        private ColumnHeader serialNumberColumnHeader;
        private ColumnHeader plateColumnHeader;
        private ImageList imageList1;
        private Panel panel1;
        private TextBox criteriaTextBox;
        private Label label1;
        private ColumnHeader customerColumnHeader;

        public ServiceItemPickListUserControl()
        {
            InitializeComponent();

            // Loads each ServiceItem's Customer in the same query, which the customer column, its
            // sort and the search filter on customer names read for every row. LINQ to SQL refuses
            // new load options once the DataContext has returned query results, so this is set in
            // the constructor.
            var loadOptions = new DataLoadOptions();
            loadOptions.LoadWith<ServiceItem>(o => o.Customer);
            DataContext.LoadOptions = loadOptions;
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public List<ServiceItem> Cache
        {
            // Creates the list on first read, so callers never get null from the getter; the
            // setter can still store null.
            get
            {
                if (cache == null)
                    cache = new List<ServiceItem>();

                return cache;
            }
            set
            {
                cache = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public int? CustomerId { get; set; }

        #region ListView Event Handlers

        /// <summary>
        /// In virtual mode the list view asks for each visible row by index. An index past the end
        /// of Cache, which can happen while Cache is reset or reloading, leaves e.Item unset.
        /// </summary>
        private void listView_RetrieveVirtualItem(
            object sender, 
            RetrieveVirtualItemEventArgs e)
        {
            if (Cache == null) return;

            if (e.ItemIndex > Cache.Count - 1)
                return;

            var serviceItem = Cache[e.ItemIndex];

            var item = new ListViewItem();
            // Sub-items follow the order of listView.Columns in InitializeComponent: Id, make,
            // model, year, serial, plate, customer, inspection due, last serviced, active.
            item.Text = serviceItem.Id.ToString();
            item.SubItems.Add(serviceItem.Make);
            item.SubItems.Add(serviceItem.Model);
            item.SubItems.Add(serviceItem.ModelYear.HasValue ? serviceItem.ModelYear.Value.ToString() : string.Empty);
            item.SubItems.Add(serviceItem.SerialNumber);
            item.SubItems.Add(serviceItem.PlateNumber);
            item.SubItems.Add(serviceItem.Customer == null ? string.Empty : serviceItem.Customer.FullName);
            item.SubItems.Add(serviceItem.InspectionDue.HasValue ? serviceItem.InspectionDue.Value.ToShortDateString() : string.Empty);
            item.SubItems.Add(serviceItem.LastServiced.HasValue ? serviceItem.LastServiced.Value.ToShortDateString() : string.Empty);
            item.SubItems.Add(serviceItem.Inactive.ToActive());
            item.ImageIndex = 1;

            e.Item = item;
        }

        private void listView_ColumnClick(object sender, ColumnClickEventArgs e)
        {
            // Clicking the same column again flips the direction; a different column starts
            // ascending. For example, Make twice gives ascending, then descending.
            if (e.Column == sortColumnIndex)
            {
                sortOrder = sortOrder == SortOrder.Ascending ? SortOrder.Descending : SortOrder.Ascending;
            }
            else
            {
                sortOrder = SortOrder.Ascending;
                sortColumnIndex = e.Column;
            }

            listView.SetSortIcon(sortColumnIndex, sortOrder);

            lock (cacheLock)
            {
            // Each branch builds a new list with ToList and assigns it to Cache, so row indices
            // change; showServiceItem relies on finding items by Id for this reason.
            if (sortColumnIndex == idColumnHeader.Index)
            {
                Cache = sortOrder == SortOrder.Ascending
                    ? Cache.OrderBy(p => p.Id).ToList()
                    : Cache.OrderByDescending(p => p.Id).ToList();
            }

            if (sortColumnIndex == makeColumnHeader.Index)
            {
                Cache = sortOrder == SortOrder.Ascending
                    ? Cache.OrderBy(p => p.Make).ToList()
                    : Cache.OrderByDescending(p => p.Make).ToList();
            }

            if (sortColumnIndex == modelColumnHeader.Index)
            {
                Cache = sortOrder == SortOrder.Ascending
                    ? Cache.OrderBy(p => p.Model).ToList()
                    : Cache.OrderByDescending(p => p.Model).ToList();
            }

            if (sortColumnIndex == yearColumnHeader.Index)
            {
                Cache = sortOrder == SortOrder.Ascending
                    ? Cache.OrderBy(p => p.ModelYear).ToList()
                    : Cache.OrderByDescending(p => p.ModelYear).ToList();
            }

            if (sortColumnIndex == serialNumberColumnHeader.Index)
            {
                Cache = sortOrder == SortOrder.Ascending
                    ? Cache.OrderBy(p => p.SerialNumber).ToList()            
                    : Cache.OrderByDescending(p => p.SerialNumber).ToList();
            }

            if (sortColumnIndex == plateColumnHeader.Index)
            {
                Cache = sortOrder == SortOrder.Ascending
                    ? Cache.OrderBy(p => p.PlateNumber).ToList()
                    : Cache.OrderByDescending(p => p.PlateNumber).ToList();
            }

            if (sortColumnIndex == inspectionDueColumnHeader.Index)
            {
                Cache = sortOrder == SortOrder.Ascending
                    ? Cache.OrderBy(p => p.InspectionDue).ToList()
                    : Cache.OrderByDescending(p => p.InspectionDue).ToList();
            }

            if (sortColumnIndex == lastServicedColumnHeader.Index)
            {
                Cache = sortOrder == SortOrder.Ascending
                    ? Cache.OrderBy(p => p.LastServiced).ToList()
                    : Cache.OrderByDescending(p => p.LastServiced).ToList();
            }

            // Inactive is a bool, so ascending puts false, the active items, first.
            if (sortColumnIndex == activeColumnHeader.Index)
            {
                Cache = sortOrder == SortOrder.Ascending
                    ? Cache.OrderBy(p => p.Inactive).ToList()
                    : Cache.OrderByDescending(p => p.Inactive).ToList();
            }

            // Rows with no customer get null keys, which the default string comparer orders before
            // any name when ascending.
            if (sortColumnIndex == customerColumnHeader.Index)
            {
                Cache = sortOrder == SortOrder.Ascending
                    ? Cache.OrderBy(p => p.Customer == null ? null : p.Customer.FirstName).ThenBy(p => p.Customer == null ? null : p.Customer.LastName).ToList()
                    : Cache.OrderByDescending(p => p.Customer == null ? null : p.Customer.FirstName).ThenByDescending(p => p.Customer == null ? null : p.Customer.LastName).ToList();
            }
            }

            // Redraws the visible rows, which RetrieveVirtualItem rebuilds from the re-ordered
            // Cache.
            listView.Refresh();
        }

        #endregion ListView Event Handlers

        #region UserControl Event Handlers

        private void ServiceItemPickListUserControl_Load(object sender, EventArgs e)
        {
            if (IsDesignMode)
                return;

            ActiveControl = criteriaTextBox;
            criteriaTextBox.Focus();

            // Opening for one customer pre-fills the search with that customer's full name, so the
            // list starts filtered by the name words; an unknown Id leaves the list empty until
            // the user types.
            if (CustomerId.HasValue)
            {
                var customer = DataContext.Customers.Where(p => p.Id == CustomerId.Value).FirstOrDefault();
                if (customer != null)
                {
                    FindString = customer.FullName;
                    LoadCache();
                }
            }

            serialNumberColumnHeader.Text = EditionWrapper.GetValue(ValueKind.SerialNumber);
            plateColumnHeader.Text = EditionWrapper.GetValue(ValueKind.PlateNumber);
        }

        private void editToolStripMenuItem_Click(object sender, EventArgs e)
        {
            showServiceItems();
        }

        /// <summary>
        /// Opens one edit form per selected row, using virtual indices into Cache.
        /// </summary>
        private void showServiceItems()
        {
            foreach (int index in listView.SelectedIndices)
            {
                showServiceItem(index);
            }
        }

        private void showServiceItem(int index)
        {
            // The item is looked up again by Id when the edit form saves, because sorting or
            // reloading can move it to another position.
            var serviceItem = Cache[index];
            if (serviceItem == null) return;

            var form = new ServiceItemForm();
            form.Id = serviceItem.Id;
            form.Show();
            // On save, the entity is refreshed from the database and the fresh row is written back
            // wherever it now sits in Cache. Only that one row is redrawn, and only if it lies
            // inside the current virtual size.
            form.SaveChanges += (sender, e) =>
            {
                DataContext.Refresh(RefreshMode.OverwriteCurrentValues, serviceItem);
                var current = Cache.FindIndex(p => p.Id == serviceItem.Id);
                if (current < 0) return;

                Cache[current] = DataContext.ServiceItems.Where(p => p.Id == form.Id).FirstOrDefault();

                if (current < listView.VirtualListSize)
                    listView.RedrawItems(current, current, false);
            };
        }

        private void listView_DoubleClick(object sender, EventArgs e)
        {
            SetSelectedItem();
        }

        /// <summary>
        /// The new item is looked up by the Id the form holds after saving. It is appended to the
        /// end of Cache whatever the current sort, and the list grows by one row.
        /// </summary>
        public override void Add()
        {
            var form = new ServiceItemForm();
            form.CustomerId = CustomerId;
            form.Add();
            form.Show();
            form.SaveChanges += (sender, e) =>
            {
                var item = DataContext.ServiceItems.Where(p => p.Id == form.Id).FirstOrDefault();
                if (item == null) return;

                Cache.Add(item);
                listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
                updateCount();
            };

            base.Add();
        }

        private void listView_KeyDown(object sender, KeyEventArgs e)
        {
            // Enter picks the selected row. SuppressKeyPress keeps the keystroke from reaching the
            // control as a key press.
            if (e.KeyCode.Equals(Keys.Return))
            {
                SetSelectedItem();
                e.SuppressKeyPress = true;
            }
        }

        private void criteriaTextBox_TextChanged(object sender, EventArgs e)
        {
            // Searches start at three characters, so one or two characters keep the current
            // results.
            if (criteriaTextBox.Text.Length <= 2) return;

            // While a load runs, it is asked to cancel and the search is deferred.
            // OnRunWorkerCompleted runs it with the text box contents at that moment, so only the
            // latest text is searched.
            if (LoadCacheBackgroundWorker.IsBusy)
            {
                LoadCacheBackgroundWorker.CancelAsync();

                resubmitFlag = true;

                return;
            }

            search();
        }

        private void search()
        {
            FindString = criteriaTextBox.Text;

            // The field, not the property, is cleared, so the next Cache read starts a new list.
            // Setting the virtual size to zero stops the list view asking for rows from the old
            // results.
            cache = null;

            listView.VirtualListSize = 0;

            LoadCache();
        }

        #endregion UserControl Event Handlers

        #region ContextualMenuStrip Event Handlers

        private void selectToolStripMenuItem_Click(object sender, EventArgs e)
        {
            SetSelectedItem();
        }

        #endregion ContextualMenuStrip Event Handlers

        public override void SetSelectedItem()
        {
            if (listView.SelectedIndices.Count != 1) return;

            SelectedItem = Cache[listView.SelectedIndices[0]];

            base.SetSelectedItem();
        }

        #region Data Methods

        private IQueryable<ServiceItem> baseQuery
        {
            get
            {
                // Every query is limited to CurrentSite.
                var query = DataContext.ServiceItems.Where(p => p.Site == CurrentSite);

                // FindString takes precedence over filterLetter. It is split on spaces and
                // hyphens, and each word adds its own Where, so a row must match every word. For
                // example, "Ford F-150" gives "Ford", "F" and "150".
                if (!string.IsNullOrWhiteSpace(FindString))
                {
                    char[] delimiterChars = { ' ', '-' };
                    string[] searchTermWords = FindString.Split(delimiterChars, StringSplitOptions.RemoveEmptyEntries);

                    foreach (string searchTerm in searchTermWords)
                        search(ref query, searchTerm);
                }
                else if (!string.IsNullOrWhiteSpace(filterLetter))
                {
                    query = query.Where(p => p.Make.StartsWith(filterLetter));
                }

                return query;
            }
        }

        /// <summary>
        /// One word matches if any of the eight text columns, including the customer's first or
        /// last name, contains it. Inside the expression tree the | operators become SQL OR
        /// conditions.
        /// </summary>
        private void search(ref IQueryable<ServiceItem> query, string searchTerm)
        {
            query = query.Where(p => p.Color.Contains(searchTerm)
            | p.Make.Contains(searchTerm)
            | p.Model.Contains(searchTerm)
            | p.Notes.Contains(searchTerm)
            | p.PlateNumber.Contains(searchTerm)
            | p.SerialNumber.Contains(searchTerm)
            | p.Customer.FirstName.Contains(searchTerm)
            | p.Customer.LastName.Contains(searchTerm));
        }

        public override void LoadCache()
        {
            // TotalRows is counted with the same filter before loading and is the denominator of
            // the progress percentage.
            TotalRows = baseQuery.Count();

            // Batches arrive in ascending Id order, so the icon shows Id ascending.
            listView.SetSortIcon(idColumnHeader.Index, SortOrder.Ascending);

            toolStripStatusLabel1.Text = Properties.Resources.LoadingText;

            base.LoadCache();
        }

        public override void RefreshCache(bool clear)
        {
            // Keeps cancelling and pumping messages until the worker has stopped, so no running
            // pass can add rows to the list that is about to be discarded.
            while (LoadCacheBackgroundWorker.IsBusy)
            {
                LoadCacheBackgroundWorker.CancelAsync();
                Application.DoEvents();
            }

            cache = null;

            if (clear)
                listView.VirtualListSize = 0;

            base.RefreshCache(clear);
        }

        protected override void OnDoWork(DoWorkEventArgs e)
        {
            // -1 means an empty cache, so the first pass fetches the lowest Ids. Max is used
            // instead of the last element because Cache may have been re-sorted by another column.
            int lastId = -1;
            lock (cacheLock)
            {
                if (Cache.Count > 0)
                {
                    lastId = Cache.Max(p => p.Id);
                }
            }

            // Keyset paging: each pass fetches the next 256 rows with an Id above the highest
            // cached one, so sorting by another column mid-load does not make the next batch skip
            // or repeat rows.
            var items = baseQuery.Where(p => p.Id > lastId).OrderBy(p => p.Id).Take(256).ToList();
            // A false result marks the end of the load in OnRunWorkerCompleted.
            if (items.Count == 0)
            {
                e.Result = false;
                return;
            }

            lock (cacheLock)
            {
                Cache.AddRange(items);
            }

            e.Result = true;

            int percent;

            // With no counted rows there is no percentage, so the pass ends here without reporting
            // progress or calling the base handler.
            if (TotalRows <= 0)
                return;

            // Example: 512 cached rows of 2000 gives 25.6, which the cast truncates to 25.
            percent = (int)(((double)Cache.Count / TotalRows) * 100);

            LoadCacheBackgroundWorker.ReportProgress(percent);

            base.OnDoWork(e);
        }

        protected override void OnProgressChanged(ProgressChangedEventArgs e)
        {
            toolStripProgressBar1.Value = e.ProgressPercentage;
            // Shows the loading text followed by counts such as 512/2,000; N0 adds the culture's
            // thousands separator.
            toolStripStatusLabel1.Text = string.Format("{0} {1:N0}/{2:N0}", Properties.Resources.LoadingText, Cache.Count, TotalRows);

            base.OnProgressChanged(e);
        }

        protected override void OnRunWorkerCompleted(RunWorkerCompletedEventArgs e)
        {
            // The list size follows Cache after every pass, so rows appear as each batch arrives.
            listView.SetVirtualListSizeWithoutRefresh(Cache.Count);

            var moreBatches = (bool)e.Result;

            if (!moreBatches)
            {
                toolStripProgressBar1.Visible = false;
                updateCount();

                if (resubmitFlag)
                {
                    resubmitFlag = false;
                    search();
                }
                else
                {
                    // When a finished search has exactly one match, it is selected and focused so
                    // that Enter picks it at once.
                    if (Cache.Count == 1)
                    {
                        ActiveControl = listView;
                        listView.Focus();
                        listView.SelectedIndices.Add(0);
                    }
                }

                return;
            }

            // The base handler runs only while passes still return rows.
            base.OnRunWorkerCompleted(e);
        }

        /// <summary>
        /// Shows the row count, plus the active filter when there is one. If both a letter and a
        /// find string are set, only the find string is shown, matching baseQuery, which ignores
        /// the letter then.
        /// </summary>
        private void updateCount()
        {
            if (!string.IsNullOrWhiteSpace(filterLetter) || !string.IsNullOrWhiteSpace(FindString))
            {
                string action = string.Empty;

                if (!string.IsNullOrWhiteSpace(filterLetter))
                {
                    action = string.Format("letter: '{0}' ", filterLetter);
                }

                if (!string.IsNullOrWhiteSpace(FindString))
                {
                    action = string.Format("find: '{0}' ", FindString);
                }

                action = action.Trim();

                toolStripStatusLabel1.Text = string.Format("{0}: {1:N0} ({2} {3})",
                    Properties.Resources.ItemsText, Cache.Count, 
                    Properties.Resources.FilteredText, action);
            }
            else
            {
                toolStripStatusLabel1.Text = string.Format("{0}: {1:N0}", Properties.Resources.ItemsText, Cache.Count);
            }
        }

        #endregion Data Methods

        #region Component Designer generated code

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer-built layout: the search panel is docked at the top, the status strip at the
        /// bottom, and the virtual-mode ListView fills the rest. Its column order must match the
        /// sub-items added in listView_RetrieveVirtualItem.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ServiceItemPickListUserControl));
            this.statusStrip1 = new System.Windows.Forms.StatusStrip();
            this.toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
            this.toolStripProgressBar1 = new System.Windows.Forms.ToolStripProgressBar();
            this.listView = new System.Windows.Forms.ListView();
            this.idColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.makeColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.modelColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.yearColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.serialNumberColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.plateColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.customerColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.inspectionDueColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.lastServicedColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.activeColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.panel1 = new System.Windows.Forms.Panel();
            this.criteriaTextBox = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.statusStrip1.SuspendLayout();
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
            this.toolStripStatusLabel1.Size = new System.Drawing.Size(798, 17);
            this.toolStripStatusLabel1.Spring = true;
            this.toolStripStatusLabel1.Text = "Ready";
            this.toolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // toolStripProgressBar1
            // 
            this.toolStripProgressBar1.Name = "toolStripProgressBar1";
            this.toolStripProgressBar1.Size = new System.Drawing.Size(100, 16);
            // 
            // listView
            // 
            this.listView.AllowColumnReorder = true;
            this.listView.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.idColumnHeader,
            this.makeColumnHeader,
            this.modelColumnHeader,
            this.yearColumnHeader,
            this.serialNumberColumnHeader,
            this.plateColumnHeader,
            this.customerColumnHeader,
            this.inspectionDueColumnHeader,
            this.lastServicedColumnHeader,
            this.activeColumnHeader});
            this.listView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.listView.FullRowSelect = true;
            this.listView.HideSelection = false;
            this.listView.Location = new System.Drawing.Point(0, 72);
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
            // makeColumnHeader
            // 
            this.makeColumnHeader.Text = "Make";
            this.makeColumnHeader.Width = 110;
            // 
            // modelColumnHeader
            // 
            this.modelColumnHeader.Text = "Model";
            this.modelColumnHeader.Width = 110;
            // 
            // yearColumnHeader
            // 
            this.yearColumnHeader.Text = "Year";
            // 
            // serialNumberColumnHeader
            // 
            this.serialNumberColumnHeader.Text = "Serial Number";
            this.serialNumberColumnHeader.Width = 80;
            // 
            // plateColumnHeader
            // 
            this.plateColumnHeader.Text = "Plate";
            this.plateColumnHeader.Width = 80;
            // 
            // customerColumnHeader
            // 
            this.customerColumnHeader.Text = "Customer";
            this.customerColumnHeader.Width = 180;
            // 
            // inspectionDueColumnHeader
            // 
            this.inspectionDueColumnHeader.Text = "Inspection Due";
            this.inspectionDueColumnHeader.Width = 110;
            // 
            // lastServicedColumnHeader
            // 
            this.lastServicedColumnHeader.Text = "Last Serviced";
            this.lastServicedColumnHeader.Width = 110;
            // 
            // activeColumnHeader
            // 
            this.activeColumnHeader.Text = "Active";
            this.activeColumnHeader.Width = 86;
            // 
            // imageList1
            // 
            this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.imageList1.Images.SetKeyName(0, "wrench 16x16.png");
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
            this.panel1.TabIndex = 5;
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
            this.label1.Text = "Enter a value to search for:";
            // 
            // ServiceItemPickListUserControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.listView);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.statusStrip1);
            this.DoubleBuffered = true;
            this.Name = "ServiceItemPickListUserControl";
            this.Size = new System.Drawing.Size(915, 554);
            this.Load += new System.EventHandler(this.ServiceItemPickListUserControl_Load);
            this.statusStrip1.ResumeLayout(false);
            this.statusStrip1.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
