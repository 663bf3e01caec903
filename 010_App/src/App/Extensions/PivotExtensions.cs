/*
 * Builds a pivot DataTable from a sequence: a first column named after the member that
 * valueExpression reads, then one column per distinct columnSelector value, and one row per
 * distinct row key whose cells hold rowAggregator results. The row values are grouped and then
 * joined against the same distinct column sequence, so each cell lines up with its header.
 */
namespace App.Extensions
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Linq.Expressions;
    using System.Data;

    static class PivotExtensions
    {
        public static DataTable ToPivotTable<T, TColumn, TRow, TData>(this IEnumerable<T> source, Func<T, TColumn> columnSelector, Expression<Func<T, TRow>> valueExpression, Func<IEnumerable<T>, TData> rowAggregator)
        {
            if (ArgumentGuard.IsNull(source))
            {
                Exception sourceError = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18598));
            }

            if (columnSelector == null)
                ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21263));

            if (valueExpression == null)
            {
                Exception expressionError = ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21288));
            }

            var table = new DataTable();
            // The body must be a plain member access such as x => x.Name, or the cast throws.
            var rowColumnName = ((MemberExpression)valueExpression.Body).Member.Name;
            table.Columns.Add(new DataColumn(rowColumnName));
            // The distinct sequence is lazy and is enumerated again for every row, so source must
            // yield the same items each time.
            IEnumerable<TColumn> distinctColumns = source.Select(columnSelector).Distinct();

            foreach (TColumn column in distinctColumns)
            {
                table.Columns.Add(new DataColumn(column.ToString()));
            }

            Func<T, TRow> rowSelector = valueExpression.Compile();
            // GroupJoin emits one result for every distinct column, even if a group has no match,
            // so rowAggregator may get an empty sequence. For example, items (A,x),(B,x),(A,y)
            // give row y the cells agg([A]), agg([]).
            var rows = source
                                        .GroupBy(item => new KeyWrapper<TRow>(rowSelector(item)))
                                        .Select(group => new KeyedValues<KeyWrapper<TRow>, IEnumerable<TData>>
                                        (
                                            group.Key,
                                            distinctColumns.GroupJoin
                                            (
                                                group,
                                                column => column,
                                                item => columnSelector(item),
                                                (column, items) => rowAggregator(items)
                                            )
                                        ));

            foreach (KeyedValues<KeyWrapper<TRow>, IEnumerable<TData>> row in rows)
            {
                DataRow dataRow = table.NewRow();
                var items = row.Values.Cast<object>().ToList();
                // The key is added so the array length matches the table's column count.
                items.Insert(EmbeddedDataReader.ReadInt32(6658), row.Key);
                dataRow.ItemArray = items.ToArray();
                table.Rows.Add(dataRow);
            }
            return table;
        }
    }
}
