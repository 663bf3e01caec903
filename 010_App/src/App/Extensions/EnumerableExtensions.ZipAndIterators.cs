/*
 * Adds a Zip extension that checks its three arguments and returns a ZipIterator built from them,
 * plus nested helper classes for sequence operations. CastEachIterator, AsGenericIterator and
 * EmptyIterator are each an enumerable that is also its own enumerator. Each tracks an integer
 * state and hands itself out on the first GetEnumerator call from its creating thread when the
 * state matches; otherwise it returns a fresh instance. The two cast iterators walk a non-generic
 * source: one keeps only elements of type T, the other casts every element. Small holder classes
 * keep a delegate or list and forward one item at a time to it.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;

namespace App.Extensions
{
    internal static partial class EnumerableExtensions
    {
        public static IEnumerable<TResult> Zip<TFirst, TSecond, TResult>(this IEnumerable<TFirst> first, IEnumerable<TSecond> second, Func<TFirst, TSecond, TResult> resultSelector) {
            // The checks run when Zip is called, not when the result is enumerated, so a null
            // argument is reported through ExceptionFactory before any iterator exists.
            if (first == null) {
                ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18609));
            }
            if (second == null) ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18614));
            if (resultSelector == null) ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18619));
            return CreateZipIterator(first, second, resultSelector);
        }
        /// <summary>
        /// The ZipIterator starts in a state read from embedded data and gets the three arguments
        /// unchanged through its properties.
        /// </summary>
        private static IEnumerable<TResult> CreateZipIterator<TFirst, TSecond, TResult>(IEnumerable<TFirst> first, IEnumerable<TSecond> second, Func<TFirst, TSecond, TResult> resultSelector) => new ZipIterator<TFirst, TSecond, TResult>(EmbeddedDataReader.ReadInt32(5782)) { FirstSource = first, SecondSource = second, Selector = resultSelector };

        /// <summary>
        /// Yields only the source elements that pass an `is T` test, skipping the rest, so {1, "a",
        /// 2, null} with T = int yields 1 then 2.
        /// </summary>
        private sealed class CastEachIterator<T> : IEnumerable<T>, System.Collections.IEnumerable, IEnumerator<T>, IDisposable, System.Collections.IEnumerator
        {
            /// <summary>
            /// Zero means enumeration has not begun; every other value compared here is read from
            /// embedded data at the point of use.
            /// </summary>
            private int state;

            private T current;

            /// <summary>
            /// Recorded so GetEnumerator reuses this instance only on the thread that created it.
            /// </summary>
            private int initialThreadId;

            private System.Collections.IEnumerable source;

            /// <summary>
            /// Set by the creator; GetEnumerator copies it into the private source field, and
            /// MoveNext reads only that copy.
            /// </summary>
            public System.Collections.IEnumerable Source;

            private System.Collections.IEnumerator enumerator;

            /// <summary>
            /// Holds the raw element under test; it is reset to null after each rejection or resume
            /// so the field does not keep that element reachable.
            /// </summary>
            private object currentObject;

            [DebuggerHidden]
            public CastEachIterator(int state)
            {
                this.state = state;
                initialThreadId = System.Threading.Thread.CurrentThread.ManagedThreadId;
            }

            [DebuggerHidden]
            void System.IDisposable.Dispose()
            {
                int currentState = state;
                // The source enumerator is released only in the two matching states; in any other
                // state Dispose does nothing.
                if (currentState == EmbeddedDataReader.ReadInt32(8706) || currentState == EmbeddedDataReader.ReadInt32(8710))
                {
                    // The empty try puts the release in a finally block, which runs even if the
                    // try block is left abnormally.
                    try
                    {
                    }
                    finally
                    {
                        DisposeEnumerator();
                    }
                }
            }

            bool System.Collections.IEnumerator.MoveNext()
            {
                // Stays false only if an exception escapes, in which case the finally block
                // disposes the iterator.
                bool completed = false;
                try
                {
                    int currentState = state;
                    if (currentState != 0)
                    {
                        // Only this state resumes the scan after a yielded element; any other
                        // nonzero state ends the call at once with an embedded result flag.
                        if (currentState != EmbeddedDataReader.ReadInt32(8714))
                        {
                            completed = true;
                            return EmbeddedDataReader.ReadInt32(8718) != 0;
                        }

                        state = EmbeddedDataReader.ReadInt32(8738);
                        currentObject = null;
                    }
                    else
                    {
                        // The state is set before and after opening the source. If GetEnumerator
                        // throws, Dispose sees the earlier value. The source field is filled only
                        // by GetEnumerator, so MoveNext must follow that call.
                        state = EmbeddedDataReader.ReadInt32(8722);
                        enumerator = source.GetEnumerator();
                        state = EmbeddedDataReader.ReadInt32(8726);
                    }

                    while (enumerator.MoveNext())
                    {
                        currentObject = enumerator.Current;
                        // `is T` is false for null, so null elements are always skipped, even when
                        // T is a reference or nullable type.
                        if (currentObject is T)
                        {
                            current = (T)currentObject;
                            // Stores the state that lets the next MoveNext continue this same loop
                            // instead of reopening the source.
                            state = EmbeddedDataReader.ReadInt32(8730);
                            completed = true;
                            return EmbeddedDataReader.ReadInt32(8734) != 0;
                        }

                        currentObject = null;
                    }

                    // When the source is exhausted, the enumerator is released and dropped here
                    // rather than waiting for Dispose.
                    DisposeEnumerator();
                    enumerator = null;
                    completed = true;
                    return EmbeddedDataReader.ReadInt32(8742) != 0;
                }
                finally
                {
                    // Cleanup runs only on the exception path; normal returns set completed first.
                    if (!completed)
                    {
                        ((IDisposable)this).Dispose();
                    }
                }
            }

            private void DisposeEnumerator()
            {
                // The state changes before disposal, so a second Dispose no longer matches the
                // states that lead here.
                state = EmbeddedDataReader.ReadInt32(8746);
                // A non-generic IEnumerator need not implement IDisposable, hence the type test.
                if (enumerator is IDisposable d)
                {
                    d.Dispose();
                }
            }

            /// <summary>
            /// Returns the last accepted element, or default(T) before the first successful
            /// MoveNext.
            /// </summary>
            T System.Collections.Generic.IEnumerator<T>.Current
            {
                [DebuggerHidden]
                get => current;
            }

            [DebuggerHidden]
            void System.Collections.IEnumerator.Reset()
            {
                throw new NotSupportedException();
            }

            object System.Collections.IEnumerator.Current
            {
                [DebuggerHidden]
                get => current;
            }

            [DebuggerHidden]
            IEnumerator<T> System.Collections.Generic.IEnumerable<T>.GetEnumerator()
            {
                CastEachIterator<T> c;

                // The first request on the creating thread, made while the state still matches,
                // returns this object; any other request gets a new instance, so separate or
                // concurrent loops never share a cursor.
                if (state == EmbeddedDataReader.ReadInt32(8750) && initialThreadId == System.Threading.Thread.CurrentThread.ManagedThreadId)
                {
                    state = EmbeddedDataReader.ReadInt32(8754);
                    c = this;
                }
                else
                {
                    c = new CastEachIterator<T>(EmbeddedDataReader.ReadInt32(8758));
                }

                // Each enumerator reads Source at the time GetEnumerator is called, so later
                // changes to Source affect only later enumerations.
                c.source = Source;
                return c;
            }

            [DebuggerHidden]
            System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
            {
                return ((System.Collections.Generic.IEnumerable<T>)this).GetEnumerator();
            }
        }

        /// <summary>
        /// Casts every source element to T, yielding them in order with none skipped.
        /// </summary>
        private sealed class AsGenericIterator<T> : IEnumerable<T>, System.Collections.IEnumerable, IEnumerator<T>, IDisposable, System.Collections.IEnumerator
        {
            private int state;

            private T current;

            private int initialThreadId;

            private System.Collections.IEnumerable source;

            public System.Collections.IEnumerable Source;

            private System.Collections.IEnumerator enumerator;

            private object currentObject;

            [DebuggerHidden]
            public AsGenericIterator(int state)
            {
                this.state = state;
                initialThreadId = System.Threading.Thread.CurrentThread.ManagedThreadId;
            }

            [DebuggerHidden]
            void System.IDisposable.Dispose()
            {
                int currentState = state;
                if (currentState == EmbeddedDataReader.ReadInt32(8762) || currentState == EmbeddedDataReader.ReadInt32(8766))
                {
                    try
                    {
                    }
                    finally
                    {
                        DisposeEnumerator();
                    }
                }
            }

            bool System.Collections.IEnumerator.MoveNext()
            {
                bool completed = false;
                try
                {
                    int currentState = state;
                    if (currentState != 0)
                    {
                        if (currentState != EmbeddedDataReader.ReadInt32(8770))
                        {
                            completed = true;
                            return EmbeddedDataReader.ReadInt32(8774) != 0;
                        }

                        state = EmbeddedDataReader.ReadInt32(8794);
                        currentObject = null;
                    }
                    else
                    {
                        state = EmbeddedDataReader.ReadInt32(8778);
                        enumerator = source.GetEnumerator();
                        state = EmbeddedDataReader.ReadInt32(8782);
                    }

                    // Uses if rather than a loop: each call consumes exactly one source element.
                    if (enumerator.MoveNext())
                    {
                        currentObject = enumerator.Current;
                        // If an element is not a T, the cast throws InvalidCastException,
                        // completed stays false, and the finally block releases the source.
                        // Unboxing a null element to a non-nullable value type throws
                        // NullReferenceException; for a reference T, null passes through.
                        current = (T)currentObject;
                        state = EmbeddedDataReader.ReadInt32(8786);
                        completed = true;
                        return EmbeddedDataReader.ReadInt32(8790) != 0;
                    }

                    // The same release as in CastEachIterator happens once the source has no more
                    // elements.
                    DisposeEnumerator();
                    enumerator = null;
                    completed = true;
                    return EmbeddedDataReader.ReadInt32(8798) != 0;
                }
                finally
                {
                    if (!completed)
                    {
                        ((IDisposable)this).Dispose();
                    }
                }
            }

            private void DisposeEnumerator()
            {
                state = EmbeddedDataReader.ReadInt32(8802);
                if (enumerator is IDisposable d)
                {
                    d.Dispose();
                }
            }

            T System.Collections.Generic.IEnumerator<T>.Current
            {
                [DebuggerHidden]
                get => current;
            }

            [DebuggerHidden]
            void System.Collections.IEnumerator.Reset()
            {
                throw new NotSupportedException();
            }

            object System.Collections.IEnumerator.Current
            {
                [DebuggerHidden]
                get => current;
            }

            [DebuggerHidden]
            IEnumerator<T> System.Collections.Generic.IEnumerable<T>.GetEnumerator()
            {
                AsGenericIterator<T> c;

                // The reuse rule matches CastEachIterator: same thread and matching state give
                // this object, anything else a new instance.
                if (state == EmbeddedDataReader.ReadInt32(8806) && initialThreadId == System.Threading.Thread.CurrentThread.ManagedThreadId)
                {
                    state = EmbeddedDataReader.ReadInt32(8810);
                    c = this;
                }
                else
                {
                    c = new AsGenericIterator<T>(EmbeddedDataReader.ReadInt32(8814));
                }

                c.source = Source;
                return c;
            }

            [DebuggerHidden]
            System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
            {
                return ((IEnumerable<T>)this).GetEnumerator();
            }
        }

        private sealed class PredicateInvoker<T>
        {
            public Func<T, bool> predicate;

            public PredicateInvoker()
            {
            }

            /// <summary>
            /// Calls the stored delegate directly, so a null predicate field throws when Test runs.
            /// </summary>
            internal bool Test(T item)
            {
                return predicate(item);
            }
        }

        private sealed class PredicateMatcher<T>
        {
            public Func<T, bool> predicate;

            public PredicateMatcher()
            {
            }

            internal bool Matches(T item)
            {
                // The bool becomes 1 or 0 and is compared with an embedded integer, so whether a
                // true or false result counts as a match depends on that value.
                return (predicate(item) ? 1 : 0) == EmbeddedDataReader.ReadInt32(8818);
            }
        }

        private sealed class PredicatePair<T>
        {
            public Func<T, bool> first;

            public Func<T, bool> second;

            public PredicatePair()
            {
            }

            internal bool BothMatch(T item)
            {
                // The && short-circuits: second is never called for an item that first rejects.
                return first(item) && second(item);
            }
        }

        private sealed class PredicatePairCopy<T>
        {
            public Func<T, bool> first;

            public Func<T, bool> second;

            public PredicatePairCopy()
            {
            }

            internal bool EitherMatches(T item)
            {
                // The || short-circuits: second is called only when first returns false.
                return first(item) || second(item);
            }
        }

        /// <summary>
        /// Never yields anything and never assigns current, so Current is always default(T).
        /// </summary>
        private sealed class EmptyIterator<T> : IEnumerable<T>, System.Collections.IEnumerable, IEnumerator<T>, IDisposable, System.Collections.IEnumerator
        {
            private int state;

            private T current;

            private int initialThreadId;

            [DebuggerHidden]
            public EmptyIterator(int state)
            {
                this.state = state;
                initialThreadId = System.Threading.Thread.CurrentThread.ManagedThreadId;
            }

            [DebuggerHidden]
            void System.IDisposable.Dispose()
            {
            }

            bool System.Collections.IEnumerator.MoveNext()
            {
                int currentState = state;
                // Both branches return flags read from embedded data; the first call also moves
                // state off zero.
                if (currentState != 0)
                {
                    return EmbeddedDataReader.ReadInt32(8830) != 0;
                }

                state = EmbeddedDataReader.ReadInt32(8834);
                return EmbeddedDataReader.ReadInt32(8838) != 0;
            }

            T System.Collections.Generic.IEnumerator<T>.Current
            {
                [DebuggerHidden]
                get => current;
            }

            [DebuggerHidden]
            void System.Collections.IEnumerator.Reset()
            {
                throw new NotSupportedException();
            }

            object System.Collections.IEnumerator.Current
            {
                [DebuggerHidden]
                get => current;
            }

            [DebuggerHidden]
            IEnumerator<T> System.Collections.Generic.IEnumerable<T>.GetEnumerator()
            {
                // Reuse follows the same thread-and-state rule as the other iterators; otherwise a
                // fresh empty instance is returned.
                if (state == EmbeddedDataReader.ReadInt32(8842) && initialThreadId == System.Threading.Thread.CurrentThread.ManagedThreadId)
                {
                    state = EmbeddedDataReader.ReadInt32(8846);
                    return this;
                }

                return new EmptyIterator<T>(EmbeddedDataReader.ReadInt32(8850));
            }

            [DebuggerHidden]
            System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
            {
                return ((IEnumerable<T>)this).GetEnumerator();
            }
        }

        private sealed class ListCollector<T>
        {
            public IList<T> list;

            public ListCollector()
            {
            }

            /// <summary>
            /// IList.Remove drops only the first equal item, and its result is ignored, so a
            /// missing item is silently left alone.
            /// </summary>
            internal void RemoveItem(T item)
            {
                list.Remove(item);
            }
        }

        private sealed class ActionInvoker<T>
        {
            public Action<T> action;

            public ActionInvoker()
            {
            }

            internal void Apply(T item)
            {
                // The item is passed straight to the stored action, with no null check on the
                // delegate.
                action(item);
            }
        }

        private sealed partial class ActionIterator<T> : IEnumerable<T>, System.Collections.IEnumerable, IEnumerator<T>, IDisposable, System.Collections.IEnumerator
        {
            /// <summary>
            /// Pairs the public Source and ItemAction fields with private copies, and uses the same
            /// state and thread fields as the other iterators.
            /// </summary>
            private int state;

            /// <summary>
            /// current and current2 are both of type T and are kept as separate fields.
            /// </summary>
            private T current2;

            private int initialThreadId;

            private IEnumerable<T> source;

            public IEnumerable<T> Source;

            private Action<T> action;

            public Action<T> ItemAction;

            private IEnumerator<T> enumerator;

            private T current;

            [DebuggerHidden]
            public ActionIterator(int state)
            {
                this.state = state;
                initialThreadId = System.Threading.Thread.CurrentThread.ManagedThreadId;
            }

            [DebuggerHidden]
            void System.IDisposable.Dispose()
            {
                int currentState = state;
                // As in the other iterators, the enumerator is released only in two embedded
                // states; otherwise Dispose does nothing.
                if (currentState == EmbeddedDataReader.ReadInt32(8854) || currentState == EmbeddedDataReader.ReadInt32(8858))
                {
                    try
                    {
                    }
                    finally
                    {
                        DisposeEnumerator();
                    }
                }
            }
        }
    }
}
