/*
 * Static helpers shared by the models and the UI. They format yyyyMMdd date slices as Thai or US
 * display dates, join address parts, shrink a label's font to fit, convert between strings and
 * bytes, copy byte ranges, and replace blank string properties with "-" through reflection.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Reflection;
using System.Text;
using System.Windows.Forms;

namespace SELLEZOLibrary.Utils
{
    class Tools
    {
        //static groups
        public static string getDateTH(string date)
        {
            return getDate(date, "th-TH");
        }

        public static string getDateEN(string date)
        {
            return getDate(date, "en-US");
        }

        /// <summary>
        /// Expects yyyyMMdd with a Buddhist Era year. For en-US, 543 is subtracted: "25670115"
        /// gives "2024-01-15" and then "15 Jan 2024". For th-TH the year stays as it is, since that
        /// culture's default calendar is Thai Buddhist. Input shorter than 8 characters throws from
        /// Substring, and a non-numeric year throws from int.Parse outside the try. A string that
        /// fails DateTime.Parse returns "".
        /// </summary>
        private static string getDate(string date, string cultureName)
        {
            string year = date.Substring(0, 4);
            if (cultureName == "en-US") { year = (int.Parse(date.Substring(0, 4)) - 543).ToString(); }
            date = year + "-" + date.Substring(4, 2) + "-" + date.Substring(6, 2);
            DateTime dt;
            CultureInfo culture = new CultureInfo(cultureName);

            try
            {
                dt = DateTime.Parse(date, culture);
            }
            catch { return ""; }

            return dt.ToString("d MMM yyyy", culture);
        }

        /// <summary>
        /// Changes the caller's array in place by prefixing its last three entries when they are
        /// non-blank, then joins all entries with spaces. The array needs at least three elements.
        /// </summary>
        public static string getAddress(string[] addr)
        {
            string fullAddr = "";
            if (addr[addr.Length - 3].Trim() != "") { addr[addr.Length - 3] = "ต." + addr[addr.Length - 3]; }
            if (addr[addr.Length - 2].Trim() != "") { addr[addr.Length - 2] = "อ." + addr[addr.Length - 2]; }
            if (addr[addr.Length - 1].Trim() != "") { addr[addr.Length - 1] = "จ." + addr[addr.Length - 1]; }
            foreach (string a in addr) { fullAddr += " " + a; }
            return fullAddr.Trim();
        }

        /// <summary>
        /// Shrinks the font in 0.5-point steps until the text fits the label width, and stops at
        /// the last step above zero points. The fonts it replaces are disposed, but not the
        /// label's own font.
        /// </summary>
        public static void autoFontScal(ref Label label1)
        {
            Font original = label1.Font;
            while (label1.Font.Size > 0.5f && label1.Width < TextRenderer.MeasureText(label1.Text, label1.Font).Width)
            {
                Font old = label1.Font;
                label1.Font = new Font(old.FontFamily, old.Size - 0.5f, old.Style);
                if (old != original) { old.Dispose(); }
            }
        }

        /// <summary>
        /// Encoding.Default depends on the machine's settings, so these two conversions round-trip
        /// only on the same system code page.
        /// </summary>
        public static string bin2str(byte[] data)
        {
            return Encoding.Default.GetString(data);
        }

        public static byte[] str2bin(string data)
        {
            return Encoding.Default.GetBytes(data);
        }

        /// <summary>
        /// Buffer.BlockCopy throws ArgumentException when offset plus size goes past the end of
        /// data.
        /// </summary>
        public static byte[] cutByte(byte[] data, int offset, int size)
        {
            byte[] b = new byte[size];
            System.Buffer.BlockCopy(data, offset, b, 0, size);
            return b;
        }

        /// <summary>
        /// Replaces blank string properties with "-". Non-string and null properties are skipped.
        /// </summary>
        public static T ConvertSpaceDataToDash<T>(T obj)
        {
            // A null obj throws here, because this line is outside the try.
            Type t = obj.GetType();
            IList<PropertyInfo> props = new List<PropertyInfo>(t.GetProperties());

            foreach (PropertyInfo prop in props)
            {
                try
                {
                    // A non-string property throws InvalidCastException and a null string throws
                    // NullReferenceException on Trim; both are caught and skipped.
                    string str = (string)prop.GetValue(obj, null);
                    if (str.Trim() == "") { prop.SetValue(obj, "-", null); }
                }
                catch (System.InvalidCastException) { continue; }
                catch (System.NullReferenceException) { continue; }
            }

            return obj;
        }
    }
}
