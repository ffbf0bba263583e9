// Stand-in for the Stimulsoft report engine used by this project, not the real product.
// The report file is a plain XML document of the stand-in's own, not the vendor's .mrt format.
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Dictionary;

namespace Stimulsoft.Report
{
    internal static class StiReportFile
    {
        private const string Root = "StiStandInReport";

        public static void Save(StiReport report, Stream stream)
        {
            var dictionary = new XElement("Dictionary",
                report.Dictionary.Databases.Select(d => new XElement("Database",
                    new XAttribute("Name", d.Name ?? ""), new XAttribute("Alias", d.Alias ?? ""),
                    new XAttribute("ConnectionString", (d as StiSqlDatabase)?.ConnectionString ?? ""))),
                report.Dictionary.DataSources.Select(SaveSource));
            var root = new XElement(Root,
                new XAttribute("ReportName", report.ReportName ?? ""),
                new XAttribute("ReportChanged", report.ReportChanged.ToString("o", CultureInfo.InvariantCulture)),
                report.Pages.Select(SaveComponent),
                dictionary);
            new XDocument(root).Save(stream);
        }

        private static XElement SaveSource(StiDataSource s)
        {
            var e = new XElement("DataSource", new XAttribute("Name", s.Name ?? ""), new XAttribute("Alias", s.Alias ?? ""),
                s.Columns.Select(c => new XElement("Column", new XAttribute("Name", c.Name ?? ""),
                    new XAttribute("NameInSource", c.NameInSource ?? ""), new XAttribute("Type", c.Type.FullName))));
            if (s is StiSqlSource sql)
                e.Add(new XAttribute("Connection", sql.NameInSource ?? ""), new XAttribute("SqlCommand", sql.SqlCommand ?? ""));
            return e;
        }

        /// <summary>
        /// Only each component's type, name, text, data source name and child components are
        /// written, so position, size and other layout settings are lost on a round trip, whereas
        /// real Stimulsoft report files also store the component's layout.
        /// </summary>
        private static XElement SaveComponent(StiComponent c)
        {
            var type = c.GetType();
            while (type.Assembly != typeof(StiComponent).Assembly) type = type.BaseType;
            var e = new XElement("Component", new XAttribute("Type", type.Name), new XAttribute("Name", c.Name ?? ""));
            if (c is StiSimpleText t) e.Add(new XAttribute("Text", t.Text ?? ""));
            if (c is StiDataBand d) e.Add(new XAttribute("DataSourceName", d.DataSourceName ?? ""));
            if (c is StiContainer k) e.Add(k.Components.Select(SaveComponent));
            return e;
        }

        public static void Load(StiReport report, Stream stream)
        {
            var root = XDocument.Load(stream).Root;
            if (root == null || root.Name != Root)
                throw new InvalidDataException("Not a report saved by the Stimulsoft stand-in.");
            report.ReportName = (string)root.Attribute("ReportName") ?? "";
            report.ReportChanged = DateTime.Parse((string)root.Attribute("ReportChanged"), CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind);
            report.Pages.Clear();
            foreach (var p in root.Elements("Component"))
                if (LoadComponent(p) is StiPage page) report.Pages.Add(page);
            report.Dictionary.Databases.Clear();
            report.Dictionary.DataSources.Clear();
            var dictionary = root.Element("Dictionary");
            if (dictionary == null) return;
            foreach (var d in dictionary.Elements("Database"))
                report.Dictionary.Databases.Add(new StiSqlDatabase((string)d.Attribute("Name"), (string)d.Attribute("Alias"),
                    (string)d.Attribute("ConnectionString"), false));
            foreach (var s in dictionary.Elements("DataSource"))
            {
                string name = (string)s.Attribute("Name"), alias = (string)s.Attribute("Alias");
                var source = s.Attribute("Connection") == null
                    ? new StiDataSource(name, alias)
                    : new StiSqlSource((string)s.Attribute("Connection"), name, alias, (string)s.Attribute("SqlCommand"), true, false, 30);
                foreach (var c in s.Elements("Column"))
                    source.Columns.Add(new StiDataColumn((string)c.Attribute("NameInSource"), (string)c.Attribute("Name"),
                        (string)c.Attribute("Name"), Type.GetType((string)c.Attribute("Type")) ?? typeof(object)));
                report.Dictionary.DataSources.Add(source);
            }
        }

        private static StiComponent LoadComponent(XElement e)
        {
            var type = typeof(StiComponent).Assembly.GetType("Stimulsoft.Report.Components." + (string)e.Attribute("Type"));
            if (type == null || !typeof(StiComponent).IsAssignableFrom(type)) return null;
            var c = (StiComponent)Activator.CreateInstance(type);
            c.Name = (string)e.Attribute("Name") ?? "";
            if (c is StiSimpleText t) t.Text = (string)e.Attribute("Text") ?? "";
            if (c is StiDataBand d) d.DataSourceName = (string)e.Attribute("DataSourceName") ?? "";
            if (c is StiContainer k)
                foreach (var child in e.Elements("Component"))
                {
                    var cc = LoadComponent(child);
                    if (cc != null) k.Components.Add(cc);
                }
            return c;
        }
    }
}
