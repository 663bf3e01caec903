using System.Collections.Generic;
using System.Data;

namespace App.Extensions
{
    /// <summary>
    /// The guard tests the extensions call before using a value. Each one only answers the
    /// question; throwing is left to the caller (ExceptionFactory).
    /// </summary>
    internal static class ArgumentGuard
    {
        public static bool IsNull(object value) => value == null;

        public static bool IsEmpty(string value) => string.IsNullOrEmpty(value);

        public static bool IsEmpty(DataTable table) => table == null || table.Rows.Count == 0;

        public static bool IsEmpty<T>(List<T> list) => list == null || list.Count == 0;

        public static bool IsNullOrEmpty(this string value) => string.IsNullOrEmpty(value);

        public static bool IsNullOrEmpty<T>(IEnumerable<T> items) => items == null || !System.Linq.Enumerable.Any(items);

        public static bool IsNullOrWhiteSpace(string value) => string.IsNullOrWhiteSpace(value);

        /// <summary>
        /// TaLicense.ValidateInput returns an empty string for a rejected value, so an empty
        /// result is invalid.
        /// </summary>
        public static bool IsInvalid(string validated) => string.IsNullOrEmpty(validated);

        /// <summary>Same rule as IsInvalid: an empty validation result is a failed check.</summary>
        public static bool IsFalse(string validated) => string.IsNullOrEmpty(validated);

        public static bool Contains(string value, string part) => value != null && part != null && value.Contains(part);

        public static bool HasNoRows(DataTable table) => IsEmpty(table);

        /// <summary>
        /// True when there is no data set or no table; with checkRows, also when every table is
        /// empty.
        /// </summary>
        public static bool IsEmptyDataSet(DataSet dataSet, bool checkRows)
        {
            if (dataSet == null || dataSet.Tables.Count == 0)
                return true;
            if (!checkRows)
                return false;
            foreach (DataTable table in dataSet.Tables)
            {
                if (table.Rows.Count > 0)
                    return false;
            }
            return true;
        }
    }
}
