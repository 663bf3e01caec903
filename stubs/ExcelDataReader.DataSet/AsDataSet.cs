// Stand-in for the ExcelDataReader.DataSet package (not served here): reads every sheet of an
// IExcelDataReader into a DataSet, one DataTable per sheet named after it, optionally taking the
// first row as the column names. Only the members 004_TalteRex's Excel.cs uses.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace ExcelDataReader
{
    public class ExcelDataTableConfiguration
    {
        /// <summary> The first row holds the column names. </summary>
        public bool UseHeaderRow { get; set; }
    }

    public class ExcelDataSetConfiguration
    {
        /// <summary> Chooses the settings of each sheet. </summary>
        public Func<IExcelDataReader, ExcelDataTableConfiguration> ConfigureDataTable { get; set; }
    }

    public static class ExcelDataReaderExtensions
    {
        public static DataSet AsDataSet(this IExcelDataReader reader, ExcelDataSetConfiguration configuration = null)
        {
            var ds = new DataSet();
            reader.Reset();
            do
            {
                var conf = configuration?.ConfigureDataTable?.Invoke(reader) ?? new ExcelDataTableConfiguration();
                var table = new DataTable(reader.Name);
                var rows = new List<object[]>();
                bool header = conf.UseHeaderRow;
                while (reader.Read())
                {
                    var values = new object[reader.FieldCount];
                    for (int i = 0; i < values.Length; i++) values[i] = reader.GetValue(i);
                    if (header)
                    {
                        for (int i = 0; i < values.Length; i++)
                        {
                            string name = Convert.ToString(values[i]);
                            if (string.IsNullOrEmpty(name)) name = "Column" + i;
                            while (table.Columns.Contains(name)) name += "_" + i;
                            table.Columns.Add(name, typeof(object));
                        }
                        header = false;
                        continue;
                    }
                    rows.Add(values);
                }
                int width = rows.Select(r => r.Length).DefaultIfEmpty(0).Max();
                for (int i = table.Columns.Count; i < width; i++) table.Columns.Add("Column" + i, typeof(object));
                foreach (var r in rows) table.Rows.Add(r.Select(v => v ?? DBNull.Value).ToArray());
                // A column whose values all share one type takes that type, as the package does.
                foreach (DataColumn c in table.Columns.Cast<DataColumn>().ToList())
                {
                    var types = table.Rows.Cast<DataRow>().Where(r => r[c] != DBNull.Value).Select(r => r[c].GetType()).Distinct().ToList();
                    if (types.Count != 1) continue;
                    var typed = new DataColumn(c.ColumnName + "\u0001", types[0]);
                    table.Columns.Add(typed);
                    foreach (DataRow r in table.Rows) r[typed] = r[c];
                    int ord = c.Ordinal;
                    table.Columns.Remove(c);
                    typed.ColumnName = c.ColumnName;
                    typed.SetOrdinal(ord);
                }
                ds.Tables.Add(table);
            } while (reader.NextResult());
            return ds;
        }
    }
}
