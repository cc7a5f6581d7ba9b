using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.Linq;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
	public partial class TaxProfileListUserControl : DataListUserControl
	{
		/// <summary>
		/// Null means no cache yet; the Cache getter creates an empty list on first use, and
		/// setting null starts a reload from scratch.
		/// </summary>
		private List<TaxProfile> cache = null;
		private int lastLoadedId = -1;
		private readonly object cacheLock = new object();
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public List<TaxProfile> Cache
		{
			get
			{
				if (cache == null)
				{
					cache = new List<TaxProfile>();
					lastLoadedId = -1;
				}

				return cache;
			}
			set
			{
				cache = value;
			}
		}

		public TaxProfileListUserControl()
		{
			InitializeComponent();
		}

		private void listView_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
		{
			if (Cache == null)
			{
				return;
			}

			// The virtual list may ask for a row beyond the cache while a load or delete is
			// changing its size; such rows stay blank.
			if (e.ItemIndex > Cache.Count - 1)
			{
				e.Item = new ListViewItem();
				return;
			}

			TaxProfile taxProfile = Cache[e.ItemIndex];
			if (taxProfile == null)
			{
				return; // Probably a transient error. It's simply not there. Win. No crash.
			}

			ListViewItem item = new ListViewItem();
			item.Text = taxProfile.Id.ToString();
			item.SubItems.Add(taxProfile.Name);
			item.SubItems.Add(taxProfile.Tax1Name);
			item.SubItems.Add(taxProfile.Tax1Rate.ToString("N2"));
			item.SubItems.Add(taxProfile.Tax2Name);
			item.SubItems.Add(taxProfile.Tax2Rate.ToString("N2"));
			item.SubItems.Add(taxProfile.Tax2OnTax1 ? "Yes" : "No");
			e.Item = item;
		}

		private IQueryable<TaxProfile> baseQuery
		{
			get
			{
				// Only profiles of the current site are listed; a blank filter letter means no
				// name filter.
				var items = DataContext.TaxProfiles.Where(p => p.Site == CurrentSite);
				if (!string.IsNullOrWhiteSpace(filterLetter))
				{
					items = items.Where(p => p.Name.StartsWith(filterLetter));
				}

				return items;
			}
		}

		public override void LoadCache()
		{
			TotalRows = baseQuery.Count();
			// A fresh load comes back in ascending Id order, so the sort icon is reset to match.
			listView.SetSortIcon(idColumnHeader.Index, SortOrder.Ascending);

			toolStripStatusLabel1.Text = Properties.Resources.LoadingText;
			base.LoadCache();
		}

		public override void RefreshCache(bool clear)
		{
			// The background load reads and appends to the cache, so it has to stop before the
			// cache is dropped. DoEvents lets the worker's completion run on the UI thread, and
			// IsBusy stays true until it does.
			while (LoadCacheBackgroundWorker.IsBusy)
			{
				LoadCacheBackgroundWorker.CancelAsync();
				Application.DoEvents();
			}

			cache = null;

			if (clear)
			{
				listView.VirtualListSize = 0;
			}

			base.RefreshCache(clear);
		}

		protected override void OnDoWork(DoWorkEventArgs e)
		{
			// Keyset paging: each batch takes the next 256 rows with an Id above the last loaded
			// one, whatever order the cache is in. With 600 rows,
			// batches of 256, 256 and 88 arrive, and a fourth empty batch ends the load.
			int lastId = -1;
			if (Cache.Count > 0)
			{
				lastId = lastLoadedId;
			}

			List<TaxProfile> items = baseQuery
				.Where(p => p.Id > lastId)
				.OrderBy(p => p.Id)
				.Take(256)
				.ToList();

			// An empty batch sets the result to false, which tells the completion handler that
			// loading is done.
			if (items.Count == 0)
			{
				e.Result = false;
				return;
			}

			lock (cacheLock)
			{
				Cache.AddRange(items);
				lastLoadedId = items[items.Count - 1].Id;
			}
			e.Result = true;

			if (TotalRows <= 0)
			{
				return;
			}

			// Example: 512 cached of 600 total gives (512 / 600) * 100 = 85 percent. The check
			// above keeps a zero total from dividing by zero.
			int progress = (int)(((double)Cache.Count / (double)TotalRows) * 100d);
			LoadCacheBackgroundWorker.ReportProgress(progress);
			base.OnDoWork(e);
		}

		protected override void OnProgressChanged(ProgressChangedEventArgs e)
		{
			toolStripProgressBar1.Value = e.ProgressPercentage;
			toolStripStatusLabel1.Text = string.Format("{0} {1:N0}/{2:N0}", Properties.Resources.LoadingText, Cache.Count, TotalRows);
			base.OnProgressChanged(e);
		}

		protected override void OnRunWorkerCompleted(RunWorkerCompletedEventArgs e)
		{
			// The list size follows the cache after every batch, so rows fetched by the virtual
			// list always fall inside the cache.
			listView.SetVirtualListSizeWithoutRefresh(Cache.Count);

			// True means a batch was added and the base class is left to continue; false hides the
			// progress bar and shows the final count.
			bool batchAdded = (bool)e.Result;

			if (batchAdded == false)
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

		private void updateCount()
		{
			toolStripStatusLabel1.Text = string.Format("{0}: {1:N0}", Properties.Resources.ItemsText, Cache.Count);
		}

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

			// Sorting reorders the cache in memory only. Paging in OnDoWork keeps its own last
			// loaded Id, so it does not rely on this order.
			lock (cacheLock)
			{
			if (sortColumnIndex == idColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.Id).ToList() : Cache.OrderByDescending(p => p.Id).ToList();
			}

			if (sortColumnIndex == nameColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.Name).ToList() : Cache.OrderByDescending(p => p.Name).ToList();
			}

			if (sortColumnIndex == tax1NameColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.Tax1Name).ToList() : Cache.OrderByDescending(p => p.Tax1Name).ToList();
			}

			if (sortColumnIndex == tax1RateColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.Tax1Rate).ToList() : Cache.OrderByDescending(p => p.Tax1Rate).ToList();
			}

			if (sortColumnIndex == tax2NameColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.Tax2Name).ToList() : Cache.OrderByDescending(p => p.Tax2Name).ToList();
			}

			if (sortColumnIndex == tax2RateColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.Tax2Rate).ToList() : Cache.OrderByDescending(p => p.Tax2Rate).ToList();
			}

			if(sortColumnIndex == tax2OnTax1ColumnHeader.Index)
			{
				Cache = sortOrder == SortOrder.Ascending ? Cache.OrderBy(p => p.Tax2OnTax1).ToList() : Cache.OrderByDescending(p => p.Tax2OnTax1).ToList();
			}
			}

			listView.Refresh();
		}

		private void TaxProfileListUserControl_Load(object sender, EventArgs e)
		{
			if (IsDesignMode)
			{
				return;
			}
		}

		private void alphaPanelUserControl1_LetterClick(object sender, LetterClickEventArgs e)
		{
			// Same wait as in RefreshCache: a running load must finish cancelling before the
			// filter and cache change under it.
			while (LoadCacheBackgroundWorker.IsBusy)
			{
				CancelLoadCache();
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
			showTaxProfiles();
		}

		private void showTaxProfiles()
		{
			Cursor = Cursors.WaitCursor;

			foreach (int index in listView.SelectedIndices)
			{
				showTaxProfile(index);
			}

			Cursor = Cursors.Default;
		}

		private void showTaxProfile(int index)
		{
			TaxProfile taxProfile = Cache[index];
			if (taxProfile == null)
			{
				return; // Probably a transient error. It's simply not there. Win. No crash.
			}

			TaxProfileForm form = new TaxProfileForm();
			form.Id = taxProfile.Id;
			form.Show();
			// The handlers find the row by Id each time, so a sort or delete since the form was
			// opened does not change which cache slot they update and redraw.
			form.SaveChanges += (sender, e) =>
				{
					// Grab new copy of the data
					DataContext.Refresh(RefreshMode.OverwriteCurrentValues, taxProfile);

					// Update the internal cache
					index = Cache.FindIndex(p => p != null && p.Id == taxProfile.Id);
					if (index == -1)
					{
						return; // Not in the cache any more
					}

					Cache[index] = DataContext.TaxProfiles.Where(p => p.Id == form.Id).FirstOrDefault();

					// Refresh
					listView.RedrawItems(index, index, false);
				};

			form.Deleted += (sender, e) =>
				{
					index = Cache.FindIndex(p => p != null && p.Id == taxProfile.Id);
					if (index == -1)
					{
						return; // Do not remove from the cache
					}

					// Remove from the internal cache
					Cache.RemoveAt(index);
					listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
				};
		}

		private void listView_DoubleClick(object sender, EventArgs e)
		{
			showTaxProfiles();
		}

		public override void Add()
		{
			TaxProfileForm form = new TaxProfileForm();
			form.Add();
			form.Show();
			// A new profile has no row yet. Each event looks its row up by Id: the first save
			// appends it, and later saves from the same form update that row wherever it now is.
			int index = -1; // No current index
			form.SaveChanges += (sender, e) =>
			{
				// Grab new copy of the data
				TaxProfile taxProfile = DataContext.TaxProfiles.Where(p => p.Id == form.Id).FirstOrDefault();
				if (taxProfile == null)
				{
					return; // Probably a transient error. It's simply not there. Win. No crash.
				}

				index = Cache.FindIndex(p => p != null && p.Id == taxProfile.Id);
				if (index == -1)
				{
					// Insert into the internal cache
					Cache.Add(taxProfile);
					// A manual insert to cache does not fire this event.
					OnCacheCountChanged();
					listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
					updateCount();
					return;
				}
				else
				{
					// Refresh object from database
					DataContext.Refresh(RefreshMode.OverwriteCurrentValues, taxProfile);
					// Update the internal cache - USE the new current index that ._.
					Cache[index] = DataContext.TaxProfiles.Where(p => p.Id == form.Id).FirstOrDefault();
				}

				// Refresh
				listView.RedrawItems(index, index, false);
			};

			form.Deleted += (sender, e) =>
			{
				index = Cache.FindIndex(p => p != null && p.Id == form.Id);
				if (index == -1)
				{
					return; // Do not remove from the cache
				}

				Cache.RemoveAt(index);
				listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
			};

			base.Add();
		}

		public override void Edit()
		{
			showTaxProfiles();
			base.Edit();
		}

		private void deleteItems()
		{
			int count = listView.SelectedIndices.Count;
			if (count == 0)
			{
				return;
			}

			string message = count == 1 ? Properties.Resources.ConfirmDeleteItemText : string.Format(Properties.Resources.ConfirmDeleteMultipleItemsText, count);
			if (MessageBox.Show(message, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)
			{
				return;
			}

			try
			{
				Cursor = Cursors.WaitCursor;

				int[] selectedIndices = new int[count];
				listView.SelectedIndices.CopyTo(selectedIndices, 0);

				// Indices are deleted from highest to lowest, so each RemoveAt leaves the lower
				// indices still to be deleted in place.
				for (int x = count - 1; x >= 0; x--)
				{
					deleteItem(selectedIndices[x]);
				}
			}
			finally
			{
				Invalidate();
				Cursor = Cursors.Default;
			}
		}

		private bool deleteItem(int index)
		{
			// Index refers to a position in the cache, so it is only valid while the cache order
			// is unchanged.
			TaxProfile taxProfile = Cache[index];
			if (taxProfile == null)
			{
				return false; // Probably a transient error. It's simply not there. Win. No crash.
			}

			TaxProfileUserControl ctrl = new TaxProfileUserControl();
			ctrl.Id = taxProfile.Id;
			ctrl.AfterDelete += (sender, e) =>
			{
				// Remove from the internal cache
				Cache.RemoveAt(index);
				listView.SetVirtualListSizeWithoutRefresh(Cache.Count);
			};

			// The cache row is removed only when AfterDelete fires, so a delete that does not go
			// through leaves the list as it was.
			return ctrl.Delete();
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

	}
}
