// Stand-in for Crystal Reports' CrystalDecisions.Windows.Forms.CrystalReportViewer: a control that shows the report
// document's data tables, text objects and parameters in grids (one tab each, subreports too), with Print and Export
// buttons that write the same content as plain text.
using System.Data;
using System.Linq;
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.Shared;

namespace CrystalDecisions.Windows.Forms
{
    public class CrystalReportViewer : UserControl
    {
        readonly TabControl tabs = new TabControl { Dock = DockStyle.Fill };
        object reportSource;

        public CrystalReportViewer()
        {
            var bar = new ToolStrip();
            bar.Items.Add("Print", null, (s, e) => PrintReport());
            bar.Items.Add("Export", null, (s, e) => ExportReport());
            Controls.Add(tabs);
            Controls.Add(bar);
        }

        public object ReportSource
        {
            get { return reportSource; }
            set { reportSource = value; RefreshReport(); }
        }

        public void RefreshReport()
        {
            tabs.TabPages.Clear();
            var doc = reportSource as ReportDocument;
            if (doc != null) AddPages(doc);
        }

        void AddPages(ReportDocument doc)
        {
            var fields = new DataTable(doc.Name);
            fields.Columns.Add("Name");
            fields.Columns.Add("Value");
            foreach (var o in doc.ReportDefinition.ReportObjects.OfType<TextObject>().Where(o => !o.ObjectFormat.EnableSuppress && o.Text != null))
                fields.Rows.Add(o.Name, o.Text);
            foreach (var p in doc.Parameters) fields.Rows.Add(p.Key, p.Value);
            if (fields.Rows.Count > 0) AddPage(doc.Name, fields);
            foreach (var t in ReportDocument.Tables(doc.DataSource)) AddPage(string.IsNullOrEmpty(t.TableName) ? doc.Name : t.TableName, t);
            foreach (var s in doc.Subreports) AddPages(s);
        }

        void AddPage(string title, DataTable table)
        {
            var page = new TabPage(title);
            page.Controls.Add(new DataGridView { Dock = DockStyle.Fill, DataSource = table, ReadOnly = true, AllowUserToAddRows = false });
            tabs.TabPages.Add(page);
        }

        public void PrintReport()
        {
            var doc = reportSource as ReportDocument;
            // Writes one text copy at once, whereas the Crystal viewer first shows a print dialog.
            if (doc != null) doc.PrintToPrinter(1, false, 0, 0);
        }

        public void ExportReport()
        {
            var doc = reportSource as ReportDocument;
            if (doc == null) return;
            // Offers only plain text, whereas the Crystal viewer's export dialog lets the user
            // choose formats such as PDF.
            using (var dlg = new SaveFileDialog { Filter = "Text (*.txt)|*.txt", FileName = doc.Name + ".txt" })
                if (dlg.ShowDialog(this) == DialogResult.OK) doc.ExportToDisk(ExportFormatType.Text, dlg.FileName);
        }
    }
}
