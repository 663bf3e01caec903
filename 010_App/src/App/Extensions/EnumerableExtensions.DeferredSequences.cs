/*
 * Implements the lazy sequences that the extension methods in EnumerableExtensions return. The
 * ActionIterator half is a hand-built state machine that runs an action on each source item before
 * exposing it, while the other classes use yield-based enumerators derived from DeferredSequence.
 * A creator sets each class's public fields in an object initializer. Nothing runs until
 * enumeration, and each GetEnumerator call walks the source again.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace App.Extensions
{
    internal static partial class EnumerableExtensions
    {
        /// <summary>
        /// The other half of ActionIterator (EnumerableExtensions.ZipAndIterators.cs): runs the action on each
        /// item of the source as it is handed on. States: -2 not yet enumerated, 0 handed out,
        /// -3 inside the source loop, 1 item yielded, -1 finished.
        /// </summary>
        private sealed partial class ActionIterator<T>
        {
            bool System.Collections.IEnumerator.MoveNext()
            {
                bool completed = false;
                try
                {
                    // A first MoveNext after GetEnumerator sees state 0, and a later call after an
                    // item was yielded sees state 1. Any other state returns false without
                    // touching the source.
                    if (state == 0)
                    {
                        // The state is -1 while the source enumerator is being obtained. If
                        // source.GetEnumerator throws, the iterator is left finished, and later
                        // MoveNext calls return false.
                        state = -1;
                        enumerator = source.GetEnumerator();
                        state = -3;
                    }
                    else if (state == 1)
                    {
                        state = -3;
                    }
                    else
                    {
                        // This branch also catches state -3. If the action calls MoveNext on this
                        // same iterator, that call returns false instead of advancing the source.
                        completed = true;
                        return false;
                    }

                    if (enumerator.MoveNext())
                    {
                        current = enumerator.Current;
                        // The action runs before the item becomes visible. current2 is assigned
                        // only after the action returns, so if the action throws, Current still
                        // reports the previous item.
                        action(current);
                        current2 = current;
                        state = 1;
                        completed = true;
                        return true;
                    }

                    // DisposeEnumerator sets state to -1, so every later MoveNext falls into the
                    // else branch and returns false.
                    DisposeEnumerator();
                    enumerator = null;
                    completed = true;
                    return false;
                }
                finally
                {
                    // completed is false only when an exception escaped from GetEnumerator,
                    // MoveNext, Current or the action. The whole iterator is disposed before the
                    // exception propagates.
                    if (!completed)
                    {
                        ((IDisposable)this).Dispose();
                    }
                }
            }

            /// <summary>
            /// The state is set to -1 even when there is no enumerator to dispose.
            /// </summary>
            private void DisposeEnumerator()
            {
                state = -1;
                if (enumerator != null)
                {
                    enumerator.Dispose();
                }
            }

            T System.Collections.Generic.IEnumerator<T>.Current
            {
                [DebuggerHidden]
                get => current2;
            }

            [DebuggerHidden]
            void System.Collections.IEnumerator.Reset()
            {
                throw new NotSupportedException();
            }

            object System.Collections.IEnumerator.Current
            {
                [DebuggerHidden]
                get => current2;
            }

            [DebuggerHidden]
            IEnumerator<T> System.Collections.Generic.IEnumerable<T>.GetEnumerator()
            {
                ActionIterator<T> a;
                // The object is reused as its own enumerator only for the first request made on
                // the thread that created it. Any other request, including a second foreach on the
                // same thread, gets a fresh iterator created with start state 0.
                if (state == -2 && initialThreadId == System.Threading.Thread.CurrentThread.ManagedThreadId)
                {
                    state = 0;
                    a = this;
                }
                else
                {
                    a = new ActionIterator<T>(0);
                }

                // Source and ItemAction, set by the creator, are copied into the working fields.
                // This gives each enumerator its own source and action references.
                a.source = Source;
                a.action = ItemAction;
                return a;
            }

            [DebuggerHidden]
            System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
            {
                return ((IEnumerable<T>)this).GetEnumerator();
            }
        }
    }
}

namespace App.Extensions
{
    /// <summary>
    /// The deferred sequences the extension methods hand out (Select, Take, TakeWhile, SkipWhile,
    /// Zip, PeekWhere, PeekMatching). Each holds what its creator sets and walks the source again
    /// on every enumeration; the int passed in is the creator's start state and is not needed here.
    /// </summary>
    internal static partial class EnumerableExtensions
    {
        /// <summary>
        /// Subclasses supply only the generic enumerator, and the non-generic one forwards to it.
        /// </summary>
        private abstract class DeferredSequence<T> : IEnumerable<T>
        {
            public abstract IEnumerator<T> GetEnumerator();

            System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
            {
                return GetEnumerator();
            }
        }

        /// <summary>Yields the items that pass Filter, running ItemAction on each as it is read.</summary>
        private sealed class FilterPeekIterator<T> : DeferredSequence<T>
        {
            public IEnumerable<T> Source;
            public Func<T, bool> Filter;
            public Action<T> ItemAction;

            public FilterPeekIterator(int state) { }

            /// <summary>
            /// The filter runs first, and the action runs only on items that pass. The action runs
            /// before each yield, so it has already run for an item when the consumer receives it.
            /// </summary>
            public override IEnumerator<T> GetEnumerator()
            {
                foreach (T item in Source)
                {
                    if (!Filter(item))
                        continue;
                    ItemAction(item);
                    yield return item;
                }
            }
        }

        /// <summary>Yields every item, running ItemAction on those that pass Filter.</summary>
        private sealed class FilterTapIterator<T> : DeferredSequence<T>
        {
            public IEnumerable<T> Source;
            public Func<T, bool> Filter;
            public Action<T> ItemAction;

            public FilterTapIterator(int state) { }

            public override IEnumerator<T> GetEnumerator()
            {
                // Unlike FilterPeekIterator, the filter here decides only whether the action runs.
                // Items that fail the filter are still yielded.
                foreach (T item in Source)
                {
                    if (Filter(item))
                        ItemAction(item);
                    yield return item;
                }
            }
        }

        private sealed class SelectIterator<TSource, TResult> : DeferredSequence<TResult>
        {
            public IEnumerable<TSource> Source;
            public Func<TSource, TResult> Selector;

            public SelectIterator(int state) { }

            public override IEnumerator<TResult> GetEnumerator()
            {
                foreach (TSource item in Source)
                    yield return Selector(item);
            }
        }

        /// <summary>The first Count items; none when Count is zero or less.</summary>
        private sealed class TakeEnumerable<T> : DeferredSequence<T>
        {
            public IEnumerable<T> Source;
            public int Count;

            public TakeEnumerable(int state) { }

            public override IEnumerator<T> GetEnumerator()
            {
                // A Count of zero or less ends the sequence without calling GetEnumerator on the
                // source.
                if (Count <= 0)
                    yield break;
                int taken = 0;
                foreach (T item in Source)
                {
                    yield return item;
                    // The limit is checked after the yield, so the source is not advanced past the
                    // last taken item. For example, with Count 2 and source a, b, c, the iterator
                    // yields a and b and stops, and c is never read.
                    if (++taken >= Count)
                        yield break;
                }
            }
        }

        /// <summary>Leading items while Predicate holds, at most Count of them.</summary>
        private sealed class TakeWhereIterator<T> : DeferredSequence<T>
        {
            public IEnumerable<T> Source;
            public int Count;
            public Func<T, bool> Predicate;

            public TakeWhereIterator(int state) { }

            public override IEnumerator<T> GetEnumerator()
            {
                int taken = 0;
                foreach (T item in Source)
                {
                    // The limit is tested before Predicate, so Predicate is not called on the item
                    // after the limit, although that item has already been read from the source.
                    // For example, with Count 2, predicate x < 5 and source 1, 2, 3, the iterator
                    // yields 1 and 2, then reads 3 and stops.
                    if (taken >= Count || !Predicate(item))
                        yield break;
                    taken++;
                    yield return item;
                }
            }
        }

        /// <summary>Skips leading items while Predicate holds, at most Count of them, and yields the rest.</summary>
        private sealed class FilterIterator<T> : DeferredSequence<T>
        {
            public IEnumerable<T> Source;
            public int Count;
            public Func<T, bool> Predicate;

            public FilterIterator(int state) { }

            public override IEnumerator<T> GetEnumerator()
            {
                int skipped = 0;
                bool skipping = true;
                foreach (T item in Source)
                {
                    // Once skipping turns false, Predicate is never called again. For example,
                    // with Count 1, predicate x < 5 and source 1, 2, 7, it skips 1 and yields 2
                    // and 7. With Count 0 it yields every item without calling Predicate.
                    if (skipping && skipped < Count && Predicate(item))
                    {
                        skipped++;
                        continue;
                    }
                    skipping = false;
                    yield return item;
                }
            }
        }

        /// <summary>Pairs the items of both sources in order; stops when either runs out.</summary>
        private sealed class ZipIterator<TFirst, TSecond, TResult> : DeferredSequence<TResult>
        {
            public IEnumerable<TFirst> FirstSource;
            public IEnumerable<TSecond> SecondSource;
            public Func<TFirst, TSecond, TResult> Selector;

            public ZipIterator(int state) { }

            public override IEnumerator<TResult> GetEnumerator()
            {
                using (IEnumerator<TFirst> first = FirstSource.GetEnumerator())
                using (IEnumerator<TSecond> second = SecondSource.GetEnumerator())
                {
                    // The && short-circuits, so first is advanced before second. When first runs
                    // out, second is not advanced again. When second runs out, first has already
                    // moved one item further. The using blocks dispose both enumerators when
                    // iteration ends or is abandoned.
                    while (first.MoveNext() && second.MoveNext())
                        yield return Selector(first.Current, second.Current);
                }
            }
        }
    }
}
