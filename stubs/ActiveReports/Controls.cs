// Stand-in for ActiveReports' report controls (Label, TextBox, CheckBox, Shape, Picture, Barcode):
// they keep what the designers and the reports' code set, take their field's value, and put their
// text or outline on a page record at their position (inches).
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using DataDynamics.ActiveReports.Document;
using DDCssLib;

namespace DataDynamics.ActiveReports
{
    public enum BorderLineStyle { None, Solid, Dash, Dot }
    public enum BarCodeCaptionPosition { None, Above, Below }
    public enum SizeModes { Clip, Stretch, Zoom }

    public class Border
    {
        public BorderLineStyle TopStyle { get; set; }
        public BorderLineStyle LeftStyle { get; set; }
        public BorderLineStyle RightStyle { get; set; }
        public BorderLineStyle BottomStyle { get; set; }
    }

    /// <summary>Base of the report controls; sizes and positions are in inches within the section.</summary>
    public abstract class ARControl : Component, ISupportInitialize
    {
        public string Name { get; set; }
        public float Left { get; set; }
        public float Top { get; set; }
        public float Width { get; set; }
        public float Height { get; set; }
        public bool Visible { get; set; } = true;
        public Section Parent { get; internal set; }

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>Takes the current record's value of its DataField, if it has one.</summary>
        internal virtual void Bind(FieldCollection fields) { }
        /// <summary>Grows to fit its text (CanGrow) between Format and BeforePrint.</summary>
        internal virtual void Grow(ActiveReport report) { }
        internal abstract void Render(ActiveReport report, Page page, float x, float y);

        internal RectangleF At(float x, float y) { return new RectangleF(x + Left, y + Top, Width, Height); }
    }

    /// <summary>Label: fixed text drawn with its Style.</summary>
    public class Label : ARControl
    {
        public string Text { get; set; } = "";
        public string Style { get; set; } = "";
        public string HyperLink { get; set; }
        public bool MultiLine { get; set; } = true;
        public Border Border { get; } = new Border();
        public Color ForeColor { get; set; } = Color.Empty;
        /// <summary>The font of the Style; setting it rewrites the Style's font declarations.</summary>
        public Font Font { get { return CssStyle.Parse(Style).ToFont(); } set { Style = CssStyle.WithFont(Style, value); } }

        internal PageItem TextItem(ActiveReport report, float x, float y, string text)
        {
            var css = report.StyleOf(Style);
            return new PageItem
            {
                Kind = PageItemKind.Text, Bounds = At(x, y), Text = text ?? "",
                FontFamily = css.FontFamily, FontSize = css.FontSize, FontStyle = css.FontStyle,
                ForeColor = ForeColor.IsEmpty ? css.Color : ForeColor, BackColor = css.BackColor,
                TextAlign = css.TextAlign, VerticalAlign = css.VerticalAlign, NoWrap = css.NoWrap || !MultiLine,
                Border = Border
            };
        }

        internal override void Render(ActiveReport report, Page page, float x, float y)
        {
            page.Items.Add(TextItem(report, x, y, Text));
        }
    }

    /// <summary>TextBox: a Label that shows its field's value in OutputFormat, and grows to fit.</summary>
    public class TextBox : Label
    {
        object _value;
        public string DataField { get; set; } = "";
        public string OutputFormat { get; set; } = "";
        public bool CanGrow { get; set; } = true;
        public bool CanShrink { get; set; }

        public object Value
        {
            get { return _value; }
            set { _value = value; Text = FormatValue(value, OutputFormat); }
        }

        internal static string FormatValue(object v, string format)
        {
            if (v == null || v is DBNull) return "";
            var f = v as IFormattable;
            return f != null && !string.IsNullOrEmpty(format) ? f.ToString(format, null) : Convert.ToString(v);
        }

        internal override void Bind(FieldCollection fields)
        {
            var f = fields.Find(DataField);
            if (f != null) Value = f.Value;
        }

        internal override void Grow(ActiveReport report)
        {
            if (!CanGrow && !CanShrink) return;
            var item = TextItem(report, 0, 0, Text);
            float h = item.MeasureHeight();
            if ((CanGrow && h > Height) || (CanShrink && h < Height)) Height = h;
        }
    }

