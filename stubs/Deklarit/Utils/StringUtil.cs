// Stand-in for the Deklarit runtime (written from RALBETO's callers): the string helpers the
// adapters use to compare stored values and to build the text of their dynamic SQL.
using System;
using System.Globalization;

namespace Deklarit.Utils
{
    public static class StringUtil
    {
        /// <summary>Equal as SQL Server compares strings: trailing blanks don't count, NULL is empty.</summary>
        public static bool ObjectStringEquals(object a, object b)
        {
            return string.Equals(Text(a).TrimEnd(' '), Text(b).TrimEnd(' '), StringComparison.Ordinal);
        }

        /// <summary>The value with its trailing blanks removed; a NULL stays NULL.</summary>
        public static object ObjectStringRightTrim(object value)
        {
            string text = value as string;
            return text == null ? value : text.TrimEnd(' ');
        }

        public static string RTrim(string value)
        {
            return value == null ? "" : value.TrimEnd(' ');
        }

        /// <summary>The value padded on the right with the given character up to length characters.</summary>
        public static string PadRight(string value, int length, string pad)
        {
            value = value ?? "";
            return value.Length >= length ? value : value.PadRight(length, string.IsNullOrEmpty(pad) ? ' ' : pad[0]);
        }

        public static string StringReplace(string value, string oldValue, string newValue)
        {
            return string.IsNullOrEmpty(value) ? "" : value.Replace(oldValue, newValue ?? "");
        }

        /// <summary>The number with the given decimals, right-aligned in length characters.</summary>
        public static string Str(decimal value, int length, int decimals)
        {
            string text = Math.Round(value, decimals, MidpointRounding.AwayFromZero).ToString("F" + decimals, CultureInfo.InvariantCulture);
            return text.Length > length ? new string('*', length) : text.PadLeft(length);
        }

        private static string Text(object value)
        {
            return value == null || value is DBNull ? "" : Convert.ToString(value, CultureInfo.InvariantCulture);
        }
    }
}
