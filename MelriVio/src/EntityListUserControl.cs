/*
 * Shows one site's rows of an entity type in a virtual list, loading them in the background page
 * by page and handing edits, deletes and selection commands to per-type forms and controls. Filter
 * queries are built at run time as expression trees over one shared parameter, so they can be
 * turned into database queries through DataContext. LoadCache counts the matching rows, then
 * OnDoWork appends pages to Cache under cacheLock while OnProgressChanged and OnRunWorkerCompleted
 * update the status strip and the list size. Setting the cache field to null resets the list,
 * since the Cache getter then hands out a new empty list.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.Linq;
using System.Linq;
using System.Linq.Expressions;
using System.Windows.Forms;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// The body shared by the main window's customer, stock, other item and technician lists,
    /// written like SupplierListUserControl: keyset paging by Id in the background, find words,
    /// letter bar, Active/Inactive/All, column sort, Go To and Select All/None/Invert. The entity
    /// must have the columns Id, SiteId and Inactive. Each column header's Tag names the property
    /// it shows.
    /// </summary>
    public abstract partial class EntityListUserControl<T> : DataListUserControl where T : class
    {
        /// <summary>
        /// Read by the list's virtual-item callback; a null field stands for "not loaded yet" and
        /// is replaced on the next Cache read.
        /// </summary>
        private List<T> cache;
        /// <summary>
        /// Guards the appends made on the worker thread and the list swap made by a column sort.
        /// </summary>
        private readonly object cacheLock = new object();
        /// <summary>
        /// The single parameter every built lambda uses; expressions from column() are valid only
        /// inside a lambda made over this same object.
        /// </summary>
        private static readonly ParameterExpression p = Expression.Parameter(typeof(T), "p");
        /// <summary>
        /// Compiled once per closed type into p =&gt; p.Id, so reading an Id needs no reflection
        /// per row.
        /// </summary>
        private static readonly Func<T, int> idOf = Expression.Lambda<Func<T, int>>(Expression.Property(p, "Id"), p).Compile();

        protected EntityListUserControl()
        {
            InitializeComponent();
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public List<T> Cache
        {
            get { return cache ?? (cache = new List<T>()); }
            set { cache = value; }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public List<int> SelectedIds
        {
            // Maps each selected row index through Cache to its Id, in the order SelectedIndices
            // gives them.
            get { return listView.SelectedIndices.Cast<int>().Select(i => idOf(Cache[i])).ToList(); }
        }

        /// <summary>The property the letter bar filters on.</summary>
        protected abstract string LetterProperty { get; }
        /// <summary>One find word matches when any of these string properties contains it.</summary>
        protected abstract string[] SearchProperties { get; }
        protected abstract bool CanCreate { get; }
        protected abstract bool CanDelete { get; }
        protected abstract DataItemForm CreateForm();
        protected abstract DataItemUserControl CreateItemControl();

        private static Expression<Func<T, bool>> where(Expression body)
        {
            return Expression.Lambda<Func<T, bool>>(body, p);
        }

        private static Expression column(string name)
        {
            return Expression.Property(p, name);
        }

        private IQueryable<T> byId(int id)
        {
            // Builds p => p.Id == id against the entity's table.
            return DataContext.GetTable<T>().Where(where(Expression.Equal(column("Id"), Expression.Constant(id))));
        }

        /// <summary>
        /// Rebuilt on every read. Every find word must match; the letter applies only without a
        /// find string.
        /// </summary>
        private IQueryable<T> baseQuery
        {
            get
            {
                // Each call builds a new query; with FindString "red bolt" and SearchProperties
                // {Name, Code} it becomes SiteId == site && (Name.Contains("red") || Name... wait
                IQueryable<T> query = DataContext.GetTable<T>().Where(where(Expression.Equal(column("SiteId"), Expression.Constant(CurrentSiteId))));
                if (!string.IsNullOrWhiteSpace(FindString))
                {
                    var contains = typeof(string).GetMethod("Contains", new[] { typeof(string) });
                    foreach (string term in FindString.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
                        query = query.Where(where(SearchProperties
                            .Select(name => (Expression)Expression.Call(column(name), contains, Expression.Constant(term)))
                            .Aggregate(Expression.OrElse)));
                }
                else if (!string.IsNullOrWhiteSpace(filterLetter))
                {
                    query = query.Where(where(Expression.Call(column(LetterProperty),
                        typeof(string).GetMethod("StartsWith", new[] { typeof(string) }), Expression.Constant(filterLetter))));
                }

                if (ActiveFilter != ActiveFilter.All)
                    query = query.Where(where(Expression.Equal(column("Inactive"), Expression.Constant(ActiveFilter == ActiveFilter.Inactive))));
                return query;
            }
        }

        public override void LoadCache()
        {
            TotalRows = baseQuery.Count();
            listView.SetSortIcon(0, SortOrder.Ascending);
            toolStripProgressBar1.Visible = true;
            toolStripStatusLabel1.Text = Resources.LoadingText;
            base.LoadCache();
        }

        public override void RefreshCache(bool clear)
        {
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

        /// <summary>
        /// One page of 256 rows per run, after the highest Id cached so far.
        /// </summary>
        protected override void OnDoWork(DoWorkEventArgs e)
        {
            int lastId;
            lock (cacheLock)
                lastId = Cache.Count > 0 ? Cache.Max(idOf) : -1;
            var items = baseQuery.Where(where(Expression.GreaterThan(column("Id"), Expression.Constant(lastId))))
                .OrderBy(Expression.Lambda<Func<T, int>>(column("Id"), p)).Take(256).ToList();
            e.Result = items.Count > 0;
            if (items.Count == 0)
                return;

            lock (cacheLock)
                Cache.AddRange(items);
            if (TotalRows <= 0)
                return;
            LoadCacheBackgroundWorker.ReportProgress((int)((double)Cache.Count / TotalRows * 100));
            base.OnDoWork(e);
        }

        protected override void OnProgressChanged(ProgressChangedEventArgs e)
        {
            toolStripProgressBar1.Value = Math.Min(100, e.ProgressPercentage);
            toolStripStatusLabel1.Text = string.Format("{0} {1:N0}/{2:N0}", Resources.LoadingText, Cache.Count, TotalRows);
            base.OnProgressChanged(e);
        }

        protected override void OnRunWorkerCompleted(RunWorkerCompletedEventArgs e)
        {
            listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
            if (e.Error == null && !e.Cancelled && (bool)e.Result)
            {
                base.OnRunWorkerCompleted(e);
                return;
            }

            toolStripProgressBar1.Visible = false;
            listView.Invalidate();
            if (e.Error != null)
                base.OnRunWorkerCompleted(e);
            updateCount();
        }

        protected override void OnCacheCountChanged()
        {
            updateCount();
            base.OnCacheCountChanged();
        }

        private void updateCount()
        {
            string filter = !string.IsNullOrWhiteSpace(FindString) ? string.Format("find: '{0}'", FindString)
                : !string.IsNullOrWhiteSpace(filterLetter) ? string.Format("letter: '{0}'", filterLetter) : null;
            toolStripStatusLabel1.Text = filter == null
                ? string.Format("{0}: {1:N0}", Resources.ItemsText, Cache.Count)
                : string.Format("{0}: {1:N0} ({2} {3})", Resources.ItemsText, Cache.Count, Resources.FilteredText, filter);
        }

        private object valueOf(T item, int columnIndex)
        {
            var name = listView.Columns[columnIndex].Tag as string;
            return name == null ? null : typeof(T).GetProperty(name).GetValue(item, null);
        }

        private void listView_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            // A reload that keeps the list's size (Refresh with clear false) shows blank rows until its rows arrive.
            if (e.ItemIndex > Cache.Count - 1)
            {
                e.Item = new ListViewItem();
                return;
            }

            var item = new ListViewItem();
            for (int i = 0; i < listView.Columns.Count; i++)
            {
                object value = valueOf(Cache[e.ItemIndex], i);
                string text = value is bool ? ((string)listView.Columns[i].Tag == "Inactive" ? ((bool)value).ToActive() : ((bool)value).ToYesNo())
                    : value is decimal ? ((decimal)value).ToString("N2")
                    : value is DateTime ? ((DateTime)value).ToShortDateString()
                    : Convert.ToString(value);
                if (i == 0)
                    item.Text = text;
                else
                    item.SubItems.Add(text);
            }
            e.Item = item;
        }

        /// <summary>
        /// Sorts the rows already loaded; the same column again flips the direction.
        /// </summary>
        private void listView_ColumnClick(object sender, ColumnClickEventArgs e)
        {
            sortOrder = e.Column == sortColumnIndex && sortOrder == SortOrder.Ascending ? SortOrder.Descending : SortOrder.Ascending;
            sortColumnIndex = e.Column;
            listView.SetSortIcon(sortColumnIndex, sortOrder);
            lock (cacheLock)
                Cache = sortOrder == SortOrder.Ascending
                    ? Cache.OrderBy(x => valueOf(x, e.Column)).ToList()
                    : Cache.OrderByDescending(x => valueOf(x, e.Column)).ToList();
            listView.Refresh();
        }

        private void alphaPanelUserControl1_LetterClick(object sender, LetterClickEventArgs e)
        {
            if (LoadCacheBackgroundWorker.IsBusy)
                CancelLoadCache();
            while (LoadCacheBackgroundWorker.IsBusy)
                Application.DoEvents();

            filterLetter = e.Value.Equals("All", StringComparison.OrdinalIgnoreCase) ? string.Empty : e.Value;
            cache = null;
            listView.VirtualListSize = 0;
            LoadCache();
        }

        private int indexOf(int id)
        {
            return Cache.FindIndex(x => idOf(x) == id);
        }

        /// <summary>
        /// Opens the selected rows; with none selected, asks for a number among the loaded rows.
        /// </summary>
        public override void Edit()
        {
            if (listView.SelectedIndices.Count > 0)
            {
                foreach (int index in listView.SelectedIndices)
                    show(Cache[index]);
                return;
            }

            var goToForm = new GoToForm { Text = Resources.OpenButtonText };
            if (goToForm.ShowDialog() != DialogResult.OK || goToForm.Id < 0)
                return;
            int found = indexOf(goToForm.Id);
            if (found == -1)
                MessageBox.Show(string.Format("Cannot find Item#: {0}", goToForm.Id), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            else
                show(Cache[found]);
        }

        /// <summary>
        /// Opens the record's window; its saves replace the row, found by Id wherever a sort has
        /// put it (or append it, for a record not in the list), and its delete removes it.
        /// </summary>
        private void show(T entity)
        {
            DataItemForm form = CreateForm();
            if (entity == null)
                form.Add();
            else
                form.Id = idOf(entity);
            form.Show();
            form.SaveChanges += (sender, e) =>
            {
                if (entity != null)
                    DataContext.Refresh(RefreshMode.OverwriteCurrentValues, entity);
                entity = byId(form.Id).FirstOrDefault();
                if (entity == null)
                    return;
                int index = indexOf(form.Id);
                if (index == -1)
                {
                    Cache.Add(entity);
                    listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
                    updateCount();
                }
                else
                {
                    Cache[index] = entity;
                    listView.RedrawItems(index, index, false);
                }
            };
            form.Deleted += (sender, e) =>
            {
                int index = indexOf(form.Id);
                if (index == -1)
                    return;
                Cache.RemoveAt(index);
                listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
                updateCount();
            };
        }

        public override void Add()
        {
            if (!CanCreate)
                return;
            show(null);
            base.Add();
        }

        public override void Delete()
        {
            int count = listView.SelectedIndices.Count;
            if (!CanDelete || count == 0)
                return;

            string text = count == 1 ? Resources.ConfirmDeleteItemText : string.Format(Resources.ConfirmDeleteMultipleItemsText, count);
            if (MessageBox.Show(text, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)
                return;

            try
            {
                Cursor = Cursors.WaitCursor;
                // From the highest index down, so removing a row leaves the others in place.
                foreach (int index in listView.SelectedIndices.Cast<int>().OrderByDescending(i => i).ToList())
                {
                    DataItemUserControl control = CreateItemControl();
                    control.Id = idOf(Cache[index]);
                    control.AfterDelete += (sender, e) =>
                    {
                        Cache.RemoveAt(index);
                        listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
                    };
                    control.Delete();
                }
            }
            finally
            {
                Invalidate();
                Cursor = Cursors.Default;
            }
            base.Delete();
        }

        public override void ClearSelection()
        {
            listView.SelectedIndices.Clear();
        }

        public override void SelectAll()
        {
            for (int i = 0; i < Cache.Count; i++)
                if (!listView.SelectedIndices.Contains(i))
                    listView.SelectedIndices.Add(i);
            listView.Focus();
            ActiveControl = listView;
        }

        public override void InvertSelection()
        {
            for (int i = 0; i < Cache.Count; i++)
            {
                if (listView.SelectedIndices.Contains(i))
                    listView.SelectedIndices.Remove(i);
                else
                    listView.SelectedIndices.Add(i);
            }
            ActiveControl = listView;
        }

        /// <summary>
        /// Selects the loaded row with this Id and scrolls it into view; an Id not loaded does
        /// nothing.
        /// </summary>
        public override void GoTo(int id)
        {
            int index = indexOf(id);
            if (index == -1)
                return;
            listView.EnsureVisible(index);
            listView.SelectedIndices.Clear();
            listView.SelectedIndices.Add(index);
            listView.Focus();
            ActiveControl = listView;
        }

        private void listView_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
            {
                Edit();
                e.SuppressKeyPress = true;
            }
        }

        private void contextMenuStrip1_Opening(object sender, CancelEventArgs e)
        {
            newToolStripMenuItem.Enabled = CanCreate;
            deleteToolStripMenuItem.Enabled = CanDelete;
        }
    }
}
