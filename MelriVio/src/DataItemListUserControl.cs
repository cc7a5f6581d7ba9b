using System;
using System.Collections;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// The records of a small table listed beside the editor of the selected one, for the
    /// management windows (credit cards, users, roles, paid outs). List and editor share one
    /// DataContext; New, Delete and Save act on the editor, and the list is reloaded after them.
    /// </summary>
    public partial class DataItemListUserControl : DataListUserControl
    {
        DataItemUserControl itemControl;
        bool loading;

        public DataItemListUserControl()
        {
            InitializeComponent();
            CanCreate = true;
            CanDelete = true;
        }

        /// <summary>
        /// Gives the records to list (a typed list, so DisplayMember resolves); each must have an Id.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Func<IList> Query { get; set; }

        public string DisplayMember
        {
            get { return listBox.DisplayMember; }
            set { listBox.DisplayMember = value; }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ContextMenuStrip ListContextMenuStrip
        {
            get { return listBox.ContextMenuStrip; }
            set { listBox.ContextMenuStrip = value; }
        }

        [DefaultValue(true)]
        public bool CanCreate { get; set; }

        [DefaultValue(true)]
        public bool CanDelete { get; set; }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public DataItemUserControl ItemControl
        {
            get { return itemControl; }
            set
            {
                itemControl = value;
                itemControl.DataContext = DataContext;
                itemControl.Dock = DockStyle.Fill;
                splitContainer1.Panel2.Controls.Add(itemControl);
            }
        }

        /// <summary>
        /// Loads at once, with no background paging: these tables are small.
        /// </summary>
        public override void LoadCache()
        {
            reload(ItemControl.Id);
        }

        public override void RefreshCache(bool clear)
        {
            LoadCache();
        }

        /// <summary>
        /// Lists the records again and shows the one with this Id, or the first when it is not
        /// listed.
        /// </summary>
        private void reload(int id)
        {
            loading = true;
            listBox.DataSource = Query();
            loading = false;
            select(id);
            if (listBox.SelectedIndex < 0 && listBox.Items.Count > 0)
                select(idOf(listBox.Items[0]));
            if (listBox.SelectedIndex >= 0)
                ItemControl.Id = idOf(listBox.SelectedItem);
            OnCacheCountChanged();
        }

        private void select(int id)
        {
            loading = true;
            listBox.SelectedIndex = listBox.Items.Cast<object>().ToList().FindIndex(x => idOf(x) == id);
            loading = false;
        }

        private static int idOf(object item)
        {
            return (int)TypeDescriptor.GetProperties(item)["Id"].GetValue(item);
        }

        /// <summary>
        /// Pending edits of the record shown are saved or dropped before another one is shown.
        /// </summary>
        private bool leaveItem()
        {
            if (!ItemControl.DataContextHasUpdates)
                return true;
            switch (MessageBox.Show(string.Format("Save the changes to '{0}'?", ItemControl.DisplayText), Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question))
            {
                case DialogResult.Yes:
                    return ItemControl.Save();
                case DialogResult.No:
                    DiscardInsertsAndDeletes();
                    DiscardUpdates();
                    return true;
            }
            return false;
        }

        private void listBox_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (loading || listBox.SelectedIndex < 0 || idOf(listBox.SelectedItem) == ItemControl.Id)
                return;
            int id = idOf(listBox.SelectedItem);
            if (leaveItem())
                reload(id);
            else
                select(ItemControl.Id);
        }

        public override void Add()
        {
            Add(ItemControl.Add);
        }

        /// <summary>
        /// Starts a new record with the given call (Add, or a copy of the record shown) once the
        /// record shown is saved or dropped.
        /// </summary>
        public void Add(Action add)
        {
            if (!CanCreate || !leaveItem())
                return;
            select(0);
            add();
            base.Add();
        }

        public override void Delete()
        {
            if (!CanDelete || ItemControl.Entity == null)
                return;
            if (MessageBox.Show(Resources.ConfirmDeleteItemText, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) != DialogResult.Yes)
                return;
            if (ItemControl.Delete())
                reload(0);
            base.Delete();
        }

        public override bool Save()
        {
            if (!ItemControl.Save())
                return false;
            reload(ItemControl.Id);
            OnSaveChanges();
            return true;
        }
    }
}
