/*
 * Adds chained secondary ordering, ascending or descending, to TILinq sequences.
 */
using System;
namespace BraneNix.LINQ
{
    public interface IOrderedLinq<T> : TILinq<T> {
        IOrderedLinq<T> ThenBy<TKey>(Func<T, TKey> keyoSelect);
        IOrderedLinq<T> ThenByDescending<TKey>(Func<T, TKey> keyoSelect);
    }
}
