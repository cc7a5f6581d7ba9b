/*
 * Shows the current site's suppliers in a virtual-mode list view backed by an in-memory list that
 * a background worker fills one page at a time. baseQuery builds the filter from the find terms or
 * the clicked letter, plus the active filter. LoadCache counts the matching rows, each OnDoWork
 * run appends up to 256 of them, and OnRunWorkerCompleted grows the virtual list size, stopping
 * once a run finds nothing. listView_RetrieveVirtualItem builds each visible row from the cache on
 * demand. Column clicks reorder the cache in memory, and the open, add and delete handlers patch
 * single entries when a form raises its events.
 */
#region

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.Linq;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;
using Resources = MelriVio.Properties.Resources;

#endregion

namespace MelriVio
{
	public class SupplierListUserControl : DataListUserControl
	{
		/// <summary>
		/// Loaded suppliers in display order: row i of the virtual list view is element i. Setting
		/// the field to null drops every row, and the Cache getter then recreates an empty list.
		/// </summary>
		private List<Supplier> cache;
		/// <summary>
		/// Held while the worker reads the highest Id or appends a page, and while a column click
		/// swaps in a sorted copy, so neither step sees the other half done.
		/// </summary>
		private readonly object cacheLock = new object();
		private IContainer components;
		private ListView listView;
		private ColumnHeader idColumnHeader;
		private ColumnHeader nameColumnHeader;
		private ColumnHeader addressColumnHeader;
		private ColumnHeader phone1ColumnHeader;
		private ColumnHeader activeColumnHeader;
		private ColumnHeader phone2ColumnHeader;
		private ColumnHeader cityColumnHeader;
		private ColumnHeader provinceColumnHeader;
		private ColumnHeader countryColumnHeader;
		private ColumnHeader postalCodeColumnHeader;
		private AlphaPanelUserControl alphaPanelUserControl1;
		private ImageList imageList1;
		private StatusStrip statusStrip1;
		private ToolStripStatusLabel toolStripStatusLabel1;
		private ToolStripProgressBar toolStripProgressBar1;
		private ContextMenuStrip contextMenuStrip1;
		private ToolStripMenuItem openSupplierToolStripMenuItem;
		private ToolStripSeparator toolStripSeparator1;
		private ToolStripMenuItem newToolStripMenuItem;
		private ToolStripMenuItem newSupplierToolStripMenuItem;
		private ToolStripSeparator toolStripSeparator2;
		private ToolStripMenuItem stockItemToolStripMenuItem;
		private ToolStripMenuItem otherItemToolStripMenuItem;
		private ToolStripSeparator toolStripSeparator3;
		private ToolStripMenuItem refreshToolStripMenuItem;
		private ToolStripMenuItem deleteToolStripMenuItem;
		private ToolStripSeparator toolStripSeparator4;

		public SupplierListUserControl()
		{
			InitializeComponent();
		}

		#region Properties

		/// <summary>
		/// The getter never returns null: it replaces a null field with a new empty list. Code that
		/// nulls the field (RefreshCache, a letter click) therefore gets an empty cache on its next
		/// read.
		/// </summary>
		[Browsable(false)] [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)] public List<Supplier> Cache
		{
			get
			{
				if (cache == null)
				{
					cache = new List<Supplier>();
				}

				return cache;
			}
			set { cache = value; }
		}

		#endregion

		#region Events

		/// <summary>
		/// The list view calls this in virtual mode for each row it needs to draw. An index past
		/// the end of the cache leaves e.Item unset. The subitems must follow the column order set
		/// in InitializeComponent: Id, Name, Address, City, Province, Country, PostalCode, Phone1,
		/// Phone2, Active.
		/// </summary>
		private void listView_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
		{
			if (Cache == null)
			{
				return;
			}

			if (e.ItemIndex > Cache.Count - 1)
			{
				return;
			}

			Supplier supplier = Cache[e.ItemIndex];

			ListViewItem item = new ListViewItem();
			item.Text = supplier.Id.ToString();
			item.SubItems.Add(supplier.Name);
			item.SubItems.Add(supplier.Address);
			item.SubItems.Add(supplier.City);
			item.SubItems.Add(supplier.Province);
			item.SubItems.Add(supplier.Country);
			item.SubItems.Add(supplier.PostalCode);
			item.SubItems.Add(supplier.Phone1Display);
			item.SubItems.Add(supplier.Phone2Display);
			item.SubItems.Add(supplier.Inactive.ToActive());
			item.ImageIndex = 1;

			e.Item = item;
		}
		
		#endregion

		#region Methods

