namespace MelriVio
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Data.Linq;
    using System.Data.Linq.Mapping;
    using MelriVio.Data;

    public class BaseData
    {
        #region Private Data Members

        MelriVio.Data.DataContext dataContext;

        #endregion

        #region Constructor

        private BaseData()
        { }

        public BaseData(string connectionString)
        {
            ConnectionString = connectionString;
        }

        #endregion

        #region Public Properties

        public string ConnectionString { get; set; }

        /// <summary>
        /// The context is created on first use and then kept, so every change made through this
        /// object shares one change set until it is submitted.
        /// </summary>
        protected MelriVio.Data.DataContext DataContext
        {
            get
            {
                if (dataContext == null)
                    dataContext = new MelriVio.Data.DataContext(ConnectionString);

                return dataContext;
            }
        }

        #endregion

        /// <summary>
        /// Resets the DataContext to its unmodified state.
        /// </summary>
        public void DiscardUpdates()
        {
            // get the changeset
            ChangeSet changes = DataContext.GetChangeSet();

            // a list to store the tables we'll be refreshing later on to ensure
            // the list we're parsing through remains unmodified (avoid exceptions)
            List<ITable> refreshTables = new List<ITable>();

            // changes to discard (linq2sql will throw an error if we attempt to 
            // reset the context in the middle of a list operation)
            ITable itbl;

            // loop through objects that will be updated on next 
            // call to SubmitChanges and reset them to their 
            // current state.
            foreach (object obj in changes.Updates)
            {
                // GetTable returns the same table object for a given entity type, so the Contains
                // check refreshes each table once however many of its rows changed.
                itbl = DataContext.GetTable(obj.GetType());

                if (!refreshTables.Contains(itbl))
                {
                    refreshTables.Add(itbl);
                    // Refreshing a whole table overwrites every tracked row of that type with
                    // database values, including rows that were not modified.
                    DataContext.Refresh(RefreshMode.OverwriteCurrentValues, itbl);
                }
            }
        }

        /// <summary>
        /// Updates are left alone here, so call DiscardUpdates as well to return the session fully
        /// to the database state.
        /// </summary>
        public void DiscardInsertsAndDeletes()
        {
            // get the changeset
            ChangeSet changes = DataContext.GetChangeSet();

            ITable itbl;

            // cancel pending inserts and restore pending deletes
            foreach (object obj in changes.Inserts)
            {
                itbl = DataContext.GetTable(obj.GetType());
                // Calling DeleteOnSubmit on an object that is pending insert cancels the insert,
                // so it is never written.
                itbl.DeleteOnSubmit(obj);
            }

            foreach (object obj in changes.Deletes)
            {
                itbl = DataContext.GetTable(obj.GetType());
                // InsertOnSubmit on an object that is pending delete cancels the delete.
                itbl.InsertOnSubmit(obj);
            }
        }

        public bool DataContextHasUpdates
        {
            get
            {
                ChangeSet changes = DataContext.GetChangeSet();

                // The non-short-circuit OR evaluates all three counts, which gives the same result
                // as || since each Count has no side effect.
                return (changes.Updates.Count > 0 |
                    changes.Inserts.Count > 0 |
                    changes.Deletes.Count > 0);
            }
        }
    }
}
