/*
 * A WinForms base control that gives derived controls a LINQ to SQL data context, ways to roll
 * back its pending changes, and a lookup of the current site chosen in application settings. The
 * context is built from the configured connection string on first access and reused until
 * ResetDataContext clears it, after which the next access builds a new one. The discard methods
 * and the change check all work from the context's change set, and the three events are raised
 * through the protected invokers.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.Linq;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    public partial class DataUserControl : BaseUserControl
    {
        /// <summary>
        /// Null until DataContext is first read, and again after ResetDataContext.
        /// </summary>
        MelriVio.Data.DataContext dataContext;
        /// <summary>
        /// Cached after the first successful lookup; nothing in this class clears it, not even
        /// ResetDataContext.
        /// </summary>
        Site currentSite;

        public DataUserControl()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Gets or sets the data context.
        /// </summary>
        /// <value>The data context.</value>
        [Browsable(false), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public MelriVio.Data.DataContext DataContext
        {
            get
            {
                // Creating the context on demand lets a derived control use it without any setup
                // call.
                if (dataContext == null)
                    dataContext = new MelriVio.Data.DataContext(Properties.Settings.Default.ConnectionString);

                return dataContext;
            }
            set
            {
                if (dataContext != value)
                {
                    dataContext = value;
                }
            }
        }

        [Browsable(false)]
        public void DiscardUpdates()
        {
            var cs = DataContext.GetChangeSet();
            var handledTables = new List<ITable>();
            ITable otherTable;
            // Refresh reloads a whole table from the database, overwriting current values, so each
            // table is refreshed once. For example, three updated Site entities lead to one
            // Refresh of the Sites table.
            foreach (var item in cs.Updates)
            {
                otherTable = DataContext.GetTable(item.GetType());
                if (!handledTables.Contains(otherTable))
                {
                    handledTables.Add(otherTable);
                    DataContext.Refresh(RefreshMode.OverwriteCurrentValues, otherTable);
                }
            }
        }

        public void ResetDataContext()
        {
            // The old context is only dropped here, not disposed, and its pending changes are lost
            // with it.
            dataContext = null;
        }

        [Browsable(false)]
        public void DiscardInsertsAndDeletes()
        {
            var cs = DataContext.GetChangeSet();
            // Each pending insert is reversed by scheduling a delete, and each pending delete by
            // scheduling an insert. Updates are left to DiscardUpdates.
            foreach (var item in cs.Inserts)
            {
                DataContext.GetTable(item.GetType()).DeleteOnSubmit(item);
            }

            foreach (var item in cs.Deletes)
            {
                DataContext.GetTable(item.GetType()).InsertOnSubmit(item);
            }
        }

        [Browsable(false)]
        public virtual bool DataContextHasUpdates
        {
            get
            {
                var cs = DataContext.GetChangeSet();
                // True when any kind of pending change exists.
                return cs.Updates.Count > 0 || cs.Inserts.Count > 0 || cs.Deletes.Count > 0;
            }
        }

        #region Events
        public event EventHandler DataChanged;
        public event EventHandler<BindingCompleteEventArgs> BindingComplete;
        public event EventHandler DataSourceChanged;
        #endregion

        #region Event Invokers
        protected virtual void OnDataChanged()
        {
            if (DataChanged != null)
            {
                DataChanged(this, new EventArgs());
            }
        }

        protected virtual void OnBindingComplete(BindingCompleteEventArgs e)
        {
            if (BindingComplete != null)
                BindingComplete(this, e);
        }

        protected virtual void OnDataSourceChanged()
        {
            if (DataSourceChanged != null)
                DataSourceChanged(this, new EventArgs());
        }
        #endregion

        [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Browsable(false)]
        public Site CurrentSite
        {
            get
            {
                // A zero id means no site is selected, so null is returned without a query.
                if (CurrentSiteId == 0)
                    return null;

                if (currentSite == null)
                    currentSite = DataContext.Sites.Where(p => p.Id == CurrentSiteId).FirstOrDefault();

                return currentSite;
            }
        }

        [DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), Browsable(false)]
        public int CurrentSiteId
        {
            get
            {
                // Read from settings on each access, so a changed setting is seen at once.
                return Properties.Settings.Default.CurrentSiteId;
            }
        }
    }
}
