/*
 * Uses the same load-once pattern as EmbeddedDataReader, but with a second resource, and reads it
 * as length-prefixed UTF-16 strings. Callers pass fixed offsets.
 */
using System;
using System.Reflection;
using System.IO;
using System.Text;

namespace App.Extensions
{
    internal sealed class EmbeddedStringReader
    {
        internal static readonly byte[] Data;

        static EmbeddedStringReader()
        {
            if (Data == null)
            {
                string resourceName = "VG90YWxBcHBMaWNlbnNlJA==";
                byte[] nameBytes = Convert.FromBase64String(resourceName);
                resourceName = Encoding.UTF8.GetString(nameBytes, 0, nameBytes.Length);

                Stream resource = Assembly.GetExecutingAssembly()
                                  .GetManifestResourceStream(resourceName);

                Data = ResourceDecoder
                    .DecodeResource(97L, resource);
            }
        }

        /// <summary>
        /// The prefix has the same one-, two- or four-byte form as EmbeddedDataReader.CopyBlock,
        /// and the length it gives counts bytes, not characters.
        /// </summary>
        internal static string ReadString(int offset)
        {
            int length = 0;
            if ((Data[offset] & 0x80) == 0)
            {
                length = (int)Data[offset];
                offset++;
            }
            else if ((Data[offset] & 0x40) == 0)
            {
                length = ((int)Data[offset] &
                           ~0x80) << 8;
                length |= (int)Data[offset + 1];
                offset += 2;
            }
            else
            {
                length = ((int)Data[offset] &
                           ~0xc0) << 24;
                length |= (int)Data[offset + 1] << 16;
                length |= (int)Data[offset + 2] << 8;
                length |= (int)Data[offset + 3];
                offset += 4;
            }

            // A zero-length prefix gives string.Empty without decoding anything.
            if (length < 1)
                return string.Empty;

            // Encoding.Unicode is UTF-16 little-endian, so 10 bytes give 5 characters.
            string text = Encoding.Unicode.GetString(Data, offset, length);

            // Interning makes repeated reads of the same offset return one shared instance.
            return string.Intern(text);
        }
    }
}
