// Stand-in for the Stimulsoft report engine used by this project, not the real product.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Globalization;
using Stimulsoft.Base.Drawing;
using Stimulsoft.Report.Components.TextFormats;
using Stimulsoft.Report.Events;

namespace Stimulsoft.Report
{
    public class StiCollection<T> : Collection<T>
    {
        private readonly Action<T> onAdd;

        public StiCollection() { }

        public StiCollection(Action<T> onAdd) { this.onAdd = onAdd; }

        public void AddRange(IEnumerable<T> items)
        {
            foreach (var item in items) Add(item);
        }

        protected override void InsertItem(int index, T item)
        {
            base.InsertItem(index, item);
            if (item != null) onAdd?.Invoke(item);
        }

        protected override void SetItem(int index, T item)
        {
            base.SetItem(index, item);
            if (item != null) onAdd?.Invoke(item);
        }
    }

    public class StiBaseStyle
    {
        public string Name { get; set; } = "";
        public string Description { get; set; } = "";
    }

    public class StiStyle : StiBaseStyle
    {
        public StiBorder Border { get; set; }
        public StiBrush Brush { get; set; }
        public StiBrush TextBrush { get; set; }
        public Font Font { get; set; }
        public Image Image { get; set; }
        public StiTextHorAlignment HorAlignment { get; set; }
        public StiVertAlignment VertAlignment { get; set; }
    }
}

namespace Stimulsoft.Report.Events
{
    public class StiValueEventArgs : EventArgs
    {
        public object Value { get; set; }
    }

    public class StiGetValueEventArgs : StiValueEventArgs
    {
        public bool StoreToPrinted { get; set; }
    }

    public delegate void StiValueEventHandler(object sender, StiValueEventArgs e);

    public delegate void StiGetValueEventHandler(object sender, StiGetValueEventArgs e);
}

namespace Stimulsoft.Report.Components.TextFormats
{
    public class StiFormatService
    {
        public StiFormatService() { }

        public StiFormatService(string stringFormat) { StringFormat = stringFormat; }

        public string StringFormat { get; set; }

        public virtual string Format(object value)
        {
            if (value == null || value is DBNull) return "";
            value = Prepare(value);
            if (!string.IsNullOrEmpty(StringFormat) && value is IFormattable f)
                return f.ToString(StringFormat, CultureInfo.CurrentCulture);
            return Convert.ToString(value, CultureInfo.CurrentCulture);
        }

        protected virtual object Prepare(object value) { return value; }
    }

    public class StiGeneralFormatService : StiFormatService
    {
    }

    public class StiNumberFormatService : StiFormatService
    {
        public StiNumberFormatService() : base("#,##0.00") { }

        public StiNumberFormatService(string stringFormat) : base(stringFormat) { }

        protected override object Prepare(object value)
        {
            if (value is string s && decimal.TryParse(s, NumberStyles.Number, CultureInfo.CurrentCulture, out var d)) return d;
            return value;
        }
    }

    public class StiDateFormatService : StiFormatService
    {
        public StiDateFormatService() : base("dd-MM-yyyy") { }

        public StiDateFormatService(string stringFormat) : base(stringFormat) { }

        protected override object Prepare(object value)
        {
            if (value is string s && DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, out var d)) return d;
            return value;
        }
    }

    public class StiTimeFormatService : StiDateFormatService
    {
        public StiTimeFormatService() : base("HH:mm:ss") { }

        public StiTimeFormatService(string stringFormat) : base(stringFormat) { }
    }
}

namespace Stimulsoft.Report.Components
{
    public delegate string StiGetValue(StiComponent sender);

    public enum StiSystemTextType { None, Expression, DataColumn, SystemVariables, Totals }

    public class StiMargins
    {
        public StiMargins(double left, double right, double top, double bottom)
        {
            Left = left; Right = right; Top = top; Bottom = bottom;
        }

        public double Left { get; set; }
        public double Right { get; set; }
        public double Top { get; set; }
        public double Bottom { get; set; }
    }

    /// <summary>
    /// This stub keeps only text, font, image and text brush, while the product's watermark also
    /// has settings such as Enabled and Angle.
    /// </summary>
    public class StiWatermark
    {
        public string Text { get; set; } = "";
        public Font Font { get; set; }
        public Image Image { get; set; }
        public StiBrush TextBrush { get; set; }
    }

    /// <summary>
    /// This class is empty here, while the product's interaction class holds settings such as
    /// bookmarks, hyperlinks and drill-down.
    /// </summary>
    public class StiInteraction
    {
    }

    public class StiComponentsCollection : StiCollection<StiComponent>
    {
        public StiComponentsCollection(StiContainer owner) : base(c => c.Parent = owner) { }
    }

    public class StiComponent
    {
        private StiPage page;
        private StiReport report;

