// Stand-in for the Deklarit runtime (written from RALBETO's callers): the date helpers the adapters
// use to normalise and compare dates and to write them into dynamic SQL.
using System;
using System.Globalization;

namespace Deklarit.Utils
{
    public static class DateTimeUtil
    {
        public static DateTime ResetMilliseconds(DateTime value)
        {
            return new DateTime(value.Year, value.Month, value.Day, value.Hour, value.Minute, value.Second, value.Kind);
        }

        /// <summary>A date value without its milliseconds; any other value (NULL) as it is.</summary>
        public static object ResetMillisecondsObject(object value)
        {
            return value is DateTime ? (object)ResetMilliseconds((DateTime)value) : value;
        }

        public static DateTime ResetTime(DateTime value)
        {
            return value.Date;
        }

        public static object ResetTimeObject(object value)
        {
            return value is DateTime ? (object)((DateTime)value).Date : value;
        }

        public static DateTime YMDToD(int year, int month, int day)
        {
            return new DateTime(year, month, day);
        }

        /// <summary>
        /// The date as text: dateLength 10 gives yyyy-mm-dd, timeLength 8 adds hh:mi:ss (5 hh:mi),
        /// the form convert( DATETIME, text, 120 ) reads.
        /// </summary>
        public static string TToC(DateTime value, int dateLength, int timeLength, int ampm, int dateFormat)
        {
            string format = dateLength >= 10 ? "yyyy-MM-dd" : "yy-MM-dd";
            if (timeLength >= 8)
                format += " HH:mm:ss";
            else if (timeLength >= 5)
                format += " HH:mm";
            return value.ToString(format, CultureInfo.InvariantCulture);
        }

        /// <summary>Equal to the second, a NULL being the empty date.</summary>
        public static bool ObjectDateTimeEquals(object a, object b)
        {
            return ResetMilliseconds(Date(a)) == ResetMilliseconds(Date(b));
        }

        /// <summary>Equal on the day, a NULL being the empty date.</summary>
        public static bool ObjectDateEquals(object a, object b)
        {
            return Date(a).Date == Date(b).Date;
        }

        private static DateTime Date(object value)
        {
            return value == null || value is DBNull ? DateTime.MinValue : Convert.ToDateTime(value, CultureInfo.InvariantCulture);
        }
    }
}
