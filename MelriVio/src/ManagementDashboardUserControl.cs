/*
 * Shows, for the current site, how many documents were dated today and this month, and what they
 * total, with one list row for each document type. showFigures runs one query for every header of
 * the site dated on or after the first of the month, then groups the results in memory. kindText
 * takes each row's label from the site's own texts. The figures load when the control loads
 * outside design mode, and again on each click of the refresh link.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio.User_Controls.Management
{
    /// <summary>
    /// The Management tab: the site's documents of today and of this month, by kind, with their
    /// totals.
    /// </summary>
    public partial class ManagementDashboardUserControl : DataUserControl
    {
        public ManagementDashboardUserControl()
        {
            InitializeComponent();
        }

        private void showFigures()
        {
            // On 14 March, today is 14 March 00:00 and month is 1 March 00:00.
            DateTime today = DateTime.Today, month = new DateTime(today.Year, today.Month, 1);
            // Only the three fields the figures need are read, and ToList runs the query once.
            var documents = DataContext.OrderHeaders
                .Where(p => p.SiteId == CurrentSiteId && p.DocumentDate >= month)
                .Select(p => new { p.DocumentTypeId, p.DocumentDate, p.Total }).ToList();

            // Clearing first makes a refresh replace the rows rather than add to them.
            listView.Items.Clear();
            // A type with no document this month gets no row. Rows follow the numeric type id.
            foreach (var kind in documents.GroupBy(p => p.DocumentTypeId).OrderBy(g => g.Key))
            {
                // Today's documents are a subset of the month's group, so they are also counted in
                // the month columns.
                var ofToday = kind.Where(p => p.DocumentDate >= today).ToList();
                listView.Items.Add(new ListViewItem(new[] {
                    kindText((OrderDocumentType)kind.Key),
                    ofToday.Count.ToString("N0"), ofToday.Sum(p => p.Total).ToString("N2"),
                    kind.Count().ToString("N0"), kind.Sum(p => p.Total).ToString("N2") }));
            }
        }

        private string kindText(OrderDocumentType kind)
        {
            switch (kind)
            {
                case OrderDocumentType.Estimate: return CurrentSite.EstimateText;
                case OrderDocumentType.Order: return CurrentSite.OrderText;
                case OrderDocumentType.Invoice: return CurrentSite.InvoiceText;
                case OrderDocumentType.Credit: return CurrentSite.CreditText;
            }
            // Any type outside the four cases gets the fixed label "Receipt".
            return "Receipt";
        }

        private void ManagementDashboardUserControl_Load(object sender, EventArgs e)
        {
            if (!IsDesignMode)
                showFigures();
        }

        private void refreshLinkLabel_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            showFigures();
        }
    }
}
