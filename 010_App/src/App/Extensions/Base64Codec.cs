/*
 * Converts text or file contents to and from Base64, treating text as UTF-8, and returns an empty
 * string when the guard reports the input null or empty.
 */
using System;
using System.Collections.Concurrent;
using System.ComponentModel.DataAnnotations;
using System.Data;
using System.IO;
using System.IO.Compression;
using System.Linq.Expressions;
using System.Net.Mail;
using System.Net.NetworkInformation;
using System.Security.Cryptography;
using System.Text;
using System.Xml.XPath;
using static System.Runtime.CompilerServices.RuntimeHelpers;

namespace App.Extensions
{
    /// <summary>
    /// 文件处理类
    /// </summary>
    static class Base64Codec
    {
        public static string FileToBase64(string path)
        {
            // The whole file is read into memory before encoding, and a missing or unreadable path
            // throws from File.ReadAllBytes.
            return ArgumentGuard.IsNullOrEmpty(path) ? "" : Convert.ToBase64String(File.ReadAllBytes(path));
        }
        public static string EncodeBase64(this string str)
        {
            if (ArgumentGuard.IsNullOrEmpty(str)) { return ""; }
            byte[] bytes = new byte[str.Length];//创建字节数组
            // For example, "hi" becomes the bytes 0x68 0x69, which encode to "aGk=".
            bytes = Encoding.UTF8.GetBytes(str);//用UTF8编码将字符串转化为一个数组
            return Convert.ToBase64String(bytes);
        }
        public static string DecodeBase64(this string str)
        {
            if (ArgumentGuard.IsNullOrEmpty(str)) { return ""; }
            UTF8Encoding encoding = new UTF8Encoding();
            string result = null;
            Decoder utf8Decoder = encoding.GetDecoder();
            // Input that is not valid Base64 throws FormatException here, and bytes that are not
            // valid UTF-8 decode to U+FFFD because the encoding was created without error
            // throwing.
            byte[] bytes = Convert.FromBase64String(str);
            int charCount = utf8Decoder.GetCharCount(bytes, 0, bytes.Length);
            char[] trach = new char[charCount];
            utf8Decoder.GetChars(bytes, 0, bytes.Length, trach, 0);
            result = new String(trach);
            return result;
        }
    }
}
