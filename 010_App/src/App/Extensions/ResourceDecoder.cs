/*
 * Turns a resource stream into a byte array. It skips a short header and reads a flag byte, then
 * may DES-decrypt and may inflate the rest. It returns the output of the last stage that ran, or
 * the untouched remainder. Both readers call DecodeResource from their static constructors. The
 * two shared MemoryStreams are reused and rewound between calls, and syncRoot keeps two decodes
 * from writing into them at once.
 */
using System;
using System.Reflection;
using System.IO;
using System.Globalization;
using System.Linq;
using System.Text;

using System.IO.Compression;

using System.Security.Cryptography;

namespace App.Extensions
{
    internal sealed class ResourceDecoder
    {
        /// <summary>
        /// Guards decryptedBuffer and inflatedBuffer while DecodeStream writes into them.
        /// </summary>
        private static readonly object syncRoot;
        private static readonly MemoryStream decryptedBuffer=null;
        private static readonly MemoryStream inflatedBuffer=null;

        static ResourceDecoder()
        {
            decryptedBuffer = new MemoryStream(0);
            inflatedBuffer = new MemoryStream(0);
            syncRoot = new object();
        }

        /// <summary>
        /// Finds "PublicKeyToken=" in the assembly full name, in either case, and parses the next
        /// 16 hex digits into a long. It then reverses BitConverter's bytes so the array follows
        /// the written order on a little-endian host. For example, 0123456789abcdef gives 01 23 45
        /// 67 89 ab cd ef.
        /// </summary>
        private static byte[] GetPublicKeyToken(
            Assembly assembly)
        {
            string fullName;
            int index;
            string tokenText;
            long token;
            byte[] tokenBytes;
            try
            {
                fullName = assembly.FullName;
                index = fullName.IndexOf("PublicKeyToken=");
                if (index < 0)
                {
                    index = fullName.IndexOf("publickeytoken=");
                }

                if (index < 0)
                {
                    return null;
                }

                // 15 is the length of "PublicKeyToken=", so index now points at the token value.
                index += 15;
                // A value starting with 'n' means the assembly has no token, so there is nothing
                // to parse.
                if (fullName[index] == 'n' || fullName[index] == 'N')
                {
                    return null;
                }

                tokenText = fullName.Substring(index, 16);
                token = long.Parse(tokenText, NumberStyles.HexNumber);
                tokenBytes = BitConverter.GetBytes(token);
                Array.Reverse(tokenBytes);
                return tokenBytes;
            }
            catch
            {
            }

            return null;
        }
        internal static byte[] DecodeSynchronized(
            Stream stream)
        {
            // Holds the lock for the whole decode because the shared buffers are written
            // throughout.
            lock (syncRoot)
            {
                return DecodeStream(
                    97L,
                    stream);
            }
        }

        internal static byte[] DecodeResource(
            long seed,
            Stream stream)
        {
            // If the locked decode throws, DecodeStream runs once more without the lock.
            try
            {
                return DecodeSynchronized(stream);
            }
            catch
            {
                return DecodeStream(
                    97L,
                    stream);
            }
        }

        internal static byte[] DecodeStream(
            long seed,
            object source)
        {
            Stream input = source as Stream;
            Stream current = input;
            MemoryStream result = null;

            // Runs three times and drops the first three bytes of the stream.
            for (int skip = 1; skip < 4; skip++)
            {
                input.ReadByte();
            }

            // The flag byte is stored inverted. For example, 0xF5 becomes 0xFF0A, which has both
            // bit 2 (decrypt) and bit 8 (inflate) set.
            ushort flags = (ushort)input.ReadByte();
            flags = (ushort)~flags;
            if ((flags & 2) != 0)
            {
                DESCryptoServiceProvider des = new DESCryptoServiceProvider();
                byte[] iv = new byte[8];
                // An 8-byte IV and then an 8-byte key follow the flag byte.
                input.Read(iv, 0, 8);
                des.IV = iv;

                byte[] key = new byte[8];
                input.Read(key, 0, 8);
                bool allZero = true;
                {
                    foreach (byte value in key)
                        if (value != 0)
                        {
                            allZero = false;
                            break;
                        }
                }
                // When all the stored key bytes are zero, the key comes from the executing
                // assembly's public key token.
                if (allZero)
                {
                    key = GetPublicKeyToken(Assembly.GetExecutingAssembly());
                }
                des.Key = key;

                decryptedBuffer.Position = 0L;

                ICryptoTransform transform = des.CreateDecryptor();
                int inputBlockSize = transform.InputBlockSize;
                byte[] outputBlock = new byte[transform.OutputBlockSize];
                byte[] inputBlock = new byte[transform.InputBlockSize];
                int position = (int)input.Position;
                int written;
                // Whole blocks are transformed only while more bytes remain after them. The last
                // block, full or partial, always goes to TransformFinalBlock, which handles the
                // padding.
                while (position + inputBlockSize < input.Length)
                {
                    input.Read(inputBlock, 0, inputBlockSize);
                    written = transform.TransformBlock(inputBlock, 0, inputBlockSize, outputBlock, 0);
                    decryptedBuffer.Write(outputBlock, 0, written);
                    position += inputBlockSize;
                }

                input.Read(inputBlock, 0, (int)(input.Length - position));
                byte[] finalBlock = transform.TransformFinalBlock(inputBlock, 0,
                    (int)(input.Length - position));
                decryptedBuffer.Write(finalBlock, 0, finalBlock.Length);

                current = decryptedBuffer;
                current.Position = 0L;
                result = decryptedBuffer;
            }

            if ((flags & 8) != 0)
            {
                inflatedBuffer.Position = 0L;

                // Inflates from current, so it reads the decrypted bytes when both flags are set
                // and otherwise reads the input right after the flag byte.
                DeflateStream inflater = new DeflateStream(current,
                    CompressionMode.Decompress);
                int bufferSize = 1000;
                byte[] buffer = new byte[bufferSize];
                int read;
                // Reads in 1000-byte chunks and stops as soon as a read returns fewer bytes than
                // that.
                do
                {
                    read = inflater.Read(buffer, 0, bufferSize);
                    if (read > 0)
                        inflatedBuffer.Write(buffer, 0, read);
                }
                while (read >= bufferSize);

                result = inflatedBuffer;
            }

            // result holds whichever buffer the last stage that ran wrote to.
            if (result != null)
                return result.ToArray();

            // With neither flag set, the bytes after the flag byte are returned as they are.
            byte[] remaining = new byte[input.Length - input.Position];
            input.Read(remaining, 0, remaining.Length);

            return remaining;
        }
    }
}
