/*
 * Presents a sequence of T objects as an IDataReader: each item is one row, and each property of T
 * found by reflection is one column. The constructor captures the sequence's enumerator and the
 * property list once. Read moves the enumerator, and every value getter reads a property of the
 * current item through reflection. A column ordinal is the property's index in that list, and the
 * name map turns a property name back into that index.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Reflection;

namespace App.Extensions {
    internal sealed class EnumerableDataReader<T> : IDataReader, IDisposable, IDataRecord {
        private IEnumerator<T> enumerator = null;
        /// <summary>
        /// Reflection's property order fixes the column order, and FieldCount, GetName,
        /// GetFieldType and GetValue all index into this list.
        /// </summary>
        private List<PropertyInfo> properties = new List<PropertyInfo>();
        private Dictionary<string, int> ordinals = new Dictionary<string, int>();
        public EnumerableDataReader(IEnumerable<T> items) {
            enumerator = items.GetEnumerator();
            properties.AddRange(typeof(T).GetProperties((BindingFlags)EmbeddedDataReader.ReadInt32(6078)));
            for (int e = EmbeddedDataReader.ReadInt32(6082); e < properties.Count; e += EmbeddedDataReader.ReadInt32(6086)) {
                // Assigning through the indexer means a repeated property name keeps its later
                // position instead of throwing.
                ordinals[properties[e].Name] = e;
            }
        }

        public void Close() {
            // Close and Dispose both end here, so disposing the reader also disposes the source
            // enumerator.
            enumerator.Dispose();
        }

        public int Depth {
            get {
                throw ExceptionFactory.NotImplementedError();
            }
        }

        public DataTable GetSchemaTable() {
            throw ExceptionFactory.NotImplementedError();
        }

        public bool IsClosed {
            get {
                throw ExceptionFactory.NotImplementedError();
            }
        }

        public bool NextResult() {
            throw ExceptionFactory.NotImplementedError();
        }

        public bool Read() {
            // Read must return true before any getter is used, because GetValue reads
            // enumerator.Current.
            return enumerator.MoveNext();
        }

        public int RecordsAffected {
            get {
                throw ExceptionFactory.NotImplementedError();
            }
        }

        public void Dispose() {
            Close();
        }

        public int FieldCount {
            get {
                return properties.Count;
            }
        }

        /// <summary>
        /// The typed getters unbox the reflected value directly, so the property type must match
        /// exactly. An int property read through GetInt64 throws InvalidCastException, and a null
        /// value throws for value-type getters.
        /// </summary>
        public bool GetBoolean(int nValor) {
            return (bool)GetValue(nValor);
        }

        public byte GetByte(int nValor) {
            return (byte)GetValue(nValor);
        }

        public long GetBytes(int nValor, long fieldOffset, byte[] buffer, int bufferoffset, int length) {
            throw ExceptionFactory.NotImplementedError();
        }

        public char GetChar(int nValor) {
            return (char)GetValue(nValor);
        }

        public long GetChars(int nValor, long fieldoffset, char[] buffer, int bufferoffset, int length) {
            throw ExceptionFactory.NotImplementedError();
        }

        public IDataReader GetData(int nValor) {
            throw ExceptionFactory.NotImplementedError();
        }

        public string GetDataTypeName(int nValor) {
            throw ExceptionFactory.NotImplementedError();
        }

        public DateTime GetDateTime(int nValor) {
            return (DateTime)GetValue(nValor);
        }

        public decimal GetDecimal(int nValor) {
            return (decimal)GetValue(nValor);
        }

        public double GetDouble(int nValor) {
            return (double)GetValue(nValor);
        }

        public Type GetFieldType(int nValor) {
            return properties[nValor].PropertyType;
        }

        public float GetFloat(int nValor) {
            return (float)GetValue(nValor);
        }

        public Guid GetGuid(int nValor) {
            return (Guid)GetValue(nValor);
        }

        public short GetInt16(int nValor) {
            return (short)GetValue(nValor);
        }

        public int GetInt32(int nValor) {
            return (int)GetValue(nValor);
        }

        public long GetInt64(int nValor) {
            return (long)GetValue(nValor);
        }

        public string GetName(int nValor) {
            return properties[nValor].Name;
        }

        public int GetOrdinal(string sName) {
            if (ordinals.ContainsKey(sName)) {
                return ordinals[sName];
            } else {
                return EmbeddedDataReader.ReadInt32(6066);
            }
        }

        /// <summary>
        /// Unlike the value-type getters, this returns a null property as null instead of throwing.
        /// </summary>
        public string GetString(int nValor) {
            return (string)GetValue(nValor);
        }

        public object GetValue(int nValor) {
            // The column is read straight from the current item on each call. Nothing is cached,
            // so repeated reads run the property getter again.
            return properties[nValor].GetValue(enumerator.Current, null);
        }

        public int GetValues(object[] oParam) {
            // Only as many values are copied as both sides allow: with 5 properties and an array
            // of 3, the count is 3, and that count is returned.
            int e = Math.Min(FieldCount, oParam.Length);
            for (int f = EmbeddedDataReader.ReadInt32(6070); f < e; f += EmbeddedDataReader.ReadInt32(6074)) {
                oParam[f] = GetValue(f);
            }
            return e;
        }

        public bool IsDBNull(int nValor) {
            // A null property value counts as a database null, but a non-nullable value-type
            // property is boxed and is never null here.
            return GetValue(nValor) == null;
        }

        public object this[string sName] {
            get {
                // The lookup goes through GetOrdinal, so an unknown name uses whatever GetOrdinal
                // returns for a missing key.
                return GetValue(GetOrdinal(sName));
            }
        }

        public object this[int nValor] {
            get {
                return GetValue(nValor);
            }
        }
    }
}
