/*
 * Lazy sequence helpers: one yields the source items that a predicate accepts, the other yields a
 * selector result for every pairing of items from two sequences. Both are iterator methods, so
 * none of their code runs until enumeration starts, argument checks included.
 */
using System;
using System.Collections.Generic;

namespace App.Extensions
{
    internal static partial class EnumerableExtensions
    {
        public static IEnumerable<T> FilterWhere<T>(this IEnumerable<T> source, Func<T, bool> predicate)
        {
            bool sourceIsNull = ArgumentGuard.IsNull(source);
            if (sourceIsNull)
            {
                Exception sourceError = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
            }
            bool predicateIsNull = ArgumentGuard.IsNull(predicate);
            if (predicateIsNull)
            {
                string paramName = EmbeddedStringReader.ReadString(18564);
                Exception predicateError = ExceptionFactory.ArgumentNullError(paramName);
            }
            // Items keep source order, and each is passed to the predicate once per enumeration.
            foreach (T item in source)
            {
                bool skip = !predicate(item);
                if (skip)
                {
                    continue;
                }
                yield return item;
            }
        }
        public static IEnumerable<TResult> Combine<TFirst, TSecond, TResult>(this IEnumerable<TFirst> first, IEnumerable<TSecond> second, Func<TFirst, TSecond, TResult> selector)
        {
            // Because this is an iterator, these null checks throw on the first MoveNext, not when
            // Combine is called.
            bool firstIsNull = first == null;
            if (firstIsNull)
            {
                throw new ArgumentNullException(EmbeddedStringReader.ReadString(18598));
            }
            bool secondIsNull = second == null;
            if (secondIsNull)
            {
                throw new ArgumentNullException(EmbeddedStringReader.ReadString(18564));
            }
            bool selectorIsNull = selector == null;
            if (selectorIsNull)
            {
                throw new ArgumentNullException(EmbeddedStringReader.ReadString(18548));
            }
            // Yields the full cross product with first as the outer loop: {1,2} with {a,b,c} gives
            // (1,a),(1,b),(1,c),(2,a),(2,b),(2,c). Second is enumerated again for each first item,
            // and an empty first yields nothing.
            foreach (TFirst firstItem in first)
            {
                foreach (TSecond secondItem in second)
                {
                    yield return selector(firstItem, secondItem);
                }
            }
        }
    }
}
