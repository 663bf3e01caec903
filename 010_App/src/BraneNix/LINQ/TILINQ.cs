/*
 * Query interfaces shaped like the LINQ operator set. The non-generic TILinq offers only Cast to a
 * typed sequence. Every operator on TILinq<T> returns another TILinq, so calls chain, and the
 * matching names and signatures let C# query-expression syntax compile against these types.
 */
using System;
namespace BraneNix.LINQ
{
    public interface TILinq
    {
        TILinq<T> Cast<T>();

    }

    public interface TILinq<T> : TILinq
    {
        TILinq<T> Where(Func<T, bool> oPred);
        TILinq<TResult> Select<TResult>(Func<T, TResult> oSelect);
        /// <summary>
        /// The collection selector yields a TILinq instead of an IEnumerable, and the result
        /// selector receives each outer element paired with each of its inner elements.
        /// </summary>
        TILinq<TResult> SelectMany<ToSelect, TResult>(Func<T, TILinq<ToSelect>> oSelect, Func<T, ToSelect, TResult> resultoSelect);
        TILinq<TResult> Join<TInner, TKey, TResult>(TILinq<TInner> inner,
                        Func<T, TKey> outerKeyoSelect, Func<TInner, TKey> innerKeyoSelect,
                        Func<T, TInner, TResult> resultoSelect);
        TILinq<TResult> GroupJoin<TInner, TKey, TResult>(TILinq<TInner> inner,
                        Func<T, TKey> outerKeyoSelect, Func<TInner, TKey> innerKeyoSelect,
                        Func<T, TILinq<TInner>, TResult> resultoSelect);
        /// <summary>
        /// These methods return IOrderedLinq, which is the only type that offers ThenBy, so
        /// secondary ordering can follow only after an OrderBy call.
        /// </summary>
        IOrderedLinq<T> OrderBy<TKey>(Func<T, TKey> keyoSelect);
        IOrderedLinq<T> OrderByDescending<TKey>(Func<T, TKey> keyoSelect);
        TILinq<TILinqGroup<TKey, T>> GroupBy<TKey>(Func<T, TKey> keyoSelect);
         TILinq<TILinqGroup<TKey, TElement>> GroupBy<TKey, TElement>(Func<T, TKey> keyoSelect, Func<T, TElement> elementoSelect);
        
    }
}