		/// <summary>
		/// The query is rebuilt on every read from CurrentSite, FindString, filterLetter and
		/// ActiveFilter, so each paging run uses the filters in force at that moment. A find string
		/// takes precedence: when both are set, the letter is ignored. Each space-separated term
		/// adds its own Where, so terms are ANDed while the fields within one term are ORed. For
		/// example, "main 123" keeps suppliers that have "main" in some field and "123" in some
		/// field.
		/// </summary>
		private IQueryable<Supplier> baseQuery
		{
			get
			{
				IQueryable<Supplier> query = DataContext.Suppliers.Where(p=>p.Site == CurrentSite);

				if (!string.IsNullOrWhiteSpace(FindString))
				{
					char[] trimChars = {' '};
					string[] terms = FindString.Split(trimChars, StringSplitOptions.RemoveEmptyEntries);

					foreach (string term in terms)
					{
						search(ref query, term);
					}
				}
				else if (!string.IsNullOrWhiteSpace(filterLetter))
				{
					query = query.Where(p => p.Name.StartsWith(filterLetter));
				}

				if (ActiveFilter != ActiveFilter.All)
				{
					// Inactive keeps rows with Inactive true. Active keeps rows with Inactive
					// false.
					query = query.Where(p => p.Inactive == (ActiveFilter == ActiveFilter.Inactive));
				}
				return query;
            }
		}

		/// <summary>
		/// Takes the query by ref so each call wraps the caller's query in one more Where. The test
		/// stays part of the LINQ to SQL query rather than running in memory.
		/// </summary>
		private void search(ref IQueryable<Supplier> query, string searchTerm)
		{
			query = query.Where(p => p.Address.Contains(searchTerm) 
									|| p.City.Contains(searchTerm) 
									|| p.Contact.Contains(searchTerm) 
									|| p.Country.Contains(searchTerm)
									|| p.Email.Contains(searchTerm)
									|| p.Name.Contains(searchTerm)
									|| p.Phone1.Contains(searchTerm)
									|| p.Phone2.Contains(searchTerm)
									|| p.Phone3.Contains(searchTerm)
									|| p.PostalCode.Contains(searchTerm)
									|| p.Province.Contains(searchTerm));

		}

		/// <summary>
		/// Counts first so OnDoWork has a total for its percentages. The sort icon resets to Id
		/// ascending because paging appends rows in Id order.
		/// </summary>
		public override void LoadCache()
		{
			TotalRows = baseQuery.Count();
			listView.SetSortIcon(idColumnHeader.Index, SortOrder.Ascending);
			toolStripStatusLabel1.Text = Resources.LoadingText;
			base.LoadCache();
		}

		/// <summary>
		/// Cancels the worker and pumps messages until it stops. The completion event that clears
		/// IsBusy arrives through the UI message loop, so without DoEvents this loop would never
		/// end.
		/// </summary>
		public override void RefreshCache(bool clear)
		{
			while (LoadCacheBackgroundWorker.IsBusy)
			{
				LoadCacheBackgroundWorker.CancelAsync();
				Application.DoEvents();
			}
			
			// With no cache, the next OnDoWork starts again from the lowest Id. With clear false,
			// the old virtual list size stays until the next completed run resets it.
			cache = null;
			if (clear)
			{
				listView.VirtualListSize = 0;
			}
			
			base.RefreshCache(clear);
		}

		/// <summary>
		/// Loads one page per run by keyset paging. It resumes after the highest Id cached so far,
		/// so a sort while loading does not change where it resumes. For example, with 600
		/// matching rows, runs add 256, 256 and 88 rows, and the fourth run finds nothing and
		/// reports false.
		/// </summary>
		protected override void OnDoWork(DoWorkEventArgs e)
		{
			// Starting from -1 takes every non-negative Id on the first run.
			int lastId = -1;

			lock (cacheLock)
			{
				if (Cache.Count > 0)
				{
					lastId = Cache.Max(p => p.Id);
				}
			}

			// Runs on the worker thread outside the lock, so the slow database read does not block
			// sorting.
			List<Supplier> suppliers = baseQuery.Where(p => p.Id > lastId).OrderBy(p => p.Id).Take(256).ToList();
			if (suppliers.Count == 0)
			{
				e.Result = false;
				return;
			}

			lock (cacheLock)
			{
				Cache.AddRange(suppliers);
			}
			e.Result = true;

			// A zero total skips the percentage so it never divides by zero, and in that case
			// base.OnDoWork is not called either.
			if (TotalRows <= 0)
			{
				return;
			}

			// Example: 512 cached of 600 total gives 0.853 × 100, which the cast truncates to 85.
			int percentComplete = (int) (((double) Cache.Count/TotalRows)*100f);
			LoadCacheBackgroundWorker.ReportProgress(percentComplete);

            base.OnDoWork(e);
		}

		#endregion

		#region Events