        public string Name { get; set; } = "";
        public string Guid { get; set; }
        public RectangleD ClientRectangle { get; set; }
        public string ComponentStyle { get; set; } = "";
        public bool CanGrow { get; set; }
        public StiInteraction Interaction { get; set; }
        public StiBorder Border { get; set; }
        public StiBrush Brush { get; set; }
        public object TagValue { get; set; }
        public StiContainer Parent { get; set; }

        public StiPage Page
        {
            get { return page ?? this as StiPage ?? Parent?.Page; }
            set { page = value; }
        }

        public StiReport Report
        {
            get { return report ?? (Page != null && Page != this ? Page.Report : Parent?.Report); }
            set { report = value; }
        }

        public event EventHandler BeginRender;
        public event EventHandler EndRender;
        public event EventHandler Rendering;

        internal void OnBeginRender() { BeginRender?.Invoke(this, EventArgs.Empty); }
        internal void OnEndRender() { EndRender?.Invoke(this, EventArgs.Empty); }
        internal void OnRendering() { Rendering?.Invoke(this, EventArgs.Empty); }

        public override string ToString() { return GetType().Name + " " + Name; }
    }

    public class StiContainer : StiComponent
    {
        public StiContainer() { Components = new StiComponentsCollection(this); }

        public StiComponentsCollection Components { get; }
    }

    public class StiPage : StiContainer
    {
        public StiPage() { Name = "Page"; }

        public StiMargins Margins { get; set; } = new StiMargins(1, 1, 1, 1);
        public StiWatermark Watermark { get; set; } = new StiWatermark();
        public string ExcelSheetValue { get; set; }

        public event EventHandler ColumnBeginRender;
        public event EventHandler ColumnEndRender;

        internal void OnColumnBeginRender() { ColumnBeginRender?.Invoke(this, EventArgs.Empty); }
        internal void OnColumnEndRender() { ColumnEndRender?.Invoke(this, EventArgs.Empty); }
    }

    public class StiBand : StiContainer
    {
    }

    public class StiPageHeaderBand : StiBand
    {
    }

    public class StiPageFooterBand : StiBand
    {
    }

    public class StiHeaderBand : StiBand
    {
    }

    public class StiFooterBand : StiBand
    {
    }

    public class StiGroupHeaderBand : StiBand
    {
        public event StiValueEventHandler GetValue;

        internal object GetGroupValue()
        {
            var e = new StiValueEventArgs();
            GetValue?.Invoke(this, e);
            return e.Value;
        }
    }

    public class StiDataBand : StiBand
    {
        public string DataSourceName { get; set; } = "";
        public string[] Sort { get; set; } = new string[0];
        public string BusinessObjectGuid { get; set; }
        public StiComponent MasterComponent { get; set; }
    }

    public class StiSimpleText : StiComponent
    {
        public string Text { get; set; } = "";
        public string TextValue { get; set; } = "";

        public event StiGetValueEventHandler GetValue;
        public event StiValueEventHandler GetTag;
        public event StiValueEventHandler GetToolTip;

        public void SetText(StiGetValue getter)
        {
            Report?.ResolveStored(this, getter);
        }

        internal string EvaluateText(out bool storeToPrinted)
        {
            storeToPrinted = false;
            if (GetValue == null) return Text ?? "";
            var e = new StiGetValueEventArgs();
            GetValue(this, e);
            storeToPrinted = e.StoreToPrinted;
            return e.Value == null ? "" : Convert.ToString(e.Value, CultureInfo.CurrentCulture);
        }

        internal object EvaluateTag()
        {
            if (GetTag == null) return TagValue;
            var e = new StiValueEventArgs();
            GetTag(this, e);
            return e.Value;
        }

        internal object EvaluateToolTip()
        {
            if (GetToolTip == null) return null;
            var e = new StiValueEventArgs();
            GetToolTip(this, e);
            return e.Value;
        }
    }

    public class StiText : StiSimpleText
    {
        private StiFormatService textFormat = new StiGeneralFormatService();

        public StiMargins Margins { get; set; } = new StiMargins(0, 0, 0, 0);
        public StiBrush TextBrush { get; set; }
        public StiTextOptions TextOptions { get; set; }
        public StiTextHorAlignment HorAlignment { get; set; }
        public StiVertAlignment VertAlignment { get; set; }
        public Font Font { get; set; }
        public object Indicator { get; set; }
        public StiSystemTextType Type { get; set; }
        public object ToolTipValue { get; set; }

        public StiFormatService TextFormat
        {
            get { return textFormat; }
            set { textFormat = value ?? new StiGeneralFormatService(); }
        }

        internal StiSimpleText Original { get; set; }
        internal int PageNumber { get; set; }
    }
}
