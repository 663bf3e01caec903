#pragma warning disable 0419, 1587, 1591

namespace App.Extensions
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// Streamlines some commonly used sequence helpers.
    /// </summary>
    internal static partial class EnumerableExtensions
    {
        #region Collection Modification Extensions
        /// <summary>
        /// Removes the first element that satisfies a predicate when the sequence is a list.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">The sequence to remove from.</param>
        /// <param name="predicate">A function to test each element with.</param>
        public static bool RemoveAllMatching<T>(this IEnumerable<T> source, Func<T, bool> predicate)
        {
            // The collector is created before the null checks, so it exists even when a check
            // fails.
            ListCollector<T> collector = new ListCollector<T>();
            if (ArgumentGuard.IsNull(source)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598)); }
            if (ArgumentGuard.IsNull(predicate)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564)); }

            // The list is stored on the collector before the search so that its RemoveItem
            // delegate can reach the same list the search runs over.
            if ((collector.list = source as IList<T>) != null)
            {
                // The search finishes before anything is removed, so the list is never changed
                // while it is being enumerated. With no match, Do receives default(T) rather than
                // being skipped.
                Do(FirstMatchOrDefault(source, predicate), collector.RemoveItem);
                return EmbeddedDataReader.ReadInt32(5222) != 0;
            }

            // A sequence that is not an IList<T> is left untouched, and the result comes from
            // stored data rather than from whether anything was removed.
            return EmbeddedDataReader.ReadInt32(5226) != 0;
        }

        /// <summary>
        /// Repeatedly removes matching elements when the sequence is a list.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">The sequence to remove from.</param>
        /// <param name="predicate">A function to test each element with.</param>
        public static bool RemoveAllInPlace<T>(this IEnumerable<T> source, Func<T, bool> predicate)
        {
            if (ArgumentGuard.IsNull(source)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598)); }
            if (ArgumentGuard.IsNull(predicate)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564)); }

            IList<T> list;
            if ((list = source as IList<T>) != null)
            {
                // The pass count is taken from list.Count once, at entry. Removals made inside the
                // loop do not change how many passes run. Where the loop starts, how it steps and
                // when it stops all come from stored data.
                for (int count = list.Count, index = EmbeddedDataReader.ReadInt32(5230); (index > count ? 1 : 0) == EmbeddedDataReader.ReadInt32(5238); index += EmbeddedDataReader.ReadInt32(5234))
                {
                    // Each pass calls the list overload, which searches again from the start of
                    // the list after earlier passes have removed items.
                    RemoveAllMatching(list, predicate);
                }

                return EmbeddedDataReader.ReadInt32(5242) != 0;
            }

            // Sequences that are not lists are never searched or changed.
            return EmbeddedDataReader.ReadInt32(5246) != 0;
        }

        /// <summary>
        /// Applies a function to the first element that satisfies a predicate when the sequence is a list.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">The sequence to search.</param>
        /// <param name="predicate">A function to test each element with.</param>
        /// <param name="action">The function to apply.</param>
        public static bool RemoveAllThenApply<T>(this IEnumerable<T> source, Func<T, bool> predicate, Action<T> action)
        {
            ActionInvoker<T> invoker = new ActionInvoker<T>();
            invoker.action = action;
            if (ArgumentGuard.IsNull(source)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598)); }
            if (ArgumentGuard.IsNull(predicate)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564)); }

            // Only IList<T> sources get the action. Other sequences are not enumerated at all, and
            // the predicate is never called for them.
            if (source is IList<T>)
            {
                // As with removal, Do is handed default(T) when nothing matches. An action that
                // runs for default(T) must handle that value.
                Do(FirstMatchOrDefault(source, predicate), invoker.Apply);
                return EmbeddedDataReader.ReadInt32(5250) != 0;
            }

            return EmbeddedDataReader.ReadInt32(5254) != 0;
        }
        #endregion

        #region Collection Access Extensions
        /// <summary>
        /// Returns the single element that satisfies a predicate, or the default value.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">A sequence of elements.</param>
        /// <param name="predicate">A function to test each element with.</param>
        public static T SingleMatchingOrDefault<T>(this IEnumerable<T> source, Func<T, bool> predicate)
        {
            if (ArgumentGuard.IsNull(source)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598)); }
            if (ArgumentGuard.IsNull(predicate)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564)); }

            // The filtered sequence is passed on as a plain IEnumerable<T>. Whether
            // SingleOrDefaultItem takes the list path or the enumerator path depends on the
            // concrete type returned by Where.
            return SingleOrDefaultItem(FilterWhere(source, predicate));
        }

        /// <summary>
        /// Returns the single element taken while a predicate holds, or the default value.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">A sequence of elements.</param>
        /// <param name="predicate">A function to test each element with.</param>
        public static T SingleSelectedOrDefault<T>(this IEnumerable<T> source, Func<T, bool> predicate)
        {
            if (ArgumentGuard.IsNull(source)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598)); }
            if (ArgumentGuard.IsNull(predicate)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564)); }

            // Elements are taken only until the predicate first fails. A matching element after
            // the first failure is never considered.
            return SingleOrDefaultItem(TakeWhile(source, int.MaxValue, predicate));
        }

        /// <summary>
        /// Returns the single element of a sequence, or the default value.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">A sequence of elements.</param>
        public static T SingleOrDefaultItem<T>(this IEnumerable<T> source)
        {
            if (ArgumentGuard.IsNull(source)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598)); }

            // The list path uses Count instead of enumerating. An empty list returns default(T). A
            // count equal to the stored value returns the element at the stored index. Any other
            // count falls through to default(T).
            IList<T> list = source as IList<T>;
            if (list != null)
            {
                int count = list.Count;
                if (count == 0) { return default(T); }
                if (count == EmbeddedDataReader.ReadInt32(5258)) { return list[EmbeddedDataReader.ReadInt32(5262)]; }
            }
            else
            {
                // The enumerator path reads at most one element. Later elements are never
                // examined, so a longer sequence still yields its first element here. The using
                // block disposes the enumerator on both return paths.
                using (IEnumerator<T> enumerator = source.GetEnumerator())
                {
                    // Whether an empty or a non-empty sequence returns default(T) depends on the
                    // stored value that MoveNext is compared against.
                    if ((enumerator.MoveNext() ? 1 : 0) == EmbeddedDataReader.ReadInt32(5266)) { return default(T); }

                    return enumerator.Current;
                }
            }

            return default(T);
        }

        /// <summary>
        /// Returns the first element that satisfies a predicate, or the default value.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">A sequence of elements.</param>
        /// <param name="predicate">A function to test each element with.</param>
        public static T FirstMatchOrDefault<T>(this IEnumerable<T> source, Func<T, bool> predicate)
        {
            if (ArgumentGuard.IsNull(source)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598)); }
            if (ArgumentGuard.IsNull(predicate)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564)); }

            // The search stops at the first match, so the predicate and any side effects it has
            // run only for the elements up to and including that match. For a reference type, a
            // null match cannot be told apart from the no-match result.
            foreach (T element in source) { if (predicate(element)) { return element; } }

            return default(T);
        }

        /// <summary>
        /// Returns the first element whose test result matches, or the default value.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">A sequence of elements.</param>
        /// <param name="predicate">A function to test each element with.</param>
        public static T FindFirstMatch<T>(this IEnumerable<T> source, Func<T, bool> predicate)
        {
            if (ArgumentGuard.IsNull(source)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598)); }
            if (ArgumentGuard.IsNull(predicate)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564)); }

            // The enumerator is disposed even when the predicate throws partway through.
            using (IEnumerator<T> enumerator = source.GetEnumerator())
            {
                while (enumerator.MoveNext())
                {
                    T element = enumerator.Current;
                    // The predicate's result is compared with a stored value, not used directly.
                    // Which outcome counts as a match therefore depends on that value.
                    if ((predicate(element) ? 1 : 0) == EmbeddedDataReader.ReadInt32(5270)) { return element; }
                }
            }

            return default(T);
        }
        #endregion

        #region Deferred Extensions
        /// <summary>
        /// Wraps a sequence so that a function is applied to each element as it is read.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">A sequence of elements.</param>
        /// <param name="action">The function to apply.</param>
        public static IEnumerable<T> PeekEach<T>(this IEnumerable<T> source, Action<T> action)
        {
            // No argument is checked here, and the action does not run until the returned sequence
            // is enumerated. Every enumeration walks the source again.
            return new ActionIterator<T>(EmbeddedDataReader.ReadInt32(5274)) { Source = source, ItemAction = action };
        }

        /// <summary>
        /// Wraps a sequence so that a function is applied to filtered elements as they are read.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">A sequence of elements.</param>
        /// <param name="predicate">A function to test each element with.</param>
        /// <param name="action">The function to apply.</param>
        public static IEnumerable<T> PeekWhere<T>(this IEnumerable<T> source, Func<T, bool> predicate, Action<T> action)
        {
            // The filter and the action are both held until enumeration. Changing the objects they
            // capture before then changes which elements are acted on.
            return new FilterPeekIterator<T>(EmbeddedDataReader.ReadInt32(5278)) { Source = source, Filter = predicate, ItemAction = action };
        }

        /// <summary>
        /// Wraps a sequence so that a function is applied to matching elements as they are read.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">A sequence of elements.</param>
        /// <param name="predicate">A function to test each element with.</param>
        /// <param name="action">The function to apply.</param>
        public static IEnumerable<T> PeekMatching<T>(this IEnumerable<T> source, Func<T, bool> predicate, Action<T> action)
        {
            // Like PeekWhere, this does nothing until enumerated, and there are no null checks at
            // this point.
            return new FilterTapIterator<T>(EmbeddedDataReader.ReadInt32(5282)) { Source = source, Filter = predicate, ItemAction = action };
        }
        #endregion

        #region Iteration Extensions
        /// <summary>
        /// Applies a function to each member of a collection.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">A sequence whose members to apply a function to.</param>
        /// <param name="action"> The function to apply. </param>
        public static void ForEachItem<T>(this IEnumerable<T> source, Action<T> action)
        {
            if (ArgumentGuard.IsNull(source)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598)); }
            if (ArgumentGuard.IsNull(action)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18541)); }

            // Elements are passed to the action in source order. If the action throws, iteration
            // stops and the remaining elements are skipped.
            foreach (T element in source) { action(element); }
        }

        /// <summary>
        /// Applies a function to each member of a collection that satisfies a predicate.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">A sequence whose members to test and apply a function to.</param>
        /// <param name="predicate">A function to test each member from the sequence with.</param>
        /// <param name="action">The function to apply.</param>
        public static void ForEachMatchingRecursive<T>(this IEnumerable<T> source, Func<T, bool> predicate, Action<T> action)
        {
            if (ArgumentGuard.IsNull(source)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598)); }
            if (ArgumentGuard.IsNull(predicate)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564)); }
            if (ArgumentGuard.IsNull(action)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18541)); }

            // The source is enumerated exactly once. The test and the call for each element are
            // delegated, so an element's handling is decided by InvokeIf alone.
            foreach (T element in source) { InvokeIf(element, predicate, action); }
        }

        /// <summary>
        /// Applies a function to each member of a collection that satisfies a predicate.
        /// </summary>
        /// <typeparam name="T">The element type.</typeparam>
        /// <param name="source">A sequence whose members to test and apply a function to.</param>
        /// <param name="predicate">A function to test each member from the sequence with.</param>
        /// <param name="action">The function to apply.</param>
        public static void ForEachMatchingDeep<T>(this IEnumerable<T> source, Func<T, bool> predicate, Action<T> action)
        {
            if (ArgumentGuard.IsNull(source)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598)); }
            if (ArgumentGuard.IsNull(predicate)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564)); }
            if (ArgumentGuard.IsNull(action)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18541)); }

            // Same single pass as ForEachMatchingRecursive, but each element goes through
            // InvokeWhen instead.
            foreach (T element in source) { InvokeWhen(element, predicate, action); }
        }
        #endregion

        #region Aggregate
        /// <summary>
        /// Calculates the sum of a numeric sequence.
        /// </summary>
        /// <param name="source"> The set to sum. </param>
        /// <returns> The sum of the set.</returns>
        public static int Sum(this IEnumerable<int> source)
        { return System.Linq.Enumerable.Sum(source); }

        /// <summary>
        /// Calculates the sum of a numeric sequence.
        /// </summary>
        /// <param name="source"> The set to sum. </param>
        /// <returns> The sum of the set.</returns>
        public static long Sum(this IEnumerable<long> source)
        { return System.Linq.Enumerable.Sum(source); }

        /// <summary>
        /// Calculates the sum of a numeric sequence.
        /// </summary>
        /// <param name="source"> The set to sum. </param>
        /// <returns> The sum of the set.</returns>
        public static float Sum(this IEnumerable<float> source)
        { return System.Linq.Enumerable.Sum(source); }

        /// <summary>
        /// Calculates the sum of a numeric sequence.
        /// </summary>
        /// <param name="source"> The set to sum. </param>
        /// <returns> The sum of the set.</returns>
        public static decimal Sum(this IEnumerable<decimal> source)
        { return System.Linq.Enumerable.Sum(source); }

        /// <summary>
        /// Calculates the sum of a numeric sequence.
        /// </summary>
        /// <param name="source"> The set to sum. </param>
        /// <returns> The sum of the set.</returns>
        public static double Sum(this IEnumerable<double> source)
        { return System.Linq.Enumerable.Sum(source); }

        /// <summary>
        /// Calculates the sum for a numeric sequence of a specified projection.
        /// </summary>
        /// <typeparam name="TSource"> The element type. </typeparam>
        /// <param name="source"> The set to sum. </param>
        /// <param name="selector"> The function by which to extract the element. </param>
        /// <returns> The sum of the set.</returns>
        public static int SumSelected<TSource>(this IEnumerable<TSource> source, Func<TSource, int> selector)
        { return System.Linq.Enumerable.Sum(source, selector); }

        /// <summary>
        /// Calculates the sum for a numeric sequence of a specified projection.
        /// </summary>
        /// <typeparam name="TSource"> The element type. </typeparam>
        /// <param name="source"> The set to sum. </param>
        /// <param name="selector"> The function by which to extract the element. </param>
        /// <returns> The sum of the set.</returns>
        public static long SumSelected<TSource>(this IEnumerable<TSource> source, Func<TSource, long> selector)
        { return System.Linq.Enumerable.Sum(source, selector); }
        #endregion
    }
}
