// Stand-in for the Stimulsoft report engine used by this project, not the real product.
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Stimulsoft.Report.Components;

namespace Stimulsoft.Report.Design
{
    public class StiSavingObjectEventArgs : EventArgs
    {
        public bool Processed { get; set; }
    }

    public class StiLoadingObjectEventArgs : EventArgs
    {
        public bool Processed { get; set; }
    }

    public delegate void StiSavingObjectEventHandler(object sender, StiSavingObjectEventArgs e);

    public delegate void StiLoadingObjectEventHandler(object sender, StiLoadingObjectEventArgs e);

    /// <summary>
    /// This stub shows the report only as two text lists under a four-button toolbar, unlike
    /// Stimulsoft's designer control, which is a full visual report designer.
    /// </summary>
    public class StiDesignerControl : UserControl
    {
        private readonly FlowLayoutPanel toolbar = new FlowLayoutPanel { Dock = DockStyle.Top, Height = 32 };
        private readonly Label title = new Label { Dock = DockStyle.Top, Height = 20 };
        private readonly ListBox components = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };
        private readonly ListBox dataSources = new ListBox { Dock = DockStyle.Right, Width = 260, IntegralHeight = false };
        private StiReport report;
        private bool showToolbarTools = true;

        public StiDesignerControl()
        {
            AddButton("Abrir", InvokeOpen);
            AddButton("Guardar", InvokeSave);
            AddButton("Agregar texto", () => AddText("Texto"));
            AddButton("Cerrar", () => InvokeClose());
            Controls.Add(components);
            Controls.Add(dataSources);
            Controls.Add(title);
            Controls.Add(toolbar);
            RefreshView();
        }

        [DefaultValue(null)]
        public StiReport Report
        {
            get { return report; }
            set { report = value; RefreshView(); }
        }

        public bool ShowToolbarDockStyle { get; set; } = true;

        public bool ShowToolbarTools
        {
            get { return showToolbarTools; }
            set { showToolbarTools = value; toolbar.Visible = value; }
        }

        public ListBox ComponentsList { get { return components; } }
        public ListBox DataSourcesList { get { return dataSources; } }

        public StiText AddText(string text)
        {
            if (report == null) report = new StiReport();
            var page = report.Pages.FirstOrDefault();
            if (page == null)
            {
                page = new StiPage { Name = "Page1" };
                report.Pages.Add(page);
            }
            int n = 1;
            while (AllComponents(page).Any(c => c.Name == "Text" + n)) n++;
            var added = new StiText { Name = "Text" + n, Text = text ?? "" };
            page.Components.Add(added);
            report.ReportChanged = DateTime.Now;
            RefreshView();
            return added;
        }

        public bool InvokeSave()
        {
            var e = new StiSavingObjectEventArgs();
            StiOptions.Engine.GlobalEvents.OnSaving(this, e);
            RefreshView();
            return e.Processed;
        }

        public bool InvokeOpen()
        {
            var e = new StiLoadingObjectEventArgs();
            StiOptions.Engine.GlobalEvents.OnLoading(this, e);
            RefreshView();
            return e.Processed;
        }

        public bool InvokeClose()
        {
            var e = new CancelEventArgs();
            StiOptions.Engine.GlobalEvents.OnClosing(this, e);
            if (e.Cancel) return false;
            FindForm()?.Close();
            return true;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) report = null;
            base.Dispose(disposing);
        }

        public void RefreshView()
        {
            title.Text = report == null ? "(sin informe)" : "Informe: " + report.ReportName;
            components.BeginUpdate();
            components.Items.Clear();
            if (report != null)
                foreach (var page in report.Pages) AddLines(page, 0);
            components.EndUpdate();
            dataSources.BeginUpdate();
            dataSources.Items.Clear();
            if (report != null)
                foreach (var s in report.Dictionary.DataSources)
                {
                    dataSources.Items.Add(s.Name);
                    foreach (var c in s.Columns) dataSources.Items.Add("    " + c.Name + " (" + c.Type.Name + ")");
                }
            dataSources.EndUpdate();
        }

        private void AddLines(StiComponent c, int depth)
        {
            var line = new string(' ', depth * 4) + c.GetType().Name + " " + c.Name;
            if (c is StiSimpleText t) line += ": " + t.Text;
            if (c is StiDataBand d && !string.IsNullOrEmpty(d.DataSourceName)) line += " [" + d.DataSourceName + "]";
            components.Items.Add(line);
            if (c is StiContainer k)
                foreach (var child in k.Components) AddLines(child, depth + 1);
        }

        private static System.Collections.Generic.IEnumerable<StiComponent> AllComponents(StiContainer container)
        {
            foreach (var c in container.Components)
            {
                yield return c;
                if (c is StiContainer k)
                    foreach (var inner in AllComponents(k)) yield return inner;
            }
        }

        private void AddButton(string text, Action action)
        {
            var b = new Button { Text = text, AutoSize = true };
            b.Click += (s, e) => action();
            toolbar.Controls.Add(b);
        }

        private void AddButton(string text, Func<bool> action) { AddButton(text, () => { action(); }); }
    }
}
