/*
 * Extension methods in the LINQ style over sequences. The Min overloads return the smallest
 * non-null value, or null when there is none, and can work on the elements directly or on values a
 * selector projects from them. Select, Take, TakeWhile and SkipWhile do no enumeration when
 * called; each only builds an iterator object with its inputs set as properties. The
 * SingleOrDefault variants return default(TSource) both when nothing qualifies and when more than
 * one element does. Sum2 passes straight through to Enumerable.Sum.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace App.Extensions
{
    internal static partial class EnumerableExtensions
    {
        /// <summary>
        /// Works in two passes over one enumerator. The first loop skips leading nulls and returns
        /// null if the sequence ends first, so an empty or all-null source gives null. The second
        /// loop keeps the running minimum both unwrapped (num1) and as the nullable to return
        /// (value). Example: {null, 5, null, 3, 7} stops the first loop at 5, then 3 replaces it
        /// and 7 does not, giving 3. Because the test is strict, the earliest of equal minima is
        /// kept.
        /// </summary>
        public static long? Min(this IEnumerable<long?> source)
        {
            if (source == null)
                throw ExceptionFactory.ArgumentNullError(nameof(source));

            long? value = null;
            using (IEnumerator<long?> e = source.GetEnumerator())
            {
                while (true)
                {
                    if (!e.MoveNext())
                        return value;
                    value = e.Current;
                    if (value.HasValue)
                        break;
                }
                // Safe to unwrap because the first loop only breaks once value.HasValue is true.
                var num1 = value.GetValueOrDefault();
                while (e.MoveNext())
                {
                    var num2 = e.Current;
                    var num3 = num2.GetValueOrDefault();
                    // GetValueOrDefault turns a null into 0, so the HasValue test is what keeps
                    // nulls out; without it {5, null} would give 0 instead of 5.
                    if (num2.HasValue && num3 < num1)
                    {
                        num1 = num3;
                        value = num2;
                    }
                }
            }
            return value;
        }

        /// <summary>
        /// Same two-pass scan as the long overload, for float?.
        /// </summary>
        public static float? Min(this IEnumerable<float?> source)
        {
            if (source == null)
                throw ExceptionFactory.ArgumentNullError(nameof(source));

            float? value = null;
            using (IEnumerator<float?> e = source.GetEnumerator())
            {
                while (true)
                {
                    if (!e.MoveNext())
                        return value;
                    value = e.Current;
                    if (value.HasValue)
                        break;
                }
                var num1 = value.GetValueOrDefault();
                while (e.MoveNext())
                {
                    var num2 = e.Current;
                    var num3 = num2.GetValueOrDefault();
                    // Both sides are widened to double before comparing. Any comparison with NaN
                    // is false, so if the first non-null value is NaN the result stays NaN, and a
                    // NaN found later never replaces a number.
                    if (num2.HasValue && (double)num3 < (double)num1)
                    {
                        num1 = num3;
                        value = num2;
                    }
                }
            }
            return value;
        }

        /// <summary>
        /// Same two-pass scan as the long overload, for decimal?; decimal comparison is exact.
        /// </summary>
        public static decimal? Min(this IEnumerable<decimal?> source)
        {
            if (source == null)
                throw ExceptionFactory.ArgumentNullError(nameof(source));

            decimal? value = null;
            using (IEnumerator<decimal?> e = source.GetEnumerator())
            {
                while (true)
                {
                    if (!e.MoveNext())
                        return value;
                    value = e.Current;
                    if (value.HasValue)
                        break;
                }
                var num1 = value.GetValueOrDefault();
                while (e.MoveNext())
                {
                    var num2 = e.Current;
                    var num3 = num2.GetValueOrDefault();
                    if (num2.HasValue && num3 < num1)
                    {
                        num1 = num3;
                        value = num2;
                    }
                }
            }
            return value;
        }

        /// <summary>
        /// Same two-pass scan as the long overload, for double?, with the same NaN handling as the
        /// float overload: a leading NaN is returned, and a later NaN is never chosen.
        /// </summary>
        public static double? Min(this IEnumerable<double?> source)
        {
            if (source == null)
                throw ExceptionFactory.ArgumentNullError(nameof(source));

            double? value = null;
            using (IEnumerator<double?> e = source.GetEnumerator())
            {
                while (true)
                {
                    if (!e.MoveNext())
                        return value;
                    value = e.Current;
                    if (value.HasValue)
                        break;
                }
                var num1 = value.GetValueOrDefault();
                while (e.MoveNext())
                {
                    var num2 = e.Current;
                    var num3 = num2.GetValueOrDefault();
                    if (num2.HasValue && num3 < num1)
                    {
                        num1 = num3;
                        value = num2;
                    }
                }
            }
            return value;
        }

        /// <summary>
        /// Like the long? overload, except that the minimum is taken over selector results. The
        /// source is enumerated once and selector is called exactly once per element, in order.
        /// Elements whose projection is null are skipped, and the projected value is returned, not
        /// the element.
        /// </summary>
        public static long? Min<T>(this IEnumerable<T> source, Func<T, long?> selector)
        {
            if (source == null)
                throw ExceptionFactory.ArgumentNullError(nameof(source));

            long? value = null;
            using (IEnumerator<T> e = source.GetEnumerator())
            {
                while (true)
                {
                    if (!e.MoveNext())
                        return value;
                    // A null projection here sends the loop on to the next element, exactly as a
                    // null element does in the non-selector overloads.
                    value = selector(e.Current);
                    if (value.HasValue)
                        break;
                }
                var num1 = value.GetValueOrDefault();
                while (e.MoveNext())
                {
                    var num2 = selector(e.Current);
                    var num3 = num2.GetValueOrDefault();
                    if (num2.HasValue && num3 < num1)
                    {
                        num1 = num3;
                        value = num2;
                    }
                }
            }
            return value;
        }

        /// <summary>
        /// Selector version of the float? scan; projected values are compared as doubles, so the
        /// NaN behaviour is the same.
        /// </summary>
        public static float? Min<T>(this IEnumerable<T> source, Func<T, float?> selector)
        {
            if (source == null)
                throw ExceptionFactory.ArgumentNullError(nameof(source));

            float? value = null;
            using (IEnumerator<T> e = source.GetEnumerator())
            {
                while (true)
                {
                    if (!e.MoveNext())
                        return value;
                    value = selector(e.Current);
                    if (value.HasValue)
                        break;
                }
                var num1 = value.GetValueOrDefault();
                while (e.MoveNext())
                {
                    var num2 = selector(e.Current);
                    var num3 = num2.GetValueOrDefault();
                    if (num2.HasValue && (double)num3 < (double)num1)
                    {
                        num1 = num3;
                        value = num2;
                    }
                }
            }
            return value;
        }

        /// <summary>
        /// Selector version of the decimal? scan.
        /// </summary>
        public static decimal? Min<T>(this IEnumerable<T> source, Func<T, decimal?> selector)
        {
            if (source == null)
                throw ExceptionFactory.ArgumentNullError(nameof(source));

            decimal? value = null;
            using (IEnumerator<T> e = source.GetEnumerator())
            {
                while (true)
                {
                    if (!e.MoveNext())
                        return value;
                    value = selector(e.Current);
                    if (value.HasValue)
                        break;
                }
                var num1 = value.GetValueOrDefault();
                while (e.MoveNext())
                {
                    var num2 = selector(e.Current);
                    var num3 = num2.GetValueOrDefault();
                    if (num2.HasValue && num3 < num1)
                    {
                        num1 = num3;
                        value = num2;
                    }
                }
            }
            return value;
        }

        /// <summary>
        /// Selector version of the double? scan, with the same NaN behaviour.
        /// </summary>
        public static double? Min<T>(this IEnumerable<T> source, Func<T, double?> selector)
        {
            if (source == null)
                throw ExceptionFactory.ArgumentNullError(nameof(source));

            double? value = null;
            using (IEnumerator<T> e = source.GetEnumerator())
            {
                while (true)
                {
                    if (!e.MoveNext())
                        return value;
                    value = selector(e.Current);
                    if (value.HasValue)
                        break;
                }
                var num1 = value.GetValueOrDefault();
                while (e.MoveNext())
                {
                    var num2 = selector(e.Current);
                    var num3 = num2.GetValueOrDefault();
                    if (num2.HasValue && num3 < num1)
                    {
                        num1 = num3;
                        value = num2;
                    }
                }
            }
            return value;
        }

        /// <summary>
        /// Nothing is enumerated here; the returned iterator reads source and calls selector only
        /// when it is itself enumerated.
        /// </summary>
        public static IEnumerable<TResult> Select<TSource, TResult>(this IEnumerable<TSource> source,
            Func<TSource, TResult> selector)
        {
            if (source == null) ExceptionFactory.ArgumentNullError(nameof(source));
            if (selector == null) ExceptionFactory.ArgumentNullError(nameof(selector));
            return CreateSelectIterator(source, selector);
        }

        /// <summary>
        /// Builds the SelectIterator and sets Source and Selector through an object initializer.
        /// </summary>
        private static IEnumerable<TResult> CreateSelectIterator<TSource, TResult>(this IEnumerable<TSource> source,
            Func<TSource, TResult> selector) => new SelectIterator<TSource, TResult>(-2)
        {
            Source = source, Selector = selector
        };

        /// <summary>
        /// Returns default(TSource) for no elements and also for more than one, so a caller cannot
        /// tell either case from a lone element that happens to equal default. Example: {4} gives
        /// 4, while {4, 9} and {} both give 0 for int.
        /// </summary>
        public static TSource SingleOrDefault<TSource>(this IEnumerable<TSource> source)
        {
            if (source == null) 
                throw ExceptionFactory.ArgumentNullError(nameof(source));
            
            // For an IList the answer comes from Count and the indexer alone, without enumerating.
            // Any Count above 1 matches neither case and falls through to the final return
            // default.
            if (source is IList<TSource> sources)
            {
                switch (sources.Count)
                {
                    case 0:
                        return default(TSource);
                    case 1:
                        return sources[0];
                }
            }
            else
            {
                // Other sequences are read at most two elements deep: a successful second MoveNext
                // means there is more than one element, and control drops to the final return
                // default.
                using (var e = source.GetEnumerator())
                {
                    if (!e.MoveNext())
                        return default(TSource);
                    var first = e.Current;
                    if (!e.MoveNext())
                        return first;
                }
            }

            return default(TSource);
        }

        /// <summary>
        /// Finds the first element that satisfies predicate, then keeps scanning; a second match
        /// returns default at once. A single match is only known after the rest of the sequence has
        /// been read, so the source is enumerated to its end unless a second match turns up.
        /// Example over {1, 2, 3}: x &gt; 2 gives 3, while x &gt; 1 matches 2 and then 3 and gives
        /// default.
        /// </summary>
        public static TSource SingleOrDefault<TSource>(this IEnumerable<TSource> source,
            Func<TSource, bool> predicate)
        {
            if (source == null)
                throw ExceptionFactory.ArgumentNullError(nameof(source));
            if (predicate == null) 
                ExceptionFactory.ArgumentNullError(nameof(predicate));
            using (IEnumerator<TSource> e = source.GetEnumerator())
            {
                while (e.MoveNext())
                {
                    var local = e.Current;
                    if (!predicate(local)) continue;
                    // This inner loop goes on with the same enumerator, so the outer loop never
                    // runs again once a match is found; the method returns from in here or
                    // straight after it.
                    while (e.MoveNext())
                    {
                        if (predicate(e.Current) == false) continue;
                        return default(TSource);
                    }
                    return local;
                }
            }

            return default(TSource);
        }

        /// <summary>
        /// Follows the same steps as the predicate overload of SingleOrDefault and gives the same
        /// results: the one matching element, or default when there are no matches or several.
        /// </summary>
        public static TSource SingleOrDefaultChecked<TSource>(this IEnumerable<TSource> source,
            Func<TSource, bool> predicate)
        {
            if (source == null)
                throw ExceptionFactory.ArgumentNullError(nameof(source));
            if (predicate == null)
                ExceptionFactory.ArgumentNullError(nameof(predicate));
            using (IEnumerator<TSource> e = source.GetEnumerator())
            {
                while (e.MoveNext())
                {
                    var s = e.Current;
                    if (predicate(s))
                    {
                        while (e.MoveNext())
                            if (predicate(e.Current))
                                return default(TSource);
                        
                        return s;
                    }
                }
            }
            return default(TSource);
        }

        /// <summary>
        /// No argument is checked and source is not read here; the returned TakeEnumerable receives
        /// Source and Count, and any work happens when it is enumerated.
        /// </summary>
        public static IEnumerable<T> Take<T>(this IEnumerable<T> source, int count) => new TakeEnumerable<T>(-2)
        {
            Source = source, Count = count
        };

        /// <summary>
        /// Returns a TakeWhereIterator built from source, count and predicate; nothing is checked
        /// or enumerated until the result is enumerated.
        /// </summary>
        public static IEnumerable<T> TakeWhile<T>(this IEnumerable<T> source, int count,
            Func<T, bool> predicate) => new TakeWhereIterator<T>(-2)
        {
            Source = source, Count = count, Predicate = predicate
        };

        /// <summary>
        /// Returns a FilterIterator built from source, count and predicate; as with Take, this call
        /// does no checks or enumeration.
        /// </summary>
        public static IEnumerable<TSource> SkipWhile<TSource>(this IEnumerable<TSource> source,
            int count, Func<TSource, bool> predicate) => new FilterIterator<TSource>(-2)
        {
            Source = source, Count = count, Predicate = predicate
        };

        /// <summary>
        /// The result is whatever Enumerable.Sum returns: 0 for an empty sequence, an
        /// ArgumentNullException for a null source, and an OverflowException if the int total
        /// overflows.
        /// </summary>
        public static int Sum2(this IEnumerable<int> source) => (int?)Enumerable.Sum(source) ?? 0;

        /// <summary>
        /// Same as the int overload, with overflow checked against the long range.
        /// </summary>
        public static long Sum2(this IEnumerable<long> source) => (long?)Enumerable.Sum(source) ?? 0L;

        /// <summary>
        /// For float, Enumerable.Sum raises no overflow error; an empty sequence gives 0.
        /// </summary>
        public static float Sum2(this IEnumerable<float> source) => (float?)Enumerable.Sum(source) ?? 0.0f;
    }
}
