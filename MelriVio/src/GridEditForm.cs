using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// A dialog editing the rows of one small site table in a grid (resource schedules, document
    /// wording, disclaimers, additional fees, custom field names). Nothing is stored until OK,
    /// which validates every row and submits inserts, edits and deletes together.
    /// </summary>
    public partial class GridEditForm<T> : Form where T : class
    {
        MelriVio.Data.DataContext dataContext;
        readonly List<T> deleted = new List<T>();

        public GridEditForm()
        {
            InitializeComponent();
            // Typed before the columns are added: Mono's grid maps a column to its property then.
            bindingSource.DataSource = typeof(T);
        }

        protected MelriVio.Data.DataContext DataContext
        {
            get { return dataContext ?? (dataContext = new MelriVio.Data.DataContext(Properties.Settings.Default.ConnectionString)); }
        }

        protected int CurrentSiteId
        {
            get { return Properties.Settings.Default.CurrentSiteId; }
        }

        protected BindingList<T> Items { get; private set; }

        /// <summary>The rows shown when the dialog opens.</summary>
        protected virtual IEnumerable<T> LoadItems()
        {
            return Enumerable.Empty<T>();
        }

        /// <summary>A new row of the current site, for the Add button.</summary>
        protected virtual T NewItem()
        {
            return null;
        }

        protected virtual void ValidateItem(T item)
        {
        }

        protected DataGridViewColumn AddColumn(string property, string header, int width)
        {
            return AddColumn(new DataGridViewTextBoxColumn(), property, header, width);
        }

        protected DataGridViewColumn AddColumn(DataGridViewColumn column, string property, string header, int width)
        {
            column.DataPropertyName = property;
            column.Name = property;
            column.HeaderText = header;
            column.Width = width;
            dataGridView.Columns.Add(column);
            return column;
        }

        private static int idOf(T item)
        {
            return (int)TypeDescriptor.GetProperties(item)["Id"].GetValue(item);
        }

        private void GridEditForm_Load(object sender, EventArgs e)
        {
            if (DesignMode)
                return;

            Items = new BindingList<T>(LoadItems().ToList());
            bindingSource.DataSource = Items;
            addButton.Visible = deleteButton.Visible = dataGridView.AllowUserToDeleteRows;
        }

        /// <summary>
        /// Rows are added with the button rather than the grid's new-row line, which Mono's
        /// DataGridView mishandles on an empty bound list.
        /// </summary>
        private void addButton_Click(object sender, EventArgs e)
        {
            dataGridView.EndEdit();
            Items.Add(NewItem());
            dataGridView.CurrentCell = dataGridView.Rows[Items.Count - 1].Cells[dataGridView.Columns.Count > 1 && dataGridView.Columns[0].ReadOnly ? 1 : 0];
            dataGridView.BeginEdit(true);
        }

        private void deleteButton_Click(object sender, EventArgs e)
        {
            if (dataGridView.CurrentRow == null)
                return;
            var row = dataGridView.CurrentRow;
            dataGridView_UserDeletingRow(dataGridView, new DataGridViewRowCancelEventArgs(row));
            dataGridView.CancelEdit();
            Items.Remove((T)row.DataBoundItem);
        }

        /// <summary>
        /// Stored rows are deleted on OK; rows added in this session are simply dropped.
        /// </summary>
        private void dataGridView_UserDeletingRow(object sender, DataGridViewRowCancelEventArgs e)
        {
            var item = e.Row.DataBoundItem as T;
            if (item != null && idOf(item) > 0)
                deleted.Add(item);
        }

        private void dataGridView_DataError(object sender, DataGridViewDataErrorEventArgs e)
        {
            MessageBox.Show(e.Exception.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            dataGridView.EndEdit();
            bindingSource.EndEdit();
            try
            {
                foreach (var item in Items)
                    ValidateItem(item);
            }
            catch (ValidationException ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }

            var table = DataContext.GetTable<T>();
            table.InsertAllOnSubmit(Items.Where(p => idOf(p) == 0));
            table.DeleteAllOnSubmit(deleted);
            try
            {
                DataContext.SubmitChanges();
            }
            catch (System.Data.SqlClient.SqlException ex)
            {
                // For example a deleted row that other records still use; nothing was stored.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            DialogResult = DialogResult.OK;
        }
    }
}
