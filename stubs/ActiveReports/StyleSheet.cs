// Stand-in for ActiveReports' DDCssLib: the report's named style rules (CSS text), and a small
// reader of the CSS properties that the reports' Style strings use.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Globalization;

namespace DDCssLib
{
    /// <summary>One named rule, e.g. "Normal" or "Heading1" based on "Normal".</summary>
    public class StyleSheetRule
    {
        public StyleSheetRule(string cssText, string name) : this(cssText, name, null) { }
        public StyleSheetRule(string cssText, string name, string baseName)
        {
            CssText = cssText; Name = name; BaseName = baseName;
        }
        public string CssText { get; set; }
        public string Name { get; set; }
        public string BaseName { get; set; }
    }

    public class StyleSheet : Collection<StyleSheetRule>
    {
        /// <summary>The CSS of a rule with its base rules in front (later declarations win).</summary>
        internal string Resolve(string name)
        {
            foreach (var r in this)
                if (string.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase))
                    return (r.BaseName != null && r.BaseName != name ? Resolve(r.BaseName) + ";" : "") + r.CssText;
            return "";
        }
    }

    /// <summary>The properties of a Style string that drawing needs.</summary>
    internal class CssStyle
    {
        public string FontFamily = "Arial";
        public float FontSize = 10f;
        public FontStyle FontStyle = FontStyle.Regular;
        public Color Color = Color.Black;
        public Color BackColor = Color.Empty;
        public StringAlignment TextAlign = StringAlignment.Near;
        public StringAlignment VerticalAlign = StringAlignment.Near;
        public bool NoWrap;

        public static CssStyle Parse(string css)
        {
            var s = new CssStyle();
            foreach (var decl in (css ?? "").Split(';'))
            {
                int i = decl.IndexOf(':');
                if (i < 0) continue;
                string k = decl.Substring(0, i).Trim().ToLowerInvariant();
                string v = decl.Substring(i + 1).Trim().Trim('"', '\'');
                switch (k)
                {
                    case "font-family": s.FontFamily = v; break;
                    case "font-size":
                        float pt;
                        if (float.TryParse(v.Replace("pt", ""), NumberStyles.Float, CultureInfo.InvariantCulture, out pt)) s.FontSize = pt;
                        break;
                    case "font-weight": s.FontStyle = v == "bold" ? s.FontStyle | FontStyle.Bold : s.FontStyle & ~FontStyle.Bold; break;
                    case "font-style": s.FontStyle = v == "italic" ? s.FontStyle | FontStyle.Italic : s.FontStyle & ~FontStyle.Italic; break;
                    case "text-decoration": s.FontStyle = v.Contains("underline") ? s.FontStyle | FontStyle.Underline : s.FontStyle & ~FontStyle.Underline; break;
                    case "color": s.Color = ToColor(v, s.Color); break;
                    case "background-color": s.BackColor = ToColor(v, s.BackColor); break;
                    case "text-align": s.TextAlign = v == "right" ? StringAlignment.Far : v == "center" ? StringAlignment.Center : StringAlignment.Near; break;
                    case "vertical-align": s.VerticalAlign = v == "bottom" ? StringAlignment.Far : v == "middle" ? StringAlignment.Center : StringAlignment.Near; break;
                    case "white-space": s.NoWrap = v == "nowrap"; break;
                }
            }
            return s;
        }

        /// <summary>The style with its font declarations replaced by the given font's.</summary>
        public static string WithFont(string css, Font f)
        {
            var keep = new List<string>();
            foreach (var decl in (css ?? "").Split(';'))
            {
                string k = decl.Split(':')[0].Trim().ToLowerInvariant();
                if (decl.Trim() != "" && k != "font-family" && k != "font-size" && k != "font-weight" && k != "font-style") keep.Add(decl.Trim());
            }
            keep.Add("font-family: " + f.FontFamily.Name);
            keep.Add("font-size: " + f.SizeInPoints.ToString(CultureInfo.InvariantCulture) + "pt");
            keep.Add("font-weight: " + (f.Bold ? "bold" : "normal"));
            keep.Add("font-style: " + (f.Italic ? "italic" : "normal"));
            return string.Join("; ", keep);
        }

        public Font ToFont() { return new Font(FontFamily, FontSize, FontStyle, GraphicsUnit.Point); }

        static Color ToColor(string v, Color fallback)
        {
            try { return ColorTranslator.FromHtml(v); } catch { return fallback; }
        }
    }
}
