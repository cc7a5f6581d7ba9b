/*
 * Shows the current site's service items in a virtual-mode ListView whose rows are drawn on demand
 * from an in-memory cache. LoadCache counts the rows matching the filters and starts the base
 * class's background loader, and OnDoWork adds rows to the cache in batches of 256 ordered by Id.
 * Progress and completion handlers on the UI thread update the status strip and grow the list to
 * the cache size. The cache is shared between the worker and UI handlers through a lock, and
 * column clicks re-sort only the rows loaded so far. Open, add and delete actions run separate
 * forms whose events patch cache entries by Id.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.Linq;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;


namespace MelriVio
{
	public class ServiceItemListUserControl : DataListUserControl
	{
		/// <summary>
		/// Raised by the Estimate and Order items of the context menu with this control as sender
		/// and empty event args.
		/// </summary>
		public event EventHandler NewEstimateRequested;
		public event EventHandler NewOrderRequested;

		/// <summary>
		/// Holds the loaded rows in display order: list row i is drawn from element i. Null means
		/// "start over"; the Cache getter replaces it with an empty list.
		/// </summary>
		private List<ServiceItem> cache;
		/// <summary>
		/// Guards the worker's Max and AddRange against a column sort swapping in a newly sorted
		/// list at the same time.
		/// </summary>
		private readonly object cacheLock = new object();

		private System.ComponentModel.IContainer components = null;
		private System.Windows.Forms.StatusStrip statusStrip1;
		private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel1;
		private System.Windows.Forms.ToolStripProgressBar toolStripProgressBar1;
		private System.Windows.Forms.ListView listView;
		private System.Windows.Forms.ColumnHeader idColumnHeader;
		private System.Windows.Forms.ColumnHeader makeColumnHeader;
		private System.Windows.Forms.ColumnHeader inspectionDueColumnHeader;
		private System.Windows.Forms.ColumnHeader activeColumnHeader;
		private System.Windows.Forms.ColumnHeader lastServicedColumnHeader;
		private System.Windows.Forms.ColumnHeader modelColumnHeader;
		private System.Windows.Forms.ColumnHeader yearColumnHeader;
		private System.Windows.Forms.ColumnHeader serialNumberColumnHeader;
		private System.Windows.Forms.ColumnHeader plateColumnHeader;
		private AlphaPanelUserControl alphaPanelUserControl1;
		private System.Windows.Forms.ImageList imageList1;
		private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
		private System.Windows.Forms.ToolStripMenuItem openServiceItemToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
		private System.Windows.Forms.ToolStripMenuItem newToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem newServiceItemToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
		private System.Windows.Forms.ToolStripMenuItem estimateToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem orderToolStripMenuItem;
		private System.Windows.Forms.ColumnHeader customerColumnHeader;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator3;
		private System.Windows.Forms.ToolStripMenuItem refreshToolStripMenuItem;
		private System.Windows.Forms.ToolStripMenuItem deleteToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator4;

		/// <summary>
		/// Customer is loaded together with each service item so that showing a row's customer name
		/// or sorting by customer needs no extra query per row. LINQ to SQL only accepts
		/// LoadOptions before the DataContext runs its first query, so this is set in the
		/// constructor.
		/// </summary>
		public ServiceItemListUserControl()
		{
			InitializeComponent();

			var options = new DataLoadOptions();
			options.LoadWith<ServiceItem>(o => o.Customer);
			this.DataContext.LoadOptions = options;
		}

		/// <summary>
		/// The getter never returns null, because it creates an empty list on demand. The setter
		/// may store null to drop the cache, or a new list after a column sort.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public List<ServiceItem> Cache
		{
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

		/// <summary>
		/// When set, baseQuery keeps only this customer's items and Add fills it in as the new
		/// item's customer.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public int? CustomerId { get; set; }

		/// <summary>
		/// Builds a row only when the list asks for it. The sub-items must follow the column order
		/// set in InitializeComponent: Id, Make, Model, Year, Serial Number, Plate, Customer,
		/// Inspection Due, Last Serviced, Active. An index past the end of the cache leaves e.Item
		/// unset.
		/// </summary>
		private void listView_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
		{
			if (Cache == null)
				return;

			if (e.ItemIndex > Cache.Count - 1)
				return;

			var serviceItem = Cache[e.ItemIndex];

			var item = new ListViewItem();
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

		/// <summary>
		/// Rebuilt on every read from the current filters. A non-blank find string takes
		/// precedence, so the letter filter is ignored while one is set. The customer and active
		/// filters then narrow either result. For example, the find string "ford  blue" gives two
		/// terms, and an item is kept only if both "ford" and "blue" appear in some searched field.
		/// </summary>
		IQueryable<ServiceItem> baseQuery
		{
			get
			{
				IQueryable<ServiceItem> query = DataContext.ServiceItems.Where(p => p.Site == this.CurrentSite);
				if (!string.IsNullOrWhiteSpace(this.FindString))
				{
					// RemoveEmptyEntries drops the gaps left by repeated spaces, so no empty term
					// reaches Contains.
					var searchTerms = FindString.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
					foreach (var term in searchTerms)
						search(ref query, term);
				}
				else if (!string.IsNullOrWhiteSpace(filterLetter))
				{
					query = query.Where(p => p.Make.StartsWith(filterLetter));
				}

				if (CustomerId.HasValue)
					query = query.Where(p => p.CustomerId == CustomerId.Value);

				if (ActiveFilter != ActiveFilter.All)
					query = query.Where(p => p.Inactive == (ActiveFilter == ActiveFilter.Inactive));

				return query;
			}
		}

		/// <summary>
		/// Adds one Where clause that is true when the term occurs in any of the eight fields. The
		/// query is passed by ref so that each call stacks onto the caller's query, which ANDs the
		/// terms together. Each clause captures its own searchTerm parameter.
		/// </summary>
		void search(ref IQueryable<ServiceItem> query, string searchTerm)
		{
			query = query.Where(p => p.Color.Contains(searchTerm) |
				p.Make.Contains(searchTerm) |
				p.Model.Contains(searchTerm) |
				p.Notes.Contains(searchTerm) |
				p.PlateNumber.Contains(searchTerm) |
				p.SerialNumber.Contains(searchTerm) |
				p.Customer.FirstName.Contains(searchTerm) |
				p.Customer.LastName.Contains(searchTerm));
		}

		/// <summary>
		/// TotalRows is counted before the base load starts, so OnDoWork has a total for its
		/// percentages. The sort icon is reset to Id ascending because batches arrive in Id order.
		/// </summary>
		public override void LoadCache()
		{
			this.TotalRows = baseQuery.Count();
			listView.SetSortIcon(idColumnHeader.Index, SortOrder.Ascending);
			toolStripStatusLabel1.Text = Properties.Resources.LoadingText;
			base.LoadCache();
		}

		/// <summary>
		/// CancelAsync only asks the worker to stop. DoEvents keeps pumping messages so the
		/// worker's completion can run on the UI thread and IsBusy can clear. With clear set, the
		/// list size drops to zero before the base reloads.
		/// </summary>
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
		/// Runs on the worker thread. e.Result is false when a batch comes back empty, which marks
		/// the end of loading, and true after a batch has been added.
		/// </summary>
		protected override void OnDoWork(DoWorkEventArgs e)
		{
			int lastId = -1;
			lock (cacheLock)
			{
				if (Cache.Count > 0)
					lastId = Cache.Max(p => p.Id);
			}
			// Keyset paging: each batch takes the next 256 rows whose Id is above the highest
			// cached one, ordered by Id, whatever order a sort has put the cache in; an empty
			// cache starts from -1, so the first batch begins at the lowest Id.
			var items = baseQuery.Where(p => p.Id > lastId).OrderBy(p => p.Id).Take(256).ToList();
			if (items.Count == 0)
			{
				e.Result = false;
				return;
			}

			lock (cacheLock)
			{
				this.Cache.AddRange(items);
			}
			e.Result = true;

			// With no positive total to measure against, the method returns here, before reporting
			// progress or calling the base.
			if (TotalRows <= 0)
				return;

			// For example, 512 cached rows out of a TotalRows of 2000 give 0.256 × 100 = 25.6,
			// which truncates to 25.
			int percent = (int)(((double)Cache.Count / (double)TotalRows) * 100.0);
			LoadCacheBackgroundWorker.ReportProgress(percent);

			base.OnDoWork(e);
		}

		/// <summary>
		/// Runs on the UI thread. The label shows the loading text followed by counts with group
		/// separators, such as 512/2,000.
		/// </summary>
		protected override void OnProgressChanged(ProgressChangedEventArgs e)
		{
			toolStripProgressBar1.Value = e.ProgressPercentage;
			toolStripStatusLabel1.Text = string.Format("{0} {1:N0}/{2:N0}", Properties.Resources.LoadingText,
				Cache.Count, this.TotalRows);
			base.OnProgressChanged(e);
		}

		protected override void OnRunWorkerCompleted(RunWorkerCompletedEventArgs e)
		{
			// The list is resized to the cache on every completion, so rows from the latest batch
			// become reachable.
			listView.SetVirtualListSizeWithoutRefresh(Cache.Count);

			// A false result means the last batch was empty and loading is finished: the progress
			// bar is hidden and the label switches to the final count.
			if (!((bool)e.Result))
			{
				toolStripProgressBar1.Visible = false;
				updateCount();
			}
			else
			{
				base.OnRunWorkerCompleted(e);
			}
		}

		protected override void OnCacheCountChanged()
		{
			updateCount();
			base.OnCacheCountChanged();
		}

		/// <summary>
		/// When both a letter and a find string are set, the find description overwrites the letter
		/// one, which matches the precedence used in baseQuery. The label reads as the items text
		/// and the count, followed by the filtered text and either letter: 'F' or find: 'ford' when
		/// a filter is active.
		/// </summary>
		private void updateCount()
		{
			if (!String.IsNullOrWhiteSpace(this.filterLetter) || !String.IsNullOrWhiteSpace(this.FindString))
			{
				string filter = string.Empty;
				if (!string.IsNullOrWhiteSpace(this.filterLetter))
					filter = string.Format("letter: '{0}' ", this.filterLetter);
				if (!string.IsNullOrWhiteSpace(this.FindString))
					filter = string.Format("find: '{0}' ", this.FindString);

				filter = filter.Trim();

				this.toolStripStatusLabel1.Text = String.Format("{0}: {1:N0} ({2} {3})", MelriVio.Properties.Resources.ItemsText,
					Cache.Count, MelriVio.Properties.Resources.FilteredText, filter);
			}
			else
			{
				this.toolStripStatusLabel1.Text = String.Format("{0}: {1:N0}", MelriVio.Properties.Resources.ItemsText,
					Cache.Count);
			}
		}

		/// <summary>
		/// Clicking the current sort column flips its direction, and clicking a different column
		/// starts ascending. Only the rows already loaded are sorted. The sorted copy replaces
		/// Cache under the lock, and batches that arrive later are appended after the sorted rows.
		/// At most one branch matches, because each header has its own index.
		/// </summary>
		private void listView_ColumnClick(object sender, ColumnClickEventArgs e)
		{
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
			if (sortColumnIndex == idColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.Id).ToList() :
					Cache.OrderByDescending(p => p.Id).ToList();
			}

			if (sortColumnIndex == makeColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.Make).ToList() :
					Cache.OrderByDescending(p => p.Make).ToList();
			}

			if (sortColumnIndex == modelColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.Model).ToList() :
					Cache.OrderByDescending(p => p.Model).ToList();
			}

			if (sortColumnIndex == yearColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.ModelYear).ToList() :
					Cache.OrderByDescending(p => p.ModelYear).ToList();
			}

			if (sortColumnIndex == serialNumberColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.SerialNumber).ToList() :
					Cache.OrderByDescending(p => p.SerialNumber).ToList();
			}

			if (sortColumnIndex == plateColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.PlateNumber).ToList() :
					Cache.OrderByDescending(p => p.PlateNumber).ToList();
			}

			if (sortColumnIndex == inspectionDueColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.InspectionDue).ToList() :
					Cache.OrderByDescending(p => p.InspectionDue).ToList();
			}

			if (sortColumnIndex == lastServicedColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.LastServiced).ToList() :
					Cache.OrderByDescending(p => p.LastServiced).ToList();
			}

			if (sortColumnIndex == activeColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.Inactive).ToList() :
					Cache.OrderByDescending(p => p.Inactive).ToList();
			}

			if (sortColumnIndex == customerColumnHeader.Index)
			{
				// Customer sorting is by first name, then by last name, in the same direction.
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.Customer.FirstName).ThenBy(p => p.Customer.LastName).ToList() :
					Cache.OrderByDescending(p => p.Customer.FirstName).ThenByDescending(p => p.Customer.LastName).ToList();
			}
			}

			// The list shows rows by index, so a redraw is enough for it to pick up the new order.
			listView.Refresh();
		}

		/// <summary>
		/// Does nothing in the designer or before the control has a parent. When hosted directly on
		/// a TabPage, the letter panel is hidden and the status strip is restyled to blend with the
		/// page.
		/// </summary>
		private void ServiceItemListUserControl_Load(object sender, EventArgs e)
		{
			if (IsDesignMode)
				return;

			if (this.Parent == null)
				return;

			if (this.Parent.GetType().Equals(typeof(TabPage)))
			{
				this.statusStrip1.SizingGrip = false;
				this.statusStrip1.BackColor = SystemColors.Window;
				this.alphaPanelUserControl1.Visible = false;
			}

			newServiceItemToolStripMenuItem.Text = EditionWrapper.GetValue("NewServiceItemButtonText",
				Properties.Resources.NewServiceItemButtonText);
			serialNumberColumnHeader.Text = EditionWrapper.GetValue(ValueKind.SerialNumber);
			plateColumnHeader.Text = EditionWrapper.GetValue(ValueKind.PlateNumber);
		}

		/// <summary>
		/// Any running load is cancelled and waited out before the filter changes, so no batch
		/// built for the old filter reaches the new cache. "All", in any letter case, clears the
		/// letter. The cache and list size are reset before reloading.
		/// </summary>
		private void alphaPanelUserControl1_LetterClick(object sender, LetterClickEventArgs e)
		{
			if (LoadCacheBackgroundWorker.IsBusy)
				CancelLoadCache();

			while (LoadCacheBackgroundWorker.IsBusy)
				Application.DoEvents();

			if(e.Value.Equals("All", StringComparison.OrdinalIgnoreCase))
				this.filterLetter = string.Empty;
			else
				this.filterLetter = e.Value;
			
			cache = null;
			listView.VirtualListSize = 0;

			this.LoadCache();
		}

		private void editToolStripMenuItem_Click(object sender, EventArgs e)
		{
			showServiceItems();
		}

		/// <summary>
		/// With nothing selected, the user is asked for an Id, which is looked up only among loaded
		/// rows, so an item that has not been loaded yet is reported as not found. Otherwise one
		/// form opens for each selected row.
		/// </summary>
		void showServiceItems()
		{
			this.Cursor = Cursors.WaitCursor;

			if (listView.SelectedIndices.Count == 0)
			{
				var form = new GoToForm();
				form.Text = MelriVio.Properties.Resources.OpenButtonText;
				if (form.ShowDialog() == DialogResult.OK && form.Id >= 0)
				{
					var index = -1;
					for (int i = 0; i < this.Cache.Count; i++)
					{
						if (this.Cache[i].Id == form.Id)
						{
							index = i;
							break;
						}
					}

					if (index == -1)
					{
						MessageBox.Show(string.Format("Cannot find Item#: {0}", form.Id), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
					}
					else
						showServiceItem(index);
				}
			}
			else
			{
				foreach (int index in listView.SelectedIndices)
					showServiceItem(index);
			}

			this.Cursor = Cursors.Default;
		}

		/// <summary>
		/// Opens a non-modal editor. While it is open, rows may be sorted or removed, so each
		/// handler looks the row up again by Id instead of trusting the original index. After a
		/// save, the entity is refreshed in the DataContext so the re-query returns the stored
		/// values, and only that row is redrawn.
		/// </summary>
		void showServiceItem(int index)
		{
			var serviceItem = Cache[index];
			if (serviceItem == null)
				return;

			var form = new ServiceItemForm();
			form.Id = serviceItem.Id;
			form.Show();
			form.SaveChanges += (sender, e) =>
				{
					DataContext.Refresh(RefreshMode.OverwriteCurrentValues, serviceItem);
					index = this.Cache.FindIndex(p => p != null && p.Id == form.Id);
					if (index == -1)
						return;
					this.Cache[index] = this.DataContext.ServiceItems.Where(p => p.Id == form.Id).FirstOrDefault();
					listView.RedrawItems(index, index, false);
				};
			form.Deleted += (sender, e) =>
				{
					index = this.Cache.FindIndex(p => p != null && p.Id == form.Id);
					if (index == -1)
						return;

					this.Cache.RemoveAt(index);
					this.listView.SetVirtualListSizeWithoutRefresh(this.Cache.Count);
				};
		}

		private void listView_DoubleClick(object sender, EventArgs e)
		{
			showServiceItems();
		}

		/// <summary>
		/// Returns silently if the user's role cannot create service items. The new item's customer
		/// comes from the CustomerId filter first, otherwise from the first selected row.
		/// </summary>
		public override void Add()
		{
			if (!Core.AuthenticatedUser.Role.ServiceItemsCanCreate)
				return;

			var form = new ServiceItemForm();
			if (CustomerId.HasValue)
				form.CustomerId = CustomerId;
			else if (listView.SelectedIndices.Count > 0)
			{
				var item = Cache[listView.SelectedIndices[0]];
				if (item != null)
					form.CustomerId = item.CustomerId;
			}
			form.Add();
			form.Show();
			// Each event looks the item's row up by Id; -1 marks an item that is not in the cache
			// yet. The first save appends it, and later saves replace it wherever it now is.
			int index = -1;
			form.SaveChanges += (sender, e) =>
				{
					// Nothing happens if no item with the form's Id can be found.
					var serviceItem = DataContext.ServiceItems.Where(p => p.Id == form.Id).FirstOrDefault();
					if (serviceItem == null)
						return;

					index = this.Cache.FindIndex(p => p != null && p.Id == form.Id);
					if (index == -1)
					{
						Cache.Add(serviceItem);
						OnCacheCountChanged();
						this.listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
						updateCount();
					}
					else
					{
						DataContext.Refresh(RefreshMode.OverwriteCurrentValues, serviceItem);
						this.Cache[index] = this.DataContext.ServiceItems.Where(p => p.Id == form.Id).FirstOrDefault();
						listView.RedrawItems(index, index, false);
					}
				};

			form.Deleted += (sender, e) =>
			{
				index = this.Cache.FindIndex(p => p != null && p.Id == form.Id);
				if (index == -1)
					return;

				this.Cache.RemoveAt(index);
				this.listView.SetVirtualListSizeWithoutRefresh(this.Cache.Count);
			};

			base.Add();
		}

		public override void Edit()
		{
			showServiceItems();
			base.Edit();
		}

		/// <summary>
		/// Toggles the selection of every cached row one index at a time, then gives the list
		/// focus.
		/// </summary>
		public override void InvertSelection()
		{
			for (int i = 0; i < Cache.Count; i++)
			{
				if (listView.SelectedIndices.Contains(i))
					listView.SelectedIndices.Remove(i);
				else
					listView.SelectedIndices.Add(i);
			}

			this.ActiveControl = listView;
		}

		public override void ClearSelection()
		{
			listView.SelectedIndices.Clear();
		}

		public override void SelectAll()
		{
			for (int i = 0; i < Cache.Count; i++)
			{
				if (!listView.SelectedIndices.Contains(i))
					listView.SelectedIndices.Add(i);
			}

			listView.Focus();
			this.ActiveControl = listView;
		}

		/// <summary>
		/// Looks only among loaded rows and does nothing if the Id is not there. Otherwise it
		/// scrolls to the row and makes it the only selected one.
		/// </summary>
		public override void GoTo(int id)
		{
			var index = -1;
			for (int i = 0; i < this.Cache.Count; i++)
			{
				if (this.Cache[i].Id == id)
				{
					index = i;
					break;
				}
			}

			if (index == -1)
				return;

			listView.EnsureVisible(index);
			listView.SelectedIndices.Clear();
			listView.SelectedIndices.Add(index);
			listView.Focus();
			this.ActiveControl = listView;
		}

		private void listView_KeyDown(object sender, KeyEventArgs e)
		{
			// Enter opens the selection via Edit, and SuppressKeyPress stops the key from being
			// processed any further.
			if (Keys.Return.Equals(e.KeyCode))
			{
				this.Edit();
				e.SuppressKeyPress = true;
			}
		}

		private void openServiceItemToolStripMenuItem_Click(object sender, EventArgs e)
		{
			showServiceItems();
		}

		private void newServiceItemToolStripMenuItem_Click(object sender, EventArgs e)
		{
			this.Add();
		}

		/// <summary>
		/// With no subscribers, nothing happens.
		/// </summary>
		protected void OnNewEstimateRequested()
		{
			if (NewEstimateRequested != null)
				NewEstimateRequested(this, new EventArgs());
		}

		protected void OnNewOrderRequested()
		{
			if (NewOrderRequested != null)
				NewOrderRequested(this, new EventArgs());
		}

		private void estimateToolStripMenuItem_Click(object sender, EventArgs e)
		{
			this.OnNewEstimateRequested();
		}

		private void orderToolStripMenuItem_Click(object sender, EventArgs e)
		{
			this.OnNewOrderRequested();
		}

		/// <summary>
		/// Maps each selected row index to the Id of the cached item at that position.
		/// </summary>
		public List<int> SelectedIds
		{
			get
			{
				var ids = new List<int>();
				foreach (var index in this.listView.SelectedIndices)
					ids.Add(Cache[(int)index].Id);
				return ids;
			}
		}

		/// <summary>
		/// Asks once for the whole selection, using the single-item text or the multi-item text
		/// with the count filled in. The indices are copied first because deleting rows changes the
		/// live selection. The copy is walked from last to first, so that with indices in ascending
		/// order, removing a row never shifts one still waiting. For example, with rows 2 and 5
		/// selected, row 5 goes first and row 2 still points at the same item.
		/// </summary>
		private void deleteItems()
		{
			var count = this.listView.SelectedIndices.Count;
			if (count == 0)
				return;

			var prompt = count == 1 ? Properties.Resources.ConfirmDeleteItemText :
				string.Format(Properties.Resources.ConfirmDeleteMultipleItemsText, count);
			if (MessageBox.Show(prompt,
				Application.ProductName,
				MessageBoxButtons.YesNo,
				MessageBoxIcon.Warning) == DialogResult.No)
				return;

			try
			{
				this.Cursor = Cursors.WaitCursor;
				int[] indices = new int[count];

				this.listView.SelectedIndices.CopyTo(indices, 0);

				for (int i = count - 1; i >= 0; i--)
					deleteItem(indices[i]);
			}
			finally
			{
				this.Invalidate();
				this.Cursor = Cursors.Default;
			}
		}

		/// <summary>
		/// The actual delete is done by a ServiceItemUserControl for the item's Id. Its AfterDelete
		/// handler removes the row at the captured index and shrinks the list. The method returns
		/// what control.Delete reports, or false for a null cache entry.
		/// </summary>
		private bool deleteItem(int index)
		{
			var serviceItem = Cache[index];
			if (serviceItem == null)
				return false;

			var control = new ServiceItemUserControl();
			control.Id = serviceItem.Id;
			control.AfterDelete += (sender, e) =>
			{
				this.Cache.RemoveAt(index);
				this.listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
			};
			return control.Delete();
		}

		public override void Delete()
		{
			// Returns silently if the user's role cannot delete service items.
			if (!Core.AuthenticatedUser.Role.ServiceItemsCanDelete)
				return;

			deleteItems();
			base.Delete();
		}

		private void refreshToolStripMenuItem_Click(object sender, EventArgs e)
		{
			this.RefreshCache(true);
		}

		private void deleteToolStripMenuItem_Click(object sender, EventArgs e)
		{
			this.Delete();
		}

		/// <summary>
		/// Enabled states are read from the user's role each time the menu opens.
		/// </summary>
		private void contextMenuStrip1_Opening(object sender, CancelEventArgs e)
		{
			this.newServiceItemToolStripMenuItem.Enabled = Core.AuthenticatedUser.Role.ServiceItemsCanCreate;
			this.estimateToolStripMenuItem.Enabled = Core.AuthenticatedUser.Role.OrdersCanCreateEstimate;
			this.orderToolStripMenuItem.Enabled = Core.AuthenticatedUser.Role.OrdersCanCreateOrder;
			this.deleteToolStripMenuItem.Enabled = Core.AuthenticatedUser.Role.ServiceItemsCanDelete;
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
		/// VirtualMode makes the list take its rows from RetrieveVirtualItem. The column order set
		/// here must match the order in which that handler adds sub-items.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ServiceItemListUserControl));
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
			this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
			this.newToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.newServiceItemToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
			this.estimateToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.orderToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
			this.openServiceItemToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
			this.deleteToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator4 = new System.Windows.Forms.ToolStripSeparator();
			this.refreshToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.imageList1 = new System.Windows.Forms.ImageList(this.components);
			this.alphaPanelUserControl1 = new AlphaPanelUserControl();
			this.statusStrip1.SuspendLayout();
			this.contextMenuStrip1.SuspendLayout();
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
			this.listView.ContextMenuStrip = this.contextMenuStrip1;
			this.listView.Dock = System.Windows.Forms.DockStyle.Fill;
			this.listView.FullRowSelect = true;
			this.listView.HideSelection = false;
			this.listView.Location = new System.Drawing.Point(0, 0);
			this.listView.Name = "listView";
			this.listView.Size = new System.Drawing.Size(882, 532);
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
			// contextMenuStrip1
			// 
			this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.newToolStripMenuItem,
			this.toolStripSeparator1,
			this.openServiceItemToolStripMenuItem,
			this.toolStripSeparator3,
			this.deleteToolStripMenuItem,
			this.toolStripSeparator4,
			this.refreshToolStripMenuItem});
			this.contextMenuStrip1.Name = "contextMenuStrip1";
			this.contextMenuStrip1.Size = new System.Drawing.Size(153, 132);
			this.contextMenuStrip1.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStrip1_Opening);
			// 
			// newToolStripMenuItem
			// 
			this.newToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.newServiceItemToolStripMenuItem,
			this.toolStripSeparator2,
			this.estimateToolStripMenuItem,
			this.orderToolStripMenuItem});
			this.newToolStripMenuItem.Name = "newToolStripMenuItem";
			this.newToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.newToolStripMenuItem.Text = "New";
			// 
			// newServiceItemToolStripMenuItem
			// 
			this.newServiceItemToolStripMenuItem.Image = MelriVio.Properties.Resources.wrench_16x16;
			this.newServiceItemToolStripMenuItem.Name = "newServiceItemToolStripMenuItem";
			this.newServiceItemToolStripMenuItem.Size = new System.Drawing.Size(138, 22);
			this.newServiceItemToolStripMenuItem.Text = "Service Item";
			this.newServiceItemToolStripMenuItem.Click += new System.EventHandler(this.newServiceItemToolStripMenuItem_Click);
			// 
			// toolStripSeparator2
			// 
			this.toolStripSeparator2.Name = "toolStripSeparator2";
			this.toolStripSeparator2.Size = new System.Drawing.Size(135, 6);
			// 
			// estimateToolStripMenuItem
			// 
			this.estimateToolStripMenuItem.Name = "estimateToolStripMenuItem";
			this.estimateToolStripMenuItem.Size = new System.Drawing.Size(138, 22);
			this.estimateToolStripMenuItem.Text = "Estimate";
			this.estimateToolStripMenuItem.Click += new System.EventHandler(this.estimateToolStripMenuItem_Click);
			// 
			// orderToolStripMenuItem
			// 
			this.orderToolStripMenuItem.Name = "orderToolStripMenuItem";
			this.orderToolStripMenuItem.Size = new System.Drawing.Size(138, 22);
			this.orderToolStripMenuItem.Text = "Order";
			this.orderToolStripMenuItem.Click += new System.EventHandler(this.orderToolStripMenuItem_Click);
			// 
			// toolStripSeparator1
			// 
			this.toolStripSeparator1.Name = "toolStripSeparator1";
			this.toolStripSeparator1.Size = new System.Drawing.Size(149, 6);
			// 
			// openServiceItemToolStripMenuItem
			// 
			this.openServiceItemToolStripMenuItem.Image = MelriVio.Properties.Resources.openHS;
			this.openServiceItemToolStripMenuItem.Name = "openServiceItemToolStripMenuItem";
			this.openServiceItemToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.openServiceItemToolStripMenuItem.Text = "Open...";
			this.openServiceItemToolStripMenuItem.Click += new System.EventHandler(this.openServiceItemToolStripMenuItem_Click);
			// 
			// toolStripSeparator3
			// 
			this.toolStripSeparator3.Name = "toolStripSeparator3";
			this.toolStripSeparator3.Size = new System.Drawing.Size(149, 6);
			// 
			// deleteToolStripMenuItem
			// 
			this.deleteToolStripMenuItem.Image = MelriVio.Properties.Resources.DeleteHS;
			this.deleteToolStripMenuItem.Name = "deleteToolStripMenuItem";
			this.deleteToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.deleteToolStripMenuItem.Text = "Delete";
			this.deleteToolStripMenuItem.Click += new System.EventHandler(this.deleteToolStripMenuItem_Click);
			// 
			// toolStripSeparator4
			// 
			this.toolStripSeparator4.Name = "toolStripSeparator4";
			this.toolStripSeparator4.Size = new System.Drawing.Size(149, 6);
			// 
			// refreshToolStripMenuItem
			// 
			this.refreshToolStripMenuItem.Image = MelriVio.Properties.Resources._112_RefreshArrow_Blue_16x16_72;
			this.refreshToolStripMenuItem.Name = "refreshToolStripMenuItem";
			this.refreshToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.refreshToolStripMenuItem.Text = "Refresh";
			this.refreshToolStripMenuItem.Click += new System.EventHandler(this.refreshToolStripMenuItem_Click);
			// 
			// imageList1
			// 
			this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
			this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
			this.imageList1.Images.SetKeyName(0, "wrench 16x16.png");
			// 
			// alphaPanelUserControl1
			// 
			this.alphaPanelUserControl1.BackColor = System.Drawing.Color.FromArgb(241, 243, 245);
			this.alphaPanelUserControl1.Dock = System.Windows.Forms.DockStyle.Right;
			this.alphaPanelUserControl1.Location = new System.Drawing.Point(882, 0);
			this.alphaPanelUserControl1.Name = "alphaPanelUserControl1";
			this.alphaPanelUserControl1.Size = new System.Drawing.Size(33, 532);
			this.alphaPanelUserControl1.TabIndex = 4;
			this.alphaPanelUserControl1.LetterClick += new System.EventHandler<LetterClickEventArgs>(this.alphaPanelUserControl1_LetterClick);
			// 
			// ServiceItemListUserControl
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.listView);
			this.Controls.Add(this.alphaPanelUserControl1);
			this.Controls.Add(this.statusStrip1);
			this.DoubleBuffered = true;
			this.Name = "ServiceItemListUserControl";
			this.Size = new System.Drawing.Size(915, 554);
			this.Load += new System.EventHandler(this.ServiceItemListUserControl_Load);
			this.statusStrip1.ResumeLayout(false);
			this.statusStrip1.PerformLayout();
			this.contextMenuStrip1.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}
}
