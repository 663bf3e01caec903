/*
 * Provides LINQ-style extension helpers that test a value or each element of a sequence against
 * one or more predicates, build composed predicate delegates, check membership and count elements.
 * The search methods share one pattern: the outer loop walks the sequence, the inner loop walks
 * the predicate array, and the first hit ends the whole search. Loop starts and steps, the values
 * compared against a predicate's 0/1 result, and the booleans returned all come from
 * EmbeddedDataReader rather than literals. The counting methods take a shortcut for collections
 * and otherwise enumerate with checked arithmetic.
 */
using System;

namespace App.Extensions
{
	internal static partial class EnumerableExtensions
	{
		/// <summary>
		/// Applies the predicates to the single value in array order and stops at the first one
		/// whose 0/1 result equals the embedded comparison value, so later predicates are never
		/// invoked. An empty array skips the loop and goes straight to the final return.
		/// </summary>
		public static bool MatchesAnyPredicate<TSource>(this TSource source, params Func<TSource, bool>[] predicates)
		{
			// Null checks for source and predicates go through ArgumentGuard, and ExceptionFactory
			// builds the error from an embedded parameter-name string.
			if (ArgumentGuard.IsNull(source))
			{
				Exception error = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
			}
			if (ArgumentGuard.IsNull(predicates))
				ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564));
			// The index start and step are read from embedded data, so which predicates are
			// visited depends on those values, not only on the array length.
			for (int index = EmbeddedDataReader.ReadInt32(5062); index < predicates.Length; index += EmbeddedDataReader.ReadInt32(5074))
			{
				if ((predicates[index](source) ? 1 : 0) == EmbeddedDataReader.ReadInt32(5066))
				{
					return EmbeddedDataReader.ReadInt32(5070) != 0;
				}
			}
			return EmbeddedDataReader.ReadInt32(5078) != 0;
		}

		/// <summary>
		/// Every predicate is tried against each element before the enumerator advances, so a
		/// predicate can run many times. For two elements and three predicates with no hit, six
		/// calls are made before the final return.
		/// </summary>
		public static bool AnyMatchesAnyPredicate<TSource>(this System.Collections.Generic.IEnumerable<TSource> source, params Func<TSource, bool>[] predicates)
		{
			if (ArgumentGuard.IsNull(source))
			{
				Exception sourceError = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
			}
			if (ArgumentGuard.IsNull(predicates))
			{
				Exception predicatesError = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564));
			}
			// The using block disposes the enumerator even when the search returns early from
			// inside the nested loop.
			using (System.Collections.Generic.IEnumerator<TSource> enumerator = source.GetEnumerator())
			{
				while (enumerator.MoveNext())
				{
					TSource item = enumerator.Current;
					// The array is read into a local first, so the inner loop always indexes that
					// same array reference.
					Func<TSource, bool>[] checks = predicates;
					for (int index = EmbeddedDataReader.ReadInt32(5082); index < checks.Length; index += EmbeddedDataReader.ReadInt32(5090))
					{
						Func<TSource, bool> predicate = checks[index];
						if (predicate(item))
						{
							return EmbeddedDataReader.ReadInt32(5086) != 0;
						}
					}
				}
			}
			return EmbeddedDataReader.ReadInt32(5094) != 0;
		}

		/// <summary>
		/// Differs from AnyMatchesAnyPredicate only in its test: the predicate's result is turned
		/// into 0 or 1 and compared with an embedded value instead of being used directly as the
		/// condition.
		/// </summary>
		public static bool AnyMatchesAnyPredicateStrict<TSource>(this System.Collections.Generic.IEnumerable<TSource> source, params Func<TSource, bool>[] predicates)
		{
			if (ArgumentGuard.IsNull(source)) ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
			if (ArgumentGuard.IsNull(predicates))
			{
				Exception error = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564));
			}
			using (System.Collections.Generic.IEnumerator<TSource> enumerator = source.GetEnumerator())
			{
				while (enumerator.MoveNext())
				{
					TSource item = enumerator.Current;
					Func<TSource, bool>[] checks = predicates;
					for (int index = EmbeddedDataReader.ReadInt32(5098); index < checks.Length; index += EmbeddedDataReader.ReadInt32(5110))
					{
						Func<TSource, bool> predicate = checks[index];
						// Only a predicate whose 0/1 result equals this embedded value ends the
						// search, so a predicate is not treated as a hit merely by returning true.
						if ((predicate(item) ? 1 : 0) == EmbeddedDataReader.ReadInt32(5102))
						{
							return EmbeddedDataReader.ReadInt32(5106) != 0;
						}
					}
				}
			}
			return EmbeddedDataReader.ReadInt32(5114) != 0;
		}

		/// <summary>
		/// Uses the same 0/1 comparison as the strict variant, but indexes the predicates parameter
		/// directly instead of through a local copy.
		/// </summary>
		public static bool AnyElementMatchesAnyPredicate<TSource>(this System.Collections.Generic.IEnumerable<TSource> source, params Func<TSource, bool>[] predicates)
		{
			if (ArgumentGuard.IsNull(source)) ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
			if (ArgumentGuard.IsNull(predicates))
			{
				Exception error = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564));
			}
			using (System.Collections.Generic.IEnumerator<TSource> enumerator = source.GetEnumerator())
			{
				while (enumerator.MoveNext())
				{
					TSource item = enumerator.Current;
					for (int index = EmbeddedDataReader.ReadInt32(5118); index < predicates.Length; index += EmbeddedDataReader.ReadInt32(5130))
					{
						if ((predicates[index](item) ? 1 : 0) == EmbeddedDataReader.ReadInt32(5122))
						{
							return EmbeddedDataReader.ReadInt32(5126) != 0;
						}
					}
				}
			}
			return EmbeddedDataReader.ReadInt32(5134) != 0;
		}

		/// <summary>
		/// Uses the predicate result directly as the condition, like AnyMatchesAnyPredicate, but
		/// without the local array copy.
		/// </summary>
		public static bool AnyElementSatisfiesAnyPredicate<TSource>(this System.Collections.Generic.IEnumerable<TSource> source, params Func<TSource, bool>[] predicates)
		{
			if (ArgumentGuard.IsNull(source))
			{
				Exception error = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
			}
			if (ArgumentGuard.IsNull(predicates)) ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564));
			using (System.Collections.Generic.IEnumerator<TSource> enumerator = source.GetEnumerator())
			{
				while (enumerator.MoveNext())
				{
					TSource item = enumerator.Current;
					for (int index = EmbeddedDataReader.ReadInt32(5138); index < predicates.Length; index += EmbeddedDataReader.ReadInt32(5146))
					{
						if (predicates[index](item))
						{
							return EmbeddedDataReader.ReadInt32(5142) != 0;
						}
					}
				}
			}
			return EmbeddedDataReader.ReadInt32(5150) != 0;
		}

		/// <summary>
		/// Stores the predicate in a new PredicateInvoker and returns a delegate bound to its Test
		/// method. Each call therefore gets its own holder object, and the original delegate is
		/// kept by reference, not copied.
		/// </summary>
		public static Func<TSource, bool> Negate<TSource>(this Func<TSource, bool> predicate)
		{
			EnumerableExtensions.PredicateInvoker<TSource> invoker = new EnumerableExtensions.PredicateInvoker<TSource>();
			invoker.predicate = predicate;
			return new Func<TSource, bool>(invoker.Test);
		}

		/// <summary>
		/// Same capture pattern as Negate, but the returned delegate is bound to
		/// PredicateMatcher.Matches.
		/// </summary>
		public static Func<TSource, bool> Wrap<TSource>(this Func<TSource, bool> predicate)
		{
			EnumerableExtensions.PredicateMatcher<TSource> matcher = new EnumerableExtensions.PredicateMatcher<TSource>();
			matcher.predicate = predicate;
			return new Func<TSource, bool>(matcher.Matches);
		}

		/// <summary>
		/// Both delegates are stored in one PredicatePair instance, and the result is bound to its
		/// BothMatch method, so the two are evaluated by that method on each call.
		/// </summary>
		public static Func<TSource, bool> And<TSource>(this Func<TSource, bool> first, Func<TSource, bool> second)
		{
			EnumerableExtensions.PredicatePair<TSource> pair = new EnumerableExtensions.PredicatePair<TSource>();
			pair.first = first;
			pair.second = second;
			return new Func<TSource, bool>(pair.BothMatch);
		}

		/// <summary>
		/// Uses a separate PredicatePairCopy holder with the same two fields, and the returned
		/// delegate calls its EitherMatches method.
		/// </summary>
		public static Func<TSource, bool> Or<TSource>(this Func<TSource, bool> first, Func<TSource, bool> second)
		{
			EnumerableExtensions.PredicatePairCopy<TSource> pair = new EnumerableExtensions.PredicatePairCopy<TSource>();
			pair.first = first;
			pair.second = second;
			return new Func<TSource, bool>(pair.EitherMatches);
		}

		/// <summary>
		/// For an ICollection&lt;T&gt;, the collection's own Contains decides equality; for
		/// example, a HashSet uses its configured comparer. Any other sequence is scanned by
		/// Contains2 with a null comparer, which becomes the default comparer.
		/// </summary>
		public static bool Contains3<TSource>(this System.Collections.Generic.IEnumerable<TSource> source, TSource value) => (object)source is System.Collections.Generic.ICollection<TSource> ? ((System.Collections.Generic.ICollection<TSource>)(object)source).Contains(value) : EnumerableExtensions.Contains2(source, value, (System.Collections.Generic.IEqualityComparer<TSource>)null);

		/// <summary>
		/// Scans linearly and stops at the first element the comparer calls equal to value. The
		/// cost is proportional to the position of the match, or to the full length when there is
		/// none.
		/// </summary>
		public static bool Contains2<TSource>(this System.Collections.Generic.IEnumerable<TSource> source, TSource value, System.Collections.Generic.IEqualityComparer<TSource> comparer)
		{
			// A null comparer is replaced before the source is checked, so a caller may always
			// pass null to mean EqualityComparer<TSource>.Default.
			if (comparer == null)
			{
				comparer = System.Collections.Generic.EqualityComparer<TSource>.Default;
			}
			if (ArgumentGuard.IsNull(source)) ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
			using (System.Collections.Generic.IEnumerator<TSource> enumerator = source.GetEnumerator())
			{
				while (enumerator.MoveNext())
				{
					TSource item = enumerator.Current;
					if (comparer.Equals(item, value))
					{
						return EmbeddedDataReader.ReadInt32(5154) != 0;
					}
				}
			}
			return EmbeddedDataReader.ReadInt32(5158) != 0;
		}

		/// <summary>
		/// Checks the generic ICollection&lt;T&gt; first, then the non-generic ICollection, and
		/// enumerates only when neither applies. For example, a List&lt;int&gt; of 3 items returns
		/// 3 at once through its Count property, without creating an enumerator.
		/// </summary>
		public static int Count<TSource>(this System.Collections.Generic.IEnumerable<TSource> source)
		{
			if (ArgumentGuard.IsNull(source))
			{
				Exception error = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
			}
			int count = EmbeddedDataReader.ReadInt32(5162);
			// The cast to object allows the interface test on an unconstrained generic type.
			if ((object)source is System.Collections.Generic.ICollection<TSource>)
			{
				return ((System.Collections.Generic.ICollection<TSource>)(object)source).Count;
			}
			else if ((object)source is System.Collections.ICollection)
			{
				return ((System.Collections.ICollection)(object)source).Count;
			}
			else
			{
				// This fallback is the only path that walks the sequence, so lazy sequences are
				// fully evaluated here.
				using (System.Collections.Generic.IEnumerator<TSource> enumerator = source.GetEnumerator())
				{
					while (enumerator.MoveNext())
					{
						// Checked addition raises OverflowException instead of wrapping to a
						// negative total once the count passes int.MaxValue.
						count = checked(count + EmbeddedDataReader.ReadInt32(5166));
					}
				}
				return count;
			}
		}

		/// <summary>
		/// Same dispatch as Count, but with a long accumulator. Collection counts are int values
		/// widened to long, so only the enumeration path can exceed int range.
		/// </summary>
		public static long LongCount<TSource>(this System.Collections.Generic.IEnumerable<TSource> source)
		{
			if (ArgumentGuard.IsNull(source))
			{
				Exception error = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
			}
			long count = EmbeddedDataReader.ReadInt32(5170);
			if ((object)source is System.Collections.Generic.ICollection<TSource>)
			{
				// The int Count converts implicitly to the long return type.
				return ((System.Collections.Generic.ICollection<TSource>)(object)source).Count;
			}
			else if ((object)source is System.Collections.ICollection)
			{
				return ((System.Collections.ICollection)(object)source).Count;
			}
			else
			{
				// The long accumulator lets sequences longer than int.MaxValue be counted, and
				// checked addition still guards long overflow.
				using (System.Collections.Generic.IEnumerator<TSource> enumerator = source.GetEnumerator())
				{
					while (enumerator.MoveNext())
					{
						count = checked(count + EmbeddedDataReader.ReadInt32(5174));
					}
				}
				return count;
			}
		}

		/// <summary>
		/// Has no collection shortcut, because every element must be tested. The predicate runs
		/// exactly once per element, in enumeration order.
		/// </summary>
		public static int CountWhere<TSource>(this System.Collections.Generic.IEnumerable<TSource> source, Func<TSource, bool> predicate)
		{
			if (ArgumentGuard.IsNull(source))
			{
				Exception sourceError = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
			}
			if (ArgumentGuard.IsNull(predicate))
			{
				Exception predicateError = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564));
			}
			int count = EmbeddedDataReader.ReadInt32(5178);
			using (System.Collections.Generic.IEnumerator<TSource> enumerator = source.GetEnumerator())
			{
				while (enumerator.MoveNext())
				{
					TSource item = enumerator.Current;
					// The increment added on each hit is read from embedded data rather than fixed
					// at one.
					if (predicate(item))
					{
						count = checked(count + EmbeddedDataReader.ReadInt32(5182));
					}
				}
			}
			return count;
		}

		/// <summary>
		/// Same as CountWhere but returns a long, so a larger number of hits can be counted before
		/// checked addition overflows.
		/// </summary>
		public static long LongCountWhere<TSource>(this System.Collections.Generic.IEnumerable<TSource> source, Func<TSource, bool> predicate)
		{
			if (ArgumentGuard.IsNull(source))
			{
				Exception error = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
			}
			if (ArgumentGuard.IsNull(predicate)) ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564));
			long count = EmbeddedDataReader.ReadInt32(5186);
			using (System.Collections.Generic.IEnumerator<TSource> enumerator = source.GetEnumerator())
			{
				while (enumerator.MoveNext())
				{
					TSource item = enumerator.Current;
					if (predicate(item))
					{
						count = checked(count + EmbeddedDataReader.ReadInt32(5190));
					}
				}
			}
			return count;
		}

		/// <summary>
		/// Counts an element only when the predicate's 0/1 result equals an embedded value, not
		/// whenever it returns true.
		/// </summary>
		public static int CountMatching<TSource>(this System.Collections.Generic.IEnumerable<TSource> source, Func<TSource, bool> predicate)
		{
			if (ArgumentGuard.IsNull(source))
			{
				Exception sourceError = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
			}
			if (ArgumentGuard.IsNull(predicate))
			{
				Exception predicateError = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564));
			}
			int count = EmbeddedDataReader.ReadInt32(5194);
			using (System.Collections.Generic.IEnumerator<TSource> enumerator = source.GetEnumerator())
			{
				while (enumerator.MoveNext())
				{
					TSource item = enumerator.Current;
					// Both the value compared against and the amount added on a hit come from
					// embedded data.
					if ((predicate(item) ? 1 : 0) == EmbeddedDataReader.ReadInt32(5198))
					{
						count = checked(count + EmbeddedDataReader.ReadInt32(5202));
					}
				}
			}
			return count;
		}

		/// <summary>
		/// Long-valued version of CountMatching, with the same 0/1 comparison and checked addition.
		/// </summary>
		public static long LongCountMatching<TSource>(this System.Collections.Generic.IEnumerable<TSource> source, Func<TSource, bool> predicate)
		{
			if (ArgumentGuard.IsNull(source)) ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
			if (ArgumentGuard.IsNull(predicate)) ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18564));
			long count = EmbeddedDataReader.ReadInt32(5206);
			using (System.Collections.Generic.IEnumerator<TSource> enumerator = source.GetEnumerator())
			{
				while (enumerator.MoveNext())
				{
					TSource item = enumerator.Current;
					if ((predicate(item) ? 1 : 0) == EmbeddedDataReader.ReadInt32(5210))
					{
						count = checked(count + EmbeddedDataReader.ReadInt32(5214));
					}
				}
			}
			return count;
		}

		/// <summary>
		/// Returns the same reference unchanged. Its only effect is the static type, which makes
		/// IEnumerable&lt;T&gt; extension methods bind instead of members the concrete type may
		/// define.
		/// </summary>
		public static System.Collections.Generic.IEnumerable<TSource> AsEnumerable<TSource>(this System.Collections.Generic.IEnumerable<TSource> source) => source;

		/// <summary>
		/// Each call creates a new EmptyIterator, passing it an embedded integer from
		/// EmbeddedDataReader.
		/// </summary>
		public static System.Collections.Generic.IEnumerable<TSource> Empty<TSource>() => new EnumerableExtensions.EmptyIterator<TSource>(EmbeddedDataReader.ReadInt32(5218));
	}

}
