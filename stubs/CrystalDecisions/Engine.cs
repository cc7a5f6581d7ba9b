// Stand-in for Crystal Reports' CrystalDecisions.CrystalReports.Engine (ReportDocument, ReportClass, ReportDefinition,
// report objects, sections): not a report engine. A document keeps the data source handed to it, the text set on named
// text objects, the visibility of objects and sections, parameter values and subreports; objects and sections are made
// on first lookup by name (there is no .rpt layout). Printing and export write that content as plain text.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument : Component
    {
        internal object DataSource;
        internal readonly Dictionary<string, object> Parameters = new Dictionary<string, object>();
        string name;

        public string Name { get { return name ?? GetType().Name; } }
        public ReportDefinition ReportDefinition { get; } = new ReportDefinition();
        public Subreports Subreports { get; } = new Subreports();

        public void SetDataSource(object dataSource) { DataSource = dataSource; }
        public void SetParameterValue(string name, object value) { Parameters[name] = value; }

        // Writes the report's text to a file in the print folder (no printer is driven).
        public void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            var dir = Path.Combine(Path.GetTempPath(), "CrystalDecisions", "Printed");
            Directory.CreateDirectory(dir);
            // The collated flag and the page range are ignored, and a copy count below one still
            // writes one file, whereas Crystal Reports honours the page range and collation when
            // it prints.
            for (int i = 0; i < Math.Max(1, nCopies); i++)
                File.WriteAllText(Path.Combine(dir, string.Format("{0}-{1:yyyyMMddHHmmssfff}-{2}.txt", Name, DateTime.Now, i + 1)), ToText());
        }

        /// <summary>
        /// The format argument is ignored and the file is always the plain text from ToText,
        /// whereas Crystal Reports writes the format asked for, such as PDF or Excel.
        /// </summary>
        public void ExportToDisk(ExportFormatType formatType, string fileName) { File.WriteAllText(fileName, ToText()); }

        /// <summary>
        /// Only a DataTable or a DataSet yields tables; any other source, such as a data reader or
        /// a list of objects that Crystal Reports also accepts, shows no rows here.
        /// </summary>
        internal static IEnumerable<DataTable> Tables(object source)
        {
            if (source is DataTable) return new[] { (DataTable)source };
            if (source is DataSet) return ((DataSet)source).Tables.Cast<DataTable>();
            return new DataTable[0];
        }

        internal string ToText()
        {
            var sb = new StringBuilder();
            Write(sb, "");
            return sb.ToString();
        }

        void Write(StringBuilder sb, string indent)
        {
            sb.AppendLine(indent + "[" + Name + "]");
            foreach (var o in ReportDefinition.ReportObjects.OfType<TextObject>().Where(o => !o.ObjectFormat.EnableSuppress && o.Text != null))
                sb.AppendLine(indent + o.Name + ": " + o.Text);
            foreach (var p in Parameters) sb.AppendLine(indent + p.Key + " = " + p.Value);
            foreach (var t in Tables(DataSource))
            {
                sb.AppendLine(indent + string.Join("\t", t.Columns.Cast<DataColumn>().Select(c => c.ColumnName)));
                foreach (DataRow r in t.Rows) sb.AppendLine(indent + string.Join("\t", r.ItemArray.Select(v => Convert.ToString(v))));
            }
            foreach (var s in Subreports) s.Write(sb, indent + "    ");
        }

        internal void SetName(string value) { name = value; }
    }

    public class ReportClass : ReportDocument
    {
        public virtual string ResourceName { get; set; }
        public virtual bool NewGenerator { get; set; }
        public virtual string FullResourceName { get; set; }
    }

    public class Subreports : IEnumerable<ReportDocument>
    {
        readonly List<ReportDocument> items = new List<ReportDocument>();

        public ReportDocument this[string name]
        {
            get
            {
                var d = items.FirstOrDefault(i => string.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase));
                if (d == null) { d = new ReportDocument(); d.SetName(name); items.Add(d); }
                return d;
            }
        }

        public IEnumerator<ReportDocument> GetEnumerator() { return items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class ReportDefinition
    {
        public Sections Sections { get; } = new Sections();
        public ReportObjects ReportObjects { get; } = new ReportObjects();
    }

    public class ObjectFormat { public bool EnableSuppress { get; set; } }
    public class SectionFormat { public bool EnableSuppress { get; set; } }

    public class ReportObject
    {
        public string Name { get; internal set; }
        public ObjectFormat ObjectFormat { get; } = new ObjectFormat();
    }

    public class TextObject : ReportObject { public string Text { get; set; } }
    public class BlobFieldObject : ReportObject { }

    public class Section
    {
        public string Name { get; internal set; }
        public SectionFormat SectionFormat { get; } = new SectionFormat();
    }

    // Objects looked up by a name the layout would hold are made as text objects.
    public class ReportObjects : IEnumerable<ReportObject>
    {
        readonly List<ReportObject> items = new List<ReportObject>();

        public ReportObject this[string name]
        {
            get
            {
                var o = items.FirstOrDefault(i => string.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase));
                if (o == null) { o = new TextObject { Name = name }; items.Add(o); }
                return o;
            }
        }

        public IEnumerator<ReportObject> GetEnumerator() { return items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class Sections : IEnumerable<Section>
    {
        readonly List<Section> items = new List<Section>();

        public Section this[int index]
        {
            get
            {
                while (items.Count <= index) items.Add(new Section { Name = "Section" + (items.Count + 1) });
                return items[index];
            }
        }

        public Section this[string name]
        {
            get
            {
                var s = items.FirstOrDefault(i => string.Equals(i.Name, name, StringComparison.OrdinalIgnoreCase));
                if (s == null) { s = new Section { Name = name }; items.Add(s); }
                return s;
            }
        }

        public IEnumerator<Section> GetEnumerator() { return items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}