    /// <summary>CheckBox: a box ticked when its field's value is true, with its text beside it.</summary>
    public class CheckBox : ARControl
    {
        public string Text { get; set; } = "";
        public string Style { get; set; } = "";
        public bool Checked { get; set; }
        public string DataField { get; set; } = "";
        public ContentAlignment CheckAlignment { get; set; } = ContentAlignment.MiddleLeft;
        public Border Border { get; } = new Border();
        public Font Font { get { return CssStyle.Parse(Style).ToFont(); } set { Style = CssStyle.WithFont(Style, value); } }

        internal override void Bind(FieldCollection fields)
        {
            var f = fields.Find(DataField);
            if (f == null) return;
            object v = f.Value;
            bool b;
            double d;
            Checked = v is bool ? (bool)v
                : bool.TryParse(Convert.ToString(v), out b) ? b
                : double.TryParse(Convert.ToString(v), out d) && d != 0;
        }

        internal override void Render(ActiveReport report, Page page, float x, float y)
        {
            var css = report.StyleOf(Style);
            page.Items.Add(new PageItem
            {
                Kind = PageItemKind.Check, Bounds = At(x, y), Text = Text ?? "", Checked = Checked,
                CheckAlignment = CheckAlignment, FontFamily = css.FontFamily, FontSize = css.FontSize,
                FontStyle = css.FontStyle, ForeColor = css.Color, BackColor = css.BackColor, Border = Border, NoWrap = true
            });
        }
    }

    /// <summary>Shape: a (rounded) rectangle outline.</summary>
    public class Shape : ARControl
    {
        /// <summary>Corner rounding in percent of the shorter side.</summary>
        public float RoundingRadius { get; set; }

        internal override void Render(ActiveReport report, Page page, float x, float y)
        {
            page.Items.Add(new PageItem { Kind = PageItemKind.Shape, Bounds = At(x, y), Radius = RoundingRadius, ForeColor = Color.Black });
        }
    }

    /// <summary>Picture: an image (ImageData stream) drawn clipped, stretched or zoomed.</summary>
    public class Picture : ARControl
    {
        public Stream ImageData { get; set; }
        public SizeModes SizeMode { get; set; }

        internal override void Render(ActiveReport report, Page page, float x, float y)
        {
            if (ImageData == null) return;
            ImageData.Position = 0;
            page.Items.Add(new PageItem { Kind = PageItemKind.Image, Bounds = At(x, y), Image = Image.FromStream(ImageData), SizeMode = SizeMode });
        }
    }

    /// <summary>Barcode: shows its field's value plainly as its caption (no bar symbology is drawn).</summary>
    public class Barcode : ARControl
    {
        public string Text { get; set; } = "";
        public string DataField { get; set; } = "";
        public bool AutoSize { get; set; }
        public bool CheckSumEnabled { get; set; }
        public Color BackColor { get; set; } = Color.White;
        public Font Font { get; set; } = new Font("Arial", 8.25f);
        public BarCodeCaptionPosition CaptionPosition { get; set; }

        internal override void Bind(FieldCollection fields)
        {
            var f = fields.Find(DataField);
            if (f != null) Text = Convert.ToString(f.Value);
        }

        internal override void Render(ActiveReport report, Page page, float x, float y)
        {
            page.Items.Add(new PageItem
            {
                Kind = PageItemKind.Text, Bounds = At(x, y), Text = Text ?? "", FontFamily = Font.FontFamily.Name,
                FontSize = Font.SizeInPoints, FontStyle = Font.Style, ForeColor = Color.Black, BackColor = BackColor,
                TextAlign = StringAlignment.Center, NoWrap = true,
                VerticalAlign = CaptionPosition == BarCodeCaptionPosition.Above ? StringAlignment.Near
                    : CaptionPosition == BarCodeCaptionPosition.Below ? StringAlignment.Far : StringAlignment.Center,
                Border = new Border { TopStyle = BorderLineStyle.Solid, LeftStyle = BorderLineStyle.Solid, RightStyle = BorderLineStyle.Solid, BottomStyle = BorderLineStyle.Solid }
            });
        }
    }
}
