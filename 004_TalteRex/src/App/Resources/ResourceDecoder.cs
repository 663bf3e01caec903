/*
 * Reads a protected resource stream and returns its payload as bytes. A 4-byte header comes first,
 * and the complement of its fourth byte selects the steps: bit 2 means DES decryption and bit 8
 * means deflate decompression. Each step writes into a shared static MemoryStream, and the output
 * of decryption is the input to decompression. DecodeSynchronized runs the decoder under a lock so
 * calls do not share those buffers at the same time. DecodeWithFallback retries without the lock
 * if the locked call throws.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Reflection;
using System.Security.Cryptography;
namespace App.Resources {
	internal class ResourceDecoder {

		/// <summary>
		/// Sets up the two reusable output buffers as empty streams. The capacities are set to
		/// Int32.MaxValue and Int32.MinValue, which the decode paths compare against to decide how
		/// to size the buffers.
		/// </summary>
		static ResourceDecoder() {
			decryptBuffer = null;
			inflateBuffer = null;
			decryptCapacity = Int32.MaxValue;
			inflateCapacity = Int32.MinValue;

			decryptBuffer = new MemoryStream(0);
			inflateBuffer = new MemoryStream(0);
			syncRoot = new System.Object();
		}
		public ResourceDecoder() {
		}
		#region Public-Interface
		/// <summary>
		/// Holds syncRoot while decoding, because decryptBuffer and inflateBuffer are static and
		/// shared by every call.
		/// </summary>
		internal static System.Byte[] DecodeSynchronized(System.IO.Stream stream) {
			System.Byte[] result = null;
			lock (syncRoot) {
				result = DecodeResource(97, stream);
			}
			return result;

		}
		/// <summary>
		/// The token argument is not passed on. If the locked decode throws, the same stream is
		/// decoded again without the lock, starting from wherever the failed attempt left its
		/// position.
		/// </summary>
		internal static System.Byte[] DecodeWithFallback(long token, System.IO.Stream stream) {
			try {
				return DecodeSynchronized(stream);
			} catch (Exception) {
				return DecodeResource(97, stream);
			}
		}
		/// <summary>
		/// Gives the result of the last step that ran. If neither flag is set, it returns the
		/// source bytes that follow the 4-byte header, unchanged.
		/// </summary>
		internal static System.Byte[] DecodeResource(long token, System.Object source) {
			System.IO.Stream ba = source as System.IO.Stream;
			System.IO.Stream bcs = ba;
			System.IO.MemoryStream bd = null;
			// Skips the first three header bytes; the fourth byte holds the flags.
			for (int i = 1; i < 4; ++i) ba.ReadByte();
			ushort compressionType = (ushort)ba.ReadByte();
			// The flag byte is stored complemented. For example, 0xF5 becomes 0xFF0A, which has
			// both bit 2 and bit 8 set, so the payload is decrypted and then inflated.
			compressionType = (ushort)(~compressionType);
			if ((compressionType & 2) != 0) {
				System.Security.Cryptography.DESCryptoServiceProvider cdes = new System.Security.Cryptography.DESCryptoServiceProvider();
				System.Byte[] iv = new System.Byte[8];
				// Layout after the header: an 8-byte IV, then an 8-byte key, then the ciphertext
				// up to the end of the stream.
				int br = ba.Read(iv, 0, 8);
				cdes.IV = iv;
				
				System.Byte[] keyWanted = new System.Byte[8];
				ba.Read(keyWanted, 0, 8);
				System.Boolean useDefkey = true;
				foreach (System.Byte keyByte in keyWanted) {
					if (keyByte != 0) {
						useDefkey = false;
						break;
					}
				}
				// If every stored key byte is zero, the key is taken from the running assembly's
				// public key token instead.
				if (useDefkey) {
					keyWanted = GetPublicKeyToken(System.Reflection.Assembly.GetExecutingAssembly());
				}
				
				cdes.Key = keyWanted;
				
				if (decryptBuffer == null) { if (decryptCapacity == System.Int32.MaxValue) decryptBuffer.Capacity = (int)ba.Length; else decryptBuffer.Capacity = decryptCapacity; }
				
				// Writing always starts at the front of the shared buffer.
				decryptBuffer.Position = 0L;


				System.Security.Cryptography.ICryptoTransform decryptor = cdes.CreateDecryptor();

				int sourceIncr = decryptor.InputBlockSize;
				System.Byte[] destBlock = new System.Byte[decryptor.OutputBlockSize];
				System.Byte[] sourceBlock = new System.Byte[decryptor.InputBlockSize];
				
				int pos;
				// Whole blocks are transformed only while at least one more byte follows them, so
				// the last 1 to 8 bytes always go to TransformFinalBlock. For example, with a
				// length of 36 and a start at 20, the block at 20 is transformed here and the
				// block at 28 is transformed by the final call.
				for (pos = (int)ba.Position; pos + sourceIncr < ba.Length; pos += sourceIncr) {
					ba.Read(sourceBlock, 0, sourceIncr);
					
					int length = decryptor.TransformBlock(sourceBlock, 0,
							  sourceIncr, destBlock, 0);
					
					decryptBuffer.Write(destBlock, 0, length);
				}
				
				ba.Read(sourceBlock, 0, (int)(ba.Length - pos));
				System.Byte[] lastBlock = decryptor.TransformFinalBlock(sourceBlock, 0,
						 (int)(ba.Length - pos));
				decryptBuffer.Write(lastBlock, 0, lastBlock.Length);
				// Decompression, if it runs, reads from the decrypted data instead of the source
				// stream.
				bcs = decryptBuffer;
				bcs.Position = 0L;
				bd = decryptBuffer;
			}
			if ((compressionType & 8) != 0) {
				System.IO.Compression.DeflateStream bb;
				if (inflateBuffer == null) { if (inflateCapacity == System.Int32.MinValue) inflateBuffer.Capacity = (int)bcs.Length * 2; else inflateBuffer.Capacity = inflateCapacity; }
				
				inflateBuffer.Position = 0L;
				
				bb = new System.IO.Compression.DeflateStream(bcs, System.IO.Compression.CompressionMode.Decompress);
				
				int bufSize = 1000;
				int readOut;
				System.Byte[] footBuffer = new byte[bufSize];
				
				// Reads in 1000-byte chunks and stops at the first read that returns fewer than
				// 1000 bytes.
				do {
					readOut = bb.Read(footBuffer, 0, bufSize);
					
					if (readOut > 0) {
						inflateBuffer.Write(footBuffer, 0, readOut);
					}
					
				} while (readOut >= bufSize);
				bd = inflateBuffer;
			}
			if (bd != null) return bd.ToArray();
			else {
				System.Byte[] b = new System.Byte[ba.Length - ba.Position];
				int len = ba.Read(b, 0, b.Length);
				
				return b;
			}

		}
		#endregion
		/// <summary>
		/// Builds an 8-byte key from the PublicKeyToken field of the assembly's full name. It
		/// returns null when the field is absent, when its value starts with 'n' or 'N', or when
		/// parsing throws.
		/// </summary>
		private static System.Byte[] GetPublicKeyToken(System.Reflection.Assembly assembly) {
			try {
				String f_name = assembly.FullName;
				Int32 paramSt = f_name.IndexOf("PublicKeyToken=");
				if (paramSt < 0) paramSt = f_name.IndexOf("publickeytoken=");
				if (paramSt < 0) return null;
				// 15 is the length of "PublicKeyToken=", so the index now points at the first hex
				// digit.
				paramSt += 15;
				if (f_name[paramSt] == 'n' || f_name[paramSt] == 'N') return null;
				String hexKey = f_name.Substring(paramSt, 16);
				System.Int64 publicKeyToken = System.Int64.Parse(hexKey, System.Globalization.NumberStyles.HexNumber);
				System.Byte[] encdata = System.BitConverter.GetBytes(publicKeyToken);
				// BitConverter gives the bytes in host order, and reversing them on a
				// little-endian host puts them in the same order as the hex text. For example,
				// "0011223344556677" becomes 00 11 22 33 44 55 66 77.
				System.Array.Reverse(encdata);
				return encdata;
			} catch { }
			return null;

		}
		private static readonly System.Object syncRoot;
		private static readonly System.Int32 decryptCapacity;
		private static readonly System.Int32 inflateCapacity;
		private static readonly System.IO.MemoryStream decryptBuffer;
		private static readonly System.IO.MemoryStream inflateBuffer;
		

	}


}
