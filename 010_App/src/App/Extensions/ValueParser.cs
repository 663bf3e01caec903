/*
 * Converts strings to numbers, booleans and a 64-bit hash, and moves data between DataTable or
 * DataSet and model types by routing it through JsonExtensions. The numeric parsers do not throw:
 * null, empty, malformed or out-of-range text yields zero, whereas ToBoolean and ComputeHash throw
 * on empty input. The hash is built in two steps: ComputeMd5Hex renders an MD5 digest as text,
 * then ComputeHash folds each character of that text through DecodeTable into a long.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Concurrent;
using System.ComponentModel.DataAnnotations;
using System.Data;
using System.IO;
using System.Linq;
using System.Linq.Expressions;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;
using System.Xml.XPath;
using System.Xml.Serialization;
using System.Reflection.Emit;

namespace App.Extensions
{
    /// <summary>
    /// 拓展类型转换
    /// </summary>
    static class ValueParser
    {
        /// <summary>
        /// Indexed by a character's code, and covers only codes 0 to 127, so the characters fed to
        /// it must be ASCII.
        /// </summary>
        static readonly sbyte[] DecodeTable = new sbyte[128]
    {
      0, 1, 2, 3, 4, 5, 6, 7, 8, 9, -1, -1, -1, -1, -1, -1,
      -1, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24,
      25, 26, 27, 28, 29, 30, 31, 32, 33, -1, -1, -1, -1, 34, -1, 35,
      36, 37, 38, 39, 40, 41, 42, 43, 44, 45, 46, 47, 48, 49, 50, 51,
      52, 53, 54, 55, 56, 57, 58, -1, -1, -1, -1, -1, -1, -1, -1, -1,
      -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1,
      -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1,
      -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1
    };
        static string ComputeMd5Hex(string str)
        {
            MD5 md5 = MD5.Create();
            // ASCII encoding turns every non-ASCII character into '?', so strings that differ only
            // in such characters produce the same digest and the same hash.
            byte[] inputBytes = Encoding.ASCII.GetBytes(str);
            byte[] hash = md5.ComputeHash(inputBytes);
            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < hash.Length; i += 1)
            {
                // Each of the 16 digest bytes is formatted with a pattern read from the embedded
                // string store and appended in order.
                sb.Append(hash[i].ToString(EmbeddedStringReader.ReadString(18353)));
            }
            return sb.ToString();
        }

        /// <summary>
        /// Computes an Int64 from the MD5 hex digest of the string, decoding each digest character through the lookup table.
        /// </summary>
        /// <param name="str">The source string</param>
        /// <returns>A Int64 based on the decoding of the digest</returns>
        public static long ComputeHash(this string str)
        {
            if (ArgumentGuard.IsNullOrEmpty(str))
            {
                throw new ArgumentNullException(EmbeddedStringReader.ReadString(18358));
            }
            var md5 = ComputeMd5Hex(str);
            // The (byte) cast keeps only the low 8 bits of the character, so codes from 128 to 255
            // fall outside the 128-entry table and throw IndexOutOfRangeException.
            long value = ValueParser.DecodeTable[(int)(byte)md5[0]];
            for (int i = 1; i < md5.Length; i += 1)
            {
                // This is a Horner-style accumulation: table entries d0, d1, d2 give (d0*35 +
                // d1)*35 + d2, so entries 1, 2, 3 give (35+2)*35+3 = 1298. Once the product
                // outgrows Int64 it wraps silently in the default unchecked context, so the result
                // can be negative.
                value *= 35;
                value += ValueParser.DecodeTable[(int)(byte)md5[i]];
            }

            return value;
        }
        public static String ComputeHashString(this string str)
        {
            // Returns the decimal text of ComputeHash, so it throws under the same conditions.
            return str.ComputeHash().ToString();
        }
        public static short ToInt16(this string value)
        {
            // TryParse fails on overflow as well as on bad format, so "70000".ToInt16() returns 0,
            // which cannot be told apart from a real "0".
            return string.IsNullOrEmpty(value) ? default(short) : short.TryParse(value, out short result) ? result : default(short);
        }
        public static int ToInt32(this string value)
        {
            return string.IsNullOrEmpty(value) ? default(int) : int.TryParse(value, out int result) ? result : default(int);
        }
        public static long ToInt64(this string value)
        {
            return string.IsNullOrEmpty(value) ? default(long) : long.TryParse(value, out long result) ? result : default(long);
        }

        public static decimal ToDecimal(this string value)
        {
            return string.IsNullOrEmpty(value) ? default(decimal) : decimal.TryParse(value, out decimal result) ? result : default(decimal);
        }
        public static double ToDouble(this string value)
        {
            return string.IsNullOrEmpty(value) ? default(double) : double.TryParse(value, out double result) ? result : default(double);
        }
        public static float ToSingle(this string value)
        {
            return string.IsNullOrEmpty(value) ? default(float) : float.TryParse(value, out float result) ? result : default(float);
        }
        /// <summary>
        /// 对象转换为boolean对象
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public static Boolean ToBoolean(this string value)
        {
            if (ArgumentGuard.IsNullOrEmpty(value)) { throw new ArgumentNullException(EmbeddedStringReader.ReadString(18371)); };
            // Lower-casing happens before trimming, so " YES " becomes "yes" and returns true.
            // Matching is exact after that, so "t" or "2" throw ArgumentException.
            var str = value.ToLower().Trim();//小写
            switch (str)
            {
                case "1":
                case "true":
                case "yes":
                case "y":
                case "on":
                    return true;
                case "0":
                case "false":
                case "no":
                case "n":
                case "off":
                    return false;
                default:
                    throw new ArgumentException(EmbeddedStringReader.ReadString(18428));
            }
        }

        /// <summary>
        /// DataTable 转换 模型对象
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="table"></param>
        /// <returns></returns>
        public static T ToObject<T>(this DataTable table) where T : class
        {
            // Conversion goes through JsonExtensions.FromJsonObject with false as its second
            // argument; a table the guard reports empty returns null instead.
            return ArgumentGuard.IsEmpty(table) ? default(T) : JsonExtensions.FromJsonObject<T>((object)table, false);
        }
        /// <summary>
        /// DataSet 转换 模型对象 约定：使用第一个Table
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="dataSet"></param>
        /// <param name="tableIndex"></param>
        /// <returns></returns>
        public static T ToObject<T>(this DataSet dataSet, short tableIndex = 0) where T : class
        {
            // The table is looked up before any check, so a null DataSet throws
            // NullReferenceException and a tableIndex outside the Tables collection throws
            // IndexOutOfRangeException.
            return ArgumentGuard.IsEmpty(dataSet.Tables[tableIndex]) ? default(T) : JsonExtensions.FromJsonObject<T>((object)dataSet.Tables[tableIndex], false);
        }

        /// <summary>
        /// DataTable->List<T>
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="table"></param>
        /// <returns></returns>
        public static List<T> ToList<T>(this DataTable table) where T : class
        {
            // An empty table yields null rather than an empty list, so callers must check for null
            // before iterating.
            return ArgumentGuard.IsEmpty(table) ? null : JsonExtensions.ListFromJsonObject<T>((object)table);
        }
        /// <summary>
        /// DataSet->List<T>
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="dataSet"></param>
        /// <param name="tableIndex"></param>
        /// <returns></returns>
        public static List<T> ToList<T>(this DataSet dataSet, short tableIndex = 0) where T : class
        {
            return ArgumentGuard.IsEmpty(dataSet.Tables[tableIndex]) ? null : JsonExtensions.ListFromJsonObject<T>((object)dataSet.Tables[tableIndex]);
        }
        /// <summary>
        /// List<T>->DataTable
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="list"></param>
        /// <returns></returns>
        public static DataTable ToDataTable<T>(this IEnumerable<T> list) where T : class
        {
            // The sequence is passed to JsonExtensions.FromJsonObject as an object and
            // materialised as a DataTable; a sequence the guard reports null or empty yields null.
            return ArgumentGuard.IsNullOrEmpty<T>(list) ? null : JsonExtensions.FromJsonObject<DataTable>((object)list, false);
        }
    }
}