		/// <summary>
		/// Runs on the UI thread. With 1200 rows loaded of 1500, the label shows the loading text
		/// followed by "1,200/1,500".
		/// </summary>
		protected override void OnProgressChanged(ProgressChangedEventArgs e)
		{
			toolStripProgressBar1.Value = e.ProgressPercentage;
			toolStripStatusLabel1.Text = string.Format("{0} {1:N0}/{2:N0}", Resources.LoadingText, Cache.Count, TotalRows);
			base.OnProgressChanged(e);
		}

		/// <summary>
		/// Sets the size without a refresh after every run so rows appear as pages arrive. A false
		/// result means the last run found no rows, so the bar is hidden and the final count is
		/// shown instead of calling the base handler.
		/// </summary>
		protected override void OnRunWorkerCompleted(RunWorkerCompletedEventArgs e)
		{
			listView.SetVirtualListSizeWithoutRefresh(Cache.Count);

			if (!(bool) e.Result)
			{
				// finished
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
		/// With a filter set, the label reads like "{ItemsText}: 42 ({FilteredText} letter: 'B')".
		/// When both filters are set, the find text replaces the letter text, in line with
		/// baseQuery applying only the find terms.
		/// </summary>
		private void updateCount()
		{
			if (!string.IsNullOrWhiteSpace(filterLetter) || !string.IsNullOrWhiteSpace(FindString))
			{
				string finds = string.Empty;
				if (!string.IsNullOrWhiteSpace(filterLetter))
				{
					finds = string.Format("letter: '{0}' ", filterLetter);
				}
				if (!string.IsNullOrWhiteSpace(FindString))
				{
					finds = string.Format("find: '{0}' ", FindString);
				}
				finds = finds.Trim();

				toolStripStatusLabel1.Text = string.Format("{0}: {1:N0} ({2} {3})", Resources.ItemsText, Cache.Count, Resources.FilteredText, finds);
			}
			else
			{
				toolStripStatusLabel1.Text = string.Format("{0}: {1:N0}", Resources.ItemsText, Cache.Count);
			}
		}

		/// <summary>
		/// Clicking the same column toggles direction, and a new column starts ascending. Only the
		/// loaded rows are sorted, by swapping in a sorted copy under the lock, so rows from later
		/// pages are appended after them. Each column has its own if, and only the one matching the
		/// header index applies.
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
			if (sortColumnIndex == this.idColumnHeader.Index)
			{
				this.Cache = sortOrder == SortOrder.Ascending
					? Cache.OrderBy(p => p.Id).ToList()
					: Cache.OrderByDescending(p => p.Id).ToList();
			}
			if (sortColumnIndex == nameColumnHeader.Index)
			{
				this.Cache = sortOrder == SortOrder.Ascending
					? Cache.OrderBy(p => p.Name).ToList()
					: Cache.OrderByDescending(p => p.Name).ToList();
			}
			if (sortColumnIndex == addressColumnHeader.Index)
			{
				this.Cache = sortOrder == SortOrder.Ascending
					? Cache.OrderBy(p => p.Address).ToList()
					: Cache.OrderByDescending(p => p.Address).ToList();
			}
			if (sortColumnIndex == cityColumnHeader.Index)
			{
				this.Cache = sortOrder == SortOrder.Ascending
					? Cache.OrderBy(p => p.City).ToList()
					: Cache.OrderByDescending(p => p.City).ToList();
			}
			if (sortColumnIndex == provinceColumnHeader.Index)
			{
				this.Cache = sortOrder == SortOrder.Ascending
					? Cache.OrderBy(p => p.Province).ToList()
					: Cache.OrderByDescending(p => p.Province).ToList();
			}
			if (sortColumnIndex == countryColumnHeader.Index)
			{
				this.Cache = sortOrder == SortOrder.Ascending
					? Cache.OrderBy(p => p.Country).ToList()
					: Cache.OrderByDescending(p => p.Country).ToList();
			}
			if (sortColumnIndex == postalCodeColumnHeader.Index)
			{
				this.Cache = sortOrder == SortOrder.Ascending
					? Cache.OrderBy(p => p.PostalCode).ToList()
					: Cache.OrderByDescending(p => p.PostalCode).ToList();
			}
			if (sortColumnIndex == phone1ColumnHeader.Index)
			{
				this.Cache = sortOrder == SortOrder.Ascending
					? Cache.OrderBy(p => p.Phone1).ToList()
					: Cache.OrderByDescending(p => p.Phone1).ToList();
			}
			if (sortColumnIndex == phone2ColumnHeader.Index)
			{
				this.Cache = sortOrder == SortOrder.Ascending
					? Cache.OrderBy(p => p.Phone2).ToList()
					: Cache.OrderByDescending(p => p.Phone2).ToList();
			}
			if (sortColumnIndex == activeColumnHeader.Index)
			{
				this.Cache = sortOrder == SortOrder.Ascending
					? Cache.OrderBy(p => p.Inactive).ToList()
					: Cache.OrderByDescending(p => p.Inactive).ToList();
			}
			}
			// The rows are rebuilt from the new order only when the list view repaints.
			listView.Refresh();
		}

