/*
 * Group of T elements, queryable as TILinq, exposing its shared Key.
 */
namespace BraneNix.LINQ
{
    public interface TILinqGroup<TKey,T> : TILinq, TILinq<T>
    {
        TKey Key { get; }
    }
}
