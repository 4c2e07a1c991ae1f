// Stands in for FarPoint Spread: the cell types the callers set; each turns a value into shown text and typed text into a value.
using System;
using System.Drawing;
using System.Globalization;

namespace FarPoint.Win.Spread.CellType
{
    public enum EditorValue { String, Index, ItemData }
    public enum DateTimeFormat { ShortDate, LongDate, TimeOnly, ShortDateWithTime, UserDefined }

    public interface ICellType
    {
        string Format(object value);
        object Parse(string text);
    }

    /// <summary>Common part: plain text shown as the value's string; typing keeps the text.</summary>
    public abstract class BaseCellType : ICellType
    {
        public bool ReadOnly { get; set; }
        public bool Static { get; set; }
        public virtual string Format(object value) => value == null || value is DBNull ? "" : Convert.ToString(value, CultureInfo.CurrentCulture);
        public virtual object Parse(string text) => text;
        internal virtual bool CanType => !ReadOnly && !Static;
    }

    public class TextCellType : BaseCellType
    {
        public bool Multiline { get; set; }
        public bool WordWrap { get; set; }
        public int MaxLength { get; set; } = 255;
        public override object Parse(string text) => text != null && MaxLength > 0 && text.Length > MaxLength ? text.Substring(0, MaxLength) : text;
    }

    /// <summary>Numbers and dates shown through FormatString; typed numbers and dates become numbers and dates.</summary>
    public class GeneralCellType : BaseCellType
    {
        public string FormatString { get; set; }
        public override string Format(object value)
        {
            if (!string.IsNullOrEmpty(FormatString))
            {
                if (value is IFormattable f && !(value is string)) return f.ToString(FormatString, CultureInfo.CurrentCulture);
                if (value is string s && s.Length > 0)
                {
                    if (double.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, out var d) && FormatString.IndexOfAny(new[] { '#', '0' }) >= 0)
                        return d.ToString(FormatString, CultureInfo.CurrentCulture);
                    if (DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, out var t) && FormatString.IndexOfAny(new[] { 'y', 'M', 'd' }) >= 0)
                        return t.ToString(FormatString, CultureInfo.CurrentCulture);
                }
            }
            return base.Format(value);
        }
        public override object Parse(string text)
        {
            if (string.IsNullOrEmpty(text)) return null;
            if (double.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, out var d)) return d;
            return text;
        }
    }

    public class NumberCellType : GeneralCellType
    {
        /// <summary>
        /// DecimalPlaces is stored but never applied: a NumberCellType formats and parses exactly
        /// as GeneralCellType does, so a value of 1.5 shows as "1.5", whereas FarPoint Spread's
        /// number cell shows it with the set number of decimal places ("1.50" for the default of
        /// 2).
        /// </summary>
        public int DecimalPlaces { get; set; } = 2;
    }

    /// <summary>A check box: the value is True/False, a click toggles it.</summary>
    public class CheckBoxCellType : BaseCellType
    {
        public ButtonTextAlign TextAlign { get; set; }
        public string Caption { get; set; }
        internal static bool IsChecked(object v)
        {
            if (v == null || v is DBNull) return false;
            if (v is bool b) return b;
            if (v is string s) return s == "1" || s.Equals("true", StringComparison.OrdinalIgnoreCase);
            try { return Convert.ToDouble(v) != 0; } catch { return false; }
        }
        public override string Format(object value) => IsChecked(value) ? "True" : "False";
        public override object Parse(string text) => IsChecked(text);
        internal override bool CanType => false;
    }

    /// <summary>A push button: shows Text, a click raises ButtonClicked.</summary>
    public class ButtonCellType : BaseCellType
    {
        public string Text { get; set; }
        public Color ButtonColor { get; set; } = SystemColors.Control;
        public Color ButtonColor2 { get; set; }
        public bool UseVisualStyleBackColor { get; set; } = true;
        public override string Format(object value) => Text ?? base.Format(value);
        internal override bool CanType => false;
    }

    public class SpreadDropDownMonthCalendar { }

    /// <summary>Dates shown in UserDefinedFormat (or the short date pattern); typed text is read as a date.</summary>
    public class DateTimeCellType : BaseCellType
    {
        public DateTimeFormat DateTimeFormat { get; set; } = DateTimeFormat.ShortDate;
        public string UserDefinedFormat { get; set; }
        public Calendar Calendar { get; set; }
        public Color CalendarSurroundingDaysColor { get; set; }
        public DateTime DateDefault { get; set; }
        public DateTime TimeDefault { get; set; }
        public string DateSeparator { get; set; } = "/";
        public TimeSpan MaximumTime { get; set; }
        public DateTime MinimumDate { get; set; } = new DateTime(1900, 1, 1);
        public bool SpinButton { get; set; }
        public bool DropDownButton { get; set; }
        public object SubEditor { get; set; }

        string Pattern => DateTimeFormat == DateTimeFormat.UserDefined && !string.IsNullOrEmpty(UserDefinedFormat) ? UserDefinedFormat
            : DateTimeFormat == DateTimeFormat.LongDate ? "D" : DateTimeFormat == DateTimeFormat.TimeOnly ? "T"
            : DateTimeFormat == DateTimeFormat.ShortDateWithTime ? "g" : "d";

        public override string Format(object value)
        {
            if (value is DateTime t) return t.ToString(Pattern, CultureInfo.CurrentCulture);
            if (value is string s && DateTime.TryParse(s, out var d)) return d.ToString(Pattern, CultureInfo.CurrentCulture);
            return base.Format(value);
        }
        public override object Parse(string text)
        {
            if (string.IsNullOrEmpty(text)) return null;
            if (DateTime.TryParseExact(text, Pattern, CultureInfo.CurrentCulture, DateTimeStyles.None, out var d)) return d;
            if (DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, out d)) return d;
            return text;
        }
    }

    /// <summary>A list of items; with EditorValue ItemData/Index the value is the item's data/index, the text its item.</summary>
    public class ComboBoxCellType : BaseCellType
    {
        public string[] Items { get; set; } = new string[0];
        public string[] ItemData { get; set; }
        public EditorValue EditorValue { get; set; }
        internal int IndexOf(object value)
        {
            if (value == null || value is DBNull) return -1;
            if (EditorValue == EditorValue.Index) { try { return Convert.ToInt32(value); } catch { return -1; } }
            var list = EditorValue == EditorValue.ItemData && ItemData != null ? ItemData : Items;
            return Array.IndexOf(list, Convert.ToString(value));
        }
        public override string Format(object value)
        {
            int i = IndexOf(value);
            return i >= 0 && i < Items.Length ? Items[i] : EditorValue == EditorValue.String ? base.Format(value) : "";
        }
        public override object Parse(string text)
        {
            int i = Array.IndexOf(Items, text);
            if (i < 0) return EditorValue == EditorValue.String ? text : null;
            if (EditorValue == EditorValue.Index) return i;
            if (EditorValue == EditorValue.ItemData && ItemData != null && i < ItemData.Length) return ItemData[i];
            return text;
        }
    }

    /// <summary>Option buttons; the value is the chosen item's data (or index, or text).</summary>
    public class MultiOptionCellType : ComboBoxCellType
    {
        public RadioOrientation Orientation { get; set; }
        internal override bool CanType => false;
    }
}
