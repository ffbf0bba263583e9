// Stand-in for the Stimulsoft report engine used by this project, not the real product.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using Stimulsoft.Report.Components;
using Stimulsoft.Report.Design;
using Stimulsoft.Report.Dictionary;
using Stimulsoft.Report.Print;

namespace Stimulsoft.Report
{
    public enum StiPreviewMode { Standard, StandardAndDotMatrix, DotMatrix }

    public class StiOptions
    {
        public class Engine
        {
            public static class GlobalEvents
            {
                public static event StiSavingObjectEventHandler SavingReportInDesigner;
                public static event StiLoadingObjectEventHandler LoadingReportInDesigner;
                public static event CancelEventHandler ClosingDesigner;

                internal static void OnSaving(object sender, StiSavingObjectEventArgs e) { SavingReportInDesigner?.Invoke(sender, e); }
                internal static void OnLoading(object sender, StiLoadingObjectEventArgs e) { LoadingReportInDesigner?.Invoke(sender, e); }
                internal static void OnClosing(object sender, CancelEventArgs e) { ClosingDesigner?.Invoke(sender, e); }
            }
        }
    }

    public partial class StiReport
    {
        private readonly List<StiText> stored = new List<StiText>();
        private int currentPageNumber;
        private DateTime? renderTime;

        public StiReport()
        {
            Dictionary = new StiDictionary(this);
            Pages = new StiCollection<StiPage>(p => p.Report = this);
        }

        public string ReportName { get; set; } = "Report";
        public DateTime ReportChanged { get; set; } = DateTime.Now;
        public StiPreviewMode PreviewMode { get; set; }
        public StiDictionary Dictionary { get; }
        public StiCollection<StiPage> Pages { get; }
        public StiCollection<StiBaseStyle> Styles { get; } = new StiCollection<StiBaseStyle>();
        public StiPrinterSettings PrinterSettings { get; set; } = new StiPrinterSettings();
        public object[] AggregateFunctions { get; set; } = new object[0];
        public bool IsCompiled { get; private set; }
        public bool IsRendered { get; private set; }
        public StiCollection<StiPage> RenderedPages { get; } = new StiCollection<StiPage>();

        public event EventHandler BeginRender;
        public event EventHandler EndRender;

        internal event EventHandler RefreshViewer;

        public DateTime Time { get { return renderTime ?? DateTime.Now; } }

        public string PageNofM
        {
            get { return string.Format("Página {0} de {1}", Math.Max(currentPageNumber, 1), Math.Max(RenderedPages.Count, 1)); }
        }

        public static object ChangeType(object value, Type type, bool convertNulls)
        {
            if (type == null || type == typeof(object)) return value;
            if (value == null || value is DBNull)
                return convertNulls && type.IsValueType ? Activator.CreateInstance(type) : null;
            if (type.IsInstanceOfType(value)) return value;
            var target = Nullable.GetUnderlyingType(type) ?? type;
            if (target == typeof(string)) return Convert.ToString(value, CultureInfo.CurrentCulture);
            if (value is string s && s.Trim().Length == 0 && target.IsValueType) return Activator.CreateInstance(target);
            if (target.IsEnum) return Enum.ToObject(target, Convert.ChangeType(value, Enum.GetUnderlyingType(target)));
            try
            {
                return Convert.ChangeType(value, target, CultureInfo.CurrentCulture);
            }
            catch (FormatException)
            {
                return Convert.ChangeType(value, target, CultureInfo.InvariantCulture);
            }
        }

        public string ToString(object sender, object value, bool flag) { return ToString(value); }

        public string ToString(object value)
        {
            return value == null || value is DBNull ? "" : Convert.ToString(value, CultureInfo.CurrentCulture);
        }

        public object CheckExcelValue(object sender, object value) { return value; }

        public string Format(string format, object arg) { return string.Format(CultureInfo.CurrentCulture, format, arg); }

        public void RegData(DataSet dataSet)
        {
            foreach (DataTable table in dataSet.Tables)
            {
                var source = Dictionary.DataSources[table.TableName];
                if (source == null)
                {
                    source = new StiDataSource(table.TableName, table.TableName);
                    Dictionary.DataSources.Add(source);
                }
                if (source is StiSqlSource sql) sql.Registered = true;
                source.DataTable = table;
                foreach (DataColumn c in table.Columns)
                    if (!source.Columns.Any(x => string.Equals(x.NameInSource, c.ColumnName, StringComparison.OrdinalIgnoreCase)))
                        source.Columns.Add(new StiDataColumn(c.ColumnName, c.ColumnName, c.ColumnName, c.DataType));
            }
        }

        /// <summary>
        /// Compile only sets the two flags in this stub, whereas Stimulsoft's Compile builds the
        /// report's code into an assembly.
        /// </summary>
        public void Compile()
        {
            IsCompiled = true;
            IsRendered = false;
        }

        public void InvokeRefreshViewer()
        {
            Render();
            RefreshViewer?.Invoke(this, EventArgs.Empty);
        }

        public void Save(Stream stream) { StiReportFile.Save(this, stream); }

        public void Load(Stream stream)
        {
            StiReportFile.Load(this, stream);
            IsRendered = false;
            RenderedPages.Clear();
        }

        public void Load(byte[] bytes)
        {
            using (var ms = new MemoryStream(bytes)) Load(ms);
        }

