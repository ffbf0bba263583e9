// Stand-in for the Stimulsoft report engine used by this project, not the real product.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Stimulsoft.Report.Components;

namespace Stimulsoft.Report.Viewer
{
    public enum StiPageViewMode { Single, Continuous, MultiplePages }

    /// <summary>
    /// The real Stimulsoft viewer draws the rendered pages with a full toolbar; this stub lists
    /// only each page header and its text components as lines in a ListBox, with a single close
    /// button.
    /// </summary>
    public class StiViewerControl : UserControl
    {
        private readonly ListBox lines = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };
        private readonly FlowLayoutPanel toolbar = new FlowLayoutPanel { Dock = DockStyle.Top, Height = 32 };
        private StiReport report;

        public StiViewerControl()
        {
            var close = new Button { Text = "Cerrar", AutoSize = true };
            close.Click += (s, e) => InvokeClose();
            toolbar.Controls.Add(close);
            lines.MouseClick += (s, e) => ClickLine(lines.IndexFromPoint(e.Location));
            lines.MouseDoubleClick += (s, e) => DoubleClickLine(lines.IndexFromPoint(e.Location));
            lines.KeyPress += (s, e) => OnKeyPress(e);
            Controls.Add(lines);
            Controls.Add(toolbar);
        }

        public event EventHandler Close;
        public event EventHandler ClickComponent;
        public event EventHandler DoubleClickComponent;

        [DefaultValue(null)]
        public StiReport Report
        {
            get { return report; }
            set
            {
                if (report != null) report.RefreshViewer -= OnRefreshViewer;
                report = value;
                if (report != null)
                {
                    report.RefreshViewer += OnRefreshViewer;
                    if (!report.IsRendered) report.Render();
                }
                RefreshLines();
            }
        }

        /// <summary>
        /// These three properties are only stored here and change nothing in the display, unlike
        /// the real viewer, where they affect styling, page layout and the zoom controls.
        /// </summary>
        public bool IgnoreApplyStyle { get; set; }
        public StiPageViewMode PageViewMode { get; set; }
        public bool ShowZoom { get; set; } = true;

        public ListBox Lines { get { return lines; } }

        public void ClickLine(int index)
        {
            var text = TextAt(index);
            if (text != null) ClickComponent?.Invoke(text, EventArgs.Empty);
        }

        public void DoubleClickLine(int index)
        {
            var text = TextAt(index);
            if (text != null) DoubleClickComponent?.Invoke(text, EventArgs.Empty);
        }

        public void InvokeClose() { Close?.Invoke(this, EventArgs.Empty); }

        private StiText TextAt(int index)
        {
            return index >= 0 && index < lines.Items.Count ? (lines.Items[index] as Line)?.Text : null;
        }

        private void OnRefreshViewer(object sender, EventArgs e) { RefreshLines(); }

        private void RefreshLines()
        {
            lines.BeginUpdate();
            lines.Items.Clear();
            if (report != null)
            {
                int n = 0;
                foreach (var page in report.RenderedPages)
                {
                    lines.Items.Add(new Line(null, "----- " + page.Name + " (" + ++n + "/" + report.RenderedPages.Count + ") -----"));
                    foreach (var c in page.Components)
                        if (c is StiText t) lines.Items.Add(new Line(t, t.Name + ": " + (t.Text ?? "").Replace("\r\n", " ").Replace("\n", " ")));
                }
            }
            lines.EndUpdate();
        }

        private sealed class Line
        {
            private readonly string caption;

            public Line(StiText text, string caption) { Text = text; this.caption = caption; }

            public StiText Text { get; }

            public override string ToString() { return caption; }
        }
    }
}
