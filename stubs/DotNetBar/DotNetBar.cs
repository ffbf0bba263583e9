// Stand-in for the DevComponents DotNetBar controls used by the add-on's forms: plain WinForms
// subclasses with only the members the project's files use. Not the real product.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>
    /// Imitates DotNetBar with plain WinForms classes. Items added through ItemCollection.AddRange
    /// remember their Bar, so a later Text change repaints that Bar, which draws the texts of its
    /// visible items. TextBoxX and IntegerInput each host a hidden button, wrapped by
    /// InputButtonSettings, whose click raises ButtonCustomClick.
    /// </summary>
    public enum eCornerType { Default, Square, Rounded, Diagonal }
    /// <summary>
    /// eShortcut has only four values here, while the real enum lists many more keys.
    /// </summary>
    public enum eShortcut { None, F3, Del, CtrlD }
    public enum eBarType { Toolbar, StatusBar }
    public enum eDotNetBarStyle { Office2007, StyleManagerControlled }
    public enum eButtonColor { OrangeWithBackground, MagentaWithBackground }

    public class ElementStyle
    {
        public eCornerType CornerType { get; set; }
        public string Class { get; set; } = "";
        public Color TextColor { get; set; }
        public Color BackColor { get; set; }
    }

    public class OfficeForm : Form
    {
        /// <summary>
        /// EnableGlass is only stored here and changes nothing on screen, unlike the real
        /// OfficeForm, where it turns window glass on or off.
        /// </summary>
        public bool EnableGlass { get; set; } = true;
    }
    public class Office2007Form : OfficeForm { }
    public class Office2007RibbonForm : OfficeForm { }

    public class BaseItem
    {
        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public bool Visible { get; set; } = true;
        internal Bar Owner;
        string text = "";
        public string Text
        {
            get { return text; }
            set { text = value ?? ""; Owner?.Invalidate(); }
        }
    }

    public class LabelItem : BaseItem { }

    public class ItemCollection : List<BaseItem>
    {
        readonly Bar owner;
        internal ItemCollection(Bar owner) { this.owner = owner; }
        public new void AddRange(IEnumerable<BaseItem> items)
        {
            foreach (var item in items) { item.Owner = owner; Add(item); }
            owner.Invalidate();
        }
    }

    /// <summary>A strip that draws the texts of its visible items, left to right.</summary>
    public class Bar : Control, System.ComponentModel.ISupportInitialize
    {
        public Bar() { Items = new ItemCollection(this); Height = 22; }
        public void BeginInit() { }
        public void EndInit() { }
        public ItemCollection Items { get; }
        public eBarType BarType { get; set; }
        public eDotNetBarStyle Style { get; set; }
        public bool Stretch { get; set; }
        public bool AntiAlias { get; set; }
        public override string Text
        {
            get { return string.Join("  ", Items.FindAll(i => i.Visible).ConvertAll(i => i.Text)); }
            // Setting Text is ignored here, and reading it always joins the visible items' texts.
            // On the real Bar, Text is the bar's own caption.
            set { }
        }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, ForeColor, TextFormatFlags.VerticalCenter);
        }
    }

    /// <summary>Shows a caption and text next to a control as a tooltip balloon.</summary>
    public class BalloonTip : System.ComponentModel.Component
    {
        readonly ToolTip tip = new ToolTip { IsBalloon = true };
        readonly Dictionary<Control, string> captions = new Dictionary<Control, string>(), texts = new Dictionary<Control, string>();
        public int AutoCloseTimeOut { get; set; } = 5;
        public event EventHandler BalloonDisplaying;
        public void SetBalloonCaption(Control control, string caption) { captions[control] = caption; }
        public void SetBalloonText(Control control, string text) { texts[control] = text; }
        public void ShowBalloon(Control control)
        {
            BalloonDisplaying?.Invoke(control, EventArgs.Empty);
            string caption, text;
            captions.TryGetValue(control, out caption);
            texts.TryGetValue(control, out text);
            tip.ToolTipTitle = caption ?? "";
            tip.Show(text ?? "", control, 0, control.Height, AutoCloseTimeOut * 1000);
        }
    }

    public class ButtonX : Button
    {
        public eButtonColor ColorTable { get; set; }
        public eDotNetBarStyle Style { get; set; }
    }

    /// <summary>The ribbon strip of an Office2007RibbonForm: shows its items' Text.</summary>
    public class RibbonControl : Bar { }
    public class Office2007StartButton : BaseItem { }
    public class ItemContainer : BaseItem { }
    public class LabelX : Label { }
    public class Balloon : Form { }
}

