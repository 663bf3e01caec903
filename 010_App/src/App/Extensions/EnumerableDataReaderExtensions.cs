/*
 * Turns any sequence into an EnumerableDataReader as an extension method, holding a shared lock
 * only while the reader is built.
 */
using System.Collections.Generic;

namespace App.Extensions {
    internal static class EnumerableDataReaderExtensions {
        private static readonly object SyncRoot = new object();
        public static EnumerableDataReader<T> ToDataReader<T>(this IEnumerable<T> items) {
            lock (SyncRoot) {
                return new EnumerableDataReader<T>(items);
            }
        }
    }
}