        public void Render()
        {
            RenderedPages.Clear();
            stored.Clear();
            currentPageNumber = 0;
            renderTime = DateTime.Now;
            foreach (var source in Dictionary.DataSources) source.Connect();
            BeginRender?.Invoke(this, EventArgs.Empty);
            foreach (var page in Pages.ToList()) RenderPage(page);
            EndRender?.Invoke(this, EventArgs.Empty);
            IsRendered = true;
        }

        internal void ResolveStored(StiSimpleText original, StiGetValue getter)
        {
            var saved = currentPageNumber;
            foreach (var copy in stored.Where(c => c.Original == original).ToList())
            {
                currentPageNumber = copy.PageNumber;
                copy.Text = copy.TextValue = getter(copy) ?? "";
                stored.Remove(copy);
            }
            currentPageNumber = saved;
        }

        private StiPage target;

        /// <summary>
        /// Each template page gives exactly one rendered page here, however many rows print, unlike
        /// Stimulsoft's engine, which breaks onto new pages when bands overflow the page height.
        /// </summary>
        private void RenderPage(StiPage page)
        {
            target = new StiPage { Name = page.Name, Report = this };
            RenderedPages.Add(target);
            currentPageNumber = RenderedPages.Count;
            page.OnBeginRender();
            page.OnColumnBeginRender();
            var parts = page.Components.ToList();
            foreach (var band in parts.OfType<StiPageHeaderBand>()) PrintBand(band);
            var body = parts.Where(c => !(c is StiPageHeaderBand) && !(c is StiPageFooterBand)).ToList();
            var pending = new List<StiBand>();
            for (int i = 0; i < body.Count; i++)
            {
                var c = body[i];
                if (c is StiHeaderBand || c is StiGroupHeaderBand)
                {
                    pending.Add((StiBand)c);
                    continue;
                }
                if (c is StiDataBand data)
                {
                    var footers = new List<StiFooterBand>();
                    while (i + 1 < body.Count && body[i + 1] is StiFooterBand f) { footers.Add(f); i++; }
                    RenderData(data, pending, footers);
                    pending.Clear();
                    continue;
                }
                pending.ForEach(PrintBand);
                pending.Clear();
                if (c is StiBand b) PrintBand(b); else PrintComponent(c);
            }
            pending.ForEach(PrintBand);
            foreach (var band in parts.OfType<StiPageFooterBand>()) PrintBand(band);
            page.OnColumnEndRender();
            page.OnEndRender();
        }

        private void RenderData(StiDataBand data, List<StiBand> before, List<StiFooterBand> footers)
        {
            var source = string.IsNullOrEmpty(data.DataSourceName) ? null : Dictionary.DataSources[data.DataSourceName];
            int rows = source == null ? (string.IsNullOrEmpty(data.DataSourceName) ? 1 : 0) : source.Count;
            var groups = before.OfType<StiGroupHeaderBand>().ToList();
            var keys = new object[groups.Count];
            data.OnBeginRender();
            if (rows > 0)
                foreach (var h in before.OfType<StiHeaderBand>()) PrintBand(h);
            for (int row = 0; row < rows; row++)
            {
                if (source != null) source.Position = row;
                int changed = groups.Count;
                for (int g = 0; g < groups.Count; g++)
                {
                    var key = groups[g].GetGroupValue();
                    if (row == 0 || !Equals(key, keys[g])) { changed = Math.Min(changed, g); }
                    keys[g] = key;
                }
                if (row > 0)
                    for (int g = groups.Count - 1; g >= changed; g--) groups[g].OnEndRender();
                for (int g = changed; g < groups.Count; g++)
                {
                    groups[g].OnBeginRender();
                    PrintComponents(groups[g]);
                }
                foreach (var g in groups) g.OnRendering();
                data.OnRendering();
                PrintComponents(data);
            }
            if (rows > 0)
            {
                for (int g = groups.Count - 1; g >= 0; g--) groups[g].OnEndRender();
                foreach (var f in footers) PrintBand(f);
            }
            data.OnEndRender();
            if (source != null) source.Position = 0;
        }

        private void PrintBand(StiBand band)
        {
            band.OnBeginRender();
            band.OnRendering();
            PrintComponents(band);
            band.OnEndRender();
        }

        private void PrintComponents(StiContainer container)
        {
            foreach (var c in container.Components.ToList()) PrintComponent(c);
        }

        private void PrintComponent(StiComponent c)
        {
            if (c is StiSimpleText text)
            {
                var value = text.EvaluateText(out bool store);
                text.TextValue = value;
                var copy = new StiText
                {
                    Name = text.Name, Text = value, TextValue = value, Original = text, PageNumber = currentPageNumber,
                    TagValue = text.EvaluateTag(), ToolTipValue = text.EvaluateToolTip(), ClientRectangle = text.ClientRectangle,
                };
                if (text is StiText t)
                {
                    copy.Font = t.Font; copy.HorAlignment = t.HorAlignment; copy.VertAlignment = t.VertAlignment;
                    copy.TextFormat = t.TextFormat;
                }
                target.Components.Add(copy);
                if (store) stored.Add(copy);
            }
            else if (c is StiContainer container)
            {
                c.OnBeginRender();
                c.OnRendering();
                PrintComponents(container);
                c.OnEndRender();
            }
        }
    }
}
