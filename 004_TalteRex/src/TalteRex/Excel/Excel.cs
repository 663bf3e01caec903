/*
 * Moves tabular data between DataTables and .xlsx workbook files. Writing goes through the two
 * PutLibros overloads, which only build a path and hand it to _Libros. _Libros loads an existing
 * file if there is one, replaces the sheet named after the table, formats columns by type using
 * _NombreColumna for the letters, and saves. Reading goes through ExcelDataReader (GetHojas,
 * GetTablas, and Listas, which turns GetTablas output into typed objects by a JSON round trip) or
 * through an OLE DB query in GetTablas2. Read failures are shown in a message box or logged, and
 * the caller gets an empty list or a table named NoTablas.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Windows.Forms;
using ExcelDataReader;
using System.IO;
using System.Linq;
using ClosedXML.Excel;
using TalteRex.TXT;
using Newtonsoft.Json;

namespace TalteRex.Excel
{
    /// <summary>
    /// Every member is static and the class holds no fields, so calls share no state and can come
    /// in any order.
    /// </summary>
    public static class Excel
    {
        /// <summary>
        /// Escribe los datos del datatable a un libro de excel
        /// </summary>
        /// <param name="sArchivo"> El nombre que llevará el archivo guardado</param>
        /// <param name="sDireccion">La ruta donde debe guardar el archivo</param>
        public static Tuple<bool, string> PutLibros(DataTable TB, string sArchivo, string sDireccion)
        {
            // Joins with a backslash and always appends .xlsx, so sArchivo is given without
            // extension; e.g. sDireccion Datos and sArchivo Ventas give Datos\Ventas.xlsx.
            string ExcelName = sDireccion + "\\" + sArchivo + ".xlsx";
            return _Libros(TB, ExcelName);
        }

        public static Tuple<bool, string> PutLibros(DataTable TB, string sArchivo)
        {
            // Same naming rule as above, with the current user's desktop folder as the directory.
            string ExcelName = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) + "\\" + sArchivo + ".xlsx";
            return _Libros(TB, ExcelName);
        }

        /// <summary>
        /// Returns a tuple whose first item is an error flag: (false, "") after a successful save,
        /// (true, message) when building or saving fails. Building and saving have separate
        /// catches, so a failure while building never writes the file.
        /// </summary>
        private static Tuple<bool, string> _Libros(DataTable sTBVenta, string sExcelName)
        {
            // Starts from an empty workbook, which is replaced below when the target file already
            // exists.
            var wb = new XLWorkbook();
            try
            {
                // Loading the existing file keeps its other sheets; only a sheet with the same
                // name as the table is deleted, so that sheet is replaced rather than added beside
                // an equally named one.
                if(File.Exists(sExcelName))
                {
                    wb = new XLWorkbook(sExcelName);
                    if (wb.Worksheets.Where(sh => sh.Name == sTBVenta.TableName).Count() > 0)
                    {
                        wb.Worksheets.Delete(sTBVenta.TableName);
                    }
                }

                // Adds a sheet named after the table, holding its columns and rows as a worksheet
                // table; the filter buttons of the first table on that sheet are then hidden.
                var ws = wb.Worksheets.Add(sTBVenta);
                ws.Tables.FirstOrDefault().ShowAutoFilter = false;
                // DataTable columns are indexed from zero while worksheet letters start at column
                // 1, hence the +1 when asking for the letter.
                int iGloColumns = 0;
                while(iGloColumns < sTBVenta.Columns.Count)
                {
                    string col = _NombreColumna((iGloColumns + 1));

                    // Picks a format by CLR type name: Decimal, Double, Int32 and Int64 get a
                    // thousands separator with two decimals, and DateTime gets day/month/year. All
                    // of these are right-aligned and widened to fit their content; columns of
                    // other types keep the default style.
                    switch (sTBVenta.Columns[iGloColumns].DataType.Name)
                    {
                        case "Decimal":
                        case "Double":
                            ws.Columns(col).Style.NumberFormat.Format = "#,##0.00";
                            ws.Column(col).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right;
                            var col3 = ws.Columns(col).AdjustToContents();
                            break;
                        case "Int64":
                        case "Int32":
                            ws.Columns(col).Style.NumberFormat.Format = "#,##0.00";
                            ws.Column(col).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right;
                            var col1 = ws.Columns(col).AdjustToContents();
                            break;
                        case "DateTime":
                            ws.Columns(col).Style.NumberFormat.Format = "dd/MM/yyyy";
                            ws.Column(col).Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right;
                            var col2 = ws.Columns(col).AdjustToContents();
                            break;

                    }
                    iGloColumns += 1;
                }
            }
            catch (Exception ex)
            {
                // The flag is true and the workbook is not written.
                return Tuple.Create(true, ex.Message);
            }
            try
            {
                // SaveAs writes the whole workbook, overwriting the file that was loaded above.
                wb.SaveAs(sExcelName);
                return Tuple.Create(false,"");
            }
            catch (Exception io)
            {
                return Tuple.Create(true, io.Message);
            }
        }

        /// <summary>
        /// Converts a one-based column number to its letter name in bijective base 26; zero or a
        /// negative number skips the loop and gives an empty string.
        /// </summary>
        private static string _NombreColumna(int iColumn)
        {
            int dividend = iColumn;
            string columnName = String.Empty;
            int modulo;

            while (dividend > 0)
            {
                // Subtracting 1 maps each remainder onto A to Z with no zero digit. For example,
                // 28 gives modulo 1 (B), then dividend 1 gives modulo 0 (A), so the result is AB,
                // while 26 gives Z alone.
                modulo = (dividend - 1) % 26;
                columnName = Convert.ToChar(65 + modulo).ToString() + columnName;
                dividend = (int)((dividend - modulo) / 26);
            }

            return columnName;
        }

        /// <summary>
        /// Obtiene el listado de hojas de un archivo Excel
        /// </summary>
        /// <param name="RutaExcel">Ruta del archivo Excel</param>
        /// <returns></returns>
        public static List<string> GetHojas(string RutaExcel)
        {
            // Each sheet is read into its own DataTable named after the sheet, so collecting the
            // table names yields the sheet names in file order.
            List<string> sHojas = new List<string>();
            try
            {
                // Opens the file read-only; the using block closes the stream on the early return
                // as well.
                using (var stream = File.Open(RutaExcel, FileMode.Open, FileAccess.Read))
                {
                    // The reader picks the file format from the stream, and UseHeaderRow turns the
                    // first row into column names.
                    var reader = ExcelReaderFactory.CreateReader(stream);
                    var conf = new ExcelDataSetConfiguration
                    {
                        ConfigureDataTable = _ => new ExcelDataTableConfiguration
                        {
                            UseHeaderRow = true
                        }
                    };

                    var dataSet = reader.AsDataSet(conf);
                    DataTable TB = dataSet.Tables[0];

                    foreach (DataTable dt in dataSet.Tables)
                    {
                        sHojas.Add(dt.TableName.ToString());
                    }

                    return sHojas;
                }
            }
            catch (Exception ex)
            {
                // Any failure, such as a missing or unreadable file, is shown to the user and
                // yields an empty list.
                MessageBox.Show(ex.Message, "TalteRex", MessageBoxButtons.OK);
                sHojas = new List<string>();
            }
            return sHojas;
        }
        /// <summary>
        /// Maps sheet rows to objects of T. Newtonsoft writes the DataTable as an array of objects
        /// keyed by column name, and reading that array back fills the properties of T whose names
        /// match those keys.
        /// </summary>
        public static List<T> Listas<T>(string RutaExcel, string Hoja, int Colum= 0, int iTop = 0) where T : class , new()
        {
            try
            {
                DataTable dt = GetTablas(RutaExcel, Hoja, Colum, iTop);
                // An empty table, including the NoTablas table that GetTablas returns after an
                // error, gives an empty list without serializing.
                if (dt.Rows.Count >= 1)
                {
                    string Json = JsonConvert.SerializeObject(dt);
                    return JsonConvert.DeserializeObject<List<T>>(Json);
                }
            }
            catch (Exception ex)
            {
                string A = ex.Message;
                Txt aLog = new Txt();
                // Conversion errors, such as a cell value that does not fit its property type, are
                // written to the log instead of shown, and give an empty list.
                aLog.TXTLogJson("Metodo Excel Lists:" + ex.Message);
                return new List<T>();
            }
            return new List<T>();
        }

        /// <summary>
        /// Obtiene el listado de registros en formato Datatable de una hoja de un archivo de Excel
        /// </summary>
        /// <param name="RutaExcel">Ruta del archivo Excel</param>
        /// <param name="Hoja">Nombre de la Hoja del Excel que se va a listar</param>
        /// <param name="Colum">Nro columna que se cargara en el Datatable </param>
        /// <returns></returns>
        public static DataTable GetTablas(string RutaExcel, string Hoja, int Colum = 0, int iTop = 0)
        {
            DataTable sTab = new DataTable();
            try
            {
                using (var stream = File.Open(RutaExcel, FileMode.Open, FileAccess.Read))
                {
                    var reader = ExcelReaderFactory.CreateReader(stream);
                    var conf = new ExcelDataSetConfiguration
                    {
                        ConfigureDataTable = _ => new ExcelDataTableConfiguration
                        {
                            UseHeaderRow = true
                        }
                    };

                    // With iTop above zero, only the first iTop data rows are kept, since the
                    // header row was already used for column names. CopyToDataTable throws on a
                    // sheet with no data rows, which ends in the catch below.
                    if (iTop > 0)
                    {
                        DataTable sTabla = reader.AsDataSet(conf).Tables[Hoja].AsEnumerable().Take(iTop).CopyToDataTable();
                        // CopyToDataTable returns an unnamed table, so the sheet name is set
                        // again.
                        sTabla.TableName = Hoja;
                        return sTabla;
                    }
                    else
                    {
                        // The table collection indexer returns null for an unknown sheet name, and
                        // that null is returned as is.
                        return reader.AsDataSet(conf).Tables[Hoja];
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are shown to the user and replaced by an empty table named NoTablas.
                DialogResult result = MessageBox.Show(ex.Message, "TalteRex: Error al cargar Datos...", MessageBoxButtons.OK);
                return new DataTable("NoTablas"); 
            }
        }

        /// <summary>
        /// Obtiene el listado de registros en formato Datatable de una hoja de un archivo de Excel
        /// </summary>
        /// <param name="RutaExcel">Ruta del archivo Excel</param>
        /// <param name="Hoja">Nombre de la Hoja del Excel que se va a listar</param>
        /// <param name="Colum">Nro columna que se cargara en el Datatable </param>
        /// <returns></returns>
        public static DataTable GetTablas2(string RutaExcel, string Hoja, int Colum = 0, int iTop = 0)
        {
            DataTable sTab = new DataTable();
            try
            {
                // HDR=YES makes the provider treat the first row as column names.
                string sAMPDS = $"Provider=Microsoft.ACE.OLEDB.12.0;Data Source={RutaExcel};Extended Properties='Excel 12.0;HDR=YES'";
                // Closing brackets are removed because the name goes inside [ ], and a null name
                // becomes empty; the $ suffix addresses the whole worksheet.
                string sHoja = (Hoja ?? "").Replace("]", "");
                // For example, Hoja Ventas and iTop 10 give SELECT Top 10 * FROM [Ventas$]; with
                // iTop 0 or less the clause is left out.
                string sTop = iTop <= 0 ? "" :  $"Top {iTop}";
                string sSQL = $"SELECT {sTop} * FROM [{sHoja}$]";

                 DataSet dataSet1 = new DataSet();
                 DataSet dataSet2 = new DataSet();

                 OleDbDataAdapter dataAdapter = new OleDbDataAdapter(sSQL, sAMPDS);
                 int fil = dataAdapter.Fill(dataSet1);
                 sTab = dataSet1.Tables[0];

                // Colum is one-based. With Colum 2, the second column's name is taken from the
                // first result, and the sheet is queried again, keeping only rows where that
                // column is not null. A Colum outside the column range throws and ends in the
                // outer catch.
                if (Colum != 0)
                {
                    string sColumna = dataSet1.Tables[0].Columns[Colum-1].ColumnName.Replace("]", "");
                    string sWhere = $" WHERE [{sColumna}] IS NOT NULL";

                    OleDbDataAdapter  dataAdapter2 = new OleDbDataAdapter($"SELECT {sTop} * FROM [{sHoja}$]{sWhere}", sAMPDS);
                    dataAdapter2.Fill(dataSet2);

                    sTab = dataSet2.Tables[0].Copy();
                    for (int col = 0; col <= sTab.Columns.Count - 1; col++)
                    {
                        for (int row = 0; row <= sTab.Rows.Count - 1; row++)
                        {
                            try
                            {
                                // Only string columns are cleaned: nulls become empty text, single
                                // quotes are removed and whitespace is trimmed. A failure on one
                                // cell skips only that cell.
                                if (sTab.Columns[col].DataType.Name == "String")
                                {
                                    object objValor = Convert.IsDBNull(sTab.Rows[row][col]) ? "" : sTab.Rows[row][col];
                                    sTab.Rows[row][col] = objValor.ToString().Replace("'", "").Trim();
                                }
                            }
                            catch (Exception ex)
                            {
                                string Msg = ex.Message;
                                continue;
                            }
                        }
                    }
                }

                dataSet1.Dispose();
                dataSet2.Dispose();

                dataAdapter.Dispose();
                // The result has the same name as the error table returned below, so only its rows
                // tell the two apart.
                sTab.TableName = "NoTablas";
                return sTab;
            }
            catch (Exception ex)
            {
                // This check matches the provider's English error text; any other error is shown
                // as a plain message before the empty table is returned.
                if (ex.Message.Contains("External table is not in the expected format"))
                {
                    // Offers to open the file itself, so the user can look at its contents.
                    DialogResult result= MessageBox.Show("External table is not in the expected format" + Environment.NewLine + "¿Abrir el archivo excel?",
                                                        "TalteRex: Error al cargar Datos...", MessageBoxButtons.YesNo);
                    if(result == DialogResult.Yes)
                    {
                        // Starts a process whose file name is the workbook path.
                        var process = new System.Diagnostics.Process
                        {
                            StartInfo = { FileName = RutaExcel }
                        };
                        process.Start();
                    }
                    else
                    {
                        result = MessageBox.Show(ex.Message, "TalteRex: Error al cargar Datos...", MessageBoxButtons.OK);
                    }
                }
                else
                {
                    MessageBox.Show(ex.Message, "TalteRex: Error al cargar Datos...", MessageBoxButtons.OK);
                }
                // Every error path ends with an empty table named NoTablas.
                return new DataTable("NoTablas");
            }
        }
    }

}
