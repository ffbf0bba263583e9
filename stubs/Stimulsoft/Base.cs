// Stand-in for the Stimulsoft report engine used by this project, not the real product.
using System.Drawing;
using System.Drawing.Text;

namespace Stimulsoft.Base.Drawing
{
    public struct RectangleD
    {
        public RectangleD(double x, double y, double width, double height)
        {
            X = x; Y = y; Width = width; Height = height;
        }

        public double X { get; set; }
        public double Y { get; set; }
        public double Width { get; set; }
        public double Height { get; set; }
    }

    [System.Flags]
    public enum StiBorderSides { None = 0, Top = 1, Left = 2, Right = 4, Bottom = 8, All = 15 }

    public enum StiPenStyle { Solid, Dash, DashDot, DashDotDot, Dot, Double, None }

    public enum StiTextHorAlignment { Left, Center, Right, Width }

    public enum StiVertAlignment { Top, Center, Bottom }

    public abstract class StiBrush
    {
    }

    public class StiSolidBrush : StiBrush
    {
        public StiSolidBrush(Color color) { Color = color; }

        public Color Color { get; set; }
    }

    public class StiBorder
    {
        public StiBorder(StiBorderSides side, Color color, double size, StiPenStyle style,
            bool dropShadow, double shadowSize, StiBrush shadowBrush, bool topmost)
        {
            Side = side; Color = color; Size = size; Style = style;
            DropShadow = dropShadow; ShadowSize = shadowSize; ShadowBrush = shadowBrush; Topmost = topmost;
        }

        public StiBorderSides Side { get; set; }
        public Color Color { get; set; }
        public double Size { get; set; }
        public StiPenStyle Style { get; set; }
        public bool DropShadow { get; set; }
        public double ShadowSize { get; set; }
        public StiBrush ShadowBrush { get; set; }
        public bool Topmost { get; set; }
    }

    public class StiTextOptions
    {
        public StiTextOptions(bool rightToLeft, bool lineLimit, bool wordWrap, float angle,
            HotkeyPrefix hotkeyPrefix, StringTrimming trimming)
        {
            RightToLeft = rightToLeft; LineLimit = lineLimit; WordWrap = wordWrap;
            Angle = angle; HotkeyPrefix = hotkeyPrefix; Trimming = trimming;
        }

        public bool RightToLeft { get; set; }
        public bool LineLimit { get; set; }
        public bool WordWrap { get; set; }
        public float Angle { get; set; }
        public HotkeyPrefix HotkeyPrefix { get; set; }
        public StringTrimming Trimming { get; set; }
    }
}

namespace Stimulsoft.Controls
{
    // Placeholder so that the namespace exists in the compiled assembly (`using Stimulsoft.Controls`).
    public static class StiControlsPlaceholder
    {
    }
}

namespace Stimulsoft.Report.Dialogs
{
    // Placeholder so that the namespace exists in the compiled assembly (`using Stimulsoft.Report.Dialogs`).
    public static class StiDialogsPlaceholder
    {
    }
}

namespace Stimulsoft.Report.Print
{
    /// <summary>
    /// This class is empty in this stub, unlike the product's printer settings class, which carries
    /// printer and copy settings.
    /// </summary>
    public class StiPrinterSettings
    {
    }
}
