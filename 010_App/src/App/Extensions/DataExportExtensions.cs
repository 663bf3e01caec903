/*
 * Extension methods that pass a List or DataTable to a new SqlBulkLoader, along with a target
 * table name and either a connection string or separate server, database, user and password
 * values. Each call resets the shared static Error and Mensaje, runs one loader method, then
 * copies the loader's Error and Mensaje back. Callers read these two properties after the call to
 * learn the outcome, and the next export call overwrites them.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace App.Extensions
{
    static class DataExportExtensions
    {
        /// <summary>
        /// Backing field for Error, hidden from the debugger's variable windows.
        /// </summary>
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private static int error;
        [System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
        private static string message;

        /// <summary>
        /// Status of the most recent export call. It is static, so every caller in the process
        /// shares it.
        /// </summary>
        public static int Error
        {
            get
            {
                return error;
            }

            set
            {
                error = value;
            }
        }

        /// <summary>
        /// Text from the most recent export, set to empty at the start of each call.
        /// </summary>
        public static string Mensaje
        {
            get
            {
                return message;
            }

            set
            {
                message = value;
            }
        }
        /// <summary>
        /// The optional columns array goes to the loader unchanged, even when it is null.
        /// </summary>
        public static void ExportList<T>(this List<T> items, String connectionString, String tableName, String[] columns = null) where T : class
        {
            // Error holds a value read from embedded data until the loader finishes and its own
            // Error replaces it.
            Error = EmbeddedDataReader.ReadInt32(6954);
            Mensaje = "";
            SqlBulkLoader loader = new SqlBulkLoader();
            loader.BulkInsert<T>(items, connectionString, tableName, columns);
            Error = loader.Error;
            Mensaje = loader.Mensaje;
            // Drops the local reference, since the loader is not used again once its results are
            // copied.
            loader = null;
        }
        /// <summary>
        /// Same flow as ExportList, but the loader gets the four connection parts separately.
        /// </summary>
        public static void ExportListKeyed<T>(this List<T> items, String server, String database, String user, String password, String tableName, String[] columns = null) where T : class
        {
            Error = EmbeddedDataReader.ReadInt32(6958);
            Mensaje = "";
            SqlBulkLoader loader = new SqlBulkLoader();
            loader.BulkInsertFromParts<T>(items, server, database, user, password, tableName, columns);
            Error = loader.Error;
            Mensaje = loader.Mensaje;
            loader = null;
        }
        public static void ExportTable(this DataTable table, String connectionString, String tableName, String[] columns = null)
        {
            Error = EmbeddedDataReader.ReadInt32(6962);
            Mensaje = "";
            SqlBulkLoader loader = new SqlBulkLoader();
            loader.BulkInsert(table, connectionString, tableName, columns);
            Error = loader.Error;
            Mensaje = loader.Mensaje;
            loader = null;
        }
        public static void ExportTableKeyed(this DataTable table, String server, String database, String user, String password, String tableName, String[] columns = null)
        {
            Error = EmbeddedDataReader.ReadInt32(6966);
            Mensaje = "";
            SqlBulkLoader loader = new SqlBulkLoader();
            loader.BulkInsertFromParts(table, server, database, user, password, tableName, columns);
            Error = loader.Error;
            Mensaje = loader.Mensaje;
            loader = null;
        }
        /// <summary>
        /// There is no column list, so this calls the loader's mapped insert instead.
        /// </summary>
        public static void ExportTableSimple(this DataTable table, String connectionString, String tableName)
        {
            Error = EmbeddedDataReader.ReadInt32(6970);
            Mensaje = "";
            SqlBulkLoader loader = new SqlBulkLoader();
            loader.BulkInsertMapped(table, connectionString, tableName);
            Error = loader.Error;
            Mensaje = loader.Mensaje;
            loader = null;
        }
        public static void ExportTableSimpleKeyed(this DataTable table, String server, String database, String user, String password, String tableName)
        {
            Error = EmbeddedDataReader.ReadInt32(6974);
            Mensaje = "";
            SqlBulkLoader loader = new SqlBulkLoader();
            loader.BulkInsertMappedFromParts(table, server, database, user, password, tableName);
            Error = loader.Error;
            Mensaje = loader.Mensaje;
            loader = null;
        }
    }
}
