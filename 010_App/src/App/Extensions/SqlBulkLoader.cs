namespace App.Extensions
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Data.SqlClient;
    using System.Reflection;

    /// <summary>
    /// Clase para cargar información usando Bul Insert
    /// </summary>
    internal sealed class SqlBulkLoader : BraneNix.DTO.TInfoEstatus_DTO
    {
        /// <summary>
        /// Constructor de la clase principal
        /// </summary>
        public SqlBulkLoader()
        {
        }

        /// <summary>
        /// Devuelve la cadena de conexion a la base de datos
        /// </summary>
        /// <param name="server">Servidor</param>
        /// <param name="database">Nombre de la base de datos</param>
        /// <param name="user">Usuario</param>
        /// <param name="password">Password</param>
        /// <returns>Regresa la cadena de conexion a la base de datos</returns>
        public string BuildConnectionString(string server, string database, string user, string password)
        {
            // Se validan los parametros
            if (ArgumentGuard.IsNullOrEmpty(server)) throw ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21630));
            // Every part is required: an empty or missing value throws before any text is built,
            // so no half-filled connection string is ever returned.
            if (ArgumentGuard.IsNullOrEmpty(database)) throw ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21649));
            if (ArgumentGuard.IsNullOrEmpty(user)) throw ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21656));
            if (ArgumentGuard.IsNullOrEmpty(password)) throw ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21673));

            // Se declaran la variables a utilizar
            string cadenaConexion = "";

            // Se forma el identificador que se sustituye en la cadena de conexion
            string[] partes = new string[EmbeddedDataReader.ReadInt32(6978)];
            // The array length and every slot index come from stored values, so they must stay
            // consistent with each other, or the assignments throw IndexOutOfRangeException or
            // leave null slots that string.Concat treats as empty.
            partes[EmbeddedDataReader.ReadInt32(6982)] = database;
            partes[EmbeddedDataReader.ReadInt32(6986)] = EmbeddedStringReader.ReadString(21686);
            // The current local time is part of the identifier, so two calls never yield exactly
            // the same connection string. Connection strings that differ this way do not share a
            // pool.
            partes[EmbeddedDataReader.ReadInt32(6990)] = DateTime.Now.ToString(EmbeddedStringReader.ReadString(21689));
            partes[EmbeddedDataReader.ReadInt32(6994)] = EmbeddedStringReader.ReadString(21686);
            partes[EmbeddedDataReader.ReadInt32(6998)] = AppPaths.GetApplicationName(EmbeddedDataReader.ReadInt32(7002) != 0);
            // The identifier is the database name, a separator, the timestamp, a second separator
            // and a flag text, joined in that slot order.
            string identificador = string.Concat(partes);

            // Se forma la cadena de conexion
            cadenaConexion = EmbeddedStringReader.ReadString(21718);
            // The template is assembled from fixed pieces in this order. The placeholders that the
            // Replace calls look for must appear somewhere in the result.
            cadenaConexion += EmbeddedStringReader.ReadString(21763);
            cadenaConexion += EmbeddedStringReader.ReadString(21804);
            cadenaConexion += EmbeddedStringReader.ReadString(21857);
            cadenaConexion += EmbeddedStringReader.ReadString(21892);
            cadenaConexion += EmbeddedStringReader.ReadString(21925);
            cadenaConexion += EmbeddedStringReader.ReadString(21974);
            cadenaConexion += EmbeddedStringReader.ReadString(22019);

            // Se sustituyen los parametros en la cadena de conexion
            cadenaConexion = cadenaConexion.Replace(EmbeddedStringReader.ReadString(22048), server);
            // The replacements run in sequence on the growing string. If a value inserted earlier
            // contains the text of a later placeholder, that later Replace also rewrites it inside
            // the value.
            cadenaConexion = cadenaConexion.Replace(EmbeddedStringReader.ReadString(22067), database);
            cadenaConexion = cadenaConexion.Replace(EmbeddedStringReader.ReadString(22074), string.Empty);
            cadenaConexion = cadenaConexion.Replace(EmbeddedStringReader.ReadString(22091), string.Empty);
            // The identifier replacement runs last, so the database name inside it is inserted as
            // is.
            cadenaConexion = cadenaConexion.Replace(EmbeddedStringReader.ReadString(22104), identificador);

            // Se asignan usuario y password con el formato correcto de la cadena de conexion
            SqlConnectionStringBuilder constructorCadena = new SqlConnectionStringBuilder(cadenaConexion);
            constructorCadena.UserID = user;
            constructorCadena.Password = password;
            cadenaConexion = constructorCadena.ConnectionString;

            // Regresa la cadena de conexion
            return cadenaConexion;
        }
        /// <summary>
        /// Carga una list de objetos a una tabla en la base de datos usando BulkInsert
        /// </summary>
        /// <typeparam name="T">Tipo del objeto</typeparam>
        /// <param name="list">Lista de datos</param>
        /// <param name="connectionString">Cadena de conexion a la base de datos</param>
        /// <param name="tableName">Tabla destino</param>
        /// <param name="columns">Columnas a mapear por nombre</param>
        public void BulkInsert<T>(List<T> list, string connectionString, string tableName, string[] columns = null) where T : class
        {
            // Failures are not thrown to the caller. They end up in Error and Mensaje, so callers
            // must check those after every call.
            try
            {
                // Se inicializan variables
                Error = EmbeddedDataReader.ReadInt32(7006);
                // The message is reset here and only appended to afterwards, so a bulk copy error
                // and a later general error both stay in the text.
                Mensaje = "";

                // Si la lista de entrada es nula, indica error
                if (ArgumentGuard.IsNullOrEmpty<T>(list))
                {
                    // Error
                    Error = EmbeddedDataReader.ReadInt32(7010);
                    // A null or empty list never opens a connection. It only sets the error code
                    // and a message that names the destination table.
                    Mensaje += EmbeddedStringReader.ReadString(22117) + tableName;
                    Mensaje += EmbeddedStringReader.ReadString(20771);
                    Mensaje += EmbeddedStringReader.ReadString(22130);
                    Mensaje += EmbeddedStringReader.ReadString(20771);
                }
                else
                {
                    // Conexion con SQL Server
                    using (SqlConnection conexion = new SqlConnection(connectionString))
                    {
                        // The connection must be open before BeginTransaction, which requires an
                        // open connection.
                        conexion.Open();

                        string nombreTransaccion = AppPaths.GetApplicationName(EmbeddedDataReader.ReadInt32(7014) != 0);

                        // The copier is bound to this transaction, so the rows become visible only
                        // after Commit, and an uncommitted transaction is rolled back when it is
                        // disposed.
                        using (SqlTransaction transaccion = conexion.BeginTransaction((IsolationLevel)EmbeddedDataReader.ReadInt32(7018), nombreTransaccion))
                        {
                            using (SqlBulkCopy bulkCopy = new SqlBulkCopy(conexion, (SqlBulkCopyOptions)EmbeddedDataReader.ReadInt32(7022), transaccion))
                            {
                                // The status starts at one stored value and changes only after
                                // WriteToServer returns. The rollback check in the handler below
                                // depends on this to tell whether the write had finished.
                                short estado = (short)EmbeddedDataReader.ReadInt32(7026);

                                try
                                {
                                    // Valida si las columnas se hara match por el nombre o en el orden de definicion en la tabla
                                    if (columns != null)
                                    {
                                        // With no names given, no mappings are added and
                                        // SqlBulkCopy matches source and destination columns by
                                        // ordinal position. With names given, only those columns
                                        // are copied, and each name must exist in both the source
                                        // and the destination table.
                                        bulkCopy.ColumnMappings.Clear();

                                        // The start and step of this loop come from stored values.
                                        // Each name it visits is mapped to the same name on both
                                        // sides, and a repeated name adds a second mapping.
                                        for (int indice = EmbeddedDataReader.ReadInt32(7030); indice < columns.Length; indice += EmbeddedDataReader.ReadInt32(7034))
                                        {
                                            string columna = columns[indice];
                                            SqlBulkCopyColumnMapping mapeo = bulkCopy.ColumnMappings.Add(columna, columna);
                                        }
                                    }

                                    bulkCopy.DestinationTableName = tableName;
                                    // The timeout is in seconds, and the batch size sets how many
                                    // rows are sent per round trip. All batches still share the
                                    // one transaction, so a failure undoes every batch, not only
                                    // the last one.
                                    bulkCopy.BulkCopyTimeout = EmbeddedDataReader.ReadInt32(7038);
                                    bulkCopy.BatchSize = EmbeddedDataReader.ReadInt32(7042);
                                    // The list is exposed as a data reader so that SqlBulkCopy can
                                    // stream it. Which members become columns is decided by
                                    // DataReaderAdapter.
                                    bulkCopy.WriteToServer(EnumerableDataReaderExtensions.ToDataReader<T>(list));

                                    // Reached only when every row has been sent. The Commit below
                                    // can still fail and land in the same handler with this new
                                    // status.
                                    estado = (short)EmbeddedDataReader.ReadInt32(7046);

                                    // Commit has to come after WriteToServer. An exception thrown
                                    // by WriteToServer skips it, and the transaction stays open
                                    // for the rollback below.
                                    transaccion.Commit();
                                }
                                catch (SqlException ex)
                                {
                                    // Error
                                    Error = EmbeddedDataReader.ReadInt32(7050);
                                    // The server text is appended as is, so the caller sees the
                                    // original SQL Server message after the table name.
                                    Mensaje += EmbeddedStringReader.ReadString(22117) + tableName;
                                    Mensaje += EmbeddedStringReader.ReadString(20771);
                                    Mensaje += ex.Message.ToString();
                                    Mensaje += EmbeddedStringReader.ReadString(20771);

                                    // Verifica si la violacion de llave primaria se dio en la informcacion
                                    if (ex.Message.Contains(EmbeddedStringReader.ReadString(22193)))
                                    {
                                        // Expresion regular para obtener el indice de la fila
                                        string patron = EmbeddedStringReader.ReadString(22320);
                                        // The row number is read from the text of the server
                                        // message. If the pattern finds nothing, Value is empty,
                                        // Convert.ToInt32 throws, and the outer handler records
                                        // that error instead.
                                        System.Text.RegularExpressions.Match coincidencia = System.Text.RegularExpressions.Regex.Match(ex.Message.ToString(), patron);

                                        // Obtengo el valor de la fila que regreso el eror de PK
                                        int indiceFila = (Convert.ToInt32(coincidencia.Value) - EmbeddedDataReader.ReadInt32(7054));

                                        // Obtengo las filas con la infromacion que se estaba cargando
                                        FieldInfo campoFilas = typeof(SqlBulkCopy).GetField(EmbeddedStringReader.ReadString(22327), (BindingFlags)EmbeddedDataReader.ReadInt32(7058));
                                        object filasCargadas = campoFilas.GetValue(bulkCopy);
                                        // The buffered rows are read as an object array, so the
                                        // cast fails if that internal field holds a different
                                        // type.
                                        object[] registros = ((object[])filasCargadas.GetType().GetField(EmbeddedStringReader.ReadString(22370), (BindingFlags)EmbeddedDataReader.ReadInt32(7062)).GetValue(filasCargadas));

                                        // En este objeto tengos los valores que se estaban cargando
                                        FieldInfo campoRegistro = registros[indiceFila].GetType().GetField(EmbeddedStringReader.ReadString(22383), (BindingFlags)EmbeddedDataReader.ReadInt32(7066));
                                        object registro = campoRegistro.GetValue(registros[indiceFila]);

                                        // Obtengo las columnas PK y sus valores para devolver los datos que estan disparando el error
                                        object columnasPk = registro.GetType().GetField(EmbeddedStringReader.ReadString(22402), (BindingFlags)EmbeddedDataReader.ReadInt32(7070)).GetValue(registro);
                                        object valoresPk = registro.GetType().GetField(EmbeddedStringReader.ReadString(22415), (BindingFlags)EmbeddedDataReader.ReadInt32(7074)).GetValue(registro);
                                        // The key columns and key values are added to the message
                                        // through a format string. This gives the caller the
                                        // duplicate key without having to search the source data.
                                        Mensaje += string.Format(EmbeddedStringReader.ReadString(22428), columnasPk, valoresPk);

                                        // Only the local references are cleared here. The objects
                                        // they pointed to are not changed.
                                        campoFilas = null;
                                        campoRegistro = null;
                                    }

                                    // A rollback is attempted only when the status still equals
                                    // the compared value. If any of the reflection steps above
                                    // throws, control leaves this handler first, and the rollback
                                    // is left to the transaction's disposal.
                                    if (estado == EmbeddedDataReader.ReadInt32(7078))
                                    {
                                        // The rollback uses the same name that was given to
                                        // BeginTransaction.
                                        transaccion.Rollback(nombreTransaccion);
                                    }
                                }
                                finally
                                {
                                    // The copier is closed here, on both the success path and the
                                    // error path, before the transaction is disposed.
                                    if (bulkCopy != null)
                                    {
                                        (bulkCopy as IDisposable).Dispose();
                                        bulkCopy.Close();
                                    }
                                }
                            }
                            // Disposing a transaction that was neither committed nor rolled back
                            // rolls it back on the server.
                            if (transaccion != null)
                            {
                                transaccion.Dispose();
                            }
                        }

                        // Se liberan y destruyen los objetos
                        conexion.Dispose();
                        // Both calls release the connection back to the pool. Close after Dispose
                        // has no further effect on an already closed connection.
                        conexion.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                // Error
                Error = EmbeddedDataReader.ReadInt32(7082);
                // This catches everything not handled above: opening the connection, starting the
                // transaction, and errors thrown while reporting the key violation. The text is
                // appended to whatever was already collected.
                Mensaje += EmbeddedStringReader.ReadString(22543) + ex.Message.ToString();
            }
        }


        /// <summary>
        /// Carga una list de objetos a una tabla en la base de datos usando BulkInsert
        /// </summary>
        /// <typeparam name="T">Tipo del objeto</typeparam>
        /// <param name="list">Lista de datos</param>
        /// <param name="server">IP ó host del servidor de base de datos</param>
        /// <param name="database">Nombre de la base de datos</param>
        /// <param name="user">Usuario de conexion a la base de datos</param>
        /// <param name="password">Password la base de datos</param>
        /// <param name="tableName">Tabla destino</param>
        /// <param name="columns">Columnas a mapear por nombre</param>
        public void BulkInsertFromParts<T>(List<T> list, string server, string database, string user, string password, string tableName, string[] columns = null) where T : class
        {
            // This behaves like the list overload above, except that the connection string comes
            // from BuildConnectionString. An empty server, database, user or password therefore
            // ends up in the outer handler as a recorded error, not as a thrown exception.
            try
            {
                // Se inicializan variables
                Error = EmbeddedDataReader.ReadInt32(7086);
                // The message is reset once at the start and only appended to afterwards.
                Mensaje = "";

                // Si la lista de entrada es nula, indica error
                if (ArgumentGuard.IsNullOrEmpty<T>(list))
                {
                    // Error
                    Error = EmbeddedDataReader.ReadInt32(7090);
                    Mensaje += EmbeddedStringReader.ReadString(22117) + tableName;
                    Mensaje += EmbeddedStringReader.ReadString(20771);
                    Mensaje += EmbeddedStringReader.ReadString(22130);
                    Mensaje += EmbeddedStringReader.ReadString(20771);
                }
                else
                {
                    // Conexion con SQL Server
                    using (SqlConnection conexion = new SqlConnection(BuildConnectionString(server, database, user, password)))
                    {
                        // BuildConnectionString has already run by this point. Any argument error
                        // it raises skips the connection entirely.
                        conexion.Open();

                        string nombreTransaccion = AppPaths.GetApplicationName(EmbeddedDataReader.ReadInt32(7094) != 0);

                        using (SqlTransaction transaccion = conexion.BeginTransaction((IsolationLevel)EmbeddedDataReader.ReadInt32(7098), nombreTransaccion))
                        {
                            using (SqlBulkCopy bulkCopy = new SqlBulkCopy(conexion, (SqlBulkCopyOptions)EmbeddedDataReader.ReadInt32(7102), transaccion))
                            {
                                short estado = (short)EmbeddedDataReader.ReadInt32(7106);

                                try
                                {
                                    // Valida si las columnas se hara match por el nombre o en el orden de definicion en la tabla
                                    if (columns != null)
                                    {
                                        bulkCopy.ColumnMappings.Clear();

                                        // Each listed name is mapped to the same name. Leaving the
                                        // names out falls back to ordinal matching.
                                        for (int indice = EmbeddedDataReader.ReadInt32(7110); indice < columns.Length; indice += EmbeddedDataReader.ReadInt32(7114))
                                        {
                                            string columna = columns[indice];
                                            SqlBulkCopyColumnMapping mapeo = bulkCopy.ColumnMappings.Add(columna, columna);
                                        }
                                    }

                                    bulkCopy.DestinationTableName = tableName;
                                    bulkCopy.BulkCopyTimeout = EmbeddedDataReader.ReadInt32(7118);
                                    bulkCopy.BatchSize = EmbeddedDataReader.ReadInt32(7122);
                                    // Every batch is sent inside the one transaction opened above.
                                    bulkCopy.WriteToServer(EnumerableDataReaderExtensions.ToDataReader<T>(list));

                                    estado = (short)EmbeddedDataReader.ReadInt32(7126);

                                    transaccion.Commit();
                                }
                                catch (SqlException ex)
                                {
                                    // Error
                                    Error = EmbeddedDataReader.ReadInt32(7130);
                                    Mensaje += EmbeddedStringReader.ReadString(22117) + tableName;
                                    Mensaje += EmbeddedStringReader.ReadString(20771);
                                    Mensaje += ex.Message.ToString();
                                    Mensaje += EmbeddedStringReader.ReadString(20771);

                                    // Verifica si la violacion de llave primaria se dio en la informcacion
                                    if (ex.Message.Contains(EmbeddedStringReader.ReadString(22193)))
                                    {
                                        // Expresion regular para obtener el indice de la fila
                                        string patron = EmbeddedStringReader.ReadString(22320);
                                        System.Text.RegularExpressions.Match coincidencia = System.Text.RegularExpressions.Regex.Match(ex.Message.ToString(), patron);

                                        // Obtengo el valor de la fila que regreso el eror de PK
                                        int indiceFila = (Convert.ToInt32(coincidencia.Value) - EmbeddedDataReader.ReadInt32(7134));

                                        // Obtengo las filas con la infromacion que se estaba cargando
                                        FieldInfo campoFilas = typeof(SqlBulkCopy).GetField(EmbeddedStringReader.ReadString(22327), (BindingFlags)EmbeddedDataReader.ReadInt32(7138));
                                        object filasCargadas = campoFilas.GetValue(bulkCopy);
                                        object[] registros = ((object[])filasCargadas.GetType().GetField(EmbeddedStringReader.ReadString(22370), (BindingFlags)EmbeddedDataReader.ReadInt32(7142)).GetValue(filasCargadas));

                                        // En este objeto tengos los valores que se estaban cargando
                                        FieldInfo campoRegistro = registros[indiceFila].GetType().GetField(EmbeddedStringReader.ReadString(22383), (BindingFlags)EmbeddedDataReader.ReadInt32(7146));
                                        object registro = campoRegistro.GetValue(registros[indiceFila]);

                                        // Obtengo las columnas PK y sus valores para devolver los datos que estan disparando el error
                                        object columnasPk = registro.GetType().GetField(EmbeddedStringReader.ReadString(22402), (BindingFlags)EmbeddedDataReader.ReadInt32(7150)).GetValue(registro);
                                        object valoresPk = registro.GetType().GetField(EmbeddedStringReader.ReadString(22415), (BindingFlags)EmbeddedDataReader.ReadInt32(7154)).GetValue(registro);
                                        Mensaje += string.Format(EmbeddedStringReader.ReadString(22428), columnasPk, valoresPk);

                                        campoFilas = null;
                                        campoRegistro = null;
                                    }

                                    // A rollback happens only when the status still holds the
                                    // compared value.
                                    if (estado == EmbeddedDataReader.ReadInt32(7158))
                                    {
                                        transaccion.Rollback(nombreTransaccion);
                                    }
                                }
                                finally
                                {
                                    if (bulkCopy != null)
                                    {
                                        (bulkCopy as IDisposable).Dispose();
                                        bulkCopy.Close();
                                    }
                                }
                            }
                            if (transaccion != null)
                            {
                                transaccion.Dispose();
                            }
                        }

                        // Se liberan y destruyen los objetos
                        conexion.Dispose();
                        conexion.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                // Error
                Error = EmbeddedDataReader.ReadInt32(7162);
                // Collects connection, argument and reporting errors, appended after any bulk copy
                // text.
                Mensaje += EmbeddedStringReader.ReadString(22543) + ex.Message.ToString();
            }
        }


        /// <summary>
        /// Carga un objeto DataTable a una tabla en la base de datos usando BulkInsert
        /// </summary>
        /// <param name="table">Datos a cargar</param>
        /// <param name="connectionString">Cadena de conexion a la base de datos</param>
        /// <param name="tableName">Tabla destino</param>
        /// <param name="columns">Columnas a mapear por nombre</param>
        public void BulkInsert(DataTable table, string connectionString, string tableName, string[] columns = null)
        {
            // This is the same flow as the list overload, but the DataTable is passed straight to
            // WriteToServer. A null table or one without rows only records an error.
            try
            {
                // Se inicializan variables
                Error = EmbeddedDataReader.ReadInt32(7166);
                Mensaje = "";

                // Si la lista de entrada es nula, indica error
                if (ArgumentGuard.IsEmpty(table))
                {
                    // Error
                    Error = EmbeddedDataReader.ReadInt32(7170);
                    Mensaje += EmbeddedStringReader.ReadString(22117) + tableName;
                    Mensaje += EmbeddedStringReader.ReadString(20771);
                    Mensaje += EmbeddedStringReader.ReadString(22130);
                    Mensaje += EmbeddedStringReader.ReadString(20771);
                }
                else
                {
                    // Conexion con SQL Server
                    using (SqlConnection conexion = new SqlConnection(connectionString))
                    {
                        conexion.Open();

                        string nombreTransaccion = AppPaths.GetApplicationName(EmbeddedDataReader.ReadInt32(7174) != 0);

                        using (SqlTransaction transaccion = conexion.BeginTransaction((IsolationLevel)EmbeddedDataReader.ReadInt32(7178), nombreTransaccion))
                        {
                            using (SqlBulkCopy bulkCopy = new SqlBulkCopy(conexion, (SqlBulkCopyOptions)EmbeddedDataReader.ReadInt32(7182), transaccion))
                            {
                                short estado = (short)EmbeddedDataReader.ReadInt32(7186);

                                try
                                {
                                    // Valida si las columnas se hara match por el nombre o en el orden de definicion en la tabla
                                    if (columns != null)
                                    {
                                        bulkCopy.ColumnMappings.Clear();

                                        // Mapping by name is used only when a list of names is
                                        // given. Otherwise columns are matched by ordinal
                                        // position.
                                        for (int indice = EmbeddedDataReader.ReadInt32(7190); indice < columns.Length; indice += EmbeddedDataReader.ReadInt32(7194))
                                        {
                                            string columna = columns[indice];
                                            SqlBulkCopyColumnMapping mapeo = bulkCopy.ColumnMappings.Add(columna, columna);
                                        }
                                    }

                                    bulkCopy.DestinationTableName = tableName;
                                    bulkCopy.BulkCopyTimeout = EmbeddedDataReader.ReadInt32(7198);
                                    bulkCopy.BatchSize = EmbeddedDataReader.ReadInt32(7202);
                                    // The DataTable is copied as it is, including every row
                                    // regardless of its row state.
                                    bulkCopy.WriteToServer(table);

                                    estado = (short)EmbeddedDataReader.ReadInt32(7206);

                                    transaccion.Commit();
                                }
                                catch (SqlException ex)
                                {
                                    // Error
                                    Error = EmbeddedDataReader.ReadInt32(7210);
                                    Mensaje += EmbeddedStringReader.ReadString(22117) + tableName;
                                    Mensaje += EmbeddedStringReader.ReadString(20771);
                                    Mensaje += ex.Message.ToString();
                                    Mensaje += EmbeddedStringReader.ReadString(20771);

                                    // Verifica si la violacion de llave primaria se dio en la informcacion
                                    if (ex.Message.Contains(EmbeddedStringReader.ReadString(22193)))
                                    {
                                        // Expresion regular para obtener el indice de la fila
                                        string patron = EmbeddedStringReader.ReadString(22320);
                                        System.Text.RegularExpressions.Match coincidencia = System.Text.RegularExpressions.Regex.Match(ex.Message.ToString(), patron);

                                        // Obtengo el valor de la fila que regreso el eror de PK
                                        int indiceFila = (Convert.ToInt32(coincidencia.Value) - EmbeddedDataReader.ReadInt32(7214));

                                        // Obtengo las filas con la infromacion que se estaba cargando
                                        FieldInfo campoFilas = typeof(SqlBulkCopy).GetField(EmbeddedStringReader.ReadString(22327), (BindingFlags)EmbeddedDataReader.ReadInt32(7218));
                                        object filasCargadas = campoFilas.GetValue(bulkCopy);
                                        object[] registros = ((object[])filasCargadas.GetType().GetField(EmbeddedStringReader.ReadString(22370), (BindingFlags)EmbeddedDataReader.ReadInt32(7222)).GetValue(filasCargadas));

                                        // En este objeto tengos los valores que se estaban cargando
                                        FieldInfo campoRegistro = registros[indiceFila].GetType().GetField(EmbeddedStringReader.ReadString(22383), (BindingFlags)EmbeddedDataReader.ReadInt32(7226));
                                        object registro = campoRegistro.GetValue(registros[indiceFila]);

                                        // Obtengo las columnas PK y sus valores para devolver los datos que estan disparando el error
                                        object columnasPk = registro.GetType().GetField(EmbeddedStringReader.ReadString(22402), (BindingFlags)EmbeddedDataReader.ReadInt32(7230)).GetValue(registro);
                                        object valoresPk = registro.GetType().GetField(EmbeddedStringReader.ReadString(22415), (BindingFlags)EmbeddedDataReader.ReadInt32(7234)).GetValue(registro);
                                        Mensaje += string.Format(EmbeddedStringReader.ReadString(22428), columnasPk, valoresPk);

                                        campoFilas = null;
                                        campoRegistro = null;
                                    }

                                    // The status check decides whether an explicit rollback is
                                    // issued.
                                    if (estado == EmbeddedDataReader.ReadInt32(7238))
                                    {
                                        transaccion.Rollback(nombreTransaccion);
                                    }
                                }
                                finally
                                {
                                    if (bulkCopy != null)
                                    {
                                        (bulkCopy as IDisposable).Dispose();
                                        bulkCopy.Close();
                                    }
                                }
                            }
                            if (transaccion != null)
                            {
                                transaccion.Dispose();
                            }
                        }

                        // Se liberan y destruyen los objetos
                        conexion.Dispose();
                        conexion.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                // Error
                Error = EmbeddedDataReader.ReadInt32(7242);
                // Appended after any text from the bulk copy handler.
                Mensaje += EmbeddedStringReader.ReadString(22543) + ex.Message.ToString();
            }
        }


        /// <summary>
        /// Carga un objeto DataTable a una tabla en la base de datos usando BulkInsert
        /// </summary>
        /// <param name="table">Datos a cargar</param>
        /// <param name="server">IP ó host del servidor de base de datos</param>
        /// <param name="database">Nombre de la base de datos</param>
        /// <param name="user">Usuario de conexion a la base de datos</param>
        /// <param name="password">Password la base de datos</param>
        /// <param name="tableName">Tabla destino</param>
        /// <param name="columns">Columnas a mapear por nombre</param>
        public void BulkInsertFromParts(DataTable table, string server, string database, string user, string password, string tableName, string[] columns = null)
        {
            // This is the DataTable overload with a connection string built from its parts. Empty
            // parts are recorded as an error by the outer handler.
            try
            {
                // Se inicializan variables
                Error = EmbeddedDataReader.ReadInt32(7246);
                Mensaje = "";

                // Si la lista de entrada es nula, indica error
                if (ArgumentGuard.IsEmpty(table))
                {
                    // Error
                    Error = EmbeddedDataReader.ReadInt32(7250);
                    Mensaje += EmbeddedStringReader.ReadString(22117) + tableName;
                    Mensaje += EmbeddedStringReader.ReadString(20771);
                    Mensaje += EmbeddedStringReader.ReadString(22130);
                    Mensaje += EmbeddedStringReader.ReadString(20771);
                }
                else
                {
                    // Conexion con SQL Server
                    using (SqlConnection conexion = new SqlConnection(BuildConnectionString(server, database, user, password)))
                    {
                        conexion.Open();

                        string nombreTransaccion = AppPaths.GetApplicationName(EmbeddedDataReader.ReadInt32(7254) != 0);

                        using (SqlTransaction transaccion = conexion.BeginTransaction((IsolationLevel)EmbeddedDataReader.ReadInt32(7258), nombreTransaccion))
                        {
                            using (SqlBulkCopy bulkCopy = new SqlBulkCopy(conexion, (SqlBulkCopyOptions)EmbeddedDataReader.ReadInt32(7262), transaccion))
                            {
                                short estado = (short)EmbeddedDataReader.ReadInt32(7266);

                                try
                                {
                                    // Valida si las columnas se hara match por el nombre o en el orden de definicion en la tabla
                                    if (columns != null)
                                    {
                                        bulkCopy.ColumnMappings.Clear();

                                        // Each listed name is mapped to the same name on both
                                        // sides.
                                        for (int indice = EmbeddedDataReader.ReadInt32(7270); indice < columns.Length; indice += EmbeddedDataReader.ReadInt32(7274))
                                        {
                                            string columna = columns[indice];
                                            SqlBulkCopyColumnMapping mapeo = bulkCopy.ColumnMappings.Add(columna, columna);
                                        }
                                    }

                                    bulkCopy.DestinationTableName = tableName;
                                    bulkCopy.BulkCopyTimeout = EmbeddedDataReader.ReadInt32(7278);
                                    bulkCopy.BatchSize = EmbeddedDataReader.ReadInt32(7282);
                                    bulkCopy.WriteToServer(table);

                                    estado = (short)EmbeddedDataReader.ReadInt32(7286);

                                    transaccion.Commit();
                                }
                                catch (SqlException ex)
                                {
                                    // Error
                                    Error = EmbeddedDataReader.ReadInt32(7290);
                                    Mensaje += EmbeddedStringReader.ReadString(22117) + tableName;
                                    Mensaje += EmbeddedStringReader.ReadString(20771);
                                    Mensaje += ex.Message.ToString();
                                    Mensaje += EmbeddedStringReader.ReadString(20771);

                                    // Verifica si la violacion de llave primaria se dio en la informcacion
                                    if (ex.Message.Contains(EmbeddedStringReader.ReadString(22193)))
                                    {
                                        // Expresion regular para obtener el indice de la fila
                                        string patron = EmbeddedStringReader.ReadString(22320);
                                        System.Text.RegularExpressions.Match coincidencia = System.Text.RegularExpressions.Regex.Match(ex.Message.ToString(), patron);

                                        // Obtengo el valor de la fila que regreso el eror de PK
                                        int indiceFila = (Convert.ToInt32(coincidencia.Value) - EmbeddedDataReader.ReadInt32(7294));

                                        // Obtengo las filas con la infromacion que se estaba cargando
                                        FieldInfo campoFilas = typeof(SqlBulkCopy).GetField(EmbeddedStringReader.ReadString(22327), (BindingFlags)EmbeddedDataReader.ReadInt32(7298));
                                        object filasCargadas = campoFilas.GetValue(bulkCopy);
                                        object[] registros = ((object[])filasCargadas.GetType().GetField(EmbeddedStringReader.ReadString(22370), (BindingFlags)EmbeddedDataReader.ReadInt32(7302)).GetValue(filasCargadas));

                                        // En este objeto tengos los valores que se estaban cargando
                                        FieldInfo campoRegistro = registros[indiceFila].GetType().GetField(EmbeddedStringReader.ReadString(22383), (BindingFlags)EmbeddedDataReader.ReadInt32(7306));
                                        object registro = campoRegistro.GetValue(registros[indiceFila]);

                                        // Obtengo las columnas PK y sus valores para devolver los datos que estan disparando el error
                                        object columnasPk = registro.GetType().GetField(EmbeddedStringReader.ReadString(22402), (BindingFlags)EmbeddedDataReader.ReadInt32(7310)).GetValue(registro);
                                        object valoresPk = registro.GetType().GetField(EmbeddedStringReader.ReadString(22415), (BindingFlags)EmbeddedDataReader.ReadInt32(7314)).GetValue(registro);
                                        Mensaje += string.Format(EmbeddedStringReader.ReadString(22428), columnasPk, valoresPk);

                                        campoFilas = null;
                                        campoRegistro = null;
                                    }

                                    // A rollback is attempted only while the status still holds
                                    // the compared value.
                                    if (estado == EmbeddedDataReader.ReadInt32(7318))
                                    {
                                        transaccion.Rollback(nombreTransaccion);
                                    }
                                }
                                finally
                                {
                                    if (bulkCopy != null)
                                    {
                                        (bulkCopy as IDisposable).Dispose();
                                        bulkCopy.Close();
                                    }
                                }
                            }
                            if (transaccion != null)
                            {
                                transaccion.Dispose();
                            }
                        }

                        // Se liberan y destruyen los objetos
                        conexion.Dispose();
                        conexion.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                // Error
                Error = EmbeddedDataReader.ReadInt32(7322);
                // This handler also catches argument errors raised by BuildConnectionString.
                Mensaje += EmbeddedStringReader.ReadString(22543) + ex.Message.ToString();
            }
        }


        /// <summary>
        /// Carga un objeto DataTable a una tabla en la base de datos usando BulkInsert
        /// </summary>
        /// <param name="table">Datos a cargar</param>
        /// <param name="connectionString">Cadena de conexion a la base de datos</param>
        /// <param name="tableName">Tabla destino</param>
        public void BulkInsertMapped(DataTable table, string connectionString, string tableName)
        {
            // No column list is accepted here. Every column of the table is mapped by its own
            // name, so the destination must have a column with each of those names, or
            // WriteToServer fails.
            try
            {
                // Se inicializan variables
                Error = EmbeddedDataReader.ReadInt32(7326);
                Mensaje = "";

                // Si la lista de entrada es nula, indica error
                if (ArgumentGuard.IsEmpty(table))
                {
                    // Error
                    Error = EmbeddedDataReader.ReadInt32(7330);
                    Mensaje += EmbeddedStringReader.ReadString(22117) + tableName;
                    Mensaje += EmbeddedStringReader.ReadString(20771);
                    Mensaje += EmbeddedStringReader.ReadString(22130);
                    Mensaje += EmbeddedStringReader.ReadString(20771);
                }
                else
                {
                    // Conexion con SQL Server
                    using (SqlConnection conexion = new SqlConnection(connectionString))
                    {
                        conexion.Open();

                        string nombreTransaccion = AppPaths.GetApplicationName(EmbeddedDataReader.ReadInt32(7334) != 0);

                        using (SqlTransaction transaccion = conexion.BeginTransaction((IsolationLevel)EmbeddedDataReader.ReadInt32(7338), nombreTransaccion))
                        {
                            using (SqlBulkCopy bulkCopy = new SqlBulkCopy(conexion, (SqlBulkCopyOptions)EmbeddedDataReader.ReadInt32(7342), transaccion))
                            {
                                short estado = (short)EmbeddedDataReader.ReadInt32(7346);

                                try
                                {
                                    // En este caso cargo todas las columnas que el objeto entrante tenga y que coincidan en nombre con la tabla,
                                    // mapeando cada columna por su nombre.

                                    bulkCopy.ColumnMappings.Clear();
                                    // The mappings are built from the DataTable's columns, so any
                                    // extra column in the source makes the copy fail instead of
                                    // being skipped. Clear runs first so that only these mappings
                                    // are used.
                                    EnumerableExtensions.ForEachItem<DataColumn>(EnumerableExtensions.CastEach<DataColumn>(table.Columns), k => bulkCopy.ColumnMappings.Add(new SqlBulkCopyColumnMapping(k.ColumnName, k.ColumnName)));

                                    bulkCopy.DestinationTableName = tableName;
                                    bulkCopy.BulkCopyTimeout = EmbeddedDataReader.ReadInt32(7350);
                                    bulkCopy.BatchSize = EmbeddedDataReader.ReadInt32(7354);
                                    // All rows are sent in batches inside the single transaction.
                                    bulkCopy.WriteToServer(table);

                                    estado = (short)EmbeddedDataReader.ReadInt32(7358);

                                    transaccion.Commit();
                                }
                                catch (SqlException ex)
                                {
                                    // Error
                                    Error = EmbeddedDataReader.ReadInt32(7362);
                                    Mensaje += EmbeddedStringReader.ReadString(22117) + tableName;
                                    Mensaje += EmbeddedStringReader.ReadString(20771);
                                    Mensaje += ex.Message.ToString();
                                    Mensaje += EmbeddedStringReader.ReadString(20771);

                                    // Verifica si la violacion de llave primaria se dio en la informcacion
                                    if (ex.Message.Contains(EmbeddedStringReader.ReadString(22193)))
                                    {
                                        // Expresion regular para obtener el indice de la fila
                                        string patron = EmbeddedStringReader.ReadString(22320);
                                        System.Text.RegularExpressions.Match coincidencia = System.Text.RegularExpressions.Regex.Match(ex.Message.ToString(), patron);

                                        // Obtengo el valor de la fila que regreso el eror de PK
                                        int indiceFila = (Convert.ToInt32(coincidencia.Value) - EmbeddedDataReader.ReadInt32(7366));

                                        // Obtengo las filas con la infromacion que se estaba cargando
                                        FieldInfo campoFilas = typeof(SqlBulkCopy).GetField(EmbeddedStringReader.ReadString(22327), (BindingFlags)EmbeddedDataReader.ReadInt32(7370));
                                        object filasCargadas = campoFilas.GetValue(bulkCopy);
                                        object[] registros = ((object[])filasCargadas.GetType().GetField(EmbeddedStringReader.ReadString(22370), (BindingFlags)EmbeddedDataReader.ReadInt32(7374)).GetValue(filasCargadas));

                                        // En este objeto tengos los valores que se estaban cargando
                                        FieldInfo campoRegistro = registros[indiceFila].GetType().GetField(EmbeddedStringReader.ReadString(22383), (BindingFlags)EmbeddedDataReader.ReadInt32(7378));
                                        object registro = campoRegistro.GetValue(registros[indiceFila]);

                                        // Obtengo las columnas PK y sus valores para devolver los datos que estan disparando el error
                                        object columnasPk = registro.GetType().GetField(EmbeddedStringReader.ReadString(22402), (BindingFlags)EmbeddedDataReader.ReadInt32(7382)).GetValue(registro);
                                        object valoresPk = registro.GetType().GetField(EmbeddedStringReader.ReadString(22415), (BindingFlags)EmbeddedDataReader.ReadInt32(7386)).GetValue(registro);
                                        Mensaje += string.Format(EmbeddedStringReader.ReadString(22428), columnasPk, valoresPk);

                                        campoFilas = null;
                                        campoRegistro = null;
                                    }

                                    // An explicit rollback is issued only when the status still
                                    // holds the compared value.
                                    if (estado == EmbeddedDataReader.ReadInt32(7390))
                                    {
                                        transaccion.Rollback(nombreTransaccion);
                                    }
                                }
                                finally
                                {
                                    if (bulkCopy != null)
                                    {
                                        (bulkCopy as IDisposable).Dispose();
                                        bulkCopy.Close();
                                    }
                                }
                            }
                            if (transaccion != null)
                            {
                                transaccion.Dispose();
                            }
                        }

                        // Se liberan y destruyen los objetos
                        conexion.Dispose();
                        conexion.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                // Error
                Error = EmbeddedDataReader.ReadInt32(7394);
                // Appended after any text from the bulk copy handler.
                Mensaje += EmbeddedStringReader.ReadString(22543) + ex.Message.ToString();
            }
        }


        /// <summary>
        /// Carga un objeto DataTable a una tabla en la base de datos usando BulkInsert
        /// </summary>
        /// <param name="table">Datos a cargar</param>
        /// <param name="server">IP ó host del servidor de base de datos</param>
        /// <param name="database">Nombre de la base de datos</param>
        /// <param name="user">Usuario de conexion a la base de datos</param>
        /// <param name="password">Password la base de datos</param>
        /// <param name="tableName">Tabla destino</param>
        public void BulkInsertMappedFromParts(DataTable table, string server, string database, string user, string password, string tableName)
        {
            // This is the name-mapped DataTable load with the connection string built from its
            // parts. Empty parts end up in the outer handler.
            try
            {
                // Se inicializan variables
                Error = EmbeddedDataReader.ReadInt32(7398);
                Mensaje = "";

                // Si la lista de entrada es nula, indica error
                if (ArgumentGuard.IsEmpty(table))
                {
                    // Error
                    Error = EmbeddedDataReader.ReadInt32(7402);
                    Mensaje += EmbeddedStringReader.ReadString(22117) + tableName;
                    Mensaje += EmbeddedStringReader.ReadString(20771);
                    Mensaje += EmbeddedStringReader.ReadString(22130);
                    Mensaje += EmbeddedStringReader.ReadString(20771);
                }
                else
                {
                    // Conexion con SQL Server
                    using (SqlConnection conexion = new SqlConnection(BuildConnectionString(server, database, user, password)))
                    {
                        conexion.Open();

                        string nombreTransaccion = AppPaths.GetApplicationName(EmbeddedDataReader.ReadInt32(7406) != 0);

                        using (SqlTransaction transaccion = conexion.BeginTransaction((IsolationLevel)EmbeddedDataReader.ReadInt32(7410), nombreTransaccion))
                        {
                            using (SqlBulkCopy bulkCopy = new SqlBulkCopy(conexion, (SqlBulkCopyOptions)EmbeddedDataReader.ReadInt32(7414), transaccion))
                            {
                                short estado = (short)EmbeddedDataReader.ReadInt32(7418);

                                try
                                {
                                    // En este caso cargo todas las columnas que el objeto entrante tenga y que coincidan en nombre con la tabla,
                                    // mapeando cada columna por su nombre.

                                    bulkCopy.ColumnMappings.Clear();
                                    // Every source column is mapped by name, and all of them must
                                    // exist in the destination table.
                                    EnumerableExtensions.ForEachItem<DataColumn>(EnumerableExtensions.CastEach<DataColumn>(table.Columns), k => bulkCopy.ColumnMappings.Add(new SqlBulkCopyColumnMapping(k.ColumnName, k.ColumnName)));

                                    bulkCopy.DestinationTableName = tableName;
                                    bulkCopy.BulkCopyTimeout = EmbeddedDataReader.ReadInt32(7422);
                                    bulkCopy.BatchSize = EmbeddedDataReader.ReadInt32(7426);
                                    bulkCopy.WriteToServer(table);

                                    estado = (short)EmbeddedDataReader.ReadInt32(7430);

                                    transaccion.Commit();
                                }
                                catch (SqlException ex)
                                {
                                    // Error
                                    Error = EmbeddedDataReader.ReadInt32(7434);
                                    Mensaje += EmbeddedStringReader.ReadString(22117) + tableName;
                                    Mensaje += EmbeddedStringReader.ReadString(20771);
                                    Mensaje += ex.Message.ToString();
                                    Mensaje += EmbeddedStringReader.ReadString(20771);

                                    // Verifica si la violacion de llave primaria se dio en la informcacion
                                    if (ex.Message.Contains(EmbeddedStringReader.ReadString(22193)))
                                    {
                                        // Expresion regular para obtener el indice de la fila
                                        string patron = EmbeddedStringReader.ReadString(22320);
                                        System.Text.RegularExpressions.Match coincidencia = System.Text.RegularExpressions.Regex.Match(ex.Message.ToString(), patron);

                                        // Obtengo el valor de la fila que regreso el eror de PK
                                        int indiceFila = (Convert.ToInt32(coincidencia.Value) - EmbeddedDataReader.ReadInt32(7438));

                                        // Obtengo las filas con la infromacion que se estaba cargando
                                        FieldInfo campoFilas = typeof(SqlBulkCopy).GetField(EmbeddedStringReader.ReadString(22327), (BindingFlags)EmbeddedDataReader.ReadInt32(7442));
                                        object filasCargadas = campoFilas.GetValue(bulkCopy);
                                        object[] registros = ((object[])filasCargadas.GetType().GetField(EmbeddedStringReader.ReadString(22370), (BindingFlags)EmbeddedDataReader.ReadInt32(7446)).GetValue(filasCargadas));

                                        // En este objeto tengos los valores que se estaban cargando
                                        FieldInfo campoRegistro = registros[indiceFila].GetType().GetField(EmbeddedStringReader.ReadString(22383), (BindingFlags)EmbeddedDataReader.ReadInt32(7450));
                                        object registro = campoRegistro.GetValue(registros[indiceFila]);

                                        // Obtengo las columnas PK y sus valores para devolver los datos que estan disparando el error
                                        object columnasPk = registro.GetType().GetField(EmbeddedStringReader.ReadString(22402), (BindingFlags)EmbeddedDataReader.ReadInt32(7454)).GetValue(registro);
                                        object valoresPk = registro.GetType().GetField(EmbeddedStringReader.ReadString(22415), (BindingFlags)EmbeddedDataReader.ReadInt32(7458)).GetValue(registro);
                                        Mensaje += string.Format(EmbeddedStringReader.ReadString(22428), columnasPk, valoresPk);

                                        campoFilas = null;
                                        campoRegistro = null;
                                    }

                                    // An explicit rollback is issued only when the status still
                                    // holds the compared value.
                                    if (estado == EmbeddedDataReader.ReadInt32(7462))
                                    {
                                        transaccion.Rollback(nombreTransaccion);
                                    }
                                }
                                finally
                                {
                                    if (bulkCopy != null)
                                    {
                                        (bulkCopy as IDisposable).Dispose();
                                        bulkCopy.Close();
                                    }
                                }
                            }
                            if (transaccion != null)
                            {
                                transaccion.Dispose();
                            }
                        }

                        // Se liberan y destruyen los objetos
                        conexion.Dispose();
                        conexion.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                // Error
                Error = EmbeddedDataReader.ReadInt32(7466);
                // This also collects argument errors raised by BuildConnectionString.
                Mensaje += EmbeddedStringReader.ReadString(22543) + ex.Message.ToString();
            }
        }

    }

}