		private void SupplierListUserControl_Load(object sender, EventArgs e)
		{
		}

		#endregion

		#region Events

		/// <summary>
		/// Cancels any running load and pumps messages until the worker has stopped. It then clears
		/// the cache and sets the size to zero, so loading restarts from the lowest Id under the
		/// new letter, or with no letter for "All".
		/// </summary>
		private void alphaPanelUserControl1_LetterClick(object sender, LetterClickEventArgs e)
		{
			if (LoadCacheBackgroundWorker.IsBusy)
			{
				CancelLoadCache();
			}

			while (LoadCacheBackgroundWorker.IsBusy)
			{
				Application.DoEvents();
			}

			if (e.Value.Equals("All", StringComparison.OrdinalIgnoreCase))
			{
				filterLetter = string.Empty;
			}
			else
			{
				filterLetter = e.Value;
			}

			cache = null;
			listView.VirtualListSize = 0;
			LoadCache();
		}

		private void editToolStripMenuItem_Click(object sender, EventArgs e)
		{
			showSuppliers();
		}

		/// <summary>
		/// With nothing selected, the method asks for an Id and searches only the loaded cache, so
		/// an Id not yet paged in, or filtered out, reports "Cannot find". Otherwise it opens one
		/// modeless form for each selected row.
		/// </summary>
		private void showSuppliers()
		{
			this.Cursor = Cursors.WaitCursor;

			if (listView.SelectedIndices.Count == 0)
			{
				GoToForm goToForm = new GoToForm();
				goToForm.Text = Resources.OpenButtonText;
				if (goToForm.ShowDialog() == DialogResult.OK)
				{
					if (goToForm.Id >= 0)
					{
						int index = -1;
						for (int i = 0; i < Cache.Count; i++)
						{
							if (Cache[i].Id == goToForm.Id)
							{
								index = i;
								break;
							}
						}

						if (index == -1)
						{
							MessageBox.Show(string.Format("Cannot find Item#: {0}", goToForm.Id), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
						}
						else
						{
							showSupplier(index);
						}
					}
				}
			}
			else
			{
				foreach (int index in listView.SelectedIndices)
				{
					showSupplier(index);
				}
			}

			this.Cursor = Cursors.Default;
		}

		/// <summary>
		/// The handlers look the supplier up by Id when the form raises its events, so they update
		/// or remove that supplier's row wherever it sits.
		/// </summary>
		private void showSupplier(int index)
		{
			// The index comes from the current selection or from the Id search in showSuppliers.
			Supplier supplier = Cache[index];
			if (supplier == null)
			{
				return;
			}

			SupplierForm supplierForm = new SupplierForm();
			supplierForm.Id = supplier.Id;
			supplierForm.Show();
			// Refresh with OverwriteCurrentValues updates the entity the data context already
			// tracks. Without it, the later query by Id would hand back that same tracked instance
			// with its old values.
			supplierForm.SaveChanges += (sender, e) =>
			{
				// refresh cache
				this.DataContext.Refresh(RefreshMode.OverwriteCurrentValues, supplier);
				int current = Cache.FindIndex(p => p != null && p.Id == supplier.Id);
				if (current == -1)
				{
					return;
				}
				Cache[current] = this.DataContext.Suppliers.Where(p => p.Id == supplierForm.Id).FirstOrDefault();
				// Redraws only the one changed row instead of the whole list.
				this.listView.RedrawItems(current, current, false);
			};
			supplierForm.Deleted += (sender, e) =>
			{
				int current = Cache.FindIndex(p => p != null && p.Id == supplier.Id);
				if (current == -1)
				{
					return;
				}
				Cache.RemoveAt(current);
				// Shrinking the size without a refresh drops the last slot; the remaining rows
				// have already shifted up in the cache.
				listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
			};
		}

		private void listView_DoubleClick(object sender, EventArgs e)
		{
			showSuppliers();
		}

		public override void Add()
		{
            SupplierForm supplierForm = new SupplierForm();
			supplierForm.Add();
			supplierForm.Show();
			// Each event looks the new supplier's row up by Id: -1 until the first save appends
			// it, after which later saves update that row wherever a sort has put it. A delete
			// before any save leaves the cache untouched.
			int index = -1;
			// Reads the supplier fresh by the form's Id; null means no row exists yet, so nothing
			// changes. A first save appends the supplier at the end whatever the current sort,
			// then updates the count and list size.
			supplierForm.SaveChanges += (sender, e) =>
			{
				// refresh cache
				Supplier supplier = this.DataContext.Suppliers.Where(p => p.Id == supplierForm.Id).FirstOrDefault();
				if (supplier == null)
				{
					return;
				}

				index = Cache.FindIndex(p => p != null && p.Id == supplier.Id);
				if (index == -1)
				{
					// add
					Cache.Add(supplier);

					this.OnCacheCountChanged();
					listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
					this.updateCount();
				}
				else
				{
					// update
					this.DataContext.Refresh(RefreshMode.OverwriteCurrentValues, supplier);
					// Re-queries after the refresh so the cache entry holds the values just saved.
					Cache[index] = this.DataContext.Suppliers.Where(p => p.Id == supplierForm.Id).FirstOrDefault();
					this.listView.RedrawItems(index, index, false);
				}
			};
			supplierForm.Deleted += (sender, e) =>
			{
				index = Cache.FindIndex(p => p != null && p.Id == supplierForm.Id);
				if (index == -1)
				{
					return;
				}
				Cache.RemoveAt(index);
				listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
			};
		     
			base.Add();
		}

		public override void Edit()
		{
			showSuppliers();
			base.Edit();
		}

		/// <summary>
		/// Toggles every loaded index one at a time, so the time it takes grows with the number of
		/// cached rows.
		/// </summary>
		public override void InvertSelection()
		{
			for (int i = 0; i < Cache.Count; i++)
			{
				if (listView.SelectedIndices.Contains(i))
				{
					listView.SelectedIndices.Remove(i);
				}
				else
				{
					listView.SelectedIndices.Add(i);
				}
			}

			this.ActiveControl = listView;
		}

		public override void ClearSelection()
		{
			listView.SelectedIndices.Clear();
		}

		/// <summary>
		/// Skips indices that are already selected and adds the rest.
		/// </summary>
		public override void SelectAll()
		{
			for (int i = 0; i < Cache.Count; i++)
			{
				if (listView.SelectedIndices.Contains(i))
				{
					continue;
				}

				listView.SelectedIndices.Add(i);
			}

			listView.Focus();
			this.ActiveControl = listView;
		}

		/// <summary>
		/// Searches only the loaded rows. An unknown or not-yet-loaded Id returns silently, unlike
		/// showSuppliers, which shows a message. The row is scrolled into view before it is
		/// selected.
		/// </summary>
		public override void GoTo(int id)
		{
			int index = -1;
			for (int i = 0; i < Cache.Count; i++)
			{
				if (Cache[i].Id == id)
				{
					index = i;
					break;
				}
			}

			if (index == -1)
			{
				return;
			}

			listView.EnsureVisible(index);
			listView.SelectedIndices.Clear();
			listView.SelectedIndices.Add(index);
			listView.Focus();
			this.ActiveControl = listView;
		}

		#endregion

		/// <summary>
		/// Enter opens the selected suppliers through Edit. SuppressKeyPress stops the key from
		/// also being passed on as a KeyPress.
		/// </summary>
		private void listView_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyCode.Equals(Keys.Return))
			{
				this.Edit();
				e.SuppressKeyPress = true;
			}
		}

		#region Edits Tab

		private void openSupplierToolStripMenuItem_Click(object sender, EventArgs e)
		{
			showSuppliers();
		}

		private void newSupplierToolStripMenuItem_Click(object sender, EventArgs e)
		{
			Add();
		}

		/// <summary>
		/// Opens one new stock item form for each selected supplier, with that supplier's Id as the
		/// primary supplier.
		/// </summary>
		private void stockItemToolStripMenuItem_Click(object sender, EventArgs e)
		{
			foreach (int index in listView.SelectedIndices)
			{
				StockItemForm itemForm = new StockItemForm();
				itemForm.PrimarySupplierId = Cache[index].Id;
				itemForm.Add();
				itemForm.Show();
			}
		}

		/// <summary>
		/// Same as the stock item handler, setting SupplierId on an other-item form.
		/// </summary>
		private void otherItemToolStripMenuItem_Click(object sender, EventArgs e)
		{
			foreach (int index in listView.SelectedIndices)
			{
				OtherItemForm itemForm = new OtherItemForm();
				itemForm.SupplierId = Cache[index].Id;
				itemForm.Add();
				itemForm.Show();
			}
		}

		private void deleteItems()
		{
			int count = listView.SelectedIndices.Count;
			if (count == 0)
			{
				return;
			}

			// One row gets the singular confirmation text; more rows get the multiple-item text
			// formatted with the count.
			string text = count == 1 ? Resources.ConfirmDeleteItemText : string.Format(Resources.ConfirmDeleteMultipleItemsText, count);
			if (MessageBox.Show(text, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) ==
			    DialogResult.No)
			{
				return;
			}

			try
			{
				this.Cursor = Cursors.WaitCursor;
				int[] indices = new int[count];
				// Copies the indices first because each removal changes the selection collection.
				listView.SelectedIndices.CopyTo(indices, 0);

				// Works from the end of the copied array, so with ascending indices a removal
				// never shifts a row that is still waiting to be deleted.
				for (int i = count - 1; i >= 0; i--)
				{
					deleteItem(indices[i]);
				}
			}
			finally
			{
				// Repaints and restores the cursor even if a delete throws.
				this.Invalidate();
				this.Cursor = Cursors.Default;
			}
		}

		/// <summary>
		/// Hands the delete to a SupplierUserControl set to this supplier's Id and returns its
		/// result; a null cache entry returns false. The AfterDelete handler removes the entry at
		/// the captured index and shrinks the list.
		/// </summary>
		private bool deleteItem(int index)
		{
			Supplier supplier = Cache[index];
			if (supplier == null)
			{
				return false;
			}

			SupplierUserControl supplierUserControl = new SupplierUserControl();
			supplierUserControl.Id = supplier.Id;
			supplierUserControl.AfterDelete += (sender, e) =>
			{
				Cache.RemoveAt(index);
				listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
			};

			return supplierUserControl.Delete();
		}

		public override void Delete()
		{
			deleteItems();
			base.Delete();
		}

		private void refreshToolStripMenuItem_Click(object sender, EventArgs e)
		{
			RefreshCache(true);
		}

		private void deleteToolStripMenuItem_Click(object sender, EventArgs e)
		{
			Delete();
		}

		#endregion

		/// <summary>
		/// Re-reads the signed-in user's role each time the menu opens, so the items follow current
		/// rights. Delete is enabled by the same supplier-create right as New Supplier. Open and
		/// Refresh stay enabled.
		/// </summary>
		private void contextMenuStrip1_Opening(object sender, CancelEventArgs e)
		{
            // enable/disable menu depending on rights
            newSupplierToolStripMenuItem.Enabled = Core.AuthenticatedUser.Role.SuppliersCanCreate;
			deleteToolStripMenuItem.Enabled = Core.AuthenticatedUser.Role.SuppliersCanCreate;

			stockItemToolStripMenuItem.Enabled = Core.AuthenticatedUser.Role.StockCanCreate;
			otherItemToolStripMenuItem.Enabled = Core.AuthenticatedUser.Role.OtherItemsCanCreate;
		}

		#region Designer

		/// <summary>
		/// The components container owns the context menu and image list created in
		/// InitializeComponent.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// VirtualMode makes the list view hold no items of its own and ask
		/// listView_RetrieveVirtualItem for each row. The column order added here must match the
		/// subitem order built in that handler. Layout is suspended while properties are set and
		/// resumed at the end.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new Container();
			ComponentResourceManager resources = new ComponentResourceManager(typeof(SupplierListUserControl));
			this.listView = new ListView();
			this.idColumnHeader = new ColumnHeader();
			this.nameColumnHeader = new ColumnHeader();
			this.addressColumnHeader = new ColumnHeader();
			this.cityColumnHeader = new ColumnHeader();
			this.provinceColumnHeader = new ColumnHeader();
			this.countryColumnHeader = new ColumnHeader();
			this.postalCodeColumnHeader = new ColumnHeader();
			this.phone1ColumnHeader = new ColumnHeader();
			this.phone2ColumnHeader = new ColumnHeader();
			this.activeColumnHeader = new ColumnHeader();
			this.contextMenuStrip1 = new ContextMenuStrip(this.components);
			this.newToolStripMenuItem = new ToolStripMenuItem();
			this.newSupplierToolStripMenuItem = new ToolStripMenuItem();
			this.toolStripSeparator2 = new ToolStripSeparator();
			this.stockItemToolStripMenuItem = new ToolStripMenuItem();
			this.otherItemToolStripMenuItem = new ToolStripMenuItem();
			this.toolStripSeparator1 = new ToolStripSeparator();
			this.openSupplierToolStripMenuItem = new ToolStripMenuItem();
			this.toolStripSeparator3 = new ToolStripSeparator();
			this.deleteToolStripMenuItem = new ToolStripMenuItem();
			this.toolStripSeparator4 = new ToolStripSeparator();
			this.refreshToolStripMenuItem = new ToolStripMenuItem();
			this.imageList1 = new ImageList(this.components);
			this.alphaPanelUserControl1 = new AlphaPanelUserControl();
			this.statusStrip1 = new StatusStrip();
			this.toolStripStatusLabel1 = new ToolStripStatusLabel();
			this.toolStripProgressBar1 = new ToolStripProgressBar();
			this.contextMenuStrip1.SuspendLayout();
			this.statusStrip1.SuspendLayout();
			this.SuspendLayout();
			// 
			// listView
			// 
			resources.ApplyResources(this.listView, "listView");
			this.listView.AllowColumnReorder = true;
			this.listView.Columns.AddRange(new ColumnHeader[]
			{
				this.idColumnHeader,
				this.nameColumnHeader,
				this.addressColumnHeader,
				this.cityColumnHeader,
				this.provinceColumnHeader,
				this.countryColumnHeader,
				this.postalCodeColumnHeader,
				this.phone1ColumnHeader,
				this.phone2ColumnHeader,
				this.activeColumnHeader
			});
			this.listView.ContextMenuStrip = this.contextMenuStrip1;
			this.listView.FullRowSelect = true;
			this.listView.HideSelection = false;
			this.listView.Name = "listView";
			this.listView.SmallImageList = this.imageList1;
			this.listView.UseCompatibleStateImageBehavior = false;
			this.listView.View = View.Details;
			this.listView.VirtualMode = true;
			this.listView.ColumnClick += new ColumnClickEventHandler(this.listView_ColumnClick);
			this.listView.RetrieveVirtualItem += new RetrieveVirtualItemEventHandler(this.listView_RetrieveVirtualItem);
			this.listView.DoubleClick += new EventHandler(this.listView_DoubleClick);
			this.listView.KeyDown += new KeyEventHandler(this.listView_KeyDown);
			// 
			// column headers
			// 
			resources.ApplyResources(this.idColumnHeader, "idColumnHeader");
			resources.ApplyResources(this.nameColumnHeader, "nameColumnHeader");
			resources.ApplyResources(this.addressColumnHeader, "addressColumnHeader");
			resources.ApplyResources(this.cityColumnHeader, "cityColumnHeader");
			resources.ApplyResources(this.provinceColumnHeader, "provinceColumnHeader");
			resources.ApplyResources(this.countryColumnHeader, "countryColumnHeader");
			resources.ApplyResources(this.postalCodeColumnHeader, "postalCodeColumnHeader");
			resources.ApplyResources(this.phone1ColumnHeader, "phone1ColumnHeader");
			resources.ApplyResources(this.phone2ColumnHeader, "phone2ColumnHeader");
			resources.ApplyResources(this.activeColumnHeader, "activeColumnHeader");
			// 
			// contextMenuStrip1
			// 
			resources.ApplyResources(this.contextMenuStrip1, "contextMenuStrip1");
			this.contextMenuStrip1.Items.AddRange(new ToolStripItem[]
			{
				this.newToolStripMenuItem,
				this.toolStripSeparator1,
				this.openSupplierToolStripMenuItem,
				this.toolStripSeparator3,
				this.deleteToolStripMenuItem,
				this.toolStripSeparator4,
				this.refreshToolStripMenuItem
			});
			this.contextMenuStrip1.Name = "contextMenuStrip1";
			this.contextMenuStrip1.Opening += new CancelEventHandler(this.contextMenuStrip1_Opening);
			// 
			// newToolStripMenuItem
			// 
			resources.ApplyResources(this.newToolStripMenuItem, "newToolStripMenuItem");
			this.newToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[]
			{
				this.newSupplierToolStripMenuItem,
				this.toolStripSeparator2,
				this.stockItemToolStripMenuItem,
				this.otherItemToolStripMenuItem
			});
			this.newToolStripMenuItem.Name = "newToolStripMenuItem";
			// 
			// newSupplierToolStripMenuItem
			// 
			resources.ApplyResources(this.newSupplierToolStripMenuItem, "newSupplierToolStripMenuItem");
			this.newSupplierToolStripMenuItem.Image = Resources.Supplier_16x16;
			this.newSupplierToolStripMenuItem.Name = "newSupplierToolStripMenuItem";
			this.newSupplierToolStripMenuItem.Click += new EventHandler(this.newSupplierToolStripMenuItem_Click);
			// 
			// toolStripSeparator2
			// 
			resources.ApplyResources(this.toolStripSeparator2, "toolStripSeparator2");
			this.toolStripSeparator2.Name = "toolStripSeparator2";
			// 
			// stockItemToolStripMenuItem
			// 
			resources.ApplyResources(this.stockItemToolStripMenuItem, "stockItemToolStripMenuItem");
			this.stockItemToolStripMenuItem.Image = Resources.box_16x16;
			this.stockItemToolStripMenuItem.Name = "stockItemToolStripMenuItem";
			this.stockItemToolStripMenuItem.Click += new EventHandler(this.stockItemToolStripMenuItem_Click);
			// 
			// otherItemToolStripMenuItem
			// 
			resources.ApplyResources(this.otherItemToolStripMenuItem, "otherItemToolStripMenuItem");
			this.otherItemToolStripMenuItem.Image = Resources.pending_request_16x16_72;
			this.otherItemToolStripMenuItem.Name = "otherItemToolStripMenuItem";
			this.otherItemToolStripMenuItem.Click += new EventHandler(this.otherItemToolStripMenuItem_Click);
			// 
			// toolStripSeparator1
			// 
			resources.ApplyResources(this.toolStripSeparator1, "toolStripSeparator1");
			this.toolStripSeparator1.Name = "toolStripSeparator1";
			// 
			// openSupplierToolStripMenuItem
			// 
			resources.ApplyResources(this.openSupplierToolStripMenuItem, "openSupplierToolStripMenuItem");
			this.openSupplierToolStripMenuItem.Image = Resources.openHS;
			this.openSupplierToolStripMenuItem.Name = "openSupplierToolStripMenuItem";
			this.openSupplierToolStripMenuItem.Click += new EventHandler(this.openSupplierToolStripMenuItem_Click);
			// 
			// toolStripSeparator3
			// 
			resources.ApplyResources(this.toolStripSeparator3, "toolStripSeparator3");
			this.toolStripSeparator3.Name = "toolStripSeparator3";
			// 
			// deleteToolStripMenuItem
			// 
			resources.ApplyResources(this.deleteToolStripMenuItem, "deleteToolStripMenuItem");
			this.deleteToolStripMenuItem.Image = Resources.DeleteHS;
			this.deleteToolStripMenuItem.Name = "deleteToolStripMenuItem";
			this.deleteToolStripMenuItem.Click += new EventHandler(this.deleteToolStripMenuItem_Click);
			// 
			// toolStripSeparator4
			// 
			resources.ApplyResources(this.toolStripSeparator4, "toolStripSeparator4");
			this.toolStripSeparator4.Name = "toolStripSeparator4";
			// 
			// refreshToolStripMenuItem
			// 
			resources.ApplyResources(this.refreshToolStripMenuItem, "refreshToolStripMenuItem");
			this.refreshToolStripMenuItem.Image = Resources._112_RefreshArrow_Blue_16x16_72;
			this.refreshToolStripMenuItem.Name = "refreshToolStripMenuItem";
			this.refreshToolStripMenuItem.Click += new EventHandler(this.refreshToolStripMenuItem_Click);
			// 
			// imageList1
			// 
			this.imageList1.ImageStream = (ImageListStreamer) resources.GetObject("imageList1.ImageStream");
			this.imageList1.TransparentColor = Color.Transparent;
			this.imageList1.Images.SetKeyName(0, "Supplier 16x16.png");
			// 
			// alphaPanelUserControl1
			// 
			resources.ApplyResources(this.alphaPanelUserControl1, "alphaPanelUserControl1");
			this.alphaPanelUserControl1.BackColor = Color.FromArgb(241, 243, 245);
			this.alphaPanelUserControl1.Name = "alphaPanelUserControl1";
			this.alphaPanelUserControl1.LetterClick += new EventHandler<LetterClickEventArgs>(this.alphaPanelUserControl1_LetterClick);
			// 
			// statusStrip1
			// 
			resources.ApplyResources(this.statusStrip1, "statusStrip1");
			this.statusStrip1.Items.AddRange(new ToolStripItem[]
			{
				this.toolStripStatusLabel1,
				this.toolStripProgressBar1
			});
			this.statusStrip1.Name = "statusStrip1";
			// 
			// toolStripStatusLabel1
			// 
			resources.ApplyResources(this.toolStripStatusLabel1, "toolStripStatusLabel1");
			this.toolStripStatusLabel1.Name = "toolStripStatusLabel1";
			this.toolStripStatusLabel1.Spring = true;
			// 
			// toolStripProgressBar1
			// 
			resources.ApplyResources(this.toolStripProgressBar1, "toolStripProgressBar1");
			this.toolStripProgressBar1.Name = "toolStripProgressBar1";
			// 
			// SupplierListUserControl
			// 
			resources.ApplyResources(this, "$this");
			this.AutoScaleMode = AutoScaleMode.Font;
			this.Controls.Add(this.listView);
			this.Controls.Add(this.alphaPanelUserControl1);
			this.Controls.Add(this.statusStrip1);
			this.DoubleBuffered = true;
			this.Name = "SupplierListUserControl";
			this.Load += new EventHandler(this.SupplierListUserControl_Load);
			this.contextMenuStrip1.ResumeLayout(false);
			this.statusStrip1.ResumeLayout(false);
			this.statusStrip1.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		#endregion
	}
}
