/*
 * Runs SQL scripts against a database through a DataHelper and reports the outcome through the
 * inherited status members rather than by throwing. Each result shape (non-query count, DataSet,
 * scalar string, single object, list, paged list) has a core overload that takes a connection
 * string and a script. A second overload first wraps the script with a database-qualifying
 * template. A third also builds the connection string from server, database, user and password
 * with BuildScript. Every core method calls SetResult, opens a new helper, records failures with
 * SetError or SetWarning and disposes the helper in a finally block. The JSON and TJsonHelper_DTO
 * wrappers serialize a result only when IsSuccessStatus holds after the call.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Runtime.Serialization;

using App.Extensions;

using BraneNix.DTO;

namespace BraneNix.DAL {
    /// <summary>
    /// SetResult, SetError, SetWarning, IsSuccessStatus and SerializeWithOptions come from
    /// TInfoEstatus_DTO, and each method here writes its outcome through them. A caller has to read
    /// the status after each call, because failures inside the query code are recorded there
    /// instead of being rethrown.
    /// </summary>
    [DataContract()]
    internal class TBase_ExecScript_DAL : TInfoEstatus_DTO {

        #region Constructor

        public TBase_ExecScript_DAL() {
        }

        ~TBase_ExecScript_DAL() {
        }

        #endregion

        #region Scripts

        /// <summary>
        /// Builds the connection string that the server-argument overloads hand to the helper. It
        /// joins eight embedded template fragments, then swaps five placeholder tokens for the
        /// server, database, user, password and a generated identifier. Its result is passed as
        /// ConectionStringServer, or assigned directly to the helper's ConnectionString.
        /// </summary>
        public virtual string BuildScript(string Server, string bd, string Server_User, string Server_Password) {

            #region Validar

            // The four checks run in argument order, before any template text is read. Each empty
            // argument is passed with its own embedded message to
            // ExceptionFactory.ArgumentNullError.
            if (ArgumentGuard.IsEmpty(Server)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21630)); }
            if (ArgumentGuard.IsEmpty(bd)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21649)); }
            if (ArgumentGuard.IsEmpty(Server_User)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21656)); }
            if (ArgumentGuard.IsEmpty(Server_Password)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21673)); }

            #endregion

            string returnScript = "";

            // The identifier parts go into an array whose length and slot positions both come from
            // the embedded data table. string.Concat joins the slots in index order, not in the
            // order the assignments appear below.
            string[] sqlIDParts = new string[EmbeddedDataReader.ReadInt32(7782)];
            sqlIDParts[EmbeddedDataReader.ReadInt32(7786)] = bd;
            // The same embedded fragment is read into two slots, one on each side of the
            // timestamp.
            sqlIDParts[EmbeddedDataReader.ReadInt32(7790)] = EmbeddedStringReader.ReadString(21686);
            // DateTime.Now is formatted with an embedded format string, so the identifier depends
            // on the moment of the call. Two connection strings built at different times differ
            // even when the four arguments are identical.
            sqlIDParts[EmbeddedDataReader.ReadInt32(7794)] = DateTime.Now.ToString(EmbeddedStringReader.ReadString(21689));
            sqlIDParts[EmbeddedDataReader.ReadInt32(7798)] = EmbeddedStringReader.ReadString(21686);
            // The application name comes from AppPaths with a boolean flag read from the data
            // table. BuildQualifiedName reads its own flag from a different entry.
            sqlIDParts[EmbeddedDataReader.ReadInt32(7802)] = AppPaths.GetApplicationName(EmbeddedDataReader.ReadInt32(7806) != 0);
            string sqlID = string.Concat(sqlIDParts);

            // The template is assembled by appending fragments in this fixed order. A placeholder
            // token that ends up absent from the joined text is simply not replaced, because
            // string.Replace leaves the string unchanged when the token is not found.
            returnScript = EmbeddedStringReader.ReadString(21718);
            returnScript += EmbeddedStringReader.ReadString(21763);
            returnScript += EmbeddedStringReader.ReadString(21804);
            returnScript += EmbeddedStringReader.ReadString(21857);
            returnScript += EmbeddedStringReader.ReadString(21892);
            returnScript += EmbeddedStringReader.ReadString(21925);
            returnScript += EmbeddedStringReader.ReadString(21974);
            returnScript += EmbeddedStringReader.ReadString(22019);

            // The replacements run one after another over the same growing string, so every later
            // step also searches text inserted by an earlier step. For example, a Server value
            // that itself contained the database placeholder token would be rewritten by the next
            // line. The generated identifier is substituted last.
            returnScript = returnScript.Replace(EmbeddedStringReader.ReadString(22048), Server);
            returnScript = returnScript.Replace(EmbeddedStringReader.ReadString(22067), bd);
            returnScript = returnScript.Replace(EmbeddedStringReader.ReadString(22074), Server_User);
            returnScript = returnScript.Replace(EmbeddedStringReader.ReadString(22091), Server_Password);
            returnScript = returnScript.Replace(EmbeddedStringReader.ReadString(22104), sqlID);

            return returnScript;
        }

        /// <summary>
        /// Wraps a script in an embedded template that has a database placeholder and a script
        /// placeholder. The database name is substituted first and the script last, so placeholder
        /// tokens inside the script text are left as they are. The DataSet, object, list, scalar
        /// and paged overloads use this method when usarBd is true.
        /// </summary>
        public virtual string QualifyName(string bd, string strScriptSQL) {
            string returnScript = EmbeddedStringReader.ReadString(22733);

            // The placeholder read here is shared with BuildQualifiedName.
            returnScript = returnScript.Replace(EmbeddedStringReader.ReadString(25345), bd);
            // The script placeholder read here is the same token used by NormalizeValue,
            // NormalizeTemplate and BuildQualifiedName.
            returnScript = returnScript.Replace(EmbeddedStringReader.ReadString(25352), strScriptSQL);

            return returnScript;
        }

        /// <summary>
        /// Inserts the script into a second embedded template, using the same script placeholder as
        /// QualifyName. ExecuteStringQuery calls this before QualifyName, so the result of this
        /// wrap becomes the inner script of the qualifying template.
        /// </summary>
        public virtual string NormalizeValue(string strScriptSQL) {
            string returnScript = EmbeddedStringReader.ReadString(25365);

            returnScript = returnScript.Replace(EmbeddedStringReader.ReadString(25352), strScriptSQL);

            return returnScript;
        }

        /// <summary>
        /// Same shape as NormalizeValue but with a different embedded template. ExecuteTextQuery
        /// applies it at the same point, before any qualifying by database.
        /// </summary>
        public virtual string NormalizeTemplate(string strScriptSQL) {
            string returnScript = EmbeddedStringReader.ReadString(26087);

            returnScript = returnScript.Replace(EmbeddedStringReader.ReadString(25352), strScriptSQL);

            return returnScript;
        }

        /// <summary>
        /// Works like QualifyName but uses its own template and fills a third placeholder with the
        /// application name. Only the ExecuteCommandCount overloads call this method; the DataSet,
        /// object, list, scalar and paged families use QualifyName instead.
        /// </summary>
        public virtual string BuildQualifiedName(string bd, string strScriptSQL) {
            string appName = AppPaths.GetApplicationName(EmbeddedDataReader.ReadInt32(7810) != 0);
            string returnScript = EmbeddedStringReader.ReadString(26851);

            returnScript = returnScript.Replace(EmbeddedStringReader.ReadString(25345), bd);
            // appName is placed between two copies of one embedded fragment, read once for each
            // side. The script is substituted last, so its contents are not scanned by the earlier
            // replacements.
            returnScript = returnScript.Replace(EmbeddedStringReader.ReadString(30323), EmbeddedStringReader.ReadString(30348) + appName + EmbeddedStringReader.ReadString(30348));
            returnScript = returnScript.Replace(EmbeddedStringReader.ReadString(25352), strScriptSQL);

            return returnScript;
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado
        /// </summary>
        public virtual bool ExecuteCommand(string ConectionStringServer) {

            #region Validar

            // Opens a connection with the given string and reports whether it opened; no script is
            // run in this method. The returned flag starts from a data-table entry and is replaced
            // by other entries when the helper reports an error code or Open throws.
            if (ArgumentGuard.IsEmpty(ConectionStringServer)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30351)); }

            #endregion

            // SetResult runs before any connection work, ahead of every SetError or SetWarning
            // this method may call.
            SetResult();

            bool exec = EmbeddedDataReader.ReadInt32(7814) != 0;

            // A new DataHelper is created on every call, at a level read from the data table. The
            // outer finally disposes it even when an exception escapes the inner catch, because
            // the finally wraps the whole inner try.
            IDatabase QueryClass = new DataHelper((Level)EmbeddedDataReader.ReadInt32(7818));

            try {
                try {
                    QueryClass.ConnectionString = ConectionStringServer;
                    QueryClass.Open();

                    // Here a non-zero helper error means failure, the reverse test of the other
                    // methods. exec keeps its initial value only when the connection opens
                    // cleanly.
                    if (QueryClass.Error != EmbeddedDataReader.ReadInt32(7822)) {
                        exec = EmbeddedDataReader.ReadInt32(7826) != 0;
                        // The message puts an embedded prefix before the helper's Exception text.
                        // Every method here uses this same prefix when Open leaves an error code.
                        SetError(QueryClass.Error, EmbeddedStringReader.ReadString(30360) + QueryClass.Exception);
                    }
                } catch (Exception ex) {
                    // An exception from assigning the connection string or from Open is recorded
                    // with SetError(ex) and not rethrown. The flag then takes the value from
                    // another data-table entry.
                    exec = EmbeddedDataReader.ReadInt32(7830) != 0;
                    SetError(ex);
                }
            } finally {
                QueryClass.Dispose();
            }

            return exec;
        }

        public virtual bool ExecuteCommand(string Server, string bd, string Server_User, string Server_Password) {
            // The connection string passed on is whatever BuildScript produces. The four server
            // arguments are checked there, outside any try block, so its checks reach the caller
            // directly.
            return ExecuteCommand(BuildScript(Server, bd, Server_User, Server_Password));
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado
        /// </summary>
        public virtual int ExecuteCommandCount(string ConectionStringServer, string strScriptSQL) {

            #region Validar

            // Runs the script as a non-query and returns the value ExecuteNonQuery gave. On a
            // failed Open or a caught exception, the return keeps its start value from the data
            // table, so callers must check the status rather than trust the number alone.
            if (ArgumentGuard.IsEmpty(ConectionStringServer)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30351)); }
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            SetResult();

            int retorno = EmbeddedDataReader.ReadInt32(7834);

            IDatabase QueryClass = new DataHelper((Level)EmbeddedDataReader.ReadInt32(7838));

            try {
                try {
                    QueryClass.ConnectionString = ConectionStringServer;
                    QueryClass.Open();

                    // The parameters are created only after the connection opened without an
                    // error code.
                    if (QueryClass.Error == EmbeddedDataReader.ReadInt32(7842)) {
                        // CreateParameters is called with a count from the data table before the
                        // command runs, in every core method that runs one.
                        QueryClass.CreateParameters(EmbeddedDataReader.ReadInt32(7846));

                        try {
                            // The command type is cast from a data-table value. The value returned
                            // is kept in retorno even when the helper then reports an error code.
                            retorno = QueryClass.ExecuteNonQuery((CommandType)EmbeddedDataReader.ReadInt32(7850), strScriptSQL);

                            if (QueryClass.Error != EmbeddedDataReader.ReadInt32(7854)) {
                                // A non-matching error code left on the helper after the call is
                                // recorded with the helper's own Exception text, without the
                                // prefix used for a failed Open.
                                SetError(QueryClass.Error, QueryClass.Exception);
                            }
                        } catch (Exception exQuery) {
                            // An exception from ExecuteNonQuery is recorded with an error code
                            // taken from the data table and only the exception's message. The
                            // outer catch instead passes the whole exception to SetError.
                            SetError(EmbeddedDataReader.ReadInt32(7858), exQuery.Message);
                        }
                    } else {
                        SetError(QueryClass.Error, EmbeddedStringReader.ReadString(30360) + QueryClass.Exception);
                    }
                } catch (Exception ex) {
                    SetError(ex);
                }
            } finally {
                QueryClass.Dispose();
            }

            return retorno;
        }

        public virtual int ExecuteCommandCount(string bd, string ConectionStringServer, string strScriptSQL, bool usarBd = true) {

            #region Validar

            // bd is required here even when usarBd is false. When usarBd is true, the script is
            // wrapped with BuildQualifiedName, which also embeds the application name, before the
            // core overload checks the connection string and the script.
            if (ArgumentGuard.IsEmpty(bd)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21649)); }

            #endregion

            if (usarBd) {
                strScriptSQL = BuildQualifiedName(bd, strScriptSQL);
            }

            return ExecuteCommandCount(ConectionStringServer, strScriptSQL);
        }

        public virtual int ExecuteCommandCount(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, bool usarBd = true) {

            #region Validar

            // Only the script is checked here; the server arguments are checked by BuildScript. bd
            // is still used to build the connection string when usarBd is false.
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            if (usarBd) {
                // Qualifying runs before BuildScript, so the wrapped script is ready before the
                // connection string is generated.
                strScriptSQL = BuildQualifiedName(bd, strScriptSQL);
            }

            return ExecuteCommandCount(BuildScript(Server, bd, Server_User, Server_Password), strScriptSQL);
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado
        /// </summary>
        public virtual DataSet ExecuteDataSet(string ConectionStringServer, string strScriptSQL, bool validarRegistros = true) {

            #region Validar

            // Fills a DataSet from the script and sorts the result into three outcomes. A helper
            // error code becomes an error. A DataSet that ArgumentGuard finds empty also becomes
            // an error. A table without rows becomes only a warning, and only when
            // validarRegistros is set.
            if (ArgumentGuard.IsEmpty(ConectionStringServer)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30351)); }
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            SetResult();

            // ds starts as an empty DataSet. That is what the caller gets back when Open fails, or
            // when an exception is caught before the helper returns a set.
            DataSet ds = new DataSet();

            IDatabase QueryClass = new DataHelper((Level)EmbeddedDataReader.ReadInt32(7862));

            try {
                try {
                    QueryClass.ConnectionString = ConectionStringServer;
                    QueryClass.Open();

                    if (QueryClass.Error == EmbeddedDataReader.ReadInt32(7866)) {
                        QueryClass.CreateParameters(EmbeddedDataReader.ReadInt32(7870));

                        // The DataSet returned by the helper replaces the start value before its
                        // error code is examined.
                        ds = QueryClass.ExecuteDataSet((CommandType)EmbeddedDataReader.ReadInt32(7874), strScriptSQL);

                        if (QueryClass.Error != EmbeddedDataReader.ReadInt32(7878)) {
                            SetError(QueryClass.Error, QueryClass.Exception);

                        } else if (ArgumentGuard.IsEmptyDataSet(ds, EmbeddedDataReader.ReadInt32(7882) != 0)) {
                            // ArgumentGuard.IsEmptyDataSet takes a flag from the data table as its
                            // second argument. This branch records an error with an embedded
                            // message, not a warning.
                            SetError(EmbeddedStringReader.ReadString(21309));
                        } else {
                            if (validarRegistros) {
                                // Only one table is checked for rows, the one at an index read
                                // from the data table; no other table in the set is inspected.
                                // With validarRegistros false, the row check is skipped and an
                                // empty table passes without any message.
                                if (ArgumentGuard.HasNoRows(ds.Tables[EmbeddedDataReader.ReadInt32(7886)])) {
                                    SetWarning(EmbeddedStringReader.ReadString(30406));
                                }
                            }
                        }
                    } else {
                        SetError(QueryClass.Error, EmbeddedStringReader.ReadString(30360) + QueryClass.Exception);
                    }
                } catch (Exception ex) {
                    SetError(ex);
                }
            } finally {
                QueryClass.Dispose();
            }

            return ds;
        }

        public virtual DataSet ExecuteDataSet(string bd, string ConectionStringServer, string strScriptSQL, bool usarBd = true, bool validarRegistros = true) {

            #region Validar

            // Qualifies with QualifyName rather than BuildQualifiedName, so no application name is
            // added. bd is required even when usarBd is false.
            if (ArgumentGuard.IsEmpty(bd)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21649)); }

            #endregion

            if (usarBd) {
                strScriptSQL = QualifyName(bd, strScriptSQL);
            }

            return ExecuteDataSet(ConectionStringServer, strScriptSQL, validarRegistros);
        }

        public virtual DataSet ExecuteDataSet(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, bool usarBd = true, bool validarRegistros = true) {

            #region Validar

            // Only the script is checked here; the connection arguments are checked inside
            // BuildScript. The script is qualified before the connection string is built.
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            if (usarBd) {
                strScriptSQL = QualifyName(bd, strScriptSQL);
            }

            return ExecuteDataSet(BuildScript(Server, bd, Server_User, Server_Password), strScriptSQL, validarRegistros);
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado
        /// </summary>
        public virtual string ExecuteStringQuery(string ConectionStringServer, string strScriptSQL) {

            #region Validar

            // Unlike the DataSet, object and list families, the three scalar overloads do not
            // delegate to one another. Each one repeats the connection and error handling and
            // wraps the script with NormalizeValue itself, so a change to this sequence has to be
            // made in all three.
            if (ArgumentGuard.IsEmpty(ConectionStringServer)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30351)); }
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            SetResult();

            // strReturn stays an empty string when Open fails or an exception is caught before the
            // scalar is read.
            string strReturn = "";

            IDatabase QueryClass = new DataHelper((Level)EmbeddedDataReader.ReadInt32(7890));

            try {
                try {
                    // The wrap happens inside the try block, so any exception raised while it runs
                    // is recorded with SetError instead of reaching the caller.
                    strScriptSQL = NormalizeValue(strScriptSQL);

                    QueryClass.ConnectionString = ConectionStringServer;
                    QueryClass.Open();

                    if (QueryClass.Error == EmbeddedDataReader.ReadInt32(7894)) {
                        QueryClass.CreateParameters(EmbeddedDataReader.ReadInt32(7898));

                        try {
                            // The scalar is cast straight to string. A null scalar gives null, and
                            // a value of another type throws InvalidCastException. The catch below
                            // turns either a query failure or a cast failure into a warning rather
                            // than an error.
                            strReturn = (string)QueryClass.ExecuteScalar((CommandType)EmbeddedDataReader.ReadInt32(7902), strScriptSQL);
                        } catch (Exception) {
                            // The caught exception is discarded. The warning uses a code from the
                            // data table and an embedded message, so the underlying cause is not
                            // kept in the status.
                            SetWarning(EmbeddedDataReader.ReadInt32(7906), EmbeddedStringReader.ReadString(30471));
                        }
                    } else {
                        SetError(QueryClass.Error, EmbeddedStringReader.ReadString(30360) + QueryClass.Exception);
                    }
                } catch (Exception ex) {
                    SetError(ex);
                }
            } finally {
                QueryClass.Dispose();
            }

            return strReturn;
        }

        public virtual string ExecuteStringQuery(string bd, string ConectionStringServer, string strScriptSQL, bool usarBd = true) {

            #region Validar

            // All three strings are checked here because this overload runs the query itself
            // instead of calling the core overload.
            if (ArgumentGuard.IsEmpty(bd)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21649)); }
            if (ArgumentGuard.IsEmpty(ConectionStringServer)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30351)); }
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            SetResult();

            string strReturn = "";

            IDatabase QueryClass = new DataHelper((Level)EmbeddedDataReader.ReadInt32(7910));

            try {
                try {
                    // Wrapping order matters. For a script S, the result is the qualifying
                    // template around the value template around S, not the other way round.
                    strScriptSQL = NormalizeValue(strScriptSQL);

                    if (usarBd) {
                        strScriptSQL = QualifyName(bd, strScriptSQL);
                    }

                    QueryClass.ConnectionString = ConectionStringServer;
                    QueryClass.Open();

                    if (QueryClass.Error == EmbeddedDataReader.ReadInt32(7914)) {
                        QueryClass.CreateParameters(EmbeddedDataReader.ReadInt32(7918));

                        try {
                            strReturn = (string)QueryClass.ExecuteScalar((CommandType)EmbeddedDataReader.ReadInt32(7922), strScriptSQL);
                        } catch (Exception) {
                            SetWarning(EmbeddedDataReader.ReadInt32(7926), EmbeddedStringReader.ReadString(30471));
                        }
                    } else {
                        SetError(QueryClass.Error, EmbeddedStringReader.ReadString(30360) + QueryClass.Exception);
                    }
                } catch (Exception ex) {
                    SetError(ex);
                }
            } finally {
                QueryClass.Dispose();
            }

            return strReturn;
        }

        public virtual string ExecuteStringQuery(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, bool usarBd = true) {

            #region Validar

            // Only the script is checked before the try. BuildScript runs inside it here, so any
            // exception it raises is recorded with SetError instead of reaching the caller. That
            // differs from the overloads that call BuildScript before the core method.
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            SetResult();

            string strReturn = "";

            IDatabase QueryClass = new DataHelper((Level)EmbeddedDataReader.ReadInt32(7930));

            try {
                try {
                    strScriptSQL = NormalizeValue(strScriptSQL);

                    if (usarBd) {
                        strScriptSQL = QualifyName(bd, strScriptSQL);
                    }

                    // The connection string is built only after the script has been wrapped, and
                    // BuildScript generates a fresh identifier on each call.
                    QueryClass.ConnectionString = BuildScript(Server, bd, Server_User, Server_Password);
                    QueryClass.Open();

                    if (QueryClass.Error == EmbeddedDataReader.ReadInt32(7934)) {
                        QueryClass.CreateParameters(EmbeddedDataReader.ReadInt32(7938));

                        try {
                            strReturn = (string)QueryClass.ExecuteScalar((CommandType)EmbeddedDataReader.ReadInt32(7942), strScriptSQL);
                        } catch (Exception) {
                            // As in the other scalar overloads, a query or cast failure becomes a
                            // warning, and strReturn keeps whatever value it had before the failed
                            // call.
                            SetWarning(EmbeddedDataReader.ReadInt32(7946), EmbeddedStringReader.ReadString(30471));
                        }
                    } else {
                        SetError(QueryClass.Error, EmbeddedStringReader.ReadString(30360) + QueryClass.Exception);
                    }
                } catch (Exception ex) {
                    SetError(ex);
                }
            } finally {
                QueryClass.Dispose();
            }

            return strReturn;
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado
        /// </summary>
        public virtual string ExecuteTextQuery(string ConectionStringServer, string strScriptSQL) {

            #region Validar

            // Same flow as ExecuteStringQuery, except that the script is wrapped with
            // NormalizeTemplate instead of NormalizeValue. The scalar is again cast to string, and
            // a cast or query exception is turned into a warning.
            if (ArgumentGuard.IsEmpty(ConectionStringServer)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30351)); }
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            SetResult();

            string strReturn = "";

            IDatabase QueryClass = new DataHelper((Level)EmbeddedDataReader.ReadInt32(7950));

            try {
                try {
                    strScriptSQL = NormalizeTemplate(strScriptSQL);

                    QueryClass.ConnectionString = ConectionStringServer;
                    QueryClass.Open();

                    if (QueryClass.Error == EmbeddedDataReader.ReadInt32(7954)) {
                        QueryClass.CreateParameters(EmbeddedDataReader.ReadInt32(7958));

                        try {
                            // A null scalar becomes a null return, while a non-string scalar
                            // throws on the cast and is handled by the catch.
                            strReturn = (string)QueryClass.ExecuteScalar((CommandType)EmbeddedDataReader.ReadInt32(7962), strScriptSQL);
                        } catch (Exception) {
                            SetWarning(EmbeddedDataReader.ReadInt32(7966), EmbeddedStringReader.ReadString(30471));
                        }
                    } else {
                        SetError(QueryClass.Error, EmbeddedStringReader.ReadString(30360) + QueryClass.Exception);
                    }
                } catch (Exception ex) {
                    SetError(ex);
                }
            } finally {
                QueryClass.Dispose();
            }

            return strReturn;
        }

        public virtual string ExecuteTextQuery(string bd, string ConectionStringServer, string strScriptSQL, bool usarBd = true) {

            #region Validar

            // Checks all three strings because it runs the query itself instead of delegating.
            // usarBd only decides whether QualifyName wraps the already normalized script.
            if (ArgumentGuard.IsEmpty(bd)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21649)); }
            if (ArgumentGuard.IsEmpty(ConectionStringServer)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30351)); }
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            SetResult();

            string strReturn = "";

            IDatabase QueryClass = new DataHelper((Level)EmbeddedDataReader.ReadInt32(7970));

            try {
                try {
                    // NormalizeTemplate is applied before QualifyName, so the qualifying template
                    // ends up outermost.
                    strScriptSQL = NormalizeTemplate(strScriptSQL);

                    if (usarBd) {
                        strScriptSQL = QualifyName(bd, strScriptSQL);
                    }

                    QueryClass.ConnectionString = ConectionStringServer;
                    QueryClass.Open();

                    if (QueryClass.Error == EmbeddedDataReader.ReadInt32(7974)) {
                        QueryClass.CreateParameters(EmbeddedDataReader.ReadInt32(7978));

                        try {
                            strReturn = (string)QueryClass.ExecuteScalar((CommandType)EmbeddedDataReader.ReadInt32(7982), strScriptSQL);
                        } catch (Exception) {
                            SetWarning(EmbeddedDataReader.ReadInt32(7986), EmbeddedStringReader.ReadString(30471));
                        }
                    } else {
                        SetError(QueryClass.Error, EmbeddedStringReader.ReadString(30360) + QueryClass.Exception);
                    }
                } catch (Exception ex) {
                    SetError(ex);
                }
            } finally {
                QueryClass.Dispose();
            }

            return strReturn;
        }

        public virtual string ExecuteTextQuery(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, bool usarBd = true) {

            #region Validar

            // As in the matching scalar overload, only the script is checked before the try, and
            // BuildScript's own checks run inside it.
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            SetResult();

            string strReturn = "";

            IDatabase QueryClass = new DataHelper((Level)EmbeddedDataReader.ReadInt32(7990));

            try {
                try {
                    strScriptSQL = NormalizeTemplate(strScriptSQL);

                    if (usarBd) {
                        strScriptSQL = QualifyName(bd, strScriptSQL);
                    }

                    // BuildScript is called after both wraps, so the connection string is built
                    // last, just before Open.
                    QueryClass.ConnectionString = BuildScript(Server, bd, Server_User, Server_Password);
                    QueryClass.Open();

                    if (QueryClass.Error == EmbeddedDataReader.ReadInt32(7994)) {
                        QueryClass.CreateParameters(EmbeddedDataReader.ReadInt32(7998));

                        try {
                            strReturn = (string)QueryClass.ExecuteScalar((CommandType)EmbeddedDataReader.ReadInt32(8002), strScriptSQL);
                        } catch (Exception) {
                            SetWarning(EmbeddedDataReader.ReadInt32(8006), EmbeddedStringReader.ReadString(30471));
                        }
                    } else {
                        SetError(QueryClass.Error, EmbeddedStringReader.ReadString(30360) + QueryClass.Exception);
                    }
                } catch (Exception ex) {
                    SetError(ex);
                }
            } finally {
                QueryClass.Dispose();
            }

            return strReturn;
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado
        /// </summary>
        public virtual T ExecuteObject<T>(string ConectionStringServer, string strScriptSQL, bool validarRegistros = true)
                                                                                                where T : class {

            #region Validar

            // Reads a single entity of type T through the helper's ExecuteSingle. A null entity
            // becomes a warning only when validarRegistros is set. A helper error code becomes an
            // error, while the entity the helper returned is still passed back.
            if (ArgumentGuard.IsEmpty(ConectionStringServer)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30351)); }
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            SetResult();

            // default(T) is null because T is constrained to a class, so a call that fails before
            // ExecuteSingle returns null.
            T dbEntidad = default(T);

            IDatabase QueryClass = new DataHelper((Level)EmbeddedDataReader.ReadInt32(8010));

            try {
                try {
                    QueryClass.ConnectionString = ConectionStringServer;
                    QueryClass.Open();

                    if (QueryClass.Error == EmbeddedDataReader.ReadInt32(8014)) {
                        QueryClass.CreateParameters(EmbeddedDataReader.ReadInt32(8018));

                        dbEntidad = QueryClass.ExecuteSingle<T>((CommandType)EmbeddedDataReader.ReadInt32(8022), strScriptSQL);

                        if (QueryClass.Error != EmbeddedDataReader.ReadInt32(8026)) {
                            SetError(QueryClass.Error, QueryClass.Exception);
                        } else {
                            if (validarRegistros) {
                                // ArgumentGuard.IsNull decides the no-record case. The message is
                                // the same embedded one used for an empty DataSet table and an
                                // empty list.
                                if (ArgumentGuard.IsNull(dbEntidad)) {
                                    SetWarning(EmbeddedStringReader.ReadString(30406));
                                }
                            }
                        }
                    } else {
                        SetError(QueryClass.Error, EmbeddedStringReader.ReadString(30360) + QueryClass.Exception);
                    }
                } catch (Exception ex) {
                    SetError(ex);
                }
            } finally {
                QueryClass.Dispose();
            }

            return dbEntidad;
        }

        public virtual T ExecuteObject<T>(string bd, string ConectionStringServer, string strScriptSQL, bool usarBd = true, bool validarRegistros = true)
                                                                                                where T : class {

            #region Validar

            // bd is required even with usarBd false. The script is qualified with QualifyName
            // before the core overload validates it.
            if (ArgumentGuard.IsEmpty(bd)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21649)); }

            #endregion

            if (usarBd) {
                strScriptSQL = QualifyName(bd, strScriptSQL);
            }

            return ExecuteObject<T>(ConectionStringServer, strScriptSQL, validarRegistros);
        }

        public virtual T ExecuteObject<T>(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, bool usarBd = true, bool validarRegistros = true)
                                                                                                where T : class {

            #region Validar

            // Only the script is checked; BuildScript checks the server arguments before the core
            // overload runs.
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            if (usarBd) {
                strScriptSQL = QualifyName(bd, strScriptSQL);
            }

            return ExecuteObject<T>(BuildScript(Server, bd, Server_User, Server_Password), strScriptSQL, validarRegistros);
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado
        /// </summary>
        public virtual List<T> ExecuteList<T>(string ConectionStringServer, string strScriptSQL, bool validarRegistros = true)
                                                                                                where T : class {

            #region Validar

            // Maps the rows to T through the helper's ExecuteList. retorno starts as an empty
            // list, so a failure before the helper returns leaves the caller with an empty list,
            // not null.
            if (ArgumentGuard.IsEmpty(ConectionStringServer)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30351)); }
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            SetResult();

            List<T> retorno = new List<T>();

            IDatabase QueryClass = new DataHelper((Level)EmbeddedDataReader.ReadInt32(8030));

            try {
                try {
                    QueryClass.ConnectionString = ConectionStringServer;
                    QueryClass.Open();

                    if (QueryClass.Error == EmbeddedDataReader.ReadInt32(8034)) {
                        QueryClass.CreateParameters(EmbeddedDataReader.ReadInt32(8038));

                        // The helper's list replaces the start value before the error code is
                        // examined. After a helper error the caller still receives that list and
                        // must check the status.
                        retorno = QueryClass.ExecuteList<T>((CommandType)EmbeddedDataReader.ReadInt32(8042), strScriptSQL);

                        if (QueryClass.Error != EmbeddedDataReader.ReadInt32(8046)) {
                            SetError(QueryClass.Error, QueryClass.Exception);
                        } else {
                            if (validarRegistros) {
                                // A list that ArgumentGuard finds empty adds a warning only when
                                // validarRegistros is set; otherwise an empty result passes
                                // without a message.
                                if (ArgumentGuard.IsEmpty<T>(retorno)) {
                                    SetWarning(EmbeddedStringReader.ReadString(30406));
                                }
                            }
                        }
                    } else {
                        SetError(QueryClass.Error, EmbeddedStringReader.ReadString(30360) + QueryClass.Exception);
                    }
                } catch (Exception ex) {
                    SetError(ex);
                }
            } finally {
                QueryClass.Dispose();
            }

            return retorno;
        }

        public virtual List<T> ExecuteList<T>(string bd, string ConectionStringServer, string strScriptSQL, bool usarBd = true, bool validarRegistros = true)
                                                                                                where T : class {

            #region Validar

            // bd is required even when usarBd is false; with usarBd true, QualifyName wraps the
            // script.
            if (ArgumentGuard.IsEmpty(bd)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21649)); }

            #endregion

            if (usarBd) {
                strScriptSQL = QualifyName(bd, strScriptSQL);
            }

            return ExecuteList<T>(ConectionStringServer, strScriptSQL, validarRegistros);
        }

        public virtual List<T> ExecuteList<T>(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, bool usarBd = true, bool validarRegistros = true)
                                                                                                where T : class {

            #region Validar

            // Only the script is checked; BuildScript checks the connection arguments after
            // qualifying.
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            if (usarBd) {
                strScriptSQL = QualifyName(bd, strScriptSQL);
            }

            return ExecuteList<T>(BuildScript(Server, bd, Server_User, Server_Password), strScriptSQL, validarRegistros);
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado en JSON
        /// </summary>
        public virtual string ExecuteDataSetJson(string ConectionStringServer, string strScriptSQL, bool validarRegistros = true, bool comprimir = true, bool encriptar = true) {

            // The DataSet is serialized only when IsSuccessStatus holds after the call; otherwise
            // an empty string is returned. comprimir and encriptar are passed unchanged to
            // SerializeWithOptions.
            DataSet ds = ExecuteDataSet(ConectionStringServer, strScriptSQL, validarRegistros);

            return (IsSuccessStatus ? SerializeWithOptions(ds, comprimir, encriptar) : "");
        }

        public virtual string ExecuteDataSetJson(string bd, string ConectionStringServer, string strScriptSQL, bool usarBd = true, bool validarRegistros = true, bool comprimir = true, bool encriptar = true) {

            // The qualifying overload decides, through usarBd, whether QualifyName wraps the
            // script before the query runs.
            DataSet ds = ExecuteDataSet(bd, ConectionStringServer, strScriptSQL, usarBd, validarRegistros);

            return (IsSuccessStatus ? SerializeWithOptions(ds, comprimir, encriptar) : "");
        }

        public virtual string ExecuteDataSetJson(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, bool usarBd = true, bool validarRegistros = true, bool comprimir = true, bool encriptar = true) {

            // The connection string comes from BuildScript inside the DataSet overload, and the
            // same success rule decides between the serialized set and an empty string.
            DataSet ds = ExecuteDataSet(Server, bd, Server_User, Server_Password, strScriptSQL, usarBd, validarRegistros);

            return (IsSuccessStatus ? SerializeWithOptions(ds, comprimir, encriptar) : "");
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado en JSON
        /// </summary>
        public virtual string ExecuteObjectJson<T>(string ConectionStringServer, string strScriptSQL, bool validarRegistros = true, bool comprimir = true, bool encriptar = true)
                                                                                                where T : class {

            // A null entity reaches SerializeWithOptions whenever IsSuccessStatus still holds
            // after the call.
            T dbEntidad = ExecuteObject<T>(ConectionStringServer, strScriptSQL, validarRegistros);

            return (IsSuccessStatus ? SerializeWithOptions(dbEntidad, comprimir, encriptar) : "");
        }

        public virtual string ExecuteObjectJson<T>(string bd, string ConectionStringServer, string strScriptSQL, bool usarBd = true, bool validarRegistros = true, bool comprimir = true, bool encriptar = true)
                                                                                                where T : class {

            // Qualifying and validation happen in the ExecuteObject overload; this wrapper only
            // chooses between the serialized result and an empty string.
            T dbEntidad = ExecuteObject<T>(bd, ConectionStringServer, strScriptSQL, usarBd, validarRegistros);

            return (IsSuccessStatus ? SerializeWithOptions(dbEntidad, comprimir, encriptar) : "");
        }

        public virtual string ExecuteObjectJson<T>(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, bool usarBd = true, bool validarRegistros = true, bool comprimir = true, bool encriptar = true)
                                                                                                where T : class {

            // The connection string is built by BuildScript inside the ExecuteObject overload.
            T dbEntidad = ExecuteObject<T>(Server, bd, Server_User, Server_Password, strScriptSQL, usarBd, validarRegistros);

            return (IsSuccessStatus ? SerializeWithOptions(dbEntidad, comprimir, encriptar) : "");
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado en JSON
        /// </summary>
        public virtual string ExecuteListJson<T>(string ConectionStringServer, string strScriptSQL, bool validarRegistros = true, bool comprimir = true, bool encriptar = true)
                                                                                                where T : class {

            // The list is serialized only when IsSuccessStatus holds, and may be empty when the
            // row check was skipped.
            List<T> retorno = ExecuteList<T>(ConectionStringServer, strScriptSQL, validarRegistros);

            return (IsSuccessStatus ? SerializeWithOptions(retorno, comprimir, encriptar) : "");
        }

        public virtual string ExecuteListJson<T>(string bd, string ConectionStringServer, string strScriptSQL, bool usarBd = true, bool validarRegistros = true, bool comprimir = true, bool encriptar = true)
                                                                                                where T : class {

            // usarBd and validarRegistros are passed straight through to the ExecuteList overload.
            List<T> retorno = ExecuteList<T>(bd, ConectionStringServer, strScriptSQL, usarBd, validarRegistros);

            return (IsSuccessStatus ? SerializeWithOptions(retorno, comprimir, encriptar) : "");
        }

        public virtual string ExecuteListJson<T>(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, bool usarBd = true, bool validarRegistros = true, bool comprimir = true, bool encriptar = true)
                                                                                                where T : class {

            // The connection string is built by BuildScript inside the ExecuteList overload.
            List<T> retorno = ExecuteList<T>(Server, bd, Server_User, Server_Password, strScriptSQL, usarBd, validarRegistros);

            return (IsSuccessStatus ? SerializeWithOptions(retorno, comprimir, encriptar) : "");
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado en JSON para los webServices
        /// </summary>
        public virtual TJsonHelper_DTO ExecuteDataSetHelper(string ConectionStringServer, string strScriptSQL, bool validarRegistros = true, bool comprimir = true, bool encriptar = true) {

            // The same conditional string is wrapped in a new TJsonHelper_DTO, so a failure yields
            // an object around an empty string rather than null.
            DataSet ds = ExecuteDataSet(ConectionStringServer, strScriptSQL, validarRegistros);

            return new TJsonHelper_DTO((IsSuccessStatus ? SerializeWithOptions(ds, comprimir, encriptar) : ""));
        }

        public virtual TJsonHelper_DTO ExecuteDataSetHelper(string bd, string ConectionStringServer, string strScriptSQL, bool usarBd = true, bool validarRegistros = true, bool comprimir = true, bool encriptar = true) {

            // Qualifying is decided by usarBd in the DataSet overload before the result is
            // wrapped.
            DataSet ds = ExecuteDataSet(bd, ConectionStringServer, strScriptSQL, usarBd, validarRegistros);

            return new TJsonHelper_DTO((IsSuccessStatus ? SerializeWithOptions(ds, comprimir, encriptar) : ""));
        }

        public virtual TJsonHelper_DTO ExecuteDataSetHelper(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, bool usarBd = true, bool validarRegistros = true, bool comprimir = true, bool encriptar = true) {

            // The connection string is built by BuildScript inside the DataSet overload.
            DataSet ds = ExecuteDataSet(Server, bd, Server_User, Server_Password, strScriptSQL, usarBd, validarRegistros);

            return new TJsonHelper_DTO((IsSuccessStatus ? SerializeWithOptions(ds, comprimir, encriptar) : ""));
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado en JSON para los webServices
        /// </summary>
        public virtual TJsonHelper_DTO ExecuteObjectHelper<T>(string ConectionStringServer, string strScriptSQL, bool validarRegistros = true, bool comprimir = true, bool encriptar = true)
                                                                                                where T : class {

            // The entity is serialized and wrapped only on success; otherwise the wrapper holds an
            // empty string.
            T dbEntidad = ExecuteObject<T>(ConectionStringServer, strScriptSQL, validarRegistros);

            return new TJsonHelper_DTO((IsSuccessStatus ? SerializeWithOptions(dbEntidad, comprimir, encriptar) : ""));
        }

        public virtual TJsonHelper_DTO ExecuteObjectHelper<T>(string bd, string ConectionStringServer, string strScriptSQL, bool usarBd = true, bool validarRegistros = true, bool comprimir = true, bool encriptar = true)
                                                                                                where T : class {

            // usarBd and validarRegistros are passed through to the ExecuteObject overload.
            T dbEntidad = ExecuteObject<T>(bd, ConectionStringServer, strScriptSQL, usarBd, validarRegistros);

            return new TJsonHelper_DTO((IsSuccessStatus ? SerializeWithOptions(dbEntidad, comprimir, encriptar) : ""));
        }

        public virtual TJsonHelper_DTO ExecuteObjectHelper<T>(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, bool usarBd = true, bool validarRegistros = true, bool comprimir = true, bool encriptar = true)
                                                                                                where T : class {

            // The connection string is built by BuildScript inside the ExecuteObject overload.
            T dbEntidad = ExecuteObject<T>(Server, bd, Server_User, Server_Password, strScriptSQL, usarBd, validarRegistros);

            return new TJsonHelper_DTO((IsSuccessStatus ? SerializeWithOptions(dbEntidad, comprimir, encriptar) : ""));
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado en JSON para los webServices
        /// </summary>
        public virtual TJsonHelper_DTO ExecuteListHelper<T>(string ConectionStringServer, string strScriptSQL, bool validarRegistros = true, bool comprimir = true, bool encriptar = true)
                                                                                                where T : class {

            // The list is serialized and wrapped only on success; otherwise the wrapper holds an
            // empty string.
            List<T> retorno = ExecuteList<T>(ConectionStringServer, strScriptSQL, validarRegistros);

            return new TJsonHelper_DTO((IsSuccessStatus ? SerializeWithOptions(retorno, comprimir, encriptar) : ""));
        }

        public virtual TJsonHelper_DTO ExecuteListHelper<T>(string bd, string ConectionStringServer, string strScriptSQL, bool usarBd = true, bool validarRegistros = true, bool comprimir = true, bool encriptar = true)
                                                                                                where T : class {

            // usarBd and validarRegistros are passed through to the ExecuteList overload.
            List<T> retorno = ExecuteList<T>(bd, ConectionStringServer, strScriptSQL, usarBd, validarRegistros);

            return new TJsonHelper_DTO((IsSuccessStatus ? SerializeWithOptions(retorno, comprimir, encriptar) : ""));
        }

        public virtual TJsonHelper_DTO ExecuteListHelper<T>(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, bool usarBd = true, bool validarRegistros = true, bool comprimir = true, bool encriptar = true)
                                                                                                where T : class {

            // The connection string is built by BuildScript inside the ExecuteList overload.
            List<T> retorno = ExecuteList<T>(Server, bd, Server_User, Server_Password, strScriptSQL, usarBd, validarRegistros);

            return new TJsonHelper_DTO((IsSuccessStatus ? SerializeWithOptions(retorno, comprimir, encriptar) : ""));
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado y validar si hay datos
        /// </summary>
        public virtual bool HasRows(string ConectionStringServer, string strScriptSQL) {

            // Returns IsSuccessStatus after the DataSet call. The validarRegistros value passed is
            // a data-table flag, not a caller choice, so whether an empty table affects the result
            // depends on that entry and on how a warning affects the status.
            DataSet ds = ExecuteDataSet(ConectionStringServer, strScriptSQL, EmbeddedDataReader.ReadInt32(8074) != 0);

            return (IsSuccessStatus);
        }

        public virtual bool HasRows(string bd, string ConectionStringServer, string strScriptSQL, bool usarBd = true) {

            // Same check after a DataSet call that qualifies the script with QualifyName when
            // usarBd is true.
            DataSet ds = ExecuteDataSet(bd, ConectionStringServer, strScriptSQL, usarBd, EmbeddedDataReader.ReadInt32(8078) != 0);

            return (IsSuccessStatus);
        }

        public virtual bool HasRows(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, bool usarBd = true) {

            // Same check with the connection string built by BuildScript inside the DataSet
            // overload.
            DataSet ds = ExecuteDataSet(Server, bd, Server_User, Server_Password, strScriptSQL, usarBd, EmbeddedDataReader.ReadInt32(8082) != 0);

            return (IsSuccessStatus);
        }





        /// <summary>
        /// Ejecutar script con manejo de resultado y retornar los registros paginados
        /// </summary>
        public virtual List<Page<T>> ExecuteGroupedList<T>(string ConectionStringServer, string strScriptSQL, int tamanoPagina, bool validarRegistros = true)
                                                                                                where T : class {

            #region Validar

            // Loads the whole result as a List<T>, the same way ExecuteList does. After the helper
            // is disposed, it splits the list into pages of tamanoPagina items with Paginator.
            // Paging runs only when IsSuccessStatus holds, so a failure returns an empty page
            // list.
            if (ArgumentGuard.IsEmpty(ConectionStringServer)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30351)); }
            if (ArgumentGuard.IsEmpty(strScriptSQL)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(30397)); }

            #endregion

            SetResult();

            List<Page<T>> retorno = new List<Page<T>>();
            // dbEntidad starts empty, so paging after a successful call with no rows receives an
            // empty list.
            List<T> dbEntidad = new List<T>();

            IDatabase QueryClass = new DataHelper((Level)EmbeddedDataReader.ReadInt32(8086));

            try {
                try {
                    QueryClass.ConnectionString = ConectionStringServer;
                    QueryClass.Open();

                    if (QueryClass.Error == EmbeddedDataReader.ReadInt32(8090)) {
                        QueryClass.CreateParameters(EmbeddedDataReader.ReadInt32(8094));

                        dbEntidad = QueryClass.ExecuteList<T>((CommandType)EmbeddedDataReader.ReadInt32(8098), strScriptSQL);

                        if (QueryClass.Error != EmbeddedDataReader.ReadInt32(8102)) {
                            SetError(QueryClass.Error, QueryClass.Exception);
                        } else {
                            if (validarRegistros) {
                                if (ArgumentGuard.IsEmpty<T>(dbEntidad)) {
                                    SetWarning(EmbeddedStringReader.ReadString(30406));
                                }
                            }
                        }
                    } else {
                        SetError(QueryClass.Error, EmbeddedStringReader.ReadString(30360) + QueryClass.Exception);
                    }
                } catch (Exception ex) {
                    SetError(ex);
                }
            } finally {
                QueryClass.Dispose();

                // This code sits in the finally block, outside the inner catch, so an exception
                // thrown by Paginator or SplitIntoPages is not recorded with SetError and reaches
                // the caller. tamanoPagina is not checked in this method.
                if (IsSuccessStatus) {
                    Paginator<T> PagClass = new Paginator<T>();
                    // SplitIntoPages receives null as its third argument, and its result is
                    // materialized with ToList.
                    retorno = PagClass.SplitIntoPages(dbEntidad, tamanoPagina, null).ToList();
                }
            }

            return retorno;
        }

        public virtual List<Page<T>> ExecuteGroupedList<T>(string bd, string ConectionStringServer, string strScriptSQL, int tamanoPagina, bool usarBd = true, bool validarRegistros = true)
                                                                                                where T : class {

            #region Validar

            // bd is required even when usarBd is false; the core overload checks the connection
            // string and the script after QualifyName has wrapped it.
            if (ArgumentGuard.IsEmpty(bd)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21649)); }

            #endregion

            if (usarBd) {
                strScriptSQL = QualifyName(bd, strScriptSQL);
            }

            return ExecuteGroupedList<T>(ConectionStringServer, strScriptSQL, tamanoPagina, validarRegistros);
        }

        public virtual List<Page<T>> ExecuteGroupedList<T>(string Server, string bd, string Server_User, string Server_Password, string strScriptSQL, int tamanoPagina, bool usarBd = true, bool validarRegistros = true)
                                                                                                where T : class {

            #region Validar

            // Unlike the matching overloads in the other families, this one checks bd rather than
            // the script; the script is checked later by the core overload.
            if (ArgumentGuard.IsEmpty(bd)) { ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(21649)); }

            #endregion

            if (usarBd) {
                strScriptSQL = QualifyName(bd, strScriptSQL);
            }

            // BuildScript runs here before the core overload and outside any try block, so its
            // checks reach the caller directly.
            return ExecuteGroupedList<T>(BuildScript(Server, bd, Server_User, Server_Password), strScriptSQL, tamanoPagina, validarRegistros);
        }

        #endregion

    }
}
