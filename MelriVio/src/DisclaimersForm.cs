/*
 * Edits the current site's disclaimers in a grid, with a combo box for the document type and a
 * wrapping description column. Rows are loaded for the current site and sorted by type. New rows
 * start as Invoice, and a blank description is refused before saving.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// The disclaimers printed on the site's documents; every disclaimer of a document's type is
    /// printed on it.
    /// </summary>
    public class DisclaimersForm : GridEditForm<Disclaimer>
    {
        public DisclaimersForm()
        {
            Text = "Disclaimers";
            Width = 700;
            // The combo box's Id is the enum value cast to int, so it matches DocumentTypeId; Name
            // is the enum's name.
            var documentTypes = new[] { OrderDocumentType.Estimate, OrderDocumentType.Order, OrderDocumentType.Invoice, OrderDocumentType.Credit }
                .Select(p => new { Id = (int)p, Name = p.ToString() }).ToList();
            AddColumn(new DataGridViewComboBoxColumn { DataSource = documentTypes, ValueMember = "Id", DisplayMember = "Name" }, "DocumentTypeId", "Document", 120);
            var description = AddColumn("Description", "Description", 500);
            description.DefaultCellStyle.WrapMode = DataGridViewTriState.True;
            // Together with WrapMode on the description column, this lets a long description make
            // its row taller.
            dataGridView.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells;
        }

        protected override IEnumerable<Disclaimer> LoadItems()
        {
            // Sorting on the type keeps all disclaimers of one document type next to each other.
            return DataContext.GetTable<Disclaimer>().Where(p => p.SiteId == CurrentSiteId).OrderBy(p => p.DocumentTypeId);
        }

        protected override Disclaimer NewItem()
        {
            return new Disclaimer { SiteId = CurrentSiteId, DocumentTypeId = (int)OrderDocumentType.Invoice };
        }

        protected override void ValidateItem(Disclaimer item)
        {
            // Whitespace-only text counts as empty here.
            if (string.IsNullOrWhiteSpace(item.Description))
                throw new ValidationException("Description cannot be empty.");
        }
    }
}
