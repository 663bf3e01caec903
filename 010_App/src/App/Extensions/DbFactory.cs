/*
 * Hands out ADO.NET provider objects (connections, commands, data adapters, parameters and
 * transactions) for whichever of three providers, SQL Server client, OLE DB or ODBC, a Level value
 * picks, so callers can work through the System.Data interfaces alone. Each method switches on the
 * same three Level members and builds a new, unconfigured object. A Level outside those three
 * yields null rather than an exception. Exceptions thrown inside each try block are swallowed and
 * also reported as null, so callers must null-check every result. CreateTransaction reuses
 * CreateConnection instead of switching itself, and no state is kept between calls.
 */
using System;
using System.Data;
using System.Data.OleDb;
using System.Data.Odbc;
using System.Data.SqlClient;

namespace App.Extensions
{
    /// <summary>
    /// Has no fields and only static members, so it is used without an instance.
    /// </summary>
    internal sealed class DbFactory
    {
        /// <summary>
        ///  Get Connection.
        /// </summary>
        /// <param name="objectType">Object type.</param>
        public static IDbConnection CreateConnection(Level objectType)
        {
            // Stays null unless one of the three cases assigns it; the catch block below also
            // resets it to null.
            IDbConnection dbConnection = null;
            try
            {
                switch (objectType)
                {
                    case Level.SQLClient:
                    {
                        dbConnection = new SqlConnection();
                        break;
                    }
                    case Level.OleDb:
                    {
                        dbConnection = new OleDbConnection();
                        break;
                    }
                    case Level.ODBC:
                    {
                        dbConnection = new OdbcConnection();
                        break;
                    }
                    // Any other Level value, such as an integer cast to Level, returns null at
                    // once instead of throwing.
                    default:
                    {
                        return null;
                    }
                }
            }
            catch (Exception ex)
            {
                // The exception is discarded, not logged or rethrown, and the caller only sees a
                // null connection.
                dbConnection = null;
            }
            return dbConnection;
        }
        /// <summary>
        /// Get Command.
        /// </summary>
        /// <param name="objectType">Object type.</param>
        public static IDbCommand CreateCommand(Level objectType)
        {
            // Follows the same three cases as CreateConnection. The command comes back with no
            // connection and no command text, so the caller must attach both before executing it.
            IDbCommand dbCommand = null;
            try
            {
                switch (objectType)
                {
                    case Level.SQLClient:
                    {
                        dbCommand = new SqlCommand();
                        break;
                    }
                    case Level.OleDb:
                    {
                        dbCommand = new OleDbCommand();
                        break;
                    }
                    case Level.ODBC:
                    {
                        dbCommand = new OdbcCommand();
                        break;
                    }
                    default:
                    {
                        return null;
                    }
                }
            }
            catch (Exception ex)
            {
                dbCommand = null;
            }
            return dbCommand;
        }
        /// <summary>
        /// Get Data Adapter.
        /// </summary>
        /// <param name="objectType">Object type.</param>
        public static IDbDataAdapter CreateDataAdapter(Level objectType)
        {
            // The adapter has no select, insert, update or delete commands yet. Commands assigned
            // to it should come from CreateCommand with the same Level, because a provider's
            // adapter expects its own command type.
            IDbDataAdapter dbDataAdapter = null;
            try
            {
                switch (objectType)
                {
                    case Level.SQLClient:
                    {
                        dbDataAdapter = new SqlDataAdapter();
                        break;
                    }
                    case Level.OleDb:
                    {
                        dbDataAdapter = new OleDbDataAdapter();
                        break;
                    }
                    case Level.ODBC:
                    {
                        dbDataAdapter = new OdbcDataAdapter();
                        break;
                    }
                    default:
                    {
                        return null;
                    }
                }
            }
            catch (Exception ex)
            {
                dbDataAdapter = null;
            }
            return dbDataAdapter;
        }
        /// <summary>
        /// Get Transaction.
        /// </summary>
        /// <param name="objectType">Object type.</param>
        public static IDbTransaction CreateTransaction(Level objectType)
        {
            // Gets a new connection from CreateConnection instead of repeating the provider
            // switch. For an unmatched Level this connection is null.
            IDbConnection connObject = DbFactory.CreateConnection(objectType);
            IDbTransaction dbTransaction = null;
            try
            {
                // Any exception here, including the null-reference one from a null connection, is
                // caught below and produces a null result.
                dbTransaction = connObject.BeginTransaction();
            }
            catch (Exception ex)
            {
                dbTransaction = null;
            }
            return dbTransaction;
        }
        /// <summary>
        /// Get Parameter.
        /// </summary>
        /// <param name="objectType">Object type.</param>
        public static IDbDataParameter CreateParameter(Level objectType)
        {
            // Builds one empty parameter, whose name, type and value the caller sets, with the
            // same null rules as the methods above.
            IDbDataParameter dbDataParameter = null;
            try
            {
                switch (objectType)
                {
                    case Level.SQLClient:
                    {
                        dbDataParameter = new SqlParameter();
                        break;
                    }
                    case Level.OleDb:
                    {
                        dbDataParameter = new OleDbParameter();
                        break;
                    }
                    case Level.ODBC:
                    {
                        dbDataParameter = new OdbcParameter();
                        break;
                    }
                    default:
                    {
                        return null;
                    }
                }
            }
            catch (Exception ex)
            {
                dbDataParameter = null;
            }
            return dbDataParameter;
        }
        /// <summary>
        /// Get Parameters.
        /// </summary>
        /// <param name="objectType">Object type.</param>
        /// <param name="count">Count.</param>
        public static IDbDataParameter[] CreateParameters(Level objectType, int count)
        {
            // The array is sized before the try, so a negative count throws OverflowException to
            // the caller instead of returning null. A count of 0 gives an empty array for any of
            // the three providers.
            IDbDataParameter[] dbDataParameter = new IDbDataParameter[count];
            try
            {
                switch (objectType)
                {
                    case Level.SQLClient:
                    {
                        // Every slot gets its own parameter object, so a count of 3 gives three
                        // distinct SqlParameter instances that can each carry their own name and
                        // value.
                        for (int i = 0; i < count; i++)
                        {
                            dbDataParameter[i] = new SqlParameter();
                        }
                        break;
                    }
                    case Level.ODBC:
                    {
                        for (int i = 0; i < count; i++)
                        {
                            dbDataParameter[i] = new OdbcParameter();
                        }
                        break;
                    }
                    case Level.OleDb:
                    {
                        for (int i = 0; i < count; i++)
                        {
                            dbDataParameter[i] = new OleDbParameter();
                        }
                        break;
                    }
                    default:
                    {
                        // Unlike the other methods, this case does not return early. It drops the
                        // array already allocated above and falls through to return null.
                        dbDataParameter = null; break;
                    }
                }
            }
            catch (Exception ex)
            {
                dbDataParameter = null;
            }
            return dbDataParameter;
        }
    }
}
