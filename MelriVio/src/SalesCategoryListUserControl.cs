/*
 * Shows one site's sales categories in a virtual list view, loaded into an in-memory cache in
 * batches by the base class's background worker. OnDoWork runs once per batch: it reads the next
 * 256 rows past the highest cached Id and appends them under cacheLock, while the UI thread may
 * re-sort the same cache on a column click. Each call to RetrieveVirtualItem builds one row on
 * demand from the cache by index. Changing the letter filter or refreshing first stops the worker,
 * then drops the cache and reloads from an empty list. Open, add and delete keep the cache in step
 * by finding rows by Id or index when the edit forms raise their events.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Linq.Expressions;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    public partial class SalesCategoryListUserControl : DataListUserControl
    {
        /// <summary>
        /// Rows loaded so far, in the order the list view shows them; a row's position here is its
        /// virtual item index.
        /// </summary>
        private List<SalesCategory> cache;
        /// <summary>
        /// Guards the cache while the worker appends a batch and while a column click swaps in a
        /// sorted copy.
        /// </summary>
        private readonly object cacheLock = new object();

        public SalesCategoryListUserControl()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Hidden from the designer so that it neither shows nor serializes the list. The getter
        /// creates an empty list on first use, so it never returns null, even after the setter or
        /// RefreshCache has set the field to null.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public List<SalesCategory> Cache
        {
            get
            {
                if (cache == null)
                {
                    cache = new List<SalesCategory>();
                }
                return cache;
            }
            set
            {
                cache = value;
            }
        }

        private void listView_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            if (Cache == null) return;
            // The list view can ask for an index past the cache's end while its virtual size and
            // the cache are briefly out of step; such rows are left empty.
            if (e.ItemIndex > Cache.Count - 1) return;
            var item = Cache[e.ItemIndex];
            var li = new ListViewItem();
            li.Text = item.Id.ToString();
            li.SubItems.Add(item.Name);
            li.SubItems.Add(item.Tax1 ? "Yes" : "No");
            li.SubItems.Add(item.Tax2 ? "Yes" : "No");
            // N2 gives two decimals with group separators, for example 1234.5 shows as 1,234.50.
            li.SubItems.Add(item.Markup.ToString("N2"));
            li.SubItems.Add(item.Margin.ToString("N2"));
            li.SubItems.Add(item.ExcludeFromShopCalc ? "Yes" : "No");
            li.SubItems.Add(item.Inactive.ToActive());
            e.Item = li;
        }

        /// <summary>
        /// Rebuilt on each read, so it always uses the current site and letter. For example, letter
        /// "B" keeps only names starting with B; an empty or blank letter applies no name filter.
        /// </summary>
        private IQueryable<SalesCategory> baseQuery
        {
            get
            {
                var query = from p in DataContext.SalesCategories where p.Site == CurrentSite select p;
                if (!string.IsNullOrWhiteSpace(filterLetter))
                {
                    query = query.Where(p => p.Name.StartsWith(filterLetter));
                }
                return query;
            }
        }

        public override void LoadCache()
        {
            // Counted with the current filter so that progress percentages and the "n/total"
            // status refer to the rows this load can actually reach.
            TotalRows = baseQuery.Count();
            // Batches arrive in ascending Id order, so the sort icon starts on that column.
            listView.SetSortIcon(idColumnHeader.Index, SortOrder.Ascending);
            toolStripStatusLabel1.Text = Resources.LoadingText;
            base.LoadCache();
        }

        public override void RefreshCache(bool clear)
        {
            // Keeps cancelling and pumping messages until the worker stops, so that no batch still
            // in progress can be appended to the fresh list created after the cache is dropped.
            while (LoadCacheBackgroundWorker.IsBusy)
            {
                LoadCacheBackgroundWorker.CancelAsync();
                Application.DoEvents();
            }
            cache = null;
            // With clear, the list view is emptied at once; without it, rows stay visible until
            // the reload sets the new size.
            if (clear) listView.VirtualListSize = 0;
            base.RefreshCache(clear);
        }

        protected override void OnDoWork(DoWorkEventArgs e)
        {
            // Paging is keyed on the highest Id cached so far, so re-sorting the cache before
            // loading finishes does not change where the next batch starts.
            var lastId = -1;
            lock (cacheLock)
            {
                if (Cache.Count > 0)
                {
                    lastId = Cache.Max(p => p.Id);
                }
            }
            // Filters to Ids above the highest one cached, sorts by Id and takes 256. With 300
            // matching rows, the first pass loads Ids up to the 256th and the second loads the
            // remaining 44.
            var items = baseQuery
                .Where(p => p.Id > lastId)
                .OrderBy(p => p.Id)
                .Take(256)
                .ToList();
            if (items.Count > 0)
            {
                lock (cacheLock)
                {
                    Cache.AddRange(items);
                }
                // A true result tells OnRunWorkerCompleted that more rows may follow; an empty
                // batch gives false, which ends loading.
                e.Result = true;

                if (TotalRows > 0)
                {
                    // Percentage of the total loaded, truncated: 512 cached of 1,000 gives 51.
                    var progress = (int)(((double)Cache.Count / (double)TotalRows) * 100D);
                    LoadCacheBackgroundWorker.ReportProgress(progress);
                    base.OnDoWork(e);
                }
            }
            else
            {
                e.Result = false;
            }
        }

        protected override void OnProgressChanged(ProgressChangedEventArgs e)
        {
            // Shows the reported percentage and a status such as the loading text followed by
            // 512/1,000.
            toolStripProgressBar1.Value = e.ProgressPercentage;
            toolStripStatusLabel1.Text = string.Format("{0} {1:N0}/{2:N0}", Resources.LoadingText, Cache.Count, TotalRows);
            base.OnProgressChanged(e);
        }

        protected override void OnRunWorkerCompleted(RunWorkerCompletedEventArgs e)
        {
            // The list view's size follows the cache after every batch, so newly loaded rows
            // become reachable by index.
            listView.SetVirtualListSizeWithoutRefresh(Cache.Count);

            // False means the last batch was empty: loading is finished, so the progress bar is
            // hidden and the final count is shown instead of passing on to the base handler.
            if ((bool)e.Result == false)
            {
                toolStripProgressBar1.Visible = false;
                updateCount();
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
        /// Writes the item count to the status bar, with the active filter in brackets when a
        /// letter or a find string is set.
        /// </summary>
        private void updateCount()
        {
            if (!string.IsNullOrWhiteSpace(filterLetter) ||
                !string.IsNullOrWhiteSpace(FindString))
            {
                var criteria = string.Empty;
                if (!string.IsNullOrWhiteSpace(filterLetter))
                {
                    criteria = string.Format("letter: '{0}' ", filterLetter);
                }
                if (!string.IsNullOrWhiteSpace(FindString))
                {
                    criteria = string.Format("find: '{0}' ", FindString);
                }
                criteria = criteria.Trim();
                toolStripStatusLabel1.Text = string.Format("{0}: {1:N0} ({2} {3})", Resources.ItemsText, Cache.Count, Resources.FilteredText, criteria);
            }
            else
            {
                toolStripStatusLabel1.Text = string.Format("{0}: {1:N0}", Resources.ItemsText, Cache.Count);
            }
        }

        private void listView_ColumnClick(object sender, ColumnClickEventArgs e)
        {
            // Clicking the sorted column again flips the direction; clicking another column starts
            // ascending. For example, Name, then Name, gives A to Z and then Z to A.
            if (e.Column == sortColumnIndex)
            {
                sortOrder = (sortOrder == SortOrder.Ascending ? SortOrder.Descending : SortOrder.Ascending);
            }
            else
            { 
                sortOrder = SortOrder.Ascending;
                sortColumnIndex = e.Column;
            }
            listView.SetSortIcon(sortColumnIndex, sortOrder);

            // Each branch replaces Cache with a sorted copy inside the lock, so a batch that the
            // worker appends during the sort goes to whichever list is current when its lock is
            // taken. Boolean columns sort false before true, so Active ascending lists rows with
            // Inactive false first.
            lock (cacheLock)
            {
            if (sortColumnIndex == idColumnHeader.Index)
            {
                Cache = (sortOrder == SortOrder.Ascending ?
                            Cache.OrderBy(p => p.Id).ToList() :
                            Cache.OrderByDescending(p => p.Id).ToList());
            }
            if (sortColumnIndex == nameColumnHeader.Index)
            {
                Cache = (sortOrder == SortOrder.Ascending ?
                            Cache.OrderBy(p => p.Name).ToList() :
                            Cache.OrderByDescending(p => p.Name).ToList());
            }
            if (sortColumnIndex == tax1ColumnHeader.Index)
            {
                Cache = (sortOrder == SortOrder.Ascending ?
                            Cache.OrderBy(p => p.Tax1).ToList() :
                            Cache.OrderByDescending(p => p.Tax1).ToList());
            }
            if (sortColumnIndex == tax2ColumnHeader.Index)
            {
                Cache = (sortOrder == SortOrder.Ascending ?
                            Cache.OrderBy(p => p.Tax2).ToList() :
                            Cache.OrderByDescending(p => p.Tax2).ToList());
            }
            if (sortColumnIndex == markupColumnHeader.Index)
            {
                Cache = (sortOrder == SortOrder.Ascending ?
                            Cache.OrderBy(p => p.Markup).ToList() :
                            Cache.OrderByDescending(p => p.Markup).ToList());
            }
            if (sortColumnIndex == marginColumnHeader.Index)
            {
                Cache = (sortOrder == SortOrder.Ascending ?
                            Cache.OrderBy(p => p.Margin).ToList() :
                            Cache.OrderByDescending(p => p.Margin).ToList());
            }
            if (sortColumnIndex == excludeColumnHeader.Index)
            {
                Cache = (sortOrder == SortOrder.Ascending ?
                            Cache.OrderBy(p => p.ExcludeFromShopCalc).ToList() :
                            Cache.OrderByDescending(p => p.ExcludeFromShopCalc).ToList());
            }
            if (sortColumnIndex == activeColumnHeader.Index)
            {
                Cache = (sortOrder == SortOrder.Ascending ?
                            Cache.OrderBy(p => p.Inactive).ToList() :
                            Cache.OrderByDescending(p => p.Inactive).ToList());
            }
            }
            // Virtual rows are built from the cache on demand, so a repaint is enough to show the
            // new order.
            listView.Refresh();
        }

        private void SalesCategoryListUserControl_Load(object sender, EventArgs e)
        {
            if (IsDesignMode) return;
        }

        private void alphaPanelUserControl1_LetterClick(object sender, LetterClickEventArgs e)
        {
            // The filter must not change while a batch is being read, so any load is cancelled and
            // the UI thread pumps messages until the worker has stopped.
            if (LoadCacheBackgroundWorker.IsBusy)
            {
                CancelLoadCache();
            }
            while (LoadCacheBackgroundWorker.IsBusy)
            {
                Application.DoEvents();
            }
            // The "All" letter, in any case, clears the filter; any other value becomes the name
            // prefix used by baseQuery.
            if (e.Value.Equals("All", StringComparison.OrdinalIgnoreCase))
            {
                filterLetter = string.Empty;
            }
            else
            {
                filterLetter = e.Value;
            }
            // The old rows do not match the new filter, so the cache and the list view are emptied
            // before LoadCache recounts and reloads.
            cache = null;
            listView.VirtualListSize = 0;
            LoadCache();
        }

        private void editToolStripMenuItem_Click(object sender, EventArgs e)
        {
            showSalesCategories();
        }

        /// <summary>
        /// Opens one edit form for each selected row, with a wait cursor while they open.
        /// </summary>
        private void showSalesCategories()
        {
            Cursor = Cursors.WaitCursor;
            foreach (int index in listView.SelectedIndices)
            {
                showSalesCategory(index);
            }
            Cursor = Cursors.Default;
        }

        private void showSalesCategory(int index)
        {
            // The handlers below look the row up again by Id, so a cache that is later re-sorted,
            // reloaded or shortened still has the right row updated or removed.
            var salesCategory = Cache[index];
            if (salesCategory == null) return;
            var form = new SalesCategoryForm();
            form.Id = salesCategory.Id;
            form.Show();
            form.SaveChanges += (sender, e) => 
            {
                // Refreshes the tracked entity from the database, then reads the row again by Id
                // and puts that copy into the cache.
                DataContext.Refresh(System.Data.Linq.RefreshMode.OverwriteCurrentValues, salesCategory);
                index = Cache.FindIndex(p => p.Id == form.Id);
                if (index == -1) return;
                Cache[index] = DataContext.SalesCategories.Where(p => p.Id == form.Id).FirstOrDefault();
                listView.RedrawItems(index, index, false);
            };
            form.Deleted += (sender, e) =>
            {
                // A deleted row is dropped from the cache and the list view shrinks by one; a row
                // no longer cached is ignored.
                index = Cache.FindIndex(p => p.Id == form.Id);
                if (index == -1) return;
                Cache.RemoveAt(index);
                listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
            };
        }

        private void listView_DoubleClick(object sender, EventArgs e)
        {
            showSalesCategories();
        }

        /// <summary>
        /// Opens an empty form for a new category and keeps it wired to the cache after it is
        /// shown.
        /// </summary>
        public override void Add()
        {
            var form = new SalesCategoryForm();
            form.Add();
            form.Show();
            // index is looked up by Id on each event: -1 until the first save adds the new row;
            // later saves of the same form replace that row wherever it now is.
            var index = -1;
            form.SaveChanges += (sender, e) =>
            {
                // A save whose Id cannot be read back leaves the cache untouched.
                var newEntity = DataContext.SalesCategories.Where(p => p.Id == form.Id).FirstOrDefault();
                if (newEntity == null) return;
                index = Cache.FindIndex(p => p.Id == form.Id);
                if (index == -1)
                {
                    Cache.Add(newEntity);
                    OnCacheCountChanged();
                    listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
                    updateCount();
                    return;
                }
                DataContext.Refresh(System.Data.Linq.RefreshMode.OverwriteCurrentValues, newEntity);
                Cache[index] = DataContext.SalesCategories.Where(p => p.Id == form.Id).FirstOrDefault();
                listView.RedrawItems(index, index, false);
            };
            form.Deleted += (sender, e) =>
            {
                index = Cache.FindIndex(p => p.Id == form.Id);
                if (index == -1) return;
                Cache.RemoveAt(index);
                listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
            };
            base.Add();
        }

        public override void Edit()
        { 
            showSalesCategories();
            base.Edit();
        }

        private void listView_KeyDown(object sender, KeyEventArgs e)
        {
            // Enter opens the selected rows, and suppressing the key press stops the keystroke
            // from going further to the list.
            if (e.KeyCode.Equals(Keys.Enter))
            {
                Edit();
                e.SuppressKeyPress = true;
            }
        }

        private void addToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Add();
        }

        private void deleteItems()
        {
            // Nothing happens with no selection; one row gets the single-item prompt, and more
            // rows get the multi-item prompt with the count filled in.
            var itemCount = listView.SelectedIndices.Count;
            if (itemCount == 0) return;

            string msg;
            if (itemCount == 1)
            {
                msg = Resources.ConfirmDeleteItemText;
            }
            else
            {
                msg = string.Format(Resources.ConfirmDeleteMultipleItemsText, itemCount);
            }
            if (MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)
                return;

            try
            {
                Cursor = Cursors.WaitCursor;

                // The selected indices are copied first because removing rows changes the list
                // view's size while the loop is still running.
                var selectedItems = new int[itemCount];
                listView.SelectedIndices.CopyTo(selectedItems, 0);

                // Deletes from the highest index down, so each RemoveAt leaves the lower indices
                // still to be processed in place. For example, with rows 2 and 5 selected, 5 is
                // removed first, and row 2 is still row 2.
                for (var index = itemCount - 1; index >= 0; index--)
                {
                    deleteItem(selectedItems[index]);
                }
            }
            finally
            {
                Invalidate();
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Returns the result of the delete; the cache row at the given index is removed only when
        /// the control raises AfterDelete.
        /// </summary>
        private bool deleteItem(int index)
        {
            var salesCategory = Cache[index];
            if (salesCategory == null) return false;

            var userControl = new SalesCategoryUserControl();
            userControl.Id = salesCategory.Id;
            userControl.AfterDelete += (sender, e) =>
            {
                Cache.RemoveAt(index);
                listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
            };
            return userControl.Delete();
        }

        private void refreshToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Clears the visible list at once and reloads all rows for the current filter.
            RefreshCache(true);
        }

        public override void Delete()
        {
            deleteItems();
            base.Delete();
        }

        private void deleteToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Delete();
        }
    }
}
