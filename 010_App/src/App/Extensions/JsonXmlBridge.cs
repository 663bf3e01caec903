/*
 * Translates between XML and JSON with Json.NET, and turns XML into typed objects or lists by
 * first rendering it as JSON. Every method runs under one of two static locks. The ToJson
 * overloads take JsonLock. The ToObject, ToList and ToXmlDocument overloads take ConvertLock, and
 * those that call ToJson then take JsonLock inside it, so keep that nesting order when adding
 * code.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using Newtonsoft.Json;
using System.Xml.Serialization;
using System.ComponentModel.DataAnnotations;
using System.Security.Cryptography;
namespace App.Extensions
{
    /// <summary>
    /// 将XML对象转换为Json对象
    /// </summary>
    static class JsonXmlBridge
    {
        /// <summary>
        /// Shared by every ToObject, ToList and ToXmlDocument overload, so those conversions run
        /// one at a time across all threads.
        /// </summary>
        static object ConvertLock = new System.Object();
        static object JsonLock = new System.Object();
        /// <summary>
        /// 将XML对象转换为Json对象
        /// </summary>
        /// <param name="xml">XML字符串</param>
        /// <returns> </returns>
        public static string ToJson(this string xml)
        {
            lock (JsonLock)
            {
                if (ArgumentGuard.IsNullOrEmpty(xml) == false)
                {
                    XmlDocument doc = new XmlDocument();
                    // With no resolver, LoadXml does not fetch external DTDs or entities
                    // referenced by the input.
                    doc.XmlResolver = null;
                    doc.LoadXml(xml);

                    // Passing true omits the root element, so "<root><a>1</a></root>" yields
                    // {"a":"1"}, and element text becomes JSON strings.
                    string jsonText = JsonConvert.SerializeXmlNode(doc, Newtonsoft.Json.Formatting.None, true);
                    return jsonText;
                }
                return "";
            }
        }
        public static string ToJson(this XmlDocument document)
        {
            lock (JsonLock)
            {
                if (ArgumentGuard.IsNull(document) == false)
                {
                    return JsonConvert.SerializeXmlNode(document, Newtonsoft.Json.Formatting.None, true);
                }
                return "";
            }
        }
        public static T ToObject<T>(this XmlDocument document) where T : class
        {
            lock (ConvertLock)
            {
                // Because ToJson drops the root element, the properties of T must match the root's
                // children, not the root itself.
                return ArgumentGuard.IsNull(document) ? default(T) : JsonConvert.DeserializeObject<T>(document.ToJson());
            }
        }
        public static T ToObject<T>(this string xml) where T : class
        {
            lock (ConvertLock)
            {
                return ArgumentGuard.IsNullOrEmpty(xml) ? default(T) : JsonConvert.DeserializeObject<T>(xml.ToJson());
            }
        }
        public static List<T> ToList<T>(this XmlDocument document) where T : class
        {
            lock (ConvertLock)
            {
                // Deserializing to List<T> only succeeds when the JSON left after removing the
                // root is an array; otherwise Json.NET throws.
                return ArgumentGuard.IsNull(document) ? null : JsonConvert.DeserializeObject<List<T>>(document.ToJson());
            }
        }
        public static List<T> ToList<T>(this string xml) where T : class
        {
            lock (ConvertLock)
            {
                return ArgumentGuard.IsNullOrEmpty(xml) ? null : JsonConvert.DeserializeObject<List<T>>(xml.ToJson());
            }
        }
        /// <summary>
        /// Json字符串转换为Xml对象
        /// </summary>
        /// <param name="json">Json字符串</param>
        /// <param name="rootName">根节点名称</param>
        /// <returns> </returns>
        public static XmlDocument ToXmlDocument(this string json, string rootName = "")
        {
            lock (ConvertLock)
            {
                if (ArgumentGuard.IsNullOrEmpty(json) == false)
                {
                    // With a root name, every top-level JSON property becomes a child of that
                    // element, so {"a":1,"b":2} with "r" gives <r><a>1</a><b>2</b></r>. Without
                    // one, the JSON must have exactly one top-level property to become the root,
                    // or Json.NET throws.
                    if (ArgumentGuard.IsNullOrEmpty(rootName) == false)
                    {
                        return JsonConvert.DeserializeXmlNode(json, rootName);
                    }
                    else
                    {
                        return JsonConvert.DeserializeXmlNode(json);
                    }
                }
                return null;
            }
        }
        public static XmlDocument ToXmlDocument(this object obj, string rootName = "")
        {
            lock (ConvertLock)
            {
                if (ArgumentGuard.IsNull(obj) == false)
                {
                    if (ArgumentGuard.IsNullOrEmpty(rootName) == false)
                    {
                        // The object is first serialized through JsonExtensions.ToJson with a
                        // second argument read from the embedded string store, then converted as
                        // in the string overload. A string argument binds to the string overload,
                        // not this one.
                        return JsonConvert.DeserializeXmlNode(JsonExtensions.ToJson(obj, EmbeddedStringReader.ReadString(6780)), rootName);
                    }
                    else
                    {
                        return JsonConvert.DeserializeXmlNode(JsonExtensions.ToJson(obj, EmbeddedStringReader.ReadString(6780)));
                    }
                }
                return null;
            }
        }
    }
}