namespace DevComponents.DotNetBar.Validator
{
    /// <summary>
    /// Highlighter has no members here, so nothing is ever highlighted, unlike the real validator
    /// component, which marks the controls that fail validation.
    /// </summary>
    public class Highlighter : System.ComponentModel.Component { }
}

namespace DevComponents.DotNetBar.Controls
{
    public class InputButtonSettings
    {
        readonly Button button;
        internal InputButtonSettings(Button button) { this.button = button; }
        public Image Image { get { return button.Image; } set { button.Image = value; } }
        public eShortcut Shortcut { get; set; }
        public bool Visible { get { return button.Visible; } set { button.Visible = value; } }
    }

    /// <summary>A text box with a small custom button inside; the button, or its shortcut key, raises ButtonCustomClick.</summary>
    public class TextBoxX : TextBox
    {
        internal readonly Button Button = new Button { Dock = DockStyle.Right, Width = 20, Visible = false, Cursor = Cursors.Default, TabStop = false };
        public TextBoxX()
        {
            ButtonCustom = new InputButtonSettings(Button);
            Controls.Add(Button);
            Button.Click += (s, e) => PerformButtonCustomClick();
        }
        public ElementStyle Border { get; } = new ElementStyle();
        public InputButtonSettings ButtonCustom { get; }
        public event EventHandler ButtonCustomClick;
        public void PerformButtonCustomClick() { ButtonCustomClick?.Invoke(this, EventArgs.Empty); }

        static Keys KeysOf(eShortcut s)
        {
            switch (s)
            {
                case eShortcut.F3: return Keys.F3;
                case eShortcut.Del: return Keys.Delete;
                case eShortcut.CtrlD: return Keys.Control | Keys.D;
                default: return Keys.None;
            }
        }
        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            if (ButtonCustom.Visible && ButtonCustom.Shortcut != eShortcut.None && keyData == KeysOf(ButtonCustom.Shortcut))
            {
                PerformButtonCustomClick();
                return true;
            }
            return base.ProcessCmdKey(ref msg, keyData);
        }
    }

    public class DataGridViewX : DataGridView { }

    public class CheckBoxX : CheckBox { }

    public class DataGridViewDoubleInputColumn : DataGridViewTextBoxColumn
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public Editors.eHorizontalAlignment InputHorizontalAlignment { get; set; }
        public double Increment { get; set; } = 1;
    }

    public class DataGridViewTextBoxDropDownColumn : DataGridViewTextBoxColumn
    {
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public AutoCompleteMode AutoCompleteMode { get; set; }
        public AutoCompleteSource AutoCompleteSource { get; set; }
        public AutoCompleteStringCollection AutoCompleteCustomSource { get; set; }
        public Color BackColor { get; set; }
        public Color ForeColor { get; set; }
        public ImeMode ImeMode { get; set; }
        public char PasswordChar { get; set; }
        public RightToLeft RightToLeft { get; set; }
        public string Text { get; set; } = "";
    }
}

namespace DevComponents.Editors
{
    public enum eHorizontalAlignment { Left, Center, Right }

    /// <summary>A numeric box for whole numbers between MinValue and MaxValue.</summary>
    public class IntegerInput : System.Windows.Forms.NumericUpDown
    {
        readonly Button button = new Button { Dock = DockStyle.Right, Width = 20, Visible = false, TabStop = false };
        public IntegerInput()
        {
            Minimum = int.MinValue; Maximum = int.MaxValue; DecimalPlaces = 0;
            ButtonCustom = new DotNetBar.Controls.InputButtonSettings(button);
            Controls.Add(button);
            button.Click += (s, e) => PerformButtonCustomClick();
        }
        /// <summary>A small button in the box; a click raises ButtonCustomClick.</summary>
        public DotNetBar.Controls.InputButtonSettings ButtonCustom { get; }
        public event EventHandler ButtonCustomClick;
        public void PerformButtonCustomClick() { ButtonCustomClick?.Invoke(this, EventArgs.Empty); }
        /// <summary>Follows the text at once, typed or set by code, as the real control does.</summary>
        public new int Value
        {
            get
            {
                decimal typed;
                if (decimal.TryParse(Text, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture, out typed) && typed != base.Value)
                    base.Value = Math.Max(Minimum, Math.Min(Maximum, decimal.Truncate(typed)));
                return (int)base.Value;
            }
            set { base.Value = Math.Max(MinValue, Math.Min(MaxValue, value)); }
        }
        public int MinValue { get { return (int)Minimum; } set { Minimum = value; } }
        public int MaxValue { get { return (int)Maximum; } set { Maximum = value; } }
    }
}
