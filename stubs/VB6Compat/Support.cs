// Stand-in for Microsoft.VisualBasic.Compatibility.VB6.Support, FixedLengthString and FormShowConstants.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    public enum FormShowConstants
    {
        Modeless = 0,
        Modal = 1
    }

    public static class Support
    {
        public static Array CopyArray(Array sourceArray)
        {
            return sourceArray == null ? null : (Array)sourceArray.Clone();
        }

        public static Font FontChangeBold(Font currentFont, bool bold)
        {
            FontStyle style = bold ? currentFont.Style | FontStyle.Bold : currentFont.Style & ~FontStyle.Bold;
            return new Font(currentFont, style);
        }

        public static Font FontChangeSize(Font currentFont, float size)
        {
            return new Font(currentFont.FontFamily, size, currentFont.Style, currentFont.Unit);
        }

        public static string Format(object expression, string style = "", FirstDayOfWeek dayOfWeek = FirstDayOfWeek.Sunday, FirstWeekOfYear weekOfYear = FirstWeekOfYear.Jan1)
        {
            // The dayOfWeek and weekOfYear arguments are ignored in this stub, which passes only
            // expression and style to Strings.Format. The library's Support.Format applies them to
            // day- and week-based date formats.
            return Strings.Format(expression, style);
        }

        public static void SendKeys(string keys, bool wait = false)
        {
            if (wait) System.Windows.Forms.SendKeys.SendWait(keys);
            else System.Windows.Forms.SendKeys.Send(keys);
        }

        public static void ShowForm(Form form, int modal = 0, Form ownerForm = null)
        {
            if (modal == (int)FormShowConstants.Modal)
                form.ShowDialog(ownerForm);
            else if (ownerForm != null)
                form.Show(ownerForm);
            else
                form.Show();
        }
    }

    /// <summary>A string kept at a fixed length: longer values are cut, shorter ones padded with spaces.</summary>
    public class FixedLengthString
    {
        private readonly int _length;
        private string _value;

        public FixedLengthString(int maxChars)
        {
            _length = maxChars;
            _value = new string(' ', maxChars);
        }

        public FixedLengthString(int maxChars, string initialValue) : this(maxChars)
        {
            Value = initialValue;
        }

        public string Value
        {
            get { return _value; }
            set
            {
                string v = value ?? "";
                _value = v.Length >= _length ? v.Substring(0, _length) : v.PadRight(_length);
            }
        }

        public override string ToString() { return _value; }
    }
}
