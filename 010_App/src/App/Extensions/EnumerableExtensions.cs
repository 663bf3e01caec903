/*
 * Runs delegates on a value, tests sequences for matching elements, and turns non-generic
 * sequences into typed ones. The plain helpers act directly on a predicate's result. InvokeWhen,
 * InvokeWhenElse, AnyMatchFlag, AnyMatchFlagAlt, ContainsMatch and SatisfiesFlag instead compare
 * that result with, or take their return value from, integers read through
 * EmbeddedDataReader.ReadInt32 at fixed offsets, so their behaviour depends on that stored data.
 * Sequence scans stop at the first element that decides the result and dispose their enumerator.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace App.Extensions
{
    internal static partial class EnumerableExtensions
    {
        /// <summary>
        /// Runs the action; any exception it throws is caught and thrown again, so it still reaches
        /// the caller.
        /// </summary>
        public static void InvokeOrRethrow(Action action)
        {
            try
            {
                action();
            }
            catch (Exception exception)
            {
                throw exception;
            }
        }

        public static void Do<T>(this T value, Action<T> action)
        {
            action(value);
        }

        /// <summary>
        /// Runs the actions in array order on the same value; an empty params array does nothing,
        /// and an exception skips the remaining actions.
        /// </summary>
        public static void DoAll<T>(this T value, params Action<T>[] action)
        {
            for (int i = 0; i < action.Length; i += 1)
            {
                action[i](value);
            }
        }

        public static void InvokeIf<T>(this T value, Func<T, bool> test, Action<T> trueAction)
        {
            if (test(value))
            {
                trueAction(value);
            }
        }

        public static void InvokeIfElse<T>(this T value, Func<T, bool> test, Action<T> trueAction, Action<T> falseAction)
        {
            if (test(value))
                trueAction(value);
            else
                falseAction(value);
        }

        /// <summary>
        /// The predicate result becomes 1 or 0 and is compared with the integer at offset 4970, so
        /// trueAction runs only when they are equal; a stored value other than 1 or 0 means it
        /// never runs.
        /// </summary>
        public static void InvokeWhen<T>(this T value, Func<T, bool> test, Action<T> trueAction)
        {
            if ((test(value) ? 1 : 0) == EmbeddedDataReader.ReadInt32(4970))
            {
                trueAction(value);
            }
        }

        /// <summary>
        /// Same comparison against offset 4974; whenever it fails, falseAction runs instead.
        /// </summary>
        public static void InvokeWhenElse<T>(this T value, Func<T, bool> test, Action<T> trueAction, Action<T> falseAction)
        {
            if ((test(value) ? 1 : 0) == EmbeddedDataReader.ReadInt32(4974))
                trueAction(value);
            else
                falseAction(value);
        }

        /// <summary>
        /// Swallows any exception from the function and yields default(T), for example null for a
        /// reference type or 0 for int.
        /// </summary>
        public static T GetOrDefault<T>(Func<T> function)
        {
            try
            {
                return function();
            }
            catch
            {
                return default(T);
            }
        }

        /// <summary>
        /// Reads at most one element, so it stays cheap on long or lazy sequences.
        /// </summary>
        public static bool HasElements<T>(this IEnumerable<T> source)
        {
            using (IEnumerator<T> enumerator = source.GetEnumerator())
            {
                return enumerator.MoveNext();
            }
        }

        public static bool AnyMatch<T>(this IEnumerable<T> source, Func<T, bool> test)
        {
            using (IEnumerator<T> enumerator = source.GetEnumerator())
            {
                while (enumerator.MoveNext())
                {
                    T current = enumerator.Current;
                    if (test(current)) return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Each element's 1 or 0 is compared with offset 4986; the first equal one returns the
        /// value at 4990 and exhausting the sequence returns the value at 4994, any nonzero stored
        /// value reading as true.
        /// </summary>
        public static bool AnyMatchFlag<T>(this IEnumerable<T> source, Func<T, bool> test)
        {
            using (IEnumerator<T> enumerator = source.GetEnumerator())
            {
                while (enumerator.MoveNext())
                {
                    T current = enumerator.Current;
                    if ((test(current) ? 1 : 0) == EmbeddedDataReader.ReadInt32(4986))
                        return EmbeddedDataReader.ReadInt32(4990) != 0;
                }
            }

            return EmbeddedDataReader.ReadInt32(4994) != 0;
        }

        /// <summary>
        /// Same scan as AnyMatchFlag, using offsets 4998, 5002 and 5006.
        /// </summary>
        public static bool AnyMatchFlagAlt<T>(this IEnumerable<T> source, Func<T, bool> test)
        {
            using (IEnumerator<T> enumerator = source.GetEnumerator())
            {
                while (enumerator.MoveNext())
                {
                    T current = enumerator.Current;
                    if ((test(current) ? 1 : 0) == EmbeddedDataReader.ReadInt32(4998))
                        return EmbeddedDataReader.ReadInt32(5002) != 0;
                }
            }

            return EmbeddedDataReader.ReadInt32(5006) != 0;
        }

        /// <summary>
        /// Tests the predicate directly; only the returned values come from offsets 5010 and 5014.
        /// </summary>
        public static bool ContainsMatch<T>(this IEnumerable<T> source, Func<T, bool> test)
        {
            using (IEnumerator<T> enumerator = source.GetEnumerator())
            {
                while (enumerator.MoveNext())
                {
                    T current = enumerator.Current;
                    if (test(current))
                        return EmbeddedDataReader.ReadInt32(5010) != 0;
                }
            }

            return EmbeddedDataReader.ReadInt32(5014) != 0;
        }

        /// <summary>
        /// Items are cast only as they are enumerated, so a wrong-typed item throws
        /// InvalidCastException then, not here; a null source likewise fails on enumeration.
        /// </summary>
        public static IEnumerable<T> CastEach<T>(this IEnumerable source)
        {
            return CastEachCore<T>(source);
        }

        private static IEnumerable<T> CastEachCore<T>(IEnumerable source)
        {
            foreach (object item in source)
            {
                yield return (T)item;
            }
        }

        /// <summary>
        /// Returns the source itself when it already implements IEnumerable&lt;T&gt;, avoiding a
        /// wrapping iterator; otherwise casts lazily like CastEach.
        /// </summary>
        public static IEnumerable<T> AsGenericEnumerable<T>(this IEnumerable source)
        {
            IEnumerable<T> inspection = source as IEnumerable<T>;

            if (inspection != null)
                return inspection;

            return AsGenericEnumerableCore<T>(source);
        }

        private static IEnumerable<T> AsGenericEnumerableCore<T>(IEnumerable source)
        {
            foreach (object item in source)
            {
                yield return (T)item;
            }
        }

        public static bool Satisfies<T>(this T source, Func<T, bool> test)
        {
            if (test(source))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Stops at the first predicate that returns true; an empty array yields false.
        /// </summary>
        public static bool SatisfiesAny<T>(this T source, params Func<T, bool>[] test)
        {
            for (int i = 0; i < test.Length; i += 1)
            {
                if (test[i](source))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Compares the predicate's 1 or 0 with offset 5050, returning the value at 5054 on a match
        /// and the one at 5058 otherwise.
        /// </summary>
        public static bool SatisfiesFlag<T>(this T source, Func<T, bool> test)
        {
            if ((test(source) ? 1 : 0) == EmbeddedDataReader.ReadInt32(5050))
            {
                return EmbeddedDataReader.ReadInt32(5054) != 0;
            }

            return EmbeddedDataReader.ReadInt32(5058) != 0;
        }
    }
}
