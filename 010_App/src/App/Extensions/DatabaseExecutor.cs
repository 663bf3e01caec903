/*
 * Runs SQL text against a connection string through an IDatabase created as a DataHelper, and
 * returns a DataSet, a typed list, a single object, a scalar string or int, or a success flag.
 * Each execute method resets the shared _retorno and _msgRetorno fields on entry. It can wrap the
 * command text in a template from EmbeddedStringReader through the Substitute methods, then opens
 * the connection, checks its Error code, runs the command and disposes the helper in finally.
 * Failures inside the try blocks are recorded through SetErrorMsgRetorno rather than thrown, so
 * callers must read Error and ErrorMessage after each call, before the next call on the same
 * instance overwrites them.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace App.Extensions
{
    /// <summary>
    /// The only state is the last status pair, so one instance used by concurrent callers would mix
    /// their Error and ErrorMessage values.
    /// </summary>
    sealed class DatabaseExecutor
    {

 #region Properties"

        #region Retorno


        /// <summary>
        /// Last status code. It starts from a value in the embedded integer table and is reset at
        /// the start of every execute method.
        /// </summary>
        private int _retorno = EmbeddedDataReader.ReadInt32(8346);
        private String _msgRetorno = "";

        /// <summary>
        /// The public setter lets a caller overwrite the status between calls. The execute methods
        /// never read the old value, because each resets it on entry.
        /// </summary>
        public int Error
        {
            set { _retorno = value; }
            get { return _retorno; }
        }

        /// <summary>
        /// Text paired with Error. It is reset to empty on entry and filled only when a failure is
        /// recorded.
        /// </summary>
        public String ErrorMessage
        {
            set { _msgRetorno = value; }
            get { return _msgRetorno; }
        }

        #endregion

 #endregion
        

 #region Métodos Públicos



        #region Substituição de nomes

        /// <summary>
        /// Builds a new command from a template string: the assembly-qualified name replaces one
        /// placeholder, then the caller's command text replaces another. The command text goes in
        /// last, so placeholder tokens inside it are left as written. A command-text token that
        /// appears inside pAssemblyQualifiedName is replaced as well.
        /// </summary>
        public String SubstituteNames(String pAssemblyQualifiedName, String pComamndText)
        {
            String Texto = EmbeddedStringReader.ReadString(22733);
            Texto = Texto.Replace(EmbeddedStringReader.ReadString(25345), pAssemblyQualifiedName);
            Texto = Texto.Replace(EmbeddedStringReader.ReadString(25352), pComamndText);
            return Texto;
        }

        /// <summary>
        /// Uses another template with only the command-text placeholder. ExecuteScalarString runs
        /// it before SubstituteNames, so this template's result becomes the text nested inside the
        /// outer template.
        /// </summary>
        public String SubstituteName(String pComamndText)
        {
            String Texto = EmbeddedStringReader.ReadString(25365);
            Texto = Texto.Replace(EmbeddedStringReader.ReadString(25352), pComamndText);
            return Texto;
        }

        /// <summary>
        /// Used by ExecuteScalarInt. Besides the assembly name and command text, it fills a third
        /// placeholder with the application name from AppPaths, wrapped on both sides by the same
        /// delimiter string. The command text is still inserted last, so its contents are never
        /// scanned for the other placeholders.
        /// </summary>
        public String SubstituteNamesWithFlag(String pAssemblyQualifiedName, String pComamndText)
        {
            String Flag = AppPaths.GetApplicationName(EmbeddedDataReader.ReadInt32(8106) != 0);
            String Texto = EmbeddedStringReader.ReadString(26851);
            Texto = Texto.Replace(EmbeddedStringReader.ReadString(25345), pAssemblyQualifiedName);
            Texto = Texto.Replace(EmbeddedStringReader.ReadString(30323), EmbeddedStringReader.ReadString(30348) + Flag + EmbeddedStringReader.ReadString(30348));
            Texto = Texto.Replace(EmbeddedStringReader.ReadString(25352), pComamndText);
            return Texto;
        }

        #endregion


        #region Métodos SQL


        /// <summary>
        /// Runs the text unchanged, with no template. DS starts as an empty DataSet, so when
        /// opening fails or an exception occurs before the query, the caller gets an empty set
        /// rather than null and must check Error to tell that apart from a query that returned no
        /// rows.
        /// </summary>
        public DataSet ExecuteDataSet(String pCONNECTION_STRING, String pComndText)
        {

            _retorno = EmbeddedDataReader.ReadInt32(8110);
            _msgRetorno = "";

            DataSet DS = new DataSet();
            // The helper is created outside the try, so an exception from this constructor reaches
            // the caller instead of being recorded, and the finally block does not run.
            IDatabase Conecta = new DataHelper((Level)EmbeddedDataReader.ReadInt32(8114));

            try
            {
                Conecta.ConnectionString  = pCONNECTION_STRING ;
                Conecta.Open();
                // Only an exact match with the expected code continues. Any other code from Open
                // is copied into the result fields, and the query is skipped.
                if (Conecta.Error == EmbeddedDataReader.ReadInt32(8118))
                {
                     // Every execute method except TryExecute calls CreateParameters with a table
                     // value before running its command.
                     Conecta.CreateParameters(EmbeddedDataReader.ReadInt32(8122));
                         DS = Conecta.ExecuteDataSet((CommandType)EmbeddedDataReader.ReadInt32(8126), pComndText);
                        // Both sides are cast to uint, so a negative error code compares as a very
                        // large value and counts as above any non-negative threshold.
                        if ((uint)Conecta.Error > (uint)EmbeddedDataReader.ReadInt32(8130))
                        {
                            SetErrorMsgRetorno(Conecta.Error, Conecta.Exception);
                        }
                }
                else
                {
                    SetErrorMsgRetorno(Conecta.Error, Conecta.Exception);
                }
            }
            catch (Exception ex)
            {
                // Exceptions from setting the connection string, opening or executing land here.
                // The code comes from the embedded table and the message from the exception,
                // replacing anything the helper had reported.
                SetErrorMsgRetorno(EmbeddedDataReader.ReadInt32(8134), ex.Message);
            }
            finally
            {
                // Dispose runs on every path that entered the try, including after a caught
                // exception.
                Conecta.Dispose();
                Conecta = null;
            }
            return DS;
        }

        /// <summary>
        /// Follows the DataSet overload but maps rows into a List&lt;T&gt; through the helper's
        /// ExecuteList. No template is applied, and on failure the caller gets the empty list
        /// created here.
        /// </summary>
        public List<T> ExecuteDataSet<T>(String pCONNECTION_STRING, String pComamndText) where T : class
        {


            _retorno = EmbeddedDataReader.ReadInt32(8138);
            _msgRetorno = "";
            List<T> Lista = new List<T>();

            IDatabase TBase_Conecta_DAL = new DataHelper((Level)EmbeddedDataReader.ReadInt32(8142));
            try
            {
                TBase_Conecta_DAL.ConnectionString = pCONNECTION_STRING;

                TBase_Conecta_DAL.Open();
                if (TBase_Conecta_DAL.Error == EmbeddedDataReader.ReadInt32(8146))
                {
                    TBase_Conecta_DAL.CreateParameters(EmbeddedDataReader.ReadInt32(8150));
                    
                    // passa o resultado para lista generica List<T>
                    Lista = TBase_Conecta_DAL.ExecuteList<T>((CommandType)EmbeddedDataReader.ReadInt32(8154), pComamndText);
                    

                    //VERIFICA POSSIVEL ERRO NA FUNÇÃO GENERICA
                    if ((uint)TBase_Conecta_DAL.Error > (uint)EmbeddedDataReader.ReadInt32(8158))
                    {
                        SetErrorMsgRetorno(TBase_Conecta_DAL.Error, TBase_Conecta_DAL.Exception);
                    }
                }
                else
                {
                    SetErrorMsgRetorno(TBase_Conecta_DAL.Error, TBase_Conecta_DAL.Exception);
                }

            }
            catch (Exception ex)
            {
                SetErrorMsgRetorno(EmbeddedDataReader.ReadInt32(8162), ex.Message);
            }
            finally
            {
                TBase_Conecta_DAL.Dispose();
                TBase_Conecta_DAL = null;
            }


            return Lista;

        }

        /// <summary>
        /// Works like ExecuteDataSet&lt;T&gt;, except that when AddWhere is true it first rewrites
        /// the command with SubstituteNames. With AddWhere false, pAssemblyQualifiedName is not
        /// used. The rewrite sits inside the try, so an exception from it is recorded rather than
        /// thrown.
        /// </summary>
        public List<T> ExecuteListQualified<T>(String pAssemblyQualifiedName, String pCONNECTION_STRING, String pComamndText, Boolean AddWhere = true) where T : class
        {

            _retorno = EmbeddedDataReader.ReadInt32(8166);
            _msgRetorno = "";
            List<T> Lista = new List<T>();

            IDatabase TBase_Conecta_DAL = new DataHelper((Level)EmbeddedDataReader.ReadInt32(8170));
            try
            {
                if (AddWhere == true)
                {
                    pComamndText = SubstituteNames(pAssemblyQualifiedName, pComamndText);
                }

                TBase_Conecta_DAL.ConnectionString = pCONNECTION_STRING;

                TBase_Conecta_DAL.Open();
                if (TBase_Conecta_DAL.Error == EmbeddedDataReader.ReadInt32(8174))
                {
                    TBase_Conecta_DAL.CreateParameters(EmbeddedDataReader.ReadInt32(8178));
                    // passa o resultado para lista generica List<T>
                    Lista = TBase_Conecta_DAL.ExecuteList<T>((CommandType)EmbeddedDataReader.ReadInt32(8182), pComamndText);
                    //VERIFICA POSSIVEL ERRO NA FUNÇÃO GENERICA
                    if ((uint)TBase_Conecta_DAL.Error > (uint)EmbeddedDataReader.ReadInt32(8186))
                    {
                        SetErrorMsgRetorno(TBase_Conecta_DAL.Error, TBase_Conecta_DAL.Exception);
                    }
                }
                else
                {
                    SetErrorMsgRetorno(TBase_Conecta_DAL.Error, TBase_Conecta_DAL.Exception);
                }

            }
            catch (Exception ex)
            {
                SetErrorMsgRetorno(EmbeddedDataReader.ReadInt32(8190), ex.Message);
            }
            finally
            {
                TBase_Conecta_DAL.Dispose();
                TBase_Conecta_DAL = null;
            }
            return Lista;

        }


        /// <summary>
        /// Returns one mapped object, or default(T), which is null because T is a reference type,
        /// when opening fails or an exception occurs. A null can also come from the helper itself,
        /// so check Error to tell the cases apart.
        /// </summary>
        public T ExecuteSingle<T>(String pAssemblyQualifiedName, String pCONNECTION_STRING, String pComamndText, Boolean AddWhere = true) where T : class
        {
            _retorno = EmbeddedDataReader.ReadInt32(8194);
            _msgRetorno = "";
            T Obj = default(T);
            IDatabase TBase_Conecta_DAL = new DataHelper((Level)EmbeddedDataReader.ReadInt32(8198));
            try
            {
                if (AddWhere == true)
                {
                    pComamndText = SubstituteNames(pAssemblyQualifiedName, pComamndText);
                }

                TBase_Conecta_DAL.ConnectionString = pCONNECTION_STRING;

                TBase_Conecta_DAL.Open();
                if (TBase_Conecta_DAL.Error == EmbeddedDataReader.ReadInt32(8202))
                {
                    TBase_Conecta_DAL.CreateParameters(EmbeddedDataReader.ReadInt32(8206));
                    Obj = TBase_Conecta_DAL.ExecuteSingle<T>((CommandType)EmbeddedDataReader.ReadInt32(8210), pComamndText);


                    //VERIFICA POSSIVEL ERRO NA FUNÇÃO GENERICA
                    if ((uint)TBase_Conecta_DAL.Error > (uint)EmbeddedDataReader.ReadInt32(8214))
                    {
                        SetErrorMsgRetorno(TBase_Conecta_DAL.Error, TBase_Conecta_DAL.Exception);
                    }
                }
                else
                {
                    SetErrorMsgRetorno(TBase_Conecta_DAL.Error, TBase_Conecta_DAL.Exception);
                }
            }
            catch (Exception ex)
            {
                SetErrorMsgRetorno(EmbeddedDataReader.ReadInt32(8218), ex.Message);
            }
            finally
            {
                TBase_Conecta_DAL.Dispose();
                TBase_Conecta_DAL = null;
            }
            return Obj;
        }


        /// <summary>
        /// DataSet counterpart of ExecuteListQualified, with the same optional SubstituteNames step
        /// and the same open, check, execute and dispose sequence.
        /// </summary>
        public DataSet ExecuteDataSetQualified(String pAssemblyQualifiedName, String pCONNECTION_STRING, String pComamndText, Boolean AddWhere = true)
        {
            _retorno = EmbeddedDataReader.ReadInt32(8222);
            _msgRetorno = "";
            DataSet DS = new DataSet();
            IDatabase TBase_Conecta_DAL = new DataHelper((Level)EmbeddedDataReader.ReadInt32(8226));
            try
            {
                if (AddWhere == true)
                {
                    pComamndText = SubstituteNames(pAssemblyQualifiedName, pComamndText);
                }

                TBase_Conecta_DAL.ConnectionString = pCONNECTION_STRING;

                TBase_Conecta_DAL.Open();
                if (TBase_Conecta_DAL.Error == EmbeddedDataReader.ReadInt32(8230))
                {
                    TBase_Conecta_DAL.CreateParameters(EmbeddedDataReader.ReadInt32(8234));
                    DS = TBase_Conecta_DAL.ExecuteDataSet((CommandType)EmbeddedDataReader.ReadInt32(8238), pComamndText);

                    if ((uint)TBase_Conecta_DAL.Error > (uint)EmbeddedDataReader.ReadInt32(8242))
                    {
                        SetErrorMsgRetorno(TBase_Conecta_DAL.Error, TBase_Conecta_DAL.Exception);
                    }
                }
                else
                {
                    SetErrorMsgRetorno(TBase_Conecta_DAL.Error, TBase_Conecta_DAL.Exception);
                }
            }
            catch (Exception ex)
            {
                SetErrorMsgRetorno(EmbeddedDataReader.ReadInt32(8246), ex.Message);
            }
            finally
            {
                TBase_Conecta_DAL.Dispose();
                TBase_Conecta_DAL = null;
            }
            return DS;
        }


        /// <summary>
        /// SubstituiNome gates both rewrites: when it is false, AddWhere is ignored and the text
        /// runs as given. When both are true, the text passes through SubstituteName and then
        /// SubstituteNames, so the inner template ends up inside the outer one.
        /// </summary>
        public String ExecuteScalarString(String pAssemblyQualifiedName, String pCONNECTION_STRING, String pComamndText, Boolean AddWhere = true, Boolean SubstituiNome = true)
        {
            _retorno = EmbeddedDataReader.ReadInt32(8250);
            _msgRetorno = "";
            String Retorno = "";
            IDatabase TBase_Conecta_DAL = new DataHelper((Level)EmbeddedDataReader.ReadInt32(8254));
            try
            {
                if (SubstituiNome == true)
                {
                    pComamndText = SubstituteName(pComamndText);
                    if (AddWhere == true)
                    {
                        pComamndText = SubstituteNames(pAssemblyQualifiedName, pComamndText);
                    }
                }

                TBase_Conecta_DAL.ConnectionString = pCONNECTION_STRING;

                TBase_Conecta_DAL.Open();
                if (TBase_Conecta_DAL.Error == EmbeddedDataReader.ReadInt32(8258))
                {
                    TBase_Conecta_DAL.CreateParameters(EmbeddedDataReader.ReadInt32(8262));
                    try
                    {
                        // The direct cast throws InvalidCastException for any scalar that is not a
                        // string, and the inner catch turns that into a fixed message. A null
                        // scalar passes the cast and is returned as null, not as the empty string
                        // Retorno started with.
                        Retorno = (String)TBase_Conecta_DAL.ExecuteScalar((CommandType)EmbeddedDataReader.ReadInt32(8266), pComamndText);

                        if ((uint)TBase_Conecta_DAL.Error > (uint)EmbeddedDataReader.ReadInt32(8270))
                        {
                            SetErrorMsgRetorno(TBase_Conecta_DAL.Error, TBase_Conecta_DAL.Exception);
                        }
                    }
                    catch (Exception)
                    {
                        // Unlike the outer catch, this drops the original exception message and
                        // records a fixed string from the table.
                        SetErrorMsgRetorno(EmbeddedDataReader.ReadInt32(8274), EmbeddedStringReader.ReadString(30471));
                    }
                }
                else
                {
                    SetErrorMsgRetorno(TBase_Conecta_DAL.Error, TBase_Conecta_DAL.Exception);
                }
            }
            catch (Exception ex)
            {
                SetErrorMsgRetorno(EmbeddedDataReader.ReadInt32(8278), ex.Message);
            }
            finally
            {
                TBase_Conecta_DAL.Dispose();
                TBase_Conecta_DAL = null;
            }
            return Retorno;
        }


        /// <summary>
        /// Uses SubstituteNamesWithFlag rather than SubstituteNames, so the application name is
        /// also written into the command. Retorno starts from an embedded table value and keeps it
        /// when opening fails or the conversion throws.
        /// </summary>
        public int ExecuteScalarInt(String pAssemblyQualifiedName, String pCONNECTION_STRING, String pComamndText, Boolean AddWhere = true)
        {
            _retorno = EmbeddedDataReader.ReadInt32(8282);
            _msgRetorno = "";
            int Retorno = EmbeddedDataReader.ReadInt32(8286);
            IDatabase TBase_Conecta_DAL = new DataHelper((Level)EmbeddedDataReader.ReadInt32(8290));
            try
            {
                if (AddWhere == true)
                {
                    pComamndText = SubstituteNamesWithFlag(pAssemblyQualifiedName, pComamndText);
                }

                TBase_Conecta_DAL.ConnectionString = pCONNECTION_STRING;

                TBase_Conecta_DAL.Open();
                if (TBase_Conecta_DAL.Error == EmbeddedDataReader.ReadInt32(8294))
                {
                    TBase_Conecta_DAL.CreateParameters(EmbeddedDataReader.ReadInt32(8298));
                    try
                    {
                        // Convert.ToInt32 turns a null scalar into 0 and parses numeric strings.
                        // Values it cannot convert throw, and the inner catch keeps that
                        // exception's message.
                        Retorno = Convert.ToInt32(TBase_Conecta_DAL.ExecuteScalar((CommandType)EmbeddedDataReader.ReadInt32(8302), pComamndText));

                        if ((uint)TBase_Conecta_DAL.Error > (uint)EmbeddedDataReader.ReadInt32(8306))
                        {
                            SetErrorMsgRetorno(TBase_Conecta_DAL.Error, TBase_Conecta_DAL.Exception);
                        }
                    }
                    catch (Exception ex)
                    {
                        SetErrorMsgRetorno(EmbeddedDataReader.ReadInt32(8310), ex.Message);
                    }
                }
                else
                {
                    SetErrorMsgRetorno(TBase_Conecta_DAL.Error, TBase_Conecta_DAL.Exception);
                }
            }
            catch (Exception ex)
            {
                SetErrorMsgRetorno(EmbeddedDataReader.ReadInt32(8314), ex.Message);
            }
            finally
            {
                TBase_Conecta_DAL.Dispose();
                TBase_Conecta_DAL = null;
            }
            return Retorno;
        }


        /// <summary>
        /// Runs a non-query and reports the outcome as a Boolean built from embedded table values,
        /// while Error and ErrorMessage carry the details. Unlike the other methods, the open check
        /// uses the unsigned greater-than test instead of equality, CreateParameters is not called,
        /// and the command type is fixed to CommandType.Text.
        /// </summary>
        public Boolean TryExecute(String pAssemblyQualifiedName, String pCONNECTION_STRING, String pComamndText, Boolean AddWhere = true)
        {
            _retorno = EmbeddedDataReader.ReadInt32(8318);
            _msgRetorno = "";
            Boolean Retorno = EmbeddedDataReader.ReadInt32(8322) != 0;
            IDatabase TBase_Conecta_DAL = new DataHelper((Level)EmbeddedDataReader.ReadInt32(8326));
            try
            {
                if (AddWhere == true)
                {
                    pComamndText = SubstituteNames(pAssemblyQualifiedName, pComamndText);
                }

                TBase_Conecta_DAL.ConnectionString = pCONNECTION_STRING;

                TBase_Conecta_DAL.Open();
                if ((uint)TBase_Conecta_DAL.Error > (uint)EmbeddedDataReader.ReadInt32(8330))
                {
                    Retorno = EmbeddedDataReader.ReadInt32(8334) != 0;
                    // Here the message is the helper's Exception text with a fixed string in
                    // front. The other methods record an open failure's text alone.
                    SetErrorMsgRetorno(TBase_Conecta_DAL.Error, EmbeddedStringReader.ReadString(30360) + TBase_Conecta_DAL.Exception);
                }
                else
                {
                    TBase_Conecta_DAL.ExecuteNonQuery(CommandType.Text, pComamndText);
                    if ((uint)TBase_Conecta_DAL.Error > (uint)EmbeddedDataReader.ReadInt32(8330))
                    {
                        Retorno = EmbeddedDataReader.ReadInt32(8334) != 0;
                        SetErrorMsgRetorno(TBase_Conecta_DAL.Error, TBase_Conecta_DAL.Exception);
                    }
                }
            }
            catch (Exception ex)
            {
                // A caught exception sets the result from a different table entry than the two
                // helper-error branches above.
                Retorno = EmbeddedDataReader.ReadInt32(8338) != 0;
                SetErrorMsgRetorno(EmbeddedDataReader.ReadInt32(8342), ex.Message);
            }
            finally
            {
                TBase_Conecta_DAL.Dispose();
                TBase_Conecta_DAL = null;
            }
            return Retorno;
        }

        #endregion


        #endregion


 #region Destructor

    ~DatabaseExecutor()
    {
    }
 #endregion

 #region Métodos/Eventos Privates

    /// <summary>
    /// Both fields are written together, so each recorded failure replaces the whole previous
    /// status.
    /// </summary>
    private void SetErrorMsgRetorno(int pErrorNumber, String pErrorMessage)
    {


        _retorno = pErrorNumber;
        _msgRetorno = pErrorMessage;

    }



 #endregion


    }
}
