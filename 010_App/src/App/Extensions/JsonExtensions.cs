/*
 * Extension methods that serialize objects with Newtonsoft.Json and read JSON back into typed
 * objects or lists. Branch constants and serializer settings come from EmbeddedDataReader at fixed
 * offsets, and a format string plus two substrings come from EmbeddedStringReader. The *Object
 * variants turn the input into JSON with ToJson and then deserialize it, so they convert between
 * types by shape. Each method group takes its own lock.
 */
using System;
using System.Collections.Generic;

using System.Xml;

using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Newtonsoft.Json.Converters;

namespace App.Extensions
{
	internal static class JsonExtensions
	{
		/// <summary>
		/// The lock for FromJson and FromJsonObject, the lock for the list methods and the lock for
		/// ToJson are separate. A conversion holding objectLock or listLock can therefore still
		/// enter ToJson.
		/// </summary>
		private static readonly object objectLock = new object(); private static readonly object listLock = new object(); private static readonly object serializeLock = new object();

		public static string ToJson(this object obj, string dateFormat = "yyyy-MM-dd HH:mm:ss")
		{
			lock (serializeLock)
			{
				// The null test is compared with a stored integer, not a literal. Formatting and
				// the three handling options are cast from stored integers as well.
				if ((ArgumentGuard.IsNull(obj) ? 1 : 0) == EmbeddedDataReader.ReadInt32(3940))
					return JsonConvert.SerializeObject(obj, (Newtonsoft.Json.Formatting)EmbeddedDataReader.ReadInt32(3944), new JsonSerializerSettings { NullValueHandling = (NullValueHandling)EmbeddedDataReader.ReadInt32(3948), DateFormatString = dateFormat, DefaultValueHandling = (DefaultValueHandling)EmbeddedDataReader.ReadInt32(3952), StringEscapeHandling = (StringEscapeHandling)EmbeddedDataReader.ReadInt32(3956) });
				else return "";
			}
		}
		
		public static T FromJson<T>(this string json) where T: class
		{
			lock (objectLock)
			{
				// A null or empty string gives null without calling the parser.
				if (ArgumentGuard.IsNullOrEmpty(json)) return default(T);
				else return JsonConvert.DeserializeObject<T>(json);
			}
		}
		
		public static T FromJsonObject<T>(this object obj, bool stripCharacters = false) where T: class
		{
			lock (objectLock)
			{
				// Which branch runs depends on comparing stripCharacters with a stored integer.
				// The other branch removes two stored substrings from the JSON text before
				// parsing.
				if ((stripCharacters ? 1 : 0) == EmbeddedDataReader.ReadInt32(3968))
				{
					if (ArgumentGuard.IsNull(obj)) return default(T);
					else return JsonConvert.DeserializeObject<T>((obj as object).ToJson(EmbeddedStringReader.ReadString(6780)));
				}
				else
				{
					if (ArgumentGuard.IsNull(obj)) return default(T);
					else return JsonConvert.DeserializeObject<T>((obj as object).ToJson(EmbeddedStringReader.ReadString(6780))
						.Replace(EmbeddedStringReader.ReadString(18347), "")
						.Replace(EmbeddedStringReader.ReadString(18350), "")
					);
				}
			}
		}

		public static List<T> ListFromJson<T>(this string json) where T: class
		{
			lock (listLock)
			{
				// Null or empty input gives null, not an empty list.
				if (ArgumentGuard.IsNullOrEmpty(json)) return null;
				else return JsonConvert.DeserializeObject<List<T>>(json);
			}
		}
		
		public static List<T> ListFromJsonObject<T>(this object obj) where T: class
		{
			lock (listLock)
			{
				if (ArgumentGuard.IsNull(obj)) return null;
				else return JsonConvert.DeserializeObject<List<T>>((obj as object).ToJson(EmbeddedStringReader.ReadString(6780)));
			}
		}
	}
}
