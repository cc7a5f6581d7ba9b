/*
 * Setting DocumentId clears the list and refills it from DataContext, so DataContext must be ready
 * first. Each row keeps its document's Id in Tag. Activating a row raises DocumentClick with that
 * Id, unless it is the document already shown, whose row is bold.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// The documents related to order DocumentId: those of its interaction and those it was
    /// made from or made into (estimate, order, invoice, credit). Opening another one raises
    /// DocumentClick.
    /// </summary>
    public class DocumentHistoryUserControl : DataUserControl
    {
        private int documentId;
        private ListView listView;

        public DocumentHistoryUserControl()
        {
            InitializeComponent();
        }

        public event EventHandler<DocumentClickEventArgs> DocumentClick;

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int DocumentId
        {
            get { return documentId; }
            set
            {
                documentId = value;
                loadDocuments();
            }
        }

        private void loadDocuments()
        {
            listView.Items.Clear();
            // An Id that does not exist leaves the list empty.
            var document = DataContext.OrderHeaders.Where(p => p.Id == documentId).FirstOrDefault();
            if (document == null)
                return;

            // The query compares against these plain local values rather than against the loaded
            // entity.
            int id = document.Id;
            int? interactionId = document.InteractionId;
            int? linkId = document.DocumentLinkId;
            // This matches the document itself, the one it was made from (linkId) and those made
            // from it; when it has an interaction, every document of that interaction matches too.
            // For example, invoice 12 made from order 9 lists 9, 12 and a credit with
            // DocumentLinkId 12.
            var documents = DataContext.OrderHeaders
                .Where(p => p.Id == id || p.Id == linkId || p.DocumentLinkId == id || (interactionId != null && p.InteractionId == interactionId))
                .OrderBy(p => p.DocumentDate).ThenBy(p => p.Id).ToList();
            foreach (var item in documents)
            {
                var row = new ListViewItem(new[] {
                    item.DocumentNumber, item.DocumentTypeDescription,
                    item.DocumentDate.HasValue ? item.DocumentDate.Value.ToShortDateString() : string.Empty,
                    item.StatusDescription, item.Total.ToString("N2") });
                // listView_ItemActivate reads this Id back when the row is opened.
                row.Tag = item.Id;
                if (item.Id == id)
                    row.Font = new Font(listView.Font, FontStyle.Bold);
                listView.Items.Add(row);
            }
        }

        private void listView_ItemActivate(object sender, EventArgs e)
        {
            // Nothing happens when no row is selected or when no handler is attached.
            if (listView.SelectedItems.Count == 0 || DocumentClick == null)
                return;
            int id = (int)listView.SelectedItems[0].Tag;
            // The document shown is already open.
            if (id != documentId)
                DocumentClick(this, new DocumentClickEventArgs(id));
        }

        /// <summary>
        /// The five columns follow the order of the values each row is built from in loadDocuments.
        /// </summary>
        private void InitializeComponent()
        {
            this.listView = new ListView();
            this.SuspendLayout();
            // 
            // listView
            // 
            this.listView.BorderStyle = BorderStyle.None;
            this.listView.Columns.Add("Number", 100);
            this.listView.Columns.Add("Document", 100);
            this.listView.Columns.Add("Date", 90);
            this.listView.Columns.Add("Status", 120);
            this.listView.Columns.Add("Total", 90, HorizontalAlignment.Right);
            this.listView.Dock = DockStyle.Fill;
            this.listView.FullRowSelect = true;
            this.listView.MultiSelect = false;
            this.listView.Name = "listView";
            this.listView.View = View.Details;
            this.listView.ItemActivate += new EventHandler(this.listView_ItemActivate);
            // 
            // DocumentHistoryUserControl
            // 
            this.Controls.Add(this.listView);
            this.Name = "DocumentHistoryUserControl";
            this.ResumeLayout(false);
        }
    }
}
