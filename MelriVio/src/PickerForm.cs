/*
 * Derived pickers supply BaseQuery, a per-word Query filter and the Row cell texts, and they add
 * columns through AddColumn. find applies Query once for each word in the find box, loads at most
 * 500 matches into items and rebuilds the list rows in the same order. It runs on load and after
 * every text change. pick maps the single selected row index back into items. The lazily created
 * context is shared by every query and is disposed with the form.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// Modal picker shared by the customer and supplier pickers: the active records of the
    /// current site whose columns contain every word typed in the find box. Double-click, Enter
    /// or OK picks the selected row into SelectedItem. The picker reads through its own context,
    /// so callers fetch the picked record again through theirs.
    /// </summary>
    public abstract class PickerForm<T> : Form where T : class
    {
        private TextBox findTextBox;
        private ListView listView;
        private Button okButton;
        private Button cancelButton;
        /// <summary>
        /// Row n of listView is items[n]; find replaces both together so the indices stay aligned.
        /// </summary>
        private List<T> items = new List<T>();
        private MelriVio.Data.DataContext dataContext;

        protected PickerForm()
        {
            InitializeComponent();
        }

        public object SelectedItem { get; private set; }

        protected MelriVio.Data.DataContext DataContext
        {
            // The context is created on first access, so BaseQuery and Query in derived forms all
            // read through this one context.
            get { return dataContext ?? (dataContext = new MelriVio.Data.DataContext(Settings.Default.ConnectionString)); }
        }

        protected int CurrentSiteId
        {
            get { return Settings.Default.CurrentSiteId; }
        }

        /// <summary>The records matching one find word (all records for an empty word).</summary>
        protected abstract IQueryable<T> Query(IQueryable<T> query, string word);

        protected abstract IQueryable<T> BaseQuery { get; }

        protected abstract string[] Row(T item);

        protected void AddColumn(string text, int width)
        {
            listView.Columns.Add(text, width);
        }

        /// <summary>At most 500 rows are listed; a longer list asks for more words.</summary>
        private void find()
        {
            var query = BaseQuery;
            // Repeated spaces yield no empty words. For "  ab  cd", Query runs twice, so a row
            // must match both words. An empty box leaves BaseQuery unfiltered.
            foreach (var word in findTextBox.Text.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
                query = Query(query, word);
            // Take comes before ToList, so the limit is part of the query and no more than 500
            // records are loaded.
            items = query.Take(500).ToList();
            listView.BeginUpdate();
            listView.Items.Clear();
            foreach (var item in items)
                listView.Items.Add(new ListViewItem(Row(item)));
            // Selecting the first row lets Enter in the find box pick the top match.
            if (listView.Items.Count > 0)
                listView.Items[0].Selected = true;
            listView.EndUpdate();
        }

        private void pick()
        {
            // With an empty list nothing is selected, so Enter or OK leaves the form open.
            if (listView.SelectedIndices.Count != 1)
                return;
            SelectedItem = items[listView.SelectedIndices[0]];
            DialogResult = DialogResult.OK;
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            // In the designer no query is run.
            if (!DesignMode)
                find();
        }

        private void findTextBox_KeyDown(object sender, KeyEventArgs e)
        {
            // Down moves into the list; Enter picks the first match.
            if (e.KeyCode == Keys.Down && listView.Items.Count > 0)
            {
                listView.Focus();
                // Suppressing the key keeps it from also acting in the text box.
                e.SuppressKeyPress = true;
            }
            else if (e.KeyCode == Keys.Enter)
            {
                pick();
                e.SuppressKeyPress = true;
            }
        }

        private void listView_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter)
            {
                pick();
                e.SuppressKeyPress = true;
            }
        }

        protected override void Dispose(bool disposing)
        {
            // The context exists only if something read DataContext, so it may never have been
            // created.
            if (disposing && dataContext != null)
                dataContext.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            var findLabel = new Label();
            var bottomPanel = new Panel();
            var topPanel = new Panel();
            this.findTextBox = new TextBox();
            this.listView = new ListView();
            this.okButton = new Button();
            this.cancelButton = new Button();
            this.SuspendLayout();
            // 
            // topPanel
            // 
            findLabel.AutoSize = true;
            findLabel.Location = new System.Drawing.Point(8, 11);
            findLabel.Text = Resources.FindButtonText + ":";
            this.findTextBox.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.findTextBox.Location = new System.Drawing.Point(60, 8);
            this.findTextBox.Name = "findTextBox";
            this.findTextBox.Size = new System.Drawing.Size(510, 22);
            this.findTextBox.TextChanged += (s, e) => find();
            this.findTextBox.KeyDown += new KeyEventHandler(this.findTextBox_KeyDown);
            topPanel.Controls.Add(findLabel);
            topPanel.Controls.Add(this.findTextBox);
            topPanel.Dock = DockStyle.Top;
            topPanel.Height = 38;
            // 
            // listView
            // 
            this.listView.Dock = DockStyle.Fill;
            this.listView.FullRowSelect = true;
            this.listView.HideSelection = false;
            this.listView.MultiSelect = false;
            this.listView.Name = "listView";
            this.listView.View = View.Details;
            this.listView.DoubleClick += (s, e) => pick();
            this.listView.KeyDown += new KeyEventHandler(this.listView_KeyDown);
            // 
            // bottomPanel
            // 
            this.okButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.okButton.Location = new System.Drawing.Point(414, 8);
            this.okButton.Name = "okButton";
            this.okButton.Text = "OK";
            this.okButton.Click += (s, e) => pick();
            this.cancelButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.cancelButton.DialogResult = DialogResult.Cancel;
            this.cancelButton.Location = new System.Drawing.Point(495, 8);
            this.cancelButton.Name = "cancelButton";
            this.cancelButton.Text = "Cancel";
            bottomPanel.Controls.Add(this.okButton);
            bottomPanel.Controls.Add(this.cancelButton);
            bottomPanel.Dock = DockStyle.Bottom;
            bottomPanel.Height = 40;
            // 
            // PickerForm
            // 
            this.AcceptButton = this.okButton;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = this.cancelButton;
            this.ClientSize = new System.Drawing.Size(580, 420);
            this.Controls.Add(this.listView);
            this.Controls.Add(topPanel);
            this.Controls.Add(bottomPanel);
            this.Font = new System.Drawing.Font("Segoe UI", 8.25F);
            this.Icon = Resources.FindHS.ToIcon(16, true);
            this.MinimizeBox = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.ResumeLayout(false);
        }
    }
}
