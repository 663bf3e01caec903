/*
 * Compresses text into a Base64 string and back. The payload is a 4-byte length of the UTF-16 text
 * in bytes, in machine byte order, followed by gzip data.
 */
using System;
using System.Text;
using System.IO;
using System.IO.Compression;

namespace TalteRex.Funciones
{
    public class Zip
    {
        /// <summary>
        /// Descomprime un texto.
        /// </summary>
        public static String UnZip(String compressedText)
        {
            byte[] gZipBuffer = Convert.FromBase64String(compressedText);
            using (var memoryStream = new MemoryStream())
            {
                // Input shorter than 4 bytes, such as an empty string, throws here.
                var dataLength = BitConverter.ToInt32(gZipBuffer, 0);
                memoryStream.Write(gZipBuffer, 4, gZipBuffer.Length - 4);

                // The header decides the output size. If the gzip data ends early, the loop stops
                // and the unfilled bytes decode as NUL characters.
                var buffer = new byte[dataLength];

                memoryStream.Position = 0;
                using (var gZipStream = new GZipStream(memoryStream, CompressionMode.Decompress))
                {
                    int leidos = 0;
                    while (leidos < buffer.Length)
                    {
                        int bytes = gZipStream.Read(buffer, leidos, buffer.Length - leidos);
                        if (bytes == 0)
                            break;
                        leidos += bytes;
                    }
                }

                return Encoding.Unicode.GetString(buffer, 0, buffer.Length);
            }
        }

        /// <summary>
        /// Comprime un texto.
        /// </summary>
        public static String Zipear(String compressedText)
        {
            byte[] buffer = Encoding.Unicode.GetBytes(compressedText);
            var ms = new MemoryStream();
            byte[] compressed;
            byte[] alloc;

            // leaveOpen keeps ms usable after the gzip stream is disposed, and that disposal must
            // come first so its final block is written before ms is read.
            using (var zip = new GZipStream(ms, CompressionMode.Compress, true))
                zip.Write(buffer, 0, buffer.Length);

            ms.Position = 0;

            compressed = new byte[ms.Length];
            int size = ms.Read(compressed, 0, compressed.Length);

            // Four header bytes plus the compressed data; for example, "ab" is 4 UTF-16 bytes, so
            // the header holds 4.
            alloc = new byte[compressed.Length + 3 + 1];
            Buffer.BlockCopy(compressed, 0, alloc, 4, compressed.Length);
            Buffer.BlockCopy(BitConverter.GetBytes(buffer.Length), 0, alloc, 0, 4);

            return Convert.ToBase64String(alloc);
        }
    }
}
