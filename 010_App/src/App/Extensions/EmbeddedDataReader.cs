/*
 * Loads one manifest resource in the static constructor, runs it through
 * ResourceDecoder.DecodeResource and keeps the bytes in Data. The static readers then pull
 * fixed-width numbers or length-prefixed blocks out of that array by byte offset. Callers such as
 * JsonExtensions pass fixed offsets, so the layout of the decoded resource and those offsets must
 * agree.
 */
using System;
using System.Reflection;
using System.IO;
using System.Text;

namespace App.Extensions
{
    internal sealed class EmbeddedDataReader
    {
        /// <summary>
        /// Set by the static constructor, so it is filled before any reader runs. Every reader
        /// indexes straight into it and throws if an offset runs past its end.
        /// </summary>
        internal static readonly byte[] Data;

        internal readonly int Reserved;

        static EmbeddedDataReader()
        {
            if (Data == null)
            {
                // The resource name is kept Base64-encoded and turned back into a UTF-8 string
                // before the lookup.
                string resourceName = "VG90YWxBcHBMaWNlbnNlJQ==";
                byte[] nameBytes = Convert.FromBase64String(resourceName);
                resourceName = Encoding.UTF8.GetString(nameBytes, 0, nameBytes.Length);

                Stream resource = Assembly.GetExecutingAssembly()
                                  .GetManifestResourceStream(resourceName);

                Data = ResourceDecoder
                    .DecodeResource(97L, resource);
            }
        }

        /// <summary>
        /// BitConverter uses the host byte order, so on a little-endian machine offset 3940 reads
        /// bytes 3940 to 3943 with the lowest byte first.
        /// </summary>
        internal static int ReadInt32(int offset)
        {
            return BitConverter.ToInt32(
                Data,
                offset);
        }

        internal static long ReadInt64(int offset)
        {
            return BitConverter.ToInt64(
                            Data,
                            offset);
        }

        internal static float ReadSingle(int offset)
        {
            return BitConverter.ToSingle(
                            Data,
                            offset);
        }

        internal static double ReadDouble(int offset)
        {
            return BitConverter.ToDouble(
                            Data,
                            offset);
        }

        /// <summary>
        /// Reads a length prefix at offset, then copies that many bytes to the start of
        /// destination.
        /// </summary>
        internal static void CopyBlock(
            Array destination,
            int offset)
        {
            int length = 0;
            // A first byte below 0x80 is the length itself. For example, 0x05 gives 5 and uses one
            // byte.
            if ((Data[offset] & 0x80) == 0)
            {
                length = (int)Data[offset];
                offset++;
            }
            else if ((Data[offset] & 0x40) == 0)
            {
                // Pattern 10xxxxxx starts a two-byte big-endian length. For example, 0x81 0x2C
                // gives (0x01 << 8) | 0x2C = 300.
                length = ((int)Data[offset] &
                           ~0x80) << 8;
                length |= (int)Data[offset + 1];
                offset += 2;
            }
            else
            {
                // Pattern 11xxxxxx starts a four-byte length whose top bits are the low six bits
                // of the first byte, so the result is never negative.
                length = ((int)Data[offset] &
                           ~0xc0) << 24;
                length |= (int)Data[offset + 1] << 16;
                length |= (int)Data[offset + 2] << 8;
                length |= (int)Data[offset + 3];
                offset += 4;
            }

            // A zero length leaves destination untouched.
            if (length < 1)
                return;

            // BlockCopy counts bytes, so destination must be a primitive array holding at least
            // length bytes.
            Buffer.BlockCopy(
                Data,
                offset,
                destination,
                0,
                length);
        }
    }
}
