using System.Collections.Generic;

namespace App.Extensions
{
    /// <summary>
    /// Group key of a pivot row: equal when the wrapped values are equal (null included), and
    /// written into the row as the value's text.
    /// </summary>
    internal sealed class KeyWrapper<T>
    {
        public KeyWrapper(T value)
        {
            Value = value;
        }

        public T Value { get; }

        public override bool Equals(object obj)
        {
            return obj is KeyWrapper<T> other && EqualityComparer<T>.Default.Equals(Value, other.Value);
        }

        public override int GetHashCode()
        {
            return Value == null ? 0 : EqualityComparer<T>.Default.GetHashCode(Value);
        }

        public override string ToString()
        {
            return Value == null ? "" : Value.ToString();
        }
    }

    /// <summary>One pivot row: its key and the aggregated value of each column.</summary>
    internal sealed class KeyedValues<TKey, TValues>
    {
        public KeyedValues(TKey key, TValues values)
        {
            Key = key;
            Values = values;
        }

        public TKey Key { get; }

        public TValues Values { get; }
    }
}
