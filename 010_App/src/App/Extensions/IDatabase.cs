/*
 * Contract for database access that exposes the current connection, transaction, command, reader
 * and parameter array, and reports failures through the Exception text and Error number. Each
 * Execute method runs query text of a given CommandType and returns a reader, DataSet, typed list,
 * single object, scalar or affected-row count. The parameter array is sized by CreateParameters
 * before AddParameter fills it by index.
 */
using System.Data;
using Newtonsoft.Json;
using System.ComponentModel.DataAnnotations;
using System.Collections.Generic;
namespace App.Extensions
{ 
    interface IDatabase 
    {
        Level Settings { get; set; }
        string ConnectionString { get; set; }
        IDbConnection Connection { get; }
        IDbTransaction Transaction { get; }
        IDataReader Reader { get; }
        IDbCommand Command { get; }
        IDbDataParameter[] Parameters { get; }
        string Exception { get; }
        int Error { get; }
        int CommandTimeout { get; set; }
        /// <summary>
        /// ExecuteReader takes the query before the CommandType, which is the reverse of the other
        /// Execute methods.
        /// </summary>
        IDataReader ExecuteReader(string query, CommandType type);
        DataSet ExecuteDataSet(CommandType type, string query);
        List<T> ExecuteList<T>(CommandType type, string query) where T : class;
        T ExecuteSingle<T>(CommandType type, string query) where T : class;
        object ExecuteScalar(CommandType type, string query);
        int ExecuteNonQuery(CommandType type, string query);
        void CloseDataReader();
        /// <summary>
        /// Transaction calls assume an open connection, so Open comes first and TransactionCommit
        /// ends the transaction.
        /// </summary>
        void Open();
        void TransactionBegin();
        void TransactionCommit();
        /// <summary>
        /// Each AddParameter overload adds the detail of the one before it, in the order direction,
        /// length, DbType, scale and precision.
        /// </summary>
        void CreateParameters(int parameterCount);
        void AddParameter(int index, string oname, object ovalue);
        void AddParameter(int index, string oname, object ovalue, ParameterDirection oirection, int length);
        void AddParameter(int index, string oname, object ovalue, ParameterDirection oirection, int length, DbType type, byte scale);
        void AddParameter(int index, string oname, object ovalue, ParameterDirection oirection, int length, DbType type, byte scale, byte precision);
        void CloseConnection();
        void Dispose();
    }
}
