/*
 * Lists the files attached to one parent record and lets the user add, open, save a copy of, or
 * remove them. The list is built from the stored attachments plus the pending inserts and deletes
 * in this control's data context. Setting either ParentType or ParentId rebuilds the list. Changes
 * reach the database only through Save, which first stamps the current ParentId on every pending
 * insert.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// Files attached to one record, named by ParentType (the entity's type name) and ParentId.
    /// Added and removed files are kept in this control's context until Save, which runs after
    /// the parent's save so that a new parent has its Id.
    /// </summary>
    public class AttachmentListUserControl : DataListUserControl
    {
        /// <summary>
        /// Zero means the parent has no Id yet. The list then shows only pending inserts, and Save
        /// later stamps the real Id on them.
        /// </summary>
        private int parentId;
        private string parentType;
        private ListView listView;
        private ContextMenuStrip contextMenuStrip1;
        private ToolStripMenuItem addToolStripMenuItem;
        private ToolStripMenuItem openToolStripMenuItem;
        private ToolStripMenuItem saveAsToolStripMenuItem;
        private ToolStripMenuItem removeToolStripMenuItem;

        public AttachmentListUserControl()
        {
            InitializeComponent();
        }

        [Browsable(false)]
        public int ParentId
        {
            // Setting either parent property reloads the list; nothing loads until ParentType is
            // set.
            get { return parentId; }
            set
            {
                parentId = value;
                loadAttachments();
            }
        }

        [Browsable(false)]
        public string ParentType
        {
            get { return parentType; }
            set
            {
                parentType = value;
                loadAttachments();
            }
        }

        /// <summary>
        /// Saved attachments of the parent followed by those added since the last save.
        /// </summary>
        private void loadAttachments()
        {
            if (IsDesignMode || parentType == null)
                return;

            // A parent with Id 0 has nothing stored, so only pending inserts are listed.
            var attachments = parentId == 0 ? new System.Collections.Generic.List<Attachment>()
                : DataContext.GetTable<Attachment>().Where(p => p.ParentType == parentType && p.ParentId == parentId).OrderBy(p => p.DateAdded).ToList();
            // Pending inserts are appended and pending deletes are left out, so the list matches
            // what Save would write.
            var changes = DataContext.GetChangeSet();
            attachments.AddRange(changes.Inserts.OfType<Attachment>());
            listView.Items.Clear();
            foreach (var attachment in attachments.Except(changes.Deletes.OfType<Attachment>()))
            {
                var item = new ListViewItem(new[] { attachment.FileName, attachment.Description,
                    attachment.DateAdded.ToString("g"), string.Format("{0:N0} KB", (attachment.Content.Length + 1023) / 1024) });
                item.Tag = attachment;
                listView.Items.Add(item);
            }
        }

        private Attachment selected
        {
            get { return listView.SelectedItems.Count == 0 ? null : (Attachment)listView.SelectedItems[0].Tag; }
        }

        public override bool Save()
        {
            // Files added while ParentId was still 0 receive the parent's Id, once it is set after
            // the parent's own save.
            foreach (var attachment in DataContext.GetChangeSet().Inserts.OfType<Attachment>())
                attachment.ParentId = parentId;
            return base.Save();
        }

        public override void Add()
        {
            using (var dialog = new OpenFileDialog { Multiselect = true })
            {
                if (dialog.ShowDialog(this) != DialogResult.OK)
                    return;
                foreach (var fileName in dialog.FileNames)
                {
                    // The whole file is read into memory now; later changes to the file on disk do
                    // not reach the attachment.
                    DataContext.GetTable<Attachment>().InsertOnSubmit(new Attachment
                    {
                        ParentType = parentType,
                        ParentId = parentId,
                        FileName = Path.GetFileName(fileName),
                        Description = Path.GetFileNameWithoutExtension(fileName),
                        Content = File.ReadAllBytes(fileName),
                        DateAdded = DateTime.Now
                    });
                }
            }
            loadAttachments();
            OnDataChanged();
            base.Add();
        }

        public override void Delete()
        {
            if (selected == null)
                return;
            if (MessageBox.Show(Properties.Resources.ConfirmDeleteItemText, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) != DialogResult.Yes)
                return;
            // The removal is only queued. The list hides the row at once through the change set,
            // and the database row goes at Save.
            DataContext.GetTable<Attachment>().DeleteOnSubmit(selected);
            loadAttachments();
            OnDataChanged();
            base.Delete();
        }

        /// <summary>
        /// Opens a copy in the temporary folder with the program registered for its type.
        /// </summary>
        public override void Edit()
        {
            if (selected == null)
                return;
            // The copy takes the attachment's file name inside Core.TempPath, so opening another
            // attachment with the same name overwrites it.
            string fileName = Path.Combine(Core.TempPath, selected.FileName);
            File.WriteAllBytes(fileName, selected.Content.ToArray());
            Process.Start(fileName);
        }

        private void saveAs()
        {
            if (selected == null)
                return;
            using (var dialog = new SaveFileDialog { FileName = selected.FileName })
            {
                if (dialog.ShowDialog(this) == DialogResult.OK)
                    File.WriteAllBytes(dialog.FileName, selected.Content.ToArray());
            }
        }

        private void contextMenuStrip1_Opening(object sender, CancelEventArgs e)
        {
            // Adding needs a ParentType; Open, Save As and Remove need a selected row.
            addToolStripMenuItem.Enabled = parentType != null;
            openToolStripMenuItem.Enabled = saveAsToolStripMenuItem.Enabled = removeToolStripMenuItem.Enabled = selected != null;
        }

        private void InitializeComponent()
        {
            this.listView = new ListView();
            this.contextMenuStrip1 = new ContextMenuStrip();
            this.addToolStripMenuItem = new ToolStripMenuItem();
            this.openToolStripMenuItem = new ToolStripMenuItem();
            this.saveAsToolStripMenuItem = new ToolStripMenuItem();
            this.removeToolStripMenuItem = new ToolStripMenuItem();
            this.contextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // listView
            // 
            this.listView.BorderStyle = BorderStyle.None;
            this.listView.Columns.Add("File", 200);
            this.listView.Columns.Add("Description", 250);
            this.listView.Columns.Add("Added", 120);
            this.listView.Columns.Add("Size", 80, HorizontalAlignment.Right);
            this.listView.ContextMenuStrip = this.contextMenuStrip1;
            this.listView.Dock = DockStyle.Fill;
            this.listView.FullRowSelect = true;
            this.listView.MultiSelect = false;
            this.listView.Name = "listView";
            this.listView.View = View.Details;
            this.listView.ItemActivate += (s, e) => Edit();
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new ToolStripItem[] {
            this.addToolStripMenuItem,
            this.openToolStripMenuItem,
            this.saveAsToolStripMenuItem,
            this.removeToolStripMenuItem});
            this.contextMenuStrip1.Opening += new CancelEventHandler(this.contextMenuStrip1_Opening);
            this.addToolStripMenuItem.Text = "Add...";
            this.addToolStripMenuItem.Click += (s, e) => Add();
            this.openToolStripMenuItem.Text = "Open";
            this.openToolStripMenuItem.Click += (s, e) => Edit();
            this.saveAsToolStripMenuItem.Text = "Save As...";
            this.saveAsToolStripMenuItem.Click += (s, e) => saveAs();
            this.removeToolStripMenuItem.Text = "Remove";
            this.removeToolStripMenuItem.Click += (s, e) => Delete();
            // 
            // AttachmentListUserControl
            // 
            this.Controls.Add(this.listView);
            this.Name = "AttachmentListUserControl";
            this.contextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
