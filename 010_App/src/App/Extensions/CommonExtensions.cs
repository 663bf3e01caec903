/*
 * Helpers for nullable numbers, paging, disposal and string handling. The nullable mappers turn
 * null into zero, and the string helpers mostly return an empty string or null on null or empty
 * input instead of throwing. CountPages and ToStream both lock the same static object, so calls to
 * either one from any thread run one at a time.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace App.Extensions
{
    /// <summary>
    /// string extension
    /// </summary>
    internal static class CommonExtensions
    {
        #region Nullable<T> extension method

        /// <summary>
        /// 返回可空类型Decimal
        /// </summary>
        /// <param name="value">被操作对象</param>
        public static Decimal? MapDecimal(this Decimal? value)
        {
            // Convert.ToDecimal with a null value returns 0, so this never returns null. The four
            // mappers below work the same way for their own types.
            return Convert.ToDecimal(value);
        }

        /// <summary>
        /// 返回可空类型int
        /// </summary>
        /// <param name="value">被操作对象</param>
        public static int? MapInt(this int? value)
        {
            return Convert.ToInt32(value);
        }

        /// <summary>
        /// 返回可空类型long
        /// </summary>
        /// <param name="value">被操作对象</param>
        public static Int64? MapLong(this long? value)
        {
            return Convert.ToInt64(value);
        }

        /// <summary>
        /// 返回可空类型float
        /// </summary>
        /// <param name="value">被操作对象</param>
        public static Single? MapFloatingPoint(this float? value)
        {
            return Convert.ToSingle(value);
        }

        /// <summary>
        /// 返回可空类型double
        /// </summary>
        /// <param name="value">被操作对象</param>
        public static Double? MapFloatingPoint(this double? value)
        {
            return Convert.ToDouble(value);
        }

        #endregion

        #region IEnumerable<T> extension method

         /// <summary>
         /// A single lock object shared by CountPages and ToStream.
         /// </summary>
         private static readonly object syncRoot = new object();

        /// <summary>
        /// 获取总页数
        /// </summary>
        /// <param name="query">集合对象</param>
        /// <param name="pageSize">每页大小</param>
        public static int CountPages<T>(this IEnumerable<T> query, int pageSize) where T : class
        {
            lock (syncRoot)
            {
                int totalrecord = 0;
                double result = 0.0;
                try
                {
                    // Count() walks the whole sequence. Any exception during that walk, or in the
                    // math below, is caught and gives 0.
                    totalrecord = query.Count();
                    if (totalrecord > 0)
                    {
                        // For example, 25 records with pageSize 10 gives 2.5, which rounds up to
                        // 3. Exactly 20 records gives 2.0 and stays 2. With pageSize 0 the
                        // quotient is infinity, so Convert.ToInt32 throws and the catch returns 0.
                        result = Convert.ToDouble(totalrecord) / Convert.ToDouble(pageSize);
                        if (result % 1 != 0)
                        {
                            result = Math.Ceiling(result);
                        }
                        return Convert.ToInt32(result);
                    }
                }
                catch
                {
                    return 0;
                }
                // Only reached when the sequence is empty, so this returns 0.
                return totalrecord;
            }
        }

        #endregion

        #region string extension method

        /// <summary>
        /// 字符串转流
        /// </summary>
        public static Stream ToStream(this string str)
        {
            lock (syncRoot)
            {
                // The stream holds the UTF-8 bytes and its position starts at 0. Null or empty
                // input returns null, not an empty stream.
                return !str.IsNullOrEmpty() ? new MemoryStream(Encoding.UTF8.GetBytes(str)) : null;
            }
        }

        /// <summary>
        /// 释放对象
        /// </summary>
        public static bool DisposeQuietly(this object obj)
        {
            // The result is true only when disposal failed. That includes the case where obj does
            // not implement IDisposable and the cast throws. A null obj returns false.
            bool b = false;
            try
            {
                if (obj != null)
                {
                    ((IDisposable)obj).Dispose();
                    obj = null;
                }
            }
            catch (Exception)
            {
                b = true;
            }
            return b;
        }

        /// <summary>
        /// 字符串匹配 string 值并分割
        /// </summary>
        /// <param name="val">匹配值</param>
        public static string[] SplitOn(this string str, string val)
        {
            // Empty pieces are dropped, so "a,,b" split on "," gives ["a","b"]. Null or empty
            // input returns null, not an empty array.
            return !str.IsNullOrEmpty() ? str.Split(new string[] { val }, StringSplitOptions.RemoveEmptyEntries) : null;
        }


        /// <summary>
        /// 字符串匹配 string 值并分割
        /// </summary>
        /// <param name="val">匹配值</param>
        public static IEnumerable<T> SplitAs<T>(this string str, params char[] val) where T:IConvertible
        {
            if(str.IsNullOrEmpty())
            {
                ExceptionFactory.ArgumentNullError(EmbeddedStringReader.ReadString(18459));
            }
            // Select is lazy. Each piece is converted with Convert.ChangeType only when the result
            // is enumerated, so a bad value such as "x" for int fails then and not here.
            return str.Split(val, StringSplitOptions.RemoveEmptyEntries).Select(c => (T)Convert.ChangeType(c, typeof(T)));
        }

        /// <summary>
        /// 返回字符串的首字符
        /// </summary>
        public static string Prefix(this string str)
        {
            // Returns the first character, or "" for null or empty input.
            return !str.IsNullOrEmpty() ? str.Substring(0, 1) : "";
        }

        /// <summary>
        /// 返回去除空白后字符串的末尾字符
        /// </summary>
        public static string TrimmedSuffix(this string str)
        {
            // Returns the last non-whitespace character, so " ab " gives "b".
            return !str.IsNullOrEmpty() ? str.Trim().Substring(str.Trim().Length - 1, 1) : "";
        }

        /// <summary>
        /// 填充字符达到length指定长度
        /// </summary>
        public static string PadTo(this string atr, string c, int length, bool isleft = false)
        {
            if (atr.IsNullOrEmpty())
            {
                return atr;
            }
            if (atr.Length >= length)
            {
                return atr;
            }
            // For example, "7" padded with "0" to length 3 and isleft true becomes "007". The loop
            // stops early only when the length matches exactly, so this lands on length when c is
            // a single character.
            int times = length - atr.Length;
            for (int i = 0; i < times; i += 1)
            {
                if (isleft)
                {
                    atr = c + atr;
                }
                else
                {
                    atr += c;
                }
                if (atr.Length == length)
                {
                    break;
                }
            }
            return atr;
        }

        /// <summary>
        /// 截取字符串左边的子字符串
        /// </summary>
        public static string Left(this string atr, int length = 1)
        {
            if (atr.IsNullOrEmpty())
            {
                return "";
            }
            // Out-of-range lengths give "" and are not clamped. "abc".Left(5) is "", while
            // "abc".Left(2) is "ab".
            if (length < 1 || length > atr.Length)
            {
                return "";
            }
            return atr.Substring(0, length);
        }
        /// <summary>
        /// 截取字符串右边的子字符串
        /// </summary>
        public static string Right(this string atr, int length = 1)
        {
            if (atr.IsNullOrEmpty())
            {
                return "";
            }
            if (length < 1 || length > atr.Length)
            {
                return "";
            }
            // Takes the last length characters, so "abcd".Right(2) is "cd".
            return atr.Substring(atr.Length - length);
        }

        #endregion
    }
}
