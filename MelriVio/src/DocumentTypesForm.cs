/*
 * Edits one row of document wording per culture for the current site, with rows sorted by culture.
 * A new row gets the current site and the parent of the current UI formatting culture.
 */
using System.Collections.Generic;
using System.Linq;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// The wording the site uses for its documents, one row per culture (e.g. "Estimate" or
    /// "Quote", "Repair Order" or "Work Order").
    /// </summary>
    public class DocumentTypesForm : GridEditForm<DocumentType>
    {
        public DocumentTypesForm()
        {
            Text = "Document Types";
            Width = 900;
            AddColumn("Culture", "Culture", 60);
            AddColumn("EstimateText", "Estimate", 80);
            AddColumn("OrderText", "Order", 80);
            AddColumn("InvoiceText", "Invoice", 80);
            AddColumn("CreditText", "Credit", 80);
            AddColumn("OrdersText", "Orders", 80);
            AddColumn("RepairOrderText", "Repair Order", 90);
            AddColumn("NewEstimateText", "New Estimate", 90);
            AddColumn("NewOrderText", "New Order", 90);
            AddColumn("ConvertEstimateText", "Convert Estimate", 100);
        }

        protected override IEnumerable<DocumentType> LoadItems()
        {
            // Only the current site's rows are loaded.
            return DataContext.GetTable<DocumentType>().Where(p => p.SiteId == CurrentSiteId).OrderBy(p => p.Culture);
        }

        protected override DocumentType NewItem()
        {
            // Parent turns a specific culture into its language: for example, en-US gives "en".
            return new DocumentType { SiteId = CurrentSiteId, Culture = System.Globalization.CultureInfo.CurrentCulture.Parent.Name };
        }
    }
}
